''' <summary>
''' The calculator window evaluates what is typed into it through basEffects.EvaluateExpression.
''' Keys go in through the form's own KeyPress handler, as typing does.
''' </summary>
Public Class CalculatorTests

    Private Class TypingCalculator
        Inherits algebra2Solved06.frmCalculator

        Public Function Type(keys As String) As String
            ' The calculator rounds to the program's rounding digits, 2 by default; a solve that
            ' another test stopped may have left them changed.
            basEffects.gRoundVar = 2
            For Each c As Char In keys
                OnKeyPress(New KeyPressEventArgs(c))
            Next
            Return Controls.Find("Label1", True)(0).Text
        End Function
    End Class

    <Fact>
    Public Sub EqualsShowsTheRoundedValue()
        Using calc As New TypingCalculator()
            Assert.Equal("2+3*4^2 = 50", calc.Type("2+3*4^2="))
        End Using
    End Sub

    <Theory>
    <InlineData("8-3-2=", "8-3-2 = 3")>
    <InlineData("2(1+2)=", "2(1+2) = 6")>
    <InlineData("1/3=", "1/3 = 0.33")>
    Public Sub EvaluationRules(keys As String, shown As String)
        Using calc As New TypingCalculator()
            Assert.Equal(shown, calc.Type(keys))
        End Using
    End Sub

End Class
