''' <summary>
''' Holds a compound inequality "left REL1 center REL2 right", e.g. "-2&lt;x&lt;=5". For a simple
''' relation equal2 is "": the text before the relation is the left side, the text after it the
''' right side, and center is empty.
''' </summary>
Public Class MultiIneqStr : Inherits AlgStr

    Public ReadOnly Property leftside() As ComplexPolyStr
        Get
            Return New ComplexPolyStr(part(0))
        End Get
    End Property

    Public ReadOnly Property center() As ComplexPolyStr
        Get
            If equal2 = "" Then Return New ComplexPolyStr("")
            Return New ComplexPolyStr(part(1))
        End Get
    End Property

    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            If equal2 = "" Then Return New ComplexPolyStr(part(1))
            Return New ComplexPolyStr(part(2))
        End Get
    End Property

    ''' <summary>
    ''' The first relation sign, "" when there is none.
    ''' </summary>
    Public ReadOnly Property equal1() As String
        Get
            Return relation(0)
        End Get
    End Property

    ''' <summary>
    ''' The second relation sign; "" means the text is not a compound inequality.
    ''' </summary>
    Public ReadOnly Property equal2() As String
        Get
            Return relation(1)
        End Get
    End Property

    ''' <summary>
    ''' equal2 mirrored ("&lt;" and "&gt;" exchange).
    ''' </summary>
    Public Function flipEqual2() As String
        Return EquationStr.mirrorRelation(equal2)
    End Function

    ''' <summary>
    ''' The which-th top-level relation sign (0 or 1), "" when there is none.
    ''' </summary>
    Private Function relation(ByVal which As Integer) As String
        Dim relLength As Integer
        Dim pos As Integer = -1
        Dim start As Integer
        For i As Integer = 0 To which
            pos = EquationStr.findRelation(str, start, relLength)
            If pos < 0 Then Return ""
            start = pos + relLength
        Next
        Return str.Substring(pos, relLength)
    End Function

    ''' <summary>
    ''' The which-th piece of text between the top-level relation signs, "" when there is none.
    ''' </summary>
    Private Function part(ByVal which As Integer) As String
        Dim relLength As Integer
        Dim start As Integer
        For i As Integer = 0 To which
            Dim pos As Integer = EquationStr.findRelation(str, start, relLength)
            If i = which Then
                If pos < 0 Then Return str.Substring(start)
                Return str.Substring(start, pos - start)
            End If
            If pos < 0 Then Return ""
            start = pos + relLength
        Next
        Return ""
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
