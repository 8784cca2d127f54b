''' <summary>
''' ComplexFactorStr deals with string objects that have multiple factors
''' with parentheses and trig, root and log terms.
''' </summary>
Public Class ComplexFactorStr : Inherits AlgStr
    Public Enum ComplexFactorType : frontOnly : singleFactor : multipleFactors : End Enum ' kinds of factored term (values a guess: no caller names one)

    ''' <summary>
    ''' Cache for allFactors. An empty string counts as "not yet computed", so a string with no
    ''' factor text is scanned again on every call.
    ''' </summary>
    Private _allFactors As String
    ''' <summary>
    ''' Cache for getFactors. The first call returns its own list and stores a shallow
    ''' ArrayList.Clone here. Later calls return this stored list itself.
    ''' </summary>
    Private _getFactors As ArrayList
    ''' <summary>
    ''' Written by the isFactored getter when ComplexFactorOper.factor yields a non-empty last step,
    ''' so reading isFactored can change this field.
    ''' </summary>
    Public factorResult As StepHolder ' doesn't really belong here, but refactored out of actual factor process. if the stephandler sets this, the isFactored call just returns false for now.
    '==========================================================================================
    ' FOR Rational expression poly
    '==========================================================================================
    Public Function identifyAllRootsInside() As ArrayList
        ' Collects the radicand text of every root factor. For other non-special factors, it
        ' reparses the parenthesised contents as a ComplexPolyStr and gathers the roots found
        ' inside them. Factors flagged special add nothing.
        Dim qList As New ArrayList
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isRootFactor Then
                qList.Add(New RootTermStr(aFactor.str).insideRootStr)
            ElseIf Not aFactor.isSpecialFactor Then
                For Each aTerm As String In New ComplexPolyStr(aFactor.insideParen.str).identifyAllRootsInside
                    qList.Add(aTerm)
                Next
            End If
        Next
        Return qList
    End Function

    Public ReadOnly Property safeForDenom() As Boolean
        Get
            ' The checks run in order. Any one of these makes the value unsafe: more than one
            ' top-level term, any text between factor groups (getInsideTerms), or a leading "-" or
            ' "*" operator.
            If New PolyStr(str).numberOfTerms > 1 Then Return False
            If hasInsideTerms Then Return False
            If oper = "-" Or oper = "*" Then Return False
            Return True
        End Get
    End Property

    Default Public ReadOnly Property order(ByVal var As String) As String
        Get
            Dim aStr As String = str
            ' The order is read from the simplified form when PolyOper.simplify produces a last
            ' step. When that step is empty, the raw string is used unchanged.
            Dim stepH As StepHolder = New PolyOper(str, probInfo).simplify
            If Not stepH.last = "" Then
                aStr = stepH.last
            End If
            Return New PolyStr(aStr).order(var)
        End Get
    End Property


    Public ReadOnly Property frontTerm() As TermStr
        Get
            Dim aMath As MathChar, inExponent As MathBoolean, inSpecial As Boolean
            Dim completeTerm As String = ""
            aMath = New MathChar
            Dim polyV = New PolyStr(str)
            inExponent = New MathBoolean
            Dim parenDepth As Integer = 0
            Dim inRoot As Boolean
            ' Several plain terms with no parentheses, abs or root have no common front term, so
            ' an empty term is returned.
            If polyV.numberOfTerms > 1 And polyV.hasParen = False And polyV.hasAbs = False And polyV.hasRoot = False Then
                Return New TermStr("")
            ElseIf polyV.numberOfTerms = 1 And polyV.hasParen = False And polyV.hasRoot = False And polyV.hasAbs = False And polyV.hasSpecial = False Then ' only one term and no parentheses...
                Return New TermStr(str) 'this was returning -2x - 2x^2 in X^2-4 
            End If
            ' Copies characters until the first paren, abs, root or open-special sign met outside
            ' an exponent. For instance, "3x(2x+1)" stops at "(" and returns "3x".
            For i As Integer = 0 To str.Length - 1
                Dim tg As New TagStr(initStr.subString(i, 3))
                aMath = New MathChar(str.Chars(i))
                ' A caret flips inExponent only at depth 0 and outside specials. The characters
                ' between two such carets are treated as exponent text, so a "(" there does not
                ' end the front term.
                If aMath.isExponent And inSpecial = False And parenDepth = 0 Then : inExponent.reverseBoolean()
                ElseIf aMath.isOpenSpecial Then : inSpecial = True
                ElseIf aMath.isCloseSpecial Then : inSpecial = False
                ElseIf aMath.isRoot And inExponent.val Then : inRoot = True
                ElseIf aMath.isOpenParen Then : parenDepth += 1 'inside, doesn't matter if we only break out if parenDepth = 0 and is operator
                ElseIf aMath.isCloseParen Then : parenDepth -= 1
                End If
                If (aMath.isOpenParen Or aMath.isAbs Or aMath.isRoot Or aMath.isOpenSpecial) And inExponent.val = False Then 'here's the difference
                    ' If the collected text contains ";", only the expression's leading operator
                    ' is returned as the front term.
                    If completeTerm.IndexOf(";") >= 0 Then
                        Return New TermStr(oper) ' even if open paren don't break if it's an exponent
                    Else
                        Return New TermStr(completeTerm)
                    End If
                End If
                completeTerm &= aMath.str
            Next
            ' Applies the same ";" rule when the scan reaches the end. The exception is when a
            ' root sign was met inside an exponent, in which case the collected text is kept.
            If completeTerm.IndexOf(";") >= 0 And inRoot = False Then
                completeTerm = oper
            End If

            Return New TermStr(completeTerm)
        End Get
    End Property

    Public ReadOnly Property hasInsideTerms() As Boolean
        Get
            ' True when getInsideTerms finds any text lying between the top-level factor groups of
            ' allFactors.
            If getInsideTerms.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public Function getInsideTerms() As ArrayList
        '2^x - 2^x-1 + 3^x + 3 +3 <-- in order to process power and parentheses must identify the terms not factors for reconstruct.
        Dim aMath As MathChar, insidePower As MathBoolean, insideAbs As MathBoolean, insideRoot As MathBoolean, inExponent As Boolean
        Dim tmpString As String, insideParen As Integer, nextTerm As Boolean
        Dim inSpecial As Boolean
        Dim foundFirstTerm As Boolean, inTerm As Boolean, thisTerm As MathChar  ' 3^(2x-2)%(3^2x-2)
        aMath = New MathChar
        insideAbs = New MathBoolean
        insideRoot = New MathBoolean
        insidePower = New MathBoolean
        thisTerm = New MathChar
        Dim allTerms As New ArrayList
        ' Scans with one character of lookahead. aMath is the character being processed and
        ' thisTerm is the next one. The first pass handles the empty starting MathChar, and the
        ' final character is added after the loop.
        For Each tmpChar As String In allFactors.ToCharArray
            If thisTerm IsNot Nothing Then ' multi-charactered var issue solved after inserting braces. interdependency... might solve interface function or something. can't "String proof"
                Dim lastTerm As MathChar = aMath
                aMath = thisTerm
                thisTerm = New MathChar(tmpChar)

                If aMath.isOpenParen Then
                    insideParen += 1
                ElseIf aMath.isCloseParen Then
                    insideParen -= 1
                ElseIf aMath.isAbs Then
                    insideAbs.reverseBoolean()
                ElseIf aMath.isOpenSpecial Then
                    inSpecial = True
                ElseIf aMath.isCloseSpecial Then
                    inSpecial = False
                ElseIf aMath.isRoot Then
                    insideRoot.reverseBoolean()
                ElseIf aMath.isExponent Then
                    ' VB's And binds tighter than Or. This reads as (a ")" just before and depth
                    ' 0) or (a root that just closed and depth 0). Either way, the caret raises a
                    ' power on a whole group.
                    If lastTerm.isCloseParen And insideParen = 0 Or lastTerm.isRoot And Not insideRoot.val And insideParen = 0 Then
                        inExponent = True
                    End If
                    insidePower.reverseBoolean()
                End If
                ' Split points are only taken at top level. A group that closes without a
                ' following caret ends the term, as does the caret that closes a group's exponent.
                ' A closing special ends it only while a group is being read.
                If insideParen = 0 Then
                    If aMath.isCloseParen And Not thisTerm.isExponent And insideRoot.val = False And Not insideAbs.val And Not inSpecial Then
                        nextTerm = True
                    ElseIf Not insideRoot.val And aMath.isRoot And Not thisTerm.isExponent Then
                        nextTerm = True
                    ElseIf Not insideAbs.val And aMath.isAbs And Not thisTerm.isExponent Then
                        nextTerm = True
                    ElseIf Not insidePower.val And aMath.isExponent And inExponent And Not insideRoot.val And Not insideAbs.val Then
                        nextTerm = True
                    ElseIf aMath.isCloseSpecial And inTerm Then ' a function group is a factor (as in getFactors), not an inside term
                        nextTerm = True
                    End If
                End If
                ' A top-level group opening outside an exponent starts a factor region. Text is
                ' not collected while inside one.
                If aMath.isOpenParen And insideParen = 1 And inSpecial = False And insidePower.val = False Then
                    inTerm = True
                ElseIf aMath.isOpenSpecial And insideParen = 0 And insidePower.val = False Then
                    inTerm = True
                ElseIf aMath.isRoot And insideRoot.val And insideParen = 0 Then
                    inTerm = True
                ElseIf aMath.isAbs And insideAbs.val And insideParen = 0 Then
                    inTerm = True
                End If
                ' Only characters outside factor groups are collected. The inside terms are
                ' therefore the pieces of text found between the groups.
                If Not nextTerm And Not inTerm Then tmpString &= aMath.str
                ' When a group starts, the text gathered so far is flushed as one TermStr.
                If inTerm And Not tmpString = "" Then
                    allTerms.Add(New TermStr(tmpString))
                    tmpString = ""
                End If
                ' After a split, the flags are cleared so that the next group or gap starts fresh.
                If nextTerm Then
                    nextTerm = False
                    inTerm = False
                    inExponent = False ' just should be reset with each term split match lastterm not always mathchar
                    foundFirstTerm = True
                End If
            Else
                thisTerm = New MathChar(tmpChar)
            End If
        Next
        ' And binds tighter than Or. A final term is added when text is pending, or when the scan
        ' ended outside a group after at least one split. The lookahead character still
        ' unprocessed is added to it.
        If Not tmpString = "" Or (inTerm = False And nextTerm = False) And foundFirstTerm Then
            tmpString &= thisTerm.str
            allTerms.Add(New TermStr(tmpString))
        End If
        Return allTerms
    End Function

    Public ReadOnly Property factorCount() As Integer
        Get
            ' Runs getFactors, which scans the string only on its first call.
            Return getFactors.Count
        End Get
    End Property
    ''' <summary>
    ''' This subtracts the number of root factors from the factor count.
    ''' </summary>
    Public ReadOnly Property nonRootFactorCount() As Integer
        Get
            Dim rootCount As Integer = 0
            For Each aFactor As FactorStr In getFactors()
                If aFactor.isRootFactor Then rootCount += 1
            Next
            Return factorCount() - rootCount
        End Get
    End Property

    Public Function getFactor(ByVal which As Integer) As FactorStr
        ' Returns an empty FactorStr when there are no factors. With factors present, an index
        ' outside the list makes the ArrayList indexer throw.
        Dim arrayFactors As ArrayList = getFactors()
        If arrayFactors.Count > 0 Then : Return arrayFactors(which)
        Else : Return New FactorStr("")
        End If
    End Function
    ''' <summary>
    ''' This function returns an array list of the factors in the string.
    ''' </summary>
    ''' <returns>an ArrayList of Factor objects</returns>
    ''' <remarks></remarks>
    Public Function getFactors() As ArrayList
        ' Later calls return the cached list without rescanning.
        If Not _getFactors Is Nothing Then
            Return _getFactors
        End If
        Dim factorList As New ArrayList
        Dim aMath As MathChar, inExponent As Boolean, insideRoot As MathBoolean, inAbs As MathBoolean
        Dim inSpecial As Integer
        Dim inTerm, nextTerm As Boolean, inExponentBuild As MathBoolean, factorStr As String, insideParen As Integer
        aMath = New MathChar
        inAbs = New MathBoolean
        insideRoot = New MathBoolean
        inExponentBuild = New MathBoolean
        Dim thisFactor As MathChar
        thisFactor = New MathChar
        Dim printFactors As ArrayList
        printFactors = New ArrayList
        ' Uses the same one-character lookahead as getInsideTerms. Here specials are counted as a
        ' nesting depth, and a closing special can end a factor.
        For Each tmpChar As String In allFactors().ToCharArray
            If thisFactor IsNot Nothing Then
                Dim lastFactor As MathChar = aMath
                aMath = thisFactor
                thisFactor = New MathChar(tmpChar)
                If aMath.isOpenParen Then
                    insideParen += 1
                ElseIf aMath.isCloseParen Then
                    insideParen -= 1
                ElseIf aMath.isOpenSpecial Then
                    inSpecial += 1
                ElseIf aMath.isCloseSpecial Then
                    inSpecial -= 1
                ElseIf aMath.isAbs Then
                    inAbs.reverseBoolean()
                ElseIf aMath.isRoot Then
                    insideRoot.reverseBoolean()
                ElseIf aMath.isExponent Then
                    ' As in getInsideTerms, this means either ")" at depth 0 or a root that just
                    ' closed at depth 0, so the exponent belongs to the preceding group.
                    If lastFactor.isCloseParen And insideParen = 0 Or lastFactor.isRoot And Not insideRoot.val And insideParen = 0 Then
                        inExponent = True
                    End If
                    inExponentBuild.reverseBoolean()
                End If
                ' Factors end only at top level, outside specials. A group that closes with no
                ' caret after it ends a factor, so "(x+1)^..." keeps its exponent attached until
                ' the closing caret of that exponent.
                If insideParen = 0 And inSpecial = 0 Then
                    If (aMath.isCloseParen Or aMath.isCloseSpecial) And Not thisFactor.isExponent And insideRoot.val = False And Not inAbs.val Then
                        nextTerm = True
                    ElseIf Not insideRoot.val And aMath.isRoot And Not thisFactor.isExponent Then
                        nextTerm = True
                    ElseIf Not inAbs.val And aMath.isAbs And Not thisFactor.isExponent Then
                        nextTerm = True
                    ElseIf Not inExponentBuild.val And aMath.isExponent And inExponent And Not insideRoot.val And Not inAbs.val Then
                        nextTerm = True
                    End If
                End If
                ' Collection starts at the opening sign of a top-level group. Text between one
                ' factor's end and the next group (a bare variable or "*") is not part of any
                ' factor.
                If aMath.isOpenParen And insideParen = 1 And inSpecial = 0 And inExponentBuild.val = False Then
                    inTerm = True
                ElseIf aMath.isOpenSpecial And inSpecial = 1 And inExponentBuild.val = False Then
                    inTerm = True
                ElseIf aMath.isRoot And insideRoot.val And insideParen = 0 And inSpecial = 0 Then
                    inTerm = True
                ElseIf aMath.isAbs And inAbs.val And insideParen = 0 And inSpecial = 0 Then
                    inTerm = True
                End If
                If inTerm Then factorStr &= aMath.str
                If nextTerm Then
                    ' The id is the factor's position in the list. getPrecedingFactors,
                    ' getRemainingFactors and isEquivalent use it as an index.
                    Dim newF As FactorStr = New FactorStr(factorStr)
                    newF.id = factorList.Count
                    factorList.Add(newF)
                    factorStr = ""
                    nextTerm = False
                    inTerm = False
                    inExponent = False ' just should be reset with each term split match lastterm not always mathchar
                End If
            Else
                thisFactor = New MathChar(tmpChar)
            End If
        Next
        ' A factor still open at the end receives the lookahead character that the loop never
        ' processed.
        If Not factorStr = "" Then
            factorStr &= thisFactor.str
            Dim newF As FactorStr = New FactorStr(factorStr)
            newF.id = factorList.Count
            factorList.Add(newF)
        End If
        _getFactors = factorList.Clone
        Return factorList
    End Function
    Public Function getPrecedingFactors(ByVal currentFactor As Integer) As String
        Dim returnStr As String = ""
        ' Returns an empty string unless the inherited parenDepth is above 0 or hasRoot is true.
        ' Otherwise it joins the text of factors 0 through currentFactor-1.
        If parenDepth > 0 Or hasRoot Then
            Dim allFactors As ArrayList = getFactors()
            For i As Integer = 0 To currentFactor - 1
                returnStr &= allFactors(i).str
            Next
        End If
        Return returnStr
    End Function

    Public Function getPrecedingFactors(ByVal currentFactor As FactorStr) As String
        Dim returnStr As String = ""
        ' Uses the factor's id as its position. For factors A, B, C, passing B (id 1) yields "A".
        Return getPrecedingFactors(currentFactor.id)
    End Function

    Public Function getRemainingFactors(Optional ByVal currentFactor As Integer = 0) As String
        Dim returnStr As String = ""
        ' Starts at currentFactor itself, so 0 joins every factor. The same depth or root
        ' condition applies as in getPrecedingFactors.
        If parenDepth > 0 Or hasRoot Then
            Dim allFactors As ArrayList = getFactors()
            For i As Integer = currentFactor To allFactors.Count - 1
                returnStr &= allFactors(i).str
            Next
        End If
        Return returnStr
    End Function

    Public Function getRemainingFactors(ByVal currentFactor As FactorStr) As String
        Dim returnStr As String = ""
        ' Starts one past the given factor. For factors A, B, C, passing B yields "C".
        Return getRemainingFactors(currentFactor.id + 1)
    End Function


    Public Function getAfterFactors() As String
        Dim allFactors As ArrayList = getFactors()
        Return ""
    End Function
    ''' <summary>
    ''' All factors is important because very large numbers 3x^2/12ab(3-4x^2) require
    ''' us to reassemble the string without the frontTerm.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function allFactors() As String
        ' Keeps everything from the first top-level fraction tag, paren, abs, root or open special
        ' outside an exponent to the end of the string. newTerm never resets, so later front-like
        ' text is kept too. For instance, "3x(2x+1)" gives "(2x+1)".
        If Not _allFactors = "" Then Return _allFactors
        Dim aMath As MathChar, newTerm As Boolean, inExponent As MathBoolean
        Dim varChar As MathChar
        aMath = New MathChar
        Dim polyV = New PolyStr(str) 'how can I make sure the terms are actually sorted here? I think hasexponent branch makes sure they don't disappear by being reconstructed as a poly unaware of proper order, but
        ' one would think it would come out in proper order already?
        varChar = New MathChar
        inExponent = New MathBoolean
        Dim parenDepth As Integer = 0
        Dim factorText As String = ""
        For i As Integer = 0 To str.Length - 1
            ' Reads three characters of initStr at this position so that a fraction opening tag
            ' can be recognised.
            Dim tg As New TagStr(initStr.subString(i, 3))
            aMath = New MathChar(str.Chars(i))
            ' Depth is updated before the caret test, so the "(" of "^(...)" does not count as top
            ' level for the caret.
            If aMath.isOpenParen Then : parenDepth += 1
            ElseIf aMath.isCloseParen Then : parenDepth -= 1
            End If
            If aMath.isExponent And parenDepth = 0 Then : inExponent.reverseBoolean()
            End If
            If (tg.isOpenFrac Or aMath.isOpenParen Or aMath.isAbs Or aMath.isRoot Or aMath.isOpenSpecial) And inExponent.val = False Then
                newTerm = True
            End If
            If newTerm Then : factorText &= aMath.str
            End If
            varChar = aMath
        Next
        _allFactors = factorText
        Return factorText
    End Function

    Public Function hasNegExp() As Boolean ' test this and exponent not -1
        For Each aFactor As FactorStr In getFactors()
            ' True when the first expression inside a factor's exponent has a "-" operator.
            If aFactor.power.insideParen.getExpr(0).oper = "-" Then Return True
        Next
        Return False
    End Function

    Public Function hasFracExp() As Boolean
        Dim bFound As Boolean
        For Each aFactor As FactorStr In getFactors()
            ' Or is not short-circuiting, so every factor's hasFracExp is evaluated even after a
            ' true one.
            bFound = bFound Or aFactor.hasFracExp
        Next
        Return bFound
    End Function

    Public Function prepFactor() As String
        Dim frontTermOperating As String = frontTerm.str
        Dim remTerm As String
        ' Index 0 asks for all factors. This still gives an empty string when the depth or root
        ' condition in getRemainingFactors fails.
        remTerm = getRemainingFactors(0) 'first arg is 0 as special case both ways you want all the factors. 
        If remTerm <> "" Then
            ' The front term is dropped when the remaining text has several top-level terms and
            ' neither marker is present. InStr returns 0 when a marker is absent, so "<= 0" means
            ' "absent".
            If New PolyStr(remTerm).numberOfTerms > 1 And InStr(frontTermOperating, "<C><X>") <= 0 And InStr(remTerm, "<X>") <= 0 Then 'this isn't foolproof.
                frontTermOperating = "" 'doing this for special case condition stuff in factor.
                'check and see if this is still adding a +1 somewhere particularly in the poly order 
            End If 'in other words, this doesn't fix all cases. what about x*y-ah-x*z+ah
        End If
        ' A front term of one is left out. If both parts are empty the result is "+1". For
        ' instance, front "3x" with remaining "(x+1)" gives "3x(x+1)".
        If frontTermOperating = "" Or frontTermOperating = "+1" Or frontTermOperating = "1" Then
            If remTerm <> "" Then
                prepFactor = remTerm
            Else
                prepFactor = "+1"
            End If
        Else
            If remTerm = "" Then
                prepFactor = frontTermOperating
            Else
                prepFactor = frontTermOperating & remTerm
            End If
        End If
    End Function

    Public ReadOnly Property isJustLogTerm() As Boolean
        Get
            ' True for exactly one factor with a front term of one, where that factor, checked
            ' through hasLogFactor, is a log.
            If frontTerm.isOne And factorCount = 1 And hasLogFactor() Then Return True
            Return False
        End Get
    End Property

    Public Function frontTermOnly() As Boolean
        ' True when there are no factors and the front term is not one.
        If Not frontTerm.isOne And factorCount = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function singleFactorOnly() As Boolean
        ' True for one factor with a front term of one, as in "(x+1)".
        If frontTerm.isOne And factorCount = 1 Then Return True
        Return False
    End Function

    Public Function hasTrigFactor() As Boolean
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isTrigFactor Then Return True
        Next
        Return False
    End Function

    Public Function hasTrigFactor(ByVal type As String) As Boolean
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isTrigFactor() Then
                ' Compares the TrigTermStr type text of each trig factor with the given type. The
                ' first match returns true.
                If New TrigTermStr(aFactor.str).type = type Then Return True 'sincosine case
            End If
        Next
        Return False
    End Function

    Public Function hasRootFactor() As Boolean
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isRootFactor Then Return True
        Next
        Return False
    End Function

    Public Function hasLogFactor() As Boolean
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isLogFactor Then Return True
        Next
        Return False
    End Function
    Public Function hasVarInLogFactor(ByVal var As String) As Boolean
        For Each aFactor As FactorStr In getFactors()
            ' Requires both conditions on the same factor. A log factor without the variable does
            ' not count.
            If aFactor.isLogFactor And aFactor.hasVariable(var) Then Return True
        Next
        Return False
    End Function
    Public Function hasVarInTrigFactor(ByVal var As String) As Boolean
        For Each aFactor As FactorStr In getFactors()
            ' Requires both conditions on the same factor, as in hasVarInLogFactor.
            If aFactor.isTrigFactor And aFactor.hasVariable(var) Then Return True
        Next
        Return False
    End Function
    Public Function isZero() As Boolean ' this isn't in fractionStr and it should be
        ' Zero when there are no factors and the front term is zero. A lone factor with a front
        ' term of one is zero when its inside is zero. Anything else is treated as nonzero.
        If frontTermOnly() And frontTerm.isZero Then
            Return True
        ElseIf singleFactorOnly() Then
            If getFactor(0).insideParen.isZero Then Return True
            Return False
        Else
            Return False
        End If
    End Function

    Public Function isOne() As Boolean
        ' One when there are no factors and the front term is one, or when there is a lone factor
        ' whose inside is one and that is not a root factor.
        If factorCount() = 0 And frontTerm.isOne Then
            Return True
        ElseIf singleFactorOnly() Then ' weird case. no frontterm, x*(3)
            If getFactor(0).insideParen.isOne And Not getFactor(0).isRootFactor Then Return True
            Return False ' as with a value, maybe should split superstr into value and complex
        Else
            Return False
        End If
    End Function

    Public ReadOnly Property oper() As String
        Get
            'Only appropriate to find the operator of this factor IF the front term is One! 
            Return New ExprStr(str).oper
        End Get
    End Property

    Public ReadOnly Property allSingleTermFactors()
        Get
            Dim allSingleTerms As Boolean = True
            If factorCount > 0 Then
                For Each aFactor As FactorStr In getFactors()
                    ' False when there are no factors. Otherwise, each factor's contents must be
                    ' one term with no nested parentheses.
                    If Not (aFactor.insideParen.numberOfTerms = 1 And aFactor.insideParen.parenDepth = 0) Then allSingleTerms = False
                Next
            Else
                allSingleTerms = False
            End If
            Return allSingleTerms
        End Get
    End Property

    Public ReadOnly Property isFactored(ByVal inFraction As Boolean) As Boolean
        Get
            Dim completelyFactored As Boolean = True

            ' An expression with no variable is always reported as not factored.
            If hasVariable Then
                For Each aFactor As FactorStr In getFactors()
                    ' A log factor is factored when LogExprOper.factor returns it unchanged or
                    ' returns nothing.
                    If aFactor.isLogFactor Then
                        Dim logF As New LogTermStr(aFactor.str)
                        'Test for the right arguments here, need to test factoring not simplifying.
                        Dim logTest As StepHolder = New LogExprOper(aFactor.str, probInfo, False, False).factor
                        If Not logTest.last = aFactor.str And Not logTest.last = "" Then
                            completelyFactored = False
                            Exit For
                        End If
                    ElseIf aFactor.insideParen.parenDepth > 0 Then 'single var might have something that isn't factored
                        If aFactor.insideParen.numberOfTerms > 1 Then
                            completelyFactored = False
                            Exit For
                        Else
                            completelyFactored = completelyFactored And New ComplexFactorStr(aFactor.insideParen.str).isFactored(inFraction)
                            If Not completelyFactored Then Exit For
                        End If
                    Else
                        ' A plain factor passes when SimplePolyOper.factor leaves its contents
                        ' unchanged or returns nothing.
                        Dim polyTest As StepHolder = New SimplePolyOper(aFactor.insideParen.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factor
                        If Not polyTest.last = aFactor.insideParen.str And Not polyTest.last = "" Then
                            completelyFactored = False
                            Exit For
                        End If
                    End If
                Next
                ' Runs even after all factors pass. Any non-empty result from factoring the whole
                ' expression marks it unfactored and is kept in factorResult.
                Dim complexF As StepHolder = New ComplexFactorOper(str, probInfo, inFraction, False).factor
                If complexF.last <> "" Then
                    factorResult = complexF
                    completelyFactored = False
                End If
            Else
                completelyFactored = False
            End If
            Return completelyFactored

        End Get
    End Property

    Public ReadOnly Property isFactoredOneLevel() As Boolean
        Get
            ' Only checks that the whole string is a single top-level term. The contents of the
            ' factors are not examined.
            If New PolyStr(str).numberOfTerms() > 1 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public Function getExprExceptVar(ByVal var As String) As String
        Dim aTerm As New TermStr
        aTerm = frontTerm
        ' Starts from the front term's coefficient text.
        Dim aStr As String = aTerm.value.ToString
        If aTerm.hasVariable(var) Then
            For Each aVar As String In aTerm.varList
                ' Only variables outside exponents are copied, so the a in "a^x" is kept while the
                ' x in its exponent is not treated as a variable of the term.
                If aTerm.hasVariableNotInExp(aVar) Then ' (a^x) * 4^x
                    If Not aVar = var Then
                        ' A bare "+1" coefficient becomes "+" so that appending a variable gives
                        ' "+b" rather than "+1b".
                        If aStr = "+1" Then : aStr = "+"
                        End If
                        ' CChar takes only the first character of aVar when looking up its power.
                        aStr &= aVar & aTerm.getPowerWithCarets(CChar(aVar))
                    End If
                End If
            Next
        Else : aStr &= aTerm.vars
        End If
        For Each aFactor As FactorStr In getFactors()
            ' Every factor that does not contain var is appended whole, power included.
            If Not aFactor.hasVariable(var) Then
                If aStr = "+1" Then : aStr = "+"
                End If
                aStr &= aFactor.str
            End If
        Next
        Return aStr
    End Function
    Public Function isEquivalent(ByVal factor As ComplexFactorStr) As Boolean
        ' VB array bounds are upper indices, so each array has factorCount+1 slots indexed by
        ' factor id.
        Dim factorsUsed1(factorCount()) As Boolean, factorsUsed2(factor.factorCount()) As Boolean
        ' Factor counts and front terms must match before any pairing is tried. A mismatch returns
        ' False at once.
        If factor.factorCount = factorCount() And factor.frontTerm.isEquivalentTo(frontTerm) Then
            For Each thisFactor As FactorStr In getFactors()
                For Each compFactor As FactorStr In factor.getFactors()
                    ' Each factor is paired with at most one not yet used factor on the other
                    ' side. The result requires every factor on both sides to be paired, with
                    ' base and exponent both equivalent.
                    If Not factorsUsed2(compFactor.id) And thisFactor.insideParen.isEquivalentTo(compFactor.insideParen) And thisFactor.power.insideParen.isEquivalentTo(compFactor.power.insideParen) Then
                        factorsUsed1(thisFactor.id) = True
                        factorsUsed2(compFactor.id) = True
                        Exit For
                    End If
                Next
            Next
        Else : Return False
        End If
        Dim allFactor1Used, allFactor2Used As Boolean
        allFactor1Used = True
        allFactor2Used = True
        ' Pairing is greedy: each factor takes the first unused match. Both sides are checked so
        ' that a duplicate factor cannot match the same partner twice.
        For Each aFactor As FactorStr In getFactors()
            allFactor1Used = allFactor1Used And factorsUsed1(aFactor.id)
        Next
        For Each aFactor As FactorStr In factor.getFactors()
            allFactor2Used = allFactor2Used And factorsUsed2(aFactor.id)
        Next
        Return allFactor1Used And allFactor2Used
    End Function

    Public Function hasFactor(ByVal fact As FactorStr) As Boolean
        For Each aFactor As FactorStr In getFactors()
            ' Compares only the base inside the parentheses, so "(x+1)^2" matches "(x+1)".
            If aFactor.insideParen.isEquivalentTo(fact.insideParen) Then Return True
        Next
        Return False
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
