' Builds step-by-step worked solutions as StepHolder lists for the equation held in cEqTxt. It
' covers finding the other trig ratios from one known ratio and a quadrant, implicit
' differentiation, Newton's method root estimates, complex roots by De Moivre's theorem, and a
' scan of the call stack. Each method appends its own steps with add and merges in the StepHolders
' returned by PolyOper, EquationOper, FunctionOper and similar helpers. Steps are displayed
' through the startPoly and endPoly fields, which must be set before each add and cleared when no
' longer wanted. Intermediate values pass between steps as strings, usually read back as the right
' side of the latest step through EquationStr. implicitDiff and solveAllComplex replace the shared
' cEqTxt, and newtonsMethod changes gRoundVar; implicitDiff and newtonsMethod put their value back
' afterward.
Partial Public Class EquationOper
    'holds a string for the equation

    'holds information pertaining to the problem

    Public Function otherTrigs(ByVal quad As String, Optional ByVal getOnlyFunc As String = "") As StepHolder
        'this will calculate the opposite, adjacent, and hypotenuse
        'of a triangle given that one the functions of the angle is known

        Dim outObj As New StepHolder(Nothing)
        ' The steps from removeOppAngle are merged first so that they come before the triangle
        ' steps, and cEqTxt is only read after that call.
        outObj.merge(removeOppAngle)

        Dim funcStr As String

        ' The triangle method only runs when each side has exactly one term; otherwise only the
        ' removeOppAngle steps are returned.
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
            ' The left side is parsed as the known trig term, which supplies both the function
            ' type and its argument for later step text.
            Dim tempTrig As New TrigTermStr(cEqTxt.leftSide.str)

            Dim num As String
            Dim den As String

            ' The right side's first expression gives the two known side lengths. For sin(x)=3/5,
            ' num is "3" and den is "5"; a plain value such as 2 gives num "2" and den "1".
            If cEqTxt.rightSide.hasFraction Then
                num = cEqTxt.rightSide.getExpr(0).numerator.removeFrontOper
                den = cEqTxt.rightSide.getExpr(0).denominator.initStr.replaceFrontPlus
            Else
                num = cEqTxt.rightSide.getExpr(0).numerator.removeFrontOper
                den = "1"
            End If

            Dim adj As String = ""
            Dim opp As String = ""
            Dim hyp As String = ""
            Dim trigForm As String = ""

            ' Each function leaves exactly one of adj, opp and hyp empty, and that choice selects
            ' the Pythagorean branch below. tan, cot, sin and cos sign the known legs by quadrant.
            ' For csc and sec, the quadrant only signs the side that is computed.
            If tempTrig.isSin Then
                ' sin is negative in quadrants 3 and 4. For sin(x)=3/5 in quadrant 3, opp becomes
                ' "-3", hyp becomes "5", and adj stays empty, so the adjacent-side branch runs
                ' below.
                If quad = "3" Or quad = "4" Then
                    opp = "-" & num
                Else
                    opp = num
                End If
                hyp = den
                trigForm = "sin" & tempTrig.insideWithParen & "=opp/hyp"
            ElseIf tempTrig.isCos Then
                ' cos is negative in quadrants 2 and 3, so adj takes the minus sign there while
                ' hyp stays positive.
                If quad = "2" Or quad = "3" Then
                    adj = "-" & num
                Else
                    adj = num
                End If
                hyp = den
                trigForm = "cos" & tempTrig.insideWithParen & "=adj/hyp"
            ElseIf tempTrig.isTan Then
                trigForm = "tan" & tempTrig.insideWithParen & "=opp/adj"
                ' Both legs are negative in quadrant 3, which keeps the ratio positive. For
                ' tan(x)=3/4 in quadrant 2, opp is "3" and adj is "-4". Any quad value other than
                ' 2, 3 or 4 falls through to positive legs.
                If quad = "3" Then
                    opp = "-" & num
                    adj = "-" & den
                ElseIf quad = "2" Then
                    opp = num
                    adj = "-" & den
                ElseIf quad = "4" Then
                    opp = "-" & num
                    adj = den
                Else
                    opp = num
                    adj = den
                End If
            ElseIf tempTrig.isCot Then
                trigForm = "cot" & tempTrig.insideWithParen & "=adj/opp"
                ' This mirrors tan with the roles swapped: num is the adjacent side and den is the
                ' opposite side, signed by the same quadrant rules.
                If quad = "3" Then
                    opp = "-" & den
                    adj = "-" & num
                ElseIf quad = "2" Then
                    opp = den
                    adj = "-" & num
                ElseIf quad = "4" Then
                    opp = "-" & den
                    adj = num
                Else
                    opp = den
                    adj = num
                End If
            ElseIf tempTrig.isCsc Then
                trigForm = "csc" & tempTrig.insideWithParen & "=hyp/opp"
                ' opp is left unsigned here. Its sign is supplied by the startPoly prefix in the
                ' adjacent-side branch, not by the value.
                opp = den
                hyp = num
            ElseIf tempTrig.isSec Then
                trigForm = "sec" & tempTrig.insideWithParen & "=hyp/adj"
                adj = den
                hyp = num
            End If

            funcStr = "Use the definition of #" & tempTrig.type & "# to find the known sides of the unit circle right triangle.  The quadrant determines the sign on each of the values."
            outObj.add(trigForm, funcStr, 2, "", "", False, False, False)

            Dim replacer As New StepReplacer

            ' Only tan and cot leave hyp empty. If the left side matches none of the six
            ' functions, all three sides stay empty and this branch is still taken.
            If hyp = "" Then
                funcStr = "Find the hypotenuse of the unit circle triangle.  Since the opposite and adjacent sides are known, use the Pythagorean theorem to find the remaining side."
                ' The radical is written as ~( )~ in this step notation, as the "Simplify inside
                ' the radical" text shows. startPoly and endPoly wrap the next added expressions
                ' until they are changed.
                outObj.startPoly = "hyp="
                trigForm = "~(opp^2^+adj^2^)~"
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)
                funcStr = "Replace the known values in the equation."
                trigForm = "(" & opp & ")^2^+(" & adj & ")^2^"
                outObj.startPoly = "hyp=~("
                outObj.endPoly = ")~"
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)

                'simplify the squares
                Dim squares As StepHolder = New PolyOper(trigForm, probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).simplify
                ' If the partial simplification returns no last step, trigForm keeps the
                ' unsimplified sum of squares and is shown without the radical.
                If squares.last <> "" Then trigForm = "~(" & squares.last & ")~"

                ' endPoly is cleared here because trigForm now carries its own ~( )~; keeping it
                ' would close the radical twice.
                outObj.startPoly = "hyp="
                outObj.endPoly = ""
                outObj.add(trigForm, "Simplify inside the radical.", 3, "", "", False, False, False)

                'finish the calculation
                Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                ' The inner simplification steps are demoted to level 3, and the final step is
                ' relabeled for levels 1 and 2. Summary views therefore show a single "simplify"
                ' step.
                polSol.changeDetailLevel(3, False)
                polSol.changeDetailLevelLastStep(1, "Simplify the value of the hypotenuse.")
                polSol.changeDetailLevelLastStep(2, "Simplify the value of the hypotenuse.")
                outObj.merge(polSol)
                ' The last step is parsed as an equation and its right side kept, so the ratios
                ' computed later use the simplified hypotenuse instead of the radical.
                hyp = New EquationStr(outObj.last).rightSide.str
            ElseIf opp = "" Then
                funcStr = "Find the opposite side of the unit circle triangle.  Since the adjacent side and hypotenuse are known, use the Pythagorean theorem to find the remaining side."
                outObj.startPoly = "opp="
                trigForm = "~(hyp^2^-adj^2^)~"
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)
                funcStr = "Replace the known values in the equation."
                trigForm = "(" & hyp & ")^2^-(" & adj & ")^2^"
                ' Only cos and sec reach this branch. The opposite side is negative in quadrants 3
                ' and 4, so the minus is placed outside the radical in the prefix.
                If quad = "3" Or quad = "4" Then
                    outObj.startPoly = "opp=-~("
                Else
                    outObj.startPoly = "opp=~("
                End If
                outObj.endPoly = ")~"
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)


                'simplify the squares
                Dim squares As StepHolder = New PolyOper(trigForm, probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).simplify
                ' The sign is placed in front of the radical here so that it survives the final
                ' simplification and ends up in opp.
                If squares.last <> "" Then
                    If quad = "3" Or quad = "4" Then
                        trigForm = "-~(" & squares.last & ")~"
                    Else
                        trigForm = "~(" & squares.last & ")~"
                    End If
                End If

                outObj.startPoly = "opp="
                outObj.endPoly = ""
                outObj.add(trigForm, "Simplify inside the radical.", 3, "", "", False, False, False)

                'finish the calculation
                Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                polSol.changeDetailLevel(3, False)
                polSol.changeDetailLevelLastStep(1, "Simplify the value of the opposite side.")
                polSol.changeDetailLevelLastStep(2, "Simplify the value of the opposite side.")
                outObj.merge(polSol)
                opp = New EquationStr(outObj.last).rightSide.str
            ElseIf adj = "" Then
                funcStr = "Find the adjacent side of the unit circle triangle.  Since the hypotenuse and opposite sides are known, use the Pythagorean theorem to find the remaining side."
                outObj.startPoly = "adj="

                trigForm = "~(hyp^2^-opp^2^)~"
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)

                funcStr = "Substitute the known values into the equation."
                trigForm = "(" & hyp & ")^2^-(" & opp & ")^2^"
                If quad = "2" Or quad = "3" Then
                    outObj.startPoly = "adj=-~("
                Else
                    outObj.startPoly = "adj=~("
                End If
                outObj.endPoly = ")~"
                outObj.add(trigForm, funcStr, 1, "", "", False, False, False)
                outObj.startPoly = ""
                outObj.endPoly = ""

                'simplify the squares
                Dim squares As StepHolder = New PolyOper(trigForm, probInfo).simplify
                If squares.last <> "" Then
                    If quad = "2" Or quad = "3" Then
                        trigForm = "-~(" & squares.last & ")~"
                    Else
                        trigForm = "~(" & squares.last & ")~"
                    End If
                End If

                outObj.startPoly = "adj="
                outObj.endPoly = ""
                outObj.add(trigForm, "Simplify inside the radical.", 3, "", "", False, False, False)

                'finish the calculation
                Dim polSol As StepHolder = New PolyOper(trigForm, probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).simplify
                polSol.changeDetailLevel(3, False)
                polSol.changeDetailLevelLastStep(2, "Simplify the value of the adjacent side.")
                polSol.changeDetailLevelLastStep(1, "Simplify the value of the adjacent side.")

                outObj.merge(polSol)
                ' adj now holds the signed, simplified adjacent side. For sin(x)=3/5 in quadrant
                ' 3, that is the simplified form of -~(16)~, which should be -4.
                adj = New EquationStr(outObj.last).rightSide.str
            End If

            ' getOnlyFunc is a comma-separated list such as "sin,tan". Each listed function other
            ' than the known one gets a definition step, a substitution step and a simplification.
            ' The signed sides make the ratios come out with the right signs.
            If getOnlyFunc <> "" Then
                For Each func As String In getOnlyFunc.Split(","c)

                    Dim angle As New TrigTermStr(func)

                    ' A requested function of the same type as the known one is skipped, since its
                    ' value is already the right side of the equation.
                    If angle.type <> tempTrig.type Then
                        If angle.isSin Then
                            Dim sinFunc As String = "sin" & tempTrig.insideWithParen
                            outObj.startPoly = sinFunc & "="
                            trigForm = "opp/hyp"
                            outObj.add(trigForm, "Use the definition of #sin# to find the value of #" & sinFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & opp & ")/(" & hyp & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & sinFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & sinFunc & "#.")
                            outObj.merge(polSol)

                        ElseIf angle.isCos Then
                            Dim cosFunc As String = "cos" & tempTrig.insideWithParen
                            outObj.startPoly = cosFunc & "="
                            trigForm = "adj/hyp"
                            outObj.add(trigForm, "Use the definition of #cos# to find the value of #" & cosFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & adj & ")/(" & hyp & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & cosFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & cosFunc & "#.")
                            outObj.merge(polSol)

                        ElseIf angle.isTan Then
                            Dim tanFunc As String = "tan" & tempTrig.insideWithParen
                            outObj.startPoly = tanFunc & "="
                            trigForm = "opp/adj"
                            outObj.add(trigForm, "Use the definition of #tan# to find the value of #" & tanFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & opp & ")/(" & adj & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & tanFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & tanFunc & "#.")
                            outObj.merge(polSol)

                        ElseIf angle.isCot Then
                            Dim cotFunc As String = "cot" & tempTrig.insideWithParen
                            outObj.startPoly = cotFunc & "="
                            trigForm = "adj/opp"
                            outObj.add(trigForm, "Use the definition of #cot# to find the value of #" & cotFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & adj & ")/(" & opp & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & cotFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & cotFunc & "#.")
                            outObj.merge(polSol)

                        ElseIf angle.isSec Then
                            Dim secFunc As String = "sec" & tempTrig.insideWithParen
                            outObj.startPoly = secFunc & "="
                            trigForm = "hyp/adj"
                            outObj.add(trigForm, "Use the definition of #sec# to find the value of #" & secFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & hyp & ")/(" & adj & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & secFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & secFunc & "#.")
                            outObj.merge(polSol)

                        ElseIf angle.isCsc Then
                            Dim cscFunc As String = "csc" & tempTrig.insideWithParen
                            outObj.startPoly = cscFunc & "="
                            trigForm = "hyp/opp"
                            outObj.add(trigForm, "Use the definition of #csc# to find the value of #" & cscFunc & "#.", 2, "", "", False, False, False)

                            trigForm = "(" & hyp & ")/(" & opp & ")"
                            outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                            'finish the calculation
                            Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                            polSol.changeDetailLevel(3, False)
                            polSol.changeDetailLevelLastStep(2, "Simplify the value of #" & cscFunc & "#.")
                            polSol.changeDetailLevelLastStep(1, "Simplify the value of #" & cscFunc & "#.")
                            outObj.merge(polSol)
                        End If
                    End If
                Next
            Else
                ' With no list, one companion ratio is computed: cos when sin or csc is known, and
                ' sin for the other four functions. That value feeds the equation system built
                ' below.
                If tempTrig.isSin Or tempTrig.isCsc Then
                    outObj.startPoly = "@cos" & tempTrig.inside.initStr.replaceFrontPlus & "&="
                    trigForm = "adj/hyp"
                    outObj.add(trigForm, "Use the definition of #cos# to find the value of #@cos" & tempTrig.inside.str & "&#.", 2, "", "", False, False, False)

                    trigForm = "(" & adj & ")/(" & hyp & ")"
                    outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                    'finish the calculation
                    Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                    polSol.changeDetailLevel(3, False)
                    polSol.changeDetailLevelLastStep(2, "Simplify the value of #cos" & tempTrig.inside.str & "#.")
                    polSol.changeDetailLevelLastStep(1, "Simplify the value of #cos" & tempTrig.inside.str & "#.")
                    outObj.merge(polSol)
                Else
                    outObj.startPoly = "@sin" & tempTrig.inside.initStr.replaceFrontPlus & "&="
                    trigForm = "opp/hyp"
                    outObj.add(trigForm, "Use the definition of #sin# to find the value of #@sin" & tempTrig.inside.str & "&#.", 2, "", "", False, False, False)

                    trigForm = "(" & opp & ")/(" & hyp & ")"
                    outObj.add(trigForm, "Substitute in the known values.", 2, "", "", False, False, False)

                    'finish the calculation
                    Dim polSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                    polSol.changeDetailLevel(3, False)
                    polSol.changeDetailLevelLastStep(2, "Simplify the value of #sin" & tempTrig.inside.str & "#.")
                    polSol.changeDetailLevelLastStep(1, "Simplify the value of #sin" & tempTrig.inside.str & "#.")
                    outObj.merge(polSol)
                End If

                ' A two-equation system is built from the original equation and the companion
                ' value, joined with the <N> and <n> markers. EquationSystemOper.otherTrig then
                ' supplies the remaining steps.
                trigForm = cEqTxt.str & "<N>" & outObj.last & "<n>"
                ' The prefixes are cleared so that the merged system steps are not shown with the
                ' companion function's "=" prefix.
                outObj.startPoly = ""
                outObj.endPoly = ""
                outObj.merge(New EquationSystemOper(trigForm, probInfo).otherTrig(True))
            End If
        End If

        Return outObj
    End Function

    ''' <summary>
    ''' Differentiates both sides with respect to the denominator variable. The derivative of the
    ''' function variable is stood in by a placeholder, the resulting equation is solved for that
    ''' placeholder, and the placeholder is then renamed to the prime form.
    ''' </summary>
    Public Function implicitDiff(ByVal solveDeriv As String) As StepHolder
        Dim funcStr As String
        Dim outObj As New StepHolder(Nothing)

        'create an object to hold the implicit info
        Dim funcInfo As New ExprStr(solveDeriv.Replace("d", ""))
        Dim iFunc As New ImplicitInfo
        iFunc.isImplicitProb = True
        iFunc.functionVar = funcInfo.numerator.removeFrontOper
        iFunc.respectToVar = funcInfo.denominator.str
        ' "a" is the placeholder that PolyOper.derivative receives through iFunc to represent the
        ' derivative of functionVar, and it is the variable solved for later.
        iFunc.subVar = "a"


        ' Removing functionVar from "dy/dx" leaves "d/dx", which is used as the operator text in
        ' front of each bracketed side.
        funcStr = solveDeriv.Replace(iFunc.functionVar, "") & " (" & cEqTxt.leftSide.str & ")" & cEqTxt.equal & solveDeriv.Replace(iFunc.functionVar, "") & " (" & cEqTxt.rightSide.str & ")"
        outObj.add(funcStr, "Differentiate both sides of the equation (#" & cEqTxt.str & "#).", 1, "", "", False, False, False)

        Dim leftDerivStr As String
        'find the derivative of the left side
        Dim leftDer As New StepHolder(Nothing)
        ' When the left side is exactly the function variable, its derivative is the placeholder
        ' itself, so the derivative routine is not called.
        If cEqTxt.leftSide.str = "+" & iFunc.functionVar Then
            leftDer.add("+" & iFunc.subVar, "The derivative of #" & iFunc.functionVar & "# with respect to #" & iFunc.respectToVar & "# is #" & iFunc.subVar & "#.", 1, "", "", False, False, False)
            leftDerivStr = "+" & iFunc.subVar
        Else
            leftDer = New PolyOper(cEqTxt.leftSide.str, probInfo).derivative(iFunc.respectToVar, iFunc, New ArrayList)
            outObj.merge(leftDer)
            ' leftDerivStr is the right side of the last derivative step, for example "2x" from a
            ' step shaped like "d/dx(...)=2x".
            If leftDer.last <> "" Then leftDerivStr = New EquationStr(leftDer.last).rightSide.str
        End If

        'find the derivative of the right side
        Dim rightDer As StepHolder = New PolyOper(cEqTxt.rightSide.str, probInfo).derivative(iFunc.respectToVar, iFunc, New ArrayList)
        outObj.merge(rightDer)

        'set everything together
        outObj.add(leftDerivStr & "=" & New EquationStr(rightDer.last).rightSide.str, "Form the equation involving #" & iFunc.subVar & "#", 2, "", "", False, False, False)

        ' When isolate on the combined equation returns False, the shared cEqTxt is swapped for
        ' that equation, solve runs, and cEqTxt is put back. solve works on cEqTxt, so the order
        ' of these lines matters.
        If Not New EquationStr(outObj.last).isolate(iFunc.subVar) Then
            Dim prevStr As String = cEqTxt.str
            cEqTxt = New EquationStr(outObj.last)

            Dim solveSys As StepHolder = solve(False)

            outObj.merge(solveSys)

            cEqTxt = New EquationStr(prevStr)
        End If

        ' Every "a" in the steps becomes "y'". Then the last step is prefixed with "dy/dx=", so
        ' for "a=2x/3" the final line reads "dy/dx=y'=..." style text built from that step.
        outObj.replaceVarWithValue(iFunc.subVar, iFunc.functionVar & "'", "")
        outObj.stepTextUnformat(outObj.stepCount - 1) = "d" & iFunc.functionVar & "/d" & iFunc.respectToVar & "=" & outObj.stepTextUnformat(outObj.stepCount - 1)

        Return outObj
    End Function

    ''' <summary>
    ''' Estimates a root with Newton's method starting from initial. Setting the equation to zero
    ''' first means the left side alone is f(x).
    ''' </summary>
    Public Function newtonsMethod(ByVal initial As String) As StepHolder

        'finds the roots of an equation using Newton's method
        'outputs a list of approximations and the function info

        Dim outObj As New StepHolder(Nothing)

        'set the equation equal to zero
        outObj.merge(setEqualToZero(True, False))

        Dim funcStr As String = "Newton's method is an algorithm for estimating the real roots of an equation.  Starting with an approximation #x<S>1<s>#, the process uses the derivative of the function at the estimate to create a tangent line that crosses the axis to produce the next approximation.  This process contines until successive approximations are within the defined accuracy level, in this case #" & gRoundVar & "# decimal places."
        Dim trigForm As String = "x<S>n+1<s>=x<S>n<s>-f(x<S>n<s>)/f'(x<S>n<s>)"
        outObj.add(trigForm, funcStr, 2, "", "", False, False, False)

        'set the left-hand side equal to the function
        trigForm = "<O>f,x<o>=" & cEqTxt.leftSide.str
        Dim funcInfo As New FunctionStr(trigForm)

        'find the derivative of the function
        Dim derivObj As StepHolder = New FunctionOper(trigForm, probInfo).derivative("x", 1)
        derivObj.changeDetailLevel(3, False)
        derivObj.changeDetailLevelLastStep(2, "Find the derivative of #" & trigForm & "# for use in Newton's method.")
        derivObj.changeDetailLevelLastStep(1, "Find the derivative of #" & trigForm & "# for use in Newton's method.")
        outObj.merge(derivObj)

        Dim derivFunc As New FunctionStr(outObj.last)

        ' The ratio f/f' is built once, kept in ogValue, and evaluated at each new estimate. For
        ' f=x^2-2, it is (x^2-2)/(2x).
        trigForm = "(" & funcInfo.rightSide.str & ")/(" & derivFunc.rightSide.str & ")"

        Dim i As Integer = 1
        Dim curVal As String
        Dim ogValue As String
        Dim newVal As String
        Dim polSol As StepHolder

        ' Doubling the shared precision setting makes the intermediate values carry extra digits.
        ' The loop still tests convergence at the original count, for example 8 places while
        ' iterating and a 4-place comparison. The setting is restored both in the catch and after
        ' it. Any exception is passed on to the caller.
        Dim roundThisVar As Integer = gRoundVar
        gRoundVar *= 2

        Try
            ogValue = trigForm
            curVal = (New ExprStr(initial)).makeDecimalAndSimplify(False)
            newVal = curVal

            ' Each pass computes x(n+1) = x(n) - f/f'. With f=x^2-2 and x1=1: 1-(-1/2)=1.5, then
            ' about 1.41667, 1.41422, 1.41421. The loop stops once two successive values agree
            ' when rounded to the original place count.
            Do
                curVal = newVal
                outObj.startPoly = "x<S>" & (i + 1) & "<s>="

                trigForm = "x<S>" & i & "<s>-f(x<S>" & i & "<s>)/f'(x<S>" & i & "<s>)"

                outObj.add(trigForm, "Setup the formula to find the #x<S>" & (i + 1) & "<s># approximation.", 2, "", "", False, False, False)
                funcStr = "Substitute the value of #x<S>" & i & "<s># into the next Newton's Method approximation."
                ' The ratio is evaluated at curVal, and the value produced is subtracted from
                ' curVal in the displayed step.
                trigForm = curVal & "-" & (New ExprStr(ogValue)).evaluate("x", curVal, False)
                outObj.add(trigForm, funcStr, 2, "", "", False, False, False)

                polSol = New StepHolder(Nothing)

                'simplify the right-hand side of the equation
                polSol = New PolyOper(trigForm, probInfo).simplify

                ' Each new estimate is forced to decimal form so that the convergence test can
                ' convert it with CType to Double.
                newVal = (New ExprStr(polSol.last)).makeDecimalAndSimplify(False)

                outObj.add(newVal, "Simplify the right-hand side of the equation to find #x<S>" & (i + 1) & "<s>#.", 2, "", "", False, False, False)
                i = i + 1

            Loop Until _
                 Math.Round(CType(curVal, Double), roundThisVar) = _
                 Math.Round(CType(newVal, Double), roundThisVar)

        Catch
            ' Restoring the precision before rethrowing keeps the doubled setting from reaching
            ' later calculations.
            gRoundVar = roundThisVar
            Throw
        End Try

        gRoundVar = roundThisVar

        outObj.startPoly = ""

        ' curVal, the earlier of the two matching approximations, is reported as the root.
        outObj.add(curVal, "Since the #" & i & "th# and #" & i - 1 & "#th approximations are equal to #" & gRoundVar / 2 & "# decimal places, #" & curVal & "# is the approximation of the root.", 1, "", "", False, False, False)

        Return outObj
    End Function

    ''' <summary>
    ''' Tries an ordinary solve first. It only switches to De Moivre's theorem when the left side is
    ''' one non-fraction term with a single variable, and it uses an ordinary solve again when the
    ''' power is 2.
    ''' </summary>
    Public Function solveAllComplex() As StepHolder
        'solves complex equations
        'example: ax^b+c=d

        '3.187 Solve complex equations
        ' example(s): 
        '   x^2%13-8296=87087
        '   2x^4-7=287.6
        '   2x^2-7x+5=0
        '   5x^4-3x^2+2=0

        Dim funcStr As String
        Dim trigForm As String
        Dim ogStr As String

        Dim outObj As New StepHolder(Nothing)

        'begin by solving the equation like a normal equation
        isolate = True
        ' The shared isolate flag is set before solve, so that flag is on while solve runs.
        outObj.merge(solve(False, False, False, False, False, False))

        'if there is one term on the left-hand side and one 
        'expression and one variable in it
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.varListNoConstants.Count = 1 Then

            'create an exprstr object
            Dim leftExpr As New ExprStr(cEqTxt.leftSide.str)

            'holds the original value of the equation before it is split
            ogStr = cEqTxt.str
            Dim eqTemp As String

            'if the expression is a power and isn't a fraction
            If Not leftExpr.isFraction Then

                'convert the right-hand side to trigonometric form
                outObj.merge(New TrigPolyOper(cEqTxt.rightSide.str, probInfo, False, False, False, False, False, False).convertToTrigForm)

                'create a factor object for the complex number
                Dim compSol As New ComplexFactorStr(outObj.last)

                outObj.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
                Dim prevLast As String = outObj.last
                outObj.add(outObj.last, "Replace the right-hand side of the equation with the trigonometric form.", 1, "", "", False, False, False)
                outObj.startPoly = ""

                'find the power
                Dim power As String = leftExpr.numerator.getPower(CType(var, Char), 1).str

                ' For a power of 2, everything gathered so far is thrown away, including the first
                ' solve. A fresh EquationOper then solves the original equation.
                If CType(power, Double) = 2 Then

                    outObj = New StepHolder(Nothing)
                    outObj.merge(New EquationOper(ogStr, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                    Return outObj
                End If

                'show the step to set up r and theta
                trigForm = "r^" & power & "^(cos(" & power & ChrW(7) & ")+isin(" & power & ChrW(7) & "))=" & cEqTxt.rightSide.str & "=" & prevLast
                outObj.add(trigForm, "Use De Moivre's Theorem to find an equation for #" & var & "#.", 1, "", "", False, False, False)

                '********get the polar form
                cEqTxt = New EquationStr(outObj.last)

                trigForm = "r^" & power & "^=" & compSol.frontTerm.str
                outObj.add(trigForm, "Equate the modulus of the trigonometric form to #r^" & power & "^# to find the value of #r#.", 1, "", "", False, False, False)
                ' The modulus equation r^power=modulus is solved in its own EquationOper with "r"
                ' as the variable.
                Dim rVal As StepHolder = New EquationOper(trigForm, probInfo, "r", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                rVal.changeDetailLevel(3, False)
                rVal.changeDetailLevelLastStep(1, "Solve the equation for #r#.")
                rVal.changeDetailLevelLastStep(2, "Solve the equation for #r#.")
                outObj.merge(rVal)

                Dim sol As String = New EquationStr(rVal.last).rightSide.str

                ' Only the first listed solution is kept and turned into a decimal. If the solver
                ' gives "2,-2", r is 2.
                eqTemp = New ExprStr(sol.Split(","c)(0)).makeDecimalAndSimplify(False)

                outObj.add("r=" & eqTemp, "Find the approximate value of #r#.", 2, "", "", False, False, False)
                ' The angle is the argument of the first factor's trig term with the 2`n period
                ' term added, so each integer n gives another angle.
                Dim theta As String = CType(New TrigTermStr(compSol.getFactor(0).insideParen.getExpr(0).str).inside.str, String) & "+2`n"
                trigForm = "cos(" & power & ChrW(7) & ")=cos(" & theta & ")" & " and " & "sin(" & power & ChrW(7) & ")=sin(" & theta & ")"
                outObj.add(trigForm, "Find the possible values of #" & ChrW(7) & "#.", 2, "", "", False, False, False)

                trigForm = power & ChrW(7) & "=" & theta
                outObj.add(trigForm, "Finding all the possible values of #" & ChrW(7) & "# leads to the equation #" & trigForm & "#.", 2, "", "", False, False, False)

                'add the function string info for the solutions
                Dim toholdSols As New ArrayList
                'loop through the number of values for n
                Dim loopV As Integer
                ' A power of p gives p roots, for n=0 to p-1. For example, x^3 gives n=0, 1 and 2.
                For loopV = 0 To CType(power, Integer) - 1

                    outObj.startPoly = "For n=" & loopV & ": "

                    ' The period term is evaluated at the current n, and the angle equation is
                    ' then solved for the angle with the power divided out.
                    trigForm = power & ChrW(7) & "=" & (New PolyStr(theta)).evaluate("n", (New ExprStr(CStr(loopV))).addplus, False)
                    outObj.add(trigForm, "Find the value of #" & ChrW(7) & "# for #r=" & loopV & "#.", 2, "", "", False, False, False)

                    'rearrange to solve for var
                    Dim addTrigSol As StepHolder = New EquationOper(trigForm, probInfo, ChrW(7), False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    addTrigSol.changeDetailLevel(3, False)
                    addTrigSol.changeDetailLevelLastStep(2, "Solve the equation for #" & ChrW(7) & "#.")
                    addTrigSol.changeDetailLevelLastStep(1, "Solve the equation for #" & ChrW(7) & "#.")
                    outObj.merge(addTrigSol)

                    Dim tSol As String = New EquationStr(addTrigSol.last).rightSide.str

                    '************************complex solutions

                    'now that the two parts are solved for, use them to find a solution
                    trigForm = eqTemp + "(@cos(" + tSol + ")&+i@sin(" + tSol + ")&)"
                    outObj.startPoly = var & "<S>" & loopV & "<s>="
                    outObj.endPoly = ""

                    outObj.add(trigForm, "Use the values of #" & ChrW(7) & "# and #r# to find a solution to the equation #" & ogStr & "#.", 2, "", "", False, False, False)
                    Dim trigSol As StepHolder = New PolyOper(trigForm, probInfo).simplify
                    trigSol.changeDetailLevel(3, False)
                    trigSol.changeDetailLevelLastStep(2, "Convert the solution to rectangular form.")
                    trigSol.changeDetailLevelLastStep(1, "Convert the solution to rectangular form.")
                    outObj.merge(trigSol)

                    ' funcStr starts as Nothing, which VB treats as equal to "". The first root is
                    ' stored alone, and each later root is appended inside <N> and <n> markers.
                    If funcStr = "" Then
                        funcStr = outObj.last
                    Else
                        funcStr = funcStr & "<N>" & outObj.last & "<n>"
                    End If

                Next

                outObj.startPoly = ""
                outObj.endPoly = ""
                outObj.add(funcStr, "These are the complex solutions to #" & ogStr & "#.", 2, "", "", False, False, False)
            End If
        End If

        Return outObj
    End Function

    ''' <summary>
    ''' Takes a stack trace with file information. When more than 30 frames are present, it counts
    ''' the frames from index 5 upward whose method is named solveIt. The first five frames are not
    ''' examined.
    ''' </summary>
    Public Sub checkStackTrace(ByVal n As Integer)

        Dim movList As New Diagnostics.StackTrace(True)
        Dim testCount As Integer
        Dim cFrame As Diagnostics.StackFrame
        Dim cFunc As Integer
        Dim testList As ArrayList

        If movList.FrameCount > 30 Then

            For cFunc = 5 To movList.FrameCount - 1
                cFrame = movList.GetFrame(cFunc)

                If cFrame.GetMethod.Name = "solveIt" Then
                    testCount += 1
                    If testCount > 5 Then testList.Add(0)
                End If
            Next cFunc
        End If

    End Sub

End Class
