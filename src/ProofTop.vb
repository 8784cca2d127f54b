' Drives a geometry proof. It builds a DrawingStr from the drawing and problem info, loads the
' givens, then runs repeated passes of per-shape operators over that one shared structure. Each
' operator is created with cDrawStr, and the growth of gD._proofSteps is checked between passes to
' stop early. Goals from dd.Prove, a variable, or an angle or segment measure are then traced back
' to the step ids that establish them. Those ids are merged, renumbered by buildSingleArray and
' rendered as a two-column proof by buildStepList. findAngleMeasure and findSegmentMeasure depend
' on prove having filled cDrawStr first, and solve does too; solve skips running it only when its
' caller passes noProve True.
Imports LybraVb

Public Class ProofTop
    Inherits GeomOperBase
    ''' <summary>
    ''' Holds the drawing's structure for the whole proof. Every operator created below receives
    ''' this same instance, and its gD holds the proof steps and the id lookups.
    ''' </summary>
    Dim cDrawStr As DrawingStr
    ''' <summary>
    ''' Kept so prove can read the goal statements in dd.Prove after the passes finish.
    ''' </summary>
    Dim dd As DrawData
    ''' <summary>
    ''' Maps a step id to its display number in the rendered proof. Each buildSingleArray call
    ''' rebuilds it, and buildStepList reads it.
    ''' </summary>
    Dim stepNums As New Hashtable
    ''' <summary>
    ''' The DrawingStr must exist before setupGivens receives it. probInfo is set here, before any
    ''' pass passes it to an operator.
    ''' </summary>
    Sub New(ByVal ins As DrawData, ByVal pInfo As ProblemInfo)
        MyBase.New()
        cDrawStr = New DrawingStr(ins, pInfo)
        probInfo = pInfo
        dd = ins
        Dim gs As New GivenSetup
        ' Loads the drawing's givens into cDrawStr. The GivenSetup instance itself is not kept.
        gs.setupGivens(ins, cDrawStr)
    End Sub
    ''' <summary>
    ''' listItAll makes setupSolution list every proof step instead of only those leading to the
    ''' goals. pt turns on the stricter early stop at more than 100 steps. Returns the rendered
    ''' proof of dd.Prove with topDrawData set to the shared structure.
    ''' </summary>
    Function prove(Optional ByVal listItAll As Boolean = False, Optional ByVal pt As Boolean = False) As StepHolder
        Dim sh1 As StepHolder
        sh1 = New StepHolder(Nothing)
        Dim cc As Integer
        Dim max As Integer = cDrawStr.gD._proofSteps.Count
        ' The passes follow a fixed schedule. Each shape kind is revisited several times, and
        ' angles and segments get a rising stage number: angles 0 to 4, segments 0 to 3.
        ' Reordering the passes or the stage numbers changes the state each operator runs against.
        proveCircle()
        proveArcs()
        proveAngles(0)
        proveSeg(0)

        ' Angle stage 1 runs only when the drawing has at least one triangle.
        If cDrawStr.triangles.Count > 0 Then proveAngles(1)

        proveTri()
        proveQuads()
        proveSeg(1)
        proveArcs()
        proveAngles(2)
        cc = cDrawStr.gD._proofSteps.Count
        ' Early exits: with pt true the passes stop once more than 100 steps exist, and in every
        ' mode once more than 10000 exist. These checks run only between passes, so a single pass
        ' can push the count well past either limit.
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving


        proveShapes()

        proveCircle()
        proveArcs()
        proveTri()
        proveSeg(2)
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving

        proveAngles(3)
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving

        cc = cDrawStr.gD._proofSteps.Count


        proveTri()
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving

        proveQuads()
        proveShapes()
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving

        proveArcs()
        proveCircle()

        proveSeg(3)
        If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
        If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving
        ' The last round, starting with angle stage 4, is skipped entirely for drawings with 20 or
        ' more angles.
        If cDrawStr.angles.Count < 20 Then
            proveAngles(4)
            If cDrawStr.gD._proofSteps.Count > 100 And pt Then GoTo doneProving
            If cDrawStr.gD._proofSteps.Count > 10000 Then GoTo doneProving
            proveTri()
            proveCircle()
            proveQuads()
            proveShapes()
        End If

' Every path through prove reaches this label. Goals are therefore resolved against whatever steps
' exist, even after an early stop.
doneProving:
        sh1.merge(setupSolution(dd.Prove, listItAll))
        sh1.topDrawData = cDrawStr

        Return sh1
    End Function
    ''' <summary>
    ''' Runs the pentagon, hexagon, heptagon and octagon passes in that order.
    ''' </summary>
    Sub proveShapes()
        provePent()
        proveHex()
        proveHep()
        proveOct()
    End Sub

    ''' <summary>
    ''' Finds the measure of the angle named by ang. After running prove, it either lists the proof
    ''' of a variable-free measure, or solves for the variable in its measure and substitutes the
    ''' result.
    ''' </summary>
    Function findAngleMeasure(ByVal ang As String) As StepHolder
        Dim cAngle As AngleStr
        Dim ss As String
        Dim msg As String
        Dim badOne As Boolean
        Dim sh1 As StepHolder
        sh1 = New StepHolder(Nothing)
        ss = cDrawStr.gD.getAngleId(ang)
        cAngle = cDrawStr.angle(ss)

        Dim mes As String


        'go thru prove to get all the equations and prove everything with minimum work
        Dim aShortSt As Integer = 0
        Dim arrays As New ArrayList
        ' Fills cDrawStr so the angle's measures are available. The proof it returns is discarded.
        prove(False, False)
        Dim var As String
        var = ""
        ' When several measures qualify, the last one wins. A measure with no variable supplies
        ' the step to list. Otherwise var is its first variable and mes is the expression to
        ' evaluate.
        For Each mData As MeasureData In cDrawStr.angle(ss).measures
            If mData.mval.hasVariable = False Then
                aShortSt = mData.stepId
            Else
                var = mData.mval.getVar(0)
                mes = mData.mval.str
            End If
        Next

        ' A step id of 0 is treated the same as finding no variable-free measure, and only then is
        ' the variable route tried.
        If aShortSt = 0 Then
            If var <> "" Then
                ' noProve is True because prove already ran above. The proof chosen by solve is
                ' merged ahead of the substitution.
                sh1.merge(solve(var, True, False))
                If sh1.last <> "" Then
                    Dim eqStr As New EquationStr(sh1.last)
                    ' The right side is used as var's value only when solve's final line is an
                    ' equation containing var. For example, with mes 2x+10 and a final line x=35,
                    ' the value 35 is substituted into 2x+10 and PolyOper simplifies the result.
                    If eqStr.hasVar(var) Then
                        sh1.startPoly = "m" & cAngle.name & "="

                        msg = New ExprStr(mes).evaluate(var, eqStr.rightSide.str, True)
                        sh1.add(msg, "Substitute the value of #" & var & " into the measurement of the angle.")

                        sh1.merge((New PolyOper(msg, probInfo)).simplify)

                    Else
                        badOne = True
                    End If
                Else
                    badOne = True
                End If
            Else
                badOne = True
            End If

        Else

            ' A variable-free measure exists, so only the steps that buildStepsStart gathers back
            ' from its step are rendered.
            Dim steps As New ArrayList
            Dim stepsList As New ArrayList
            steps.Add(aShortSt)
            steps = buildStepsStart(aShortSt, 999, 0, cDrawStr)
            stepsList.Add(steps)
            sh1.merge(buildStepList(buildSingleArray(stepsList), False))

        End If
        ' A failed route appends the standard not-enough-information pair after whatever solve
        ' already added.
        If badOne Then
            sh1.add("Initial", "Initial Problem")
            sh1.add("Not enough information.", "There was not enough information given in the drawing and/or given list to prove the statement.")
        End If
        Return sh1
    End Function

    ''' <summary>
    ''' Works like findAngleMeasure, but for a segment, and allows several solved values.
    ''' </summary>
    Function findSegmentMeasure(ByVal seg As String) As StepHolder
        Dim segStr As SegmentStr
        Dim ss As String
        Dim badOne As Boolean
        Dim sh1 As StepHolder
        sh1 = New StepHolder(Nothing)
        ss = cDrawStr.gD.getSegmentId(seg)
        segStr = cDrawStr.segment(ss)

        Dim mes As String


        'go thru prove to get all the equations and prove everything with minimum work
        Dim aShortSt As Integer = 0
        Dim arrays As New ArrayList
        prove(False, False)
        Dim var As String
        var = ""
        For Each mData As MeasureData In cDrawStr.segment(ss).measures
            If mData.mval.hasVariable = False Then
                aShortSt = mData.stepId
            Else
                var = mData.mval.getVar(0)
                mes = mData.mval.str
            End If
        Next

        Dim msg As String
        If aShortSt = 0 Then
            If var <> "" Then
                sh1.merge(solve(var, True, False))
                If sh1.last <> "" Then
                    Dim eqStr As New EquationStr(sh1.last)
                    If eqStr.hasVar(var) Then
                        sh1.startPoly = segStr.nameMes & "="

                        ' The solved right side may list several values separated by commas. Each
                        ' value is substituted and simplified in its own StepHolder.
                        Dim ra As String = eqStr.rightSide.str
                        Dim ras() As String = ra.Split(CChar(","))
                        Dim str As String
                        For Each str In ras
                            msg = New ExprStr(mes).evaluate(var, str, True)
                            Dim shc As New StepHolder(Nothing)
                            shc.add(msg, "Substitute the value of #" & var & " into the measurement of the segment.")

                            shc.merge((New PolyOper(msg, probInfo)).simplify)
                            ' A candidate whose simplified result is negative is dropped, since a
                            ' length cannot be negative. With mes x and values 3,-3, only the 3
                            ' branch is kept. If every candidate is negative, nothing is merged
                            ' and badOne stays False.
                            If Not (New ExprStr(shc.last)).isNegative Then
                                sh1.merge(shc)
                            End If
                        Next

                    Else
                        badOne = True
                    End If
                Else
                    badOne = True
                End If
            Else
                badOne = True
            End If

        Else
            Dim stepsList As New ArrayList
            stepsList.Add(buildStepsStart(aShortSt, 999, 0, cDrawStr))
            sh1.merge(buildStepList(buildSingleArray(stepsList), False))

        End If
        If badOne Then
            sh1.add("Initial", "Initial Problem")
            sh1.add("Not enough information.", "There was not enough information given in the drawing and/or given list to find the measure of " & seg & ".")
        End If
        Return sh1
    End Function

    ''' <summary>
    ''' Finds the shortest proof that solves for var. With noProve False it first runs prove with
    ''' listItAll True and the given pt. Callers that already ran prove pass True.
    ''' </summary>
    Function solve(ByVal var As String, ByVal noProve As Boolean, ByVal pt As Boolean) As StepHolder
        Dim sh1 As StepHolder
        sh1 = New StepHolder(Nothing)


        If noProve = False Then prove(True, pt)

        ' The candidates are the stored equations that mention var, drawn from angles, segments,
        ' triangles, rectangles, squares and quadrilaterals.
        Dim al As ArrayList = varEqualStep(var)
        For Each res As MeasureEquation In al
            Dim sh As StepHolder = solveBasedOnStep(res, var)
            ' Candidates flagged alwaysTrue are skipped. The first remaining one is taken because
            ' sh1 is still empty, and a later one replaces it only with strictly fewer steps. For
            ' step counts 7, 5 and 5, the second candidate wins.
            If sh.alwaysTrue = False Then
                If sh.stepCount < sh1.stepCount Or sh1.stepCount = 0 Then
                    sh1 = New StepHolder(Nothing)
                    sh1.merge(sh)
                End If
            End If
        Next

        ' No usable candidate leaves sh1 empty, which produces the not-enough-information pair.
        If sh1.last = "" Then
            sh1.add("Initial", "Initial Problem")
            sh1.add("Not enough information.", "There was not enough information given in the drawing and/or given list to prove the statement.")
        End If
        sh1.topDrawData = cDrawStr
        sh1.topDrawData = cDrawStr
        Return sh1
    End Function
    ''' <summary>
    ''' Renders the proof of the equation's step with that step shown as a bare statement. It then
    ''' appends the equation and the solving steps from EquationOper.
    ''' </summary>
    Private Function solveBasedOnStep(ByVal res As MeasureEquation, ByVal var As String) As StepHolder

        Dim arrays As New ArrayList
        Dim sh2, sh3 As StepHolder
        sh2 = New StepHolder(Nothing)
        sh3 = New StepHolder(Nothing)

        arrays = buildStepsStart(CInt(res.stepId), 999, 0, cDrawStr)
        Dim arrayst As New ArrayList
        arrayst.Add(arrays)
        sh2.merge(buildStepList(buildSingleArray(arrayst), True))

        sh2.add(res.equation, "Use the equation.")

        ' Every solving step gets detail level 3. The final step is then given a one-line solve
        ' explanation at levels 2 and 1.
        sh3 = (New EquationOper(res.equation, probInfo, var)).solve(False)
        sh3.changeDetailLevel(3)
        sh3.changeDetailLevelLastStep(2, "Solve the equation for #" & var & "#.")
        sh3.changeDetailLevelLastStep(1, "Solve the equation for #" & var & "#.")
        sh2.merge(sh3)

        Dim eqStr As New EquationStr(sh2.last)
        ' problemComplete records whether the final line is still an equation in var.
        ' findAngleMeasure and findSegmentMeasure apply the same hasVar test to solve's last line.
        If eqStr.hasVar(var) Then sh2.problemComplete = True Else sh2.problemComplete = False

        Return sh2
    End Function

    ''' <summary>
    ''' Collects, collection by collection, each MeasureEquation whose equation mentions var. This
    ''' order decides which candidate solve keeps when step counts tie.
    ''' </summary>
    Private Function varEqualStep(ByVal var As String) As ArrayList

        Dim al As New ArrayList
        For Each cAngle As AngleStr In cDrawStr.angles
            For Each me1 As MeasureEquation In cAngle.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next
        For Each cSeg As SegmentStr In cDrawStr.segments
            For Each me1 As MeasureEquation In cSeg.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next
        For Each cTri As TriStr In cDrawStr.triangles
            For Each me1 As MeasureEquation In cTri.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next
        For Each cRect As RectangleStr In cDrawStr.rectangles
            For Each me1 As MeasureEquation In cRect.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next
        For Each cSquare As SquareStr In cDrawStr.squares
            For Each me1 As MeasureEquation In cSquare.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next
        For Each cQuad As QuadrilateralStr In cDrawStr.quadrilaterals
            For Each me1 As MeasureEquation In cQuad.equations
                Dim eqStr As New EquationStr(me1.equation)
                If eqStr.hasVariable(var) Then
                    al.Add(me1)
                End If
            Next
        Next

        Return al
    End Function

    ''' <summary>
    ''' Runs the quadrilateral operators in a fixed order: general quadrilateral, parallelogram,
    ''' rhombus, square, rectangle, trapezoid.
    ''' </summary>
    Private Sub proveQuads()
        proveQuad()
        provePGram()
        proveRhombus()
        proveSquare()
        proveRectangle()
        proveTrapezoid()
    End Sub

    ''' <summary>
    ''' The index loop re-reads segments.Count on every iteration, so segments added while the pass
    ''' runs are also visited. n is the stage given to each SegmentOper.
    ''' </summary>
    Private Sub proveSeg(ByVal n As Integer)
        Dim cc As Integer = 0
        While cc <= cDrawStr.segments.Count - 1
            Dim segOp As SegmentOper = New SegmentOper(cDrawStr(cc), cDrawStr)
            segOp.prove(n)
            cc += 1
        End While


    End Sub
    Private Sub proveCircle()
        For Each cCircle As CircleStr In cDrawStr.circles

            Dim cirOp As CircleOper = New CircleOper(cCircle, cDrawStr)
            cirOp.prove()
        Next
    End Sub
    Private Sub proveArcs()
        For Each cArc As ArcStr In cDrawStr.arcs
            Dim arcOp As ArcOper = New ArcOper(cArc, cDrawStr, probInfo)
            arcOp.prove()
        Next
    End Sub
    Private Sub proveTri()
        For Each cTri As TriStr In cDrawStr.triangles
            Dim triOp As TriOper = New TriOper(cTri, cDrawStr)
            triOp.prove()
        Next
    End Sub
    ''' <summary>
    ''' The Count guard is needed because Do ... Loop While runs its body once before testing, which
    ''' would index an empty list. Count is re-read on each test, as in proveSeg.
    ''' </summary>
    Private Sub proveAngles(ByVal n As Integer)

        Dim cc As Integer = 0
        If cDrawStr.angles.Count > 0 Then
            Do
                Dim angOp As AngleOper = New AngleOper(CType(cDrawStr.angles(cc), AngleStr), cDrawStr)
                angOp.prove(n)
                cc += 1
            Loop While cc <= cDrawStr.angles.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' As in the other polygon passes, the bound is re-read on each iteration, so items added
    ''' during the pass are included.
    ''' </summary>
    Private Sub provePent()
        Dim pentOp As PentagonOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.pentagons.Count - 1
            pentOp = New PentagonOper(cDrawStr.pentagons(cc), cDrawStr)
            pentOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveHex()
        Dim hexOp As HexagonOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.hexagons.Count - 1
            hexOp = New HexagonOper(cDrawStr.hexagons(cc), cDrawStr)
            hexOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveHep()
        Dim hepOp As HeptagonOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.heptagons.Count - 1
            hepOp = New HeptagonOper(cDrawStr.heptagons(cc), cDrawStr, probInfo)
            hepOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveOct()
        Dim octOp As OctagonOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.octagons.Count - 1
            octOp = New OctagonOper(cDrawStr.octagons(cc), cDrawStr, probInfo)
            octOp.prove()
            cc += 1
        End While
    End Sub

    Private Sub proveQuad()
        Dim quadOp As QuadrilateralOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.quadrilaterals.Count - 1
            quadOp = New QuadrilateralOper(cDrawStr.quadrilaterals(cc), cDrawStr, probInfo)
            quadOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub provePGram()
        Dim paraOp As ParallelogramOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.parallelograms.Count - 1
            paraOp = New ParallelogramOper(cDrawStr.parallelograms(cc), cDrawStr, probInfo)
            paraOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveRhombus()
        Dim rhOp As RhombusOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.rhombuses.Count - 1
            rhOp = New RhombusOper(cDrawStr.rhombuses(cc), cDrawStr, probInfo)
            rhOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveSquare()
        Dim sqOp As SquareOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.squares.Count - 1
            sqOp = New SquareOper(cDrawStr.squares(cc), cDrawStr, probInfo)
            sqOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveRectangle()
        Dim rectOp As RectangleOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.rectangles.Count - 1
            rectOp = New RectangleOper(cDrawStr.rectangles(cc), cDrawStr, probInfo)
            rectOp.prove()
            cc += 1
        End While
    End Sub
    Private Sub proveTrapezoid()
        Dim trapOp As TrapezoidOper
        Dim cc As Integer = 0
        While cc <= cDrawStr.trapezoids.Count - 1
            trapOp = New TrapezoidOper(cDrawStr.trapezoids(cc), cDrawStr, probInfo)
            trapOp.prove()
            cc += 1
        End While
    End Sub
    ''' <summary>
    ''' Maps one goal statement to the id of the proof step that establishes it, or to an empty
    ''' result when no such step exists. Each branch first asks whether the relation holds and only
    ''' then fetches its step.
    ''' </summary>
    Private Function getSolutionStartId(ByVal dat As GivenDataReader) As String
        Dim s1 As String
        Dim steps1 As New ArrayList
        Dim steps1x As New ArrayList
        Dim stepsList As New ArrayList
        ' Only the congruence branch initialises s1. In the other branches s1 can stay Nothing,
        ' which VB's string comparison treats as equal to an empty string, so callers still see
        ' not found.
        If dat.operation.isCongruent Then
            s1 = ""
            If dat.type1.isSegment And dat.type2.isSegment Then
                If cDrawStr.segment(dat.type1.id).checkCongruent(dat.type2.id) Then
                    s1 = CStr(cDrawStr.segment(dat.type1.id).getCongruentStep(dat.type2.id))
                End If
            ElseIf dat.type1.isAngle And dat.type2.isAngle Then
                If cDrawStr.angle(dat.type1.id).checkCongruent(dat.type2.id) Then
                    s1 = CStr(cDrawStr.angle(dat.type1.id).getCongruentStep(dat.type2.id))
                End If
            ElseIf dat.type1.isArc And dat.type2.isArc Then
                If cDrawStr.arc(dat.type1.id).checkCongruent(dat.type2.id) Then
                    s1 = CStr(cDrawStr.arc(dat.type1.id).getCongruentStep(dat.type2.id))
                End If
            ElseIf dat.type1.isTriangle And dat.type2.isTriangle Then
                If cDrawStr.triangle(dat.type1.id).checkCongruent(dat.type2.id) Then
                    s1 = CStr(cDrawStr.triangle(dat.type1.id).getCongruentStep(dat.type2.id))
                End If
            ElseIf dat.type1.isCircle And dat.type2.isCircle Then
                If cDrawStr.circle(dat.type1.id).checkCongruent(dat.type2.id) Then
                    s1 = CStr(cDrawStr.circle(dat.type1.id).getCongruentStep(dat.type2.id))
                End If
            End If

        ElseIf dat.operation.isSimilarTo Then
            If cDrawStr.triangle(dat.type1.id).checkSimilar(dat.type2.id) Then
                s1 = CStr(cDrawStr.triangle(dat.type1.id).getSimilarStep(dat.type2.id))
            End If

        ElseIf dat.operation.isIsosceles Then
            If cDrawStr.triangle(dat.type1.id).isIsosceles Then
                s1 = CStr(cDrawStr.triangle(dat.type1.id).isIsoscelesStep)
            End If

        ElseIf dat.operation.isEquilateral Then
            If cDrawStr.triangle(dat.type1.id).isEquilateral Then
                s1 = CStr(cDrawStr.triangle(dat.type1.id).isEquilateralStep)
            End If

        ElseIf dat.operation.isParallel Then
            If dat.type1.isSegment And dat.type2.isSegment Then
                If cDrawStr.segment(dat.type1.id).checkParallel(dat.type2.id) Then
                    s1 = cDrawStr.segment(dat.type1.id).parallelStepMin(dat.type2.id)
                End If
            End If

        ElseIf dat.operation.isPerpendicular Then
            If dat.type1.isSegment And dat.type2.isSegment Then
                If cDrawStr.segment(dat.type1.id).checkPerp(dat.type2.id) Then
                    s1 = cDrawStr.segment(dat.type1.id).perpStepMin(dat.type2.id)
                End If
            End If

        ElseIf dat.operation.isBisector Then
            If dat.type1.isSegment And dat.type2.isSegment Then
                ' For bisectors, the second item is looked up and the first is passed as the
                ' argument, the reverse of the parallel and perpendicular cases.
                If cDrawStr.segment(dat.type2.id).checkBis(dat.type1.id) Then
                    s1 = cDrawStr.segment(dat.type2.id).bisectorStepMin(dat.type1.id)
                End If
            End If

        ElseIf dat.operation.isPerpendicularBisector Then
            If dat.type1.isSegment And dat.type2.isSegment Then
                ' The perpendicular bisector uses the same reversed order. It checks
                ' perpendicularity before fetching the bisector step.
                If cDrawStr.segment(dat.type2.id).checkPerp(dat.type1.id) Then
                    s1 = cDrawStr.segment(dat.type2.id).perpBisectorStepMin(dat.type1.id)
                End If
            End If

        ElseIf dat.operation.isRightAngle Then
            If cDrawStr.angle(dat.type1.id).isRight Then
                s1 = CStr(cDrawStr.angle(dat.type1.id).isRightStep)
            End If

        ElseIf dat.operation.isaParallelogram Then
            Dim cS As String
            ' Shape goals are found by name. An empty id means no such shape was recognised, so s1
            ' stays unset.
            cS = cDrawStr.gD.getParaId(dat.type1.name)
            If cS <> "" Then
                s1 = CStr(cDrawStr.parallelogram(cS).shapeStep)
            End If
        ElseIf dat.operation.isaRectangle Then
            Dim cS As String
            cS = cDrawStr.gD.getRectId(dat.type1.name)
            If cS <> "" Then
                s1 = CStr(cDrawStr.rectangle(cS).shapeStep)
            End If
        ElseIf dat.operation.isaSquare Then
            Dim cS As String
            cS = cDrawStr.gD.getSquareId(dat.type1.name)
            If cS <> "" Then
                s1 = CStr(cDrawStr.square(cS).shapeStep)
            End If
        ElseIf dat.operation.isaRhombus Then
            Dim cS As String
            cS = cDrawStr.gD.getRhombusId(dat.type1.name)
            If cS <> "" Then
                s1 = CStr(cDrawStr.rhombus(cS).shapeStep)
            End If

        ElseIf dat.operation.isComplement Then
            If cDrawStr.angle(dat.type1.id).checkCompAngle(dat.type2.id) Then
                s1 = cDrawStr.angle(dat.type1.id).getCompStep(dat.type2.id)
            End If

        ElseIf dat.operation.isMidpoint Then
            ' The midpoint goal holds when the second item's recorded midpoint name equals the
            ' first item's name.
            If cDrawStr.segment(dat.type2.id).midPoint = dat.type1.name Then
                s1 = cDrawStr.segment(dat.type2.id).midStep
            End If

        ElseIf dat.operation.isSupplement Then
            If cDrawStr.angle(dat.type1.id).checkStraightAngle(dat.type2.id) Then
                s1 = cDrawStr.angle(dat.type1.id).getSuppStep(dat.type2.id)
            End If

        ElseIf dat.operation.isMeasure Then
            ' Measure goals pass the requested measure to findShortestMeasure on the angle,
            ' segment or arc.
            If dat.type1.isAngle Then
                s1 = cDrawStr.angle(dat.type1.id).findShortestMeasure(dat.measure)

            ElseIf dat.type1.isSegment Then
                s1 = cDrawStr.segment(dat.type1.id).findShortestMeasure(dat.measure)

            ElseIf dat.type1.isArc Then
                s1 = cDrawStr.arc(dat.type1.id).findShortestMeasure(dat.measure)
            End If
        End If
        Return s1

    End Function

    ''' <summary>
    ''' Builds the final proof for the goal statements. Without listItAll, the first goal with no
    ''' step ends the proof with the not-enough-information pair. With listItAll, such goals are
    ''' skipped and every step is listed instead.
    ''' </summary>
    Private Function setupSolution(ByVal prove As ArrayList, Optional ByVal listItAll As Boolean = False) As StepHolder
        Dim shTop As StepHolder
        shTop = New StepHolder(Nothing)
        Dim s1 As String
        Dim steps1x As New ArrayList
        Dim stepsList As New ArrayList
        For Each stat As String In prove
            Dim gData As GivenDataReader

            gData = New GivenDataReader(stat, cDrawStr)
            s1 = getSolutionStartId(gData)
            If s1 <> "" Then
                stepsList.Add(buildStepsStart(CInt(s1), 999, 0, cDrawStr))
            Else
                If listItAll = False Then
                    shTop.add("Initial", "Initial Problem")
                    shTop.add("Not enough information.", "There was not enough information given in the drawing and/or given list to prove the statement.")
                    Return shTop
                End If
            End If
        Next

        Dim ab As ArrayList
        ' shTop is always empty here when listItAll is true, because the only earlier additions
        ' return at once. The collected stepsList is then ignored, and ids 0 to Count-1 are
        ' rendered in order.
        If listItAll And shTop.last = "" Then
            ab = New ArrayList
            For cc As Integer = 0 To cDrawStr.gD._proofSteps.Count - 1
                ab.Add(cc)
            Next
            Dim abList As New ArrayList
            abList.Add(ab)
            shTop.merge(buildStepList(buildSingleArray(abList), False))

        ElseIf s1 <> "" Then
            ' The steps for all goals are merged into one numbered list. s1 still holds the last
            ' goal's step, which becomes lastStepId.
            steps1x = buildSingleArray(stepsList)
            shTop.merge(buildStepList(steps1x, False))
            shTop.lastStepId = CInt(s1)
        Else
            ' Reached only when the prove list is empty, since s1 is then never assigned.
            shTop.add("Initial", "Initial Problem")
            shTop.add("Not enough information.", "There was not enough information given in the drawing and/or given list to prove the statement.")
        End If

        Return shTop
    End Function

    ''' <summary>
    ''' Removes repeated step ids across all lists. Display numbers go into stepNums in sorted id
    ''' order, and the ids are returned sorted. For example, [5,2] and [2,9] give 2→1, 5→2 and 9→3,
    ''' and the return value is [2,5,9]. stepNums is reset on every call, so buildStepList uses the
    ''' numbering from the most recent call.
    ''' </summary>
    Private Function buildSingleArray(ByVal a As ArrayList) As ArrayList
        stepNums = New Hashtable

        Dim [single] As New ArrayList
        Dim cc As Integer
        For Each ar As ArrayList In a
            For Each i As Integer In ar
                If Not [single].Contains(i) Then
                    [single].Add(i)
                End If
            Next
        Next
        [single].Sort()
        For cc = 0 To [single].Count - 1
            ' Keys are boxed Integer ids, so lookups must use Integer keys. buildStepList converts
            ' each uses entry with CInt for that reason.
            stepNums.Add([single](cc), cc + 1)
        Next
        Return [single]

    End Function

    ''' <summary>
    ''' Renders ids as a two-column proof after a blank row and a header row, all at detail level 2.
    ''' The ids must come from the most recent buildSingleArray call, because the display numbers
    ''' are read from stepNums.
    ''' </summary>
    Private Function buildStepList(ByVal stepIds As ArrayList, ByVal noProofLastStep As Boolean) As StepHolder
        Dim stepnum As Integer
        Dim fin As StepHolder
        fin = New StepHolder(Nothing)
        fin.add(" ", " ", 2)
        fin.add("<Z>PROOF;;Statement;;Reason<z>", "The two-column proof is a kind of proof in which the statements (conclusions) are listed in one column, and the reasons for each statement's truth are listed in another column.", 2)

        For Each stat As Integer In stepIds
            Dim p1 As ProofStep
            p1 = cDrawStr.gD.getProofStep(stat)
            Dim order As String
            ' With noProofLastStep set, the final id (position Count-1) is shown as its plain
            ' statement, without a number or reason. This lets the caller follow it with its own
            ' step.
            If stepnum = stepIds.Count - 1 And noProofLastStep Then
                order = p1.statement
            Else
                If p1.reason <> "" Then
                    Dim le As String
                    le = ""

                    Dim s As String
                    ' uses holds the ids of the supporting steps, and each is replaced by its
                    ' display number. For example, uses 2 and 9 with stepNums 2→1 and 9→3 give the
                    ' suffix (1,3).
                    For Each s In p1.uses
                        le = CStr(le & (stepNums(CInt(s)) & ","))
                    Next
                    le = le.TrimEnd(","c)
                    If le <> "" Then
                        order = CStr("<Z>PROOF;;" & stepNums(stat) & ". " & p1.statement & ";;" & p1.reason & " (" & le & ")<z>")
                    Else
                        order = CStr("<Z>PROOF;;" & stepNums(stat) & ". " & p1.statement & ";;" & p1.reason & "<z>")
                    End If

                Else
                    ' A step with no reason is shown as a plain statement without a number.
                    order = p1.statement
                End If
            End If

            fin.add(order, p1.explanation, 2)
            stepnum += 1
        Next
        Return fin
    End Function

End Class
