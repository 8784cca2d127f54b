' Drives the solving of one equation or inequality held in cEqTxt for the variable var, and
' records each stage as steps merged into a StepHolder. solve is the entry point. It calls
' solveIt, which takes one of two paths: a loop that swaps each absolute value or root of var for
' a placeholder and solves it recursively through new EquationOper instances, or solveFor, which
' moves and simplifies terms and falls back to factorThenSolve. solveByTakingAbs splits one
' absolute value into a positive case and a negative case and joins their answers. cEqTxt is
' shared state that most helpers read and replace, so the order of calls decides what each later
' check sees.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class EquationOper


    ''' <summary>
    ''' start marks the top-level call. Only that call rebuilds cEqTxt from the last step, validates
    ''' answers against the original text and adds a decimal approximation. The recursive calls in
    ''' solveIt, solveByTakingAbs and solveCheck pass no start, so the outer call checks their
    ''' results once.
    ''' </summary>
    Public Function solve(Optional ByVal dontMultiply As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal noValidate As Boolean = False, Optional ByVal start As Boolean = False, Optional ByVal simplifyBeforeChecks As Boolean = False, Optional ByVal convDecimal As Boolean = False) As StepHolder
        Dim eq As String

        Dim solveStep As New StepHolder(Nothing)

        ' Kept on the instance rather than passed down to each helper.
        _noValidate = noValidate


        Dim holdEq As String
        ' The text before any rewriting. validateSolutions checks answers against it, and it is
        ' graphed when no step was produced.
        holdEq = cEqTxt.str
        Dim at As New EquationStr(holdEq)
        Dim errS As String

        ' Called before any work, with limits of 200 and 50. solve re-enters itself through new
        ' EquationOper instances, so these calls run on every level.
        Me.checkStackTrace(200)
        Me.checkFunctionDepth(50, "solve")

        Dim decimalStr As String

        ' Text that already holds the \ marker gets an empty StepHolder back. solveByTakingAbs
        ' writes that marker into its display step.
        If Me.cEqTxt.str.IndexOf("\") >= 0 Then
            Return solveStep
        End If

        If simplifyBeforeChecks Then
            solveStep.merge(Me.simplify(divideIt, False))
        End If
        ' solveIt does the rewriting. Later checks read its outcome through solveStep.last and its
        ' flags.
        solveStep.merge(Me.solveIt(dontMultiply, divideIt))


        If solveStep.problemComplete = False Then
            ' When solveIt leaves the problem open, checkForNoVar gets a chance to finish it.
            solveStep.merge(Me.checkForNoVar())
        End If

        If start And Not solveStep.noSolution And Not solveStep.alwaysTrue Then
            If solveStep.last <> "" Then
                ' The last step becomes the current text, so the checks below see the rewritten
                ' form rather than the input.
                cEqTxt = New EquationStr(solveStep.last)
            End If
            ' Here the text is not solved for var and is a double inequality, with no "Real :"
            ' marker and no "or". If checkSubSolve cannot finish it, no algebraic solution is
            ' reported.
            If cEqTxt.hasVar(var) = False And InStr(cEqTxt.str, "Real :" + var) <= 0 And InStr(cEqTxt.str, "or") <= 0 And New MultiIneqStr(cEqTxt.str).equal2 <> "" Then
                solveStep.merge(Me.checkSubSolve())
                If Not solveStep.problemComplete Then
                    solveStep.add("No Algebraic Solution", "This equation cannot be solved algebraically.", 1, "", "", False, False, False)
                    solveStep.problemComplete = True
                ElseIf solveStep.finalValidate And Not cEqTxt.rightSide.hasVariable And cEqTxt.hasVar(var) Then
                End If
                Return solveStep
            ElseIf cEqTxt.hasVar(var) Then
                ' at holds the original text. A var in a denominator or under a root means
                ' clearing fractions or squaring may have produced answers that fail the original,
                ' so they are validated here. finalValidate is then cleared so the block below
                ' does not check them a second time.
                If at.leftSide.hasVarInDenom() Or at.rightSide.hasVarInDenom() Or at.hasVarInRoot() Then
                    solveStep.merge(Me.validateSolutions(holdEq))
                    solveStep.finalValidate = False
                End If
            End If

        End If

        ' A result that asked for a final check (solveByTakingAbs, squareBothSides) and was not
        ' checked above is checked against the original equation on the top-level call.
        If cEqTxt.equal = "=" And solveStep.finalValidate And Not solveStep.noSolution And Not solveStep.alwaysTrue And Not cEqTxt.rightSide.hasVariable Then
            cEqTxt = New EquationStr(solveStep.last)
            If start Then solveStep.merge(Me.validateSolutions(holdEq))
            solveStep.finalValidate = False
            ' cEqTxt is rebuilt from the last step again because validateSolutions may have added
            ' steps.
            cEqTxt = New EquationStr(solveStep.last)
        ElseIf cEqTxt.equal <> "=" Then
        End If
        ' Graph input is built only for a single result. A comma in the last step means a list of
        ' values such as x=4,-2, which is not graphed here.
        If Not solveStep.noSolution And Not solveStep.alwaysTrue And Not solveStep.divideByZero And solveStep.last.IndexOf(",") < 0 Then
            If solveStep.last <> "" Then
                solveStep.graphInput = isGraphable(solveStep.last)
            Else
                solveStep.graphInput = isGraphable(holdEq)
            End If
            solveStep.graphExpl = "The graph of the equation #" & solveStep.graphInput & "#."
        End If
        ' solveByTakingAbs sets noGraphOverride. This override, compound answers joined by and/or,
        ' and results with no solution or always true all clear any graph input set above.
        If solveStep.noGraphOverride Or solveStep.noSolution Or solveStep.alwaysTrue Or InStr(solveStep.last, "and") > 0 Or InStr(solveStep.last, "or") > 0 Then
            solveStep.graphInput = ""
        End If

        ' Any exception during the conversion is swallowed, and the steps are left without the
        ' approximation.
        Try
            ' And binds tighter than Or, so convDecimal alone forces the conversion. Otherwise the
            ' conversion needs the top-level call, a real text solved for var whose right side
            ' fails hasVariableNoConst, and a root or a log on that side.
            If convDecimal Or Not cEqTxt.hasImag And cEqTxt.hasVar(var) And Not cEqTxt.rightSide.hasVariableNoConst And start And (cEqTxt.rightSide.hasRoot Or cEqTxt.rightSide.hasLog) Then

                Dim tempArr As String() = cEqTxt.rightSide.str.Split(",")
                Dim tempStr1 As String
                Dim tempStr2 As String

                For Each tempStr1 In tempArr
                    ' Each comma-separated value is converted on its own and joined again with
                    ' commas. The trailing comma is trimmed after the loop.
                    tempStr2 = New ExprStr(tempStr1).makeDecimalAndSimplify(False) & ","
                    If tempStr2 <> "" Then
                        decimalStr += tempStr2

                    End If
                Next
                decimalStr = decimalStr.TrimEnd(",")
                ' The approximation is added to the last step only when it differs from the exact
                ' text, so an answer already in decimal form is not repeated.
                If decimalStr <> cEqTxt.rightSide.str Then
                    solveStep.addToLastStep("<N>" + var + "APPROX" + decimalStr + "<n>")
                End If

            End If
        Catch
        End Try

        If errS <> "" Then
            solveStep.replaceVarWithValue(errS, "X", "")
        ElseIf eq <> "" Then
            solveStep.replaceVarWithValue(eq, "E", "")
        End If

        Return solveStep

    End Function
    ''' <summary>
    ''' Works only on a text with no variable. Both sides are turned into decimals term by term, and
    ''' the resulting numeric statement is solved as a new equation.
    ''' </summary>
    Public Function solveCheck() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim retStr As String
        Dim roundOut As Integer
        ' gRoundVar is global, so its value is saved here and restored before returning. It is 6
        ' while the terms are converted and 3 while the numeric statement is solved.
        roundOut = gRoundVar
        gRoundVar = 6
        If cEqTxt.hasVariable = False Then

            For Each cx As ComplexExprStr In cEqTxt.leftSide.getExprAll
                ' A term joined by * is appended after an explicit * with its own leading operator
                ' removed, so a product stays one term. Any other term gets an explicit plus so it
                ' stays added to the previous one.
                If cx.oper = "*" Then
                    retStr = retStr + "*" + New ExprStr(cx.makeDecimalAndSimplify(False)).removeFrontOper()
                Else
                    retStr = retStr + New ExprStr(cx.makeDecimalAndSimplify(False)).addplus()
                End If
            Next
            retStr = retStr + cEqTxt.equal

            For Each cx As ComplexExprStr In cEqTxt.rightSide.getExprAll
                If cx.oper = "*" Then
                    retStr = retStr + "*" + New ExprStr(cx.makeDecimalAndSimplify(False)).removeFrontOper()
                Else
                    retStr = retStr + New ExprStr(cx.makeDecimalAndSimplify(False)).addplus()
                End If
            Next

            gRoundVar = 3
            ' If decimal conversion left a variable in the text, the statement cannot be
            ' evaluated, and the result is reported as No Solution.
            If New PolyStr(retStr).hasVariable = False Then
                retStep.merge(New EquationOper(retStr, probInfo, var, False, False, False, False, False, False).solve)
            Else
                retStep.add("No Solution", "No Solution", 1, "", "", False, False, False)
                retStep.problemComplete = True
            End If

        End If
        gRoundVar = roundOut
        Return retStep
    End Function

    ''' <summary>
    ''' Returns an empty string for text containing No Solution or Always. Otherwise ins is kept for
    ''' rebuilding when its only variable is x or y to the first order, or when its two variables
    ''' are x and y.
    ''' </summary>
    Public Function isGraphable(ByVal ins As String) As String
        Dim t As New EquationStr(ins)
        Dim gStr As String = ""
        Dim eq, gEq As String
        If InStr(ins, "No Solution") < 1 And InStr(ins, "Always") < 1 Then

            eq = t.leftSide.initStr.replaceFrontPlus() & t.equal & t.rightSide.initStr.replaceFrontPlus()
            If t.varList.Count = 1 Then
                If t.hasVariable("x") Or t.hasVariable("y") Then
                    If t.order = 1 Then
                        gStr = eq
                    End If
                End If

            ElseIf t.varList.Count = 2 Then

                If t.hasVariable("x") And t.hasVariable("y") Then
                    gStr = eq
                End If
            End If

            gEq = New EquationStr(gStr).rightSide.str
            ' A right side holding values separated by commas becomes two curves joined by _, and
            ' only the first two values are kept. For example, x=3,-3 gives y=3_y=-3.
            If gEq.IndexOf(",") > 0 Then
                gStr = "y=" + gEq.Split(",")(0) + "_y=" + gEq.Split(",")(1)
            End If

            gStr = gStr.Replace("@", "").Replace("&", "")

            Dim retStr As String = ""

            t = New EquationStr(gStr)
            gStr = ""
            ' Each term is written as its numerator, followed by /(denominator) when it is a
            ' fraction, so a denominator with several terms keeps its grouping, as in 1/(x+1).
            For Each cx As ComplexExprStr In t.leftSide.getExprAll
                retStr += cx.numerator.str
                If cx.isFraction Then
                    retStr += "/(" & cx.denominator.str & ")"
                End If
            Next
            retStr += t.equal
            For Each cx As ComplexExprStr In t.rightSide.getExprAll
                retStr += cx.numerator.str
                If cx.isFraction Then
                    retStr += "/(" & cx.denominator.str & ")"
                End If
            Next
            Return retStr
        End If
        Return ""
    End Function

    ''' <summary>
    ''' A text with var inside an absolute value or a root goes through the replacement loop. Any
    ''' other text is simplified as needed and handed to solveFor. Both paths return as soon as a
    ''' merged step marks the problem complete.
    ''' </summary>
    Public Function solveIt(Optional ByVal dontMultiply As Boolean = False, Optional ByVal divideIt As Boolean = False) As StepHolder
        Dim ind As Integer
        Dim retStep As New StepHolder(Nothing)

        Dim bulitEq As String


        Dim newEq As EquationStr
        ' sr swaps sub-expressions out for placeholder names, listed in sr.used, and sr(name) maps
        ' each name back to its expression.
        Dim sr As New StepReplacer(True, False, "", False, False)
        Dim eoAbs As EquationOper


        Dim hasAbsVar As Boolean
        Dim eoAbsStep As StepHolder
        Dim replaceVar As String
        Dim oldEq As EquationStr
        Dim rootCheck As Boolean
        Dim varCtr As Integer


        If cEqTxt.hasVarInABS(var) Or cEqTxt.hasVarInRoot(var) Then
            ' Each pass aims to remove one absolute value or root of var. The loop ends when none
            ' remain, or when ten passes have built a text.
            Do
                If retStep.problemComplete Then
                    Return retStep
                End If
                retStep.merge(Me.checkForShortcutSolutions())

                If retStep.problemComplete Then
                    Return retStep
                End If

                retStep.merge(Me.swapSides())

                retStep.merge(Me.checkForShortcutSolutions())
                If retStep.problemComplete Then
                    Return retStep
                End If
                oldEq = New EquationStr(cEqTxt.str)

                If cEqTxt.hasVarInABS(var) Then
                    bulitEq = sr.replaceOutEq(cEqTxt)
                    ' Scans the placeholders in order for the first one whose expression has var
                    ' inside an absolute value. varCtr is declared outside the loop, so a later
                    ' pass resumes after the last name checked.
                    Do
                        replaceVar = sr.used(varCtr)
                        varCtr = varCtr + 1
                    Loop Until New ExprStr(sr(replaceVar)).hasVarInABS(var) Or varCtr > sr.used.Count - 1
                    hasAbsVar = True

                ElseIf cEqTxt.hasVarInRoot(var) Then
                    bulitEq = sr.replaceOutEq(cEqTxt)
                    ' For a root, the placeholder is the first root value of var that sr reports.
                    ' rootCheck later selects squaring both sides.
                    replaceVar = sr.getFirstRootval(var)
                    rootCheck = True
                End If
                If bulitEq <> "" Then
                    ' The built text is solved for the placeholder in a fresh EquationOper, so the
                    ' absolute value or root is handled as a single unknown.
                    eoAbs = New EquationOper(bulitEq, probInfo, replaceVar, False, False, False, False, False, False)
                    eoAbsStep = eoAbs.solve(dontMultiply, divideIt)
                    retStep.merge(eoAbsStep)
                    If eoAbsStep.last <> "" Then
                        newEq = New EquationStr(eoAbsStep.last)
                    Else
                        newEq = New EquationStr(bulitEq)
                    End If
                    ' Every placeholder in the merged steps is replaced by its expression, which
                    ' turns the steps back into terms of var. problemComplete is then cleared,
                    ' because finishing the placeholder problem does not finish the problem for
                    ' var.
                    For Each s As String In sr.used
                        retStep.replaceVarWithValue(s, sr(s), "")
                    Next
                    If retStep.last <> "" Then
                        cEqTxt = New EquationStr(retStep.last)
                        retStep.problemComplete = False
                    End If

                    If retStep.problemComplete Then
                        Return retStep
                    End If


                    ' If the placeholder is still present, the remaining work depends on what was
                    ' replaced. An absolute value next to a root of var is cleared from the left
                    ' side and then both sides are squared. A lone absolute value is split into
                    ' cases, and a root is squared away.
                    If newEq.hasVar(replaceVar) Then
                        If hasAbsVar And cEqTxt.hasVarInRoot(var) Then
                            retStep.merge(Me.removeABSFromLeftSide())
                            retStep.merge(Me.squareBothSides())
                        ElseIf hasAbsVar Then
                            retStep.merge(solveByTakingAbs)
                            If retStep.problemComplete Then
                                Return retStep
                            End If
                        ElseIf rootCheck Then
                            retStep.merge(Me.squareBothSides())
                        End If
                    Else
                        ' The placeholder dropped out. With no absolute value or root of var left,
                        ' the text is solved afresh as a plain equation. Otherwise the problem is
                        ' closed as unsolvable, with Always True and var=5 given as the
                        ' alternative answer and format.
                        If Not cEqTxt.hasVarInABS(var) And Not cEqTxt.hasVarInRoot(var) Then
                            retStep.merge(New EquationOper(cEqTxt.str, probInfo, var, False, False, False, False, False, False).solve(False, False, False))
                        Else
                            retStep.add("This equation cannot be solved.", "This equation cannot be solved.", 1, "", "", False, False, False)
                            retStep.altAnswers.Add("Always True")
                            retStep.altFormat = var & "=5"
                            retStep.problemComplete = True
                            Return retStep
                        End If
                    End If
                    ind = ind + 1
                End If
            Loop Until Not cEqTxt.hasVarInABS(var) And Not cEqTxt.hasVarInRoot(var) Or ind = 10
        Else

            ' Mixed numbers are simplified first, so the shortcut checks and solveFor start from
            ' the simplified text.
            If cEqTxt.hasMixedNumber Then
                retStep.merge(Me.simplify(False, False))
            End If

            If cEqTxt.hasTrig Then
                retStep.merge(Me.checkForShortcutSolutions())
                If retStep.problemComplete Then
                    Return retStep
                End If
                retStep.merge(Me.simplify(False, False))
            End If

            If retStep.problemComplete Then
                Return retStep
            End If
            retStep.merge(Me.checkForShortcutSolutions())
            If retStep.problemComplete Then
                Return retStep
            End If
            retStep.merge(Me.solveFor(dontMultiply, divideIt))
            If retStep.problemComplete Then
                Return retStep
            End If
        End If

        ' ind reaches 10 only when the loop used all ten passes.
        If ind >= 10 Then
            retStep.add("No Algebraic Solution", "This equation cannot be solved algebraically.", 1, "", "", False, False, False)
        End If

        Return retStep
    End Function

    ''' <summary>
    ''' Solves by rearranging. Each side is simplified, var terms are moved left and the rest right.
    ''' A single term is then finished by dividing out its coefficient, handling a var in the
    ''' denominator, or removing an absolute value, and several terms go to factoring.
    ''' checkForShortcutSolutions runs between the stages.
    ''' </summary>
    Public Function solveFor(Optional ByVal dontMultiply As Boolean = False, Optional ByVal divideIt As Boolean = False) As StepHolder
        Dim sr As New StepReplacer()
        Dim solveStep As New StepHolder(Nothing)
        Dim defaultExpr As New ComplexExprStr()
        If cEqTxt.hasVariable(var) = False Then
            solveStep.merge(Me.checkForNoVar())
            Return solveStep
        End If
        solveStep.merge(Me.swapSides())
        solveStep.merge(Me.checkForShortcutSolutions())
        If solveStep.problemComplete Then
            Return solveStep
        End If
        solveStep.merge(Me.simplifyLeftSide(True, divideIt, False, False))

        ' The third argument to simplifyRightSide is True only when the left side is one term, the
        ' right side has no var, and hasVar(var) is false.
        If cEqTxt.leftSide.numberOfTerms = 1 And Not cEqTxt.rightSide.hasVariable(var) And Not cEqTxt.hasVar(var) Then
            solveStep.merge(Me.simplifyRightSide(divideIt, False, True))
        Else
            solveStep.merge(Me.simplifyRightSide(divideIt, False, False))

        End If
        If solveStep.problemComplete Then
            Return solveStep
        ElseIf cEqTxt.hasVar(var) Then
            Return solveStep
        End If
        ' The sides are swapped so the other side also gets simplifyLeftSide, this time with
        ' dontMultiply. They are swapped back after the right-side pass.
        solveStep.merge(Me.swapSides())
        solveStep.merge(Me.simplifyLeftSide(dontMultiply, divideIt, False, False))
        If solveStep.problemComplete Then
            Return solveStep
        End If
        If cEqTxt.leftSide.numberOfTerms = 1 And Not cEqTxt.rightSide.hasVariable(var) And Not cEqTxt.hasVar(var) Then
            solveStep.merge(Me.simplifyRightSide(divideIt, False, True))
        Else
            solveStep.merge(Me.simplifyRightSide(divideIt, False, False))
        End If
        solveStep.merge(Me.checkForShortcutSolutions())
        If solveStep.problemComplete Then
            Return solveStep
        End If
        solveStep.merge(Me.swapSides())
        solveStep.merge(Me.checkForShortcutSolutions())
        If solveStep.problemComplete Then
            Return solveStep
        End If

        solveStep.merge(Me.moveToLeftSide())
        solveStep.merge(Me.checkForShortcutSolutions())
        If solveStep.problemComplete Then
            Return solveStep
        End If
        Dim cleftStep As New StepHolder(Nothing)
        Dim mRightSide As StepHolder
        ' Before any var terms are moved right, a copy of the steps is kept. If several terms are
        ' left afterwards, factoring can resume from the step list without the move.
        If cEqTxt.leftSide.initStr.charCount(var) >= 1 Then
            cleftStep = solveStep.clone
            mRightSide = Me.moveToRightSide()
            solveStep.merge(mRightSide)
        End If

        If cEqTxt.leftSide.numberOfTerms = 1 Then
            solveStep.merge(Me.checkForShortcutSolutions())
            If solveStep.problemComplete Then
                Return solveStep
            End If
            If cEqTxt.leftSide.isComplex = False Then

                If cEqTxt.leftSide.getExpr(0).numerator.hasVariable(var) Then
                    If isolate = False Then
                        ' For a term such as 3x, the part left after taking out var is the
                        ' divisor. Every term is divided by it only if that part holds no var.
                        defaultExpr = (cEqTxt.leftSide.getExpr(0).getExprExceptVar(var))
                        If Not defaultExpr.hasVariable(var) Then
                            solveStep.merge(Me.divideEachTerm(defaultExpr, "", False, divideIt, False, False))
                            solveStep.merge(Me.checkForShortcutSolutions())
                        End If
                    End If
                ElseIf cEqTxt.leftSide.getExpr(0).denominator.hasVariable(var) Then
                    ' A var that appears only in the denominator of the single term is handled by
                    ' solveVarInDenom.
                    solveStep.merge(Me.solveVarInDenom())
                End If
            Else
                If cEqTxt.leftSide.hasABS Then
                    solveStep.merge(Me.solveByTakingAbs)

                End If
            End If
        ElseIf isolate = False Then
            ' When moveToRightSide produced a step, the step list is rolled back to the copy taken
            ' before the move. cEqTxt itself is not reset here.
            If mRightSide.last <> "" Then
                solveStep = cleftStep.clone
            End If
            solveStep.merge(factorThenSolve)
        End If

        Return solveStep

    End Function

    ''' <summary>
    ''' Fractions on the left go to rationalSolution. Otherwise, with more than one variable, the
    ''' text is set to zero and cleared of a leading fraction. One non-constant variable then goes
    ''' to solveByFactoring. Several restore the earlier text, drop those steps and use
    ''' factoringMultiVar. The quadratic formula is the fallback when factoring does not complete.
    ''' </summary>
    Private Function factorThenSolve() As StepHolder
        Dim retStep As New StepHolder(Nothing)


        If cEqTxt.leftSide.hasFraction Then
            retStep.merge(Me.rationalSolution())

        Else
            Dim prevEq As New EquationStr(cEqTxt.str)
            Dim abrevStep As New StepHolder(Nothing)
            If prevEq.varList.Count > 1 Then
                abrevStep.merge(Me.setEqualToZero(True, False))
                abrevStep.merge(Me.multiplyEquationToEliminateFractions())

            End If
            If Me.cEqTxt.varListNoConstants.Count() = 1 Then
                abrevStep.merge(Me.solveByFactoring(True, ""))

                retStep.merge(abrevStep)
            Else
                cEqTxt = New EquationStr(prevEq.str)
                retStep.merge(Me.factoringMultiVar())
            End If
            If retStep.problemComplete = False Then
                retStep.merge(Me.quadraticEquation(False, False, False))
            End If
        End If

        Return retStep
    End Function


    Private Function multiplyEquationToEliminateFractions() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        Dim lcdLast As String

        If cEqTxt.leftSide.getExpr(0).isFraction Then

            ' The LCD of the left side is the last step of getLCD. Dividing every term by 1/LCD
            ' multiplies it by the LCD, so an LCD of 6 becomes division by 1/6. absNoSign drops
            ' any sign from the LCD first.
            lcdLast = New SimplePolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).getLCD.last
            retStep.merge(Me.divideEachTerm(New ComplexExprStr("1/" & New TermStr(lcdLast).absNoSign()), "", False, False, False, False))
        End If
        ' cEqTxt is set from the last step, so the variable count checked in factorThenSolve reads
        ' the multiplied text.
        If retStep.last <> "" Then
            cEqTxt = New EquationStr(retStep.last)
        End If

        Return retStep
    End Function

    ''' <summary>
    ''' Handles a single absolute value of var by solving a + case and a - case through new
    ''' EquationOper instances and joining the answers. With more than one absolute value,
    ''' multiABSRemoval takes over. The joined result sets finalValidate, so the top-level solve
    ''' checks the answers against the original text.
    ''' </summary>
    Private Function solveByTakingAbs() As StepHolder
        Dim ineqStep, ineqStep2 As StepHolder
        Dim sOne As New StepHolder(Nothing)

        Dim newEq, newEq2 As String

        Dim posEq, negEq As String

        Dim holdSolve As String
        Dim expl As String

        Dim absCount As Integer

        ' Counts the absolute values that hold var on both sides. In the single case, the absolute
        ' value is read from the first expression on the left.
        absCount = cEqTxt.leftSide.varInABSCount(var) + cEqTxt.rightSide.varInABSCount(var)

        Dim st As String
        If absCount = 1 Then
            Dim ce As ComplexExprStr = Me.cEqTxt.leftSide.getExpr(0)
            ' This text only shows the \ marker in a display step. The two cases are built
            ' separately below.
            newEq = New AbsExprStr(ce.str).insideAbs.str + cEqTxt.equal + "\(" + cEqTxt.rightSide.removeABS() + ")"



            expl = "Remove the absolute value term.  This creates a #\# on the right-hand side of the equation because #|x|=\x#."

            sOne.add(newEq, expl, 1, "", "", False, False, False)

            newEq = New AbsExprStr(ce.str).insideAbs.str + cEqTxt.equal + cEqTxt.rightSide.removeABS()

            ' holdSolve keeps the relation of the solved + case, which can differ from the input
            ' when solving reverses an inequality. It is used when only that case has an answer.
            holdSolve = cEqTxt.equal
            sOne.add(newEq, "Set up the #++# portion of the #\# solution.", 1, "", "", False, False, False)
            ineqStep = New EquationOper(newEq, probInfo, var, False, False, False, False, False, False).solve()
            If ineqStep.last <> "" Then
                holdSolve = New EquationStr(ineqStep.last).equal
            End If
            ineqStep.increaseDetailOneLevel(1, "Solve the first equation for #" & var & "#.")

            sOne.merge(ineqStep)

            If Not sOne.noSolution And Not sOne.alwaysTrue And cEqTxt.equal = "=" Then

                ' A result with commas is a system. The value is taken from the equation that
                ' holds the variable, with the values listed after it (x=3,-3).
                If sOne.last.IndexOf(",") > 0 Then
                    Dim eSysT As New EquationSystemStr(sOne.last)
                    Dim newEqT As EquationStr
                    For Each newEqT In eSysT.getAllEq
                        If newEqT.hasVar(var) Then
                            posEq = newEqT.rightSide.str
                        ElseIf posEq <> "" And newEqT.equal = "" Then
                            posEq &= "," & newEqT.str
                        End If

                    Next
                Else
                    posEq = New EquationStr(sOne.last).rightSide.str
                End If


            ElseIf cEqTxt.equal <> "=" Then
                ' For an inequality, the whole last step, such as x<3, is kept as this case's
                ' answer.
                posEq = sOne.last
            ElseIf sOne.alwaysTrue Then
                Return sOne
            End If

            ' In the - case the relation is flipped and the right side negated, so |x|<3 gives
            ' x>-(3).
            newEq = New AbsExprStr(ce.str).insideAbs.str + cEqTxt.flipEqual() + "-(" + cEqTxt.rightSide.removeABS() + ")"

            newEq2 = cEqTxt.flipEqual()
            expl = "Set up the #-# portion of the #\# solution."
            If cEqTxt.equal <> "=" Then
                expl = expl & "  When solving the #-# portion of an inequality, flip the direction of the inequality sign."
            End If

            sOne.add(newEq, expl, 1, "", "", False, False, False)


            ineqStep2 = New EquationOper(newEq, probInfo, var, False, False, False, False, False, False).solve()

            If ineqStep2.last <> "" Then
                newEq2 = New EquationStr(ineqStep2.last).equal
            End If

            ' The second solve's steps are moved to detail level 3 and its last step is relabelled
            ' at level 1. The first case was instead nested one level by increaseDetailOneLevel.
            ineqStep2.changeDetailLevel(3, False)
            ineqStep2.changeDetailLevelLastStep(1, "Solve the second equation for #" & var & "#.")
            sOne.merge(ineqStep2)
            ' Set after both cases, so solve validates the joined answers against the original
            ' text.
            sOne.finalValidate = True
            If Not sOne.noSolution And Not sOne.alwaysTrue And cEqTxt.equal = "=" Then
                If sOne.last.IndexOf(",") > 0 Then
                    Dim eSysT As New EquationSystemStr(sOne.last)
                    Dim newEqT As EquationStr
                    For Each newEqT In eSysT.getAllEq
                        If newEqT.hasVar(var) Then
                            negEq = newEqT.rightSide.str
                        ElseIf negEq <> "" And newEqT.equal = "" Then
                            negEq &= "," & newEqT.str
                        End If

                    Next
                Else
                    negEq = New EquationStr(sOne.last).rightSide.str
                End If
            ElseIf cEqTxt.equal <> "=" Then
                negEq = sOne.last
            End If

            If sOne.problemComplete Then
                If InStr(sOne.last, "Always") > 0 Then
                    Return sOne
                End If
            End If

            ' For an equation, both cases are joined as one list. For |x-1|=3 the result is
            ' x=4,-2, and a case with no value, or the same value as the first (|x|=0), is left out.
            If cEqTxt.equal = "=" Then
                st = var & cEqTxt.equal
                If posEq <> "" Then
                    st = st & posEq & ","
                End If
                If negEq <> "" And negEq <> posEq Then
                    st = st & negEq
                End If
                st = st.TrimEnd(",")
                sOne.add(st, "The solution to the " & cEqTxt.equationType & " includes both the positive and negative portions of the solution.", 1, "", "", False, False, False)
                cEqTxt = New EquationStr(st)
            Else
                ' When either case is a double inequality, the two answers are merged as a union
                ' of solution sets and written back as a single inequality.
                If New MultiIneqStr(posEq).equal2 <> "" Or New MultiIneqStr(negEq).equal2 <> "" Then
                    Dim s1 As New SolutionSet(posEq)
                    s1 = s1.getUnion(New SolutionSet(negEq))
                    sOne.add(s1.getInequality, "The solution to the " & cEqTxt.equationType & " includes both the positive and negative versions of the absolute value.", 1, "", "", False, False, False)
                Else
                    Dim solStr As String
                    ' Otherwise a < relation joins the cases with and, and any other relation
                    ' joins them with or. For example, |x|<3 gives x<3 and x>-3, which
                    ' cleanIneqSolution then tidies. With one case empty, the other case is
                    ' written with its own relation.
                    If posEq <> "" And negEq <> "" Then
                        If cEqTxt.equal.IndexOf("<") >= 0 Then
                            solStr = posEq & " and " & negEq
                        Else
                            solStr = posEq & " or " & negEq
                        End If
                    ElseIf negEq <> "" Then
                        solStr = var & newEq2 & negEq
                    ElseIf posEq <> "" Then
                        solStr = var & holdSolve & posEq
                    Else
                        solStr = "No Solution"
                    End If
                    sOne.add(solStr, "The solution to the " & cEqTxt.equationType & " includes both the positive and negative versions of the absolute value.", 1, "", "", False, False, False)
                    sOne.merge(Me.cleanIneqSolution(solStr))
                End If
                sOne.problemComplete = True
            End If

            ' noGraphOverride makes solve clear the graph input. problemComplete stops solveIt and
            ' solveFor from doing further work.
            sOne.noGraphOverride = True
            sOne.problemComplete = True


        ElseIf absCount > 1 Then
            sOne.merge(Me.multiABSRemoval())
        End If

        Return sOne
    End Function

End Class
