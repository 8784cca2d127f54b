' Stand-in: trigonometry/geometry editions' exact-value (pi) text class; not part of Algebra 2.
''' <summary>
''' Holds a decimal value and gives its exact form with pi or radicals. The trigonometry engine
''' that finds those forms is not part of this edition.
''' </summary>
Public Class piStr

    Private _text As String = ""

    ''' <summary>
    ''' The value as a standard angle written with pi.
    ''' </summary>
    Public Function checkStandardAngle() As ExprStr
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' The exact form of a decimal trig value.
    ''' </summary>
    Public Function checkStandardValues() As ExprStr
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
