' Stand-in: calculus edition's limit text class; not part of Algebra 2.
''' <summary>
''' Limit holder "LIMIT var:value,expr ENDLIMIT". The calculus engine that parses limits is not
''' part of this edition.
''' </summary>
Public Class LimitStr

    Private _text As String = ""

    Public ReadOnly Property str() As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property var() As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property approaches() As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property poly() As ComplexPolyStr
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
