''' <summary>
''' Builds a StepHolder that shows absolute value bars being removed, but only when insideAbs has
''' exactly one term and hasVariableNoConst is False. The step text and tutorial link come from that
''' single term.
''' </summary>
Public MustInherit Class AbsOperBase

    Public Sub New()
    End Sub

    Public Function removeAbs(ByVal insideAbs As ComplexPolyStr, ByVal beforeabs As String, ByVal afterabs As String) As StepHolder
        Dim sH As New StepHolder(Nothing)

        Dim abs1 As String
        Dim abs2 As String
        ' For any other input, such as more than one term, the method returns a StepHolder with no
        ' steps added.
        If insideAbs.hasVariableNoConst = False Then
            If insideAbs.numberOfTerms = 1 Then
                Dim tut As String
                Dim ex As New ExprStr(insideAbs.getExpr(0).str)
                sH.startPoly = beforeabs
                sH.endPoly = afterabs
                tut = "The_Real_Number_System.htm#" & "Absolute_Value"
                abs1 = "+" & ex.absNoSign
                abs2 = "The absolute value of #" & ex.str & "# is #" & abs1 & "#, so the absolute value symbols can be removed."
                ' The result is written bare only when nothing but an optional plus sign comes
                ' before it and nothing comes after. Otherwise it is put in parentheses.
                If (beforeabs = "" Or beforeabs = "+") And afterabs = "" Then
                    sH.add(abs1, abs2, 1, insideAbs.str(), tut, False, False, False)
                Else
                    sH.add("(" & abs1 & ")", abs2, 1, insideAbs.str(), tut, False, False, False)
                End If

                sH.setTutorialLastStep(2, tut)
                sH.setTutorialLastStep(3, tut)
            End If

        End If
        Return sH
    End Function

End Class
