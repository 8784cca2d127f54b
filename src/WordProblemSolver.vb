' Splits word-problem text into tokens tagged as plain words, math expressions, punctuation or
' grammatical roles, using WordInfo as the per-token record. ProblemBreakdown normalizes spacing
' once in its constructor, then offers two paths: breakdownWords relies on WordProblemTranslator
' and its "@" markers, while simpleBreakdown runs wordCleanup, splitWords and determineWordType on
' the stored probin. determineWordType keeps running state so that adjacent math fragments and
' "over"/"dividedby" phrases merge into single expression tokens. MultiLayerRBM chains three RBMf
' layers, loading and saving their weights in per-name files, predicting through all three and
' training one layer at a time on the outputs of the layers below it.
Imports System.Text.RegularExpressions

Public Class WordProbResult
    Public sentences As ArrayList
    Public transformedStr As String
    Public Sub New(ByVal str As String)
        ' sentences starts empty; transformedStr keeps the given string unchanged.
        sentences = New ArrayList
        transformedStr = str
    End Sub
End Class
''' <summary>
''' Layer sizes chain three machines: r1 maps l1 to l2, r2 maps l2 to l3 and r3 maps l3 to l4, so
''' each output width must equal the next input width.
''' </summary>
Public Class MultiLayerRBM
    Public layer1, layer2, layer3, layer4 As Integer
    Public r1, r2, r3 As RBMf
    Public words As ArrayList
    Public rname As String
    Public filename As String
    Public Sub New(ByVal wordsList As ArrayList, ByVal RBMname As String, ByVal l1 As Integer, ByVal l2 As Integer, ByVal l3 As Integer, ByVal l4 As Integer)
        layer1 = l1
        layer2 = l2
        layer3 = l3
        layer4 = l4
        words = wordsList
        rname = RBMname
        r1 = New RBMf(layer1, layer2, False, True, True)
        r2 = New RBMf(layer2, layer3, False, True, False)
        r3 = New RBMf(layer3, layer4, False, True, False)
        ' Weight files are named from rname plus the layer index 1 to 3, which are the same paths
        ' train saves to, so a retrained layer is picked up by the next construction.
        r1.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_1.txt")
        r2.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_2.txt")
        r3.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_3.txt")
    End Sub
    Public Function readWeights(ByVal f As String)
        ' Reloads all three layers from the same per-name files the constructor reads.
        r1.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_1.txt")
        r2.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_2.txt")
        r3.readWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_3.txt")
    End Function
    Function predictAll(ByVal data As ArrayList) As ArrayList
    End Function
    ''' <summary>
    ''' Counts space-separated tokens equal to ch, not characters: for "x + x" and "x" the result is
    ''' 2, while "xx" gives 0.
    ''' </summary>
    Public Function charCount(ByVal inp As String, ByVal ch As String) As Integer
        Dim count As Integer
        For Each Match As String In inp.Split(" ")
            If Match = ch Then
                count += 1
            End If
        Next
        Return count
    End Function
    Public Function getVector(ByVal c As String) As Single()

    End Function
    Public Function predict(ByVal d As Single()) As Single()
        ' Input passes through r1, then r2, then r3, and only the final call passes True as its
        ' last argument.
        Dim vec As Single() = r1.predict(d, True, 0, False)
        Dim vec2 As Single() = r2.predict(vec, True, 0, False)
        Dim vec3 As Single() = r3.predict(vec2, True, 0, True)
        Return vec3
    End Function
    ''' <summary>
    ''' Trains the single layer chosen by which (1 to 3), feeding it the predictions of the layers
    ''' below, so lower layers should already hold trained weights. Each epoch resets RMSE and the
    ''' rate a to 0.05, trains every sample, applies one weight update with the sample count and
    ''' saves that layer's file.
    ''' </summary>
    Public Function train(ByVal data As ArrayList, ByVal which As Integer)
        Dim prevEpochError As Single
        Dim epochError As Single
        ' Starting at 50000 lets the first epoch's error become the running minimum.
        Dim minError As Single = 50000
        Dim ep As Integer
        Dim epoch As Integer
        ' epoch starts at 0, so without early exit the loop runs 10001 epochs.
        While epoch <= 10000
            Dim inputs As Integer = 0
            r1.RMSE = 0
            r2.RMSE = 0
            r3.RMSE = 0
            r1.a = 0.05
            r2.a = 0.05
            r3.a = 0.05
            For Each d As Single() In data
                If which = 1 Then
                    r1.train(d, False)
                End If
                If which = 2 Then
                    Dim vec1 As Single() = r1.predict(d, True, 0, False)
                    r2.train(vec1, False)
                End If
                If which = 3 Then
                    Dim vec1 As Single() = r1.predict(d, True, 0, False)
                    Dim vec2 As Single() = r2.predict(vec1, True, 0, False)
                    r3.train(vec2, False)
                End If
                inputs = inputs + 1
            Next
            If which = 1 Then
                r1.updateWeights(inputs)
                prevEpochError = epochError
                ' Mean error per sample: for example, RMSE 2.4 over 40 samples gives 0.06. With
                ' empty data this is 0/0, which for Single is NaN; that never compares lower, so
                ' the loop runs every epoch.
                epochError = r1.RMSE / inputs
                inputs = 0
                r1.saveWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_1.txt")
            End If
            If which = 2 Then
                r2.updateWeights(inputs)
                prevEpochError = epochError
                epochError = r2.RMSE / inputs
                inputs = 0
                r2.saveWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_2.txt")
            End If
            If which = 3 Then
                r3.updateWeights(inputs)
                prevEpochError = epochError
                epochError = r3.RMSE / inputs
                inputs = 0
                r3.saveWeights("C:\Users\Dev\Desktop\Galmevex\Testing\Weights\" + rname + "_weights_3.txt")
            End If
            If epochError < minError Then
                minError = epochError
                ep = epoch
            End If
            ' Stops as soon as the best epoch error so far drops below 0.1.
            If minError < 0.1 Then
                Exit While
            End If
            epoch = epoch + 1
        End While
    End Function
End Class
''' <summary>
''' One token of a problem: its text, independent flags for its role, and a cached solver-format
''' string.
''' </summary>
Public Class WordInfo
    Private _text As String
    Public isWord As Boolean
    Public isProblem As Boolean
    Public isVar As Boolean
    Public isMisspelled As Boolean
    Public ignoreCommon As Boolean
    Public isPunctuation As Boolean
    Public isToBe As Boolean
    Public isPreposition As Boolean
    Public isCompAdverb As Boolean
    Public isPossessive As Boolean
    Public isPastTense As Boolean
    Public isPresentTense As Boolean
    Public isFutureTense As Boolean
    Private _solFor As String
    Property text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
            ' Clearing the cache makes solverFormat rebuild from the new text.
            _solFor = ""
        End Set
    End Property
    ''' <summary>
    ''' Builds the solver form once per text. Each space-separated piece goes through
    ''' Problem.addInitialPlusSigns, and empty pieces from repeated spaces survive as extra spaces;
    ''' the trailing space is trimmed only on return.
    ''' </summary>
    Function solverFormat() As String
        If _solFor = "" Then
            For Each Match As String In text.Split(" ")
                If Match <> "" Then
                    _solFor = _solFor + New Problem("").addInitialPlusSigns(Match) + " "
                Else
                    _solFor = _solFor + " "
                End If
            Next
        End If
        Return _solFor.TrimEnd(" ")
    End Function
    Sub createDidYouMean()
        Dim s1 As String = ""
        s1 = s1.TrimEnd(" ")
        ' Runs the separator pass below, which may replace text.
        checkChangeProblem()
    End Sub
    ''' <summary>
    ''' Rejoins the space-split pieces of text, choosing each separator from the MathString and
    ''' MathChar views of the last character of the previous piece and the first character of the
    ''' next. It uses "," between two equations, between a variable or exponent and a following
    ''' piece, or between closing and opening parentheses that each hold one comma. It uses ";" for
    ''' a numeric piece followed by a fraction (a mixed number). An operator or "=" on either side
    ''' joins with no space, and other pairs keep a space.
    ''' </summary>
    Private Sub checkChangeProblem()
        Dim isEquation, hasFraction, hasOperator As Boolean
        Dim output As String
        Dim re As Regex = New Regex(" +")
        Dim arr As String() = re.Split(text)
        output = arr(0)
        For i = 1 To arr.Length - 1
            If i <= arr.Length - 1 Then
                Dim mstr1, mstr2 As MathString
                Dim ch1, ch2 As MathChar
                mstr1 = New MathString(arr(i - 1))
                mstr2 = New MathString(arr(i))
                ch1 = New MathChar(mstr1.str.Substring(mstr1.str.Length - 1, 1))
                ch2 = New MathChar(mstr2.str.Substring(0, 1))
                If mstr1.isEquation And mstr2.isEquation Then
                    isEquation = True
                ElseIf ch1.isOperator Or ch1.isEqual Or ch2.isOperator Or ch2.isEqual Then
                    hasOperator = False
                Else
                    If (ch1.str = ch2.str And ch1.isVariable) Then
                        isEquation = True
                    ElseIf ch1.IsNumeric And ch2.IsNumeric Then
                        If mstr1.IsNumeric And New ExprStr(mstr2.str).isFraction Then
                            hasFraction = True
                        Else
                            isEquation = True
                        End If
                    ElseIf ch1.isExponent And Not ch2.isOperator Then
                        isEquation = True
                    ElseIf ch1.isVariable And ch2.IsNumeric Then
                        isEquation = True
                    ElseIf ch1.isCloseParen And ch2.isOpenParen Then
                        If mstr1.charCount(",") = 1 And mstr2.charCount(",") = 1 Then
                            isEquation = True
                        End If
                    Else
                        hasOperator = True
                    End If
                End If
                If isEquation Then
                    ' isEquation wins over hasFraction and hasOperator when more than one flag is
                    ' set.
                    output = output + "," + arr(i)
                ElseIf hasFraction Then
                    output = output + ";" + arr(i)
                ElseIf hasOperator Then

                    ' When MathChar reports one comma in ch1, the pieces are joined directly
                    ' without a space.
                    If ch1.charCount(",") = 1 Then
                        output = output + arr(i)
                    Else
                        output = output + " " + arr(i)
                    End If
                Else
                    output = output + arr(i)
                End If
                ' Reset per pair so one pair's decision cannot leak into the next.
                hasOperator = False
                isEquation = False
                hasFraction = False
            End If
        Next
        ' text changes only when output is non-empty; assigning it also clears the solver-format
        ' cache.
        If output = "" Then
        Else
            text = output
        End If
    End Sub
    ''' <summary>
    ''' Copies text through the property, so the clone's solver cache starts empty, and copies all
    ''' thirteen public flags.
    ''' </summary>
    Function clone() As WordInfo
        Dim ret As WordInfo = New WordInfo
        ret.text = _text
        ret.isWord = isWord
        ret.isProblem = isProblem
        ret.isVar = isVar
        ret.isMisspelled = isMisspelled
        ret.ignoreCommon = ignoreCommon
        ret.isPunctuation = isPunctuation
        ret.isToBe = isToBe
        ret.isPreposition = isPreposition
        ret.isPossessive = isPossessive
        ret.isPastTense = isPastTense
        ret.isPresentTense = isPresentTense
        ret.isFutureTense = isFutureTense
        ret.isCompAdverb = isCompAdverb
        Return ret
    End Function
End Class
Public Class ProblemBreakdown
    Friend probin As String = ""
    Dim wpt As WordProblemTranslator
    Public checkProblems As Boolean = False
    Public Sub New(ByVal prob As String, Optional ByVal _checkProblems As Boolean = False)
        ' A single Replace pass halves runs of spaces rather than collapsing them; for example,
        ' three spaces become two. Spaces touching a CRLF are then removed.
        probin = prob.Replace("  ", " ")
        probin = probin.Replace(" " + vbCrLf, vbCrLf).Replace(vbCrLf + " ", vbCrLf)
        checkProblems = _checkProblems
        wpt = New WordProblemTranslator("reduce", _checkProblems)
    End Sub
    Public Function breakdownWords() As ArrayList
        Dim retArr As New ArrayList
        wpt.checkProblem = checkProblems
        If probin <> "" Then
            ' The translator marks math fragments with a leading "@"; unmarked tokens become plain
            ' words. For example, "@x" becomes text "x" with isProblem and isVar set.
            Dim prob As String = wpt.breakdown(probin, True, checkProblems)
            For Each str As String In prob.Split(" ")
                Dim word As WordInfo = New WordInfo
                If str.StartsWith("@") Then
                    word.text = str.Replace("@", "")
                    word.isProblem = True
                    If word.text.Length = 1 Then
                        word.isVar = True
                    End If
                Else
                    word.text = str
                    word.isWord = True
                End If
                retArr.Add(word)
            Next
        End If
        Return retArr
    End Function
    ''' <summary>
    ''' Rewrites probin in place, so later calls see the cleaned text. "will be" is fused to
    ''' "willbe" so that determineWordType can tag future tense.
    ''' </summary>
    Public Function simpleBreakdown() As ArrayList
        Dim retArr As ArrayList = New ArrayList
        Dim arr As String()
        probin = wordCleanup(probin.Replace("will be", "willbe"))
        arr = splitWords(probin, True)
        retArr = determineWordType(arr)
        Return retArr
    End Function
    Private Function wordCleanup(ByVal prob As String) As String
        Dim str As String = prob
        ' The "of" forms are replaced before the shorter forms; otherwise "square root of" would
        ' become "squareroot of". The square-root patterns ignore case, while cube root matches
        ' only lowercase.
        Dim re1 As Regex = New Regex("[Ss][Qq][Uu][Aa][Rr][Ee] [Rr][Oo][Oo][Tt] [Oo][Ff]")
        str = re1.Replace(str, "squareroot")
        Dim re2 As Regex = New Regex("[Ss][Qq][Uu][Aa][Rr][Ee] [Rr][Oo][Oo][Tt]")
        str = re2.Replace(str, "squareroot")
        Dim re3 As Regex = New Regex("[Ss][Qq] [Rr][Oo][Oo][Tt] [Oo][Ff]")
        str = re3.Replace(str, "squareroot")
        Dim re4 As Regex = New Regex("[Ss][Qq] [Rr][Oo][Oo][Tt]")
        str = re4.Replace(str, "squareroot")
        str = str.Replace("cube root of", "cuberoot")
        str = str.Replace("cube root", "cuberoot")
        Return str
    End Function
    Private Function makeWordChanges(ByVal prob As String) As String
        Dim retStr As String = prob
        Dim re As Regex = New Regex("")
        ' "3, and 4" becomes "3,4", and "2 1/3" becomes "2;1/3", which keeps a mixed number as one
        ' token.
        retStr = Regex.Replace(retStr, "([0-9]+), and ([0-9]+)", "$1,$2")
        retStr = Regex.Replace(retStr, "([0-9]+) ([0-9]+)/([0-9]+)", "$1;$2/$3")
        retStr = wordCleanup(retStr)
        Return retStr
    End Function
    Function simpleSplit(ByVal prob As String) As ArrayList
        Dim retArr As New ArrayList
        ' Decimal points are first hidden as DECIMAL and root:n: as ROOTDELIM, so that the "." and
        ' ":" splitting below leaves "3.5" and root indices intact. For example, "x is 3.5."
        ' splits into "x", "is", "3.5", "." and "".
        Dim str As String = Regex.Replace(probin, "([0-9]*)\.([0-9]+)", "$1DECIMAL$2")
        str = str.Replace("  ", " ")
        str = Regex.Replace(str, "root\:([0-9]*)\:", "rootROOTDELIM$1ROOTDELIM")
        str = str.Replace("l.c.m.", "lcm")
        ' Wrapping separators in "\" turns each one into its own token after the final split on
        ' "\"; "<n>" is dropped.
        str = str.Replace(".", "\.\").Replace(vbCrLf, "\" + vbCrLf + "\").Replace("<N>", "\<N>\").Replace("<n>", "").Replace("?", "\?\")
        str = str.Replace(":", "\:\").Replace("_", "\_\")
        str = str.Replace("DECIMAL", ".")
        If str.IndexOf("limit[") >= 0 Then
            ' In limit[ notation, colons are restored so they stay inside the expression.
            str = str.Replace("\:\", ":")
        End If
        str = str.Replace("ROOTDELIM", ":")
        str = str.Replace(" ", "\")
        For Each strs As String In str.Split("\")
            retArr.Add(strs)
        Next
        Return retArr
    End Function
    ''' <summary>
    ''' Same tokenizing as simpleSplit, except that spaces become their own " " tokens ("\ \"),
    ''' which determineWordType treats as punctuation; "x is 2" gives "x", " ", "is", " ", "2".
    ''' Input without a space is split on "@" instead.
    ''' </summary>
    Function splitWords(ByVal prob As String, ByVal dontReplaceAnyWords As Boolean) As String()
        Dim arr As String()
        Dim str As String
        If prob.IndexOf(" ") >= 0 Then
            str = Regex.Replace(probin, "([0-9]*)\.([0-9]+)", "$1DECIMAL$2")
            str = str.Replace("  ", " ")
            str = Regex.Replace(str, "root\:([0-9]*)\:", "rootROOTDELIM$1ROOTDELIM")
            str = str.Replace("l.c.m.", "lcm")
            str = str.Replace(" ", "\ \").Replace(".", "\.\").Replace(vbCrLf, "\" + vbCrLf + "\").Replace("<N>", "\<N>\").Replace("<n>", "").Replace("?", "\?\")
            str = str.Replace(":", "\:\").Replace("_", "\_\")
            str = str.Replace("DECIMAL", ".")
            If str.IndexOf("limit[") >= 0 Then
                str = str.Replace("\:\", ":")
            End If
            str = str.Replace("ROOTDELIM", ":")
            arr = str.Split("\")
        Else
            arr = probin.Split("@")
        End If
        Return arr
    End Function
    Function isProblem(ByVal w As String) As Boolean
        Dim retVal As Boolean
        ' Any digit, listed operator or listed bracket makes the word count as math.
        Dim patt As String = "[\<\>\+\-\*\/\=\^\~\{\)\]0-9]+"
        retVal = Regex.IsMatch(w, patt)
        Dim re As Regex = New Regex("")
        If retVal Then
            ' The word arrives escaped by cleanPunctuation, so a plural marker appears as "\(s\)".
            ' Its ")" would match the pattern, so the word counts only if the part before the
            ' marker also matches.
            If w.EndsWith("\(s\)") Then
                If Not Regex.IsMatch(w.Substring(0, w.Length - 4), patt) Then
                    retVal = False
                End If
            Else
                ' Backslashes are removed first, because the escaped hyphen in "x\-intercept"
                ' would otherwise hide the phrase; without this check the "-" would make it math.
                If Regex.IsMatch(w.Replace("\", ""), "[xy]\-intercept") Then
                    retVal = False
                End If
            End If
        End If

        Return retVal
    End Function
    ''' <summary>
    ''' Classifies tokens with running state. isProblemETC means the last non-space token was math,
    ''' prevProblemIndex points at that math entry, and wordIsProblem means an "over"/"dividedby"
    ''' awaits its denominator. Consecutive math tokens merge into the earlier entry, so "x", " ",
    ''' "+", " ", "2" ends as one token "x + 2" with the spaces removed.
    ''' </summary>
    Private Function determineWordType(ByVal words As String()) As ArrayList
        Dim retArr As New ArrayList
        Dim wordCount As Integer
        Dim prevProblemIndex As Integer
        Dim isProblemETC As Boolean
        Dim wordIsProblem As Boolean
        For i = 0 To words.Length - 1
            Dim wi As WordInfo = New WordInfo
            wi.text = words(i)
            Dim wrd As String = words(i).ToLower
            If wrd <> "" Then
                wrd = cleanPunctuation(wrd)
                Dim trigCheck As String
                trigCheck = ";sin;cos;tan;cot;sec;csc;log;ln;"
                Dim isProb As Boolean = isProblem(wrd) And wrd <> "<n>"
                Dim isProbETC As Boolean = False
                ' A one-character token counts as math only at the start or right after math,
                ' excluding separators. The trig list is checked against the original-case text,
                ' so "Sin" does not match.
                If isProb Or trigCheck.IndexOf(";" + wi.text + ";") >= 0 Or (wi.text.Length = 1 And (isProblemETC Or retArr.Count = 0) And wrd <> " " And
                                                                                        wrd <> "." And wrd <> vbCrLf And wrd <> "<N>" And wrd <> "?" And wrd <> ":") Then
                    wi.text = words(i)
                    If wrd.EndsWith(",") Then
                        isProbETC = True
                    End If
                    wi.isProblem = True
                    ' Finishes a division: following "(3)/", the next math token is appended in
                    ' parentheses, giving "(3)/(4)" for "3 over 4", and the space tokens queued
                    ' after it are removed.
                    If wordIsProblem And wi.isProblem Then
                        Dim tmp As WordInfo = retArr(prevProblemIndex)
                        tmp.text = tmp.text + "(" + wi.text + ")"
                        wi.isProblem = True
                        wordIsProblem = False
                        Do While retArr.Count - 1 > prevProblemIndex
                            Dim tmpSp As WordInfo = retArr(retArr.Count - 1)
                            If tmpSp.text <> " " Then Exit Do
                            retArr.RemoveAt(retArr.Count - 1)
                        Loop
                        retArr(prevProblemIndex) = tmp
                    ElseIf isProblemETC And i <> 0 Then
                        Dim tmp1 As WordInfo = retArr(prevProblemIndex)
                        tmp1.text = tmp1.text + " " + wi.text
                        wi.isProblem = True
                        Dim tmp2 As WordInfo = retArr(retArr.Count - 1)
                        If tmp2.text = " " Then
                            retArr.RemoveAt(retArr.Count - 1)
                        End If
                        retArr(prevProblemIndex) = tmp1
                    Else
                        retArr.Add(wi)
                        prevProblemIndex = retArr.Count - 1
                    End If
                    isProblemETC = True
                    wi.text = wi.text.TrimEnd(".")
                ElseIf wrd = " " Or wrd = "." Or wrd = vbCrLf Or wrd = "<n>" Or wrd = "?" Or wrd = ":" Then
                    wi.isPunctuation = True
                    retArr.Add(wi)
                    If wrd <> " " Then
                        isProblemETC = False
                    End If
                ElseIf wrd = "a" Then
                    wi.isWord = True
                    wi.isVar = True
                    retArr.Add(wi)
                    isProblemETC = False
                Else
                    ' Counts tokens reaching this branch, including "over"/"dividedby"; the
                    ' post-pass below needs at least 5.
                    wordCount += 1
                    If wrd = "is" Or wrd = "are" Then
                        wi.isToBe = True
                        wi.isPresentTense = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "was" Or wrd = "were" Then
                        wi.isToBe = True
                        wi.isPastTense = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "willbe" Then
                        wi.isToBe = True
                        wi.isFutureTense = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "as" Or wrd = "than" Then
                        wi.isCompAdverb = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "of" Or wrd = "to" Or wrd = "in" Or wrd = "for" Or wrd = "on" Then
                        wi.isPreposition = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "my" Or wrd = "his" Or wrd = "her" Or wrd = "their" Or wrd = "your" Then
                        wi.isPossessive = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf wrd = "mine" Or wrd = "yours" Or wrd = "ours" Or wrd = "theirs" Or wrd = "whose" Then
                        wi.isPossessive = True
                        isProblemETC = False
                        retArr.Add(wi)
                    ElseIf checkSimpleWords(wi.text.ToLower) Then
                        wi.isWord = True
                        wi.ignoreCommon = True
                        retArr.Add(wi)
                        isProblemETC = False
                    ElseIf (wi.text.ToLower = "over" Or wi.text.ToLower = "dividedby") And isProblemETC Then
                        Dim tmp As WordInfo = retArr(prevProblemIndex)
                        tmp.text = "(" + tmp.text + ")/"
                        wi.isProblem = True
                        retArr(prevProblemIndex) = tmp
                        wordIsProblem = True
                    Else
                        wi.isWord = True
                        retArr.Add(wi)
                        isProblemETC = False
                    End If
                End If
            End If
        Next
        ' Post-pass: a trailing comma is split off as its own punctuation token. When the text has
        ' at least 5 words, a math token ending in "*" becomes the expression without spaces, a
        ' space and the word "times"; for example, "2 x*" gives "2x", " ", "times".
        Dim wiOut As ArrayList = New ArrayList
        For i = 0 To retArr.Count - 1
            Dim wordInf As WordInfo = retArr(i)
            Dim w2 As WordInfo = wordInf.clone
            Dim wi As WordInfo = New WordInfo
            Dim wip As WordInfo = New WordInfo
            If wordInf.text.EndsWith(",") Then
                wi = w2.clone
                wi.text = wi.text.TrimEnd(",")
                wiOut.Add(wi)
                wip.text = ","
                wip.isPunctuation = True
                wiOut.Add(wip)
            ElseIf wordInf.isProblem And wordCount >= 5 Then
                If wordInf.text.EndsWith("*") Then
                    wi = w2.clone
                    wi.text = wi.text.TrimEnd("*").Replace(" ", "")
                    wiOut.Add(wi)
                    wip.text = " "
                    wiOut.Add(wip)
                    Dim wiw As WordInfo = New WordInfo
                    wiw.text = "times"
                    wiw.isWord = True
                    wiOut.Add(wiw)
                Else
                    wiOut.Add(w2)
                End If
            Else
                wiOut.Add(w2)
            End If
        Next
        Return wiOut
    End Function
    Private Function cleanPunctuation(ByVal prob As String) As String
        ' Backslash-escapes brackets, pipes, parentheses, "*", "+" and "-"; the "(s)" and
        ' intercept checks in isProblem depend on this escaped form.
        Dim prob2 As String = prob.Replace("[", "\[").Replace("]", "\]")
        prob2 = prob2.Replace("|", "\|")
        prob2 = prob2.Replace("(", "\(").Replace(")", "\)").Replace("*", "\*").Replace("+", "\+").Replace("-", "\-")
        Return prob2
    End Function
    Private Function checkSimpleWords(ByVal word As String) As Boolean
        Dim checkStr As String = ",write,by,all,solutions,number,using,the,teh,find,of,real,test,for,to,if,and,polynomial,from,given,is,was,were,when,what,"
        Dim retStr As String
        ' Regex.Escape makes the word match literally, and the surrounding commas require a whole
        ' list entry; an empty word gives False because ",," never occurs.
        If Regex.IsMatch(checkStr, "," + Regex.Escape(word) + ",") Then
            retStr = True
        Else
            retStr = False
        End If
        Return retStr
    End Function
    ''' <summary>
    ''' Uses the translator path and joins qualifying words, each followed by a space. It returns
    ''' Nothing rather than "" when no token qualifies.
    ''' </summary>
    Public Function getAllWordsOnly() As String
        Dim arr As ArrayList = breakdownWords()
        Dim str As String
        For Each wi As WordInfo In arr
            If wi.isWord And Not wi.ignoreCommon Then
                str = str + wi.text + " "
            End If
        Next
        Return str
    End Function
End Class
