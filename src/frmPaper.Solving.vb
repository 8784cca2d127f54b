Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Solves the problem typed on the page (Answer button, Enter in the input box).
    ''' </summary>
    Public Sub SolveProblem()
        Dim main As frmMainSolved = CType(MdiParent, frmMainSolved)
        Dim probText As String = FixInput(BuildStr, True, False)
        If ClickedSolve Or probText = "" Then Exit Sub
        If main.SelectedSubject Is Nothing Then
            FMsgBox("There is no topic that can solve this problem.  Please check to make sure the input is valid.", MsgBoxStyle.OkOnly, "Error", 2, False)
            Exit Sub
        End If

        ' Subjects from the topic box carry no product, which the engines read (as solveProblem sets it).
        main.SelectedSubject.productInfo = ProductInfo
        ' The detail combo holds Low, Medium, High at 0..2; the steps' levels are 1..3.
        NewProb = New Problem(probText, gStepDetail + 1, main.SelectedSubject)

        'ask for what the topic needs; a cancelled question leaves the problem unsolved
        Dim answer As String
        If NewProb.isSolveEquation Then
            answer = FDropDownBox("Which variable would you like to solve for?", NewProb.varsInEquation, NewProb.getDefaultVarToSolveFor, "Solve For")
            If answer = "" Then Exit Sub
            NewProb.varToSolveFor = answer
        End If
        If NewProb.needsNthTerm Then
            answer = FInputBox("Please specify which term in the sequence to find (e.g. For a<S>8<s>, type 8).", "Sequences", 1, True, "")
            If answer = "" Then Exit Sub
            NewProb.nthTerm = CInt(answer)
        End If
        If NewProb.needDerivativeVar Then
            answer = FDropDownBox("Which derivative would you like to find?", NewProb.getDerivativeChoices, NewProb.getDerivativeChoices(0), "Derivative")
            If answer = "" Then Exit Sub
            NewProb.derivativeVar = answer
        End If
        If NewProb.isImplicitDiff Then
            answer = FDropDownBox("Which derivative would you like to find?", NewProb.getImplicitChoices, NewProb.getImplicitChoices(0), "Implicit Differentiation")
            If answer = "" Then Exit Sub
            NewProb.implicitVar = answer
        End If
        If NewProb.isFunctionComposition Then
            answer = FDropDownBox("Which composition would you like to find?", NewProb.funcCompositeChoices, NewProb.funcCompositeChoices(0), "Composition of Functions")
            If answer = "" Then Exit Sub
            NewProb.functionComposite = answer
        End If
        If NewProb.isVolume Then
            answer = FDropDownBox("Which axis is the region rotated about?", NewProb.rotateAxisChoices, "x=0", "Volume")
            If answer = "" Then Exit Sub
            NewProb.rotateAxis = answer
        End If
        If NewProb.isRounding Then
            answer = FDropDownBox("Which place value would you like to round to?", NewProb.roundChoices, "Whole Number", "Rounding")
            If answer = "" Then Exit Sub
            NewProb.roundDigit = answer
        End If

        'the page holds the problem without the caret and takes no more input (DoErase undoes this)
        Timer2.Enabled = False
        ' A question box took the focus and TextBox4_LostFocus greyed the problem; Mono gives the
        ' focus back only after ClickedSolve is set, when TextBox4_GotFocus no longer blackens it.
        newfPrint.ForeColor = Color.Black
        UpdateInput(main.TextBox4.Text, PointerLocation, False, True, False)
        ClickedSolve = True
        IsReadOnly = True
        main.TextBox4.ReadOnly = True
        IsSolveEnabled = False
        main.AnswerButton.Enabled = False
        main.ExampleButton.Enabled = False
        main.UserChoice1.Enabled = False
        QI.Visible = False
        ChildPencil.fadeIn = False
        ChildPencil.Timer1.Enabled = True
        CheckUndoRedo()

        ' LoadingTimer_Tick shows the Calculating dialog with Cancel, and ends a cancelled, timed-out
        ' or failed solve with its message and DoErase.
        main.Cursor = Cursors.WaitCursor
        probThread = New System.Threading.Thread(AddressOf NewProb.solve)
        probThread.Start()
        LoadTimerCount = 0
        LoadingTimer.Enabled = True
        Do While LoadingTimer.Enabled
            Application.DoEvents()
            System.Threading.Thread.Sleep(5)
        Loop
        main.Cursor = Cursors.Default
        If NewProb Is Nothing OrElse Not NewProb.success Then Exit Sub

        currentStep = 0
        IsStepEnabled = True
        main.StepButton.Enabled = True
        main.Timer1.Enabled = True
        nextStep()
    End Sub

End Class
