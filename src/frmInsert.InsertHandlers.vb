Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ' The code-behind: tab switching, button layout, the Hide* groups and
    ' DoInsert, which hands an inserted symbol to the host window.

    ''' <summary>
    ''' Marks getTab as the selected tab and resets the others (compare frmOptions.ChangePanel).
    ''' </summary>
    Private Sub ChangePanel(ByVal getTab As Lybra.Forms.Controls.HoverGradientButton)
        PeriodicTab.Selected = False
        PeriodicTab.Height = 23
        SymbolsTab.Selected = False
        SymbolsTab.Height = 23
        WordTab.Selected = False
        WordTab.Height = 23

        getTab.Selected = True
        getTab.Height = 24

        PeriodicTab.Refresh()
        SymbolsTab.Refresh()
        WordTab.Refresh()
    End Sub

    ''' <summary>
    ''' Places btn in the palette grid at column col and row row.
    ''' </summary>
    Private Sub MoveButton(ByVal btn As Control, ByVal col As Integer, ByVal row As Integer)
        ' The grid of the designer layout: the first cell at (8, 32), cells 40 apart.
        btn.Left = 8 + col * 40
        btn.Top = 32 + row * 40
    End Sub

    Private Sub HideShapes()
        Rectangle.Visible = False
        Circle.Visible = False
        Triangle.Visible = False
        Parallelogram.Visible = False
        Trapezoid.Visible = False
        Cube.Visible = False
        Cylinder.Visible = False
        Cone.Visible = False
        Pyramid.Visible = False
        Sphere.Visible = False
    End Sub

    Private Sub HideDocSymbols()
        ' The symbols that only the document screen places (SetupButtons, WhichScreen = 3), and its
        ' Tab and Page Break keys. New Line is hidden by the callers that need it hidden.
        Tab.Visible = False
        PageBreak.Visible = False
        NotEquals.Visible = False
        Congruent.Visible = False
        PlusMinus.Visible = False
        AngleSymbol.Visible = False
        TriangleSymbol.Visible = False
        CircleSymbol.Visible = False
        ParallelSymbol.Visible = False
        PerpendicularSymbol.Visible = False
        SimilarSymbol.Visible = False
    End Sub

    Private Sub HideTrig()
        Sine.Visible = False
        Cosine.Visible = False
        Tangent.Visible = False
        Secant.Visible = False
        Cosecant.Visible = False
        Cotangent.Visible = False
        Theta.Visible = False
    End Sub

    Private Sub HideCalcPrecalc()
        Limit.Visible = False
        Summation.Visible = False
        DefiniteIntegral.Visible = False
        IndefiniteIntegral.Visible = False
    End Sub

    Private Sub HideUnionIntersection()
        Union.Visible = False
        Intersection.Visible = False
    End Sub

    Private Sub HideFunctionsLogs()
        FXfunction.Visible = False
        PiecewiseFunction.Visible = False
        NaturalLog.Visible = False
        Log.Visible = False
        BaseNLog.Visible = False
        LogBaseValue.Visible = False
    End Sub

    ''' <summary>
    ''' Hands insertText to the host window (frmPaper, frmGraph or frmMathWord, whichever holds
    ''' this palette) through its QIClick: the host inserts it at the caret and moves the caret
    ''' caretOffset characters on. eraseFirst tells the host, through DoErase, to erase the
    ''' current problem first; description names the object for the host's checks ("subscript").
    ''' </summary>
    Private Sub DoInsert(ByVal insertText As String, ByVal caretOffset As Integer, ByVal eraseFirst As Boolean, ByVal description As String)
        DoErase = eraseFirst
        ' Late bound (Option Strict Off): every host has a Public QIClick of this form.
        Dim host As Object = ParentForm
        host.QIClick(insertText, caretOffset, description)
    End Sub

    ''' <summary>
    ''' The symbol buttons. A problem or graph input takes the keyboard notation (FixInput turns it
    ''' into render tags); a document (WhichScreen 3) takes the document notation that
    ''' frmMathWord.BuildPage reads, as its own Insert menu does.
    ''' </summary>
    Private Sub InsertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parenthesis.Click, Brackets.Click, AbsoluteValue.Click, Fraction.Click, Exponent.Click, Subscript.Click, SquareRoot.Click, NthRoot.Click, Log.Click, NaturalLog.Click, BaseNLog.Click, Pi.Click, Theta.Click, Infinity.Click, GreaterEqual.Click, LessEqual.Click, NotEquals.Click, DivisionSymbol.Click, PlusMinus.Click, Union.Click, Intersection.Click, SetNotation.Click, ISetNotation.Click, DegreeSymbol.Click, Point.Click, PointSlope.Click, Segment.Click, SegmentSlope.Click, FXfunction.Click, PiecewiseFunction.Click, ScientificNotation.Click, MultiFraction.Click, Limit.Click, Summation.Click, DefiniteIntegral.Click, IndefiniteIntegral.Click, Sine.Click, Cosine.Click, Tangent.Click, Secant.Click, Cosecant.Click, Cotangent.Click, Congruent.Click, AngleSymbol.Click, TriangleSymbol.Click, CircleSymbol.Click, ParallelSymbol.Click, PerpendicularSymbol.Click, SimilarSymbol.Click, RightTriangle.Click, Rectangle.Click, Circle.Click, Triangle.Click, Parallelogram.Click, Trapezoid.Click, Cube.Click, Cylinder.Click, Cone.Click, Pyramid.Click, Sphere.Click, NewLine.Click, Tab.Click, PageBreak.Click, Alpha.Click, Mu.Click, Sigma.Click
        Dim isDoc As Boolean = (WhichScreen = 3)
        Select Case CType(sender, Control).Name
            Case "Parenthesis" : DoInsert("()", 1, False, "")
            Case "Brackets" : DoInsert("[]", 1, False, "")
            Case "AbsoluteValue" : DoInsert("||", 1, False, "")
            Case "Fraction" : DoInsert("()/()", 1, False, "")
            Case "Exponent" : DoInsert("^", 1, False, "")
            Case "Subscript" : DoInsert("[" & SubValue.Text & "]", SubValue.Text.Length + 2, False, "subscript")
            Case "SquareRoot"
                If isDoc Then DoInsert("Root[?]", 5, False, "") Else DoInsert("~()", 2, False, "")
            Case "NthRoot"
                ' The index is taken from the box on the button: "~3:(x)" is the cube root of x.
                If isDoc Then
                    DoInsert("Root:" & RootBaseValue.Text & ":[?]", RootBaseValue.Text.Length + 7, False, "")
                Else
                    DoInsert("~" & RootBaseValue.Text & ":()", RootBaseValue.Text.Length + 3, False, "")
                End If
            Case "Log" : DoInsert("log()", 4, False, "")
            Case "NaturalLog" : DoInsert("ln()", 3, False, "")
            Case "BaseNLog" : DoInsert("log^" & LogBaseValue.Text & "()", LogBaseValue.Text.Length + 5, False, "")
            Case "Pi"
                If isDoc Then DoInsert("<Pi>", 4, False, "") Else DoInsert("pi", 2, False, "")
            Case "Theta"
                If isDoc Then DoInsert("<Theta>", 7, False, "") Else DoInsert("T", 1, False, "")
            Case "Infinity"
                If isDoc Then DoInsert("<Infinity>", 10, False, "") Else DoInsert("I", 1, False, "")
            Case "GreaterEqual" : DoInsert(">=", 2, False, "")
            Case "LessEqual" : DoInsert("<=", 2, False, "")
            Case "NotEquals"
                If isDoc Then DoInsert("<>", 2, False, "") Else DoInsert("$", 1, False, "")
            Case "DivisionSymbol"
                If isDoc Then DoInsert("÷", 1, False, "") Else DoInsert("{", 1, False, "")
            Case "PlusMinus"
                If isDoc Then DoInsert("+/-", 3, False, "") Else DoInsert("\", 1, False, "")
            Case "Union"
                If isDoc Then DoInsert("<Union>", 7, False, "") Else DoInsert("U", 1, False, "")
            Case "Intersection"
                If isDoc Then DoInsert("<Intersection>", 14, False, "") Else DoInsert("O", 1, False, "")
            Case "SetNotation" : DoInsert("B[]", 2, False, "")
            Case "ISetNotation" : DoInsert("C[]", 2, False, "")
            Case "DegreeSymbol"
                If isDoc Then DoInsert("<Degree>", 8, False, "") Else DoInsert("^o", 2, False, "")
            Case "Point" : DoInsert("(,)", 1, False, "")
            Case "PointSlope" : DoInsert("(,),m=", 1, False, "")
            Case "Segment" : DoInsert("R[]", 2, False, "")
            Case "SegmentSlope" : DoInsert("(,),(,)", 1, False, "")
            Case "FXfunction" : DoInsert("f(x)=", 5, False, "")
            Case "PiecewiseFunction"
                ' A problem input drops "or" (it becomes union), so its pieces are "value,condition".
                If isDoc Then DoInsert("P[for_for]", 2, False, "") Else DoInsert("P[,_,]", 2, False, "")
            Case "ScientificNotation" : DoInsert("*10^", 4, False, "")
            Case "MultiFraction" : DoInsert("(()/())/(()/())", 2, False, "")
            Case "Limit"
                If isDoc Then DoInsert("Limit[?:?,?]", 6, False, "") Else DoInsert("L[:,]", 2, False, "")
            Case "Summation"
                If isDoc Then DoInsert("Sum[?,?,?]", 4, False, "") Else DoInsert("S[,,]", 2, False, "")
            Case "DefiniteIntegral"
                If isDoc Then DoInsert("Integral[?,?,?,x]", 9, False, "") Else DoInsert("I[,,,x]", 2, False, "")
            Case "IndefiniteIntegral"
                If isDoc Then DoInsert("Integral[?]", 9, False, "") Else DoInsert("I[]", 2, False, "")
            Case "Sine" : DoInsert("sin()", 4, False, "")
            Case "Cosine" : DoInsert("cos()", 4, False, "")
            Case "Tangent" : DoInsert("tan()", 4, False, "")
            Case "Secant" : DoInsert("sec()", 4, False, "")
            Case "Cosecant" : DoInsert("csc()", 4, False, "")
            Case "Cotangent" : DoInsert("cot()", 4, False, "")
            Case "Congruent" : DoInsert("<Congruent>", 11, False, "")
            Case "AngleSymbol" : DoInsert("<Angle>", 7, False, "")
            Case "TriangleSymbol" : DoInsert("<Triangle>", 10, False, "")
            Case "CircleSymbol" : DoInsert("<Circle>", 8, False, "")
            Case "ParallelSymbol" : DoInsert("<Parallel>", 10, False, "")
            Case "PerpendicularSymbol" : DoInsert("<Perpendicular>", 15, False, "")
            Case "SimilarSymbol" : DoInsert("<Similar>", 9, False, "")
            Case "RightTriangle"
                If isDoc Then DoInsert("Triangle[,,]", 9, False, "") Else DoInsert("T[,,]", 2, False, "")
            Case "Rectangle" : InsertShape("Area[Rectangle,", "A[R,", 2)
            Case "Circle" : InsertShape("Area[Circle,", "A[C,", 1)
            Case "Triangle" : InsertShape("Area[Triangle,", "A[T,", 2)
            Case "Parallelogram" : InsertShape("Area[Parallelogram,", "A[P,", 2)
            Case "Trapezoid" : InsertShape("Area[Trapezoid,", "A[Z,", 3)
            Case "Cube" : InsertShape("Volume[Box,", "V[B,", 3)
            Case "Cylinder" : InsertShape("Volume[Cylinder,", "V[C,", 2)
            Case "Cone" : InsertShape("Volume[Cone,", "V[O,", 2)
            Case "Pyramid" : InsertShape("Volume[Pyramid,", "V[P,", 3)
            Case "Sphere" : InsertShape("Volume[Sphere,", "V[S,", 1)
            Case "NewLine" : DoInsert("_", 1, False, "")
            Case "Tab" : DoInsert("<TAB>", 5, False, "")
            Case "PageBreak" : DoInsert("<PAGE>", 6, False, "")
            Case "Alpha" : DoInsert("alpha", 5, False, "")
            Case "Mu" : DoInsert("mu", 2, False, "")
            Case "Sigma" : DoInsert("sigma", 5, False, "")
        End Select
    End Sub

    ''' <summary>
    ''' An area or volume with fieldCount empty measures, e.g. "A[R,,]" (a document reads
    ''' "Area[Rectangle,,]"); the caret goes to the first measure.
    ''' </summary>
    Private Sub InsertShape(ByVal docStart As String, ByVal inputStart As String, ByVal fieldCount As Integer)
        Dim startStr As String = inputStart
        If WhichScreen = 3 Then startStr = docStart
        DoInsert(startStr & New String(","c, fieldCount - 1) & "]", startStr.Length, False, "")
    End Sub

    ''' <summary>
    ''' A matrix of RowValue rows and ColumnValue columns: cells are split by "," and rows by "_",
    ''' so 2 by 3 inserts "M[,,_,,]". The caret goes to the first cell.
    ''' </summary>
    Private Sub Matrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Matrix.Click
        Dim temp As String = ""

        Dim rows, columns As Integer
        If Char.IsNumber(CChar(RowValue.Text)) = True And Char.IsNumber(CChar(ColumnValue.Text)) = True AndAlso Integer.TryParse(RowValue.Text, rows) AndAlso Integer.TryParse(ColumnValue.Text, columns) Then
            If CInt(RowValue.Text) > 0 And CInt(ColumnValue.Text) > 0 Then
                For i As Integer = 1 To CInt(RowValue.Text)
                    If i > 1 Then temp &= "_"
                    temp &= New String(","c, CInt(ColumnValue.Text) - 1)
                Next

                If WhichScreen = 3 Then
                    DoInsert("Matrix[" & temp & "]", 7, False, "")
                Else
                    DoInsert("M[" & temp & "]", 2, False, "")
                End If
            Else
                basEffects.FMsgBox("Please enter a number greater than 0.", MsgBoxStyle.OkOnly, "Insert Matrix", 1, False)
            End If
        Else
            basEffects.FMsgBox("Please enter a whole number.", MsgBoxStyle.OkOnly, "Insert Matrix", 1, False)
        End If
    End Sub

    ''' <summary>
    ''' The chemistry symbols tab (ChemSymbolsPanel), in the chemistry input notation.
    ''' </summary>
    Private Sub ChemSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parenthesis2.Click, Brackets2.Click, AbsoluteValue2.Click, Fraction2.Click, Exponent2.Click, SquareRoot2.Click, NthRoot2.Click, DegreeSymbol2.Click, DivisionSymbol2.Click, IonPlus.Click, IonMinus.Click, Arrow.Click, Avogadro.Click, Subscript2.Click
        Select Case CType(sender, Control).Name
            Case "Parenthesis2" : DoInsert("()", 1, False, "")
            Case "Brackets2" : DoInsert("[]", 1, False, "")
            Case "AbsoluteValue2" : DoInsert("||", 1, False, "")
            Case "Fraction2" : DoInsert("()/()", 1, False, "")
            Case "Exponent2" : DoInsert("^", 1, False, "")
            Case "SquareRoot2" : DoInsert("~()", 2, False, "")
            Case "NthRoot2" : DoInsert("~" & RootBaseValue2.Text & ":()", RootBaseValue2.Text.Length + 3, False, "")
            Case "DegreeSymbol2" : DoInsert("^o", 2, False, "")
            Case "DivisionSymbol2" : DoInsert("{", 1, False, "")
            Case "IonPlus" : DoInsert("^(+)", 2, False, "") ' an ion's charge is an exponent: "Fe^(3+)"
            Case "IonMinus" : DoInsert("^(-)", 2, False, "")
            Case "Arrow" : DoInsert("=>", 2, False, "")
            Case "Avogadro" : DoInsert("6.022*10^23", 11, False, "")
            Case "Subscript2" : DoInsert("[" & SubValue2.Text & "]", SubValue2.Text.Length + 2, False, "subscript2")
        End Select
    End Sub

    ' The elements in order of atomic number, and their atomic weights.
    Private Shared ReadOnly ElemSymbols() As String = ("H He Li Be B C N O F Ne Na Mg Al Si P S Cl Ar K Ca Sc Ti V Cr Mn Fe Co Ni Cu Zn Ga Ge As Se Br Kr Rb Sr Y Zr Nb Mo Tc Ru Rh Pd Ag Cd In Sn Sb Te I Xe Cs Ba La Ce Pr Nd Pm Sm Eu Gd Tb Dy Ho Er Tm Yb Lu Hf Ta W Re Os Ir Pt Au Hg Tl Pb Bi Po At Rn Fr Ra Ac Th Pa U Np Pu Am Cm Bk Cf Es Fm Md No Lr Rf Db Sg Bh Hs Mt").Split(" "c)
    Private Shared ReadOnly ElemWeights() As String = ("1.01 4.00 6.94 9.01 10.81 12.01 14.01 16.00 19.00 20.18 22.99 24.31 26.98 28.09 30.97 32.07 35.45 39.95 39.10 40.08 44.96 47.87 50.94 52.00 54.94 55.85 58.93 58.69 63.55 65.39 69.72 72.64 74.92 78.96 79.90 83.80 85.47 87.62 88.91 91.22 92.91 95.94 (98) 101.07 102.91 106.42 107.87 112.41 114.82 118.71 121.76 127.60 126.90 131.29 132.91 137.33 138.91 140.12 140.91 144.24 (145) 150.36 151.96 157.25 158.93 162.50 164.93 167.26 168.93 173.04 174.97 178.49 180.95 183.84 186.21 190.23 192.22 195.08 196.97 200.59 204.38 207.20 208.98 (209) (210) (222) (223) (226) (227) 232.04 231.04 238.03 (237) (244) (243) (247) (247) (251) (252) (257) (258) (259) (262) (261) (262) (266) (264) (277) (268)").Split(" "c)

    ''' <summary>
    ''' A periodic-table button inserts its element symbol (As2 and In2 read "As" and "In").
    ''' </summary>
    Private Sub Element_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H.Click, He.Click, Li.Click, Be.Click, B.Click, C.Click, N.Click, O.Click, F.Click, Ne.Click, Na.Click, Mg.Click, Al.Click, Si.Click, P.Click, S.Click, Cl.Click, Ar.Click, K.Click, Ca.Click, Sc.Click, Ti.Click, V.Click, Cr.Click, Mn.Click, Fe.Click, Co.Click, Ni.Click, Cu.Click, Zn.Click, Ga.Click, Ge.Click, As2.Click, Se.Click, Br.Click, Kr.Click, Rb.Click, Sr.Click, Y.Click, Zr.Click, Nb.Click, Mo.Click, Tc.Click, Ru.Click, Rh.Click, Pd.Click, Ag.Click, Cd.Click, In2.Click, Sn.Click, Sb.Click, Te.Click, I.Click, Xe.Click, Cs.Click, Ba.Click, La.Click, Ce.Click, Pr.Click, Nd.Click, Pm.Click, Sm.Click, Eu.Click, Gd.Click, Tb.Click, Dy.Click, Ho.Click, Er.Click, Tm.Click, Yb.Click, Lu.Click, Hf.Click, Ta.Click, W.Click, Re.Click, Os.Click, Ir.Click, Pt.Click, Au.Click, Hg.Click, Tl.Click, Pb.Click, Bi.Click, Po.Click, At.Click, Rn.Click, Fr.Click, Ra.Click, Ac.Click, Th.Click, Pa.Click, U.Click, Np.Click, Am.Click, Cm.Click, Bk.Click, Cf.Click, Md.Click, No.Click, Lr.Click, Rf.Click, Db.Click, Sg.Click, Bh.Click, Hs.Click, Mt.Click
        Dim symbol As String = CType(sender, Control).Text
        DoInsert(symbol, symbol.Length, False, "")
    End Sub

    ''' <summary>
    ''' Pointing at an element shows its number, symbol, name and weight in ElemInfo, as
    ''' SetupButtons does for H.
    ''' </summary>
    Private Sub Element_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H.MouseEnter, He.MouseEnter, Li.MouseEnter, Be.MouseEnter, B.MouseEnter, C.MouseEnter, N.MouseEnter, O.MouseEnter, F.MouseEnter, Ne.MouseEnter, Na.MouseEnter, Mg.MouseEnter, Al.MouseEnter, Si.MouseEnter, P.MouseEnter, S.MouseEnter, Cl.MouseEnter, Ar.MouseEnter, K.MouseEnter, Ca.MouseEnter, Sc.MouseEnter, Ti.MouseEnter, V.MouseEnter, Cr.MouseEnter, Mn.MouseEnter, Fe.MouseEnter, Co.MouseEnter, Ni.MouseEnter, Cu.MouseEnter, Zn.MouseEnter, Ga.MouseEnter, Ge.MouseEnter, As2.MouseEnter, Se.MouseEnter, Br.MouseEnter, Kr.MouseEnter, Rb.MouseEnter, Sr.MouseEnter, Y.MouseEnter, Zr.MouseEnter, Nb.MouseEnter, Mo.MouseEnter, Tc.MouseEnter, Ru.MouseEnter, Rh.MouseEnter, Pd.MouseEnter, Ag.MouseEnter, Cd.MouseEnter, In2.MouseEnter, Sn.MouseEnter, Sb.MouseEnter, Te.MouseEnter, I.MouseEnter, Xe.MouseEnter, Cs.MouseEnter, Ba.MouseEnter, La.MouseEnter, Ce.MouseEnter, Pr.MouseEnter, Nd.MouseEnter, Pm.MouseEnter, Sm.MouseEnter, Eu.MouseEnter, Gd.MouseEnter, Tb.MouseEnter, Dy.MouseEnter, Ho.MouseEnter, Er.MouseEnter, Tm.MouseEnter, Yb.MouseEnter, Lu.MouseEnter, Hf.MouseEnter, Ta.MouseEnter, W.MouseEnter, Re.MouseEnter, Os.MouseEnter, Ir.MouseEnter, Pt.MouseEnter, Au.MouseEnter, Hg.MouseEnter, Tl.MouseEnter, Pb.MouseEnter, Bi.MouseEnter, Po.MouseEnter, At.MouseEnter, Rn.MouseEnter, Fr.MouseEnter, Ra.MouseEnter, Ac.MouseEnter, Th.MouseEnter, Pa.MouseEnter, U.MouseEnter, Np.MouseEnter, Am.MouseEnter, Cm.MouseEnter, Bk.MouseEnter, Cf.MouseEnter, Md.MouseEnter, No.MouseEnter, Lr.MouseEnter, Rf.MouseEnter, Db.MouseEnter, Sg.MouseEnter, Bh.MouseEnter, Hs.MouseEnter, Mt.MouseEnter
        Dim index As Integer = Array.IndexOf(ElemSymbols, CType(sender, Control).Text)
        ElemNum.Text = CStr(index + 1)
        ElemAbbrev.Text = ElemSymbols(index)
        ElemName.Text = ToolTip1.GetToolTip(CType(sender, Control))
        ElemWeight.Text = ElemWeights(index)
    End Sub

    ''' <summary>
    ''' Auto-hide parks the palette at the bottom of the host window with only its title bar
    ''' showing, and a second click brings it back (the host's QIAutoHide).
    ''' </summary>
    Private Sub AutoHideButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoHideButton.Click
        QIHidden = Not QIHidden
        Dim host As Object = ParentForm
        host.QIAutoHide(QIHidden)
    End Sub

    ''' <summary>
    ''' Close hides the palette through the host's QuickInsert, which also clears its Quick Insert
    ''' menu check.
    ''' </summary>
    Private Sub CloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseWindow.Click
        Dim host As Object = ParentForm
        host.QuickInsert()
    End Sub

    ' Cut, Copy and Paste of the fifth word-problem value box (ContextMenu5).
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        RichTextBox5.Cut()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        RichTextBox5.Copy()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        RichTextBox5.Paste()
    End Sub

    ''' <summary>
    ''' The fifth Gas Law row gets the units of its variable, as rows 2 and 3 do.
    ''' </summary>
    Private Sub Choice5_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Choice5.SelectedIndexChanged
        If ChoiceSubject.Text = "Gas Law" Then
            If Choice5.Text = "P1=" Or Choice5.Text = "P2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("atm")
                Choice5x.Items.Add("mmHg")
            ElseIf Choice5.Text = "V1=" Or Choice5.Text = "V2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("L")
                Choice5x.Items.Add("mL")
                Choice5x.Items.Add("cm^3")
            ElseIf Choice5.Text = "T1=" Or Choice5.Text = "T2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("ºC")
                Choice5x.Items.Add("ºF")
            End If
            Choice5x.SelectedIndex = 0
        End If
    End Sub

End Class
