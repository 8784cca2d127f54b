' Turns the current problem (probIn, probInfo, _drawDat and the drawing data) into step-by-step
' solutions and proof prompts. Most routines follow one pattern: build a fresh operator object
' from probIn and probInfo, call a single solving method, and merge the StepHolder it returns into
' a new, empty holder. operOnPoly first writes one combined expression from two polynomials and
' then simplifies it. The two getProofStatement routines pick random pairs of figures and join
' their names with "@" to make true or false congruence statements. solveProblem rewrites a word
' problem, finds its topic, and then resets probIn, the subject and the solve-for variables before
' calling solve.
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class Problem

    ''' <summary>
    ''' Needs exactly two equations in probIn. It records the combined expression as the first step,
    ''' then merges the simplification steps, so the student sees the setup before the work.
    ''' </summary>
    Public Function operOnPoly(ByVal type As String) As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim desc As String
        Dim eqSys As New EquationSystemStr(probIn)
        Dim newProb As String
        ' With any other count nothing is added, and the caller gets the empty holder.
        If eqSys.getAllEq.Count = 2 Then
            Dim eq1 As String = eqSys(0).str
            Dim eq2 As String = eqSys(1).str

            ' For "sub" with eq1 "x+1" and eq2 "x-2", the text becomes "x+1-(x-2)". The
            ' parentheses make the minus sign apply to every term of the second polynomial, and
            ' the same wrapping keeps "mul" and "div" from changing operator precedence.
            If type = "add" Then
                newProb = eq1 + "+" + eq2
                desc = "Add the two polynomials."
            ElseIf type = "sub" Then
                newProb = eq1 + "-(" + eq2 + ")"
                desc = "Subtract the second polynomial from the first polynomial."
            ElseIf type = "mul" Then
                newProb = "(" + eq1 + ")*(" + eq2 + ")"
                desc = "Multiply the polynomials."
            ElseIf type = "div" Then
                newProb = "(" + eq1 + ")/(" + eq2 + ")"
                desc = "Divide the first polynomial by the second polynomial."
            End If
            ' The combined text is recorded as its own step before any simplifying, so the merged
            ' steps below follow on from it.
            retVal.add(newProb, desc, 1, "", "", False, False, False)
            ' Division is sent to ComplexExprOper.polyDiv. The other operations are simplified by
            ' PolyOper.
            If type = "div" Then
                Dim eOper As New ComplexExprOper(newProb, probInfo, False, False, False, False, False, False, False, False, False, False, False)
                retVal.merge(eOper.polyDiv)
            Else
                Dim pOper As New PolyOper(newProb, probInfo)
                retVal.merge(pOper.simplify)
            End If
        Else
            'more than 2 equations, also too few

        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Builds the choices shown in the opportunity-cost drop-down: one entry for each pair of
    ''' neighbouring rows, plus "All".
    ''' </summary>
    Public Function oppCostCombinations() As ArrayList
        Dim dt As New DataTable(probIn, probInfo)
        Dim retVal As New ArrayList
        Dim val As String
        Dim k As Integer
        ' For a table of 3 rows with X values A, B and C, the loop runs with k = 1 and 2 and adds
        ' "A to B" and "B to C". A table with one row or none yields only "All".
        For k = 1 To dt.rows - 1
            val = dt.getX(k - 1) + " to " + dt.getX(k)
            retVal.Add(val)
        Next
        retVal.Add("All")
        Return retVal
    End Function
    Public Function maximizeTrade() As StepHolder
        Dim retVal As New StepHolder(Nothing)


        Return retVal
    End Function
    ''' <summary>
    ''' Asks the user which row change to analyse, then hands both the chosen text and the full list
    ''' to EconTable.oppCost, so that oppCost can tell a single pair from "All".
    ''' </summary>
    Public Function opportunityCost() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim etOper As New EconTable(probIn, probInfo)
        Dim oppCostOptions As ArrayList = oppCostCombinations()
        ' The first combination is the default selection. The list always holds at least "All", so
        ' index 0 exists.
        Dim oppCostSelection As String = basEffects.FDropDownBox("Find the Opportunity Cost of going from:", oppCostOptions, oppCostOptions(0), "Opportunity Cost", 0, False, 0, 0)
        retVal.merge(etOper.oppCost(oppCostSelection, oppCostOptions))
        Return retVal

    End Function
    Public Function marginalBenefit() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim oppCostOptions As ArrayList = oppCostCombinations()
        Dim etOper As New EconTable(probIn, probInfo)
        retVal.merge(etOper.marginalBenefit)
        Return retVal

    End Function
    Public Function marginalCost() As StepHolder
    End Function
    ''' <summary>
    ''' probIn is passed both to the NormalDist constructor and again to probZscore itself.
    ''' </summary>
    Public Function probZscore() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.probZscore(probIn))
        Return retVal
    End Function
    Public Function maxErrorEstimate() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.maximumError)
        Return retVal
    End Function
    Public Function confidenceLevel() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.confidenceLevel)
        Return retVal
    End Function
    Public Function linearRegression() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim tOper As New Tables(probIn, probInfo)
        retVal.merge(tOper.linearRegression)
        Return retVal
    End Function
    Public Function matrixEquation() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim mOper As New MatrixEquationOper(probIn, probInfo)
        retVal.merge(mOper.solve)
        Return retVal
    End Function
    Public Function sampleSize() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.sampleSize)
        Return retVal
    End Function
    Public Function warmWater() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim hcOper As New HeatCurve(probIn, probInfo)
        retVal.merge(hcOper.warmWater)
        Return retVal

    End Function
    Public Function specificHeat() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim hcOper As New HeatCurve(probIn, probInfo)
        retVal.merge(hcOper.specificHeat)
        Return retVal

    End Function
    Public Function massReq() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim hcOper As New HeatCurve(probIn, probInfo)
        retVal.merge(hcOper.massReq)
        Return retVal

    End Function
    ''' <summary>
    ''' Works only when _funcComp holds a composition. The composition is appended to probIn after a
    ''' comma, so MultipleFunctionOper sees both the function definitions and the requested
    ''' composition in one string.
    ''' </summary>
    Public Function compositeFunctions() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim f1, f2 As String
        If _funcComp <> "" Then
            Dim funcOper As New MultipleFunctionOper(probIn + "," + _funcComp, probInfo)
            retVal.merge(funcOper.solve)
        End If
        Return retVal
    End Function
    Public Function stdErrorMean() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.errorMean)
        Return retVal
    End Function
    Public Function stdErrorDiffMean() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.errorMean)
        Return retVal
    End Function
    Public Function stdErrorNMean() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.errorMean)
        Return retVal
    End Function
    Public Function stdErrorNDiffMean() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.errorMean)
        Return retVal
    End Function

    ''' <summary>
    ''' Reads the names of the two functions from _funcComp and looks up their definitions in
    ''' probIn, then asks for the chain-rule derivative of their composition.
    ''' </summary>
    Public Function compositeDerivative() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim f1, f2 As String

        Dim tmpComp As String
        If _funcComp <> "" Then
            ' For "f(g)'" the parentheses and the prime are removed, leaving "fg". tmp(0) is "f"
            ' and tmp(1) is "g", so only the first two characters count.
            Dim tmp As String = _funcComp.Replace("(", "").Replace(")", "").Replace("'", "")
            Dim fOper As New FunctionSystemStr(probIn)
            f1 = fOper.getFunction(tmp(0))
            f2 = fOper.getFunction(tmp(1))
            Dim esOper As New EquationSystemOper(probIn, probInfo)
            ' The second name's function (f2) is passed before the first (f1).
            retVal.merge(esOper.chainDerivativeFunc(f2, f1))
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Returns a statement of the form "name@name" for a proof quiz. When getTrue is set, it is
    ''' taken from the proof steps at or after lastStepId. Otherwise it is built from a pair of
    ''' segments or angles that are not marked congruent.
    ''' </summary>
    Public Function getProofStatement(ByVal getTrue As Boolean, ByVal lastStepId As Integer, Optional ByVal attempt As Integer = 0) As String
        Dim retVal As String
        Dim j As Integer = 0
        ' j is reset at the start of each pass, so a draw of q = 2 matches no branch and simply
        ' draws again. The loop is left when a branch exits or returns, or when an inner loop has
        ' pushed j past 20.
        Do
            j = 0
            Dim q As Integer = r.Next(0, 3)
            If q = 0 Or q = 1 Then
                If getTrue Then
                    Dim possNew As New ArrayList
                    Dim i As Integer
                    Dim nm As ProofStep
                    For i = lastStepId + 1 To _cDrawingData.gD._proofSteps.Count - 1
                        nm = _cDrawingData.gD.getProofStep(i)
                        ' Statements with "@" past their first character are two-figure congruence
                        ' statements. At first a candidate must use lastStepId. After 10 attempts
                        ' that requirement is dropped, and any later "@" statement qualifies.
                        If (nm.uses.Contains(lastStepId) Or attempt > 10) And nm.statement.IndexOf("@") > 0 Then
                            possNew.Add(nm)
                        End If
                    Next
                    ' The step at lastStepId itself is always added as a candidate, so possNew is
                    ' never empty.
                    possNew.Add(_cDrawingData.gD.getProofStep(lastStepId))
                    Dim newId As Integer = r.Next(0, possNew.Count - 1)
                    retVal = possNew(newId).statement
                    Exit Do
                Else
                    'So, start with segments
                    q = r.Next(0, 2)
                    ' Segments or angles are picked with equal chance. Each inner loop makes up to
                    ' 21 random picks, and for each pick it looks for any figure that s1 does not
                    ' report as congruent.
                    If q = 1 Then
                        ' This loop shares j with the outer loop. If it runs out without
                        ' returning, j is already above 20, and the outer loop ends right after
                        ' it.
                        Do
                            Dim s1Id As Integer = r.Next(0, _cDrawingData.segments.Count - 1)
                            Dim s1 As SegmentStr = _cDrawingData(CStr(s1Id))
                            For Each s2 As SegmentStr In _cDrawingData.segments
                                If Not s1.checkCongruent(s2.id) Then
                                    retVal = s2.name + "@" + s1.name
                                    Return retVal
                                End If
                            Next
                            j = j + 1
                        Loop Until j > 20
                    Else
                        Do
                            Dim a1Id As Integer = r.Next(0, _cDrawingData.angles.Count - 1)
                            Dim a1 As AngleStr = _cDrawingData.anglesArray(CStr(a1Id))
                            For Each a2 As AngleStr In _cDrawingData.angles
                                If Not a1.checkCongruent(a2.id) Then
                                    retVal = a2.name + "@" + a1.name
                                    Return retVal
                                End If
                            Next
                            j = j + 1
                        Loop Until j > 20
                    End If
                End If
            ElseIf q = 1 Then
                Dim possNew As New ArrayList
                Dim i As Integer
                Dim nm As ProofStep
                For i = lastStepId + 1 To _cDrawingData.gD._proofSteps.Count - 1
                    nm = _cDrawingData.gD.getProofStep(i)
                    If nm.uses.Contains(lastStepId) And nm.statement.IndexOf("m") > 0 Then
                        possNew.Add(nm)
                    End If
                Next
                possNew.Add(_cDrawingData.gD.getProofStep(lastStepId))
                Dim newId As Integer = r.Next(0, possNew.Count - 1)
                retVal = possNew(newId).statement
                Exit Do
            End If
            j = j + 1
        Loop Until j > 20
        Return retVal

    End Function

    ''' <summary>
    ''' Builds a "name@name" statement from _drawDat for angles (q = 0), segments (q = 1) or
    ''' triangles (q = 2). With getTrue false it looks for a pair that is not congruent. With
    ''' getTrue true it looks for a congruent pair whose congruence step uses tmpId.
    ''' </summary>
    Public Function getProofStatement2(ByVal getTrue As Boolean, ByVal tmpId As Integer) As String
        Dim skipPos As Boolean = Not getTrue
        Randomize()
        ' Int truncates Rnd() * 3, so q is 0, 1 or 2. q is picked once before
        ' the loop, so every outer pass tries the same kind of figure.
        Dim q As Integer = CInt(Int(Rnd() * 3))
        Dim id1, id2 As Integer
        Dim newId1, newId2 As String
        Dim goForever As Boolean
        Dim i, target As Integer
        Dim tmpGo As Boolean

        Dim j As Integer
        ' Up to 21 outer passes are made when a true statement is wanted, and 51 when a false one
        ' is wanted.
        Dim maxNum As Integer = 20
        If skipPos Then maxNum = 50
        Dim retVal As String

        Do
            i = 0
            j = j + 1
            'Do angles first
            'Then segments
            'Then triangles
            If q = 0 Then
                Do
                    ' Rnd() * (Count - 1) is rounded when it is assigned to an Integer. With 5
                    ' angles, a value in [0, 4) rounds to an index from 0 to 4.
                    id1 = Rnd() * (_drawDat.Angles.Count - 1)
                    id2 = Rnd() * (_drawDat.Angles.Count - 1)
                    If id1 <> id2 Then
                        ' Two different drawing entries can map to the same angle id, so the ids
                        ' are compared again after the lookup.
                        newId1 = _cDrawingData.gD.getAngleId(_drawDat.Angles(id1))
                        newId2 = _cDrawingData.gD.getAngleId(_drawDat.Angles(id2))
                        If newId1 <> newId2 Then
                            ' Keeps id1 fixed and draws new partners up to 26 times. After that i
                            ' is above 10, so the surrounding loop ends too.
                            If skipPos Then
                                Do
                                    id2 = Rnd() * (_drawDat.Angles.Count - 1)
                                    newId2 = _cDrawingData.gD.getAngleId(_drawDat.Angles(id2))
                                    If Not _cDrawingData.angle(newId1).checkCongruent(newId2) Then
                                        Return _cDrawingData.angle(newId1).name + "@" + _cDrawingData.angle(newId2).name
                                    End If
                                    i = i + 1
                                Loop Until i > 25
                            ElseIf getTrue Then
                                If _cDrawingData.angle(newId1).checkCongruent(newId2) Then
                                    target = _cDrawingData.angle(newId1).getCongruentStep(newId2)
                                    ' The pair only counts when the step that proved it congruent
                                    ' builds on tmpId. For angles, a step whose reason is "Given"
                                    ' is also rejected, so the statement has to be something that
                                    ' was derived.
                                    If _cDrawingData.gD.getProofStep(target).uses.Contains(tmpId) Then
                                        Dim givenStep As Integer = _cDrawingData.angle(newId1).getCongruentStep(newId2)
                                        If _cDrawingData.gD.getProofStep(givenStep).reason <> "Given" Then
                                            Return _cDrawingData.angle(newId1).name + "@" + _cDrawingData.angle(newId2).name
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    i = i + 1
                Loop Until goForever Or i > 10
            ElseIf q = 1 Then
                ' For segments, newId1 and newId2 are compared after the lookup as well. The
                ' congruence step has to use tmpId, but there is no "Given" check here.
                id1 = Rnd() * (_drawDat.Segments.Count - 1)
                Do
                    id1 = Rnd() * (_drawDat.Segments.Count - 1)
                    id2 = Rnd() * (_drawDat.Segments.Count - 1)
                    If id1 <> id2 Then
                        newId1 = _cDrawingData.gD.getSegmentId(_drawDat.Segments(id1))
                        newId2 = _cDrawingData.gD.getSegmentId(_drawDat.Segments(id2))
                        If newId1 <> newId2 Then
                            If skipPos Then
                                Do
                                    id2 = Rnd() * (_drawDat.Segments.Count - 1)
                                    newId2 = _cDrawingData.gD.getSegmentId(_drawDat.Segments(id2))
                                    If newId1 <> newId2 Then
                                        If Not _cDrawingData.segment(newId1).checkCongruent(newId2) Then
                                            Return _cDrawingData.segment(newId1).name + "@" + _cDrawingData.segment(newId2).name
                                        End If
                                        i = i + 1
                                    End If
                                Loop Until i > 25
                            ElseIf getTrue Then
                                If _cDrawingData.segment(newId1).checkCongruent(newId2) Then
                                    target = _cDrawingData.segment(newId1).getCongruentStep(newId2)
                                    If _cDrawingData.gD.getProofStep(target).uses.Contains(tmpId) Then
                                        Return _cDrawingData.segment(newId1).name + "@" + _cDrawingData.segment(newId2).name
                                    End If
                                End If
                            End If
                        End If
                    End If
                    i = i + 1
                Loop Until goForever Or i > 10
            ElseIf q = 2 And _drawDat.Triangles.Count > 1 Then
                id1 = Rnd() * (_drawDat.Triangles.Count - 1)
                Do
                    id1 = Rnd() * (_drawDat.Triangles.Count - 1)
                    id2 = Rnd() * (_drawDat.Triangles.Count - 1)
                    If id1 <> id2 Then
                        newId1 = _cDrawingData.gD.getTriangleId(_drawDat.Triangles(id1))
                        newId2 = _cDrawingData.gD.getTriangleId(_drawDat.Triangles(id2))
                        If newId1 <> newId2 Then
                            If skipPos Then
                                Do
                                    id2 = Rnd() * (_drawDat.Triangles.Count - 1)
                                    newId2 = _cDrawingData.gD.getTriangleId(_drawDat.Triangles(id2))
                                    If newId1 <> newId2 Then
                                        If Not _cDrawingData.triangle(newId1).checkCongruent(newId2) Then
                                            Return _cDrawingData.triangle(newId1).name + "@" + _cDrawingData.triangle(newId2).name
                                        End If
                                        i = i + 1
                                    End If
                                Loop Until i > 25
                            ElseIf getTrue Then
                                If _cDrawingData.triangle(newId1).checkCongruent(newId2) Then
                                    target = _cDrawingData.triangle(newId1).getCongruentStep(newId2)
                                    If _cDrawingData.gD.getProofStep(target).uses.Contains(tmpId) Then
                                        Return _cDrawingData.triangle(newId1).name + "@" + _cDrawingData.triangle(newId2).name
                                    End If
                                End If
                            End If
                        End If
                    End If
                    i = i + 1
                Loop Until goForever Or i > 10
            End If
        Loop Until j > maxNum
        Return retVal
    End Function
    ''' <summary>
    ''' Appends one line to a fixed text file: the problem text, the subject id and the text of the
    ''' last result step, joined by "#".
    ''' </summary>
    Public Sub addToAutoTest()
        Dim sw As StreamWriter = File.AppendText("C:\test_input.txt")
        sw.WriteLine(probIn + "#" + CStr(subj.id) + "#" + result.stepTextFormat(result.stepCount - 1))
        sw.Close()
    End Sub
#Region "Properties"
    ''' <summary>
    ''' The getter returns the raw value as it was set. The setter also sets _varToSolveFor to the
    ''' internal placeholder key when the value names a subscripted variable.
    ''' </summary>
    Public Property varToSolveFor() As String
        Get
            Return _varToSolveForSub
        End Get
        Set(ByVal Value As String)
            Dim tmp As String = Value
            _varToSolveForSub = tmp
            ' When probIn still holds "<S>" markers, replaceSubscripts is called on it before
            ' saveSubscripts is searched.
            If probIn.IndexOf("<S>") >= 0 Then
                replaceSubscripts(probIn)
            End If
            If tmp.Length > 1 Then
                ' Only the first two characters are used: "x1" becomes "x<S>1<s>", and that text
                ' is matched against the stored subscript values. When nothing matches,
                ' _varToSolveFor keeps its old value. When several keys match, the last one found
                ' wins.
                Dim q As String = tmp(0) + "<S>" + tmp(1) + "<s>"
                Dim key As String
                For Each key In saveSubscripts.Keys
                    If q = saveSubscripts(key) Then
                        _varToSolveFor = key
                    End If
                Next
            Else
                _varToSolveFor = tmp
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lists the variables of probIn with subscript placeholders turned back into plain text. "e"
    ''' and "i" are moved to the end of the list, and the "`" symbol is left out.
    ''' </summary>
    Public ReadOnly Property varsInEquation() As ArrayList
        Get
            Dim v As ArrayList = New EquationStr(Me.addInitialPlusSigns(probIn)).varList
            Dim retVal As New ArrayList
            Dim algBr As New ArrayList

            Dim tmpVal, saveVal As String
            For Each tmpVal In v
                saveVal = tmpVal
                Dim tmp As String
                For Each tmp In saveSubscripts.Keys
                    If tmpVal = tmp Then
                        ' A placeholder stored as "x<S>1<s>" is reported as "x1".
                        saveVal = saveSubscripts(tmp).replace("<S>", "").replace("<s>", "")
                    End If
                Next
                If saveVal = "e" Or saveVal = "i" Then
                    algBr.Add(saveVal)
                ElseIf saveVal <> "`" Then
                    retVal.Add(saveVal)
                End If
            Next
            For Each val As String In algBr
                retVal.Add(val)
            Next


            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' An equation counts as one to solve only when the subject allows it and more than one
    ''' variable remains after the filtering done in varsInEquation.
    ''' </summary>
    Public ReadOnly Property isSolveEquation() As Boolean
        Get
            Return subj.isSolveEquation And varsInEquation.Count > 1
        End Get
    End Property

    Public ReadOnly Property needsNthTerm() As Boolean
        Get
            Return subj.needsNthTerm
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Tries a template match first. Without one, it rebuilds the word problem, asks gpCM for a
    ''' topic, and, when exactly one topic comes back with problem text, switches this object to
    ''' that problem and calls solve.
    ''' </summary>
    Public Function solveProblem() As String
        Dim retVal As New StepHolder(Nothing)
        Dim theBreakdown As ArrayList
        Dim wInfo As WordInfo
        Dim checkProb, newStr, r As String
        Dim newSearchProb, newSearchReg As String
        Dim subjStr As String
        Dim searchRes As New SearchResults
        Dim pBr As New ProblemBreakdown(saveProb, False)
        theBreakdown = pBr.simpleBreakdown()
        ' gpCM must receive the problem text and product info before checkTopics is called below.
        gpCM.probIn = saveProb
        gpCM.productInfo = prodInfo

        Dim probMatch As StepHolder = checkTemplatesNew(saveProb, False)
        If probMatch.last = "" Then
            ' Parts marked as math are added in solver format, and the rest as plain words, so
            ' that checkTopics gets one string.
            For Each wInfo In theBreakdown
                If wInfo.isProblem Then
                    checkProb = checkProb + wInfo.solverFormat
                Else
                    checkProb = checkProb + wInfo.text
                End If
            Next
            checkProb = makeWordChanges(checkProb)
            Dim srList As ArrayList = gpCM.checkTopics(checkProb, False, True, "")

            ' Zero results, or more than one, leave the problem unchanged.
            If srList.Count = 1 Then
                searchRes = srList(0)
                If searchRes.problems <> "" Then
                    ' probIn, the subject and all three variable fields are replaced together, so
                    ' that solve() works on the matched problem. _noFormatting is set before the
                    ' call.
                    probIn = searchRes.problems
                    _subj = New Subject(searchRes.subjId, False, prodInfo)
                    _subj.productInfo = prodInfo
                    _varToSolveFor = searchRes.var
                    _varToSolveForSub = searchRes.var
                    _derivVar = searchRes.var
                    _noFormatting = True
                    solve()
                Else
                End If
            End If
        Else
            ' A template match is turned straight into results, without going through the topic
            ' search.
            answers = New StepResults(False, probInfo.pName, probMatch, 2, 0, False, True)
        End If
        If results.answer = "" Then
        End If

        Return r
    End Function
    ''' <summary>
    ''' Rewrites common word forms into a notation the topic search can parse.
    ''' </summary>
    Public Function makeWordChanges(ByVal prob As String) As String
        Dim math As New Regex("")
        Dim retVal As String = prob
        ' Removes a plus sign between a space and an opening parenthesis, so " +(" becomes " (".
        retVal = retVal.Replace(" +(", " (")
        ' "y-intercept -3" and "y intercept 4" become the points " (0,-3) " and " (0,4) ".
        retVal = Regex.Replace(retVal, "y[\- ]*intercept *([\+\-0-9]+)", " (0,$1) ")
        retVal = Regex.Replace(retVal, "y[\- ]*intercept *([\+\-0-9]+)", " (0,$1) ")

        ' "[of]*" matches any run of the letters o and f, so "slope of 2/3" and "slope 5" become
        ' "m=2/3" and "m=5".
        retVal = Regex.Replace(retVal, "slope *[of]* *([\+\-0-9\/]+)", "m=$1")
        ' Collapses a slope marker written twice with a plus sign between, such as "m=+m=", into a
        ' single "m=".
        retVal = retVal.Replace("m=+m=", "m=")
        ' A hyphen with two letters on each side becomes a space, so "one-half" turns into "one
        ' half".
        retVal = Regex.Replace(retVal, "([A-Za-z]{2}?)\-([A-Za-z]{2}?)", "$1 $2")
        Return retVal
    End Function

    Public Function checkTemplates(ByVal prob As String, ByVal breakdown As ArrayList, Optional ByVal findTemplateOnly As Boolean = False) As StepHolder

        Dim r As String
        Dim sMenu As ChapterMenu
        Dim retVal As New StepHolder(Nothing)
        Return retVal
    End Function

    ''' <summary>
    ''' Returns an empty StepHolder for every input.
    ''' </summary>
    Public Function checkTemplatesNew(ByVal prob As String, Optional ByVal findTemplateOnly As Boolean = False) As StepHolder

        Dim retVal As New StepHolder(Nothing)
        Return retVal
    End Function
#Region "Problems"
    ''' <summary>
    ''' Each routine in this region creates the matching operator from probIn (and probInfo where
    ''' the constructor takes it), and returns the steps of one method call merged into a new
    ''' holder.
    ''' </summary>
    Public Function moleculeWeight() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim mwOper As New MoleculeWeight(probIn, probInfo)
        retVal.merge(mwOper.numberOfMolecules)
        Return retVal
    End Function
    Public Function claimMean() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.claimMean)
        Return retVal
    End Function
    Public Function zProp() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.zProp)
        Return retVal
    End Function
    Public Function criticalt() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.criticalT)
        Return retVal

    End Function
    Public Function tValueConf() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        retVal.merge(normOper.tValueConf(1))
        Return retVal
    End Function
    Public Function tValue() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim tOper As New NormalDist(probIn, probInfo)
        retVal.merge(tOper.tValue)
        Return retVal

    End Function
    Public Function checkComplexTemplateOnce() As String
        Dim retVal As String
        Return retVal
    End Function
    Public Function findConstantSlope() As StepHolder
        Return New EquationSystemOper(probIn, probInfo).findConstantSlope()
    End Function
    Public Function convertToRadical() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        ' Every flag passed to ExprOper is False.
        Dim eOper As New ExprOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False)
        retVal.merge(eOper.convertToRadical)
        Return retVal
    End Function
    Public Function convertToExponential() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim reOper As New RootExprOper(probIn, probInfo, False, False, False)
        retVal.merge(reOper.convertToExp)
        Return retVal
    End Function
    Public Function empiricalFormula() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim eqOper As New EquationSystemOper(probIn, probInfo)
        retVal.merge(eqOper.empiricalFormula)
        Return retVal
    End Function
    Private Function typeOfIon() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim iOper As New IonOper(probIn)
        retVal.merge(iOper.typeOfIon)
        Return retVal

    End Function
    Private Function oxidationNumber() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim molOper As New MoleculeOper(probIn, probInfo)
        retVal.merge(molOper.oxidationNumber)
        Return retVal
    End Function
    Private Function densitySTP() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim sOper As New MoleculeOper(probIn, probInfo)
        retVal.merge(sOper.densitySTP)
        Return retVal

    End Function

    Private Function findTheMass() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim sOper As New StoichiometryOper(probIn, probInfo)
        retVal.merge(sOper.findMass)
        Return retVal
    End Function
    Private Function findVolume() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim sOper As New StoichiometryOper(probIn, probInfo)
        retVal.merge(sOper.findVolume)
        Return retVal
    End Function
    Private Function paraSlope() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        ' "y" is given to EquationOper as the variable argument, for both paraSlope and perpSlope.
        Dim eOper As New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False)
        retVal.merge(eOper.paraSlope)
        Return retVal
    End Function
    Private Function perpSlope() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim eOper As New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False)
        retVal.merge(eOper.perpSlope)
        Return retVal
    End Function
    Private Function findZscore() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim normOper As New NormalDist(probIn, probInfo)
        ' probIn must be numeric text here. CSng raises an InvalidCastException when it cannot
        ' convert the string.
        retVal.merge(normOper.findZscore(CSng(probIn)))
        Return retVal
    End Function
    Private Function linearCoefficient() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim tOper As New Tables(probIn, probInfo)
        retVal.merge(tOper.linearCorrelation)
        Return retVal
    End Function
    Private Function linearCoefficient_a() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim tOper As New Tables(probIn, probInfo)
        ' The confidence level is converted with CSng before it is passed, so it must be numeric
        ' too.
        retVal.merge(tOper.linearCorrelation_a(CSng(getConfidenceLevel)))

        Return retVal
    End Function
    Private Function daltonsLaw() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim dOper As New DaltonsLaw(probIn)
        retVal.merge(dOper.findPartialPressures)

        Return retVal
    End Function
    Private Function massOfSolute() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim solOper As New Solutions(probIn, probInfo)
        retVal.merge(solOper.massOfSolute)

        Return retVal
    End Function
    Private Function molesOfSolute() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim solOper As New Solutions(probIn, probInfo)
        retVal.merge(solOper.molesOfSolute)
        Return retVal
    End Function
    Private Function pH() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim ablOper As New AcidBases(probIn, probInfo)
        retVal.merge(ablOper.ph)
        Return retVal
    End Function
    Private Function concentration() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim solOper As New Solutions(probIn, probInfo)
        retVal.merge(solOper.concentration)

        Return retVal
    End Function
    Private Function systemsMax() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim sOper As New SystemMaxOper(probIn)
        retVal.merge(sOper.simplexMethod)
        Return retVal
    End Function
    Private Function systemsMin() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim sOper As New SystemMaxOper(probIn)
        retVal.merge(sOper.minimize)
        Return retVal
    End Function
#End Region
    ''' <summary>
    ''' Proof routines use the parsed drawing (_drawDat) rather than probIn. prove passes
    ''' isPracticeTestProblem through to ProofTop.
    ''' </summary>
    Private Function prove() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim svOper As New ProofTop(_drawDat, probInfo)

        retVal.merge(svOper.prove(False, isPracticeTestProblem))
        Return retVal
    End Function
    Private Function findMeasureAngle() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim svOper As New ProofTop(_drawDat, probInfo)
        ' The angle to measure comes from angMeasure, and findMeasureSegment reads segMeasure in
        ' the same way.
        retVal.merge(svOper.findAngleMeasure(angMeasure))
        Return retVal
    End Function
    Private Function findMeasureSegment() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim svOper As New ProofTop(_drawDat, probInfo)
        retVal.merge(svOper.findSegmentMeasure(segMeasure))
        Return retVal
    End Function
    Private Function derivativeChain() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim eOper As New EquationSystemOper(probIn, probInfo)
        retVal.merge(eOper.chainDerivative)
        Return retVal
    End Function
    Private Function matrixNullspace() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim mOper As New MatrixOper(probIn, probInfo)
        retVal.merge(mOper.nullspace)
        Return retVal
    End Function

    Private Function vectorNorm() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Dim mOper As New MatrixOper(probIn, probInfo)
        retVal.merge(mOper.vectorNorm)
        Return retVal
    End Function
    ''' <summary>
    ''' Returns an empty StepHolder.
    ''' </summary>
    Private Function matrixDimension() As StepHolder
        Dim retVal As New StepHolder(Nothing)
        Return retVal
    End Function
End Class
