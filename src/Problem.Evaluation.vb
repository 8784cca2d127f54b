' Turns the problem text in probIn, together with the shared probInfo settings, into a StepHolder
' of worked solution steps, with one private function per kind of problem. Most functions build
' one operation object over probIn, call a single solver method and merge the returned steps into
' a fresh StepHolder. The longer ones first split probIn into its entries, separating the
' expression to work on from equations that give variable values. They then solve, substitute and
' simplify, each stage reading the previous stage's result through the last property. The system
' solvers also set graph fields on the returned steps so the input can be plotted.
Partial Public Class Problem

	Private Function zscoreNonStd() As StepHolder
		' Each handler starts from an empty StepHolder and merges solver output into it, so the
		' caller gets one combined step list.
		Dim stepOut As New StepHolder(Nothing)

		Dim dist As New NormalDist(probIn, probInfo)
		stepOut.merge(dist.zscoreNonstd())

		Return stepOut
	End Function

	Private Function zScore() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim dist As New NormalDist(probIn, probInfo)
		stepOut.merge(dist.zScore("", "", ""))

		Return stepOut
	End Function

	Private Function pValue() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim dist As New NormalDist(probIn, probInfo)
		stepOut.merge(dist.pvalue())

		Return stepOut
	End Function

	''' <summary>
	''' Checks whether an ordered pair satisfies a system: the entry of probIn that is not an
	''' equation is read as the point, and every equation has the point's coordinates substituted.
	''' </summary>
	Private Function pointTwoEq() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim mySys As New EquationSystemStr(probIn)
		Dim equationSolved As String = ""
		Dim pointInput As PointStr

		' The point is read in a separate first pass so its coordinates are ready before any
		' equation is substituted; if several non-equation entries appear, the last one is used.
		For Each myEq As EquationStr In mySys.getAllEq()
			If myEq.initStr.isEquation = False Then
				pointInput = New PointStr(myEq.str)
			End If
		Next
		For Each myEq As EquationStr In mySys.getAllEq()
			If myEq.initStr.isEquation Then
				Dim eqStr As String = myEq.str
				' Substitution runs in two passes, x first and then y, on a fresh EquationStr
				' built from the x-substituted text.
				eqStr = myEq.evaluate("x", pointInput.x.str, False)
				eqStr = New EquationStr(eqStr).evaluate("y", pointInput.y.str, False)
				' Each substituted equation is appended with a trailing comma, which is trimmed
				' after the loop to give a comma-separated system for EquationSystemOper.
				equationSolved &= eqStr & ","
			End If

		Next
		equationSolved = equationSolved.TrimEnd(","c)
		Dim sysEq As New EquationSystemOper(equationSolved, probInfo)
		' The verdict rests only on the alwaysTrue flag of the merged steps; any other outcome is
		' reported as not a solution.
		stepOut.merge(sysEq.solveEach("y"))

		If stepOut.alwaysTrue Then
			stepOut.add(pointInput.str & " is a solution", "The ordered pair is a solution to the system of equations.", 1, "", "", False, False, False)
		Else
			stepOut.add(pointInput.str & " is not solution", "The ordered pair is not a solution to the system of equations.", 1, "", "", False, False, False)
		End If
		Return stepOut
	End Function

	Private Function approxBinomialNormal() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim dist As New NormalDist(probIn, probInfo)
		stepOut.merge(dist.approxBinomial())

		Return stepOut
	End Function

	''' <summary>
	''' Factors repeatedly: after the first factor call, each pass rebuilds PolyOper from the latest
	''' step in stepOut.last and factors that again.
	''' </summary>
	Private Function factorAny() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim polyInfo As PolyOper
		Dim timesFactored As Integer
		' On a newly created StepHolder this decides whether any step exists yet; with none,
		' probIn itself is factored.
		If stepOut.last <> "" Then
			polyInfo = New PolyOper(stepOut.last, probInfo)
		Else
			polyInfo = New PolyOper(probIn, probInfo)
		End If

		stepOut.merge(polyInfo.factor())
		Do
			If stepOut.last <> "" Then
				polyInfo = New PolyOper(stepOut.last, probInfo)
			End If
			timesFactored += 1
		Loop Until Not stepOut.merge(polyInfo.factor()) Or timesFactored = 3
		Return stepOut
	End Function

	Private Function diffOfRoots() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		' If factorPreStep produced a step, that rewritten text is factored and original is False;
		' otherwise probIn is used and original is True, and the flag is passed on to
		' factorDiffOfRoots.
		stepOut.merge(factorPreStep())
		Dim factorThis As String
		Dim original As Boolean
		If stepOut.last <> "" Then
			factorThis = stepOut.last
			original = False
		Else
			factorThis = probIn
			original = True
		End If
		Dim tempPoly As New PolyStr(factorThis)
		' A complex polynomial is accepted only as a single term whose numerator has exactly one
		' factor and no fraction, such as a form like 3(...): the bracket's inside is factored,
		' while the front term plus opening bracket go to startPoly and the closing bracket to
		' endPoly. Any other complex shape is reported as not factorable.
		If tempPoly.isComplex Then
			If tempPoly.numberOfTerms = 1 Then
				Dim myComplex As New ComplexExprStr(factorThis)
				If myComplex.numerator.factorCount = 1 And myComplex.isFraction = False Then
					factorThis = New ComplexExprStr(factorThis).numerator.getFactor(0).insideParen.str
					stepOut.startPoly = myComplex.numerator.frontTerm.str & myComplex.numerator.getFactor(0).getOpenParenType
					stepOut.endPoly = myComplex.numerator.getFactor(0).getCloseParenType
				Else
					stepOut.merge(cannotFactor(""))
					Return stepOut
				End If
			Else
				stepOut.merge(cannotFactor(""))
				Return stepOut
			End If
		Else
			factorThis = factorThis
		End If

		' All twelve SimplePolyOper flags are False. If the difference-of-roots attempt leaves no
		' last step, a cannot-factor message naming that method is merged instead.
		Dim tempStep As StepHolder = New SimplePolyOper(factorThis, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorDiffOfRoots(original)
		If tempStep.last <> "" Then
			mergeInside(stepOut, tempStep)
		Else
			stepOut.merge(cannotFactor("difference of roots"))
		End If
		Return stepOut
	End Function

	''' <summary>
	''' Picks the unknown by scanning the angles and then the lengths. Because the length scan runs
	''' second, a matching length overrides a matching angle, and within each scan the last matching
	''' key wins.
	''' </summary>
	Private Function rightTriangle() As StepHolder
		Dim triStr As New TriangleStr(probIn)
		Dim variable As String
		For Each key As String In triStr.angles.Keys
			' For subject id 2206 the unknown is an angle with an empty value; for other ids it is
			' the angle whose entry in triStr.ids equals the subject id.
			If subj.id = "2206" Then
				If triStr.angle(key).value = "" Then
					variable = key
				End If
			Else
				If triStr.ids(key) = subj.id Then
					variable = key
				End If
			End If
		Next
		For Each key As String In triStr.lengths.Keys
			' The same rule for lengths: subject id 2207 selects an empty length, and other ids
			' match through triStr.ids.
			If subj.id = "2207" Then
				If triStr.lengths(key) = "" Then
					variable = key
				End If
			Else
				If triStr.ids(key) = subj.id Then
					variable = key
				End If
			End If
		Next
		Return New TriangleOper(probIn, probInfo).solve(variable)
	End Function

	Public Function findAngleGivenAngle() As StepHolder

	End Function

	Private Function identifyConic() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		stepOut.merge(New ConicOper(probIn, probInfo).setupConic(False))
		Return stepOut
	End Function

	Private Function findDegree() As StepHolder
		' The fifth and ninth of the thirteen PolyOper flags are True, the same setup evaluate
		' uses for its simplify steps; the last step is then set to detail level 1.
		Dim polyInfo As New PolyOper(probIn, probInfo, False, False, False, False, True, False, False, False, True, False, False, False, False)
		Dim polyPart As New PolyStr(probIn)
		Dim stepOut As New StepHolder(Nothing)

		stepOut = polyInfo.findDegree(Nothing)
		stepOut.changeDetailLevelLastStep(1, False)
		Return stepOut
	End Function

	Private Function funcFindDegree() As StepHolder
		' Same as findDegree but runs on the right side of the function definition, so for
		' f(x)=x^3+1 only x^3+1 is examined.
		Dim polyInfo As New PolyOper(New FunctionStr(probIn).rightSide.str, probInfo, False, False, False, False, True, False, False, False, True, False, False, False, False)
		Dim polyPart As New PolyStr(probIn)
		Dim stepOut As New StepHolder(Nothing)

		stepOut = polyInfo.findDegree(Nothing)
		stepOut.changeDetailLevelLastStep(1, False)
		Return stepOut
	End Function

	Private Function evaluateTrigmulti() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim preStep As String
		Dim polyPart As New PolyOper("", probInfo)
		Dim allEq As New EquationSystemStr(probIn)
		Dim part2 As String
		Dim replaceExact As New Hashtable
		Dim var As String
		Dim replaceValueTable As New Hashtable
		Dim hasEq As Boolean

		' Entries with an empty equalType become preStep; the first equation starts part2, and
		' later ones are appended in <N>...<n> wrappers. Only part2 is handed to otherTrig.
		For Each strEq As EquationStr In allEq.getAllEq
			If strEq.equalType = "" Then
				preStep = strEq.str
			Else
				If part2 <> "" Then
					part2 &= "<N>" & strEq.str & "<n>"
					hasEq = True
				Else
					part2 = strEq.str
					var = strEq.getVar(0)
				End If
			End If
		Next
		stepOut.merge(New EquationSystemOper(part2, probInfo).otherTrig(False))

		Return stepOut
	End Function

	Private Function evaluateTrigSing() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim preStep As String
		Dim polyPart As New PolyOper("", probInfo)
		Dim allEq As New EquationSystemStr(probIn)
		Dim part2 As String
		Dim replaceExact As New Hashtable
		Dim var As String
		Dim replaceValueTable As New Hashtable
		Dim hasEq As Boolean
		For Each strEq As EquationStr In allEq.getAllEq
			If strEq.equalType = "" Then
				preStep = strEq.str
			Else
				If part2 <> "" Then
					part2 &= "<N>" & strEq.str & "<n>"
					hasEq = True
				Else
					part2 = strEq.str
					var = strEq.getVar(0)
				End If
			End If
		Next


		' part2 is read as one trig equation; for sine, cosine or tangent alike, its left side
		' with any front plus removed is stored as a key mapped to its right side, and newQuad
		' asks otherTrigs for sin and cos.
		Dim frontEq As TrigTermStr = New TrigTermStr(part2)
		Dim newQuad As String = ""
		Dim tempHash As New Hashtable
		Dim frontEq2 As New EquationStr(part2)
		If frontEq.isCos Then
			newQuad = "sin,cos"
			tempHash.Add(frontEq2.leftSide.initStr.replaceFrontPlus, frontEq2.rightSide.str)
		ElseIf frontEq.isSin Then
			newQuad = "sin,cos"
			tempHash.Add(frontEq2.leftSide.initStr.replaceFrontPlus, frontEq2.rightSide.str)
		ElseIf frontEq.isTan Then
			newQuad = "sin,cos"
			tempHash.Add(frontEq2.leftSide.initStr.replaceFrontPlus, frontEq2.rightSide.str)
		End If

		' otherTrigs also receives the shared quadrant field; its last step is parsed as a system
		' whose equations supply further trig values.
		stepOut.merge(New EquationOper(part2, probInfo, "x", False, False, False, False, False, False).otherTrigs(quadrant, newQuad))


		Dim allVars As New EquationSystemStr(stepOut.last)

		For Each strEq As EquationStr In allVars.getAllEq
			Dim tempTrig As TrigTermStr = New TrigTermStr(strEq.rightSide.str)
			' Each returned equation adds another key to tempHash; Hashtable.Add throws if a left
			' side repeats a key already stored, including the one taken from part2.
			tempHash.Add(strEq.leftSide.initStr.replaceFrontPlus, strEq.rightSide.str)
		Next
		' The expression is simplified before substitution; if simplify produces no step, the raw
		' preStep is used.
		Dim stepReplaceExact As StepHolder = New PolyOper(preStep, probInfo).simplify
		Dim lastStep As String = preStep
		If stepReplaceExact.last <> "" Then
			lastStep = stepReplaceExact.last
		End If
		For Each var In tempHash.Keys
			Dim tempTrig As New TrigTermStr(var)
			' Each key is substituted in three spellings: as stored, with its argument written as
			' (+inside), and with no brackets. For a key of type sin with inside x, the forms
			' tried are the key itself, sin(+x) and sinx, so the value lands whichever way the
			' simplified text writes it.
			lastStep = New ExprStr(lastStep).evaluate(var, tempHash(var), False)
			lastStep = New ExprStr(lastStep).evaluate(tempTrig.type & "(" & "+" & tempTrig.inside.str & ")", tempHash(var), False)
			lastStep = New ExprStr(lastStep).evaluate(tempTrig.type & tempTrig.inside.str, tempHash(var), False)
		Next
		lastStep = lastStep.Replace("@", "").Replace("&", "")
		stepOut.add(lastStep, "Find the result by replacing the exact values.", 2, "", "", False, False, False)
		' A leading backslash is recorded in startPoly; for the final simplify it becomes + so
		' PolyOper sees an ordinary sign, and removeFrontOper then drops that front operator
		' again.
		If lastStep.StartsWith("\") Then
			stepOut.startPoly = "\"
		End If

		Dim finalStep As StepHolder = New PolyOper(lastStep.Replace("\", "+"), probInfo).simplify
		If lastStep.StartsWith("\") Then
			finalStep.removeFrontOper()
		End If
		stepOut.merge(finalStep)

		Return stepOut
	End Function

	Private Function evaluate() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim simpStep, firstStep As StepHolder
		Dim preStep As String
		Dim polyPart As New PolyOper("", probInfo)
		Dim allEq As New EquationSystemStr(probIn)
		Dim part2 As String
		Dim replaceExact As New Hashtable
		Dim var As String
		Dim replaceValueTable As New Hashtable
		Dim hasEq As Boolean
		Dim replaceEquals As String = ""
		' A bare entry of length one (after removing a front plus) is kept in replaceEquals and
		' later overrides var; a longer bare entry is the expression preStep. The first equation
		' starts part2 with var taken from its first variable, and further equations are appended
		' in <N>...<n> wrappers and set hasEq.
		For Each strEq As EquationStr In allEq.getAllEq
			If strEq.equalType = "" Then
				If strEq.initStr.replaceFrontPlus.Length = 1 Then
					replaceEquals = strEq.initStr.replaceFrontPlus
				Else
					preStep = strEq.str
				End If
			Else
				If part2 <> "" Then
					part2 &= "<N>" & strEq.str & "<n>"
					hasEq = True
				Else
					part2 = strEq.str
					var = strEq.getVar(0)
				End If
			End If
		Next

		If replaceEquals <> "" Then
			var = replaceEquals
		End If

		' There are three routes: several equations are solved together by substitution, a single
		' equation is solved for var, and with no equation the expression is only simplified and
		' returned.
		If hasEq Then
			firstStep = New EquationSystemOper(part2, probInfo).solveSubstitution
			firstStep.increaseDetailOneLevel(1, "The solution to the system of equations.")
			firstStep.changeDetailLevelLastStep(2, "The solution to the system of equations.")
		ElseIf part2 <> "" Then
			firstStep = New EquationOper(part2, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
			' For a single equation, the detail levels are shifted only when a bare one-letter
			' entry named the target variable.
			If replaceEquals <> "" Then
				firstStep.increaseDetailOneLevel(1, "Solve the equation before evaluating.")
				firstStep.changeDetailLevelLastStep(2, "Solve the equation before evaluating.")
			End If
		Else
			simpStep = New PolyOper(preStep, probInfo, False, False, False, False, True, False, False, False, True, False, False, False, False).simplify()
			stepOut.merge(simpStep)
			Return stepOut
		End If
		'solve every equation that the variables are equal to
		If firstStep.last <> "" And firstStep.last <> part2 And New EquationStr(part2).hasVariableNoConst Then
			' When a target variable was named, the solved equation is itself the answer, so the
			' function returns here.
			If replaceEquals <> "" Then
				stepOut.merge(firstStep)
				Return stepOut
			Else
				If hasEq Then
					stepOut.add(part2, "First find the solution to the systems of equations.", 1, "", "", False, False, False)
				Else
					stepOut.add(part2, "First find the solution to the equation.", 1, "", "", False, False, False)
				End If

				stepOut.merge(firstStep)
				allEq = New EquationSystemStr(firstStep.last)
				' No solution or an always-true result leaves no values to substitute, so the
				' steps so far are returned.
				If (firstStep.noSolution Or firstStep.alwaysTrue) And New EquationStr(part2).hasVariableNoConst Then
					Return stepOut
				End If
			End If
			' allEq now holds the solved equations, and hasEq True makes the next stage show them
			' beside the expression.
			hasEq = True
		Else
			allEq = New EquationSystemStr(part2)
			hasEq = False
		End If

		'show the expression being evaluated
		Dim stepReplace As String = preStep
		For Each strEq As EquationStr In allEq.getAllEq
			' replaceExact maps each left side, with any front plus removed, to its value;
			' stepReplace joins the expression and these equations for display.
			replaceExact.Add(strEq.leftSide.initStr.replaceFrontPlus, strEq.rightSide.str)
			If stepReplace = "" Then
				stepReplace = strEq.str
			Else
				stepReplace &= "<N>" & strEq.str & "<n>"
			End If
		Next
		If hasEq Then
			stepOut.add(stepReplace, "Now that values have been found for each variable, the expression can be evaluated.", 1, "", "", False, False, False)
		End If
		'simplify the expression before plugging in values
		Dim stepEvaluate As StepHolder = New PolyOper(preStep, probInfo, False, False, False, False, True, False, False, False, True, False, False, False, False).simplify
		stepOut.merge(stepEvaluate)


		Dim stepReplaceExact As New StepHolder(Nothing)

		If stepEvaluate.last <> "" Then
			preStep = stepEvaluate.last
		End If
		'replace every variable with its value
		For Each key As String In replaceExact.Keys
			' Each pass starts from the latest substituted text, so values accumulate: with x=2
			' and y=3 in x+y, the second key is applied to text that already holds the first
			' value.
			If stepReplaceExact.last <> "" Then
				preStep = stepReplaceExact.last
			Else
				preStep = preStep
			End If
			Dim tempPoly As PolyStr = New PolyStr(preStep)
			' Keys whose variable no longer appears after simplifying are skipped, but the last
			' step's detail level is still reset on every pass.
			If tempPoly.hasVariable(key) Then
				stepReplaceExact.merge(polyPart.evaluate(New MathString(preStep), key, replaceExact(key)))
			End If
			stepReplaceExact.changeDetailLevelLastStep(1, False)
		Next
		stepOut.merge(stepReplaceExact)
		' If anything was replaced, the final simplify runs on stepOut's last line, which after
		' the merge is the fully substituted text.
		If stepReplaceExact.last <> "" Then
			preStep = stepOut.last
		End If
		'simplify after replacement

		stepOut.merge(New PolyOper(preStep, probInfo).simplify())
		' Only results that reach this point are marked noGraphOverride; the three early returns
		' above leave it unset.
		stepOut.noGraphOverride = True
		Return stepOut
	End Function

	Private Function simplifyIt() As StepHolder
		' Differs from multiplyIt only in its flags: here the fourth and ninth of thirteen are
		' True, while multiplyIt also sets the third and thirteenth.
		Dim polyInfo As New PolyOper(probIn, probInfo, False, False, False, True, False, False, False, False, True, False, False, False, False)
		Dim stepOut As StepHolder = polyInfo.simplify()
		stepOut.changeDetailLevelLastStep(1, False)
		Return stepOut
	End Function

	Private Function multiplyIt() As StepHolder
		Dim polyInfo As New PolyOper(probIn, probInfo, False, False, True, True, False, False, False, False, True, False, False, False, True)
		Dim stepOut As StepHolder = polyInfo.simplify()
		stepOut.changeDetailLevelLastStep(1, False)
		Return stepOut
	End Function

	Private Function findEqGivenRoots() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		stepOut.merge(New EquationSystemOper(probIn, probInfo).findEqGivenRoots())
		Return stepOut
	End Function

	Private Function findDomain() As StepHolder
		Dim poly As New ComplexPolyOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False)
		Dim stepOut As StepHolder = poly.findDomain()
		stepOut.changeDetailLevelLastStep(1, False)
		Return stepOut
	End Function

	Private Function trigToRect() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Return stepOut
	End Function

	Private Function matrixOper() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New MatrixPolyOper(probIn).simplify())

		Return stepOut
	End Function

	Private Function matrixTranspose() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New MatrixOper(probIn, probInfo).transpose())

		Return stepOut
	End Function

	Private Function eigenValues() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New MatrixOper(probIn, probInfo).eigenValues())

		Return stepOut
	End Function

	Private Function eigenVectors() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New MatrixOper(probIn, probInfo).eigenVectors())

		Return stepOut
	End Function

	Private Function charEquation() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New MatrixOper(probIn, probInfo).charEquation())

		Return stepOut
	End Function

	Private Function matrixDefinition() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim mySys As New EquationSystemStr(probIn)
		Dim polyPart As String
		Dim replaceExact As New Hashtable
		' The bare entry is the matrix expression; each equation maps the first variable of its
		' left side to its right side, and a repeated name keeps the last definition because the
		' indexer overwrites.
		For Each strEq As EquationStr In mySys.getAllEq
			If strEq.equalType = "" Then
				polyPart = strEq.str
			Else
				replaceExact(strEq.leftSide.getVar(0)) = strEq.rightSide.initStr.replaceFrontPlus()
			End If
		Next
		Dim replaceExactExpr As String = polyPart
		For Each key As String In replaceExact.Keys
			' Before a definition is inserted, ENDMATRIX and MATRIX in it become Q and W, so a
			' later key's Replace cannot match letters inside those words. ENDMATRIX is swapped
			' first because it contains MATRIX, and the line after the loop restores both.
			replaceExactExpr = replaceExactExpr.Replace(key, replaceExact(key).replace("ENDMATRIX", "Q").replace("MATRIX", "W"))
		Next
		replaceExactExpr = replaceExactExpr.Replace("Q", "ENDMATRIX").Replace("W", "MATRIX")
		stepOut.add(replaceExactExpr, "Substitute in each matrix definition.", 1, "", "", False, False, False)
		stepOut.merge(New MatrixPolyOper(replaceExactExpr).simplify)
		Return stepOut
	End Function

	Private Function projectVector() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		stepOut.merge(New LinearTransformation(probIn).project())
		Return stepOut
	End Function

	Private Function preImageVector() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		stepOut.merge(New LinearTransformation(probIn).preImage())
		Return stepOut
	End Function

	Private Function functionOperations() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim funcInfo As New MultipleFunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.solve())

		Return stepOut
	End Function

	Private Function solveFunc() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.solve(False))
		Return stepOut
	End Function

	Private Function funcSlope() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.slope())
		Return stepOut
	End Function

	Private Function oddEvenNeither() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.oddEvenNeither())
		Return stepOut
	End Function

	Private Function maxMinFunc() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.minMaxOfQuadratic())
		Return stepOut
	End Function

	Private Function inverseFunction() As StepHolder 'inverse 
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.inverse())
		Return stepOut
	End Function

	Private Function functionDomain() As StepHolder 'domain
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.domain())
		Return stepOut
	End Function

	Private Function functionRange() As StepHolder 'range
		Dim stepOut As New StepHolder(Nothing)
		Dim funcInfo As New FunctionOper(probIn, probInfo)
		stepOut.merge(funcInfo.range())
		Return stepOut
	End Function

	Private Function findAsymptotes() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New FunctionOper(probIn, probInfo).findAsymptotes())
		Return stepOut
	End Function

	Private Function findEqAsymptotes() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False).asymptotes())

		Return stepOut
	End Function

	Private Function findEqZero() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		stepOut.merge(New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False).zeros)

		Return stepOut
	End Function

	Private Function funcDerivative() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		' The variable to differentiate by comes from getVarToUse rather than from probIn
		' directly.
		Dim var As String = getVarToUse()
		stepOut.merge(New FunctionOper(probIn, probInfo).derivative(var, 1))
		Return stepOut
	End Function

	Private Function percentRateOfChange() As StepHolder
		Dim stepOut As New StepHolder(Nothing)

		Dim funcSection, var As String
		Dim varReplace As New Hashtable
		Dim allSystem As New EquationSystemStr(probIn)
		' An entry whose left side contains <O> is the function definition, and its first
		' non-constant variable becomes var. Other entries with a variable on the left are solved
		' for var, so any that come before the function entry are solved with var still unset.
		For Each strEq As EquationStr In allSystem.getAllEq
			If InStr(strEq.leftSide.str, "<O>") > 0 Then
				funcSection = strEq.str
				If strEq.varListNoConstants.Count > 0 Then
					var = strEq.varListNoConstants(0)
				Else
					var = ""
				End If
			ElseIf strEq.leftSide.hasVariable Then
				Dim step1 As StepHolder = New EquationOper(strEq.str, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
				Dim strAns As EquationStr
				If step1.last <> "" Then
					strAns = New EquationStr(step1.last)
				Else
					strAns = New EquationStr(strEq.str)
				End If
				' A solved result is stored only if it has exactly one variable on the left; the
				' first value found for a variable is kept.
				If strAns.leftSide.varList.Count = 1 Then
					Dim leftVar As String = strAns.leftSide.initStr.replaceFrontPlus
					If Not varReplace.ContainsKey(leftVar) Then
						varReplace.Add(leftVar, strAns.rightSide.str)
					End If
				End If
			End If
		Next
		Dim funcStr As New FunctionStr(funcSection)
		' The rate is computed at the value stored for the function's own variable: for f(t) with
		' t=2 among the entries, 2 is passed.
		stepOut.merge(New FunctionOper(funcSection, probInfo).percentageRateOfChange(varReplace(funcStr.var)))
		Return stepOut
	End Function

	Private Function averageValue() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim A As String
		Dim b As String
		Dim mySys As New EquationSystemStr(probIn)
		' Runs only for exactly two entries: an inequality whose equal2 is < gives the bounds A
		' and b, and the other entry overwrites the probIn field with the function text. Any other
		' count returns empty steps.
		If mySys.getAllEq.Count = 2 Then

			For Each strEq As EquationStr In mySys.getAllEq
				Dim tempIneq As New MultiIneqStr(strEq.str)

				If tempIneq.equal2 = "<" Then
					A = tempIneq.leftside.str
					b = tempIneq.rightSide.str
				Else
					probIn = strEq.str
				End If
			Next


			stepOut.merge(New FunctionOper(probIn, probInfo).average(New ExprStr(A), New ExprStr(b)))
		End If
		Return stepOut
	End Function

	Private Function funcXY() As StepHolder
		Return New FunctionOper(probIn, probInfo).findIntercepts
	End Function

	Private Function constantVariation() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim sysVar As New EquationSystemOper(probIn, probInfo)
		stepOut.merge(sysVar.variation())
		Return stepOut
	End Function

	Private Function systemsAddition() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim onlyXY As Boolean = True
		Dim eqSys As New EquationSystemOper(probIn, probInfo)
		stepOut.merge(eqSys.solveAddition())
		' A graph is offered only when every variable is x or y; commas in probIn become
		' underscores for graphInput, and otherwise graphing is suppressed.
		For Each var As String In New PolyStr(probIn).varList
			If var <> "x" And var <> "y" Then
				onlyXY = False
			End If
		Next
		If onlyXY Then
			stepOut.graphInput = probIn.Replace(",", "_")
			stepOut.showIntersections = True
			stepOut.graphExpl = "The graph of the system of equations #" & probIn & "#."
		Else
			stepOut.noGraphOverride = True
		End If
		Return stepOut
	End Function

	Private Function systemsSubstitution() As StepHolder
		Dim stepOut As New StepHolder(Nothing)
		Dim eqSys As New EquationSystemOper(probIn, probInfo)
		stepOut.merge(eqSys.solveSubstitution())
		Dim tempSys As New EquationSystemStr(probIn)
		' Graph fields are set only for exactly two unique variables that are x and y; two other
		' variables clear them, and any other count leaves whatever solveSubstitution set.
		If tempSys.uniqueVariables.Count = 2 Then
			If tempSys.hasVariable("x") And tempSys.hasVariable("y") Then
				stepOut.graphInput = probIn.Replace(",", "_")
				stepOut.graphExpl = "The graph of the system of equations #" & probIn & "#."
				stepOut.showIntersections = True
			Else
				stepOut.graphInput = ""
				stepOut.graphExpl = ""
			End If
		End If
		Return stepOut
	End Function
End Class
