' Builds a StepHolder of worked explanation steps that read the slope and y-intercept from the
' current equation. It first merges the steps from solve and simplifyRightSide, so that cEqTxt is
' in a form whose right side can be read term by term. A linear right side is split into m and b,
' and the point (0,b) is added to the graph input. Vertical lines are reported as having infinite
' slope only when showInfiniteSlope is set. Any other equation gets a single "no slope" step.
Option Strict Off
Option Explicit On

Partial Public Class EquationOper
    Inherits RightTriangle

    Public Function findSlopeYIntercept(ByVal num As String, Optional ByVal slopeOnly As Boolean = False, Optional ByVal showInfiniteSlope As Boolean = False) As StepHolder
        Dim txt As String
        Dim _s As StepHolder = New StepHolder()
        Dim answerLoc As String

        _s.merge(solve(False, True))
        ' A num of "1" names the first equation, and any other value names the second. An empty
        ' num also drops the subscript on m in the answer label.
        If (num = "1") Then
            txt = "Solve the first equation to setup the #y=mx+b# formula."
        Else
            txt = "Solve the second equation to setup the #y=mx+b# formula."

        End If
        Dim mET, bET As ExprStr
        Dim MStr As String
        Dim yInt As String
        answerLoc = "Straight_Lines.htm#Slope_Intercept_Form"


        _s.merge(simplifyRightSide(False))
        ' Only an equation of the form y = linear expression of x, with no x in a denominator and
        ' no complex part, goes through the m and b reading.
        If (cEqTxt("y") And cEqTxt.rightSide.isLinear And Not cEqTxt.rightSide.hasVarInDenom("x") And Not cEqTxt.rightSide.isComplex) Then
            _s _
                .add("y=mx+b", "To find the slope and y intercept, use the #y=mx+b# formula where #m=slope# and #b# is the #y intercept#.", 2)
            _s _
                .addQuestion("Which of the following statements is true?", "y=mx+b where m=slope and b=y-intercept", "y=mx+b where b=slope and m=y-intercept", "y=mx+b where m=x-intercept and b=y-intercept", "", 1)
            _s.changeDetailLevelLastStep(1, txt, answerLoc)
            _s.setTutorialLastStep(2, answerLoc)
            _s.setTutorialLastStep(3, answerLoc)
            If (cEqTxt.rightSide.numberOfTerms = 2) Then
                ' With two terms, the first is read as mx and the second as b. For example, 3x+2
                ' gives m from the value of 3x and b as the text "2".
                mET = New ExprStr(cEqTxt.rightSide.getExpr(0).str)
                bET = New ExprStr(cEqTxt.rightSide.getExpr(1).str)

                MStr = mET.valueStr()
                yInt = bET.str
                If slopeOnly Then
                    _s.add("m=" & MStr, "Using the #y=mx+b# formula, #m=" & MStr & "#.", 1)
                Else
                    If (num <> "") Then
                        _s.add("m<S>" & num & "<s>=" & MStr & ", b=" & yInt, "Using the #y=mx+b# formula, #m=" & MStr & "# and #b=" & yInt & "#.", 1)
                    Else
                        _s.add("m=" & MStr & ", b=" & yInt, "Using the #y=mx+b# formula, #m=" & MStr & "# and #b=" & yInt & "#.", 1)
                    End If

                End If

            ElseIf (cEqTxt.rightSide.numberOfTerms = 1) Then
                mET = New ExprStr(cEqTxt.rightSide.getExpr(0).str)
                If (mET.hasVariable) Then
                    MStr = mET.valueStr()
                    ' Option Strict Off lets these Integer literals be assigned to String
                    ' variables.
                    yInt = 0
                ElseIf cEqTxt.leftSide.hasVariable("y") Then
                    MStr = 0
                    yInt = mET.valueStr()
                Else
                    MStr = "Undefined"
                    yInt = "No y-intercept"
                    _s.altAnswers.Add("m=Undefined,b=2")
                    _s.altFormat = "m=3,b=6"
                End If
                If slopeOnly Then
                    _s.add("m=" & MStr, "Using the #y=mx+b# formula, #m=" & MStr & "#.", 1)
                Else
                    If (num <> "") Then
                        _s.add("m<S>" & num & "<s>=" & MStr & ", b=" & yInt, "Using the #y=mx+b# formula, #m=" & MStr & "# and #b=" & yInt & "#.", 1)
                    Else
                        _s.add("m=" & MStr & ", b=" & yInt, "Using the #y=mx+b# formula, #m=" & MStr & "# and #b=" & yInt & "#.", 1)
                    End If
                End If
            Else
                txt = "The slope-yint cannot be found for this problem since it is not linear."
                _s.add(txt, txt, 1)
            End If
            If Not slopeOnly Then
                ' Appends the intercept point to the existing graph input string instead of
                ' replacing it.
                _s.graphInput = _s.graphInput & "_(0," & yInt & ")"
            End If
            _s.graphExpl = "The slope is the change in #y# over the change in #x# (#" & MStr & "#).  The #y-intercept# is the point where the line crosses the #y#-axis, in this case #(0," & yInt & ")#."
            _s.showSlope = True
            Return _s
        Else
            If showInfiniteSlope And cEqTxt("x") Then

                ' x=0 is the y-axis itself, so the "No Y-Intercept" step is added only when the
                ' right side is nonzero.
                If Not cEqTxt.rightSide.isZero Then
                    _s.add("No Y-Intercept", "Since the equation is a vertical line, it does not cross the y-axis.", 2)
                End If
                _s.add("m=INFINITY", "Since the equation is a vertical line, the slope is infinite.", 1)

                Return _s
            End If
            ' The numeric value is converted implicitly, which Option Strict Off allows.
            _s.altFormat = 5
            _s.add("No slope can be found.", _
            "The equation is not linear, so the slope does not exist.", 1)
            Return _s
        End If
    End Function
End Class
