''' <summary>
''' Parses a comma-separated triangle record into three hashtables of angle values, side lengths and
''' vertex names, keyed A, C, B for angles and AC, CB, AB for sides, and str() writes them back in
''' the same field order. The query properties read these tables on every call and wrap the current
''' entries in new TriangleSide or TriangleAngle objects, so changes made through setAngle, setSide
''' or the exposed tables show up in later queries. Side AB is always returned as the hypotenuse, so
''' C is the vertex opposite it. Any field containing "&lt;P&gt;" is stored as an empty string,
''' which the counting and defined checks treat as unknown.
''' </summary>
Public Class TriangleStr
    Private _str As String
    Private _angles As New Hashtable
    Private _angleName As New Hashtable
    Private _len As New Hashtable
    Private _ids As New Hashtable

    Private Function cleanIn(ByVal ins As String) As String
        If InStr(ins, "<P>") > 0 Then Return ""
        Return ins
    End Function

    ''' <summary>
    ''' The trailing comma before "&lt;g&gt;" matters: the constructor strips the tags and the word,
    ''' so "&lt;G&gt;triangle,a1,...,n9,&lt;g&gt;" becomes ",a1,...,n9,", which splits to "" at
    ''' index 0, the nine values at indexes 1 to 9 and "" at index 10.
    ''' </summary>
    Public Function str() As String
        Dim ts As String = "<G>triangle,"
        ts &= _angles("A") & ","
        ts &= _angles("C") & ","
        ts &= _angles("B") & ","
        ts &= _len("AC") & ","
        ts &= _len("CB") & ","
        ts &= _len("AB") & ","
        ts &= _angleName("A") & ","
        ts &= _angleName("C") & ","
        ts &= _angleName("B") & ","
        ts += "<g>"
        Return ts
    End Function

    ''' <summary>
    ''' The function name doubles as its running total, which starts at 0, so a triangle with no
    ''' known sides returns 0.
    ''' </summary>
    Public Function knownSideCount() As Integer
        For Each key As String In _len.Keys
            If _len(key) <> "" Then knownSideCount += 1
        Next
    End Function

    Public Function knownAngleCount() As Integer
        For Each key As String In _angles.Keys
            If angle(key).value <> "" Then knownAngleCount += 1
        Next
    End Function

    Public Sub New(ByVal ins As String)

        Dim insStr As String = ins
        ' Every "+" is removed from the whole input, including any that appear inside the field
        ' values.
        insStr = insStr.Replace("triangle", "").Replace("+", "")
        insStr = insStr.Replace("<G>", "").Replace("<g>", "")
        Dim arr As New ArrayList
        Dim str As String
        For Each str In Split(insStr, ",")
            arr.Add(str)
        Next


        ' Angle values and names are both keyed A, C and B, matching the field order of str().
        _angles.Add("A", cleanIn(arr(1)))
        _angles.Add("C", cleanIn(arr(2)))
        _angles.Add("B", cleanIn(arr(3)))

        _len.Add("AC", cleanIn(arr(4)))
        _len.Add("CB", cleanIn(arr(5)))
        _len.Add("AB", cleanIn(arr(6)))
        _angleName.Add("A", cleanIn(arr(7)))
        _angleName.Add("C", cleanIn(arr(8)))
        _angleName.Add("B", cleanIn(arr(9)))

        ' Vertex C has no id entry, so looking up ids("C") finds no value.
        _ids.Add("A", "2201")
        _ids.Add("B", "2202")

        _ids.Add("AC", "2203")
        _ids.Add("CB", "2204")
        _ids.Add("AB", "2205")
    End Sub


    ''' <summary>
    ''' As the default property, obj("B") gives side CB and any other key gives side AC. The side
    ''' name is the fixed key, unlike opposite, which builds its name from the vertex names.
    ''' </summary>
    Default ReadOnly Property adjacent(ByVal angleKey As String) As TriangleSide
        Get
            If angleKey = "B" Then
                Return New TriangleSide("CB", _len("CB"))
            Else
                Return New TriangleSide("AC", _len("AC"))
            End If
        End Get
    End Property


    ''' <summary>
    ''' For example, with names P, R and Q stored for A, C and B, opposite("A") is named "RQ" and
    ''' carries the CB length. Any key other than A, B or C reaches no Return, so the property
    ''' yields Nothing.
    ''' </summary>
    ReadOnly Property opposite(ByVal angleKey As String) As TriangleSide
        Get
            If angleKey = "A" Then
                Return New TriangleSide(_angleName("C") & _angleName("B"), _len("CB"))
            ElseIf angleKey = "B" Then
                Return New TriangleSide(_angleName("A") & _angleName("C"), _len("AC"))
            ElseIf angleKey = "C" Then
                Return New TriangleSide(_angleName("A") & _angleName("B"), _len("AB"))
            Else
                'invalid angleName

            End If
        End Get
    End Property


    Public ReadOnly Property hypotenuse() As TriangleSide
        Get
            Return New TriangleSide(_angleName("A") & _angleName("B"), _len("AB"))
        End Get
    End Property

    ''' <summary>
    ''' Mirrors opposite: each side key maps to the angle at the vertex not on it, and an unknown
    ''' key yields Nothing.
    ''' </summary>
    Public ReadOnly Property oppAngle(ByVal side As String) As TriangleAngle
        Get
            If side = "CB" Then
                Return New TriangleAngle(_angleName("A"), _angles("A"))
            ElseIf side = "AC" Then
                Return New TriangleAngle(_angleName("B"), _angles("B"))
            ElseIf side = "AB" Then
                Return New TriangleAngle(_angleName("C"), _angles("C"))
            Else

            End If
        End Get
    End Property

    ''' <summary>
    ''' Only CB and AC have an adjacent angle here, B and A respectively. AB and unknown keys get an
    ''' angle with an empty name and an empty value.
    ''' </summary>
    Public ReadOnly Property adjAngle(ByVal side As String) As TriangleAngle
        Get
            If side = "CB" Then
                Return New TriangleAngle(_angleName("B"), _angles("B"))
            ElseIf side = "AC" Then
                Return New TriangleAngle(_angleName("A"), _angles("A"))
            Else
                Return New TriangleAngle("", "")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Swaps A and B. Key C, like any other key that is not A, returns angle A.
    ''' </summary>
    Public ReadOnly Property otherAngle(ByVal angleKey As String) As TriangleAngle
        Get
            If angleKey = "A" Then
                Return angle("B")
            Else
                Return angle("A")
            End If
        End Get
    End Property

    ''' <summary>
    ''' AC maps to CB, and every other key, including AB, maps to AC.
    ''' </summary>
    Public ReadOnly Property otherSide(ByVal sideKey As String) As TriangleSide
        Get
            If sideKey = "AC" Then
                Return New TriangleSide("CB", _len("CB"))
            Else
                Return New TriangleSide("AC", _len("AC"))
            End If
        End Get
    End Property


    ''' <param name="sideKey">AC, AB, CB</param>
    Public ReadOnly Property sides(ByVal sideKey As String) As TriangleSide
        Get
            ' A key not in the table gives a side whose length is Nothing.
            Return New TriangleSide(sideKey, _len(sideKey))
        End Get
    End Property

    ''' <summary>
    ''' True once at least one angle value is non-empty.
    ''' </summary>
    Public ReadOnly Property hasAngleDefined() As Boolean
        Get
            Dim b As Boolean
            For Each key As String In _angles.Keys
                If _angles(key) <> "" Then b = True
            Next
            Return b
        End Get
    End Property

    Public ReadOnly Property hasSideDefined() As Boolean
        Get
            Dim b As Boolean
            For Each key As String In _len.Keys
                If _len(key) <> "" Then b = True
            Next
            Return b
        End Get
    End Property


    ReadOnly Property angle(ByVal angleKey As String) As TriangleAngle
        Get
            Return New TriangleAngle(_angleName(angleKey), _angles(angleKey))
        End Get
    End Property

    ''' <summary>
    ''' Returns the live table, so callers can change the ids in place.
    ''' </summary>
    ReadOnly Property ids() As Hashtable
        Get
            Return _ids
        End Get

    End Property

    ReadOnly Property lengths() As Hashtable
        Get
            Return _len
        End Get

    End Property

    Sub setAngle(ByVal ang As String, ByVal value As String)
        ' Indexer assignment adds the key if it is missing, so an unrecognised key creates an
        ' extra entry that knownAngleCount and str() then see or ignore accordingly.
        _angles(ang) = value
    End Sub

    Sub setSide(ByVal side As String, ByVal value As String)
        _len(side) = value
    End Sub

    Property angles() As Hashtable
        Get
            Return _angles
        End Get
        Set(ByVal value As Hashtable)

        End Set
    End Property

    ReadOnly Property angleName() As Hashtable
        Get
            Return _angleName
        End Get

    End Property

End Class


''' <summary>
''' Holds a side name and a length as plain strings and does no parsing or validation.
''' </summary>
Public Class TriangleSide
    Private _name, _len As String
    Public Sub New(ByVal name As String, ByVal length As String)
        _name = name
        _len = length
    End Sub

    ReadOnly Property sideName() As String
        Get
            Return _name
        End Get

    End Property

    ReadOnly Property length() As String
        Get
            Return _len
        End Get

    End Property

End Class


''' <summary>
''' Holds an angle name and a value as plain strings. An empty value is how TriangleStr marks an
''' unknown angle.
''' </summary>
Public Class TriangleAngle
    Private _name, _value As String
    Public Sub New(ByVal name As String, ByVal value As String)
        _name = name
        _value = value
    End Sub

    ReadOnly Property angleName() As String
        Get
            Return _name
        End Get

    End Property

    ReadOnly Property value() As String
        Get
            Return _value
        End Get

    End Property

End Class
