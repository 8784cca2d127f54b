''' <summary>
''' Parses a shape description into a shape keyword and a list of argument expressions, which the
''' predicate properties and arg then read. The constructor strips the &lt;G&gt;, &lt;g&gt;, @ and
''' &amp; markers, takes the keyword from the second hyphen-separated piece of the first comma
''' field, and wraps every later comma field in an ExprStr. For example, "x-rectangle,4,6" gives the
''' keyword rectangle with arguments 4 and 6. Each is* property compares only the keyword. The one
''' exception is a rectangle, which isRectangle and isSquare split by whether its first two
''' arguments are equivalent.
''' </summary>
Public Class ShapeStr
    Private _shape As String
    ''' <summary>
    ''' Holds the ExprStr arguments in input order and stays empty when the constructor exits early.
    ''' Because it is an ArrayList, items come back as Object, so calls on them such as
    ''' isEquivalentTo are late-bound.
    ''' </summary>
    Public _args As New ArrayList

    Sub New(ByVal ins As String)
        ' With Nothing, _shape stays Nothing and _args stays empty, so every predicate is False
        ' and arg returns empty expressions.
        If ins Is Nothing Then Exit Sub

        Dim mins As String = ins.Replace("<G>", "").Replace("<g>", "").Replace("@", "").Replace("&", "")
        ' Input made only of the stripped markers ends the same way as Nothing input.
        If mins = "" Then Exit Sub

        ' Split always yields at least one piece, so index (0) is valid. However, the first field
        ' must contain a hyphen, or index (1) throws IndexOutOfRangeException.
        _shape = mins.Split(","c)(0).Split("-"c)(1)

        Dim ct As Integer
        For Each str As String In mins.Split(","c)
            ' The counter skips the first field, because it carries the keyword rather than an
            ' argument.
            If ct > 0 Then
                _args.Add(New ExprStr(str))
            End If
            ct = ct + 1
        Next
    End Sub


    Public ReadOnly Property isShape() As Boolean
        Get
            ' Returns False for every input, whatever the keyword.
            Return False
        End Get
    End Property

    Public ReadOnly Property isRectangle() As Boolean
        Get
            If _shape = "rectangle" Then
                ' Needs at least two arguments; with fewer, the ArrayList index throws
                ' ArgumentOutOfRangeException.
                If _args(0).isEquivalentTo(_args(1)) Then Return False
            Else
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property isSquare() As Boolean
        Get
            ' When the two sides differ, no Return runs and the getter reaches End Get, which
            ' yields the default False.
            If _shape = "rectangle" Then
                If _args(0).isEquivalentTo(_args(1)) Then Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isCircle() As Boolean
        Get
            If _shape = "circle" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isTriangle() As Boolean
        Get
            If _shape = "triangle" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isParallelogram() As Boolean
        Get
            If _shape = "parallelogram" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isTrapezoid() As Boolean
        Get
            If _shape = "trapezoid" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isCube() As Boolean
        Get
            If _shape = "box" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isCylinder() As Boolean
        Get
            If _shape = "cylinder" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isCone() As Boolean
        Get
            If _shape = "cone" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isPyramid() As Boolean
        Get
            If _shape = "pyramid" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isSphere() As Boolean
        Get
            If _shape = "sphere" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Function arg(ByVal i As Integer) As ExprStr
        ' An index past the end gives an empty ExprStr instead of an exception, so shape methods
        ' can ask for a third argument that was never supplied.
        If i < _args.Count Then
            Return _args(i)
        Else
            Return New ExprStr("")
        End If
    End Function

End Class
