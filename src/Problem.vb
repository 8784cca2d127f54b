' Holds the state of one problem, such as its input text, subject, detail level and answer
' collection, and converts tagged problem markup into the compact notation the solver parses.
' addInitialPlusSigns drives the conversion. It first maps subscript, Greek and structural tags to
' short tokens, then runs replaceRootTags, replaceExpTags and addSpecialTags in that order, and
' finally puts a "+" before each unsigned term. Each stage relies on tokens made by the one before
' it, such as "~" and ";" for roots and paired "^" marks for exponents. replaceSubscripts records
' in saveSubscripts which single letter stands for each subscripted variable, and the detail
' property rebuilds the StepResults collection whenever the level changes.
Imports System.Text.RegularExpressions

Imports LybraVb

Partial Public Class Problem

    ''' <summary>
    ''' Raw text given to the constructor; addInitialPlusSigns checks this field, not its own
    ''' argument, for "{", "&lt;O&gt;" and "&lt;N&gt;".
    ''' </summary>
    Private probIn As String = ""   'problem to be solved
    Dim result As New StepHolder(Nothing)
    ''' <summary>
    ''' Built only by the detail setter, from result and the other values current at that moment, so
    ''' it stays Nothing until detail is assigned a new level.
    ''' </summary>
    Dim answers As StepResults
    ''' <summary>
    ''' Read by addInitialPlusSigns to choose how subscripts and Greek tags are handled; when it is
    ''' Nothing, only the generic replaceSubscripts path runs.
    ''' </summary>
    Public prodInfo As basEffects.ProductName
    Private saveProb As String
    Private factorMode As Boolean
    Private simplifyMode As Boolean

    Public probInfo As ProblemInfo

    ''' <summary>
    ''' Starts at 0, which lies outside the 1–4 range the detail setter stores.
    ''' </summary>
    Private _detail As Integer
    Private _subj As Subject
    Private _numberOfAltAnswers As Integer = 3
    Private _ptProb As Boolean = False
    Private _extra As String
    Private _varToSolveFor As String
    Private _varToSolveForSub As String

    Private _success As Boolean = True
    Private _nth As String
    Private _autoTest As Boolean
    Private _roundDig As String

    Private _implicitVar As String
    Private _derivVar As String
    Private _rotateAxis As String

    Private avgValRange As String
    Private _quadrant As String
    Private wordProblemAnswer As String

    'levels of detail
    Friend Const REPLACE_DETAIL As Integer = 5
    Friend Const VERYHIGH_DETAIL As Integer = 4
    Friend Const HIGH_DETAIL As Integer = 3
    Friend Const MED_DETAIL As Integer = 2
    Friend Const LOW_DETAIL As Integer = 1

    ''' <summary>
    ''' Tokens that addInitialPlusSigns puts in place of tags: INFINITY for "&lt;Z&gt;I&lt;z&gt;",
    ''' THETA for "&lt;Z&gt;T&lt;z&gt;", QMARK for "?", and OPENBASE and CLOSEBASE for the subscript
    ''' tags "&lt;S&gt;" and "&lt;s&gt;".
    ''' </summary>
    Friend Const INFINITY As String = "INFINITY"
    Friend Const NEGATIVE_INFINITY As String = "-INFINITY"
    ''' <summary>
    ''' Each of these is a single control character, so a marker takes up exactly one position in
    ''' the character-by-character scans below.
    ''' </summary>
    Friend Const THETA As String = "" & _
Microsoft.VisualBasic.ChrW(7)
    Friend Const QMARK As String = "" & _
Microsoft.VisualBasic.ChrW(5)
    Friend Const OPENBASE As String = "" & _
Microsoft.VisualBasic.ChrW(2)
    Friend Const CLOSEBASE As String = "" & _
Microsoft.VisualBasic.ChrW(3)
    ''' <summary>
    ''' The same letters that the statistics replacements in addInitialPlusSigns give to the
    ''' "&lt;Z&gt;sigma&lt;z&gt;" and "&lt;Z&gt;mu&lt;z&gt;" tags.
    ''' </summary>
    Friend Const SIGMA As String = "s"
    Friend Const MU As String = "u"
    Friend Const AVNUM As String = "6.022E+23"
    Dim _ptProbName As String = ""
    Private _drawDat As DrawData

    ''' <summary>
    ''' Maps each substitute letter chosen by replaceSubscripts to the full subscript tag it
    ''' replaced; it is recreated on every call.
    ''' </summary>
    Private saveSubscripts As New Hashtable

    Private angMeasure As String
    Private segMeasure As String

    Private _cDrawingData As DrawingStr

    Private _ptQuestion As String

    Private drawMode As Boolean

    'random number generator
    Dim r As New Random
    Public _funcComp As String

    Private _noFormatting As Boolean

    ''' <summary>
    ''' Field initializers run before constructor bodies, and prodInfo has no initializer, so this
    ''' ChapterMenu receives Nothing for the product.
    ''' </summary>
    Private gpCM As New ChapterMenu(prodInfo, False)

    Private multipleSubj As New ArrayList

    Private _confLevel As Single
    Public mutuallyExclusive As Boolean
    Public dependent As Boolean
    Public timeOut As Boolean


    Public Property autoTester() As Boolean
        Get
            Return _autoTest
        End Get
        Set(ByVal Value As Boolean)
            _autoTest = Value
        End Set
    End Property

    Public ReadOnly Property isNthDerivative() As Boolean
        Get
            ' Matches any solve method whose text contains "nth_deriv", not only an exact match.
            If subj.solveMethod.IndexOf("nth_deriv") >= 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property nthDeriv() As String
        Get
            Return _nth
        End Get
        Set(ByVal Value As String)
            ' Keeps only the first character, so "12" is stored as "1", and an empty string throws
            ' because it has no character 0.
            _nth = Value.Chars(0)
        End Set
    End Property

    ''' <summary>
    ''' Sets only the text; detail, subj and probInfo stay unset, so answers remains Nothing until
    ''' detail is assigned.
    ''' </summary>
    Public Sub New(ByVal problemText As String)
        probIn = problemText
    End Sub
    Public Sub New(ByVal problemText As String, ByVal detailLevel As Integer)

        probIn = problemText
        detail = detailLevel

    End Sub
    ''' <summary>
    ''' The detail setter runs before productInfo is copied from subj, so the StepResults it builds
    ''' sees prodInfo as it stands at that point.
    ''' </summary>
    Public Sub New(ByVal problemText As String, ByVal detailLevel As Integer, ByVal subj As Subject)

        probIn = problemText
        detail = detailLevel
        _subj = subj
        'have to set the pname property of probinfo because it is used later
        probInfo = New ProblemInfo
        probInfo.pName = subj.productInfo
        productInfo = subj.productInfo
    End Sub

    ''' <summary>
    ''' For drawing problems there is no text, so probIn keeps its initial empty string.
    ''' </summary>
    Public Sub New(ByVal drawDat As DrawData, ByVal detailLevel As Integer, ByVal subj As Subject)
        _drawDat = drawDat
        detail = detailLevel
        drawMode = True
        _subj = subj

        probInfo = New ProblemInfo
        probInfo.pName = subj.productInfo
        productInfo = subj.productInfo

    End Sub

    Public Property ptQuestion() As String
        Get
            Return _ptQuestion
        End Get
        Set(ByVal Value As String)
            _ptQuestion = Value
        End Set
    End Property

    Public ReadOnly Property isAngleMeasureProb() As Boolean
        Get
            If subj.id = 4002 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property isSegmenteMeasureProb() As Boolean
        Get
            If subj.id = 4003 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property angleMeasureToFind() As String
        Get
            Return angMeasure
        End Get
        Set(ByVal Value As String)
            angMeasure = Value
        End Set
    End Property
    Public Property segmentMeasureToFind() As String
        Get
            Return segMeasure
        End Get
        Set(ByVal Value As String)
            segMeasure = Value
        End Set
    End Property
    Public Property subj() As Subject
        Get
            Return _subj
        End Get
        Set(ByVal Value As Subject)
            _subj = Value
            ' Changing the subject also copies its product info, which keeps productInfo in step
            ' with subj.
            productInfo = _subj.productInfo

        End Set
    End Property

    Public Property detail() As Integer
        Get
            Return _detail
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the current level again does nothing; the answers collection is rebuilt
            ' only on a real change.
            If (Value <> _detail) Then
                ' Out-of-range values are clamped to 1–4, so REPLACE_DETAIL (5) is stored as 4 and
                ' 0 or less becomes 1; passing 0 while _detail is still 0 is skipped entirely by
                ' the check above.
                If (Value < 1) Then Value = 1
                If (Value > 4) Then Value = 4
                answers = New StepResults(drawMode, prodInfo, result, Value, 3, _ptProb, True)
                _detail = Value
            End If
        End Set
    End Property

    Public ReadOnly Property success() As Boolean
        Get
            Return _success
        End Get
    End Property

    Public Property roundTo() As String
        Get
            Return _roundDig
        End Get
        Set(ByVal Value As String)
            _roundDig = Value
        End Set
    End Property
    Public ReadOnly Property isMutuallyExlusive() As Boolean
        Get
            If subj.id = "1765" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property isDependent() As Boolean
        Get
            If subj.id = "1766" Or subj.id = "1767" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Rewrites each "&lt;E&gt;…&lt;e&gt;" exponent tag pair as text between two "^" marks and
    ''' copies every other character unchanged. The exponent body is collected while nested tags are
    ''' counted, then converted by a recursive call; for example "x&lt;E&gt;2&lt;e&gt;" becomes
    ''' "x^2^". An empty input returns Nothing because temp is never assigned.
    ''' </summary>
    Public Function replaceExpTags(ByVal prob As String, ByVal wrapFractions As Boolean) As String
        Dim stack As New ArrayList, exps As New ArrayList
        Dim curChar As String
        Dim mathC As MathChar
        Dim temp, expStr As String
        Dim endTagFound, eFound As Boolean
        Dim oCnt As Integer
        Dim idx As Integer
        For idx = 1 To 10
            stack.Add(False)
            exps.Add("")
        Next
        Dim pos As Integer
        ' pos is moved forward inside the loop body, so the For loop resumes after whatever the
        ' inner scan consumed.
        For pos = 0 To prob.Length - 1
            curChar = prob.Chars(pos)
            mathC = New MathChar(curChar)
            ' Tags are three characters long, so a tag is looked for only where three characters
            ' remain.
            If pos <= prob.Length - 3 Then
                If (prob.Substring(pos, 3) = "<E>") Then
                    pos = pos + 3
                    expStr = ""
                    ' oCnt is the nesting depth of open exponent tags; collection stops once an
                    ' end tag brings it back to 0.
                    oCnt = oCnt + 1
                    Do
                        curChar = prob.Chars(pos)
                        If pos <= prob.Length - 3 Then
                            If (prob.Substring(pos, 3) = "<e>") Then
                                'this end tag is midsized so clear the temporary array for the end tag because it is not needed
                                exps.Item(oCnt) = ""
                                endTagFound = True
                                oCnt = oCnt - 1
                                ' Inner end tags stay inside expStr so that the recursive call can
                                ' convert the nested exponent.
                                If oCnt > 0 Then expStr = expStr & "<e>"
                                ' Together with the pos + 1 below, this steps past all three
                                ' characters of the tag.
                                pos = pos + 2
                                curChar = ""
                            ElseIf (prob.Substring(pos, 3) = "<E>") Then
                                oCnt = oCnt + 1
                                pos = pos + 2
                                eFound = True
                                curChar = ""
                                expStr = expStr & "<E>"
                            End If
                        End If
                        pos = pos + 1
                        expStr = expStr & curChar
                    Loop Until (endTagFound = True And oCnt = 0) Or pos > prob.Length - 1
                    '"pos" should equal the position of the last character in the exponent

                    Dim polyPart As String = replaceExpTags(expStr, False)
                    ' The exponent is wrapped in parentheses when it has several terms, is a
                    ' fraction, or contains an exponent or tan, so "x<E>n+1<e>" becomes "x^(n+1)^"
                    ' while a single term stays bare.
                    If New PolyStr(polyPart).numberOfTerms > 1 Or New ExprStr(polyPart).isFraction Or New ExprStr(polyPart).hasExp Or New ExprStr(polyPart).hasTan Then
                        temp = temp & "^" & "(" & polyPart & ")" & "^"
                    Else
                        temp = temp & "^" & polyPart & "^"
                    End If
                    ' After the inner loop, pos sits just past the closing tag; stepping back one
                    ' lets the For increment land on the next character.
                    pos = pos - 1

                Else
                    temp += curChar

                End If
            Else
                temp += curChar
            End If

        Next
        Return temp
    End Function

    ''' <summary>
    ''' Works like replaceExpTags, but for "&lt;R&gt;…&lt;r&gt;" root tags: each radicand is written
    ''' after a "~" with no closing mark, and exponent tags inside it are converted first.
    ''' </summary>
    Public Function changeRootToInput(ByVal prob As String) As String
        Dim stack As New ArrayList, exps As New ArrayList
        Dim curChar As String
        Dim mathC As MathChar
        Dim temp, expStr As String
        Dim endTagFound, eFound As Boolean
        Dim oCnt As Integer
        Dim last As String
        Dim idx As Integer
        For idx = 1 To 10
            stack.Add(False)
            exps.Add("")
        Next
        Dim pos As Integer
        For pos = 0 To prob.Length - 1
            curChar = prob.Chars(pos)
            mathC = New MathChar(curChar)
            If pos <= prob.Length - 3 Then
                If (prob.Substring(pos, 3) = "<R>") Then
                    pos = pos + 3
                    expStr = ""
                    oCnt = oCnt + 1
                    Do
                        curChar = prob.Chars(pos)
                        If pos <= prob.Length - 3 Then
                            If (prob.Substring(pos, 3) = "<r>") Then
                                'this end tag is midsized so clear the temporary array for the end tag because it is not needed
                                exps.Item(oCnt) = ""
                                endTagFound = True
                                oCnt = oCnt - 1
                                If oCnt > 0 Then expStr = expStr & "<r>"
                                pos = pos + 2
                                curChar = ""
                            ElseIf (prob.Substring(pos, 3) = "<R>") Then
                                oCnt = oCnt + 1
                                pos = pos + 2
                                eFound = True
                                curChar = ""
                                expStr = expStr & "<R>"
                            End If
                        End If
                        pos = pos + 1
                        expStr = expStr & curChar
                    Loop Until (endTagFound = True And oCnt = 0) Or pos > prob.Length - 1
                    '"pos" should equal the position of the last character in the exponent
                    While expStr.StartsWith("(") AndAlso MultipleFunctionOper.matching(expStr, 0) = expStr.Length - 1
                        ' Removes one layer of parentheses per pass, and only while the paren at
                        ' index 0 pairs with the last character according to
                        ' MultipleFunctionOper.matching, so "(x)+(y)" keeps its parentheses.
                        expStr = expStr.Substring(1, expStr.Length - 2)
                    End While

                    Dim polyPart As String = replaceExpTags(expStr, False)
                    ' A radicand with several terms, a fraction or an exponent is written as "~("
                    ' body " )" so that its extent stays clear.
                    If New PolyStr(polyPart).numberOfTerms > 1 Or New ExprStr(polyPart).isFraction Or New ExprStr(polyPart).hasExp Then
                        temp = temp & "~" & "(" & polyPart & " )"
                    Else
                        temp = temp & "~" & polyPart
                    End If
                    pos = pos - 1

                Else
                    temp += curChar

                End If
            Else
                temp += curChar
            End If

        Next
        Return temp
    End Function
    ''' <summary>
    ''' Expects roots already marked with "~", where alternate marks at the same paren depth open
    ''' and close a root, and root indexes are wrapped in ";". Each root is rewritten as
    ''' "~;index;(radicand)~", with index 2 when none is given. For example "~;3;x~" becomes
    ''' "~;3;(x)~" and "~x~" becomes "~;2;(x)~".
    ''' </summary>
    Public Function replaceRootTags(ByVal prob As String) As String
        Dim stack As New ArrayList
        Dim curChar As String
        Dim mathC As MathChar
        Dim temp, last As String
        Dim oCnt As Integer
        Dim idx As Integer
        For idx = 1 To 10
            stack.Add(False)
        Next
        Dim pos As Integer
        For pos = 0 To prob.Length - 1
            ' Decisions are made on the previous character (last) while curChar looks one ahead,
            ' so a root mark can see whether an index follows it.
            last = curChar
            curChar = prob.Chars(pos)
            mathC = New MathChar(last)
            If mathC.isRoot Then
                ' Root marks open and close in turn at each paren depth, and stack keeps the open
                ' or closed state for each depth from 0 to 9.
                If stack.Item(oCnt) Then
                    stack.Item(oCnt) = False
                Else
                    stack.Item(oCnt) = True
                End If
                If stack.Item(oCnt) Then
                    If curChar <> ";" Then
                        ' If no ";" follows the opening mark, the default index 2 is supplied.
                        temp = temp & "~" & ";" & "2" & ";" & "("
                    Else
                        ' The explicit index is copied up to its closing ";", and pos is left on
                        ' the first radicand character; the For increment then moves it into last
                        ' on the next pass.
                        temp = temp & "~" & ";"
                        pos = pos + 1
                        Do
                            last = prob.Chars(pos)
                            temp = temp & last
                            pos = pos + 1
                        Loop Until last = ";"
                        curChar = prob.Chars(pos)
                        temp = temp & "("
                    End If
                ElseIf Not stack.Item(oCnt) Then
                    temp = temp & ")" & "~"
                End If
            ElseIf mathC.isOpenParen Then
                oCnt = oCnt + 1
                temp = temp & last
            ElseIf mathC.isCloseParen Then
                oCnt = oCnt - 1
                temp = temp & last
            Else
                temp = temp & last
            End If
        Next
        ' Because of the one-character lag, the final character is handled here; a closing root
        ' mark at the very end still gets its ")".
        If curChar = "~" Then
            temp = temp & ")" & curChar
        Else
            temp = temp & curChar
        End If
        Return temp
    End Function
    Public Function addSpecialTags(ByVal prob As String) As String

        Dim stack As String, decide As Boolean, inExp As Boolean
        Dim trigNum As Integer = 1
        Do
            trigNum = trigNum + 1
        Loop Until trigNum > 10
        Dim curChar As String, last As Integer
        Dim mathC As MathChar, base As Boolean
        Dim trigStr As String, trigType As String
        Dim itr As Integer
        Dim hasBase As Boolean
        Dim sinFound As Boolean
        Dim besUsed As Boolean, keepGoing As Boolean
        Dim secondChar As Boolean
        Dim lastC As MathChar
        Dim count As Integer
        Dim bool As MathBoolean
        Dim countFromBegin As Integer
        Dim nLogFound As Boolean
        Dim num As Integer
        ' last is both the loop index and the cursor of the inner argument scan, so characters
        ' taken into an argument are not visited again by this loop.
        For last = 0 To prob.Length - 1
            curChar = prob.Chars(last)
            mathC = New MathChar(curChar)
            ' inExp flips on each exponent mark seen at the outer level, which tells the argument
            ' scan whether the function sits inside an exponent.
            If mathC.isExponent Then
                If inExp Then
                    inExp = False
                Else
                    inExp = True
                End If
            End If
            ' base is set when an open paren appears inside an exponent and is not cleared
            ' afterwards.
            If inExp And mathC.isOpenParen Then
                base = True
            End If
            If Not (last > prob.Length - 3) Then
                trigType = New TrigTermStr(prob.Substring(last, 3)).type
            Else
                trigType = ""
            End If
            trigNum = 0
            If trigType <> "" Then
                ' The result starts with "@" and the three-letter name; last moves past the name
                ' so that the scan begins at the argument.
                trigStr = "@" + trigType
                last = last + 3
                itr = 0
                keepGoing = False

                lastC = New MathChar
                count = 0
                bool = New MathBoolean
                trigType = ""
                ' itr is the paren depth from the start of the argument, decide flips on exponent
                ' marks, hasBase is true between OPENBASE and CLOSEBASE, bool flips on
                ' absolute-value bars, and nLogFound flips on root marks.
                Do
                    curChar = prob.Chars(last)
                    mathC = New MathChar(curChar)
                    If secondChar And countFromBegin = 0 Then
                        countFromBegin = countFromBegin + 1
                    Else
                        countFromBegin = 0
                    End If

                    If Not (last > prob.Length - 3) Then
                        trigType = New TrigTermStr(prob.Substring(last, 3)).type
                    Else
                        trigType = ""
                    End If
                    If mathC.isOpenParen Then
                        itr = itr + 1
                    ElseIf mathC.isCloseParen Then
                        itr = itr - 1
                    ElseIf mathC.isAbs Then
                        bool.reverseBoolean()
                    ElseIf mathC.isExponent Then
                        If decide Then
                            decide = False
                        Else
                            decide = True
                        End If

                        If decide And lastC.str = CLOSEBASE Then
                            sinFound = True
                        ElseIf Not decide Then
                            sinFound = False
                            secondChar = True

                        End If

                    ElseIf mathC.isRoot Then
                        If nLogFound Then
                            nLogFound = False
                        Else
                            nLogFound = True
                        End If
                    ElseIf mathC.str = OPENBASE Then
                        hasBase = True
                    ElseIf mathC.str = CLOSEBASE Then
                        hasBase = False
                    End If


                    If inExp And decide And mathC.isExponent And Not besUsed And Not trigNum = 0 And (Not base Or itr = -1) Then
                        Exit Do
                    End If
                    ' "E" comes from the "*10^" replacement in addInitialPlusSigns, so scientific
                    ' notation ends the argument.
                    If mathC.str = "E" Then
                        Exit Do
                    End If
                    If inExp And base And itr = -1 Then
                        Exit Do
                    End If
                    ' Another function name at depth 0, an equals sign or a comma always ends the
                    ' current argument.
                    If (trigType <> "" And itr = 0) Or mathC.isEqual Or mathC.str = "," Then
                        Exit Do
                    End If
                    ' An operator at depth 0 ends the argument unless it is inside a base, an
                    ' exponent or an absolute value; so does a close paren below depth 0, or a
                    ' fresh open paren after argument text has been taken (keepGoing) outside
                    ' roots, bases and exponents.
                    If ((mathC.isOperator() Or mathC.isDivision Or curChar = "/" Or curChar = "=") _
                    And Not hasBase And itr = 0 And Not decide And Not hasBase And Not bool.val) _
                    Or (mathC.isCloseParen And itr < 0) _
                    Or (mathC.isOpenParen And keepGoing _
                    And Not nLogFound And lastC.str <> CLOSEBASE And itr <= 1 _
                    And Not hasBase And Not secondChar And Not decide) Then
                        Exit Do
                    End If
                    If Not decide And mathC.str <> "^" Then
                        keepGoing = True
                    End If

                    count = count + 1
                    trigStr = trigStr + curChar
                    last = last + 1
                    lastC = mathC
                    trigNum = trigNum + 1
                    ' The argument is also cut off as soon as PolyStr counts more than one term in
                    ' the collected text.
                    num = New PolyStr(trigStr.Replace("@", "")).numberOfTerms

                Loop Until (mathC.isCloseParen() And itr = 0 And Not nLogFound _
                And (Not decide Or (New MathString(trigStr).charCount("^") = 2)) _
                And Not hasBase And Not inExp) _
                Or (last >= prob.Length) Or num > 1


                ' The loop leaves last on the first character not taken; stepping back lets the
                ' outer loop process that character itself.
                last = last - 1
                Dim cmplx As Boolean = False
                ' When the first factor's parenthesized part contains a log or trig function, its
                ' inside is tagged recursively, and the front term and paren types are kept around
                ' it.
                Dim complexStr As ComplexFactorStr = New ComplexFactorStr(trigStr.Replace("@", ""))
                If complexStr.getFactor(0).insideParen.hasLog Or complexStr.getFactor(0).insideParen.hasTrig Then
                    stack = stack + "@" + complexStr.frontTerm.str + complexStr.getFactor(0).getOpenParenType _
                    + addSpecialTags(complexStr.getFactor(0).insideParen.str) + complexStr.getFactor(0).getCloseParenType _
                    + "&"
                Else
                    stack = stack & trigStr & "&"
                End If
            Else
                stack = stack + curChar
            End If
        Next
        Return stack
    End Function

    Function checkSpecial(ByVal ins As String) As String

    End Function
    ''' <summary>
    ''' Replaces each numbered subscript such as "x&lt;S&gt;1&lt;s&gt;" with a fresh single letter
    ''' and records the pair in saveSubscripts. For example, with no other variables,
    ''' "x&lt;S&gt;1&lt;s&gt;+x&lt;S&gt;2&lt;s&gt;" becomes "a+b".
    ''' </summary>
    Public Function replaceSubscripts(ByVal prob As String) As String
        'replaces subscript tags with subscript names
        Dim pStr As New PolyStr(prob) ' by converting the problem text to an object, easy to get a list of all subscripts;
        Dim alpha As Integer = AscW("a")
        Dim subscript As String
        Dim i As Integer
        Dim tempChr As String
        saveSubscripts = New Hashtable
        For Each subscript In pStr.varList
            ' Only numeric subscripts from 0 to 100 are replaced; the full "<s>" end tag keeps
            ' "x<S>1<s>" from matching inside "x<S>10<s>".
            For i = 0 To 100
                If prob.IndexOf(subscript & "<S>" & i & "<s>") >= 0 Then
                    Do
                        tempChr = Chr(alpha)

                        ' The letters e, i, c, f, r and s are skipped, up to two in a row, so "e"
                        ' leads to "g" and "r" leads to "t"; alpha carries over between finds, so
                        ' each subscript gets a later letter.
                        If tempChr = "e" Or tempChr = "i" Or tempChr = "c" Or tempChr = "f" Or tempChr = "r" Or tempChr = "s" Then
                            alpha = alpha + 1
                            tempChr = Chr(alpha)

                            If tempChr = "e" Or tempChr = "i" Or tempChr = "c" Or tempChr = "f" Or tempChr = "r" Or tempChr = "s" Then
                                alpha = alpha + 1
                                tempChr = Chr(alpha)
                            End If
                        End If
                        'if the variable alpha is the current letter of the alphabet, then  choose the letter
                        'after it
                        alpha = alpha + 1
                    Loop Until Not pStr.hasVariable(tempChr)
                    ' hasVariable is checked against the original text, and letters already handed
                    ' out are skipped by the increasing alpha, so the Hashtable key is never
                    ' repeated.
                    saveSubscripts.Add(tempChr, subscript & "<S>" & i & "<s>")
                    prob = prob.Replace(subscript & "<S>" & i & "<s>", tempChr)
                End If
            Next
        Next
        Return prob
    End Function
    ''' <summary>
    ''' Converts tagged input into the solver's notation and puts a "+" before each unsigned term.
    ''' Tag replacements must come before replaceRootTags, replaceExpTags and addSpecialTags,
    ''' because each of those looks for the tokens made here. A Nothing input is treated as an empty
    ''' string.
    ''' </summary>
    Public Function addInitialPlusSigns(ByVal prob As String) As String

        Dim stack As String = "", pCnt As Integer
        If prob Is Nothing Then
            prob = ""
        End If
        ' Text that contains a space is returned as it is, without any conversion.
        If prob.IndexOf(" ") >= 0 Then Return prob
        prob = prob.Replace("sen", "sin")
        'chemistry problems could have more than one element with the same variable letter
        'so there is no need to replace the subscripts with a single letter
        If prodInfo Is Nothing Then
            prob = replaceSubscripts(prob)
        Else
            If prodInfo.isStatistics Or prodInfo.isFiniteMath Then
                'replace mean,  standard deviation, and x bar subscripts with single letters
                'this has to be done in this specific order
                prob = prob.Replace("<Z>mu<z><S><U>over,x<u><s>", "uxb")
                ' The combined mu and sigma overbar forms are replaced before the bare "<Z>mu<z>"
                ' and "<Z>sigma<z>" tags, because the bare replacements would otherwise break them
                ' apart first.
                prob = prob.Replace("<Z>sigma<z><S><U>over,x<u><s>", "sxb")
                prob = prob.Replace("<U>over,x<u>", "xb")
                prob = prob.Replace("<Z>alpha<z>", "a")
                prob = prob.Replace("<Z>mu<z>", "u")
                prob = prob.Replace("<Z>sigma<z>", "s")
                ' Permutation and combination subscripts lose their tags, so "<S>5<s>P<S>3<s>"
                ' becomes "5P3"; this is skipped when "<C>" is present.
                If (prob.IndexOf("P") >= 0 Or prob.IndexOf("C") > 0) And prob.IndexOf("<C>") < 0 Then
                    'replace standard tags for nPr and nCR
                    prob = Regex.Replace(prob, "\<S\>([0-9]+)\<s\>([PC])\<S\>([0-9]+)\<s\>", "$1$2$3")
                End If
            End If

            ' Chemistry keeps element letters and only drops the subscript tags, since two
            ' elements can share a letter.
            If Not prodInfo.isChemistry Then
                If prodInfo.isStatistics Or prodInfo.isFiniteMath Then
                    prob = prob.Replace("u<S><U>over,x<u><s>", "uxb")
                    prob = prob.Replace("s<S><U>over,x<u><s>", "sxb")
                    prob = prob.Replace("<U>over,x<u>", "xb")
                End If
                prob = replaceSubscripts(prob)
            Else
                prob = prob.Replace("<S>", "")
                prob = prob.Replace("<s>", "")

            End If

        End If


        'replace line breaks with substitute
        prob = prob.Replace(vbNewLine, "<N>")
        ' Trailing periods are removed so that sentence punctuation does not become part of the
        ' expression.
        prob = prob.TrimEnd("."c)

        ' addStar turns the "<f>" fraction end tag into an explicit "*" before a variable, paren
        ' or root that follows it.
        prob = addStar(prob)

        'replace division symbol with braces notation with forward slash
        If (probIn.IndexOf("{") >= 0 And probIn.IndexOf("/") < 0) Then prob = prob.Replace("{", "/")
        ' For single-line input with "<O>" and at most one comma, the untouched equation is kept
        ' so that its left side can be restored after plus signs are inserted.
        Dim eStr As EquationStr = New EquationStr("")
        If InStr(probIn, "<O>") > 0 And InStr(probIn, "<N>") <= 0 _
        And New ExprStr(probIn).initStr.charCount(",") <= 1 Then
            eStr = New EquationStr(prob)

        End If

        Dim mc As New MathChar("")

        'clear table with counts
        Dim chr As String, tCnt As Integer
        Dim bc As New MathBoolean
        Dim bs As New MathBoolean
        Dim arr1 As New ArrayList, arr2 As New ArrayList
        Dim mStr As MathString
        Dim ch As Char
        ' arr1 holds root state and arr2 absolute-value state for each paren depth from 0 to 10.
        For tCnt = 0 To 10
            arr1.Add(False)
            arr2.Add(False)
        Next
        ' A "=" directly before a line break, comma or underscore is dropped.
        prob = prob.Replace("=<N>", "<N>")
        prob = prob.Replace("=<n>", "<n>")
        prob = prob.Replace("=,", ",")
        prob = prob.Replace("=_", "_")

        'need to replace standard replacements at the begining because they contain double underline characters
        'which is used for word problems
        prob = prob.Replace("<J>", "MIXED")
        prob = prob.Replace("<j>", "ENDMIXED")
        prob = prob.Replace("<M>", "MATRIX")
        prob = prob.Replace("<m>", "ENDMATRIX")
        prob = prob.Replace("<L>", "LIMIT")
        prob = prob.Replace("<l>", "ENDLIMIT")
        prob = prob.Replace("<Z>I<z>", INFINITY)
        prob = prob.Replace("<Z>T<z>", THETA)
        ' Adjacent roots get an explicit "*" before both tags become "~", so replaceRootTags sees
        ' two separate roots.
        prob = prob.Replace("<r><R>", "<r>*<R>")
        prob = prob.Replace("<R>", "~")
        prob = prob.Replace("<r>", "~")
        prob = prob.Replace("*10^", "E")
        ' Root index tags become ";", the delimiter replaceRootTags copies.
        prob = prob.Replace("<I>", ";")
        prob = prob.Replace("<i>", ";")
        prob = prob.Replace("<F>", "")
        prob = prob.Replace("<f>", "")
        prob = prob.Replace("<S>", OPENBASE)
        prob = prob.Replace("<s>", CLOSEBASE)
        ' Natural log is written as log with base e inside the base markers, so addSpecialTags
        ' treats it like any other log with a base.
        prob = prob.Replace("ln", "log" & OPENBASE & "e" & CLOSEBASE)

        ' Roots are handled before exponents, and exponents before the inverse trig replacements
        ' below, because "sin<E>-1<e>" only becomes "sin^-1^" after replaceExpTags.
        prob = replaceRootTags(prob)
        prob = replaceExpTags(prob, False)

        'special replacements for trig inverse functions
        prob = prob.Replace("sin^-1^", "asi")
        prob = prob.Replace("cos^-1^", "aco")
        prob = prob.Replace("tan^-1^", "ata")
        prob = prob.Replace("cot^-1^", "act")
        prob = prob.Replace("sec^-1^", "ase")
        prob = prob.Replace("csc^-1^", "acs")

        ' Arc names and hyperbolic names are shortened to three letters so they fit the
        ' three-character window in addSpecialTags.
        prob = prob.Replace("arctan", "ata")
        prob = prob.Replace("arcsin", "asi")
        prob = prob.Replace("arccos", "aco")
        prob = prob.Replace("arccot", "act")
        prob = prob.Replace("arcsec", "ase")
        prob = prob.Replace("arccsc", "acs")

        prob = prob.Replace("sinh", "sih")
        prob = prob.Replace("cosh", "coh")
        prob = prob.Replace("tanh", "tah")
        prob = prob.Replace("coth", "cth")
        prob = prob.Replace("sech", "seh")
        prob = prob.Replace("csch", "csh")
        prob = addSpecialTags(prob)
        ' Walks the text once, keeping track of exponent, index, root, absolute-value and paren
        ' state, and adds "+" before a non-operator that begins a term.
        For Each ch In prob.ToCharArray()
            mStr = New MathString(ch)

            If mStr.isExponent Then
                bs.reverseBoolean()
            ElseIf mStr.str = ";" Then
                bc.reverseBoolean()
            ElseIf mStr.isRoot Then
                If arr1.Item(pCnt) = False Then
                    arr1.Item(pCnt) = True
                Else
                    arr1.Item(pCnt) = False
                End If
            ElseIf mStr.isAbs Then
                If arr2.Item(pCnt) = False Then
                    arr2.Item(pCnt) = True
                Else
                    arr2.Item(pCnt) = False
                End If
            ElseIf mStr.isOpenParen Then
                pCnt = pCnt + 1
            ElseIf mStr.isCloseParen Then
                pCnt = pCnt - 1
            End If
            ' Once depth goes below 0, scanning stops and the rest of the text is not copied into
            ' the result.
            If pCnt < 0 Then
                Exit For
            End If
            ' A "+" goes in after an open paren, an opening "^", an opening absolute-value bar, an
            ' opening root that is followed by neither ";" nor ")", the start of text, or "=", so
            ' "x=2" becomes "+x=+2".
            If Not mStr.isOperator Then
                If mc.isOpenParen() Then
                    stack = stack & "+"
                ElseIf mc.str = "^" And bs.val And Not mStr.isOpenParen And Not mStr.isCloseParen Then
                    stack = stack & "+"
                ElseIf mc.isAbs And arr2.Item(pCnt) Then
                    stack = stack & "+"
                ElseIf mc.isRoot And Not mStr.isRoot And mStr.str <> ";" And arr1.Item(pCnt) And Not mStr.isCloseParen Then
                    stack = stack & "+"
                ElseIf mc.str = "" Then
                    stack = stack & "+"
                ElseIf mc.isEqual And Not mStr.isEqual Then
                    stack = stack & "+"
                End If
            End If
            stack = stack + mStr.str
            mc = mStr
        Next

        ' Removes the "+" signs the loop put inside tag markers or before "/", ",", "<G>" and
        ' "<P>".
        stack = stack.Replace("+/", "/")
        stack = stack.Replace("+/", "/")
        stack = stack.Replace("<+N>", "<N>")
        stack = stack.Replace("<+n>", "<n>")
        stack = stack.Replace("<+O>", "<O>")
        stack = stack.Replace("<+o>", "<o>")
        stack = stack.Replace("<+g>", "<g>")
        stack = stack.Replace("<+G>", "<G>")
        stack = stack.Replace("<+P>", "<P>")
        stack = stack.Replace("<+p>", "<p>")
        stack = stack.Replace("<+C>", "<C>")
        stack = stack.Replace("<+c>", "<c>")
        stack = stack.Replace("<+W>", "<W>")
        stack = stack.Replace("<+w>", "<w>")
        stack = stack.Replace("+right-triangle", "right-triangle")
        stack = stack.Replace("+,", ",")
        stack = stack.Replace("+<G>", "<G>")
        stack = stack.Replace("+<P>", "<P>")
        stack = stack.Replace("<P>+Q<p>", "<P>Q<p>")
        ' A trailing "=" is dropped unless the text contains "<=" or ">=".
        If stack.IndexOf("<=") < 0 And stack.IndexOf(">=") < 0 Then
            stack = stack.TrimEnd("="c)
        End If

        stack = stack.Replace("<+L>", "<L>")
        stack = stack.Replace("<+l>", "<l>")
        stack = stack.Replace("<+Z>", "<Z>")
        stack = stack.Replace("<Z>+", "<Z>")
        stack = stack.Replace("<+z>", "<z>")
        stack = stack.Replace("<+a>", "<a>")
        stack = stack.Replace("<+A>", "<A>")

        stack = stack.Replace("+ENDLIMIT", "ENDLIMIT")
        stack = stack.Replace("?", QMARK)
        stack = stack.Replace("{+", "{")
        stack = stack.Replace("+/", "/")


        ' The original left side and equals sign are restored, and only the right side keeps the
        ' inserted signs.
        If eStr.str <> "" Then stack = eStr.leftSide.str & eStr.equal & New EquationStr(stack).rightSide.str

        stack = stack.Replace("^" & "+" & "&", "^" & "&")
        ' Uppercase X is lowered when both cases appear, and "MATRIX" is then restored; the "<= 0"
        ' test means a MIXED token at the very start does not block this.
        If stack.IndexOf("X") >= 0 And stack.IndexOf("x") >= 0 And stack.IndexOf("MIXED") <= 0 Then
            stack = stack.Replace("X", "x")
            stack = stack.Replace("MATRIx", "MATRIX")
        End If
        Return stack
    End Function
    ''' <summary>
    ''' Removes "&lt;F&gt;", marks "&lt;f&gt;" with "#", and puts "*" after the mark when a
    ''' variable, open paren or root follows; for example "&lt;F&gt;1/2&lt;f&gt;x" becomes "1/2*x".
    ''' </summary>
    Public Function addStar(ByVal prob As String) As String
        prob = prob.Replace("<F>", "")
        prob = prob.Replace("<f>", "#")
        Dim last As String, stack As String

        Dim mc As MathChar

        For Each c As Char In prob.ToCharArray
            Dim ch As String = c
            mc = New MathChar(ch)
            'add a star before an open paren, a root, or a letter
            If last = "#" And (mc.isVariable Or mc.isOpenParen Or mc.isRoot) Then
                stack += "*" + ch
            Else
                stack += ch
            End If
            last = ch
        Next

        ' The "#" marks are removed only after the scan, because the scan uses them to decide
        ' where "*" goes.
        stack = stack.Replace("#", "")

        Return stack
    End Function
    ReadOnly Property databaseAnswer() As String
        Get
            Return wordProblemAnswer
        End Get
    End Property
    Public Property quadrant() As String
        Get
            Return _quadrant
        End Get
        Set(ByVal Value As String)
            _quadrant = Value
        End Set
    End Property

End Class
