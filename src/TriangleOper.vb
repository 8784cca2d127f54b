Imports LybraVb.congruenceStr

''' <summary>
''' Solves the one triangle held in cTriTxt and returns the worked steps as a StepHolder. Angles are
''' in degrees and stored as strings, and an empty string marks an unknown angle or side. Side a is
''' CB, b is AC and c is AB, each opposite the angle with the same letter.
''' </summary>
Public Class TriangleOper

    Dim cTriTxt As TriangleStr 'cTriTxt stands for current triangle text.  This is an object that hold all the angles and sides of the current triangle being solved.
    Dim probInfo As ProblemInfo 'hold the information about the problem being solved (prec, wantExact, etc)

#Region "constructors"

Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
    cTriTxt = New TriangleStr(ins)
    probInfo = pInfo
End Sub

''' <summary>
''' cTriTxt stays Nothing here. On such an instance, only the inverse and trig functions that take
''' their sides and angles as arguments can be used.
''' </summary>
Public Sub New(ByVal pInfo As ProblemInfo)
    probInfo = pInfo
End Sub
#End Region

#Region "inverse trig functions"

'Use inverse trig functions to find the angle of a triangle when two sides are given. (shows all work)
Public Function invTan(ByVal ang As String, ByVal opp As TriangleSide, ByVal adj As TriangleSide) As StepHolder
    Dim temp As String
    Dim returnSteps As New StepHolder(Nothing)

    temp = "The angle #" & ang & "# can be found using the inverse tangent function."
    returnSteps.add(ang & "=@ata(opp/adj)&", temp)

    '------get the value inverse of angle for tan in general terms------
    temp = "Substitute in the values of the adjacent (#" & adj.length & "#) and opposite (#" & opp.length & "#) sides to angle #" & ang & "# of the triangle."
    returnSteps.add(ang & "=@ata(" & opp.length & "/" & adj.length & ")&", temp)

    '------solve for the first time that value occurs (second time if after 180 degrees)------
    returnSteps.startPoly = ang & "="
    returnSteps.endPoly = " radians"
    ' The arctangent is defined for every ratio, so unlike invSin and invCos this function has no
    ' invalid-triangle branch.
    Dim dummy1 As StepHolder = New TanOper("+@ata(" & opp.length & "/" & adj.length & ")&", probInfo).simplify
    returnSteps.merge(dummy1)
    ' endPoly is cleared before the degree conversion so that the radians suffix does not carry
    ' over into the degree steps.
    returnSteps.endPoly = ""

    '------convert angle to degrees when needed------
    returnSteps.merge(New ConversionOper(dummy1.last, probInfo).radiansToDegrees)

    Return returnSteps
End Function

Public Function invSin(ByVal ang As String, ByVal opp As TriangleSide, ByVal hyp As TriangleSide) As StepHolder
    Dim temp As String
    Dim returnSteps As New StepHolder(Nothing)

    '-------get the inverse of the sine value for general triangle angle------
    temp = "The angle #" & ang & "# can be found using the inverse sine function."
    returnSteps.add(ang & "=@asi(opp/hyp)&", temp)

    '------get the value inverse of angle for sine in general terms------
    temp = "Substitute in the values of the opposite side to angle #" & ang & "# and hypotenuse (#" & hyp.length & "#) of the triangle."
    returnSteps.add(ang & "=@asi(" & opp.length & "/" & hyp.length & ")&", temp)

    '------solve for the first time that value occurs (second time if after 180 degrees)------
    temp = "Substitute in the values of the opposite side to angle #" & ang & "# and hypotenuse (#" & hyp.length & "#) of the triangle."
    returnSteps.startPoly = ang & "="
    returnSteps.endPoly = " radians"
    Dim dummy1 As StepHolder = New TrigExprOper("+@asi(" & opp.length & "/" & hyp.length & ")&", probInfo, False, False, False, False).simplify
    returnSteps.merge(dummy1)
    returnSteps.endPoly = ""

    '------convert angle to degrees when needed------
    If returnSteps.problemComplete = False Then
        returnSteps.merge(New ConversionOper(dummy1.last, probInfo).radiansToDegrees)
    Else
        'try to work with the triagle after this.  This is due to the invsin being given impossible values.
        returnSteps.startPoly = ""
        returnSteps.add("Invalid Triangle Parameters", "Because the value of #" & ang & "# is undefined, the values provided do not create a valid triangle.", 1)
    End If
    Return returnSteps
End Function

Public Function invCos(ByVal ang As String, ByVal adj As TriangleSide, ByVal hyp As TriangleSide) As StepHolder
    Dim temp As String
    Dim returnSteps As New StepHolder(Nothing)

    '------get the inverse of the cosine value for general triangle angle------
    temp = "The angle #" & ang & "# can be found using the inverse cosine function."
    returnSteps.add(ang & "=@aco(adj/hyp)&", temp)

    '------get the value inverse of angle for cosine in general terms------
    temp = "Substitute in the values of the adjacent side to angle #" & ang & "# and hypotenuse (#" & hyp.length & "#) of the triangle."
    returnSteps.add(ang & "=@aco(" & adj.length & "/" & hyp.length & ")&", temp)

    '------solve for the first time that value occurs (second time if after 180 degrees)------
    returnSteps.startPoly = ang & "="
    returnSteps.endPoly = " radians"
    Dim dummy1 As StepHolder = New TrigExprOper("+@aco(" & adj.length & "/" & hyp.length & ")&", probInfo, False, False, False, False).simplify
    returnSteps.merge(dummy1)
    returnSteps.endPoly = ""

    '------convert angle to degrees when needed------
    If returnSteps.problemComplete = False Then
        returnSteps.merge(New ConversionOper(dummy1.last, probInfo).radiansToDegrees)
    Else
        'try to work with the triagle after this.  This is due to the invcos being given impossible values.
        returnSteps.startPoly = ""
        returnSteps.add("Invalid Triangle Parameters", "Because the value of #" & ang & "# is undefined, the values provided do not create a valid triangle.", 1)
    End If

    Return returnSteps
End Function
#End Region

#Region "trigonometric functions"
'---use know angle to find the length of the missing side----
Public Function getTan(ByVal side As String, ByVal ang As TriangleAngle, ByVal opp As TriangleSide, ByVal adj As TriangleSide) As StepHolder
    Dim temp As String, temp2 As String
    Dim returnSteps As New StepHolder(Nothing)
    ' ang.value must be a number of degrees. CDbl throws on an empty value, so the angle must be
    ' known before this is called. The trig value is worked out up front and used only in the
    ' final simplify.
    Dim angRads As String = CStr(CDbl(ang.value) * Math.PI / 180)
    Dim tempAns As String = New PolyOper("@tan(" & angRads & ")&", probInfo).simplify.last

    '"describe tangent"
    temp = "tan(" & ang.angleName & ")=opp/adj"
    temp2 = "The tangent of an angle is equal to the ratio of the opposite side to the adjacent side."
    returnSteps.add(temp, temp2)

    '------set the equation for the given angle using values known-------
    temp = "tan(" & ang.angleName & ")=" & opp.sideName & "/" & adj.sideName
    temp2 = "Substitute the name of each side into the definition of the tangent function."
    returnSteps.add(temp, temp2)

    '------set equation up based on which side is desired (oppoiste or adjacent)----
    If side = opp.sideName Then
        temp2 = "Setup the equation to solve for the opposite side, in this case #" & side & "#."
        temp = side & "=" & adj.sideName & "*tan(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & adj.length & "*tan(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for tangent."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = adj.length & "*" & tempAns
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    ElseIf side = adj.sideName Then
        temp2 = "Setup the equation to solve for the adjacent side, in this case #" & side & "#."
        temp = side & "=" & opp.sideName & "/tan(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & opp.length & "/tan(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for tangent."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = opp.length & "/(" & tempAns & ")"
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    End If

    Return returnSteps
End Function

Public Function getSin(ByVal side As String, ByVal ang As TriangleAngle, ByVal opp As TriangleSide, ByVal hyp As TriangleSide) As StepHolder
    Dim temp As String, temp2 As String
    Dim returnSteps As New StepHolder(Nothing)
    ' ang.value must be a known number of degrees, since CDbl throws on an empty value.
    Dim angRads As String = CStr(CDbl(ang.value) * Math.PI / 180)
    Dim tempAns As String = New PolyOper("@sin(" & angRads & ")&", probInfo).simplify.last

    '"describe sinE"
    temp = "sin(" & ang.angleName & ")=opp/hyp"
    temp2 = "The sine of an angle is equal to the ratio of the opposite side to the hypotenuse."
    returnSteps.add(temp, temp2)

    '------set the equation for the given angle using values known-------
    temp = "sin(" & ang.angleName & ")=" & opp.sideName & "/" & hyp.sideName
    temp2 = "Substitute the name of each side into the definition of the sine function."
    returnSteps.add(temp, temp2)

    '------set equation up based on which side is desired (oppoiste or adjacent)----
    If side = opp.sideName Then
        temp2 = "Setup the equation to solve for the opposite side, in this case #" & side & "#."
        temp = side & "=" & hyp.sideName & "*sin(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & hyp.length & "*sin(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for sine."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = hyp.length & "*" & tempAns
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    ElseIf side = hyp.sideName Then
        temp2 = "Setup the equation to solve for the hypotenuse, in this case #" & side & "#."
        temp = side & "=" & opp.sideName & "/sin(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & opp.length & "/sin(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for sine."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = opp.length & "/(" & tempAns & ")"
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    End If

    Return returnSteps
End Function

Public Function getCos(ByVal side As String, ByVal ang As TriangleAngle, ByVal adj As TriangleSide, ByVal hyp As TriangleSide) As StepHolder
    Dim temp As String, temp2 As String, tempAns As String
    Dim returnSteps As New StepHolder(Nothing)
    Dim angRads As String = CDbl(ang.value) * Math.PI / 180
    Dim strH As New piStr(angRads)
    Dim cosValWSym As String = ("@cos(" & strH.checkStandardAngle.str & ")&")
    tempAns = New PolyOper(cosValWSym, probInfo).simplify.last

    '"describe cosine"
    temp = "cos(" & ang.angleName & ")=adj/hyp"
    temp2 = "The cosine of an angle is equal to the ratio of the adjacent side to the hypotenuse."
    returnSteps.add(temp, temp2)

    '------set the equation for the given angle using values known-------
    temp = "cos(" & ang.angleName & ")=" & adj.sideName & "/" & hyp.sideName
    temp2 = "Substitute the name of each side into the definition of the cosine function."
    returnSteps.add(temp, temp2)

    '------set equation up based on which side is desired (oppoiste or adjacent)----
    If side = adj.sideName Then
        temp2 = "Setup the equation to solve for the adjacent side, in this case #" & side & "#."
        temp = side & "=" & hyp.sideName & "*cos(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & hyp.length & "*cos(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for cosine."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = hyp.length & "*" & tempAns
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    ElseIf side = hyp.sideName Then
        temp2 = "Setup the equation to solve for the hypotenuse, in this case #" & side & "#."
        temp = side & "=" & adj.sideName & "/cos(" & ang.angleName & ")"
        returnSteps.add(temp, temp2)
        temp = side & "=" & adj.length & "/cos(" & ang.value & ")"
        temp2 = "Substitute the values of each variable into the formula for cosine."
        returnSteps.add(temp, temp2)
        returnSteps.startPoly = side & "="
        temp = adj.length & "/(" & tempAns & ")"
        returnSteps.add(temp, "The value of #" & cosValWSym & "# is #" & tempAns & "#.")
        returnSteps.merge(New PolyOper(temp, probInfo).simplify)
    End If

    Return returnSteps
End Function
#End Region


#Region "trig facts"
    'finds the third angle of the triangle using the fact that the angles sum to 180 degrees.
    Public Function findLastAngle() As StepHolder
        Dim returnSteps As New StepHolder(Nothing)
        Dim eqStr As String
        Dim temp As String, desiredAng As String
        Dim tempSol As StepHolder

        '----apply the fact that angles in a triangle sum to 180 degrees----
        For Each key As String In cTriTxt.angles.Keys
            If cTriTxt.angle(key).value = "" Then
                desiredAng = cTriTxt.angleName(key)
                eqStr &= "+" & desiredAng
            Else
                eqStr &= New ExprStr(cTriTxt.angle(key).value).addplus
            End If
        Next
        If desiredAng <> "" Then
            eqStr &= "=+180"
            temp = "The sum of all the angles in a triangle is #180# degrees."
            returnSteps.add(eqStr, temp)
            tempSol = New EquationOper(eqStr, probInfo, desiredAng, False, False, False, False, False, False).solve(False, False, False, False, False, False)

            '----adjust the detail level of the solutions------
            tempSol.changeDetailLevel(3, False)
            tempSol.changeDetailLevelLastStep(1, "Solve the equation for #" & desiredAng & "#.")
            tempSol.changeDetailLevelLastStep(2, "Solve the equation for #" & desiredAng & "#.")

            'complete the steps to find the answer.
            cTriTxt.setAngle(desiredAng, New EquationStr(tempSol.last).rightSide.str.Replace(" degrees", ""))
            returnSteps.merge(tempSol)
            '----Detect an invalid triangle------
            If New EquationStr(tempSol.last).rightSide.getExpr(0).isNegative Then
                returnSteps.add("Invalid Triangle", "Since the 3rd angle is negative, this triangle is invalid.", 1)
                returnSteps.problemComplete = True
            End If
        End If
        Return returnSteps
    End Function

    Public Function phythag() As StepHolder
        Dim returnSteps As New StepHolder(Nothing)
        Dim temp As String = "AC^2^+CB^2^=AB^2^"
        Dim desiredSide As String

        '------show the formula for phythagorean theorem------
        returnSteps.add(temp, "Use the Pythagorean theorem to find the unknown side.  In any right triangle, the area of the square whose side is the hypotenuse (the side of a right triangle opposite the right angle) is equal to the sum of areas of the squares whose sides are the two legs (i.e. the two sides other than the hypotenuse).")

        '-----solve for the unknowns------
        If cTriTxt.sides("AC").length = "" Then
            desiredSide = "AC"
            temp = "AC=~;2;(AB^2^-CB^2^)~"
            returnSteps.add(temp, "Solve the equation for AC.")
            temp = "AC=~;2;(" & cTriTxt.sides("AB").length & "^2^-" & cTriTxt.sides("CB").length & "^2^)~"
            returnSteps.add(temp, "Substitute the actual values into the equation.")
            returnSteps.startPoly = "AC="
            returnSteps.merge(New PolyOper(New EquationStr(temp).rightSide.str, probInfo).simplify)
        ElseIf cTriTxt.sides("CB").length = "" Then
            temp = "CB=~;2;(AB^2^-AC^2^)~"
            desiredSide = "CB"
            returnSteps.add(temp, "Solve the equation for CB.")
            temp = "CB=~;2;((" & cTriTxt.sides("AB").length & ")^2^-(" & cTriTxt.sides("AC").length & ")^2^)~"
            returnSteps.add(temp, "Substitute the actual values into the equation.")
            returnSteps.startPoly = "CB="
            returnSteps.merge(New PolyOper(New EquationStr(temp).rightSide.str, probInfo).simplify)
        ElseIf cTriTxt.sides("AB").length = "" Then
            temp = "AB=~;2;(AC^2^+CB^2^)~"
            desiredSide = "AB"
            returnSteps.add(temp, "Solve the equation for AB.")
            temp = "AB=~;2;((" & cTriTxt.sides("AC").length & ")^2^+(" & cTriTxt.sides("CB").length & ")^2^)~"
            returnSteps.add(temp, "Substitute the actual values into the equation.")
            returnSteps.startPoly = "AB="
            returnSteps.merge(New PolyOper(New EquationStr(temp).rightSide.str, probInfo).simplify)
        End If

        'detect an invalid triangle by looking for imaginary numbers
        If New ExprStr(returnSteps.last).hasImag Then
            returnSteps.add("Invalid Triangle Parameters", "Because the value of #" & desiredSide & "# is imaginary, the values provided do not create a valid triangle.", 1)
        End If

        Return returnSteps
    End Function
#End Region

#Region "laws"
    '-----law of sines-----
    Private Function lawOfSines(ByVal ang1Name As String, ByVal ang2name As String) As StepHolder
        Dim returnSteps As New StepHolder(Nothing)
        Dim temp As String, desiredName As String, eqstr As String
        Dim ansStr1 As String, ansStr2 As String
        Dim dummySol As StepHolder, convSol As StepHolder

        temp = "sin(A)/a=sin(B)/b=sin(C)/c"
        returnSteps.add(temp, "The law of sines is based on the proportionality of sides and angles in triangles. The law states that for the angles of a non-right triangle, each angle of the triangle has the same ratio of angle measure to sine value.", 1)
        '----determine what known variable<->variable set exists. This gives the equation to solve while blurring the desired variable----
        If cTriTxt.angle(ang1Name).value = "" Then
            'if the given ang is unknown, then use this value -----------------------
            eqstr = "+@sin(" & ang1Name & ")&/" & cTriTxt.opposite(ang1Name).length & "=+@sin(" & cTriTxt.angle(ang2name).value & ")&/" & cTriTxt.opposite(ang2name).length
            desiredName = ang1Name
        ElseIf cTriTxt.opposite(ang1Name).length = "" Then
            'if the given side is unknown, then use this relationship
            eqstr = "+@sin(" & cTriTxt.angle(ang1Name).value & ")&/" & cTriTxt.opposite(ang1Name).sideName & "=+@sin(" & cTriTxt.angle(ang2name).value & ")&/" & cTriTxt.opposite(ang2name).length
            desiredName = cTriTxt.opposite(ang1Name).sideName
        ElseIf cTriTxt.angle(ang2name).value = "" Then
            'if the given angle is unknown, then use this relationship
            eqstr = "+@sin(" & ang2name & ")&/" & cTriTxt.opposite(ang2name).length & "=+@sin(" & cTriTxt.angle(ang1Name).value & ")&/" & cTriTxt.opposite(ang1Name).length
            desiredName = ang2name
        ElseIf cTriTxt.opposite(ang2name).length = "" Then
            'if the given side is unknown, then use this relationship
            eqstr = "+@sin(" & cTriTxt.angle(ang2name).value & ")&/" & cTriTxt.opposite(ang2name).sideName & "=+@sin(" & cTriTxt.angle(ang1Name).value & ")&/" & cTriTxt.opposite(ang1Name).length
            desiredName = cTriTxt.opposite(ang2name).sideName
        End If

        '---when this equation is possible to use, try using it.---------------
        convSol = New StepHolder(Nothing)
        If eqstr <> "" Then
            returnSteps.add(eqstr, "Substitute the known values into the law of sines to find #" & desiredName & "#.", 1)
            ' The unknown is renamed to "a" so the solver always works on one fixed variable, and
            ' the name is put back afterwards. Replace changes every occurrence of desiredName in
            ' eqstr, so that name must not appear anywhere else in the equation text.
            dummySol = New EquationOper(eqstr.Replace(desiredName, "a"), probInfo, "a", False, True, False, False, False, False).solve(False, False, False, False, False, False)
            dummySol.replaceVarWithValue("a", desiredName)

            '----adjust the details on solutions----------
            dummySol.changeDetailLevel(3, False)
            dummySol.changeDetailLevelLastStep(1, "Solve the equation for #" & desiredName & "#.")
            dummySol.changeDetailLevelLastStep(2, "Solve the equation for #" & desiredName & "#.")

            returnSteps.merge(dummySol)

            '------if there is no real solution, then stop============================
            If dummySol.noSolution = True Then
                returnSteps.add("Unknown triangle", "There are not enough parameters given to solve the triangle.")
                Return returnSteps
            End If

            '-------allow mixed number/decimal/ one answer---------------
            returnSteps.startPoly = desiredName & "="
            'if this has two solutions then it is the ambiguious case. just take either answer for now. solve the triangle for each case.
            If dummySol.last.IndexOf(",") > 0 Then
                ansStr1 = New EquationStr(dummySol.last).rightSide.str.Split(",")(0)
                ansStr2 = New EquationStr(dummySol.last).rightSide.str.Split(",")(1)
            Else
                ansStr1 = New EquationStr(dummySol.last).rightSide.str
            End If

            'can't apply trig functions to a variable of length. take the inverse trig function of it. ends up being multi answer
            If desiredName.Length = 1 Then

                'show intial math result in radians then raw conversion of radians to degrees
                convSol = New ConversionOper(ansStr1, probInfo).radiansToDegrees

                'tune detail level for display-----------
                convSol.changeDetailLevel(3, False)
                convSol.changeDetailLevelLastStep(1, "Convert #" & desiredName & "# to degrees.")
                convSol.changeDetailLevelLastStep(2, "Convert #" & desiredName & "# to degrees.")

                'add the steps to return
                returnSteps.merge(convSol)
                cTriTxt.setAngle(desiredName, New EquationStr(returnSteps.last).rightSide.str.Replace(" degrees", ""))


            Else
                cTriTxt.setSide(desiredName, ansStr1)
            End If

            '========================================================================================
            returnSteps.startPoly = ""
            'run this program twice for the ambiguios case...------------------
            If dummySol.last.IndexOf(",") > 0 Then
                ' The first solution is finished by a separate TriangleOper built from the string
                ' form. That instance works on its own TriangleStr, so cTriTxt still holds ansStr1
                ' for the copy on the next line.
                returnSteps.merge(New TriangleOper(cTriTxt.str, probInfo).solveNonRight)

                ' cTriTxt2 starts as a copy that holds the first solution. Only desiredName is
                ' then overwritten with the second value, and every other known value stays as
                ' given.
                Dim cTriTxt2 As New TriangleStr(cTriTxt.str)
                'indicate that the first step of the 2nd solution is for the ambiguious case
                If desiredName.Length = 1 Then
                    returnSteps.startPoly = desiredName & "="
                    returnSteps.endPoly = " (the ambiguous case for " & desiredName & ")"
                    convSol = New ConversionOper(ansStr2, probInfo).radiansToDegrees

                    '-----adjust the detail level of the solutions
                    convSol.changeDetailLevel(3, False)
                    convSol.changeDetailLevelLastStep(1, "Convert #" & desiredName & "# to degrees.")
                    convSol.changeDetailLevelLastStep(2, "Convert #" & desiredName & "# to degrees.")

                    returnSteps.merge(convSol)
                    returnSteps.startPoly = ""
                    ' The last step ends with the ambiguous-case suffix, which must be removed
                    ' before the right side can be read as an angle.
                    cTriTxt2.setAngle(desiredName, New EquationStr(returnSteps.last.Replace(returnSteps.endPoly, "")).rightSide.str.Replace(" degrees", ""))
                    returnSteps.endPoly = ""
                Else
                    cTriTxt2.setSide(desiredName, ansStr2)
                End If

                returnSteps.merge(New TriangleOper(cTriTxt2.str, probInfo).solveNonRight)
                ' Both branches have been fully solved, so problemComplete makes solveNonRight
                ' return at once instead of carrying on with the first branch's values.
                returnSteps.problemComplete = True
                Return returnSteps
            End If
        End If

        ' Once two angles are known, the third comes from the 180-degree sum and is stored, so a
        ' later pass can pair it with its side.
        If cTriTxt.knownAngleCount = 2 Then
            returnSteps.merge(findLastAngle)
            Dim theEqStr = New EquationStr(returnSteps.last)
            cTriTxt.setAngle(theEqStr.leftSide.initStr.replaceFrontPlus, theEqStr.rightSide.removeFrontOper)
        End If

        Return returnSteps
    End Function

    '-----law of cosines----
    Private Function lawOfCosines(ByVal ang As String) As StepHolder
        Dim returnSteps As New StepHolder(Nothing)
        Dim sideA As String = cTriTxt.opposite("A").length
        Dim sideB As String = cTriTxt.opposite("B").length
        Dim sideC As String = cTriTxt.opposite("C").length
        Dim temp As String, temp2 As String, temp3 As String, desSide As String
        Dim dummySol As StepHolder


        '-----use this law when you know three sides but no angles----------
        If cTriTxt.knownSideCount = 3 Then
            temp = "a^2^=b^2^+c^2^-2bccos(A) where a=CB,b=AC,c=AB"
            temp2 = "A=cos^-1^((b^2^+c^2^-a^2^)/2bc)"
            temp3 = "A=@aco(((" & sideB & ")^2^+(" & sideC & ")^2^-(" & sideA & ")^2^)/(2(" & sideB & ")(" & sideC & ")))&"
            desSide = "A"
        Else
            ' Each case needs the two sides that meet at the given angle. If either side is
            ' missing, temp stays unset and the function returns no steps.
            If ang = "A" And sideB <> "" And sideC <> "" Then
                temp = "a^2^=b^2^+c^2^-2bccos(A) where a=CB,b=AC,c=AB"
                temp2 = "a=~(b^2^+c^2^-2bccos(A))~"
                temp3 = "a=~((" & sideB & ")^2^+(" & sideC & ")^2^-2(" & sideB & ")(" & sideC & ")(@cos(" & cTriTxt.angle("A").value & ")&))~"
                desSide = "CB"
            ElseIf ang = "B" And sideA <> "" And sideC <> "" Then
                temp = "b^2^=a^2^+c^2^-2accos(B) where a=CB,b=AC,c=AB"
                temp2 = "b=~(a^2^+c^2^-2accos(B))~"
                temp3 = "b=~((" & sideA & ")^2^+(" & sideC & ")^2^-2(" & sideA & ")(" & sideC & ")(@cos(" & cTriTxt.angle("B").value & ")&))~"
                desSide = "AC"
            ElseIf ang = "C" And sideA <> "" And sideB <> "" Then
                temp = "c^2^=a^2^+b^2^-2abcos(C) where a=CB,b=AC,c=AB"
                temp2 = "c=~(a^2^+b^2^-2abcos(C))~"
                temp3 = "c=~((" & sideA & ")^2^+(" & sideB & ")^2^-2(" & sideA & ")(" & sideB & ")(@cos(" & cTriTxt.angle("C").value & ")&))~"
                desSide = "AB"
            End If
        End If
        If temp <> "" Then
            returnSteps.add(temp, "Use the law of cosines to find the unknown side of the triangle, given the other two sides and the included angle.")
            returnSteps.add(temp2, "Solve the equation.")
            returnSteps.add(temp3, "Substitute the known values into the equation.")
            returnSteps.startPoly = New EquationStr(temp3).leftSide.str & "="
            dummySol = New PolyOper(New EquationStr(temp3).rightSide.str, probInfo).simplify
            dummySol.changeToHighSetMedLow("Simplify the result.")
            ' A two-letter desSide is a side and is stored directly. The one-letter "A" is an
            ' angle and is first converted from radians to degrees.
            If desSide.Length = 2 Then
                'if getting the side, then just apply the order for the equation directly
                returnSteps.merge(dummySol)
                Dim theEqStr = New EquationStr(returnSteps.last)
                cTriTxt.setSide(desSide, theEqStr.rightSide.removeFrontOper)
            Else
                'if getting the angle then first convert from radians to degrees.
                returnSteps.endPoly = " radians"
                returnSteps.merge(dummySol)
                returnSteps.startPoly = desSide & "="
                dummySol = New ConversionOper(dummySol.last, probInfo).radiansToDegrees
                dummySol.changeDetailLevel(3, False)
                dummySol.changeDetailLevelLastStep(1, "Convert the angle to degrees.")
                dummySol.changeDetailLevelLastStep(2, "Convert the angle to degrees.")
                returnSteps.endPoly = ""
                returnSteps.merge(dummySol)
                ' Both unit suffixes are stripped so that only the number is stored in cTriTxt.
                Dim theEqStr = New EquationStr(returnSteps.last.Replace(" radians", "").Replace(" degrees", ""))
                cTriTxt.setAngle(desSide, theEqStr.rightSide.removeFrontOper)
            End If
        End If
        Return returnSteps
    End Function

    Private Function solveNonRight() As StepHolder
        Dim count As Integer
        Dim returnSteps As New StepHolder(Nothing)

        Do
            '-----------law of cosines-----------
            If cTriTxt.knownSideCount = 3 And cTriTxt.knownAngleCount = 0 Then
                returnSteps.merge(lawOfCosines("A"))
            End If

            If cTriTxt.knownSideCount >= 2 And cTriTxt.knownAngleCount >= 1 Then
                '----------------------------------------------
                '------------law of sins(says trianlge sides are proprtional to sins-----------------
                '----------------------------------------------
                'pair A with C or B
                If cTriTxt.angle("A").value <> "" And cTriTxt.opposite("A").length <> "" Then
                    ' The pair test reads as exactly one of angle C and side c is known: (either
                    ' one known) And (either one unknown). The law of sines needs a complete pair,
                    ' such as A with side a, plus a half-known pair, e.g. A=30, a=5, C=45 with c
                    ' unknown.
                    If (cTriTxt.angle("C").value <> "" Or cTriTxt.opposite("C").length <> "") And (cTriTxt.angle("C").value = "" Or cTriTxt.opposite("C").length = "") Then
                        returnSteps.merge(lawOfSines("A", "C"))
                    ElseIf (cTriTxt.angle("B").value <> "" Or cTriTxt.opposite("B").length <> "") And (cTriTxt.angle("B").value = "" Or cTriTxt.opposite("B").length = "") Then
                        returnSteps.merge(lawOfSines("A", "B"))
                    End If
                End If
                ' A problemComplete set inside lawOfSines, once both ambiguous branches are
                ' solved, ends the whole solve here.
                If returnSteps.problemComplete = True Then Return returnSteps

                'pair B with C or A
                If cTriTxt.angle("B").value <> "" And cTriTxt.opposite("B").length <> "" Then
                    If (cTriTxt.angle("C").value <> "" Or cTriTxt.opposite("C").length <> "") And (cTriTxt.angle("C").value = "" Or cTriTxt.opposite("C").length = "") Then
                        returnSteps.merge(lawOfSines("B", "C"))
                    ElseIf (cTriTxt.angle("A").value <> "" Or cTriTxt.opposite("A").length <> "") And (cTriTxt.angle("A").value = "" Or cTriTxt.opposite("A").length = "") Then
                        returnSteps.merge(lawOfSines("B", "A"))
                    End If
                End If
                If returnSteps.problemComplete = True Then Return returnSteps

                'pair C with A or B
                If cTriTxt.angle("C").value <> "" And cTriTxt.opposite("C").length <> "" Then
                    If (cTriTxt.angle("A").value <> "" Or cTriTxt.opposite("A").length <> "") And (cTriTxt.angle("A").value = "" Or cTriTxt.opposite("A").length = "") Then
                        returnSteps.merge(lawOfSines("C", "A"))
                    ElseIf (cTriTxt.angle("B").value <> "" Or cTriTxt.opposite("B").length <> "") And (cTriTxt.angle("B").value = "" Or cTriTxt.opposite("B").length = "") Then
                        returnSteps.merge(lawOfSines("C", "B"))
                    End If
                End If
                If returnSteps.problemComplete = True Then Return returnSteps

                '--------------------------------------------
                '----------------law of cosines--------------------
                '-------------------------------------------
                For Each key As String In cTriTxt.angles.Keys
                    If cTriTxt.angle(key).value <> "" Then
                        If cTriTxt.knownSideCount = 2 Then
                            returnSteps.merge(lawOfCosines(key))
                            Exit For
                        End If
                    End If
                Next
                If returnSteps.problemComplete = True Then Return returnSteps
            End If

            '----------known side AND angle --------------
            If cTriTxt.knownSideCount = 1 And cTriTxt.knownAngleCount >= 2 Then

                '-----side AND angle---------
                If cTriTxt.angle("A").value <> "" And cTriTxt.opposite("A").length <> "" Then
                    If cTriTxt.angle("B").value <> "" Then
                        returnSteps.merge(lawOfSines("A", "B"))
                    ElseIf cTriTxt.angle("C").value <> "" Then
                        returnSteps.merge(lawOfSines("A", "C"))
                    End If
                End If
                If returnSteps.problemComplete = True Then Return returnSteps

                '-----side AND angle---------
                If cTriTxt.angle("B").value <> "" And cTriTxt.opposite("B").length <> "" Then
                    If cTriTxt.angle("A").value <> "" Then
                        returnSteps.merge(lawOfSines("B", "A"))
                    ElseIf cTriTxt.angle("C").value <> "" Then
                        returnSteps.merge(lawOfSines("B", "C"))
                    End If
                End If
                If returnSteps.problemComplete = True Then Return returnSteps

                '-----side AND angle---------
                If cTriTxt.angle("C").value <> "" And cTriTxt.opposite("C").length <> "" Then
                    If cTriTxt.angle("A").value <> "" Then
                        returnSteps.merge(lawOfSines("C", "A"))
                    ElseIf cTriTxt.angle("B").value <> "" Then
                        returnSteps.merge(lawOfSines("C", "B"))
                    End If
                End If
                If returnSteps.problemComplete = True Then Return returnSteps

            End If
            'signal for problem complete (invalid parameters)------
            If returnSteps.problemComplete = True Then
                count = 6
                Exit Do
            End If

            If cTriTxt.knownAngleCount = 2 Then
                returnSteps.merge(findLastAngle)
                If returnSteps.problemComplete = True Then Return returnSteps
                ' Store the solved third angle from the last merged step, without its leading
                ' sign, so knownAngleCount can reach 3.
                Dim theEqStr = New EquationStr(returnSteps.last)
                cTriTxt.setAngle(theEqStr.leftSide.initStr.replaceFrontPlus, theEqStr.rightSide.removeFrontOper)
            End If
            count += 1
        Loop Until cTriTxt.knownAngleCount = 3 And cTriTxt.knownSideCount = 3 Or count >= 6
        If count < 6 Then
            returnSteps.add(cTriTxt.str, "These are the results for all angles and sides for the given triangle.")
        Else
            returnSteps.add("Unknown triangle", "There are not enough parameters given to solve the triangle.")
        End If
        Return returnSteps
    End Function
#End Region


#Region "solutions"
    Public Function solve(ByVal findIt As String) As StepHolder
        Dim returnSteps As New StepHolder(Nothing)
        Dim temp As String
        temp = findIt
        Dim desiredSide As New TriangleSide("", "")
        Dim desiredAngle As New TriangleAngle("", "")

        '-------solve for non right triangles--------
        If cTriTxt.angle("C").value <> "90" And cTriTxt.angle("B").value <> "90" And cTriTxt.angle("A").value <> "90" Then
            returnSteps.merge(solveNonRight)
        ElseIf findIt.Length = 2 Then
            '-----apply phythag if side unknown is the hypotenuse
            If temp = cTriTxt.hypotenuse.sideName Then

                'since the unknown is the hyp. determine if two sides are known----------
                '-----if so use the relationship between the adj and opp to solve for the unknown hypotenuse---
                If cTriTxt.angle("A").value <> "" And cTriTxt.sides("CB").length <> "" Then
                    returnSteps.merge(getSin(temp, cTriTxt.angle("A"), cTriTxt.sides("CB"), cTriTxt.sides(temp)))
                ElseIf cTriTxt.angle("B").value <> "" And cTriTxt.sides("AC").length <> "" Then
                    returnSteps.merge(getSin(temp, cTriTxt.angle("B"), cTriTxt.sides("AC"), cTriTxt.sides(temp)))
                ElseIf cTriTxt.angle("B").value <> "" And cTriTxt.sides("CB").length <> "" Then
                    returnSteps.merge(getCos(temp, cTriTxt.angle("B"), cTriTxt.sides("CB"), cTriTxt.sides(temp)))
                ElseIf cTriTxt.angle("A").value <> "" And cTriTxt.sides("AC").length <> "" Then
                    returnSteps.merge(getCos(temp, cTriTxt.angle("A"), cTriTxt.sides("AC"), cTriTxt.sides(temp)))
                ElseIf cTriTxt.sides("AC").length <> "" And cTriTxt.sides("CB").length <> "" Then
                    returnSteps.merge(phythag)
                End If
            Else
                'if non-hyp apply trig funcs----------
                '----if unknown is non-hyp side then first try, tangent-------
                If cTriTxt.oppAngle(temp).value <> "" And cTriTxt.otherSide(temp).length <> "" Then
                    returnSteps.merge(getTan(temp, cTriTxt.oppAngle(temp), cTriTxt.sides(temp), cTriTxt.otherSide(temp)))

                    '------if tangent does not work try possible other working trig function-----------
                ElseIf cTriTxt.adjAngle(temp).value <> "" And cTriTxt.otherSide(temp).length <> "" Then
                    returnSteps.merge(getTan(temp, cTriTxt.adjAngle(temp), cTriTxt.otherSide(temp), cTriTxt.sides(temp)))
                ElseIf cTriTxt.oppAngle(temp).value <> "" And cTriTxt.hypotenuse.length <> "" Then
                    returnSteps.merge(getSin(temp, cTriTxt.oppAngle(temp), cTriTxt.sides(temp), cTriTxt.hypotenuse))
                ElseIf cTriTxt.adjAngle(temp).value <> "" And cTriTxt.hypotenuse.length <> "" Then
                    returnSteps.merge(getCos(temp, cTriTxt.adjAngle(temp), cTriTxt.sides(temp), cTriTxt.hypotenuse))
                ElseIf cTriTxt.hypotenuse.length <> "" And (cTriTxt.sides("CB").length <> "" Or cTriTxt.sides("AC").length <> "") Then
                    returnSteps.merge(phythag)
                End If
            End If
        Else
            'determine the type of unknown angle----
            'phase 1
            '----try inverse trig function if the opp/adj/hyp are present---
            If cTriTxt.opposite(temp).length <> "" And cTriTxt.hypotenuse.length <> "" Then
                returnSteps.merge(invSin(temp, cTriTxt.opposite(temp), cTriTxt.hypotenuse))
            ElseIf cTriTxt(temp).length <> "" And cTriTxt.hypotenuse.length <> "" Then
                returnSteps.merge(invCos(temp, cTriTxt(temp), cTriTxt.hypotenuse))
            ElseIf cTriTxt.opposite(temp).length <> "" And cTriTxt(temp).length <> "" Then
                returnSteps.merge(invTan(temp, cTriTxt.opposite(temp), cTriTxt(temp)))
                '----phase 2---- if inverse trig func not work, find the remaining angle---------
            ElseIf cTriTxt.otherAngle(temp).value <> "" Then
                returnSteps.merge(findLastAngle)
            End If
        End If

        Return returnSteps
    End Function
#End Region


End Class
