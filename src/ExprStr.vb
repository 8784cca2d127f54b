' Wraps algebra text in classes that split it into a leading operator, a numerator and a
' denominator, and answer questions about each part. ExprBase adds sign handling, bracket and
' division-symbol choice, and scans of fraction tags on top of AlgStr. ExprStr builds TermStr
' parts from the text, rewrites the text in place through cleanFraction and addFracMarkers, and
' converts between decimals and fractions. FrontExprStr tidies a leading fraction, and the Abs
' classes pull out the text before, inside and after a pair of bars. Rewriting methods store the
' new text in _initStr, so later reads see the changed form.
Imports LybraVb.basConstants
Imports LybraVb.basEnums

Imports algebra2Solved06.basSageEnums
Imports algebra2Solved06.basFactorEnums

Public Class ExprBase
 Inherits AlgStr
 Public Sub New(ByVal inTxt As String)
  MyBase.New(inTxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
 ''' <summary>
 ''' Drops a leading minus and returns the rest in addplus form. Text without a leading minus is
 ''' returned as its own addplus form, so the result never keeps a front "-" taken from the raw
 ''' text.
 ''' </summary>
 Public Function abs() As String
  If Left(_initStr.str, 1) = "-" Then
   Return New MathString(Right(_initStr.str, _initStr.str.Length - 1)).addplus
  Else
   Return _initStr.addplus
  End If
 End Function
 ''' <summary>
 ''' Strips the first character of the addplus form, taken as the sign. If what remains still opens
 ''' with "*", the raw text is used instead: its first character is dropped along with every plus
 ''' and minus sign in it. Empty text gives "".
 ''' </summary>
 Public Function absNoSign() As String
  If str <> "" Then
   Dim exprAbs As String = Right(_initStr.addplus, _initStr.addplus.Length - 1)
   If Left(exprAbs, 1) = "*" Then
    Return Right(_initStr.str, _initStr.str.Length - 1).Replace("+", "").Replace("-", "")
   Else
    Return exprAbs
   End If
  Else
   Return ""
  End If
 End Function
 ''' <summary>
 ''' The sign is read from the addplus form, and the first character of that form is replaced.
 ''' </summary>
 Protected Function changeSignStr() As String
  If Left(_initStr.addplus, 1) = "+" Then
   Return "-" & Right(_initStr.addplus, _initStr.addplus.Length - 1)
  Else
   Return "+" & Right(_initStr.addplus, _initStr.addplus.Length - 1)
  End If
 End Function
 Public ReadOnly Property oper() As String
  Get
   If _initStr.str <> "" Then
    Dim char0 As MathChar
    ' When the text opens with a fraction tag, the operator is read at index 3 instead of 0.
    ' Empty text gives "", and a first character that is no operator counts as "+".
    If New TagStr(initStr.subString(0, 3)).isOpenFrac Then
     char0 = New MathChar(_initStr.str.Chars(3))
    Else
     char0 = New MathChar(_initStr.str.Chars(0))
    End If

    If char0.isOperator Then
     Return char0.str
    Else
     Return "+"
    End If
   Else
    Return ""
   End If
  End Get
 End Property
 ''' <summary>
 ''' True for a "-" operator, or for a "*" operator whose second character is "-", as in "*-2". A
 ''' "*" operator without that minus falls out of the getter with the default False.
 ''' </summary>
 Public ReadOnly Property isNegative() As Boolean
  Get
   If Me.oper = "-" Then
    Return True
   ElseIf Me.oper = "*" Then
    If str.Length > 1 Then
     If str.Chars(1) = "-" Then
      Return True
     End If
    End If
   Else
    Return False
   End If
  End Get
 End Property
 Public Function removeMultDot() As TermStr
  Return New TermStr(str.TrimStart("*"))
 End Function
 ''' <summary>
 ''' Picks whichever bracket kind occurs more often in the text. Ties, including text with no
 ''' brackets at all, go to the round bracket; getCloseParen applies the same rule to closing
 ''' brackets.
 ''' </summary>
 Public ReadOnly Property getOpenParen() As String
  Get
   If initStr.charCount("(") >= initStr.charCount("[") Then
    Return "("
   Else
    Return "["
   End If
  End Get
 End Property
 Public ReadOnly Property getCloseParen() As String
  Get
   If initStr.charCount(")") >= initStr.charCount("]") Then
    Return ")"
   Else
    Return "]"
   End If
  End Get
 End Property
 ''' <summary>
 ''' The brace wins whenever hasDivision holds. Otherwise a slash counts only past the first
 ''' character, because IndexOf must be above 0, so "/2" gives "".
 ''' </summary>
 Public ReadOnly Property divSymbol() As String
  Get
   If hasDivision Then
    Return "{"
   ElseIf str.IndexOf("/") > 0 Then
    Return "/"
   Else
    Return ""
   End If
  End Get
 End Property
 ''' <summary>
 ''' True only when the text that getDenominator returns reads as a fraction in its own right; a
 ''' fraction inside the numerator does not count.
 ''' </summary>
 Public ReadOnly Property isMultiLevel() As Boolean
  Get
   If New ExprStr(_initStr.getDenominator).isFraction Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property
 ''' <summary>
 ''' Splits the inner fraction text from getInsideFracMark at every "/" and keeps the pieces in
 ''' their original order.
 ''' </summary>
 Public Function getEachLevel() As ArrayList
  Dim listOfFracs As New ArrayList
  Dim word As String
  For Each word In Split(getInsideFracMark, "/")
   listOfFracs.Add(word)
  Next
  Return listOfFracs
 End Function
 ''' <summary>
 ''' Walks the text with a three-character window and uses fracCount as the fraction-tag depth.
 ''' After each tag, the index jumps past that tag's other two characters. Characters are kept only
 ''' while the depth is at least 1, so only the content of the outer fraction is returned, with
 ''' nested tags written back as "&lt;F&gt;" and "&lt;f&gt;". Text of 8 characters or fewer gives
 ''' "".
 ''' </summary>
 Public Function getInsideFracMark() As String
  Dim fracCount As Integer
  If str.Length > 8 Then
   ' Windows start no later than four characters from the end, so a closing tag that ends the text
   ' is never read and adds nothing.
   For p As Integer = 0 To str.Length - 1 - 3
    Dim tagTxt As TagStr = New TagStr(initStr.subString(p, 3))
    Dim isOpen, isClose As Boolean
    isOpen = False
    isClose = False
    If tagTxt.isOpenFrac Then
     fracCount = fracCount + 1
     p = p + 2
     isOpen = True
    ElseIf tagTxt.isCloseFrac Then
     fracCount = fracCount - 1
     p = p + 2
     isClose = True
    End If
    ' The second test skips the tag that has just raised the depth to 1, which is the outermost
    ' opening tag. The outermost closing tag drops the depth to 0 and fails the first test.
    If fracCount >= 1 And Not (tagTxt.isOpenFrac And fracCount = 1) Then
     If isOpen Then
      getInsideFracMark = getInsideFracMark & "<F>"
     ElseIf isClose Then
      getInsideFracMark = getInsideFracMark & "<f>"
     Else
      getInsideFracMark = getInsideFracMark & str.Chars(p)
     End If
    End If
   Next
  Else
   getInsideFracMark = ""
  End If
 End Function
 Public ReadOnly Property hasOneHalfPower() As Boolean
  Get
   ' And binds tighter than Or here. So "1)/(2" anywhere is enough on its own, while "1/2" needs a
   ' caret as well, and both of those must sit past index 0.
   If str.IndexOf("1)/(2") >= 0 Or str.IndexOf("1/2") > 0 And str.IndexOf("^") > 0 Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property
 ''' <summary>
 ''' Parses the text as a ComplexExprStr and answers True at the first complex feature found. That
 ''' is any factor in the numerator or denominator, a log factor, absolute-value bars per hasABS, a
 ''' root factor, or a nested fraction. Empty text is never complex.
 ''' </summary>
 Public ReadOnly Property isComplex() As Boolean
  Get
   If str = "" Then
    Return False
   Else
    Dim cfe As New ComplexExprStr(str)
    If cfe.numerator.factorCount > 0 Or cfe.denominator.factorCount > 0 Then
     Return True
    ElseIf cfe.hasLogFactor Then
     Return True
    ElseIf hasABS = True Then
     Return True
    ElseIf cfe.hasRootFactor Then
     Return True
    ElseIf cfe.isMultiLevel Then
     Return True
    Else
     Return False
    End If
   End If
  End Get
 End Property
 Public ReadOnly Property hasFracMarks() As Boolean
  Get
   ' Equal counts of "<F>" and "/", including zero of each, count as already marked. This is the
   ' test that stops addFracMarkers from wrapping the text a second time.
   If initStr.charCount("<F>") = initStr.charCount("/") Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property
End Class

Public Class FrontExprStr
 Inherits ExprStr
 Public Sub New(ByVal initstr As String)
  MyBase.New(initstr)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
 ''' <summary>
 ''' A bare sign numerator gains a 1. A denominator of "1", "+1", "+" or "" is dropped, so numerator
 ''' "-" over denominator "+1" gives "-1". Otherwise the parts are joined with "/" and "/+" is cut
 ''' to "/". The result also replaces the stored text.
 ''' </summary>
 Public Function cleanFrontExpr() As String
  Dim frontText As String
  If numerator.str = "-" Or numerator.str = "+" Then
   frontText = numerator.str & "1"
  Else
   frontText = numerator.str
  End If
  If denominator.str = "1" Or denominator.str = "" Or denominator.str = "+1" Or denominator.str = "+" Then
   cleanFrontExpr = frontText
  ElseIf denominator.str = "" Then
  Else
   cleanFrontExpr = frontText & "/" & denominator.str
  End If
  _initStr.str = cleanFrontExpr.Replace("/+", "/")
  Return _initStr.str
 End Function
End Class

Public Class ExprStr
 Inherits ExprBase
 ''' <summary>
 ''' numerator is held in _num and built again after cleanFraction or addFracMarkers rewrite the
 ''' text; denominator is built anew on every read.
 ''' </summary>
 Dim _num As TermStr
 Dim _den As TermStr
 ''' <summary>
 ''' Only a fraction without marks is rewritten: operator, "&lt;F&gt;", the numerator without its
 ''' front operator, "/", the denominator, then "&lt;f&gt;". So a numerator with oper "-" and
 ''' remaining text "3" over "4" gives "-&lt;F&gt;3/4&lt;f&gt;". The stored text is replaced and
 ''' _num is cleared; any other input comes back unchanged.
 ''' </summary>
 Public Function addFracMarkers() As String
  If isFraction Then
   If hasFracMarks = False Then
    Dim exprString As String = numerator.oper & "<F>" & numerator.removeFrontOper & "/" & denominator.str & "<f>"
    initStr.str = exprString
    _num = Nothing
    Return exprString
   End If
  End If
  Return str
 End Function
 ''' <summary>
 ''' Unlike addFracMarkers, this leaves the stored text alone and does not look at hasFracMarks.
 ''' </summary>
 Public ReadOnly Property strF() As String
  Get
   If isFraction Then
    Return "<F>" & str & "<f>"
   Else
    Return str
   End If
  End Get
 End Property
 ''' <summary>
 ''' Finds a fraction by search. With deci as the fractional part, it tries each denominator d from
 ''' 2 to 100 and numerator n up to CInt(deci*d)+1. The first n/d that rounds like deci wins and
 ''' gives (d*int+n)/d, signed and then reduced by SimpleExprOper. For "1.25" with 3 places: d=2
 ''' tries 0.5, d=3 tries 0.333 and 0.667, and d=4 with n=1 matches, giving "+5/4" before reduction.
 ''' </summary>
 Public Function convertDecFrac() As ExprStr
  Dim returnExpr As ExprStr
  Dim roundVar As Integer
  Dim fracText As String
  ' Never rounds to fewer than 3 places, whatever gRoundVar holds.
  If gRoundVar >= 3 Then
   roundVar = gRoundVar
  Else
   roundVar = 3
  End If
  Dim decimalNum As Double = Math.Abs(Math.Round(CDbl(str), roundVar))
  ' A whole number has no "." in its string form and is returned rounded to 6 places. A value
  ' whose magnitude rounds to 1 becomes "+1" or "-1", taken from the sign of the original text.
  If InStr(CStr(decimalNum), ".") > 0 Then
   If Math.Round(Math.Abs(decimalNum), roundVar) = 1 Then
    If CDbl(str) > 0 Then
     fracText = "+1"
    Else
     fracText = "-1"
    End If
    returnExpr = New ExprStr(fracText)

   Else
    Dim fractionChecker As Integer
    fractionChecker = 6
    Dim numbers() As String = Split(CStr(decimalNum), ".")
    Dim int As String = numbers(0)
    Dim dec As String = numbers(1)
    Dim deci As Single = CSng(decimalNum - CDbl(int))
    For d As Long = 2 To 100
     For n As Long = 1 To CInt((deci * d)) + 1
      If CSng(Math.Round(CDbl((n / d)), roundVar)) = CSng(Math.Round(CDbl(deci), roundVar)) Then

       fracText = CStr(d * CDbl(int) + n) & "/" & CStr(d)

       ' decimalNum is an absolute value, so the sign has to come from the text through
       ' isNegative.
       If isNegative Then
        fracText = "-" & fracText
       Else
        fracText = "+" & fracText
       End If

       Dim reduce As New SimpleExprOper(fracText, probInfo, False, False, False, False)
       Dim stepH As StepHolder = reduce.reduce
       If stepH.last <> "" Then
        fracText = stepH.last
       End If
       returnExpr = New ExprStr(fracText)
       ' Leaves both loops on the first match. With no match up to 100, the rounded decimal is
       ' returned.
       GoTo endF
      End If
     Next n
    Next d
    returnExpr = New ExprStr(CStr(Math.Round(CDbl(str), roundVar)))
   End If
  Else
   returnExpr = New ExprStr(CStr(Math.Round(CDbl(str), 6)))
  End If
endF:
  Return returnExpr
 End Function
 ''' <summary>
 ''' For a fraction whose text has no decimal yet, ".0" is inserted after every slash, so "1/4"
 ''' reaches PolyOper as "1.0/4". Text that is not a fraction is copied unchanged into a new
 ''' ExprStr.
 ''' </summary>
 Public Function convertToDec() As ExprStr
  If isFraction Then
   If initStr.hasDecimal = False Then
    Return New ExprStr(New PolyOper(str.Replace("/", ".0/"), probInfo).simplify().last)
   Else
    Return New ExprStr(New PolyOper(str, probInfo).simplify().last)
   End If
  Else
   Return New ExprStr(str)
  End If
 End Function
 Public ReadOnly Property numerator() As TermStr
  Get
   If _num Is Nothing Then
    _num = New TermStr(_initStr.getNumerator)
   End If
   Return _num
  End Get
 End Property
 ''' <summary>
 ''' Empty text yields an empty term without calling getDenominator. Every read builds a new object,
 ''' so isFraction and the other denominator tests parse the text again each time.
 ''' </summary>
 Public ReadOnly Property denominator() As TermStr
  Get
   If str <> "" Then
    Return New TermStr(_initStr.getDenominator)
   Else
    Return New TermStr("")
   End If
  End Get
 End Property
 ''' <summary>
 ''' Any non-empty denominator counts, including "1" or "+"; cleanFraction is what removes such
 ''' trivial denominators.
 ''' </summary>
 Public ReadOnly Property isFraction() As Boolean
  Get
   If denominator.str <> "" Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property
 Public Function hasVarInDenom(ByVal var As String) As Boolean
  If denominator.hasVariable(var) Then
   Return True
  Else
   Return False
  End If
 End Function
 Public Function hasVarInDenom() As Boolean
  If denominator.hasVariable Then
   Return True
  Else
   Return False
  End If
 End Function
 Public Function isPerfectRoot(ByVal inpow As String) As Boolean
  If numerator.isPerfectRoot(CInt(inpow)) And denominator.isPerfectRoot(CInt(inpow)) Then
   Return True
  Else
   Return False
  End If
 End Function
 ''' <summary>
 ''' Tries indexes from the larger getMaxPower of the two parts down to 2 and returns, as text, the
 ''' first one isPerfectRoot accepts. "0" means none was found, which includes the case where the
 ''' larger power is below 2.
 ''' </summary>
 Public Function getPerfectRoot() As String
  Dim maxPower As String
  If numerator.getMaxPower > denominator.getMaxPower Then
   maxPower = CStr(numerator.getMaxPower)
  Else
   maxPower = CStr(denominator.getMaxPower)
  End If
  Dim p As Integer
  For p = CInt(maxPower) To 2 Step -1
   If isPerfectRoot(p) Then
    Return CStr(p)
   End If
  Next p
  Return CStr(0)
 End Function
 ''' <summary>
 ''' Swaps the parts and keeps the numerator's operator in front. The old denominator, or "1" when
 ''' there is none, becomes the new numerator, and the old unsigned numerator becomes the
 ''' denominator unless it is "1". So oper "-" with absNoSign "2" over "3" gives "-3/2".
 ''' </summary>
 Public Function invert() As String
  If denominator.str <> "" Then
   invert = numerator.oper & denominator.str
   If numerator.absNoSign <> "1" Then
    invert = invert & "/" & numerator.absNoSign
   End If
  Else
   invert = numerator.oper & "1"
   If numerator.absNoSign <> "1" Then
    invert = invert & "/" & numerator.absNoSign
   End If
  End If
 End Function
 Public Function isNegOne() As Boolean
  If numerator.isNegOne And denominator.isOne Then
   Return True
  Else
   Return False
  End If
 End Function
 ''' <summary>
 ''' Matches only when a sign or "*" comes right before MIXED and ENDMIXED closes the text; text
 ''' that opens with MIXED and no sign does not match.
 ''' </summary>
 Public Function isMixedNumber() As Boolean
  If (str.StartsWith("+MIXED") Or _
  str.StartsWith("-MIXED") Or _
  str.StartsWith("*MIXED")) _
  And str.EndsWith("ENDMIXED") Then
   Return True
  Else
   Return False
  End If
 End Function
 Public Function isOne() As Boolean
  ' The str test keeps empty text from counting as one, whatever its parts report.
  If numerator.isOne And denominator.isOne And str <> "" Then
   Return True
  Else
   Return False
  End If
 End Function
 Public Function isZero() As Boolean
  ' Decided by the numerator alone; the denominator is not consulted.
  If numerator.isZero Then
   Return True
  Else
   Return False
  End If
 End Function

 Public Function changeSign() As ExprStr
  Return New ExprStr(changeSignStr)
 End Function
 Public ReadOnly Property isReducable() As Boolean
  Get
   Dim returnValue As Boolean = True
   ' A part that is only a bare sign holds no number, and either such part makes the whole
   ' expression not reducible.
   If numerator.str = "+" Or numerator.str = "-" Then returnValue = False
   If denominator.str = "+" Or denominator.str = "-" Then returnValue = False
   Return returnValue
  End Get
 End Property
 ''' <summary>
 ''' Turns degenerate fraction text into a normal form. Bare signs gain a 1, and the trivial
 ''' denominators "1", "+1", "+" and "" are dropped. Otherwise the parts are joined with "{" when
 ''' hasDivision holds and with "/" when it does not. The result, with "/+" and "{+" shortened and
 ''' put in addplus form, replaces the stored text, and _num is cleared.
 ''' </summary>
 Public Function cleanFraction() As String
  Dim numeratorText As String = numerator.str
  If numerator.str = "-" Then numeratorText = numerator.str & "1"
  Dim cleanStr As String
  If str = "+/+" Then
   cleanStr = "+1"
  ElseIf str = "+/" Then
   cleanStr = "+1"
  ElseIf str = "*/" Then
   cleanStr = "*1"
  End If
  If str = "+{+" Then
   cleanStr = "+1"
  ElseIf str = "+{" Then
   cleanStr = "+1"
  ElseIf str = "*{" Then
   cleanStr = "*1"
  End If
  If str.StartsWith("/") Then cleanStr = "+1" & cleanStr
  If numeratorText = "*" Then numeratorText = "*1"
  If numeratorText = "+" Then numeratorText = "+1"
  If numeratorText = "" Then numeratorText = "1"
  If denominator.str = "1" Or denominator.str = "" Or denominator.str = "+1" Or denominator.str = "+" Then
   cleanStr = numeratorText
  ElseIf denominator.str = "" Then
  Else
   If hasDivision Then
    cleanStr = numeratorText & "{" & denominator.str
   Else
    cleanStr = numeratorText & "/" & denominator.str
   End If
  End If
  Dim tmpExpr As New ExprStr(cleanStr)

  ' When the new numerator has variables and a value of -1, the "1" after the first "-1" is
  ' removed, so "-1x" becomes "-x"; cleanStr starts with numeratorText, so the same index applies
  ' to both.
  If tmpExpr.numerator.vars <> "" And tmpExpr.numerator.value.isNegOne Then
   Dim negOneAt As Integer = numeratorText.IndexOf("-1")
   If negOneAt >= 0 Then cleanStr = cleanStr.Remove(negOneAt + 1, 1)
  End If
  _initStr.str = New MathString(cleanStr.Replace("/+", "/").Replace("{+", "{")).addplus
  _num = Nothing
  Return _initStr.str
 End Function

 ''' <summary>
 ''' Joins the value forms of both parts and leaves out the slash when the denominator value prints
 ''' as "", "1" or "+1".
 ''' </summary>
 Public Function valueStr() As String
  Dim numer As String = numerator.value.ToString
  Dim denom As String = denominator.value.ToString
  Dim outStr As String = numer
  If denom <> "" And denom <> "+1" And denom <> "1" Then
   outStr = numer & "/" & denom
  End If
  Return outStr
 End Function

 ''' <summary>
 ''' returnVal starts False, so this and the next three properties are plain Or tests over both
 ''' parts; hasFracExp also checks the value forms of both parts.
 ''' </summary>
 Public ReadOnly Property hasComplexExp() As Boolean
  Get
   Dim returnVal As Boolean
   returnVal = returnVal Or numerator.hasComplexExp Or _
     denominator.hasComplexExp
   Return returnVal
  End Get
 End Property
 Public ReadOnly Property hasFracExp() As Boolean
  Get
   Dim returnVal As Boolean
   returnVal = returnVal Or numerator.hasFracExp Or _
     denominator.hasFracExp Or _
     numerator.value.hasFracExp Or _
     denominator.value.hasFracExp
   Return returnVal
  End Get
 End Property
 Public ReadOnly Property hasNegExp() As Boolean
  Get
   Dim returnVal As Boolean
   returnVal = returnVal Or numerator.hasNegExp Or _
     denominator.hasNegExp
   Return returnVal
  End Get
 End Property
 Public ReadOnly Property hasExp() As Boolean
  Get
   Dim returnVal As Boolean
   returnVal = returnVal Or numerator.hasExp Or _
     denominator.hasExp
   Return returnVal
  End Get
 End Property
 ''' <summary>
 ''' Looks for a variable character right after a closing fraction tag, taking the three characters
 ''' before each position as the tag. Only fractions longer than 8 characters are scanned, and
 ''' finding no match leaves the default False.
 ''' </summary>
 Public Function hasTrailingVar() As Boolean
  If isFraction And str.Length > 8 Then
   For p As Integer = 4 To str.Length - 1
    Dim tagTxt As TagStr = New TagStr(initStr.subString(p - 3, 3))
    Dim currentChar As MathChar = New MathChar(str.Chars(p))
    Dim isOpen, isClose As Boolean
    isOpen = False
    isClose = False
    If currentChar.isVariable Then
     If tagTxt.isCloseFrac Then
      Return True
     End If
    End If
   Next
  End If
 End Function
 ''' <summary>
 ''' Once a variable is found right after a closing fraction tag, that character and every character
 ''' after it are appended. The result is therefore the whole tail that starts at that variable, and
 ''' it stays Nothing when there is no such variable.
 ''' </summary>
 Public Function getTrailingVar() As String
  Dim foundClose As Boolean
  If isFraction And str.Length > 8 Then
   For p As Integer = 4 To str.Length - 1
    Dim tagTxt As TagStr = New TagStr(initStr.subString(p - 3, 3))
    Dim currentChar As MathChar = New MathChar(str.Chars(p))
    Dim isOpen, isClose As Boolean
    isOpen = False
    isClose = False
    If currentChar.isVariable Then
     If tagTxt.isCloseFrac Then
      foundClose = True
     End If
    End If
    If foundClose Then getTrailingVar += currentChar.str
   Next
  End If
 End Function
 ''' <summary>
 ''' Removes the given variable from each part through TermStr. A bare "-" left in the numerator
 ''' becomes "-1" so the sign keeps a coefficient.
 ''' </summary>
 Public Function getExprExceptVar(ByVal var As String) As String
  Dim num As String = numerator.getExprExceptVar(var)
  If num = "-" Then num = "-1"
  If isFraction Then
   Return num & "/" & denominator.getExprExceptVar(var)
  Else
   Return num
  End If
 End Function
 Public ReadOnly Property strNoPower() As String
  Get
  End Get
 End Property

 ''' <summary>
 ''' Compares both texts after replaceFrontPlus, so a leading plus makes no difference. This text
 ''' being a bare "+" also matches an expression that comes out as "1" after replaceFrontPlus.
 ''' </summary>
 Public ReadOnly Property isEquivalentTo(ByVal expr As ExprStr) As Boolean
  Get
   Dim exprStr As ExprStr = expr
   If exprStr.initStr.replaceFrontPlus = initStr.replaceFrontPlus Then
    Return True
   ElseIf str = "+" And exprStr.initStr.replaceFrontPlus = "1" Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property

 Public Sub New(ByVal inTxt As String)
  MyBase.New(inTxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
End Class

Public Class AbsBase
 Inherits AlgStr
 Public Sub New(ByVal intxt As String)
  MyBase.New(intxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
 ''' <summary>
 ''' Each bar flips insideAbsVal, and the loop leaves when the flag turns False again. Characters
 ''' are kept while the flag is True, with the bars left out, so only the first pair of bars counts.
 ''' </summary>
 Public ReadOnly Property insideAbs() As ComplexPolyStr
  Get
   Dim insideAbsVal As New MathBoolean
   Dim numTxt, currentChar As String
   For Each currentChar In str.ToCharArray
    If currentChar = "|" Then
     insideAbsVal.reverseBoolean()
     If insideAbsVal.val = False Then Exit For
    End If
    If insideAbsVal.val Then
     If currentChar <> "|" Then
      numTxt = numTxt & currentChar
     End If
    End If
   Next
   Return New ComplexPolyStr(numTxt)
  End Get
 End Property
 ''' <summary>
 ''' Everything up to the first bar, or the whole text when there is none.
 ''' </summary>
 Public ReadOnly Property beforeAbs() As String
  Get
   Dim insideAbsVal As New MathBoolean
   Dim numTxt, currentChar As String
   For Each currentChar In str.ToCharArray()
    If currentChar = "|" Then
     Exit For
    End If
    numTxt = numTxt & currentChar
   Next
   Return numTxt
  End Get
 End Property
 ''' <summary>
 ''' The first bar sets beforeInt1 and the second sets afterInt. From then on every character that
 ''' is not a bar is kept, so "2|x|+3" gives "+3", and a third bar is dropped rather than starting a
 ''' new pair.
 ''' </summary>
 Public ReadOnly Property afterAbs() As String
  Get
   Dim beforeInt1, afterInt As Boolean
   Dim currentChar, befAbs As String
   For Each currentChar In str.ToCharArray()
    If currentChar = "|" Then
     If beforeInt1 Then
      afterInt = True
     Else
      beforeInt1 = True
     End If
    End If
    If afterInt Then
     If currentChar <> "|" Then befAbs = befAbs & currentChar
    End If
   Next
   Return befAbs
  End Get
 End Property
End Class

Public Class AbsExprStr
 Inherits AbsBase
 Public Sub New(ByVal intxt As String)
  MyBase.New(intxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
 ''' <summary>
 ''' Unlike ExprStr, both parts are rebuilt from the stored text on every read, and no check is made
 ''' for empty text first; ComplexAbsExprStr does the same with ComplexFactorStr parts.
 ''' </summary>
 Public ReadOnly Property numerator() As TermStr
  Get
   Return New TermStr(_initStr.getNumerator)
  End Get
 End Property
 Public ReadOnly Property denominator() As TermStr
  Get
   Return New TermStr(_initStr.getDenominator)
  End Get
 End Property
End Class

Public Class ComplexAbsExprStr
 Inherits AbsBase
 Public Sub New(ByVal intxt As String)
  MyBase.New(intxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
 Public ReadOnly Property numerator() As ComplexFactorStr
  Get
   Return New ComplexFactorStr(_initStr.getNumerator)
  End Get
 End Property
 Public ReadOnly Property denominator() As ComplexFactorStr
  Get
   Return New ComplexFactorStr(_initStr.getDenominator)
  End Get
 End Property
End Class
