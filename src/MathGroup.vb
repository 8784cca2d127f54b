' Reads root notation out of algebra text. RootBase finds the radicand, the index written between
' semicolons (2 when none is written) and its name, and the bracket type around the radicand.
' RootExprStr adds the text before and after the root, the numerator and denominator as
' RootTermStr, the leading operator, and a rebuilt root string of the form "~;index;radicand~".
' The classes hold no fields, so each property is an independent read of the stored text.
Imports LybraVb.basConstants
Imports LybraVb.basEnums

Imports algebra2Solved06.basSageEnums
Imports algebra2Solved06.basFactorEnums
Imports algebra2Solved06.basMathGroup

Public Class RootBase
 Inherits AlgStr
 ''' <summary>
 ''' Tracks bracket depth in numPara and flips a per-depth flag in tmpArray at each root mark,
 ''' collecting characters while the depth-0 flag is set. tmpArray covers depths 0 to 9 only. The
 ''' mark itself and the ";index;" section, toggled by hasPara2 at depth 0, are left out. A caret
 ''' outside brackets toggles hasRoot2, and while it is set, brackets count into inPara and root
 ''' marks are ignored.
 ''' </summary>
 Public ReadOnly Property insideRootStr() As String
  Get
   Dim co As New MathChar
   Dim numTxt As String
   Dim hasRoot2 As New MathBoolean
   Dim hasPara2 As New MathBoolean
   Dim inPara As Integer
   Dim hasRoot As Boolean
   Dim tmpArray As New ArrayList
   Dim currentChar As String

   For p As Integer = 0 To 9
    tmpArray.Add(False)
   Next
   Dim numPara As Integer
   If initStr.hasRoot Then
    For Each currentChar In _initStr.str.ToCharArray()
     co = New MathChar(currentChar)
     If co.isRoot And Not hasRoot2.val Then
      If tmpArray(numPara) = True Then
       tmpArray(numPara) = False
      Else
       tmpArray(numPara) = True
      End If
      If numPara = 0 Then hasRoot = True
     ElseIf co.isOpenParen And hasRoot2.val Then
      inPara += 1
     ElseIf co.isOpenParen Then
      numPara += 1
     ElseIf co.isCloseParen And hasRoot2.val Then
      inPara -= 1
     ElseIf co.isCloseParen Then
      numPara -= 1
     ElseIf co.str = ";" And numPara = 0 Then
      hasPara2.reverseBoolean()
     ElseIf currentChar = "^" And inPara = 0 Then
      hasRoot2.reverseBoolean()
     ElseIf co.isRoot And numPara = 0 And Not hasRoot2.val And numPara = 0 Then
      Return numTxt
     End If
     If tmpArray(0) = True And Not hasRoot And Not hasPara2.val And Not (co.str = ";" And numPara = 0) Then numTxt = numTxt & currentChar
     hasRoot = False
    Next
    Return numTxt
   Else
    Return ""
   End If
  End Get
 End Property
 ''' <summary>
 ''' Collects the characters after a ";" up to the next ";" and parses them, unwrapping brackets
 ''' through FactorStr.insideParen; "~;3;x~" yields 3. Text with no ";" gives 2.
 ''' </summary>
 Public ReadOnly Property index() As Double
  Get
   Dim currentChar As String
   Dim tmp2 As String
   If InStr(str, ";") > 0 Then
    For p As Integer = 1 To Len(str)
     currentChar = str.Chars(p)
     If currentChar = ";" Then
      Do
       p = p + 1
       tmp2 = tmp2 & str.Chars(p)
      Loop While str.Chars(p + 1) <> ";"
      If tmp2.IndexOf("(") >= 0 Then
       Return CDbl(New FactorStr(tmp2).insideParen.str)
      Else
       Return CDbl(tmp2)
      End If
     End If
    Next
   Else
    tmp2 = CStr(2)
   End If

   Return CDbl(tmp2)
  End Get
 End Property
 ''' <summary>
 ''' Index 2 gives "square", 3 gives "cube" and 1 gives "1st"; any other value gives its number
 ''' followed by "th", so 5 gives "5th".
 ''' </summary>
 Public ReadOnly Property indexName() As String
  Get
   If index = CDbl("2") Then
    Return "square"
   ElseIf index = CDbl("3") Then
    Return "cube"
   ElseIf index = CDbl("1") Then
    Return "1st"
   Else
    Return CStr(index) & "th"
   End If

  End Get
 End Property
 ''' <summary>
 ''' With brackets present, this unwraps the first factor of the first term of the radicand, and the
 ''' two bracket-type properties below read that same factor. Without brackets, the radicand text is
 ''' returned as it is.
 ''' </summary>
 Public ReadOnly Property insideRootParen() As String
  Get
   If hasParen Then
    Return New ComplexPolyStr(insideRootStr).getExpr(0).numerator.getFactor(0).insideParen.str
   Else
    Return insideRootStr
   End If
  End Get
 End Property
 Public ReadOnly Property insideRootOpenParen() As String
  Get
   Return New ComplexPolyStr(insideRootStr).getExpr(0).numerator.getFactor(0).getOpenParenType
  End Get
 End Property
 Public ReadOnly Property insideRootCloseParen() As String
  Get
   Return New ComplexPolyStr(insideRootStr).getExpr(0).numerator.getFactor(0).getCloseParenType
  End Get
 End Property
 Public Sub New(ByVal intxt As String)
  MyBase.New(intxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
End Class

Public Class RootExprStr
 Inherits RootBase
 ''' <summary>
 ''' When the radicand is empty and exactly two "~" are present, the span between them, marks
 ''' included, is parsed by RootTermStr instead. Otherwise the result is an empty ComplexPolyStr.
 ''' </summary>
 Public ReadOnly Property insideRoot() As ComplexPolyStr
  Get
   If Not Me.insideRootParen = "" Then
    Return New ComplexPolyStr(insideRootParen)
   Else
    If initStr.charCount("~") = 2 Then
     Dim indexStart As Integer = str.IndexOf("~")
     Dim indexEnd As Integer = str.IndexOf("~", indexStart + 1)
     Dim rootTerm As New RootTermStr(str.Substring(indexStart, indexEnd - indexStart + 1))
     Return rootTerm.insideRoot
    Else
     Return New ComplexPolyStr("")
    End If

   End If
  End Get
 End Property
 Public ReadOnly Property numerator() As RootTermStr
  Get
   Return New RootTermStr(_initStr.getNumerator)
  End Get
 End Property
 Public ReadOnly Property denominator() As RootTermStr
  Get
   Return New RootTermStr(_initStr.getDenominator)
  End Get
 End Property
 ''' <summary>
 ''' Reads at index 4 after an opening fraction tag, where ExprBase.oper reads at index 3.
 ''' </summary>
 Public ReadOnly Property oper() As String
  Get
   If _initStr.str <> "" Then
    Dim char0 As MathChar
    If New TagStr(initStr.subString(0, 3)).isOpenFrac Then
     char0 = New MathChar(_initStr.str.Chars(4))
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
 ''' Each root mark at depth 0 flips isAfterRoot. After the first mark, characters are kept whenever
 ''' the flag is False, so with two marks this is the text after the closing one, without the marks.
 ''' </summary>
 Public ReadOnly Property afterRoot() As String
  Get
   Dim ptr As MathChar
   Dim isAfterRoot As MathBoolean
   Dim currentChar As String
   Dim numTxt As String = ""
   Dim numPara As Integer
   Dim afterINT As Boolean
   isAfterRoot = New MathBoolean
   For Each currentChar In str.ToCharArray()
    ptr = New MathChar(currentChar)
    If ptr.isRoot And numPara = 0 Then
     isAfterRoot.reverseBoolean()
     afterINT = True
    ElseIf ptr.isOpenParen Then
     numPara += 1
    ElseIf ptr.isCloseParen Then
     numPara -= 1
    End If
    If afterINT And Not isAfterRoot.val And Not (ptr.isRoot And numPara = 0) Then
     numTxt = numTxt & currentChar
    End If
   Next
   Return numTxt
  End Get
 End Property
 Public ReadOnly Property rootStr() As String
  Get
   ' With index 3 and radicand "x" this gives "~;3;x~"; a root with no written index gets ";2;".
   Return "~;" & index & ";" & insideRootStr & "~"
  End Get
 End Property
 ''' <summary>
 ''' Everything before the first root mark at depth 0, or the whole text when there is none.
 ''' </summary>
 Public ReadOnly Property beforeRoot() As String
  Get
   Dim ptr As MathChar
   Dim numTxt, currentChar As String
   Dim numPara As Integer
   For Each currentChar In str.ToCharArray()
    ptr = New MathChar(currentChar)
    If ptr.isRoot And numPara = 0 Then
     Exit For
    ElseIf ptr.isOpenParen Then
     numPara += 1
    ElseIf ptr.isCloseParen Then
     numPara -= 1
    End If
    numTxt = numTxt & currentChar
   Next
   Return numTxt
  End Get
 End Property
 Public ReadOnly Property isFraction() As Boolean
  Get
   If denominator.str <> "" Then
    Return True
   Else
    Return False
   End If
  End Get
 End Property
 Public Sub New(ByVal intxt As String)
  MyBase.New(intxt)
 End Sub
 Public Sub New()
  MyBase.New()
 End Sub
End Class
