' Rearranges the insert toolbar for the active screen and product. SetupButtons picks a branch
' from WhichScreen, and on screen 1 from the first true ProductInfo flag. Each branch hides
' controls with Hide helpers and Visible = False lines, places the remaining buttons through
' MoveButton with two integer indices, and then resizes the control. Companion inputs such as
' RowValue, RootBaseValue, LogBaseValue, SubValue and the table row boxes are positioned from
' their button's new Top and Left, so each offset line depends on the MoveButton call before it.
' Width and Height change by relative amounts, so the outcome depends on the size the control has
' on entry, and a second call would apply the deltas again; the resulting Height is kept in
' CurrentHeight.
Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only WhichScreen values 1, 2 and 3 change anything. For any other value, or on screen 1 when
    ''' no tested flag is true, visibility, positions and size stay as they are, and CurrentHeight
    ''' just records the current Height. The product tests form an ElseIf chain, so when several
    ''' flags are true only the first match runs, in the order shown: algebra group, Algebra1,
    ''' Trigonometry, PreCalculus, calculus group, CollegeCalculus, PreAlgebra, BasicMath,
    ''' LinearAlgebra, Geometry, Chemistry, Statistics, FiniteMath.
    ''' </summary>
    Public Sub SetupButtons()
        If WhichScreen = 1 Then
            ' Only screen 1 moves AutoHideButton onto CloseWindow's spot and hides CloseWindow.
            ' Screens 2 and 3 leave both controls where they are and as visible as they are.
            AutoHideButton.Location = CloseWindow.Location
            CloseWindow.Visible = False
            ' Algebra, CollegeAlgebra and Algebra2 share this layout. VB's Or does not
            ' short-circuit, so all three flags are read even when the first is true.
            If ProductInfo.isAlgebra Or ProductInfo.isCollegeAlgebra Or ProductInfo.isAlgebra2 Then
                HideShapes()
                HideDocSymbols()
                HideTrig()
                HideCalcPrecalc()
                RightTriangle.Visible = False
                ScientificNotation.Visible = False
                Infinity.Visible = False
                SegmentSlope.Visible = False
                Segment.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                ' Matrix must be moved before its two inputs, because their Top is read from
                ' Matrix.Top. Both sit 8 pixels below the button's top edge. Only their Top is
                ' reassigned, so their Left stays as it was even if Matrix moved sideways.
                MoveButton(Matrix, 0, 1)
                RowValue.Top = Matrix.Top + 8
                ColumnValue.Top = RowValue.Top
                MoveButton(Point, 2, 1)
                MoveButton(PointSlope, 2, 2)
                ' SquareRoot and NthRoot take neighbouring first indices. RootBaseValue is then
                ' pinned 6 below and 10 right of NthRoot's new corner. For example, if NthRoot
                ' ends at Left 280, Top 40, the base box goes to Left 290, Top 46.
                MoveButton(SquareRoot, 6, 0)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(FXfunction, 3, 1)
                MoveButton(PiecewiseFunction, 4, 1)
                MoveButton(NaturalLog, 5, 1)
                MoveButton(Log, 6, 1)
                MoveButton(BaseNLog, 7, 1)
                ' In this branch only LogBaseValue's Left follows BaseNLog (40 to its right), and
                ' its Top is left alone. The Trigonometry, PreCalculus, calculus and LinearAlgebra
                ' branches, and screens 2 and 3, also set Top to BaseNLog.Top + 16.
                LogBaseValue.Left = BaseNLog.Left + 40
                ' The sizes are deltas, not absolute values. A control entering at 600 by 400
                ' leaves this branch at 480 by 160.
                Width = Width - 120
                Height = Height - 240
            ElseIf ProductInfo.isAlgebra1 Then
                HideShapes()
                HideDocSymbols()
                HideTrig()
                HideCalcPrecalc()
                HideUnionIntersection()
                HideFunctionsLogs()
                ' FXfunction is made visible after HideFunctionsLogs has run, so this line decides
                ' the button's final visibility. Moved above that call, it would let the call's
                ' effect stand instead.
                FXfunction.Visible = True
                ScientificNotation.Visible = False
                Infinity.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                RightTriangle.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                ' Segment is moved twice, and the later MoveButton(Segment, 1, 1) gives its final
                ' place. Point ends at (0, 1), the pair Segment first received.
                MoveButton(Segment, 0, 1)
                MoveButton(SquareRoot, 6, 0)
                MoveButton(Point, 0, 1)
                MoveButton(Segment, 1, 1)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(PointSlope, 3, 1)
                MoveButton(SegmentSlope, 4, 1)
                ' FXfunction is placed with second index 0 here. Most other branches give it
                ' second index 1 or 2.
                MoveButton(FXfunction, 9, 0)
                MoveButton(GreaterEqual, 6, 1)
                MoveButton(LessEqual, 7, 1)
                MoveButton(DivisionSymbol, 8, 1)
                MoveButton(Pi, 9, 1)
                ' Algebra1 removes 280 from the height, the largest single height cut among the
                ' screen 1 branches.
                Width = Width - 80
                Height = Height - 280
            ElseIf ProductInfo.isTrigonometry Then
                HideShapes()
                HideDocSymbols()
                HideCalcPrecalc()
                HideUnionIntersection()
                ' Each button with companion inputs is hidden together with them in this branch
                ' (Matrix with RowValue and ColumnValue, Subscript with SubValue below), so no
                ' orphaned input box stays on screen.
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                ScientificNotation.Visible = False
                PointSlope.Visible = False
                SegmentSlope.Visible = False
                Segment.Visible = False
                Infinity.Visible = False
                PiecewiseFunction.Visible = False
                Subscript.Visible = False
                SubValue.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                MoveButton(Point, 0, 1)
                MoveButton(SquareRoot, 5, 0)
                MoveButton(NthRoot, 6, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(FXfunction, 0, 2)
                ' HideTrig is not called for Trigonometry. The six trig buttons stay visible and
                ' run consecutively on second index 1, from Sine at first index 1 to Cotangent at
                ' 6, with Theta following at 7.
                MoveButton(Sine, 1, 1)
                MoveButton(Cosine, 2, 1)
                MoveButton(Tangent, 3, 1)
                MoveButton(Secant, 4, 1)
                MoveButton(Cosecant, 5, 1)
                MoveButton(Cotangent, 6, 1)
                MoveButton(NaturalLog, 1, 2)
                MoveButton(Log, 2, 2)
                MoveButton(Theta, 7, 1)
                MoveButton(GreaterEqual, 5, 2)
                MoveButton(LessEqual, 6, 2)
                MoveButton(DivisionSymbol, 7, 2)
                MoveButton(Pi, 8, 2)
                MoveButton(DegreeSymbol, 9, 2)
                ' RightTriangle takes first index 8, after the root buttons at 5 and 6, instead of
                ' being hidden as in most other products.
                MoveButton(RightTriangle, 8, 0)
                MoveButton(BaseNLog, 3, 2)
                LogBaseValue.Left = BaseNLog.Left + 40
                LogBaseValue.Top = BaseNLog.Top + 16
                Width = Width - 80
                Height = Height - 240
            ElseIf ProductInfo.isPreCalculus Then
                HideDocSymbols()
                HideUnionIntersection()
                HideShapes()
                ScientificNotation.Visible = False
                PiecewiseFunction.Visible = False
                ' PreCalculus does call HideCalcPrecalc, but it hides the two integral buttons one
                ' by one. Limit and Summation are then placed at first indices 11 and 12.
                DefiniteIntegral.Visible = False
                IndefiniteIntegral.Visible = False
                Segment.Visible = False
                SegmentSlope.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False

                MoveButton(Point, 9, 0)
                MoveButton(PointSlope, 10, 0)
                MoveButton(Limit, 11, 0)
                MoveButton(Summation, 12, 0)
                MoveButton(SquareRoot, 6, 0)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(FXfunction, 4, 1)
                MoveButton(NaturalLog, 5, 1)
                MoveButton(Log, 6, 1)
                ' These calls run from first index 12 down to 6. Each moves a different control,
                ' so their order has no effect on the result.
                MoveButton(DegreeSymbol, 12, 2)
                MoveButton(Theta, 11, 2)
                MoveButton(Infinity, 10, 2)
                MoveButton(Pi, 9, 2)
                MoveButton(DivisionSymbol, 8, 2)
                MoveButton(LessEqual, 7, 2)
                MoveButton(GreaterEqual, 6, 2)
                MoveButton(BaseNLog, 4, 2)
                LogBaseValue.Left = BaseNLog.Left + 40
                LogBaseValue.Top = BaseNLog.Top + 16
                MoveButton(Sine, 7, 1)
                MoveButton(Cosine, 8, 1)
                MoveButton(Tangent, 9, 1)
                MoveButton(Secant, 10, 1)
                MoveButton(Cosecant, 11, 1)
                MoveButton(Cotangent, 12, 1)
                MoveButton(Matrix, 0, 1)
                RowValue.Top = Matrix.Top + 8
                ColumnValue.Top = RowValue.Top
                MoveButton(RightTriangle, 2, 1)
                ' PreCalculus and Chemistry are the only branches that widen the control, here by
                ' 40. This layout reaches first index 12 on all three second indices.
                Width = Width + 40
                Height = Height - 240
            ElseIf ProductInfo.isCalculus Or ProductInfo.isCalculus1 Or ProductInfo.isCalculus2 Then
                HideDocSymbols()
                HideUnionIntersection()
                HideShapes()
                ScientificNotation.Visible = False
                PiecewiseFunction.Visible = False
                Segment.Visible = False
                Point.Visible = False
                PointSlope.Visible = False
                SegmentSlope.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                RightTriangle.Visible = False
                DegreeSymbol.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                MoveButton(SquareRoot, 6, 0)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                ' GreaterEqual sits at (9, 0) and LessEqual directly after it at (9, 1), sharing
                ' first index 9.
                MoveButton(GreaterEqual, 9, 0)
                MoveButton(Limit, 0, 1)
                MoveButton(Summation, 1, 1)
                MoveButton(DefiniteIntegral, 2, 1)
                MoveButton(IndefiniteIntegral, 3, 1)
                MoveButton(FXfunction, 4, 1)
                MoveButton(NaturalLog, 5, 1)
                MoveButton(Log, 6, 1)
                MoveButton(BaseNLog, 7, 1)
                LogBaseValue.Left = BaseNLog.Left + 40
                LogBaseValue.Top = BaseNLog.Top + 16
                MoveButton(LessEqual, 9, 1)
                MoveButton(Sine, 0, 2)
                MoveButton(Cosine, 1, 2)
                MoveButton(Tangent, 2, 2)
                MoveButton(Secant, 3, 2)
                MoveButton(Cosecant, 4, 2)
                MoveButton(Cotangent, 5, 2)
                MoveButton(DivisionSymbol, 6, 2)
                MoveButton(Pi, 7, 2)
                MoveButton(Infinity, 8, 2)
                MoveButton(Theta, 9, 2)
                Width = Width - 80
                Height = Height - 240
            ElseIf ProductInfo.isCollegeCalculus Then
                HideDocSymbols()
                HideUnionIntersection()
                HideShapes()
                ScientificNotation.Visible = False
                PiecewiseFunction.Visible = False
                Segment.Visible = False
                Point.Visible = False
                PointSlope.Visible = False
                SegmentSlope.Visible = False
                DivisionSymbol.Visible = False
                RightTriangle.Visible = False
                DegreeSymbol.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                ' The root placement repeats the calculus group's pattern, so RootBaseValue again
                ' lands 6 down and 10 right of NthRoot.
                MoveButton(SquareRoot, 6, 0)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(GreaterEqual, 9, 0)
                MoveButton(Limit, 2, 1)
                MoveButton(Summation, 3, 1)
                MoveButton(DefiniteIntegral, 4, 1)
                MoveButton(IndefiniteIntegral, 5, 1)
                MoveButton(FXfunction, 6, 1)
                MoveButton(NaturalLog, 7, 1)
                MoveButton(Log, 8, 1)
                MoveButton(BaseNLog, 9, 1)
                LogBaseValue.Left = BaseNLog.Left + 40
                LogBaseValue.Top = BaseNLog.Top + 16
                ' LessEqual goes to (10, 0) beside GreaterEqual at (9, 0), instead of the (9, 1)
                ' slot used by the calculus group. In this branch (9, 1) holds BaseNLog.
                MoveButton(LessEqual, 10, 0)
                MoveButton(Sine, 2, 2)
                MoveButton(Cosine, 3, 2)
                MoveButton(Tangent, 4, 2)
                MoveButton(Secant, 5, 2)
                MoveButton(Cosecant, 6, 2)
                MoveButton(Cotangent, 7, 2)
                MoveButton(Pi, 8, 2)
                MoveButton(Infinity, 9, 2)
                MoveButton(Theta, 10, 2)
                ' Matrix is kept only in the college branch of the calculus products. Its inputs
                ' are re-anchored right after the move, as in the other branches.
                MoveButton(Matrix, 0, 1)
                RowValue.Top = Matrix.Top + 8
                ColumnValue.Top = RowValue.Top
                Width = Width - 40
                Height = Height - 240
            ElseIf ProductInfo.isPreAlgebra Then
                HideTrig()
                HideDocSymbols()
                HideCalcPrecalc()
                HideUnionIntersection()
                HideFunctionsLogs()
                Infinity.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                Subscript.Visible = False
                SubValue.Visible = False
                RightTriangle.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                MoveButton(SquareRoot, 5, 0)
                MoveButton(NthRoot, 6, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                ' ScientificNotation stays visible for PreAlgebra and takes (8, 0), after the
                ' roots at 5 and 6.
                MoveButton(ScientificNotation, 8, 0)
                MoveButton(Point, 0, 1)
                MoveButton(Segment, 1, 1)
                MoveButton(PointSlope, 3, 1)
                MoveButton(SegmentSlope, 4, 1)
                MoveButton(GreaterEqual, 6, 1)
                MoveButton(LessEqual, 7, 1)
                MoveButton(DivisionSymbol, 8, 1)
                MoveButton(Pi, 9, 1)
                MoveButton(Rectangle, 0, 2)
                MoveButton(Circle, 2, 2)
                MoveButton(Triangle, 4, 2)
                MoveButton(Parallelogram, 6, 2)
                MoveButton(Trapezoid, 8, 2)
                MoveButton(Cube, 0, 4)
                MoveButton(Cylinder, 2, 4)
                MoveButton(Cone, 4, 4)
                MoveButton(Pyramid, 6, 4)
                MoveButton(Sphere, 8, 4)
                Width = Width - 80
                Height = Height - 120
            ElseIf ProductInfo.isBasicMath Then
                HideTrig()
                HideDocSymbols()
                HideCalcPrecalc()
                HideUnionIntersection()
                HideFunctionsLogs()
                Infinity.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                Subscript.Visible = False
                SubValue.Visible = False
                RightTriangle.Visible = False
                Pi.Visible = False
                PointSlope.Visible = False
                SegmentSlope.Visible = False
                Brackets.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                MoveButton(AbsoluteValue, 1, 0)
                MoveButton(Fraction, 2, 0)
                MoveButton(Exponent, 3, 0)
                MoveButton(SquareRoot, 4, 0)
                MoveButton(NthRoot, 5, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(ScientificNotation, 7, 0)
                MoveButton(Segment, 9, 0)
                ' Point, GreaterEqual, LessEqual and DivisionSymbol share first index 10 with
                ' second indices 1 to 4, next to the shapes placed on second indices 1 and 3.
                MoveButton(Point, 10, 1)
                MoveButton(GreaterEqual, 10, 2)
                MoveButton(LessEqual, 10, 3)
                MoveButton(DivisionSymbol, 10, 4)
                MoveButton(Rectangle, 0, 1)
                MoveButton(Circle, 2, 1)
                MoveButton(Triangle, 4, 1)
                MoveButton(Parallelogram, 6, 1)
                MoveButton(Trapezoid, 8, 1)
                MoveButton(Cube, 0, 3)
                MoveButton(Cylinder, 2, 3)
                MoveButton(Cone, 4, 3)
                MoveButton(Pyramid, 6, 3)
                MoveButton(Sphere, 8, 3)
                Width = Width - 40
                Height = Height - 160
            ElseIf ProductInfo.isLinearAlgebra Then
                HideTrig()
                HideDocSymbols()
                HideShapes()
                HideCalcPrecalc()
                ScientificNotation.Visible = False
                Infinity.Visible = False
                Point.Visible = False
                Segment.Visible = False
                PointSlope.Visible = False
                SegmentSlope.Visible = False
                FXfunction.Visible = False
                PiecewiseFunction.Visible = False
                LessEqual.Visible = False
                GreaterEqual.Visible = False
                DivisionSymbol.Visible = False
                Pi.Visible = False
                RightTriangle.Visible = False
                MoveButton(Matrix, 0, 1)
                RowValue.Top = Matrix.Top + 8
                ColumnValue.Top = RowValue.Top
                MoveButton(Fraction, 6, 0)
                MoveButton(NthRoot, 5, 1)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(SquareRoot, 4, 1)
                MoveButton(Exponent, 2, 1)
                MoveButton(Subscript, 3, 1)
                ' SubValue follows Subscript at 20 right and 16 down. For example, Subscript at
                ' Left 120, Top 40 puts SubValue at Left 140, Top 56.
                SubValue.Left = Subscript.Left + 20
                SubValue.Top = Subscript.Top + 16
                MoveButton(SetNotation, 3, 0)
                MoveButton(ISetNotation, 4, 0)
                MoveButton(NaturalLog, 2, 2)
                MoveButton(Log, 3, 2)
                MoveButton(BaseNLog, 4, 2)
                LogBaseValue.Left = BaseNLog.Left + 40
                LogBaseValue.Top = BaseNLog.Top + 16
                MoveButton(Union, 6, 2)
                MoveButton(Intersection, 7, 2)
                MoveButton(MultiFraction, 7, 0)
                ' This is the largest width cut of any branch, 160.
                Width = Width - 160
                Height = Height - 240
            ElseIf ProductInfo.isGeometry Then
                HideTrig()
                HideDocSymbols()
                HideCalcPrecalc()
                HideUnionIntersection()
                HideFunctionsLogs()
                ScientificNotation.Visible = False
                Infinity.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                SegmentSlope.Visible = False
                Subscript.Visible = False
                SubValue.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                MoveButton(SquareRoot, 5, 0)
                MoveButton(Point, 0, 1)
                MoveButton(Segment, 1, 1)
                MoveButton(NthRoot, 6, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(RightTriangle, 8, 0)
                MoveButton(PointSlope, 3, 1)
                MoveButton(GreaterEqual, 4, 1)
                MoveButton(LessEqual, 5, 1)
                MoveButton(DivisionSymbol, 6, 1)
                MoveButton(Pi, 7, 1)
                MoveButton(Rectangle, 0, 2)
                MoveButton(Circle, 2, 2)
                MoveButton(Triangle, 4, 2)
                MoveButton(Parallelogram, 6, 2)
                MoveButton(Trapezoid, 8, 2)
                MoveButton(Cube, 0, 4)
                MoveButton(Cylinder, 2, 4)
                MoveButton(Cone, 4, 4)
                MoveButton(Pyramid, 6, 4)
                MoveButton(Sphere, 8, 4)
                Width = Width - 80
                Height = Height - 120

            ElseIf ProductInfo.isChemistry Then
                ' Chemistry sets the element detail boxes to the first element's values and shows
                ' PeriodicPanel. ChangePanel then switches to PeriodicTab. No MoveButton call runs
                ' in this branch, so no button is repositioned.
                ElemNum.Text = "1"
                ElemAbbrev.Text = "H"
                ElemName.Text = "Hydrogen"
                ElemWeight.Text = "1.01"

                PeriodicPanel.Visible = True
                HideDocSymbols()
                NewLine.Visible = False
                ChangePanel(PeriodicTab)

                ' The control grows 47 wide and loses 76 in height for the periodic panel layout.
                Width = Width + 47
                Height = Height - 76


            ElseIf ProductInfo.isStatistics Then
                ' Statistics calls every Hide helper used in this method, hides the remaining
                ' general symbols, and then sets the statistics controls and both table row boxes
                ' visible explicitly. Those True assignments win over whatever state the controls
                ' had before.
                HideTrig()
                HideDocSymbols()
                HideCalcPrecalc()
                HideUnionIntersection()
                HideFunctionsLogs()
                HideShapes()
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                Matrix.Visible = False
                RowValue.Visible = False
                ColumnValue.Visible = False
                Point.Visible = False
                PointSlope.Visible = False
                Segment.Visible = False
                SegmentSlope.Visible = False
                ScientificNotation.Visible = False
                RightTriangle.Visible = False
                Infinity.Visible = False
                Pi.Visible = False
                NewLine.Visible = False
                Subscript.Visible = False
                SubValue.Visible = False
                Alpha.Visible = True
                Mu.Visible = True
                Sigma.Visible = True
                Table.Visible = True
                TableRowValue.Visible = True
                Table2.Visible = True
                TableRowValue2.Visible = True
                Muxb.Visible = True
                Sigmaxb.Visible = True
                xbar.Visible = True
                Permutation.Visible = True
                Combination.Visible = True

                MoveButton(SquareRoot, 5, 0)
                MoveButton(NthRoot, 6, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(GreaterEqual, 0, 1)
                MoveButton(LessEqual, 1, 1)
                MoveButton(DivisionSymbol, 8, 0)
                MoveButton(Alpha, 2, 1)
                MoveButton(Mu, 3, 1)
                MoveButton(Sigma, 4, 1)
                MoveButton(Table, 5, 1)
                ' Each table row box sits 56 below and 46 right of its table button. Table at (5,
                ' 1) and Table2 at (7, 1) leave first index 6 between them.
                TableRowValue.Top = Table.Top + 56
                TableRowValue.Left = Table.Left + 46
                MoveButton(Table2, 7, 1)
                TableRowValue2.Top = Table2.Top + 56
                TableRowValue2.Left = Table2.Left + 46
                MoveButton(xbar, 0, 2)
                MoveButton(Muxb, 1, 2)
                MoveButton(Sigmaxb, 2, 2)
                MoveButton(Permutation, 3, 2)
                MoveButton(Combination, 4, 2)

                Width = Width - 120
                Height = Height - 240

                ' The height drops 240 and then another 25, 265 in all. A control entering 400
                ' high leaves 135 high, and that value goes into CurrentHeight.
                Height = Height - 25

            ElseIf ProductInfo.isFiniteMath Then
                ' FiniteMath reuses the algebra group's placements for Matrix, Point, the roots,
                ' the functions and the logs. It also calls HideUnionIntersection and hides
                ' PointSlope, whose (2, 2) slot goes to GreaterEqual.
                HideShapes()
                HideDocSymbols()
                HideTrig()
                HideCalcPrecalc()
                HideUnionIntersection()
                RightTriangle.Visible = False
                ScientificNotation.Visible = False
                Infinity.Visible = False
                SegmentSlope.Visible = False
                Segment.Visible = False
                MultiFraction.Visible = False
                SetNotation.Visible = False
                ISetNotation.Visible = False
                PointSlope.Visible = False

                MoveButton(Matrix, 0, 1)
                RowValue.Top = Matrix.Top + 8
                ColumnValue.Top = RowValue.Top
                MoveButton(Point, 2, 1)
                MoveButton(SquareRoot, 6, 0)
                MoveButton(NthRoot, 7, 0)
                RootBaseValue.Top = NthRoot.Top + 6
                RootBaseValue.Left = NthRoot.Left + 10
                MoveButton(FXfunction, 3, 1)
                MoveButton(PiecewiseFunction, 4, 1)
                MoveButton(NaturalLog, 5, 1)
                MoveButton(Log, 6, 1)
                MoveButton(BaseNLog, 7, 1)
                LogBaseValue.Left = BaseNLog.Left + 40
                MoveButton(GreaterEqual, 2, 2)
                MoveButton(LessEqual, 3, 2)
                MoveButton(DivisionSymbol, 4, 2)
                MoveButton(Pi, 5, 2)

                ' Only the second table button and its row box are turned on here; Table and
                ' TableRowValue are left untouched. Setting visibility before moving does not
                ' matter, because TableRowValue2 is positioned after Table2 moves.
                Alpha.Visible = True
                Mu.Visible = True
                Sigma.Visible = True
                Table2.Visible = True
                TableRowValue2.Visible = True
                Muxb.Visible = True
                Sigmaxb.Visible = True
                xbar.Visible = True
                Permutation.Visible = True
                Combination.Visible = True

                ' The statistics symbols continue after Pi at (5, 2). Alpha and Table2 fill first
                ' indices 6 and 7, and the rest run along second index 3 from 0 to 6.
                MoveButton(Alpha, 6, 2)
                MoveButton(Mu, 0, 3)
                MoveButton(Sigma, 1, 3)
                MoveButton(Table2, 7, 2)
                TableRowValue2.Top = Table2.Top + 56
                TableRowValue2.Left = Table2.Left + 46
                MoveButton(xbar, 2, 3)
                MoveButton(Muxb, 3, 3)
                MoveButton(Sigmaxb, 4, 3)
                MoveButton(Permutation, 5, 3)
                MoveButton(Combination, 6, 3)

                Width = Width - 120
                Height = Height - 200
            End If
        ElseIf WhichScreen = 2 Then 'Second Screen
            ' Screen 2 ignores the product flags and applies one fixed layout. It uses the Hide
            ' helpers above except HideTrig and HideFunctionsLogs, so the trig buttons stay and
            ' are placed on second index 2 at first indices 0 through 5.
            NewLine.Visible = False
            HideShapes()
            HideDocSymbols()
            HideCalcPrecalc()
            HideUnionIntersection()
            RightTriangle.Visible = False
            ScientificNotation.Visible = False
            Infinity.Visible = False
            SegmentSlope.Visible = False
            DegreeSymbol.Visible = False
            Subscript.Visible = False
            SubValue.Visible = False
            PointSlope.Visible = False
            PiecewiseFunction.Visible = False
            Matrix.Visible = False
            RowValue.Visible = False
            ColumnValue.Visible = False
            MultiFraction.Visible = False
            SetNotation.Visible = False
            ISetNotation.Visible = False

            MoveButton(SquareRoot, 5, 0)
            MoveButton(Segment, 0, 1)
            MoveButton(Point, 8, 0)
            MoveButton(NthRoot, 6, 0)
            RootBaseValue.Top = NthRoot.Top + 6
            RootBaseValue.Left = NthRoot.Left + 10
            MoveButton(GreaterEqual, 2, 1)
            MoveButton(LessEqual, 3, 1)
            ' FXfunction at (6, 1) and the log button at (7, 2) are the function and log buttons
            ' positioned here. NaturalLog and Log are neither hidden nor moved on this screen.
            MoveButton(FXfunction, 6, 1)
            MoveButton(DivisionSymbol, 4, 1)
            MoveButton(Pi, 5, 1)
            MoveButton(Theta, 6, 2)
            MoveButton(BaseNLog, 7, 2)
            LogBaseValue.Left = BaseNLog.Left + 40
            LogBaseValue.Top = BaseNLog.Top + 16
            MoveButton(Sine, 0, 2)
            MoveButton(Cosine, 1, 2)
            MoveButton(Tangent, 2, 2)
            MoveButton(Secant, 3, 2)
            MoveButton(Cosecant, 4, 2)
            MoveButton(Cotangent, 5, 2)
            ' This gives the same total height reduction, 265, as the Statistics branch, with 120
            ' off the width.
            Width = Width - 120
            Height = Height - 265
        ElseIf WhichScreen = 3 Then 'third screen
            ' Screen 3 calls no Hide helpers. It hides the trig, function and log buttons
            ' individually and places nearly everything else, including the geometric relation
            ' symbols from NotEquals to SimilarSymbol along second index 2 at first indices 3
            ' through 11.
            NewLine.Visible = False
            Sine.Visible = False
            Cosine.Visible = False
            Tangent.Visible = False
            Secant.Visible = False
            Cosecant.Visible = False
            Cotangent.Visible = False
            ScientificNotation.Visible = False
            Subscript.Visible = False
            SubValue.Visible = False
            FXfunction.Visible = False
            NaturalLog.Visible = False
            Log.Visible = False
            PointSlope.Visible = False
            SegmentSlope.Visible = False
            MultiFraction.Visible = False
            SetNotation.Visible = False
            ISetNotation.Visible = False
            MoveButton(Point, 5, 0)
            MoveButton(Segment, 6, 0)
            MoveButton(SquareRoot, 8, 0)
            MoveButton(NthRoot, 9, 0)
            RootBaseValue.Top = NthRoot.Top + 6
            RootBaseValue.Left = NthRoot.Left + 10
            MoveButton(PiecewiseFunction, 11, 0)
            MoveButton(BaseNLog, 0, 1)
            LogBaseValue.Left = BaseNLog.Left + 40
            LogBaseValue.Top = BaseNLog.Top + 16
            MoveButton(Limit, 2, 1)
            MoveButton(Summation, 3, 1)
            MoveButton(DefiniteIntegral, 4, 1)
            MoveButton(IndefiniteIntegral, 5, 1)
            MoveButton(GreaterEqual, 6, 1)
            MoveButton(LessEqual, 7, 1)
            MoveButton(DivisionSymbol, 8, 1)
            MoveButton(Pi, 9, 1)
            MoveButton(Union, 10, 1)
            MoveButton(Intersection, 11, 1)
            MoveButton(Infinity, 0, 2)
            MoveButton(Theta, 1, 2)
            MoveButton(DegreeSymbol, 2, 2)
            MoveButton(NotEquals, 3, 2)
            MoveButton(Congruent, 4, 2)
            MoveButton(PlusMinus, 5, 2)
            MoveButton(AngleSymbol, 6, 2)
            MoveButton(TriangleSymbol, 7, 2)
            MoveButton(CircleSymbol, 8, 2)
            MoveButton(ParallelSymbol, 9, 2)
            MoveButton(PerpendicularSymbol, 10, 2)
            MoveButton(SimilarSymbol, 11, 2)
            ' The shapes use even first indices 2 through 10, with flat shapes on second index 3
            ' and solids on 5. RightTriangle at (0, 5) and Matrix at (0, 3) occupy first index 0.
            MoveButton(Rectangle, 2, 3)
            MoveButton(Circle, 4, 3)
            MoveButton(Triangle, 6, 3)
            MoveButton(Parallelogram, 8, 3)
            MoveButton(Trapezoid, 10, 3)
            MoveButton(Cube, 2, 5)
            MoveButton(Cylinder, 4, 5)
            MoveButton(Cone, 6, 5)
            MoveButton(Pyramid, 8, 5)
            MoveButton(Sphere, 10, 5)
            MoveButton(RightTriangle, 0, 5)
            MoveButton(Matrix, 0, 3)
            RowValue.Top = Matrix.Top + 8
            ColumnValue.Top = RowValue.Top
            ' Screen 3 trims only the height, by 80, and leaves Width unchanged.
            Height = Height - 80
        End If
        ' CurrentHeight is read after whichever branch ran has applied its deltas, or unchanged
        ' when none ran. It holds the value from this moment only, so later Height changes need
        ' another assignment to show up there.
        CurrentHeight = Height
    End Sub

End Class
