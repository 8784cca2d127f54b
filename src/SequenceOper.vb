' Turns a comma-separated list of terms into worked steps for sequence, statistics and point-set
' problems. The constructor splits the input into the terms list. simplify rewrites each term and
' refreshes both terms and _str, and most public methods call it, either directly or through mean,
' median or identifySequence, before they work from those values. identifySequence sets the
' isArith, isGeom and r fields, which findTheSumN reads right after calling it. The two ...Given
' methods start from a formula in n, build its first three values and hand them to a new instance.
Imports LybraVb

Public Class SequenceOper
#Region "Basic Stuff"
    ''' <summary>
    ''' Comma-joined sequence text. It is stripped of its brackets in the constructor and
    ''' overwritten by simplify, so later methods split or rewrite the simplified form.
    ''' </summary>
    Private _str As String
    ''' <summary>
    ''' One ExprStr per top-level term, in input order. simplify replaces the whole list.
    ''' </summary>
    Private terms As New ArrayList
    ''' <summary>
    ''' Set to True only by identifySequence and never reset, so it keeps the result of the first
    ''' successful identification.
    ''' </summary>
    Private isArith As Boolean
    Private isGeom As Boolean
    ''' <summary>
    ''' Common ratio stored by identifySequence for a geometric sequence. The geometric branch of
    ''' findTheSumN reads it.
    ''' </summary>
    Private r As ExprStr
    Private probInfo As ProblemInfo
    Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
        ' Removes a leading "[", then a "+", then another "[", and a trailing "]". For example,
        ' "[1,2,3]" becomes "1,2,3".
        _str = ins.TrimStart("[").TrimStart("+").TrimStart("[").TrimEnd("]")
        probInfo = pInfo

        'fill terms
        Dim mc As MathChar
        Dim str As String
        Dim parencount As Integer
        ' Splits on commas only at parenthesis depth zero, so "(1,2),(3,4)" gives the two point
        ' terms "(1,2)" and "(3,4)" rather than four pieces.
        For Each c As Char In _str.ToCharArray
            mc = New MathChar(c)
            If mc.isOpenParen Then
                parencount += 1
            ElseIf mc.isCloseParen Then
                parencount -= 1
            End If
            If mc.str = "," And parencount = 0 Then
                terms.Add(New ExprStr(str))
                str = ""
            Else
                str += mc.str
            End If
        Next
        ' The text after the last comma is added here, so terms always holds one more entry than
        ' there are top-level commas, even for empty input.
        terms.Add(New ExprStr(str))
    End Sub
    ''' <summary>
    ''' Works only when _str is a polynomial with exactly one non-constant variable. That variable
    ''' is replaced by 1, 2 and 3 and each result is simplified, so "2n+1" would give "3,5,7". Any
    ''' other input returns "".
    ''' </summary>
    Private Function getSeq() As String
        'return sequence from _str if possible
        If New PolyStr(_str).hasVariable Then
            Dim ps As New PolyStr(_str)
            If ps.varListNoConstants.Count = 1 Then
                Dim seq As String
                For i As Integer = 1 To 3
                    ps = New PolyStr(_str)
                    seq += New PolyOper(ps.evaluate(ps.getVar(0), CStr(i), False), probInfo).simplify.last & ","
                Next
                seq = seq.TrimEnd(",")
                Return seq
            End If
        End If
        Return ""
    End Function
    Public Function findTheNthTermGiven(ByVal n As Integer) As StepHolder
        'find the nth term of this seq
        Dim sh As New StepHolder(Nothing)
        Dim seq As String = getSeq()
        If seq <> "" Then
            ' The original formula is passed as noIdentify, so the new instance substitutes n into
            ' the given formula instead of into the formula it identifies from the three sample
            ' terms.
            sh.merge(New SequenceOper(seq, probInfo).findTheNthTerm(n, "a<S>n<s>=" & _str))
        End If
        Return sh
    End Function
    Public Function findTheSumNGiven(ByVal n As Integer) As StepHolder
        'find the sum of the first n terms of this seq
        Dim sh As New StepHolder(Nothing)
        Dim seq As String = getSeq()
        If seq <> "" Then
            sh.merge(New SequenceOper(seq, probInfo).findTheSumN(n, "a<S>n<s>=" & _str))
        End If
        Return sh
    End Function
    Public Function findTheNthTerm(ByVal n As Integer, Optional ByVal noIdentify As String = "") As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' Runs even when noIdentify is given, because identifySequence also simplifies the terms
        ' and sets isArith and isGeom. Its steps are merged only when noIdentify is empty.
        Dim identSh As StepHolder = identifySequence()
        Dim ches As EquationStr
        If noIdentify = "" Then
            sh.merge(identSh)
            ches = New EquationStr(sh.last)
        Else
            ches = New EquationStr(noIdentify)
        End If
        ' When identification is merged and the sequence is neither arithmetic nor geometric,
        ' identifySequence has already marked the problem complete, so no substitution is
        ' attempted.
        If Not sh.problemComplete Then 'if it is arith or geom, this is false
            ' After n is substituted, parentheses around a subscript are dropped, so "a<S>(5)<s>"
            ' reads "a<S>5<s>".
            Dim sub1 As String = ches.evaluate("n", CStr(n), False).Replace("<S>(", "<S>").Replace(")<s>", "<s>")
            sh.add(sub1, "Substitute in the value of #n# to find the #n#th term.")
            ches = New EquationStr(sh.last)
            sh.startPoly = ches.leftSide.str & ches.equal
            sh.merge(New PolyOper(ches.rightSide.str, probInfo).simplify)
        End If
        Return sh
    End Function
    Public Function findTheSumN(ByVal n As Integer, Optional ByVal noidentify As String = "") As StepHolder
        Dim sh As New StepHolder(Nothing)

        Dim fourm As String
        Dim identSh As New StepHolder(Nothing)
        identSh.merge(identifySequence)

        ' Uses S = n/2*(a1+an) for arithmetic sequences. For 3,5,7 with n=10, a10 is 21, so the
        ' sum is 10/2*(3+21) = 120.
        If Not identSh.problemComplete Then 'if it is arith or geom, this is false
            If isArith Then
                fourm = "S<S>n<s>=n/2*(a<S>1<s>PLUSa<S>n<s>)"
                sh.add(fourm, "This is the formula to find the sum of the first #n# terms of the sequence.  To evaluate it, the values of the first and #n#th terms must be found.")

                'find nthterm of seq
                sh.merge(findTheNthTerm(n, noidentify))
                Dim nthTermStr As ExprStr = New ExprStr(New EquationStr(sh.last).rightSide.str)
                ' The nth term is appended directly after terms(0), so it relies on addplus to
                ' supply the joining sign.
                Dim end2plus As String = nthTermStr.addplus

                'replace variables with values
                fourm = "S<S>" & CStr(n) & "<s>=" & CStr(n) & "/2*(" & terms(0).str & end2plus & ")"
                sh.add(fourm, "Replace the variables with the known values to find #S<S>" & CStr(n) & "<s>#.")

                sh.startPoly = "S<S>" & CStr(n) & "<s>="
                sh.merge(New PolyOper(CStr(n) & "/2*(" & terms(0).str & end2plus & ")", probInfo).simplify())
            ElseIf isGeom Then
                sh.merge(identSh)
                fourm = "S<S>n<s>=a<S>1<s>(r^n^-1)/(r-1)"
                sh.add(fourm, "This is the formula to find the sum of the first #n# terms of the geometric sequence.  To evaluate it, find the values of #r# and #a<S>1<s>#.")

                'replace variables with values
                fourm = "S<S>" & CStr(n) & "<s>=" & terms(0).str & "*((" & r.str & ")^" & CStr(n) & "^-1)/(" & r.str & "-1)"
                sh.add(fourm, "Replace the variables with the known values to find #S<S>" & CStr(n) & "<s>#.")

                sh.startPoly = "S<S>" & CStr(n) & "<s>="
                sh.merge(New PolyOper(terms(0).str & "*((" & r.str & ")^" & CStr(n) & "^-1)/(" & r.str & "-1)", probInfo).simplify())
            End If
        End If

        Return sh
    End Function
#End Region
#Region "Arith/Geom"
    Public Function identifySequence() As StepHolder
        Dim mysh As New StepHolder(Nothing)
        Dim diffTerms As New ArrayList
        Dim ratioTerms As New ArrayList

        Dim fourms As String
        ' Terms are simplified first, so differences and ratios are taken between simplified
        ' values.
        mysh.merge(simplify())
        ' These locals shadow the fields of the same name. The fields are updated only when a
        ' match is found.
        Dim isArith As Boolean = True
        Dim isGeom As Boolean = True
        For i As Integer = 1 To terms.Count - 1
            ' Each difference and ratio is between neighbouring terms, with the earlier term
            ' wrapped in parentheses so a negative value subtracts or divides correctly.
            diffTerms.Add(New ExprStr(New PolyOper(terms(i).str & "-(" & terms(i - 1).str & ")", probInfo).simplify.last))
            ratioTerms.Add(New ExprStr(New PolyOper(terms(i).str & "/(" & terms(i - 1).str & ")", probInfo).simplify.last))
        Next
        For i As Integer = 1 To diffTerms.Count - 1
            ' Compares simplified text after replaceFrontPlus, not numeric values. For example,
            ' 2,4,8 gives differences 2,4, which are not arithmetic, and ratios 2,2, which are
            ' geometric.
            If Not diffTerms(i).initStr.replaceFrontPlus = diffTerms(i - 1).initStr.replaceFrontPlus Then isArith = False
            If Not ratioTerms(i).initStr.replaceFrontPlus = ratioTerms(i - 1).initStr.replaceFrontPlus Then isGeom = False
        Next
        ' With one term there is nothing to compare. With exactly two terms the comparison loop
        ' never runs, so both flags stay True and the sequence is reported as arithmetic.
        If diffTerms.Count = 0 Then
            isArith = False
            isGeom = False
        End If
        ' Arithmetic is tested first, so a constant sequence such as 5,5,5 (difference 0, ratio 1)
        ' is reported as arithmetic.
        If isArith Then
            Me.isArith = True
            mysh.add("Arithmetic Sequence: d=" & diffTerms(0).str, "This is an arithmetic sequence since there is a common difference between each term.  In this case, adding #" & diffTerms(0).str & "# to the previous term in the sequence gives the next term.  In other words, #a<S>n<s>=a<S>n-1<s>PLUSd#.", 1)
            fourms = "a<S>n<s>=a<S>1<s>PLUSd(n-1)"
            mysh.add(fourms, "This is the formula of an arithmetic sequence.")
            'replace variables with values
            fourms = "a<S>n<s>=" & terms(0).str & diffTerms(0).addplus() & "(n-1)"
            mysh.add(fourms, "Substitute in the values of #a<S>1<s>=" & terms(0).str & "# and #d=" & diffTerms(0).str & "#.", 2)

            mysh.startPoly = "a<S>n<s>="
            mysh.merge(New PolyOper(terms(0).str & diffTerms(0).addplus() & "(n-1)", probInfo).simplify)

        ElseIf isGeom Then
            Me.isGeom = True
            mysh.add("Geometric Sequence: r=" & ratioTerms(0).str, "This is a geometric sequence since there is a common ratio between each term.  In this case, multiplying the previous term in the sequence by #" & ratioTerms(0).str & "# gives the next term.  In other words, #a<S>n<s>=r*a<S>n-1<s>#.", 1)
            r = ratioTerms(0)
            fourms = "a<S>n<s>=a<S>1<s>r^(n-1)^"
            mysh.add(fourms, "This is the form of a geometric sequence.")
            'replace variables with values
            fourms = "a<S>n<s>=" & terms(0).str & "*" & ratioTerms(0).absnosign & "^(n-1)^"
            mysh.add(fourms, "Substitute in the values of #a<S>1<s>=" & terms(0).str & "# and #r=" & ratioTerms(0).str & "#.")

            mysh.startPoly = "a<S>n<s>="
            mysh.merge(New PolyOper(terms(0).str & "*" & ratioTerms(0).absnosign & "^(n-1)^", probInfo).simplify)
        Else
            With mysh
                .problemComplete = True
                .add("Not a Geometric or Arithmetic Sequence", "The sequence is not geometric or arithmetic because there is no common difference or common ratio between each term.", 1)
            End With
        End If
        Return mysh
    End Function
#End Region
    ''' <summary>
    ''' Simplifies each term in turn. Each step is framed by startPoly, the terms already
    ''' simplified, and endPoly, the terms not yet reached, so every step shows the whole sequence.
    ''' </summary>
    Public Function simplify() As StepHolder
        Dim cont As New StepHolder(Nothing)

        Dim c As Integer
        Dim newTerms As New ArrayList
        Dim newStr As String
        Dim sh As StepHolder
        For Each ex As ExprStr In terms
            'add commas
            cont.endPoly = ","
            ' For terms "1+1" and "2*3", the first pass gets endPoly ",2*3". The last pass gets
            ' only "," before it is trimmed to "".
            For i As Integer = c + 1 To terms.Count - 1
                cont.endPoly &= terms(i).str & ","
            Next
            cont.endPoly = cont.endPoly.TrimEnd(",")

            cont.startPoly = newStr
            sh = New PolyOper(ex.str, probInfo).simplify
            ' A term whose simplification yields an empty last step keeps its original text.
            If Not sh.last = "" Then
                cont.merge(sh)
                newStr &= sh.last & ","
                newTerms.Add(New ExprStr(sh.last))
            Else
                newStr &= ex.str & ","
                newTerms.Add(New ExprStr(ex.str))
            End If
            c += 1
        Next
        ' _str is replaced only if some step was produced. Otherwise it keeps the constructor's
        ' text.
        If Not cont.last = "" Then
            _str = cont.last
        End If
        terms = newTerms
        Return cont
    End Function
    Public Function mean() As StepHolder
        Dim cont As New StepHolder(Nothing)
        cont.merge(Me.simplify)
        ' Turns the list into a sum and cleans double signs, so "1,-2,4" becomes "(1-2+4)/3".
        Dim fourm As String = "(" & _str.Replace(",", "+").Replace("+-", "-") & ")/" & terms.Count
        cont.add(fourm, "The mean (average) of a set of numbers is the sum divided by the number of terms.")
        cont.merge(New PolyOper(fourm, probInfo).simplify)
        Return cont
    End Function
    Public Function geomMean() As StepHolder
        Dim cont As New StepHolder(Nothing)
        Try
            cont.merge(Me.simplify)
            Dim multiplied As String = _str.Replace(",", "*")
            ' Builds the nth root of the product in the ~;n;(...)~ form. For 2 and 8 this is the
            ' 2nd root of 16, which simplifies to 4.
            cont.add("~;" & terms.Count & ";(" & multiplied & ")~", "The geometric mean of a set of numbers is the #nth# root of the product of each terms, where #n# is the number of terms in the set.")
            cont.merge(New PolyOper(cont.last, probInfo).simplify)
            cont.merge(New RootTermOper(cont.last, probInfo, False, False, True).simplify)
        Catch ex As Exception
            cont.add("Numbers too large", "The numbers in this set are too large to compute the geometric mean; please use the arithmetic mean.", 1)
        End Try
        Return cont
    End Function
    Public Function rmsMean() As StepHolder
        Dim cont As New StepHolder(Nothing)
        cont.merge(Me.simplify)
        Dim fourm As String = "~;2;((" 'want to raise to power of 2, see if arithmetic adds a point
        For Each ex As ExprStr In terms
            fourm &= ("+(" & ex.str & ")^+2^") 'bc this version of precedence handler assumes that 2 after ^ negates a variable to the right of 2
        Next
        ' The count is written with ".0". For 3 and 4 the expression is the square root of
        ' (9+16)/2.0, about 3.54.
        fourm &= ")/" & terms.Count & ".0)~"
        cont.add(fourm, "The quadratic mean (rms) of a set of numbers is the sum divided by the number of terms.")
        Dim sh As StepHolder = New PolyOper(fourm, probInfo).simplify
        sh.changeToHighSetMedLow("Simplify the result.")
        cont.merge(sh)
        Return cont
    End Function
    Public Function skew() As StepHolder
        Dim cont As New StepHolder(Nothing)
        cont.startPoly = "<Z>mu<z>="
        Dim meanSteps As StepHolder = mean()
        cont.merge(meanSteps)
        cont.startPoly = "Median="
        Dim medianSteps As StepHolder = median(False)
        cont.merge(medianSteps)
        cont.startPoly = ""
        ' Mean and median are compared as decimals. For 1,2,9 the mean 4 exceeds the median 2, so
        ' the set is reported as positively skewed.
        Dim meanVal As Double = CDbl(New algebra2Solved06.ExprStr(meanSteps.last).makeDecimalAndSimplify(False))
        Dim medianVal As Double = CDbl(New algebra2Solved06.ExprStr(medianSteps.last).makeDecimalAndSimplify(False))
        If meanVal > medianVal Then
            cont.add("Positively Skewed", "Since the mean is greater than the median, the data set is positively skewed.")
        ElseIf medianVal > meanVal Then
            cont.add("Negatively Skewed", "Since the mean is less than the median, the data set is negatively skewed.")
        Else
            cont.add("Symmetric", "Since the mean is equal to the median, the data set is symmetric.")
        End If
        Return cont
    End Function
    Public Function variance() As StepHolder
        Dim cont As New StepHolder(Nothing)
        Dim fourm As String
        Dim organizedVersion As String
        Dim inside As String
        'find all deviations from mean
        Dim fauxcont As New StepHolder(Nothing)
        cont.startPoly = "x<S>avg<s>="
        fauxcont = mean()
        ' Strips "+" signs from the mean's final step so that it can be placed after "-" in each
        ' deviation.
        Dim meanStr As String = fauxcont.last.Replace("+", "")
        cont.merge(fauxcont)
        cont.startPoly = ""
        fourm = "s^2^=<A>sum,i=1,n,([x<S>i<s>-x<S>avg<s>]^+2^)/(n-1)<a>"
        cont.add(fourm, "Setup the formula for variance.  The variance of a set of values is a measure of the spread of its values.")
        ' Splits _str, which mean has already refreshed through simplify, so the deviations use
        ' the simplified values.
        For Each a As String In _str.Split(",")
            inside &= "+[" & a & "-" & meanStr & "]^+2^"
        Next
        cont.startPoly = "s^2^="
        ' Divides by the count minus one (sample variance). For 2,4,6 the mean is 4, and
        ' (4+0+4)/(3-1) = 4.
        organizedVersion = "(" & inside & ")/(" & _str.Split(",").Length & "-1)"
        fourm = organizedVersion
        cont.add(fourm, "Setup the formula for variance for this set of numbers.")
        fauxcont = New PolyOper(fourm, probInfo).simplify
        fauxcont.changeToHighSetMedLow("Simplify the result.")
        cont.merge(fauxcont)
        cont.startPoly = "s^2^APPROX"
        ' The decimal value is rounded to basEffects.gRoundVar places for the approximation step.
        cont.add((Math.Round(CDbl(New algebra2Solved06.ExprStr(fauxcont.last).makeDecimalAndSimplify(False)), basEffects.gRoundVar)), "Approximate the result.")
        Return cont
    End Function
    Public Function standardDev() As StepHolder
        Dim cont As New StepHolder(Nothing)
        Dim fourm As String
        Dim organizedVersion As String
        Dim inside As String
        'find all deviations from mean
        Dim fauxcont As New StepHolder(Nothing)
        cont.startPoly = "x<S>avg<s>="
        fauxcont = mean()
        Dim meanStr As String = fauxcont.last.Replace("+", "")
        cont.merge(fauxcont)
        cont.startPoly = ""
        fourm = "s=<A>sum,i=1,n,~([x<S>i<s>-x<S>avg<s>]^+2^)/(n-1)~<a>"
        cont.add(fourm, "Setup the formula for standard deviation.  The standard deviation of a set of values is a measure of the spread of its values.")
        For Each a As String In _str.Split(",")
            inside &= "+[" & a & "-" & meanStr & "]^+2^"
        Next
        cont.startPoly = "s="
        ' Same sum as variance, wrapped in a square root. For 2,4,6 this gives the square root of
        ' 4, which is 2.
        organizedVersion = "+~;2;((" & inside & ")/(" & _str.Split(",").Length & "-1))~"
        fourm = organizedVersion
        cont.add(fourm, "Setup the formula for standard deviation for this set of numbers.")
        fauxcont = New PolyOper(fourm, probInfo).simplify
        fauxcont.changeToHighSetMedLow("Simplify the result.")
        cont.merge(fauxcont)
        cont.startPoly = "sAPPROX"
        cont.add((Math.Round(CDbl(New algebra2Solved06.ExprStr(fauxcont.last).makeDecimalAndSimplify(False)), basEffects.gRoundVar)), "Approximate the result.")
        Return cont
    End Function
    ''' <summary>
    ''' Returns only the ordering step, because median(True) stops after arranging.
    ''' </summary>
    Public Function arrange() As StepHolder
        Dim cont As New StepHolder(Nothing)
        cont.merge(median(True))
        Return cont
    End Function
    Public Function median(Optional ByVal arrangeOnly As Boolean = False) As StepHolder
        Dim fourm As String = ""
        Dim arr As New ArrayList
        Dim newv As String
        Dim objhash As New Hashtable
        Dim len As Integer
        Dim sing As Single
        Dim singsing As Single
        Dim fauxArr As New ArrayList

        Dim cont As New StepHolder(Nothing)
        cont.merge(Me.simplify)

        For Each ex As ExprStr In terms
            ' Each term is converted to a decimal Single for sorting. objhash keeps the first
            ' written form seen for each value.
            newv = ex.convertToDec.str
            fauxArr.Add(CSng(newv))
            If objhash(CSng(newv)) Is Nothing Then objhash.Add(CSng(newv), ex.str)
            len += 1
        Next
        fauxArr.Sort()
        ' Each sorted value is matched to a hash key by string form, so duplicates keep their
        ' count but all show the first form. For example, "1/2,0.5,1" arranges as "1/2,1/2,1".
        For Each sing In fauxArr
            For Each singsing In objhash.Keys
                If CStr(singsing) = CStr(sing) Then
                    fourm &= objhash(singsing) & ","
                    arr.Add(objhash(singsing))
                    Exit For
                End If
            Next
        Next
        fourm = fourm.TrimEnd(",")
        cont.add(fourm, "Arrange the terms in ascending order.")
        If arrangeOnly Then
            Return cont
        End If
        ' With an even count, the two middle terms are averaged. For 4 terms, x is 2, so arr(1)
        ' and arr(2) are used.
        If arr.Count Mod 2 = 0 Then
            Dim x As Integer = CInt(Int(arr.Count / 2))
            fourm = "(" & arr(x - 1) & "+" & arr(x) & ")/2"
            cont.add(fourm, "The median is the middle term in the arranged data set.")
            cont.merge(New PolyOper(fourm, probInfo).simplify)
        Else
            ' With an odd count, Int floors the half. For 5 terms, mid is 2, which is the third
            ' term.
            Dim mid As Integer = CInt(Int(arr.Count / 2))
            cont.add(CStr(arr(mid)), "The median is the middle term in the arranged data set.")
        End If
        Return cont
    End Function
    Public Function range(Optional ByVal arrangeOnly As Boolean = False) As StepHolder
        Dim cont As New StepHolder(Nothing)
        Dim arr() As String
        cont.merge(median(True))
        ' Reads the arranged list from the last step. For 3,1,7 it is "1,3,7", so the range step
        ' is "7-1", which is 6.
        arr = cont.last.Split(",")
        cont.add(arr(arr.Length - 1) & "-" & arr(0), "The range is the difference between the highest and lowest value in the data set.")
        cont.merge(New PolyOper(cont.last, probInfo).simplify)
        Return cont
    End Function
    Public Function mode() As StepHolder
        Dim cont As New StepHolder(Nothing)
        Dim highestLen As Integer
        Dim fourm As String
        Dim objhash As New Hashtable
        cont.merge(Me.simplify)
        ' Counts occurrences by the replaceFrontPlus text, so "+3" and "3" are counted together.
        For Each ex As ExprStr In terms
            If objhash(ex.initStr.replaceFrontPlus) Is Nothing Then
                objhash(ex.initStr.replaceFrontPlus) = 1
            Else
                objhash(ex.initStr.replaceFrontPlus) += 1
            End If
            If objhash(ex.initStr.replaceFrontPlus) > highestLen Then highestLen = objhash(ex.initStr.replaceFrontPlus)
        Next
        ' Lists every value that reaches the highest count, in Hashtable enumeration order. For
        ' 2,3,3,5,5 both 3 and 5 are listed, with count 2. If all values differ, every value is
        ' listed.
        For Each str As String In objhash.Keys
            If objhash(str) = highestLen Then
                fourm &= str & ","
            End If
        Next
        fourm = fourm.TrimEnd(",")
        cont.add(fourm, "The mode is the value that occurs most in the data set.  In this case, #" & fourm & "# occurs #" & highestLen & "# times.", 1)
        Return cont
    End Function
#Region "Relation&Function"
    Public Function domainRange() As StepHolder
        Dim cont As New StepHolder(Nothing)
        Dim domain As String
        Dim range As String
        Dim xHash As New Hashtable
        Dim yHash As New Hashtable
        Dim yfuncHash As New Hashtable
        ' Each term must parse as a point. yfuncHash keeps the last y seen for each x, and the
        ' other hashes start every seen value at 0.
        For Each item As ExprStr In terms
            Dim firstPt As New PointStr(item.str)
            xHash(firstPt.x.str) = 0
            yHash(firstPt.y.str) = 0
            yfuncHash(firstPt.x.str) = firstPt.y.str
        Next

        Dim nfun As String
        Dim pt As PointStr
        Dim ex As ExprStr
        For Each ex In terms
            pt = New PointStr(ex.str)
            ' Any point whose y differs from the stored y for its x means the relation is not a
            ' function. For (1,2),(1,3), x=1 maps to 3, so the first point is reported. Only the
            ' last conflict is kept.
            If yfuncHash(pt.x.str) <> pt.y.str Then nfun = "#x=" & pt.x.str & "# produces #y=" & pt.y.str & "# and #y=" & yfuncHash(pt.x.str) & "#"
            ' A count reaching 1 marks the first occurrence, so the domain and range list each
            ' value once, in first-seen order.
            xHash(pt.x.str) += 1
            If xHash(pt.x.str) = 1 Then domain &= pt.x.str & ","
            yHash(pt.y.str) += 1
            If yHash(pt.y.str) = 1 Then range &= pt.y.str & ","
        Next
        domain = domain.TrimEnd(",")
        range = range.TrimEnd(",")

        With cont
            .add("Domain: " & domain & "<N>Range: " & range & "<n>", "The domain of the set is the all values of #x#.  The range is the set of all values of #y#.", 1)
        End With

        If nfun = "" Then
            cont.add("The relation is a function.", "Since there is one value of #y# for every value of #x#, this relation is a function.", 1)
        Else
            cont.add("The relation is not a function.", "Since " & nfun & ", this relation is not a function.", 1)
        End If

        Return cont
    End Function
    Public Function inverse() As StepHolder
        Dim fourm, inp As String
        Dim cont As New StepHolder(Nothing)

        ' The graph input holds the original points and then the swapped points, all separated by
        ' "_". For (1,2),(3,4) this gives "(1,2)_(3,4)_(2,1)_(4,3)_".
        inp = _str.Replace("),(", ")_(")
        inp &= "_"

        For Each ex As ExprStr In terms
            Dim pt As New PointStr(ex.str)
            ' Swapping x and y in each point gives the inverse relation, for example
            ' "(2,1),(4,3)".
            fourm &= "(" & pt.y.str & "," & pt.x.str & "),"
            inp &= "(" & pt.y.str & "," & pt.x.str & ")_" 'so you can replace "a)(b" with "a)_(b"
        Next

        fourm = fourm.TrimEnd(",")
        inp = inp.TrimEnd(",")

        cont.add(fourm, "Use the definition of the inverse of a function to find the inverse of the set.  The inverse if found by swapping the values of #x# and #y# in each ordered pair.", 1)
        cont.graphInput = inp

        Return cont
    End Function
#End Region
End Class
