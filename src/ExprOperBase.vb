Public MustInherit Class ExprOperBase
    Inherits OperBase

    ''' <summary>
    ''' Problem context handed to every operator constructed in this class; intByPartsRepeat both
    ''' reads and sets its originalIntegral, and intByParts compares against it.
    ''' </summary>
    Friend probInfo As ProblemInfo

    ''' <summary>
    ''' Gives each part of the product cFact (pieces of the front term, then each factor) a fresh
    ''' one-letter name in ht, writes the product rule over those names, differentiates each part
    ''' with PolyOper.derivative, substitutes the results and simplifies. Every name chosen is
    ''' appended to the caller's usedName, so later rule calls that share the list pick other
    ''' letters.
    ''' </summary>
    Public Function productRule(ByVal cFact As ComplexFactorStr, ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder
        Dim x As Integer
        Dim newName As String
        Dim returnVal As New StepHolder(Nothing)
        Dim ht As New Hashtable ' holds function vars and functions
        Dim equal As New Hashtable ' holds function vars and their derivatives
        Dim replaceString As String = ""
        Dim nameList As New ArrayList

        Dim funcLine As String
        Dim x1 As Integer
        Dim eName As String

        Dim prodStr As String ' stores right hand side of new function
        Dim replaceFunc As String ' stores replacement string
        Dim newFuncLine As String ' stores new function


        ' Candidate names in the order they are tried. A candidate is skipped when it is already
        ' in usedName, when it is a variable of cFact, or when it is "g" and cFact contains a log,
        ' because the names are later swapped for their expressions with plain string Replace.
        nameList.Add("f")
        nameList.Add("g")
        nameList.Add("h")
        nameList.Add("j")
        nameList.Add("k")
        nameList.Add("l")
        nameList.Add("q")
        nameList.Add("r")
        nameList.Add("s")
        nameList.Add("a")
        nameList.Add("b")
        nameList.Add("c")
        nameList.Add("d")
        nameList.Add("e")
        nameList.Add("f")

        ' Sorts the caller's list in place; the Contains checks below do not depend on the order.
        usedName.Sort()


        ' x is the index of the next candidate to read, and it is shared by every name-picking
        ' loop below, so the names picked are always different.
        x = 0

        If cFact.frontTerm.hasVariable(var) Then
            Do
                newName = nameList.Item(x)
                x += 1
                ' And binds tighter than Or in VB, so this reads (name is "g" and there is a log)
                ' or (name is a variable of cFact); on a match the loop moves one entry further
                ' before the usedName test. Example: with usedName {"f"}, no log and no letter
                ' variables, "f" is rejected and "g" is taken, leaving x at 2.
                If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                    x += 1
                    newName = nameList.Item(x)
                End If


            Loop While usedName.Contains(newName)
            ' The chosen name is reserved at once so a later pick in this method cannot reuse it.
            usedName.Add(newName)


            ' When var sits in the exponent of the front term's value, the front term is split
            ' into two named parts: its variable portion under the first name, and the value
            ' string under a second name picked next.
            If cFact.frontTerm.value.hasVarInExp(var) Then
                ht.Add(newName, cFact.frontTerm.vars)
                Do
                    newName = nameList.Item(x)
                    x += 1
                    If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                        x += 1
                        newName = nameList.Item(x)
                    End If
                Loop While usedName.Contains(newName)
                usedName.Add(newName)

                ht.Add(newName, cFact.frontTerm.value.str)
            ElseIf cFact.frontTerm.constant.hasVarInExp(var) Then

                ' When var is in the exponent of the constant, the first name holds the front term
                ' without its first constant-list entry and a second name holds the constant
                ' itself.
                ht.Add(newName, cFact.frontTerm.getExprExceptVar(cFact.frontTerm.constantList.Item(0)))
                Do
                    newName = nameList.Item(x)
                    x += 1
                    If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                        x += 1
                        newName = nameList.Item(x)
                    End If
                Loop While usedName.Contains(newName)
                usedName.Add(newName)

                ht.Add(newName, cFact.frontTerm.constant.str)
            ElseIf implicit.functionVar <> "" Then
                ' For an implicit problem the front term is named without the function variable,
                ' which gets its own name further down.
                ht.Add(newName, cFact.frontTerm.getExprExceptVar(implicit.functionVar))
            Else
                ' Otherwise the whole front term is one named part.
                ht.Add(newName, cFact.frontTerm.str)
            End If
        End If

        ' A constant part that contains var becomes one more named part of the product.
        If cFact.frontTerm.constant.hasVariable(var) Then
            Do
                newName = nameList.Item(x)
                x += 1
                If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                    x += 1
                    newName = nameList.Item(x)
                End If
            Loop While usedName.Contains(newName)
            usedName.Add(newName)

            If cFact.frontTerm.value.hasVarInExp(var) Then
                ht.Add(newName, cFact.frontTerm.vars)
                Do
                    newName = nameList.Item(x)
                    x += 1
                    If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                        x += 1
                        newName = nameList.Item(x)
                    End If
                Loop While usedName.Contains(newName)
                usedName.Add(newName)
                ht.Add(newName, cFact.frontTerm.constant.str)
            ElseIf implicit.functionVar <> "" Then
                ht.Add(newName, cFact.frontTerm.constant.getExprExceptVar(implicit.functionVar))
            End If
        End If

        ' When the front term contains the implicit function variable, that variable gets a name
        ' holding the variable with its power in caret form; if the variable is in the value's
        ' exponent, the variable portion and the value string are named separately, as above.
        If cFact.frontTerm.hasVariable(implicit.functionVar) Then
            Do
                newName = nameList.Item(x)
                x += 1
                If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                    x += 1
                    newName = nameList.Item(x)
                End If
            Loop While usedName.Contains(newName)

            usedName.Add(newName)
            If cFact.frontTerm.value.hasVarInExp(implicit.functionVar) Then
                ht.Add(newName, cFact.frontTerm.vars)
                Do
                    newName = nameList.Item(x)
                    x += 1
                    If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                        x += 1
                        newName = nameList.Item(x)
                    End If
                Loop While usedName.Contains(newName)
                usedName.Add(newName)
                ht.Add(newName, cFact.frontTerm.value.str)
            Else
                ht.Add(newName, implicit.functionVar & cFact.frontTerm.getPowerWithCarets(CChar(implicit.functionVar)))
            End If

        End If

        ' The factor loop increments x before reading, so stepping back one makes it resume at the
        ' first unread candidate.
        x -= 1


        ' Each factor of cFact gets its own name and holds that factor's string.
        For Each fact As FactorStr In cFact.getFactors
            Do
                x += 1
                newName = nameList.Item(x)
                If newName = "g" And cFact.hasLog Or cFact.hasVariable(newName) Then
                    x += 1
                    newName = nameList.Item(x)
                End If
            Loop While usedName.Contains(newName)
            usedName.Add(newName)

            ' If no name has been made yet and the front term lacks var, the front term is a plain
            ' coefficient and is joined onto the first factor's string instead of being treated as
            ' a separate part.
            If ht.Count = 0 And cFact.frontTerm.hasVariable(var) = False Then
                ht.Add(newName, cFact.frontTerm.str & fact.str)
            Else
                ht.Add(newName, fact.str)
            End If
        Next

        ' Builds the rule as text. For each name, in Hashtable order, the term is "+", the names
        ' before it, the name primed, then the names after it. For names f, g, h this gives
        ' +f'gh+fg'h+fgh', and prodStr becomes fgh.
        x = 0

        'replace function declaration with proper product
        For Each eName In ht.Keys
            ' replaceFunc accumulates the names already visited, so it supplies the unprimed names
            ' that come before the current one.
            replaceString &= "+" & replaceFunc
            replaceString &= eName & "'"

            x1 = 0
            For Each funcLine In ht.Keys
                ' x is the outer position, so only names enumerated after the current one are
                ' appended. Both loops enumerate the same unchanged table, so their orders agree.
                If x1 > x Then
                    replaceString &= funcLine
                End If
                x1 += 1
            Next

            replaceFunc &= eName
            prodStr &= eName
            ' Collects a definition line such as <N>f(x)=...<n> for each name.
            newFuncLine &= "<N>" & eName & "(" & var & ")=" & ht.Item(eName) & "<n>"

            x += 1
        Next

        Dim simp1 As String

        ' Makes a concrete version of the formula. Primed names are replaced first with [d/dvar
        ' expr] markers, because replacing the bare name first would leave "(expr)'" and the
        ' primed form could no longer be matched.
        simp1 = replaceString
        For Each eName In ht.Keys
            simp1 = simp1.Replace(eName & "'", "[d/d" & var & " " & ht.Item(eName) & "]")
            simp1 = simp1.Replace(eName, "(" & ht.Item(eName) & ")")

        Next

        ' Shows the rule both in general form and in terms of cFact.
        returnVal.add(simp1, "Use the product rule to find the derivative of #" & cFact.str & "#.  The product rule states that #(" & prodStr & ")'=" & replaceString & "#.", 2)

        'replace variable to derivatives
        Dim origS As String
        origS = "(" & prodStr & ")'=" & replaceString


        Dim deriv As New StepHolder(Nothing)
        ' Differentiates each named part. The sub-derivation is set to detail level 3, and its
        ' final step gets a summary sentence at levels 2 and 1. The right side of its last
        ' equation is kept in equal as the part's derivative.
        For Each eName In ht.Keys
            deriv = New PolyOper(CStr(ht.Item(eName)), Me.probInfo).derivative(var, implicit, usedName)
            deriv.changeDetailLevel(3)
            deriv.changeDetailLevelLastStep(2, "The derivative of #" & ht.Item(eName) & "# is #" & deriv.last & "#.")
            deriv.changeDetailLevelLastStep(1, "The derivative of #" & ht.Item(eName) & "# is #" & deriv.last & "#.")
            ' Cleared before the merge and set again before the substitution step, so only that
            ' step is shown as d/dvar cFact=....
            returnVal.startPoly = ""
            returnVal.merge(deriv)
            equal.Add(eName, New EquationStr(deriv.last).rightSide.str)

            ' Swaps this part's [d/dvar ...] marker for its derivative in parentheses, so simp1
            ' fills in one part at a time and each add records the progress.
            simp1 = simp1.Replace("[d/d" & var & " " & ht.Item(eName) & "]", "(" & equal.Item(eName) & ")")


            returnVal.startPoly = "+d/d" & var & " " & cFact.str & "="
            returnVal.add(simp1, "Substitute the derivative back into the product rule formula.", 2)
        Next

        ' Turns the symbolic formula into expressions in place of the names. Replacing "g" also
        ' changes the g in "log" into "lo(...)", which the next line changes back.
        For Each replaceFunc In ht.Keys
            replaceString = replaceString.Replace(replaceFunc, "(" & CStr(ht.Item(replaceFunc)) & ")")
            If replaceFunc = "g" Then
                replaceString = replaceString.Replace("lo(" & CStr(ht.Item(replaceFunc)) & ")", "log")
            End If
        Next

        ' Removes a multiplication sign that ends up directly in front of a leading plus sign.
        replaceString = replaceString.Replace("*+", "+")
        simp1 = simp1.Replace("*+", "+")


        'simplify twice to put each fact together
        Dim sr As New StepReplacer(True, False, "", False, False)
        ' Placeholders from the replacer keep compound subexpressions intact through
        ' simplification. They are restored in every step of simp after the paren-removal pass.
        Dim replacedin As String = sr.replaceOutExpr(New PolyStr(simp1))
        Dim simp As StepHolder
        simp = New ComplexPolyOper(replacedin, probInfo, False, False, False, False, False, False, _
                              False, False, False, False, False).simplifyExpressions(False)

        ' The paren-removal pass runs only when the first simplification produced a result to work
        ' on.
        If simp.last <> "" Then
            simp.startPoly = ""
            simp.endPoly = ""
            simp.merge(New ComplexPolyOper(simp.last, probInfo, False, False, False, False, False, False, _
                              False, False, False, False, False).removeParen)
        End If

        simp.changeDetailLevel(3)
        For Each s1 As String In sr.used
            simp.replaceVarWithValue(s1, sr(s1))
        Next
        ' Trig results get one more pass that simplifies and then minimizes.
        If New PolyStr(simp.last).hasTrig Then
            simp.merge(New TrigPolyOper(simp.last, probInfo, True, False, True, False, False, False).simpThenMinimize)
        End If

        simp.changeDetailLevel(3)
        ' Sub-steps are demoted to level 3, and the final step is labelled for the two higher
        ' detail levels.
        simp.changeDetailLevelLastStep(1, "Simplify the derivative.")
        simp.changeDetailLevelLastStep(2, "Simplify the derivative.")

        returnVal.merge(simp)

        returnVal.startPoly = ""


        Return returnVal
    End Function

    ''' <summary>
    ''' Applies (f/g)'=(f'g-fg')/g^2. It shows the formula with d/dx markers, finds the derivatives
    ''' of the numerator and denominator, substitutes them, simplifies the squared denominator, then
    ''' splits the result into two fractions over that denominator and simplifies with placeholders.
    ''' </summary>
    Public Function quotientRule(ByVal cExprTxt As ComplexExprStr, ByVal var As String, _
          ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder

        Dim commonDen, commonNDen, commonNDen2 As String


        Dim result As New StepHolder(Nothing)
        Dim num, den As String
        Dim s As String
        Dim dMain As StepHolder
        Dim dNum, dDen As StepHolder
        Dim funcString, namNum, namDen, deriv As String
        Dim common As Boolean
        Dim multiTermDen As Boolean

        num = cExprTxt.numerator.str
        den = cExprTxt.denominator.str
        s = "Use the quotient rule to find the derivative of #" & cExprTxt.str & "#.  " & _
            "The quotient rule states that #(f/g)'=(f'g-fg'" & ")/(g^2^)'#."
        result.add("(d/dx [" & num & "](" & den & _
                   ")-(" & num & ")(d/dx [" & den & "]))/(" & den & ")^2^", s, 1)

        ' Both derivatives use the same option flags, and each sub-derivation ends with a "Find
        ' the derivative" label at levels 1 and 2.
        dNum = New PolyOper(num, Me.probInfo, False, False, False, False, False, False, _
                            False, True, True, False, False, False, False).derivative(var, implicit, usedName)
        dNum.changeDetailLevel(3)
        dNum.changeDetailLevelLastStep(1, "Find the derivative of #" & num & "#.")
        dNum.changeDetailLevelLastStep(2, "Find the derivative of #" & num & "#.")
        result.merge(dNum)

        dDen = New PolyOper(den, Me.probInfo, False, False, False, False, False, False, _
                            False, True, True, False, False, False, False).derivative(var, implicit, usedName)
        dDen.changeDetailLevel(3)
        dDen.changeDetailLevelLastStep(1, "Find the derivative of #" & den & "#.")
        dDen.changeDetailLevelLastStep(2, "Find the derivative of #" & den & "#.")
        result.merge(dDen)
        result.startPoly = ""

        ' An empty derivation is taken as a derivative of +0, so the formula can still be
        ' assembled.
        If dNum.last <> "" Then
            namNum = New EquationStr(dNum.last).rightSide.str
        Else
            namNum = "+0"
        End If

        If dDen.last <> "" Then
            namDen = New EquationStr(dDen.last).rightSide.str
        Else
            namDen = "+0"
        End If

        'replace denominator without any negative or fractional exponents
        common = New ComplexExprStr("+1/" & den).denSingleFactOnly
        ' "+1/den" having a single denominator factor means den is one factor. One whose power is
        ' one gets ^+2^ appended directly; one that already has an exponent, or a multi-factor
        ' den, is wrapped in parentheses first so the new power applies to the whole.
        If common = True Then
            If cExprTxt.denominator.getFactor(0).power.isNotOne = False Then
                commonDen = den & "^+2^"
                commonNDen2 = den & "^+2^"
            Else
                commonDen = "(" & den & ")^+2^"
                commonNDen2 = "(" & den & ")^+2^"
            End If
        Else
            commonDen = "(" & den & ")^+2^"
            commonNDen2 = "(" & den & ")^+2^"
        End If

        ' commonNDen is the f'g term: the numerator's derivative in parentheses followed by den,
        ' with den parenthesised unless it is a single factor.
        commonNDen = "(" & namNum & ")"

        If common Then
            commonNDen &= den
        Else
            commonNDen &= "(" & den & ")"
        End If

        ' deriv is the -fg' term. The numerator is parenthesised when it has several terms or the
        ' whole expression is negative; otherwise its leading plus sign is dropped so that "-"
        ' takes its place.
        If New PolyStr(num).numberOfTerms > 1 Then
            deriv = "-(" & num & ")"
        ElseIf cExprTxt.isNegative Then
            deriv = "-(" & num & ")"
        Else
            deriv = "-" & New ExprStr(num).initStr.replaceFrontPlus
        End If

        ' The denominator's derivative is appended bare when it is a single factor and in
        ' parentheses otherwise.
        If New ComplexExprStr("+1/" & namDen).denSingleFactOnly Then
            deriv &= namDen
        Else
            deriv &= "(" & namDen & ")"
        End If

        Dim funcString2 As String = "d/dx " & cExprTxt.str & "=+"

        funcString = "(" & commonNDen & deriv & ")"
        funcString &= "/" & commonDen

        result.startPoly = funcString2
        result.add(funcString, "Substitute each function and derivative into the quotient rule formula.", 2)

        ' The two-fraction form f'g/g^2 - fg'/g^2, replaced below by a version built on the
        ' simplified denominator.
        funcString = commonNDen & "/" & commonDen & deriv & "/" & commonDen
        result.startPoly = funcString2 & "(" & commonNDen & deriv & ")/"

        ' Whether the denominator's inner expression has more than one term is passed as an option
        ' to the PolyOper that simplifies g^2.
        If New FactorStr(den).insideParen.numberOfTerms > 1 Then
            multiTermDen = True
        Else
            multiTermDen = False
        End If
        ' Simplifies the squared denominator by itself. While its steps merge, startPoly shows the
        ' numerator over each step.
        dMain = New PolyOper(commonDen, Me.probInfo, False, False, False, False, False, False, _
                             False, multiTermDen, True, True, False, False, False).simplify
        dMain.replaceFrontPlus()
        ' When the simplified denominator needs parentheses, the displayed prefix and suffix are
        ' wrapped as well, and the two fractions use the parenthesised form.
        If dMain.hasStepThatNeedsParen Then
            result.startPoly &= "("
            result.endPoly = ")" & result.endPoly
            'need paren
            funcString = commonNDen & "/(" & dMain.last & ")" & deriv & "/(" & dMain.last & ")"
        Else
            ' If simplifying produced no step, the unsimplified commonDen is used.
            If dMain.last <> "" Then
                funcString = commonNDen & "/" & dMain.last & deriv & "/" & dMain.last
            Else
                funcString = commonNDen & "/" & commonDen & deriv & "/" & commonDen
            End If
        End If

        result.merge(dMain)

        result.startPoly = funcString2
        ' The final simplify runs on placeholder form, and every step is restored afterwards.
        Dim sr4 As New StepReplacer
        Dim replacedinF As String = sr4.replaceOutExpr(New PolyStr(funcString))
        Dim simp As StepHolder = New ComplexPolyOper(replacedinF, Me.probInfo, _
            True, False, False, False, False, True, False, _
            False, False, False, False).simplifyExpressions(False)
        For Each usedKey As String In sr4.used
            simp.replaceVarWithValue(usedKey, sr4(usedKey))
        Next
        simp.changeDetailLevel(3)
        simp.changeDetailLevelLastStep(2, "Simplify the derivative.")
        simp.changeDetailLevelLastStep(1, "Simplify the derivative.")
        result.merge(simp)

        Return result
    End Function

    ''' <summary>
    ''' Splits full into an outside function and an inside expression, plus a middle layer when a
    ''' named function (type) is raised to a power other than 1 or -1. Each layer is differentiated
    ''' with respect to its own substitution letter, the inner expressions are evaluated back in,
    ''' and the product is factored or simplified. Names taken for the rule's text are appended to
    ''' the caller's usedName.
    ''' </summary>
    Public Function chainRule(ByVal full As ComplexExprStr, ByVal type As String, ByVal var As String, _
                                 ByVal implicit As ImplicitInfo, ByVal inside As ComplexPolyStr, _
                                 ByVal power As PowStr, ByVal usedName As ArrayList) As StepHolder

        ' Candidate letters for the composite-function names izName, gName and hName used in the
        ' explanation text.
        Dim usedNameList As New ArrayList
        Dim fName As String
        Dim gName As String
        Dim izName As String
        Dim hName As String
        Dim nameCount As Integer

        Dim outside As String
        Dim outsideExpr As String
        Dim insideS As String
        Dim combination As String
        Dim dCombination As String
        Dim dInside As String
        Dim insideCopy As String

        Dim returnVal As New StepHolder(Nothing)
        Dim namingStart As Integer

        Dim newOutside As String

        Dim funcString As String
        Dim varV As String

        Dim namingNum As Integer

        'adds function and variable names
        usedNameList.Add("f")
        usedNameList.Add("g")
        usedNameList.Add("h")
        usedNameList.Add("j")
        usedNameList.Add("k")
        usedNameList.Add("l")
        usedNameList.Add("q")
        usedNameList.Add("r")
        usedNameList.Add("s")
        usedNameList.Add("m")
        usedNameList.Add("n")


        Dim cCombSt As String
        Dim combSt As String

        ' Names are searched in a sorted copy, so picking here does not reorder the caller's list;
        ' the chosen names are still added to usedName further down.
        Dim newUsedNames As ArrayList = usedName.Clone
        newUsedNames.Sort()

        'determine usable name
        If var = "u" Or full.hasVariable("u") Then
            varV = "v"
        Else
            varV = "u"
        End If


        'get suitable function names
        namingStart = -1

        ' Three picks, each moving namingStart to the next candidate not in the copy. Because the
        ' index only moves forward, the three names differ. Example: with f and g used, the picks
        ' are h, j and k. If the candidates run out, ArrayList.Item raises
        ' ArgumentOutOfRangeException.
        For namingNum = 1 To 3
            Do
                namingStart += 1
            Loop While newUsedNames.Contains(usedNameList.Item(namingStart))
            If nameCount = 0 Then
                izName = usedNameList.Item(namingStart)
                nameCount += 1
            ElseIf nameCount = 1 Then
                gName = usedNameList.Item(namingStart)
                nameCount += 1
            ElseIf nameCount = 2 Then
                hName = usedNameList.Item(namingStart)
                nameCount += 1
            End If
        Next


        Dim step1 As String

        Dim sInside As StepHolder
        Dim sOutside As StepHolder
        Dim sComb As StepHolder
        Dim dComb As StepHolder
        Dim dHName As StepHolder

        Dim replace2 As String
        Dim replaceF As String

        Dim implicit2 As ImplicitInfo

        Dim nee As String
        Dim aromax As String

        ' First case: the inside is more than just var.
        If inside.initStr.replaceFrontPlus <> var Then
            ' A power other than 1 and -1.
            If power.isNotOne And power.str <> "-1" Then
                ' With a named function this becomes three layers: outside fName^power^, middle
                ' @type(combination)&, and innermost the inside expression in dInside. fName and
                ' combination avoid var and any u or v already in full. Example: var x with no u
                ' in full gives u^p^, @type(v)& and the inside.
                If type <> "" Then
                    If var = "u" Or full.hasVariable("u") Then
                        fName = "v"
                        combination = "w"
                    ElseIf var = "v" Or full.hasVariable("v") Then
                        fName = "u"
                        combination = "w"
                    Else
                        fName = "u"
                        combination = "v"
                    End If
                    outside = fName & "^" & power.str & "^"

                    insideS = "@" & type & "(" & combination & ")&"
                    dInside = inside.str
                Else
                    ' Without a named function the outside is full with the inside swapped for
                    ' varV, and "(varV)" is collapsed to varV.
                    outside = full.str.Replace(inside.str, varV)
                    outside = outside.Replace("(" & varV & ")", varV)

                    insideS = inside.str
                End If

                ' All three composite names are reserved for the three-layer text, or two for the
                ' other cases below.
                usedName.Add(izName)
                usedName.Add(gName)
                usedName.Add(hName)
            Else


                ' Power 1 or -1 leaves two layers. A named function keeps the numerator's front
                ' term, and a denominator when full is a fraction; a power of -1 is written with
                ' ^-1^ after the function name.
                If type <> "" Then
                    If power.str = "-1" Then
                        outside = full.numerator.frontTerm.str & "@" & type & "^-1^(" & varV & ")&"
                        If full.isFraction Then
                            outside &= "/" & full.denominator.str
                        End If
                    Else
                        outside = full.numerator.frontTerm.str & "@" & type & "(" & varV & ")&"
                        If full.isFraction Then
                            outside &= "/" & full.denominator.str
                        End If
                    End If
                Else
                    outside = full.str.Replace(inside.str, varV)
                    outside = outside.Replace("(" & varV & ")", varV)
                End If

                insideS = inside.str

                usedName.Add(izName)
                usedName.Add(gName)
            End If

        Else    'function is relatively simple


            ' Second case: the inside is var itself.
            Dim sr5 As New StepReplacer
            Dim replacedin As String

            If power.isNotOne And power.str <> "-1" Then

                If type <> "" Then

                    replacedin = sr5.replaceOutExpr(full)

                    ' If the replacer made exactly one placeholder, that placeholder becomes varV
                    ' in the replaced form of full; otherwise the outside is just varV raised to
                    ' the power.
                    If sr5.used.Count = 1 Then
                        outside = replacedin.Replace(CStr(sr5.used.Item(0)), varV)

                    Else
                        outside = varV & "^" & power.str & "^"
                    End If
                    insideS = "@" & type & "(" & var & ")&"

                    usedName.Add(izName)
                    usedName.Add(gName)
                Else

                    outside = varV & "^" & power.str & "^"
                    insideS = inside.str
                    usedName.Add(izName)
                    usedName.Add(gName)
                End If

            Else

                ' Here insideS and dInside both stay empty, so neither formula branch below runs.
                ' combSt stays Nothing, which VB compares equal to "", and the method returns an
                ' empty StepHolder.
                If power.str = "-1" Then
                    outside = "@" & type & "^-1^(" & var & ")&"

                Else
                    outside = "@" & type & "(" & var & ")&"
                End If
                usedName.Add(izName)
            End If
        End If

        ' Defaults used by the two-layer case; the three-layer branch overwrites outsideExpr and
        ' dCombination.
        outsideExpr = outside
        dCombination = insideS
        insideCopy = dInside

        ' Three-layer text. The outside is re-expressed in fName by putting fName in place of the
        ' middle expression, and the middle in combination by putting combination in place of the
        ' inner expression.
        If dInside <> "" Then
            cCombSt = "(" & izName & " o " & gName & " o " & hName & ")'(" & var & ")=(" & izName & _
                      "' o " & gName & " o " & hName & ")*" & gName & "'(" & hName & ")*" & _
                      hName & "'"

            combSt = cCombSt & " where"

            step1 = "The chain rule states that the derivative of a composite function #(" & _
                        izName & " o " & gName & " o " & _
                        hName & ")# is equal to #(" & _
                            izName & "' o " & gName & " o " & _
                            hName & ")*" & gName & "’(" & hName & ")*" & _
                        hName & "’#.   To find the derivative of #" & full.str & _
                        "#, find the derivatives of each portion of the function and use the chain rule formula."


            outsideExpr = replaceVarInTrig(outside, insideS, fName)
            dCombination = replaceVarInTrig(insideS, dInside, combination)
            newOutside = var


        ElseIf insideS <> "" Then

            ' Two-layer case. The outside is differentiated in fName (u, or v when u is taken),
            ' and the inside directly in var.
            If var = "u" Or full.hasVariable("u") Then
                fName = "v"
                combination = var
            Else
                fName = "u"
                combination = var
            End If
            outsideExpr = replaceVarInTrig(outside, insideS, fName)
            combSt = "d/d" & fName & " " & outsideExpr & "*d/d" & var & " " & insideS

            cCombSt = combSt

            step1 = "The chain rule states that the derivative of a composite function #(" & _
                        izName & " o " & gName & ")'# is equal to #(" & _
                        izName & "' o " & gName & ")*" & gName & "'#.  To find the derivative of #" & full.str & _
                        "#, find the derivatives of each portion of the function and use the chain rule formula."

        End If

        ' Runs only when one of the cases above built a formula.
        If combSt <> "" Then
            returnVal.add(combSt, step1, 2)

            sInside = New StepHolder(Nothing)
            dComb = New StepHolder(Nothing)
            dHName = New StepHolder(Nothing)
            ' Works on a clone, so the caller's ImplicitInfo is left unchanged. The outside is
            ' differentiated as a plain non-implicit problem in fName, and the middle layer keeps
            ' the caller's implicit flag.
            implicit2 = New ImplicitInfo
            implicit2 = implicit.clone
            implicit2.isImplicitProb = False
            implicit2.respectToVar = fName

            sInside.merge(New PolyOper(outsideExpr, Me.probInfo).derivative(fName, usedName, implicit2, True))
            returnVal.merge(sInside)
            implicit2.respectToVar = combination
            implicit2.isImplicitProb = implicit.isImplicitProb
            dComb.merge(New PolyOper(dCombination, Me.probInfo).derivative(combination, usedName, implicit2, True))
            returnVal.merge(dComb)
            If dInside <> "" Then
                dHName.merge(New PolyOper(dInside, Me.probInfo).derivative(var, usedName, implicit2, True))
                returnVal.merge(dHName)
            End If

            ' Falls back to the undifferentiated outside when its derivation produced nothing.
            If sInside.last <> "" Then
                funcString = sInside.last
            Else
                funcString = outside
            End If

            ' Strips primes and rewrites izName(var) into <O>var<o> markup, ready for the evaluate
            ' calls below.
            replaceF = funcString.Replace("'", "").Replace(izName & "(" & var & ")", "<O>" & var & "<o>")

            sOutside = New StepHolder(Nothing)
            sComb = New StepHolder(Nothing)

            If dInside <> "" Then

                ' Three-layer path: the middle derivative is evaluated with the innermost
                ' expression in place of combination, so it is written in var.
                replace2 = dComb.last.Replace("'", "").Replace(gName & "(" & var & ")", "<O>" & gName & "," & var & "<o>")
                Dim eF As New EquationStr(replace2)
                sComb.startPoly = eF.leftSide.str & "="
                sComb.merge(New PolyOper(eF.rightSide.str, Me.probInfo).evaluate(eF.rightSide.initStr, combination, dInside))
                eF = New EquationStr(sComb.last)

                Dim eE As New EquationStr(replaceF)
                sOutside.startPoly = eE.leftSide.str & "="
                ' The outer derivative is evaluated twice, first with the middle expression in
                ' place of fName and then with the innermost expression in place of combination,
                ' leaving it entirely in var.
                sOutside.merge(New PolyOper(replaceF, Me.probInfo).evaluate(New MathString(eE.rightSide.str), fName, insideS))

                If sOutside.last <> "" Then
                    sOutside.merge(New PolyOper(sOutside.last, Me.probInfo).evaluate(New EquationStr(sOutside.last).rightSide.initStr, combination, dInside))
                End If
                sOutside.changeDetailLevel(3)
                sOutside.changeDetailLevelLastStep(2, False)

                ' nee is the finished outer factor and aromax the middle factor of the chain
                ' product.
                nee = New EquationStr(sOutside.last).rightSide.str

                returnVal.merge(sComb)
                aromax = New EquationStr(sComb.last).rightSide.str

            Else

                Dim eE As New EquationStr(replaceF)
                sOutside.startPoly = eE.leftSide.str & "="
                sOutside.merge(New PolyOper(replaceF, Me.probInfo).evaluate(New MathString(eE.rightSide.str), fName, insideS))
                sOutside.changeDetailLevel(3)
                sOutside.changeDetailLevelLastStep(2, False)

                ' Two-layer path: the outer derivative is evaluated with the inside in place of
                ' fName. When that evaluation of dComb yields nothing, aromax falls back to
                ' dComb's own right side.
                sComb.merge(New PolyOper(dComb.last, Me.probInfo).evaluate(New MathString(New EquationStr(dComb.last).rightSide.str), fName, insideS))
                returnVal.merge(sOutside)
                returnVal.merge(sComb)
                nee = New EquationStr(sOutside.last).rightSide.str

                If sComb.last <> "" Then
                    aromax = New EquationStr(sComb.last).rightSide.str
                Else
                    aromax = New EquationStr(dComb.last).rightSide.str
                End If
            End If

            ' A multi-term middle factor is parenthesised so the product keeps its meaning. An
            ' empty aromax leaves combSt as it was built earlier.
            If New PolyStr(aromax).numberOfTerms > 1 Then
                combSt = nee & "*(" & aromax & ")"
            Else
                If aromax <> "" Then
                    combSt = nee & "*" & aromax
                End If
            End If
            ' The three-layer product gets the innermost derivative as a final factor.
            If dInside <> "" Then
                combSt &= "*" & New EquationStr(dHName.last).rightSide.str
            End If

            returnVal.startPoly = cCombSt & "="

            Dim fsa As ExprStr = New ExprStr(combSt)

            returnVal.add(combSt, "Form the derivative by substituting the values for each portion into the chain rule formula.", 2)


            Dim aromax2 As ComplexPolyStr
            Dim sr6 As StepReplacer


            returnVal.startPoly = "d/d" & var & " " & full.str & "="
            ' Without a named function the product is factored. A multi-term complex fraction
            ' factor is held as "N" during factoring and restored in every step; otherwise
            ' placeholders from a replacer are used. A named function gets a plain simplify
            ' instead.
            If type = "" Then
                aromax2 = New ComplexPolyStr(aromax)
                If aromax2.hasFraction And aromax2.numberOfTerms > 1 And aromax2.isComplex Then
                    combSt = combSt.Replace("(" & aromax & ")", "N")
                    returnVal.merge(New PolyOper(combSt, Me.probInfo, False, _
                                     False, True, False, True, False, False, _
                                     True, True, False, False, False, False).factor)
                    returnVal.replaceVarWithValue("N", "(" & aromax & ")")
                Else

                    Dim replacedin As String
                    sr6 = New StepReplacer
                    replacedin = sr6.replaceOutExpr(New ComplexPolyStr(combSt))
                    Dim siman As New StepHolder(Nothing)
                    siman.merge(New PolyOper(replacedin, Me.probInfo, False, _
                                         False, True, False, True, False, False, _
                                         True, True, False, False, False, False).factor)
                    For Each s As String In sr6.used
                        siman.replaceVarWithValue(s, sr6(s))
                    Next
                    returnVal.merge(siman)
                End If
            Else

                Dim sr7 As New StepReplacer
                Dim replacedin As String
                replacedin = sr7.replaceOutExpr(New ComplexPolyStr(combSt))
                Dim simp As StepHolder = New PolyOper(replacedin, Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify

                simp.changeDetailLevel(3)
                simp.changeDetailLevelLastStep(1, "Simplify the derivative.")

                For Each s As String In sr7.used
                    simp.replaceVarWithValue(s, sr7(s))
                Next
                returnVal.merge(simp)
            End If
        End If
        Return returnVal

    End Function

    ''' <summary>
    ''' Replaces var with replace in func, then undoes the damage to the function names listed
    ''' below. Example: var "s" and replace "u" turn "sin(s)" into "uin(u)", and the second Replace
    ''' restores "sin(u)". An empty func returns "".
    ''' </summary>
    Private Function replaceVarInTrig(ByVal func As String, ByVal var As String, ByVal replace As String) As String
        Dim trigList As New ArrayList
        Dim newString As String = ""
        Dim trigName As String
        Dim newName As String

        If func <> "" Then
            trigList.Add("cos")
            trigList.Add("sin")
            trigList.Add("sec")
            trigList.Add("tan")
            trigList.Add("cot")
            trigList.Add("csc")
            trigList.Add("log")

            newString = func.Replace(var, replace)

            'remove extra parenthesis with functions
            For Each trigName In trigList
                ' Only names that contain var as a substring can have been altered by the first
                ' Replace.
                If trigName.IndexOf(var) >= 0 Then

                    newName = trigName.Replace(var, replace)

                    newString = newString.Replace(newName, trigName)
                End If
            Next
        End If
        Return newString
    End Function

    ''' <summary>
    ''' Substitution in reverse. It sets the new letter equal to subV, solves that for var,
    ''' differentiates the solution to get dx in terms of the new letter, rewrites the integrand in
    ''' the new letter, simplifies, integrates, then puts subV back and simplifies again. If var is
    ''' still present before integrating, the whole result is discarded.
    ''' </summary>
    Public Function backSub(ByVal full As ComplexExprStr, ByVal var As String, ByVal subV As String, ByVal intStr As IntegralStr, _
                ByVal noBar As Boolean, Optional ByVal saveItDontMultiplyThis As String = "NOTHING", Optional ByVal solveForVar As Boolean = True) As StepHolder

        Dim returnVal As New StepHolder(Nothing)
        Dim eqD As String
        Dim funcStr As String
        Dim subNum As String
        Dim dEq As StepHolder
        Dim dSub As String
        Dim subPoly As String

        ' Substituting the integration variable for itself changes nothing, so a refusal step is
        ' returned.
        If var = subV Then
            returnVal.add("Can't use substitution method.", "Can't use the substitution method because the process has not removed all the #" & var & _
                "#'s from the integrand.", 2)
            Return returnVal
        End If

        ' The new letter is u, or v when var is u.
        If var = "u" Then
            subNum = "v"
        Else
            subNum = "u"
        End If

        eqD = subNum & "=" & subV
        funcStr = eqD

        returnVal.add(eqD, "Replace #" & subV & "# with #" & subNum & "# to simplify the integrand.", 1)

        Dim implicit As New ImplicitInfo
        implicit.isImplicitProb = True
        implicit.functionVar = subNum
        implicit.respectToVar = var

        Dim equa As New EquationStr("")
        ' When solving yields nothing, the steps gathered so far are returned as they are.
        If solveForVar Then
            returnVal.merge(New EquationOper(eqD, Me.probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
            If returnVal.last <> "" Then
                equa = New EquationStr(returnVal.last)
                ' The derivative steps are framed as dx=... d(new letter).
                returnVal.startPoly = "dx="
                returnVal.endPoly = " d" & subNum

                dEq = New PolyOper(equa.rightSide.str, Me.probInfo, False, False, False, False, False, False, _
                                   False, True, True, False, False, False, False).derivative(subNum, New ImplicitInfo, New ArrayList)
                returnVal.merge(dEq)
            Else
                Return returnVal
            End If

        End If

        If returnVal.last <> "" Then
            Dim sr2 As New StepReplacer
            returnVal.startPoly = ""
            returnVal.endPoly = ""
            ' The integrand, the derivative and subV all go through the same replacer. The Replace
            ' below matches subV only in its replaced form.
            eqD = sr2.replaceOutExpr(full)

            dSub = sr2.replaceOutExpr(New EquationStr(dEq.last).rightSide)


            subPoly = sr2.replaceOutExpr(New PolyStr(subV))
            ' New integrand: the integrand with subV replaced by the new letter, multiplied by the
            ' derivative dx/d(new letter).
            eqD = "(" & eqD.Replace(subPoly, subNum) & ")(" & dSub & ")"


            ' Any var left over is replaced with the solved expression for var.
            If New PolyStr(eqD).hasVariable(var) Then
                eqD = eqD.Replace(var, "(" & equa.rightSide.str & ")")
            End If

            ' Copies the bounds and front term into a new integral over the new letter. Its
            ' default member wraps an integrand in integral notation.
            Dim intStr2 As New IntegralStr
            intStr2.rangeHigh = intStr.rangeHigh
            intStr2.rangeLow = intStr.rangeLow
            intStr2.frontTerm = intStr.frontTerm
            intStr2.var = subNum
            returnVal.add(intStr2(eqD, False), "Replace #" & subPoly & "# with #" & subNum & "# in the integrand.", 2)


            Dim s2 As StepHolder = New PolyOper(eqD, Me.probInfo).simplify

            eqD = s2.last
            ' The simplify steps are rewritten as integral steps before they are merged.
            s2.updateIntegralSteps(intStr2)

            returnVal.merge(s2)

            For Each a As String In sr2.used
                returnVal.replaceVarWithValue(a, sr2(a))
            Next

            ' When the denominator has no variable, only the numerator string is carried on.
            Dim c As New ComplexExprStr(eqD)
            If c.denominator.hasVariable = False Then
                eqD = c.numerator.str
            End If

            ' Integrates only once var is gone, then evaluates the result with subV in place of
            ' the new letter to return to var.
            If Not New PolyStr(eqD).hasVariable(var) Then
                returnVal.merge(New PolyOper(eqD, Me.probInfo).integrate(subNum, intStr, True))

                eqD = New PolyStr(returnVal.last).evaluate(subNum, subV, False)
                returnVal.add(eqD, "Replace the substituted equation (#" & funcStr & "#) to return the result in terms of #" & var & "#.", 2)
                Dim simp As StepHolder
                simp = New PolyOper(eqD, Me.probInfo).simplify
                simp.changeToHighSetMedLow("Simplify the result.")
                returnVal.merge(simp)
            Else
                ' var could not be eliminated, so an empty StepHolder is returned instead of a
                ' partial derivation.
                returnVal = New StepHolder(Nothing)
            End If
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' Forward u-substitution. It sets varV equal to subV, finds the differential relation, solves
    ''' it for dvar, rewrites the integrand in varV, simplifies, integrates in varV, substitutes
    ''' subV back and simplifies. saveItDontMultiplyThis names a substring held as "N" during the
    ''' rewriting and restored later; its default, "NOTHING", also turns on an extra simplify pass.
    ''' </summary>
    Public Function subRule(ByVal full As ComplexExprStr, ByVal var As String, ByVal subV As String, ByVal intStr As IntegralStr, _
                 ByVal noBar As Boolean, Optional ByVal saveItDontMultiplyThis As String = "NOTHING", Optional ByVal solveForVar As Boolean = False) As StepHolder

        ' An empty substitution returns an empty StepHolder.
        If subV = "" Then
            Return New StepHolder(Nothing)
        End If

        Dim returnVal As New StepHolder(Nothing)
        Dim varV As String
        Dim eqD As String
        Dim funcStr As String
        Dim intLine As String
        Dim dInside As StepHolder
        Dim derivVar As String
        Dim solvedVar As EquationStr

        ' Compared with leading plus signs removed, so +x and x count as the same.
        If New MathString(var).replaceFrontPlus = New MathString(subV).replaceFrontPlus Then
            returnVal.add("Can't use substitution method.", "Can't use the substitution method because the process has not removed all the #" & var & _
                "#'s from the integrand.", 2)
            Return returnVal
        End If

        If var = "u" Then
            varV = "v"
        Else
            varV = "u"
        End If

        eqD = varV & "=" & subV
        funcStr = eqD

        returnVal.add(eqD, "Replace #" & subV & "# with #" & varV & "# to simplify the integrand.", 1)

        Dim implicit As New ImplicitInfo
        implicit.isImplicitProb = True
        implicit.functionVar = varV
        implicit.respectToVar = var

        ' With solveForVar the substitution is solved for var and the solution differentiated with
        ' respect to varV; by default subV is differentiated with respect to var.
        If solveForVar Then
            returnVal.merge(New EquationOper(eqD, Me.probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
            If returnVal.last <> "" Then
                solvedVar = New EquationStr(CStr(returnVal.last))
                dInside = New PolyOper(solvedVar.rightSide.str, Me.probInfo, False, False, False, False, False, False, _
                                                    False, True, True, False, False, False, False).derivative(varV, New ImplicitInfo, New ArrayList)
            Else
                Return returnVal
            End If
        Else
            'make differential
            dInside = New PolyOper(subV, Me.probInfo, False, False, False, False, False, False, _
                                            False, True, True, False, False, False, False).derivative(var, New ImplicitInfo, New ArrayList)
        End If

        derivVar = New EquationStr(dInside.last).rightSide.str


        ' The derivative is simplified in placeholder form, and the simplified result replaces
        ' derivVar only if there is one.
        Dim sr21 As New StepReplacer
        Dim replacedin1 As String
        replacedin1 = sr21.replaceOutExpr(New ComplexPolyStr(derivVar))

        Dim simpd As StepHolder = New PolyOper(replacedin1, Me.probInfo).simplify

        For Each s As String In sr21.used
            simpd.replaceVarWithValue(s, sr21(s))
        Next

        eqD = simpd.last
        If eqD <> "" Then
            derivVar = eqD
        End If

        Dim eqS As String
        ' A derivative of +1 gives the bare relation du=dx. Example: subV +x+3 gives derivVar +1.
        If derivVar = "+1" Then
            eqS = "d" & varV & "=d" & var
        Else
            eqS = "d" & varV & "=" & derivVar & " d" & var
        End If

        returnVal.add(eqS, "Find an equation relating the value of #d" & var & "# to #d" & varV & "#.", 2)

        ' dvar is dvarV divided by the unsimplified derivative.
        If derivVar = "+1" Then
            eqD = "d" & var & "=+" & "d" & varV
        Else
            eqD = "d" & var & "=+" & "d" & varV & "/(" & New EquationStr(dInside.last).rightSide.str & ")"
        End If

        ' The differentials become single letters so EquationOper can solve for K. Example:
        ' "dx=+du/(+2x)" becomes "K=+J/(+2x)".
        eqD = eqD.Replace("d" & var, "K").Replace("d" & varV, "J")

        Dim sr2 As New StepReplacer
        eqD = sr2.replaceOutEq(New EquationStr(eqD))

        returnVal.add(eqD, "Since #" & eqS & "#, then #" & eqD & "#.", 1)

        Dim solved As StepHolder
        ' Solves the relation for K; its steps are demoted, with a labelled final step.
        solved = New EquationOper(eqD, Me.probInfo, "K", False, False, False, False, False, False).solve(False, False, False, False, False, False)
        solved.changeDetailLevel(3)
        solved.changeDetailLevelLastStep(1, "Solve the equation for #dx#.")
        solved.changeDetailLevelLastStep(2, "Solve the equation for #dx#.")
        returnVal.merge(solved)

        ' The replacer's placeholders are restored first, then J and K are turned back into the
        ' differentials.
        For Each a As String In sr2.used
            returnVal.replaceVarWithValue(a, sr2(a))
        Next

        returnVal.replaceVarWithValue("J", "d" & varV)
        returnVal.replaceVarWithValue("K", "d" & var)

        ' e1 is dvar=(expression in dvarV), which is multiplied into the integrand below.
        Dim e1 As New EquationStr(returnVal.last)

        Dim sr3 As New StepReplacer(False, False, "", False, False)
        Dim subPoly As String

        subPoly = sr3.replaceOutExpr(New ComplexExprStr(subV))

        ' First attempt: replace subV directly in the text of full, with the protected substring
        ' held as "N".
        eqD = full.str.Replace(saveItDontMultiplyThis, "N").Replace(subV, varV)
        ' If the text did not change, subV is searched for in the replaced form, and the
        ' placeholders are then expanded back in parentheses.
        If eqD = full.str Then
            eqD = sr3.replaceOutExpr(full)
            eqD = eqD.Replace(subPoly, varV)

            For Each c As String In sr3.used
                eqD = eqD.Replace(c, "(" & sr3(c) & ")")
            Next

            ' Still unchanged: solve varV=subV for var and replace every var with the solution.
            If eqD = full.str Then
                funcStr = New EquationOper(funcStr, Me.probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False).last
                eqD = full.str.Replace(saveItDontMultiplyThis, "N").Replace(var, "(" & New EquationStr(funcStr).rightSide.str & ")")
            End If
        End If

        ' A form that still contains var, and has no special content, is compressed into
        ' placeholders.
        If New ExprStr(eqD).hasVariable(var) And Not New ExprStr(eqD).hasSpecial Then
            eqD = sr3.replaceOutExpr(New ComplexExprStr(eqD))
        End If

        ' Multiplies by the dvar expression. The next line turns dvarV into "*1" and tidies the
        ' joins, in an order that matters. Example: "A*+du/(2x)" becomes "A*+*1/(2x)", then
        ' "A**1/(2x)", then "A*1/(2x)".
        eqD &= "*" & sr3.replaceOutExpr(e1.rightSide)

        'remove new var (d & varV)
        eqD = eqD.Replace("d" & varV, "*1").Replace("*/", "*1/").Replace(" ", "").Replace("*+", "*").Replace("**", "*")


        'remove *1 if at end of equation
        If eqD.EndsWith("*1") Then
            ' Trailing 1s and then the trailing "*" are removed, so "A*1" becomes "A".
            eqD = eqD.TrimEnd(New Char() {"1"c}).TrimEnd(New Char() {"*"c})
        End If

        ' A lone minus between two products gets an explicit 1.
        eqD = eqD.Replace("*-*", "*-1*")

        ' A second pass replaces any subV text that the earlier joins exposed.
        eqD = eqD.Replace(subV, varV)

        eqD = sr3.replaceOutExpr(New PolyStr(eqD))

        Dim intStr2 As New IntegralStr
        intStr2.rangeHigh = intStr.rangeHigh
        intStr2.rangeLow = intStr.rangeLow
        intStr2.frontTerm = intStr.frontTerm
        intStr2.var = varV
        ' The rewritten integrand shown as an integral in varV.
        intLine = intStr2(eqD, False)
        returnVal.add(intLine, "Replace the value found for #" & e1.leftSide.str & "# so that the integrand is in terms of #u#.", 2)


        Dim s2 As StepHolder = New PolyOper(eqD, Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify

        ' Restores placeholders, and "N" to the protected substring, in both the simplify steps
        ' and the steps gathered so far.
        For Each a As String In sr3.used
            s2.replaceVarWithValue(a, sr3(a))
            returnVal.replaceVarWithValue(a, sr3(a))
            returnVal.replaceVarWithValue("N", saveItDontMultiplyThis)
            s2.replaceVarWithValue("N", saveItDontMultiplyThis)
        Next

        ' The extra simplify pass runs only when nothing is being protected.
        If s2.last <> "" And saveItDontMultiplyThis = "NOTHING" Then
            s2.merge(New PolyOper(s2.last, Me.probInfo).simplify)
        End If


        s2.changeDetailLevel(3)

        s2.changeDetailLevelLastStep(2, "Simplify the integrand.")
        Dim a1 As Integer
        ' Every simplify step's text is rewrapped in integral notation.
        For a1 = 0 To s2.stepCount - 1
            s2(a1).stepText = intStr2(s2(a1).stepText, False)
        Next

        returnVal.merge(s2)

        ' The integrand is read back out of the last integral step and compressed again, so that
        ' subPoly can be matched textually and replaced with varV.
        If s2.last <> "" Then
            eqD = New IntegralStr(s2.last).integrand.str
        End If
        eqD = sr3.replaceOutExpr(New ComplexExprStr(eqD)).Replace(subPoly, varV)

        returnVal.add(intStr2(eqD, True), "Substitute in #" & varV & "=" & subPoly & "# to integrate in terms of #" & varV & "#", 2)

        ' Simplifies the substituted integrand and keeps the result when there is one.
        s2 = New PolyOper(eqD, Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify
        s2.changeDetailLevel(3)
        s2.changeDetailLevelLastStep(2, "Simplify the integrand.")
        For Each a As String In sr3.used
            s2.replaceVarWithValue(a, sr3(a))
        Next

        If s2.last <> "" Then
            eqD = s2.last
        End If

        If New ExprStr(eqD).hasVariable(var) Then
            Dim sas As String = eqD
            'try again to replace variable
            If Not full.hasTrig And Not full.hasLog Then
                ' When var remains and full has no trig or log, the substitution is solved for var
                ' and substituted again. This is skipped when var is under a root, is absent from
                ' the front expression, and the substitution contains a power.
                If Not (full.hasVarInRoot(var) And Not full.frontExpr.hasVariable(var) And funcStr.IndexOf("^") >= 0) Then
                    funcStr = New EquationOper(funcStr, Me.probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False).last
                    eqD = eqD.Replace(saveItDontMultiplyThis, "N").Replace(var, "(" & New EquationStr(funcStr).rightSide.str & ")")
                End If
            End If


            ' Last resort: multiply by varV/(subV). varV stands for subV, so the factor equals
            ' one, and simplifying can cancel subV into varV.
            If New ExprStr(eqD).hasVariable(var) Then
                eqD = sas
                eqD = eqD & "*" & varV & "/(" & subV & ")"
            End If
            s2.merge(New PolyOper(eqD, Me.probInfo).simplify)
        End If

        If s2.last <> "" Then
            eqD = s2.last
        End If

        Dim a2 As Integer
        ' Wraps these steps as integrals too before they are merged.
        For a2 = 0 To s2.stepCount - 1
            s2(a2).stepText = intStr2(s2(a2).stepText, False)
        Next

        returnVal.merge(s2)

        For Each a As String In sr3.used
            returnVal.replaceVarWithValue(a, sr3(a))
        Next

        returnVal.startPoly = ""
        returnVal.endPoly = ""

        ' The final integrand decides whether integration can go ahead.
        If returnVal.last <> "" Then
            eqD = New IntegralStr(returnVal.last).integrand.str
        End If

        ' var survived every attempt, so a refusal step is added instead of integrating.
        If New ExprStr(eqD).hasVariable(var) Then
            returnVal.startPoly = ""
            returnVal.add("Can't use substitution method.", "Can't use the substitution method because the process has not removed all the #" & var & _
                "#'s from the integrand.", 2)
        Else
            Dim integ As New StepHolder(Nothing)
            ' Integrates in varV over the new integral. noBar strips bar tags from those steps,
            ' and a doubled "=" left by merging is collapsed.
            integ = New PolyOper(eqD, Me.probInfo).integrate(varV, intStr2, True)
            If noBar Then
                integ.removeATagsBar()
            End If
            returnVal.merge(integ)
            returnVal.replaceVarWithValue("==", "=")

            ' Back-substitution. Parentheses around varV, with or without a plus sign, are removed
            ' first so the following Replace wraps it exactly once as (subV); "=" and A tags are
            ' then removed.
            eqD = New IntegralOper(Me.probInfo).removeAtags(returnVal.last.Replace("(" & varV & ")", varV).Replace("(+" & varV & ")", varV).Replace(varV, "(" & subV & ")").Replace("=", ""))

            Dim sr4 As New StepReplacer
            Dim unsimplified As String = eqD
            eqD = sr4.replaceOutExpr(New ComplexPolyStr(eqD))

            Dim resultSimp As New StepHolder(Nothing)
            ' A single term is factored and a multi-term result without fractions is simplified. A
            ' multi-term result with fractions is left alone, so resultSimp stays empty and the
            ' unsimplified text is used.
            If New ComplexPolyStr(eqD).numberOfTerms = 1 Then
                resultSimp = New PolyOper(eqD, Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).factor
            ElseIf Not New ComplexPolyStr(eqD).hasFraction Then
                resultSimp = New PolyOper(eqD, Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify
            End If

            For Each a As String In sr4.used
                resultSimp.replaceVarWithValue(a, sr4(a))
            Next

            Dim simpResult As String = resultSimp.last
            If simpResult <> "" Then
                eqD = simpResult
            Else
                eqD = unsimplified
            End If

            ' Nothing usable came back, so the derivation is replaced by a single refusal step.
            If eqD = "" Then
                returnVal = New StepHolder(Nothing)
                returnVal.startPoly = ""
                returnVal.add("Can't use substitution method.", "Can't use the substitution method because the process has not removed all the #" & var & _
                    "#'s from the integrand.", 2)
                Return returnVal
            End If

            ' Adds the constant of integration as a suffix unless it is already present.
            If eqD.IndexOf("PLUSC") < 0 Then
                returnVal.endPoly = "PLUSC"
            End If

            returnVal.add(eqD, "Replace #" & varV & "=" & subV & "# in the solved integral to find the solution in terms of #" & var & "#.", 2)

            ' A front coefficient other than one is multiplied through with one more simplify.
            If Not intStr.frontTerm.isOne Then
                s2 = New PolyOper(returnVal.last.Replace("=", ""), Me.probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify
                s2.changeDetailLevel(3)
                s2.changeDetailLevelLastStep(2, "Simplify the result.")
                s2.changeDetailLevelLastStep(1, "Simplify the result.")
                returnVal.merge(s2)
            End If
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' Runs integration by parts and, for the outermost call only, finishes by solving for the
    ''' integral when it reappears. The outermost call is the one that finds
    ''' probInfo.originalIntegral empty and records fullStr there.
    ''' </summary>
    Public Function intByPartsRepeat(ByVal u As String, ByVal dv As String, _
    ByVal var As String, ByVal intstr As IntegralStr, ByVal fullStr As String) As StepHolder
        Dim returnVal As New StepHolder(Nothing)
        Dim repeat As Boolean

        If probInfo.originalIntegral = "" Then
            repeat = True
            probInfo.originalIntegral = fullStr
        End If

        ' intByParts stops early when its second integral matches the recorded originalIntegral.
        returnVal.merge(Me.intByParts(u, dv, var, intstr, fullStr))

        If repeat Then
            ' With the result written as R, the steps are N=R-N, then 2N=R, then N=+(R)/2, where N
            ' is later replaced by the integral in intstr's notation.
            Dim a4 As String = returnVal.rightSide.Replace("PLUSC", "")
            Dim a5 As String
            Dim lastStep As StepHolder = New StepHolder(Nothing)
            a5 = "N=" & a4 & "-N"
            lastStep.add(a5, "Since the original integral has been repeated in the result, treat this as an equation and solve for the integral.", 2)

            lastStep.endPoly &= "PLUSC"

            a5 = "2N=" & a4
            lastStep.add(a5, "Move the integral to the left-hand side of the equation.", 2)
            a5 = "N=+(" & a4 & ")/2"
            lastStep.add(a5, "Divide each side of the equation by #2#", 2)
            lastStep.replaceVarWithValue("N", intstr(intstr.integrand.str, False))

            returnVal.merge(lastStep)
        End If


        Return returnVal
    End Function

    ''' <summary>
    ''' Shows the parts formula, finds du by differentiating u and v by integrating dv, forms uv-∫v
    ''' du, integrates the second integral unless it repeats the original, and simplifies uv minus
    ''' that result. The constant of integration is dropped from v and from the inner integral, and
    ''' is added once as a suffix.
    ''' </summary>
    Public Function intByParts(ByVal u As String, ByVal dv As String, _
                                   ByVal var As String, ByVal intstr As IntegralStr, ByVal fullStr As String) As StepHolder

        Dim returnVal As New StepHolder(Nothing)

        Dim step1 As String
        Dim splitIntStr As IntegralStr
        Dim integIntStr As IntegralStr
        Dim aaHold As StepHolder
        Dim eStepHolder As StepHolder

        Dim cVar As String
        Dim intV0 As String
        Dim derivU As String
        Dim intV As String
        Dim eH As StepHolder

        ' Integrals in the variables v and u, used to display the short forms ∫u dv and ∫v du.
        splitIntStr = New IntegralStr
        splitIntStr.var = "v"
        integIntStr = New IntegralStr
        integIntStr.var = "u"

        step1 = intstr("f(" & var & ")g'(" & var & ")", False) & "=f(" & var & ")g(" & var & ")-" & _
                intstr("f'(" & var & ")g(" & var & ")", False)
        returnVal.add(step1, "The formula for integration by parts is derived by re-arranging the product rule for differentiation.", 2)

        step1 = splitIntStr("u", False) & "=uv-" & integIntStr("v", False)
        returnVal.add(step1, "Let #u=f(" & var & ")# and #v=g(" & var & ")#.  Then #du=f'(" & _
                      var & ")d" & var & "# and #dv=g'(" & var & ")d" & var & "#, so by the substitution rule, the formula for " & _
                      "integration by parts becomes #" & step1 & "#.", 2)

        step1 = "u=" & u & ", dv=" & dv & "dx"
        returnVal.add(step1, "Break the integrand into two separate parts, #u# and #dv#.", 2)

        eStepHolder = New StepHolder(Nothing)

        ' du comes from the last step of u's derivative and v from integrating dv. Both are
        ' demoted to detail level 3 and neither is merged into the shown steps.
        eStepHolder.merge(New PolyOper(u, Me.probInfo).derivative(var, New ImplicitInfo, New ArrayList))
        eH = New PolyOper(dv, Me.probInfo).integrate(var, intstr, True)
        eH.removeATagsBar()
        eH.changeDetailLevel(3)
        eStepHolder.changeDetailLevel(3)
        derivU = New EquationStr(eStepHolder.last).rightSide.str


        ' integrate may end in an equation or in a bare expression, so the right side is taken
        ' only in the first case.
        If New MathString(eH.last).isEquation Then
            intV0 = New EquationStr(eH.last).rightSide.str
        Else
            intV0 = eH.last
        End If
        intV0 = intV0.Replace("PLUSC", "")
        intV = New IntegralOper(Me.probInfo).removeAtags(intV0)


        step1 &= "<N>" & "du=" & derivU & " d" & var & ", v=" & intV & "<n>"
        returnVal.add(step1, "Find #du# by differentiating #u#, and find #v# by integrating #dv#.", 2)

        ' Simplified products u·v and v·du, each falling back to a plain "*" product when
        ' simplifying gives no step.
        aaHold = New PolyOper("(" & u & ")(" & intV & ")", Me.probInfo, False, False, False, False, False, False, _
                              False, True, True, False, False, False, False).simplify

        eStepHolder = New PolyOper("(" & intV & ")(" & derivU & ")", Me.probInfo, False, False, False, False, False, False, _
                                   False, True, True, False, False, False, False).simplify

        If aaHold.last <> "" Then
            intV0 = aaHold.last
        Else
            intV0 = u & "*" & intV
        End If

        If eStepHolder.last <> "" Then
            cVar = eStepHolder.last
        Else
            cVar = intV & "*" & derivU
        End If

        step1 = intV0 & "-" & intstr(cVar, True)
        returnVal.add(step1, "Replace the values of #u#, #v#, and #du# in the formula for integration by parts.", 2)


        ' If v·du equals the original integral, compared through ExprStr.abs, the steps stop at
        ' uv-∫v du so that intByPartsRepeat can solve for the integral.
        If New ExprStr(cVar).abs = New ExprStr(Me.probInfo.originalIntegral).abs Then

            Return returnVal
        End If

        ' The second integral is integrated and its steps are merged, without bar tags.
        eH = New PolyOper(cVar, Me.probInfo).integrate(var, intstr, True)
        returnVal.add(intstr(cVar, True), "Solve the second half of the integration by parts formula by finding #" & intstr(cVar, True) & "#.", 2)
        eH.removeATagsBar()
        returnVal.merge(eH)
        If New MathString(eH.last).isEquation Then
            cVar = New EquationStr(eH.last).rightSide.str
        Else
            cVar = eH.last
        End If
        cVar = New IntegralOper(Me.probInfo).removeAtags(cVar)
        ' PLUSC and any trailing minus signs are removed before the result is placed in
        ' parentheses after uv-.
        cVar = cVar.Replace("PLUSC", "").TrimEnd(New Char() {"-"c})
        step1 = intV0 & "-(" & cVar & ")"
        returnVal.endPoly = "PLUSC"
        returnVal.add(step1, "Replace the solved integral back in the formula for integration by parts.", 2)

        aaHold = New PolyOper(step1, Me.probInfo, False, False, False, False, True, False, _
                              False, True, True, False, False, False, False).simplify

        aaHold.changeDetailLevel(3)
        aaHold.changeDetailLevelLastStep(2, "Simplify the result.")
        aaHold.changeDetailLevelLastStep(1, "Simplify the result.")

        returnVal.merge(aaHold)

        Return returnVal
    End Function

    ''' <summary>
    ''' Ratio test: L is the limit of a(var+1)/a(var) as var tends to lim. The argument is built
    ''' with evaluate, simplified for the limit, then evaluated with LimitOper.
    ''' </summary>
    Public Function ratioTest(ByVal full As ComplexExprStr, ByVal var As String, _
    ByVal start As String, ByVal lim As String) As StepHolder
        Dim returnVal As New StepHolder(Nothing)
        Dim step1 As String
        Dim limstr As String
        Dim step2 As String
        Dim bc As StepHolder
        Dim blah As ExprStr
        Dim num As Single

        step1 = "L=LIMIT" & var & ":" & lim & ",a<S>n+1<s>/a<S>n<s>ENDLIMIT"

        returnVal.add(step1, "Use the ratio test, for convergence of the series.  If #L<1#, the series absolutely converges.  If #L>1#, the series diverges.", 2)

        ' The next term is full with var replaced by var+1, divided by full itself.
        step2 = New ComplexExprStr(full.str).evaluate(var, var & "+1", False)
        step2 = "(" & step2 & ")/(" & full.str & ")"


        limstr = "LIMIT" & var & ":" & lim & ","
        returnVal.startPoly = limstr
        returnVal.endPoly = "ENDLIMIT"
        returnVal.add(step2, "Setup the ratio test for the series.", 1)

        ' Simplify steps show at level 3, with a labelled summary at the medium and low levels.
        bc = New PolyOper(step2, Me.probInfo).simplifyForLimit(var)
        bc.changeToHighSetMedLow("Simplify the argument of the limit.")
        returnVal.merge(bc)

        returnVal.startPoly = ""
        returnVal.endPoly = ""

        returnVal.merge(New LimitOper(returnVal.last, Me.probInfo).evaluateLimit(False))
        blah = New ExprStr(returnVal.last)

        ' A limit that still has a variable (constants aside) cannot be classified, so it is
        ' reported and the problem is marked complete.
        If blah.hasVariableNoConst = False Then
            ' L is reduced to a Single. Example: 1/2 gives 0.5, which is below 1, so the series is
            ' reported convergent.
            num = blah.makeDecimalAndSimplify(False)
            If num < 1 Then
                returnVal.add("Convergent", "Since #L=" & blah.str & "<1# the series is convergent by the ratio test.", 2)
                returnVal.problemComplete = True
            ElseIf num > 1 Then
                returnVal.add("Divergent", "Since #L=" & blah.str & ">=1# the series is divergent by the ratio test.", 2)
                returnVal.problemComplete = True
            Else
                ' L equal to 1 settles nothing, so an empty StepHolder is returned and the caller
                ' can try another method.
                returnVal = New StepHolder(Nothing)
            End If
        Else
            returnVal = New StepHolder(Nothing)
            returnVal.add("Limit can't be evaluated.", "Since there are variables remaining in the evaluated limit, it cannot be evaluated.", 2)
            returnVal.problemComplete = True
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' Root test: finds a factor whose base and exponent both contain var, raises full to the
    ''' reciprocal of that exponent, simplifies, and takes the limit as var tends to lim. L is
    ''' classified as in ratioTest. If no such factor exists, the result is empty.
    ''' </summary>
    Public Function rootTest(ByVal full As ComplexExprStr, ByVal var As String, _
    ByVal start As String, ByVal lim As String) As StepHolder

        Dim returnVal As New StepHolder(Nothing)
        Dim contain As String
        Dim inside As String
        Dim step1 As String
        Dim cha1 As String
        Dim bc As ExprStr
        Dim num As Single
        Dim fac1 As FactorStr

        ' Numerator factors are checked first and denominator factors after, and the last match
        ' found is the one kept.
        For Each fac1 In full.numerator.getFactors
            If fac1.power.hasVariable(var) = True And fac1.insideParen.hasVariable(var) = True Then
                contain = fac1.power.str
                inside = fac1.insideParen.str
            End If
        Next

        For Each fac1 In full.denominator.getFactors
            If fac1.power.hasVariable(var) = True And fac1.insideParen.hasVariable(var) = True Then
                contain = fac1.power.str
                inside = fac1.insideParen.str
            End If
        Next

        If contain <> "" Then
            ' The reciprocal of the exponent is simplified. Example: exponent n gives the
            ' simplified form of +(1)/(n).
            cha1 = New PolyOper("+(1)/(" & contain & ")", Me.probInfo).simplify.last
            step1 = "+(" & full.str & ")^" & cha1 & "^"
            returnVal.merge(New PolyOper(step1, Me.probInfo).simplify)
            ' The simplified power is wrapped in LIMIT...ENDLIMIT markup with var and lim and
            ' passed to LimitOper.
            returnVal.merge(New LimitOper("LIMIT" & var & ":" & lim & "," & returnVal.last & "ENDLIMIT", Me.probInfo).evaluateLimit(False))
            bc = New ExprStr(returnVal.last)
            If bc.hasVariableNoConst = False Then
                num = bc.makeDecimalAndSimplify(False)

                ' Below 1 means convergent, above 1 divergent, and exactly 1 gives an empty
                ' result.
                If num < 1 Then
                    returnVal.add("Convergent", "Since #L=" & bc.str & "<1# the series is convergent by the ratio test.", 2)
                    returnVal.problemComplete = True
                ElseIf num > 1 Then
                    returnVal.add("Divergent", "Since #L=" & bc.str & ">=1# the series is divergent by the ratio test.", 2)
                    returnVal.problemComplete = True
                Else
                    returnVal = New StepHolder(Nothing)
                End If
            Else
                returnVal = New StepHolder(Nothing)
                returnVal.add("Limit can't be evaluated.", "Since there are variables remaining in the evaluated limit, it cannot be evaluated.", 2)
                returnVal.problemComplete = True
            End If
        End If

        Return returnVal
    End Function

End Class
