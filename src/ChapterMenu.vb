''' <summary>
''' Classifies a typed problem string into comma-separated category tags, maps those tags to
''' candidate Subject objects for the active product, and offers "did you mean" rewrites and
''' wrong-input messages. Setting probIn converts markup tags, clears the suggestion lists and runs
''' findCategory, which rewrites userProb and dispatches to basicChecks, matrixChecks,
''' multipleInputChecks, equationChecks or polynomialChecks; these mostly report by writing
''' cCategory rather than through return values. getUserChoiceList passes cCategory to SubjectData
''' and caches the result in saveUserList and saveUserCat. The constructor loads one product's
''' chapter and subject tables, which getChapterList and getSubjectsForChapter read when Curriculum
''' supplies nothing. The lazy properties incorrectInput, didYouMean and didYouMeanEmail expect
''' probIn to have been set first.
''' </summary>
Public Class ChapterMenu
    ''' <summary>
    ''' Created in init with the same graph flag the constructor received; getUserChoiceList,
    ''' getSubjectIdFromAll and getUserChoiceLevel2List all reach subject data through it.
    ''' </summary>
    Private subjData As SubjectData
    Private userChoices As New Hashtable
    ''' <summary>
    ''' Holds the problem text after the tag substitutions in the probIn setter. findCategory later
    ''' overwrites it with its own substituted form (Greek tags turned into letters, a trailing '='
    ''' removed, P and C turned into operators for statistics), so code reading userProb after
    ''' classification sees that rewritten text, not what the caller passed in.
    ''' </summary>
    Private userProb As String = ""
    ''' <summary>
    ''' When True, getSubjectsForChapter leaves subject 704 out of its table-based list and also
    ''' hands the flag to Curriculum.
    ''' </summary>
    Private _practiceTest As Boolean
    Private saveCategory As String
    ''' <summary>
    ''' Comma-separated category tags for userProb, such as 'number,numeric_poly,constant'. Several
    ''' checks append tags that begin with a comma, so the value can itself begin with ',' (for
    ''' example ',systems,systems_graph'), and readers test for a tag with IndexOf rather than with
    ''' equality. The probIn setter replaces it, and checkTopics and checkTopicsOld read it on a
    ''' second instance.
    ''' </summary>
    Private cCategory As String = ""
    ''' <summary>
    ''' Maps a chapter title to its chapter number. getChapterList walks the numbers from 1 to Count
    ''' and picks the title that carries each number, so the numbers are expected to run from 1
    ''' without gaps; Hashtable.Add throws if a title is added twice.
    ''' </summary>
    Public chapters As New Hashtable
    ''' <summary>
    ''' init sets this when the constructor is given isGraph = True; getSubjectsForChapter passes it
    ''' to every Subject it builds from the tables.
    ''' </summary>
    Public isGraphEx As Boolean
    Public _drawMode As Boolean
    ''' <summary>
    ''' Maps a subject id (Integer) to its chapter number. getSubjectsForChapter picks the ids whose
    ''' number equals the chosen chapter's number, so an id belongs to at most one chapter per
    ''' product, and a repeated id makes Hashtable.Add throw during construction.
    ''' </summary>
    Public subjects As New Hashtable
    Public _drawProve, _drawSolve As Boolean
    ''' <summary>
    ''' Geometry drawing data that getGeometryTopics reads in draw mode; it has to be assigned,
    ''' through drawDataIn or directly, before getUserChoiceList runs with drawMode on, because its
    ''' Prove, Given, Angles and Segments collections are read without a check.
    ''' </summary>
    Public dd As DrawData
    ''' <summary>
    ''' Clone of the last subject list built by getUserChoiceList, which is returned again while the
    ''' category stays the same; getSubjectIdFromList also searches it by screen text.
    ''' </summary>
    Public saveUserList As ArrayList
    ''' <summary>
    ''' The category that saveUserList was built for. The word_problem path fills saveUserList
    ''' without updating this field, so getUserChoiceList itself never records 'word_problem' as the
    ''' cached category.
    ''' </summary>
    Public saveUserCat As String
    ''' <summary>
    ''' The product whose flags steer classification and subject filtering; init chooses the chapter
    ''' tables from it once, at construction.
    ''' </summary>
    Public _prodInfo As ProductName
    Public saveBreakdown As New ArrayList
    ''' <summary>
    ''' Subjects found by hasMultipleSubjectMatches. As soon as it holds anything, that method
    ''' returns True without looking again, and the probIn setter does not empty it.
    ''' </summary>
    Public multipleSubj As New ArrayList
    ''' <summary>
    ''' Wrong-input message, where an empty string means that none has been found yet. findCategory
    ''' resets it at its start, several checks set it during classification, and incorrectInput
    ''' fills it from finalWrongInputChecks only while it is still empty.
    ''' </summary>
    Private _wrongInput As String = ""
    ''' <summary>
    ''' Suggested rewrites of the input, filled by polyDidYouMean, createDidYouMean and the
    ''' basic-math list check in multipleInputChecks; the probIn setter puts a fresh list in its
    ''' place.
    ''' </summary>
    Private _didYouMean As New ArrayList
    Private _mustHave As String = ""
    ''' <summary>
    ''' Second suggestion list, filled by the repeated-'=' inequality check in findCategory and by
    ''' the fractional-exponent rewrite in createDidYouMean; the probIn setter puts a fresh list in
    ''' its place.
    ''' </summary>
    Private _didYouMeanEmail As New ArrayList
    ''' <summary>
    ''' Set once createDidYouMean has run for the current probIn, so that the two suggestion
    ''' properties build their lists only once; the probIn setter clears it.
    ''' </summary>
    Private didDidYouMean As Boolean = False
    ''' <summary>
    ''' findCategory and polyDidYouMean each declare a local named pStr, so their parsing leaves
    ''' this field unchanged; checkRationalExpr reads the field.
    ''' </summary>
    Public pStr As New ComplexPolyStr("")
    ''' <summary>
    ''' Its lastVector is passed to SubjectData.getUserScreen together with the category and the
    ''' problem text.
    ''' </summary>
    Private fd As New FeatureDetectors(6)
    Public lastInp As ArrayList
    ''' <summary>
    ''' Reads the wrong-input message, computing a fallback on demand. A message stored earlier by
    ''' findCategory, basicChecks or createDidYouMean takes precedence, because the fallback check
    ''' runs only while the field is empty.
    ''' </summary>
    Public ReadOnly Property incorrectInput() As String
        Get
            ' finalWrongInputChecks returns Nothing when nothing applies, and VB's string
            ' comparison treats Nothing as equal to "", so the check runs again on every read
            ' until it finds a message. For example, a non-calculus product with 'find the
            ' integral of x' gets the Calculus-section message.
            If _wrongInput = "" Then
                _wrongInput = finalWrongInputChecks()
            End If
            Return Me._wrongInput
        End Get
    End Property
    ''' <summary>
    ''' Builds the suggestions on first read. If no category is known yet, findCategory runs first;
    ''' it updates cCategory through its checks and rewrites userProb, and createDidYouMean then
    ''' reads both. A later read of didYouMeanEmail returns the second list without building again.
    ''' </summary>
    Public ReadOnly Property didYouMean() As ArrayList
        Get
            If Not didDidYouMean Then
                If cCategory = "" Then
                    findCategory()
                End If
                createDidYouMean()
            End If
            Return _didYouMean
        End Get
    End Property
    ''' <summary>
    ''' Shares its build step with didYouMean; reading either property builds both lists.
    ''' </summary>
    Public ReadOnly Property didYouMeanEmail() As ArrayList
        Get
            If Not didDidYouMean Then
                If cCategory = "" Then
                    findCategory()
                End If
                createDidYouMean()
            End If
            Return _didYouMeanEmail
        End Get
    End Property
    ''' <summary>
    ''' Suggests regrouped versions of a one-variable polynomial that was typed with a fraction bar
    ''' but without brackets. It first turns a numeric fraction followed by a space and '(' into an
    ''' explicit product. It then walks the terms and uses each term's power of the variable to
    ''' decide which following terms belong in a denominator, adding the regrouped string only when
    ''' a bracket had to be added. Any exception from the parsing classes ends the method quietly,
    ''' keeping whatever suggestions were already added.
    ''' </summary>
    Public Sub polyDidYouMean()
        Try
            ' The parse uses the input with spaces removed, while the regex below runs on the
            ' spaced original because it needs the space between the fraction and '('.
            Dim pStr As New ComplexPolyStr(userProb.Replace(" ", ""))
            If pStr.hasFraction And Not pStr.hasMixedNumber Then
                ' Example: '1/2 (x+1)' becomes '1/2*(x+1)'. The rewrite is offered as a suggestion
                ' and parsed again, so the regrouping below works on the explicit product.
                Dim regex As New System.Text.RegularExpressions.Regex("([0-9]+)\/([0-9]+) +\(")
                Dim regRes As String = regex.Replace(userProb, "$1/$2*(")
                If regRes <> userProb Then
                    pStr = New ComplexPolyStr(regRes)
                    Me._didYouMean.Add(regRes)
                End If

                ' The regrouping runs only when isComplex and hasSpecial are false and exactly one
                ' variable is present, since it compares each term's power of that single
                ' variable.
                If Not pStr.isComplex And pStr.varList.Count = 1 And Not pStr.hasSpecial Then
                    ' exprArry collects the output pieces in order: numerators, division symbols,
                    ' bracketed denominators and operators. saveDenome holds text that has not
                    ' been emitted yet, either the denominator being grown or a run of terms.
                    ' power and lastPower hold the power of this term and of the previous one.
                    ' addedExtraParen records whether any bracket was introduced.
                    Dim lastPower As Integer = -99
                    Dim exprArry As New ArrayList
                    Dim varIn As String = pStr.getVar(0)
                    Dim power As Integer
                    Dim isError As Boolean
                    Dim saveDenome, oper As String
                    Dim tooHigh, addedExtraParen As Boolean

                    ' A term with a fraction bar opens a fraction: its numerator and division
                    ' symbol are emitted and its denominator becomes the pending text. A term
                    ' without one is compared with the term before it: a lower power extends the
                    ' pending text, and a power that is not lower closes it.
                    For Each expr As ComplexExprStr In pStr.getExprAll
                        Dim isNumerator As Boolean = False
                        oper = ""
                        tooHigh = False
                        If expr.isFraction Then
                            ' A fraction counts only when the numerator's leading power does not
                            ' exceed the denominator's, or when the denominator is one. Otherwise
                            ' the loop stops with isError set and no regrouping is suggested.
                            If expr.numerator.frontTerm.getPower(CChar(varIn), 1).insideParen.str <= expr.denominator.frontTerm.getPower(CChar(varIn), 1).insideParen.str _
                                        Or expr.denominator.isOne() Then
                                lastPower = power
                                power = CInt(expr.numerator.frontTerm.getPower(CChar(varIn), 1).insideParen.str)

                                ' oper is the last piece emitted, read only once at least two
                                ' pieces exist; it shows whether the pending text sits after a
                                ' division symbol.
                                If exprArry.Count > 1 Then
                                    oper = CStr(exprArry(exprArry.Count - 1))
                                End If
                                ' When pending text is left from earlier terms, a drop in power
                                ' (subject to the operator test, and only if the text does not
                                ' start with '*') joins the pending text and this numerator into
                                ' one group, '+(' pending numerator ')'. Otherwise the pending
                                ' text is emitted on its own, bracketed when it has several terms
                                ' or a variable, and the numerator follows it.
                                If saveDenome <> "" Then
                                    If power < lastPower And (oper <> "/" And oper <> "{" Or oper <> expr.divSymbol) And Not saveDenome.StartsWith("*") Then
                                        exprArry.Add("+(" & saveDenome & expr.numerator.str & ")")
                                        tooHigh = True
                                        addedExtraParen = True
                                    Else
                                        Dim tmpPoly As New PolyStr(saveDenome)
                                        If tmpPoly.numberOfTerms > 1 Or tmpPoly.hasVariable Then
                                            exprArry.Add("(" & saveDenome & ")")
                                            tooHigh = True
                                        Else
                                            exprArry.Add(saveDenome)
                                        End If
                                        exprArry.Add(expr.numerator.str)
                                    End If
                                Else
                                    exprArry.Add(expr.numerator.str)
                                End If
                                ' After the numerator and the division symbol, the denominator
                                ' becomes the pending text and its power becomes the baseline for
                                ' the next term. lastPower is zeroed and isNumerator is set, so
                                ' the non-fraction handling below skips this term.
                                exprArry.Add(expr.divSymbol)
                                saveDenome = expr.denominator.str
                                power = expr.denominator.frontTerm.getPower(CChar(varIn), 1).insideParen.str
                                lastPower = 0
                                isNumerator = True
                            Else 'If the denomoninator is higher that the numerator
                                isError = True
                                Exit For
                            End If
                        Else
                            ' For a term without a fraction bar, the previous power moves into
                            ' lastPower before the new power is read, so the comparison below is
                            ' between this term and the one before it.
                            lastPower = power
                            power = expr.numerator.frontTerm.getPower(CChar(varIn), 1).insideParen.str
                        End If
                        If Not isNumerator Then
                            ' A power lower than the previous term's keeps the term in the pending
                            ' text, so a descending run of terms after a fraction bar stays
                            ' together as one group.
                            If power < lastPower Then
                                saveDenome &= expr.str
                            Else
                                ' A power that is not lower ends the pending group. If the group
                                ' follows a division symbol, it is the denominator: it is emitted,
                                ' bracketed when it has several terms or a variable, then this
                                ' term's own operator is emitted and the rest of the term starts a
                                ' new pending group.
                                If exprArry.Count > 0 Then
                                    Dim foo As String = CStr(exprArry(exprArry.Count - 1))
                                    If foo = "/" Or foo = "{" Then
                                        Dim tmpPoly As New PolyStr(saveDenome)
                                        If tmpPoly.numberOfTerms > 1 Or tmpPoly.hasVariable Then
                                            exprArry.Add("(" & saveDenome & ")")
                                            addedExtraParen = True
                                        Else
                                            exprArry.Add(saveDenome)
                                        End If

                                        Dim exprPoly As New PolyStr(expr.str)
                                        exprArry.Add(exprPoly.getExpr(0).oper)
                                        saveDenome = exprPoly.removeFrontOper
                                    Else
                                        ' Outside a denominator, the pending text is emitted
                                        ' unchanged and this term starts the next group.
                                        exprArry.Add(saveDenome)
                                        saveDenome = expr.str
                                    End If
                                Else
                                    ' With nothing emitted yet, an existing pending group is
                                    ' flushed when a new one starts; with no pending text, the
                                    ' term simply becomes the pending text.
                                    If saveDenome <> "" Then
                                        exprArry.Add(saveDenome)
                                        saveDenome = expr.str
                                    Else
                                        saveDenome &= expr.str
                                    End If
                                End If
                            End If
                        End If
                    Next
                    Dim valueIn As String
                    If Not isError Then
                        ' After the loop the last pending text is flushed. If the output ends with
                        ' a division symbol, that text is the final denominator. It is bracketed
                        ' when it has several terms, or when it is one variable term whose
                        ' coefficient is not one and whose order exceeds one or whose numerator
                        ' piece ended with ')'.
                        valueIn = CStr(exprArry(exprArry.Count - 1))
                        If valueIn = "/" Or valueIn = "{" Then
                            Dim tmpPoly As New PolyStr(saveDenome)
                            If tmpPoly.numberOfTerms > 1 Then
                                exprArry.Add("(" & saveDenome & ")")
                                addedExtraParen = True
                            ElseIf tmpPoly.numberOfTerms = 1 And tmpPoly.hasVariable And Not tmpPoly.getExpr(0).numerator.value.isOne _
                                And (tmpPoly.order(tmpPoly.getVar(0)) > 1 _
                                Or CStr(exprArry(exprArry.Count - 2)).EndsWith(")")) Then
                                exprArry.Add("(" & saveDenome & ")")
                                addedExtraParen = True
                            Else
                                exprArry.Add(saveDenome)
                            End If
                        ElseIf saveDenome <> "" Then
                            exprArry.Add(saveDenome)
                        End If
                        Dim didYouMeanIn As String = ""
                        Dim subStr As String

                        ' The pieces are joined in order with no separators; only the operators
                        ' already inside the pieces connect them.
                        For Each subStr In exprArry
                            didYouMeanIn &= subStr
                        Next
                        'Now add parenthesis that may be missing
                        If addedExtraParen Then
                            ' A suggestion is offered only when a bracket was added, so input that
                            ' regroups to itself gives none. The inner replacements drop a '+'
                            ' left directly after '/', '{' or '*'. After changeToInputFormat, sign
                            ' pairs are merged and a leading '+' is removed, so a returned
                            ' '+(x+1)+-2' ends as '(x+1)-2'.
                            Dim ex As New Example
                            _didYouMean.Add(ex.changeToInputFormat(didYouMeanIn.Replace("/+", "/").Replace("{+", "{").Replace("*+", "*")).Replace("++", "+").Replace("+-", "-").Replace("-+", "-").TrimStart("+"c))
                            ' This checks the first entry of the list, which is the
                            ' fraction-product rewrite when one was added above. When that entry
                            ' has '{' but no '/', a copy with '/' in place of '{' is offered as
                            ' well.
                            If _didYouMean(0).IndexOf("{") > 0 And _didYouMean(0).IndexOf("/") < 0 Then
                                _didYouMean.Add(_didYouMean(0).Replace("{", "/"))   'Make {} act like ()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'just catch it
        End Try
    End Sub
    ''' <summary>
    ''' Adds to both suggestion lists from the current category and input. Polynomial categories
    ''' get regrouping, and points_list gets slope-and-point rewrites.
    ''' </summary>
    Public Sub createDidYouMean()
        ' The flag is set before any work, so both properties treat the lists as built even when
        ' no step adds anything.
        didDidYouMean = True
        ' Any tag containing 'polynomial' qualifies, for example
        ' 'polynomial,standard_polynomial,binomial'.
        If cCategory.IndexOf("polynomial") >= 0 Then
            polyDidYouMean()
        ElseIf cCategory = "points_list" Then
            ' A number before a point is read as a slope: '2,(1,3)' becomes 'm=2,(1,3)'. The
            ' second pattern handles a number after the point, so '(1,3),2' also becomes
            ' 'm=2,(1,3)'.
            Dim regex As New System.Text.RegularExpressions.Regex("([\-0-9\/]+)\,(\([\-0-9\/]+\,[\-0-9\/]+\))")
            If regex.IsMatch(probIn) Then 'this finds slope
                Me._didYouMean.Add(regex.Replace(probIn, "m=$1,$2"))
            Else
                If System.Text.RegularExpressions.Regex.IsMatch(probIn, "(\([\-0-9\/]+\,[\-0-9\/]+\))\,([\-0-9\/]+)") Then
                    Me._didYouMean.Add(System.Text.RegularExpressions.Regex.Replace(probIn, "(\([\-0-9\/]+\,[\-0-9\/]+\))\,([\-0-9\/]+)", "m=$2,$1"))
                End If

            End If

        End If
        Dim probCheck As String
        ' The fractional-exponent rewrite works on the first email suggestion when there is one,
        ' so it builds on the '=' to '+' rewrite from findCategory; otherwise it works on the
        ' input.
        If _didYouMeanEmail.Count > 0 Then
            probCheck = CStr(_didYouMeanEmail(0))
        Else
            probCheck = probIn
        End If
        ' Example: 'x^1^/3' becomes 'x^(1/3)^'. With exactly one email suggestion the converted
        ' text replaces it; with none, or with more than one, the converted text is appended.
        Dim regex2 As New System.Text.RegularExpressions.Regex("\^1\^\/([0-9]+)")
        Dim regRes2 As String = regex2.Replace(probCheck, "^(1/$1)^")
        If regRes2 <> probCheck Then
            Dim ex As New Example
            If _didYouMeanEmail.Count = 1 Then
                _didYouMeanEmail(0) = ex.changeToInputFormat(regRes2)
            Else
                _didYouMeanEmail.Add(ex.changeToInputFormat(regRes2))
            End If
        End If
        ' Runs only when no suggestion exists. The pattern matches any of these function names
        ' anywhere in the text, or 'log' followed by ')'. A match stores the trig-argument message
        ' in _wrongInput, which incorrectInput then returns without running its own check.
        If _didYouMean.Count = 0 Then
            Dim regex3 As New System.Text.RegularExpressions.Regex("sin|cos|tan|sec|csc|cot|log[\)]")
            If regex3.IsMatch(probIn) Then
                _wrongInput = "When entering a trigonometric expression, it must have an arugment.  For example 'sincos' is incomplete, but 'sin(x)cos(x)' is valid."
            End If
        End If
    End Sub
    Private Function checkRationalExpr() As String
        Dim regex As New System.Text.RegularExpressions.Regex("")
        If pStr.hasFraction And Not pStr.isComplex And pStr.varList.Count = 1 Then
            Dim tmpPoly As New PolyStr(pStr.str)
            For Each expr As ExprStr In tmpPoly.getExprAll
                If expr.isFraction Then

                Else

                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Runs only for products without calculus. 'integral' is tested before 'derivative', so text
    ''' containing both words gets the integral message; Nothing means there is no message.
    ''' </summary>
    Private Function finalWrongInputChecks() As String
        If Not productInfo.isCalculus Then
            If hasWord("integral") Then
                Return "Please use the Calculus section to answer integral questions.  There you will find the integral symbol."
            ElseIf hasWord("derivative") Then
                Return "Please use the Calculus section to answer derivative questions."
            Else
            End If
        Else
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Lowers both strings, then returns True when the word has a space before or after it. 'find
    ''' integrals' matches 'integral' through ' integral', while a bare 'integral' with no space
    ''' around it does not.
    ''' </summary>
    Private Function hasWord(ByVal word As String) As Boolean
        Dim str As String = probIn.ToLower
        word = word.ToLower
        If str.IndexOf(" " & word & " ") >= 0 _
            Or str.IndexOf(" " & word) >= 0 _
            Or str.IndexOf(word & " ") >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function verifyProblem(ByVal probIn As String) As String
        Dim inPoly As New ComplexPolyStr(cleanProb(probIn))
    End Function
    Private Function cleanProb(ByVal probIn As String) As String
        Dim cleanStr As String = userProb.Replace("<Z>", "").Replace("<z>", "").Replace("<J>", "MIXED").Replace("<j>", "ENDMIXED") _
            .Replace("^o^", "").Replace("?", "q").Replace(vbCrLf, "<N>").TrimEnd(" "c)
        cleanStr.TrimStart(" "c)
    End Function
    ''' <summary>
    ''' Reading returns userProb, which findCategory may already have rewritten. Writing strips or
    ''' converts the tag pairs, resets the suggestion state and classifies at once; an exception
    ''' during classification leaves the category empty instead of leaving the setter.
    ''' </summary>
    Public Property probIn() As String
        Get
            Return userProb
        End Get
        Set(ByVal value As String)
            ' Each tag is matched in upper and lower case. The '<F>' and '<S>' pairs are removed,
            ' '<E>' becomes '^', '<R>' becomes '~' and '<I>' becomes ';'. For example 'x<E>2<e>'
            ' is stored as 'x^2^'.
            Dim cleanStr As String = value.Replace("<F>", "").Replace("<f>", "")
            cleanStr = cleanStr.Replace("<E>", "^").Replace("<e>", "^")
            cleanStr = cleanStr.Replace("<R>", "~").Replace("<r>", "~")
            cleanStr = cleanStr.Replace("<I>", ";").Replace("<i>", ";")
            cleanStr = cleanStr.Replace("<S>", "").Replace("<s>", "")
            userProb = cleanStr
            ' The suggestion lists are replaced rather than cleared, so a list object that
            ' didYouMean handed out earlier keeps its old contents.
            didDidYouMean = False
            _didYouMean = New ArrayList
            _didYouMeanEmail = New ArrayList
            Try
                ' findCategory runs with checkChem on, so a chemistry product goes through
                ' findCategChem first.
                cCategory = findCategory()
            Catch ex As Exception
                cCategory = ""
            End Try
        End Set
    End Property
    Public Function getCategory() As String
        Return cCategory
    End Function
    ''' <summary>
    ''' When True, getUserChoiceList takes its topics from the drawing data, and isUpdated reports a
    ''' change on every call.
    ''' </summary>
    Public Property drawMode() As Boolean
        Get
            Return _drawMode
        End Get
        Set(ByVal value As Boolean)
            _drawMode = value
        End Set
    End Property
    Public Property drawDataIn() As DrawData
        Get
            Return dd
        End Get
        Set(ByVal value As DrawData)
            dd = value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the product here does not reload the chapter and subject tables, which init fills
    ''' once from the product given to the constructor. It does change classification and subject
    ''' filtering from then on.
    ''' </summary>
    Public Property productInfo() As ProductName
        Get
            Return _prodInfo
        End Get
        Set(ByVal value As ProductName)
            _prodInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Looks the id up among all subjects by their screen text, unlike getSubjectIdFromList, which
    ''' searches only the cached list.
    ''' </summary>
    Public Function getSubjectIdFromAll(ByVal topicText As String) As String
        Return subjData.getSubjectIdForUserScreen(topicText)
    End Function
    ''' <summary>
    ''' True when the current category differs from the one passed in, and also for right triangles
    ''' and in draw mode, whose subject lists depend on more than the category string.
    ''' </summary>
    Public Function isUpdated(ByVal saveCategory As String) As Boolean
        If cCategory <> saveCategory Or cCategory = "rt_triangle" Then
            Return True
        ElseIf drawMode Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function getSubjectIdFromList(ByVal topicText As String) As String
        'this function is used to find the subjects id, but they are restricted to the userlist.  This is 
        'because we want to direct problem requests that are incorrect to this subject
        If Not saveUserList Is Nothing Then
            ' Compares userScreen exactly, case included, and returns "-1" when there is no cached
            ' list or no screen matches.
            For Each Subj As Subject In saveUserList
                If Subj.userScreen = topicText Then
                    Return CStr(Subj.id)
                End If
            Next
        End If
        Return "-1"
    End Function
    ''' <summary>
    ''' Builds the subject list for the current category. Draw mode uses the geometry topics.
    ''' Otherwise word problems get one fixed subject, and other categories get SubjectData's list
    ''' filtered by product and by the subject's requirement, with calculus subjects placed first
    ''' for calculus products. The list itself is returned, and a clone is cached.
    ''' </summary>
    Public Function getUserChoiceList() As ArrayList
        Dim deriv_and_integral_only_flag As Boolean
        Dim userlist As New ArrayList
        Dim results As New ArrayList
        If Me._drawMode Then 'If in geometry draw mode then we will explicitly define the results
            results = getGeometryTopics()
        Else
            ' A '<C>' tag after the first character returns an empty list; findCategory also
            ' leaves the category empty for such input.
            If userProb.IndexOf("<C>") > 0 Then
                Return New ArrayList
            End If
            ' On a cache hit the same non-empty category returns the saved list itself, the same
            ' object and not a copy. Right-triangle lists are rebuilt each time because they
            ' depend on which angles and sides are blank.
            If saveUserCat = cCategory And cCategory <> "" _
                    And cCategory <> "rt_triangle" Then 'if matching user query found, return
                Return saveUserList
            End If
            ' Word problems map to the single subject 5000 whatever the product, and saveUserCat
            ' is left unchanged, so later calls build the list again instead of reusing it.
            If cCategory = "word_problem" Then
                Dim subj As New Subject(5000, False, Me._prodInfo)
                results.Add(subj)
                saveUserList = results.Clone
            ElseIf cCategory <> "" Then
                ' The variable count of the parsed input decides the 'quadratic' and 'linear_xy'
                ' requirements below; the feature detector's last vector goes to SubjectData with
                ' the category and the text.
                Dim polyX As New PolyStr(userProb)
                Dim userChoiceLevel2List As ArrayList = subjData.getUserScreen(cCategory, userProb, fd.lastVector)
                Dim varCount As Integer = polyX.varList.Count
                Dim specialList As New ArrayList
                For Each subj As Subject In userChoiceLevel2List
                    Dim prname As String = subj.progName
                    Dim subjReq As String = subj.subjRequirement
                    ' Each subject gets the current text stored on it before filtering, including
                    ' subjects that are then dropped. In the condition that follows, a subject is
                    ' kept when its progName is 'all' or contains the code of an active product.
                    ' And binds tighter than Or, so each code is paired with its own flag. The
                    ' codes are substrings, so a name containing 'colalg' also contains 'alg' and
                    ' passes under isAlgebra.
                    subj.prob = userProb
                    'Furhter narrow it down
                    If subj.progName = "all" Or _prodInfo.isSyvilinWordProblemTestProj Or prname.IndexOf("alg1") >= 0 And _prodInfo.isAlgebra1 Or _
                            prname.IndexOf("chem") >= 0 And _prodInfo.isChemistry Or _
                            prname.IndexOf("alg2") >= 0 And _prodInfo.isAlgebra2 Or _
                            prname.IndexOf("colalg") >= 0 And _prodInfo.isCollegeAlgebra Or _
                            prname.IndexOf("precalc") >= 0 And _prodInfo.isPreCalculus Or _
                            prname.IndexOf("trig") >= 0 And _prodInfo.isTrigonometry Or _
                            prname.IndexOf("prea") >= 0 And _prodInfo.isPreAlgebra Or _
                            prname.IndexOf("linalg") >= 0 And _prodInfo.isLinearAlgebra Or _
                            prname.IndexOf("alg") >= 0 And _prodInfo.isAlgebra Or _
                            prname.IndexOf("basic") >= 0 And _prodInfo.isBasicMath Or _
                            prname.IndexOf("calculus") >= 0 And _prodInfo.isCalculus Or _
                            prname.IndexOf("calc1") >= 0 And _prodInfo.isCalculus1 Or _
                            prname.IndexOf("calc2") >= 0 And _prodInfo.isCalculus2 Or _
                            prname.IndexOf("colcalc") >= 0 And _prodInfo.isCollegeCalculus Or _
                            prname.IndexOf("stat") >= 0 And _prodInfo.isStatistics Or _
                            prname.IndexOf("geom") >= 0 And _prodInfo.isGeometry Or _
                            prname.IndexOf("finite") >= 0 And _prodInfo.isFiniteMath Or _
                            prname.IndexOf("eco") >= 0 And _prodInfo.isEconomics Then
                        If subjReq = "quadratic" Then
                            ' A quadratic subject needs exactly one variable in the input, as in
                            ' 'x^2+3x+2'.
                            If polyX.varList.Count = 1 Then
                                results.Add(subj)
                            End If
                        ElseIf subjReq = "linear_xy" Then
                            ' Linear x/y subjects accept input in only x, only y, or exactly x and
                            ' y. Calculus products put them into specialList so that they come
                            ' after the calculus subjects.
                            If varCount = 1 And (polyX.hasVariable("x") Or polyX.hasVariable("y")) Then
                                If _prodInfo.isCalculus Then
                                    specialList.Add(subj)
                                Else
                                    results.Add(subj)
                                End If
                            ElseIf varCount = 2 And polyX.hasVariable("x") And polyX.hasVariable("y") Then
                                If _prodInfo.isCalculus Then
                                    specialList.Add(subj)
                                Else
                                    results.Add(subj)
                                End If
                            End If
                        ElseIf subjReq = "rt_triangle" Then
                            ' A right-triangle subject is replaced by one subject per unknown.
                            ' Each blank angle adds its id from tri.ids, and when at least one
                            ' side is given, each blank length adds its id too.
                            Dim tri As New TriangleStr(userProb)
                            For Each chAngle As String In tri.angleName.Keys
                                If tri.angles(chAngle) = "" Then
                                    results.Add(New Subject(tri.ids(chAngle), False, Nothing))
                                End If
                            Next
                            If tri.hasSideDefined Then
                                For Each chLength As String In tri.lengths.Keys
                                    If tri.lengths(chLength) = "" Then
                                        results.Add(New Subject(tri.ids(chLength), False, Nothing))
                                    End If
                                Next
                            End If
                        Else
                            ' For any calculus product, subjects whose progName contains 'calc'
                            ' but not 'precalc', and whose screen is not a limit or implicit
                            ' topic, go straight into the result; the rest wait in specialList.
                            If _prodInfo.isAnyCalculus Then
                                If subj.progName.IndexOf("calc") >= 0 And subj.progName.IndexOf("precalc") < 0 And subj.userScreen.IndexOf("Limit") < 0 _
                                        And subj.userScreen.IndexOf("Implicit") < 0 Then
                                    results.Add(subj)
                                    deriv_and_integral_only_flag = True
                                Else
                                    specialList.Add(subj)
                                End If
                            Else
                                results.Add(subj)
                            End If

                        End If
                    End If
                Next

                ' Only the isCalculus product appends the deferred subjects, skipping ids that are
                ' already present; for other calculus products the deferred subjects are left out.
                If _prodInfo.isCalculus Then
                    For Each spSub As Subject In specialList
                        Dim trackCount As Boolean = False
                        For Each subj As Subject In results
                            If subj.id = spSub.id Then trackCount = True
                        Next
                        If Not trackCount Then
                            results.Add(spSub)
                        End If
                    Next
                Else

                End If

                ' Here only a non-empty list is cached, so an empty result is computed again on
                ' the next call.
                If results.Count > 0 Then
                    saveUserList = results.Clone
                    saveUserCat = cCategory
                End If
            End If
        End If
        Return results
    End Function
    ''' <summary>
    ''' Draw-mode topics, in this order: 4000 when there is something to prove; one 4001 for the
    ''' first given that states a measure or a length (the loop exits after it); 4002 when angles
    ''' exist; 4003 when segments exist.
    ''' </summary>
    Public Function getGeometryTopics() As ArrayList
        Dim topics As New ArrayList
        If dd.Prove.Count > 0 Then
            topics.Add(New Subject("4000", False, Nothing))
        End If
        For i As Integer = 0 To dd.Given.Count - 1
            If dd.Given(i).IndexOf("has a measure of") > -1 _
                    Or dd.Given(i).IndexOf("has a length of") > -1 Then
                topics.Add(New Subject("4001", False, Nothing))
                Exit For
            End If
        Next
        If dd.Angles.Count > 0 Then
            topics.Add(New Subject("4002", False, Nothing))
        End If
        If dd.Segments.Count > 0 Then
            topics.Add(New Subject("4003", False, Nothing))
        End If
        Return topics
    End Function
    Public Property practiceTest() As Boolean
        Get
            Return _practiceTest
        End Get
        Set(ByVal value As Boolean)
            _practiceTest = value
        End Set
    End Property
    Private Function getUserChoiceLevel2List(ByVal choice As String) As ArrayList
        Return subjData.getUserScreenPart2(choice)
    End Function
    ''' <summary>
    ''' Handles input marked by tags or by Spanish trig names, where the first matching branch sets
    ''' the category. Unmatched input leaves result as Nothing, and that is written to cCategory.
    ''' VB's string comparison treats Nothing as equal to "", so findCategory goes on with its other
    ''' checks.
    ''' </summary>
    Private Function basicChecks(ByVal inPoly As ComplexPolyStr) As String
        Dim result As String
        If inPoly.hasSen Then 'Spanish input for sin and cin is "sen" or "seno"
            If inPoly.str.IndexOf("sci") >= 0 Then
                result = "scientific"
            Else
                result = "word_prob"
            End If
        ElseIf inPoly.str.IndexOf("ISET") >= 0 Then           'Interval or Infinite set topic was selected in user interface
            If inPoly.str.IndexOf("<N>") > 0 Then
                result = "iset_plus_vector"
            Else
                result = "iset"
            End If
        ElseIf inPoly.str.IndexOf("SET") >= 0 Then           'Set or set symbol
            If inPoly.str.IndexOf("<N>") > 0 Then           'a Carraige return is used to show both analytic solution and set solution
                result = "set_plus_vector"
            Else
                result = "set"
            End If
        ElseIf InStr(inPoly.str, "<G>triangle") > 0 Then
            ' A right triangle needs angle A, B or C given as exactly '90'; a value written any
            ' other way, such as '90.0', is classified as 'triangle'.
            Dim trStr As New TriangleStr(inPoly.str)
            If trStr.angle("C").value = "90" Or trStr.angle("B").value = "90" Or trStr.angle("A").value = "90" Then
                result = "rt_triangle"
            Else
                result = "triangle"
            End If
        ElseIf inPoly.str.IndexOf("<G>") >= 0 Then
            ' The shape tests run in this order and the first true one wins; a shape none of them
            ' recognises leaves result unset.
            Dim sh As New ShapeStr(inPoly.str)

            If sh.isRectangle Then
                result = "rectangle"
            ElseIf sh.isSquare Then
                result = "square"
            ElseIf sh.isCircle Then
                result = "circle"
            ElseIf sh.isTriangle Then
                result = "triangle"
            ElseIf sh.isParallelogram Then
                result = "parallelogram"
            ElseIf sh.isTrapezoid Then
                result = "trapezoid"
            ElseIf sh.isCube Then
                result = "cube"
            ElseIf sh.isCylinder Then
                result = "cylinder"
            ElseIf sh.isCone Then
                result = "cone"
            ElseIf sh.isPyramid Then
                result = "pyramid"
            ElseIf sh.isSphere Then
                result = "sphere"
            End If

        ElseIf InStr(inPoly.str, "<A>") > 0 Then
            ' Inside '<A>', text containing 'integral' is an integral only when it has no equals
            ' sign; with one, result stays unset. Any other '<A>' input is a series.
            If inPoly.str.IndexOf("integral") >= 0 Then
                If Not inPoly.initStr.hasEqual() Then
                    result = "integral"
                End If
            Else
                result = "series"
            End If


        ElseIf InStr(inPoly.str, "<L>") > 0 Then        'Limits
            result = "limit"
            ' Limits keep the 'limit' category even when the argument is an equation; in that case
            ' a message is also stored that suggests the equation's left side as the argument.
            Dim lPoly As New LimitStr(inPoly.str)
            If lPoly.poly.initStr.isEquation Then
                _wrongInput = "The argument of the limit is an equation.  Please enter an expression as the argument (e.g. limit[" & lPoly.var & ":" & lPoly.approaches & "," & New EquationStr(lPoly.poly.str).leftSide.str & "])."
            End If
        End If
        cCategory = result
        Return result
    End Function
    ''' <summary>
    ''' Counts matrices by replacing each '&lt;M&gt;' tag with '?' and counting those, and builds
    ''' the matrix expression from the form where tags are turned into words. With one matrix, an
    ''' expression is 'matrix', or 'matrix_oper' when a coefficient stands in front, and a square
    ''' matrix gets 'sq_matrix,' added in front, so a bare 2x2 gives 'sq_matrix,matrix'. The result
    ''' is written to cCategory and returned.
    ''' </summary>
    Private Function matrixChecks(ByVal inpoly As ComplexPolyStr, ByVal isEquation As Boolean) As String
        Dim matCount As Integer
        Dim str As String = inpoly.str.Replace("<M>", "?")
        Dim mat As String = inpoly.str.Replace("<M>", "MATRIX").Replace("<m>", "ENDMATRIX")
        Dim mPoly As New MatrixExprStr(mat)
        matCount = (New MathString(str)).charCount("?")
        If matCount = 1 Then 'matrix operations or definitions
            ' For an equation with one matrix the category is not set here, so only the square
            ' test below can add to it.
            If Not isEquation Then
                If Not mPoly.frontTerm.isOne Then
                    cCategory = "matrix_oper"   'expressions that start with a coeffcient are products
                Else
                    cCategory = "matrix"
                End If

            End If
            ' A matrix is square when its row and column counts are equal; the prefix goes in
            ' front of whatever the branch above set.
            If mPoly.matrix.rowCount = mPoly.matrix.columnCount Then
                cCategory = "sq_matrix," & cCategory
            End If
        Else
            Dim subEq As New EquationSystemStr(mat)
            Dim hasMatrixDefinition As Boolean
            ' With two or more equations, any equation that has a relation while several matrices
            ' are present gives 'matrix_transformation_vector'; otherwise the input is
            ' 'matrix_definition'.
            If subEq.getAllEq.Count > 1 Then
                For Each eq As EquationStr In subEq.getAllEq
                    If eq.equalType <> "" Then
                        If matCount > 1 Then
                            hasMatrixDefinition = True
                        End If
                    End If
                Next
                If hasMatrixDefinition Then
                    cCategory = "matrix_transformation_vector"
                    '?ch[5] = ?ch[2]*?ch[1]  is a transfromation from a to b
                    '?co[12]=[2 3][1 3]
                Else
                    'linear independence and spans, combinations, spaning sets, transformation
                    cCategory = "matrix_definition"
                End If
            Else
                ' A single equation with several matrices gives
                ' 'matrix_equation,matrix_transformation' when it has a variable, and otherwise
                ' appends ',matrix_transformation' to the current category. Several matrices
                ' without an equation are 'matrix_oper'.
                If matCount > 1 Then
                    If isEquation Then
                        If mPoly.hasVariable Then
                            cCategory = "matrix_equation"
                        End If
                        cCategory &= ",matrix_transformation"
                    Else
                        cCategory = "matrix_oper"
                    End If
                Else
                    If mPoly.matrix.rowCount = mPoly.matrix.columnCount Then
                        cCategory = "sq_matrix"
                    Else
                        cCategory = "matrix_oper"
                    End If
                End If
            End If
        End If
        Return cCategory
    End Function
    ''' <summary>
    ''' Classifies input that parsed into several pieces. Piecewise and table inputs are settled
    ''' first. Otherwise each piece is counted into one bucket, statistics tags may be appended, and
    ''' the bucket counts then choose a category. The result goes into cCategory; the return value
    ''' is set only on the piecewise and table paths, and findCategory ignores it.
    ''' </summary>
    Private Function multipleInputChecks(ByVal inpoly As ComplexPolyStr, ByVal sys As EquationSystemStr, ByVal hasPiecewise As Boolean) As String
        Dim eqCount As Integer
        Dim eqTotal As Integer = sys.getAllEq.Count
        Dim defAppFunc, defSingFuncCount, inEqCount As Integer
        Dim hasVarInAbs, hasVarInRoot, hasTrig As Boolean
        Dim importantMVarCount As Integer
        Dim hasSlope, hasRadius, isFoundTwoEq, hasInitCond, hasInitValFromDef, hasTwoSolutions As Boolean
        Dim groupPoints, trigEqCount As Integer
        Dim temp As String
        ' findCategory passes pStr.isSolution as hasPiecewise.
        If hasPiecewise Then
            cCategory = "func_oper"
            temp = cCategory
        ElseIf inpoly.str.IndexOf("table") >= 0 Then
            ' For economics, two occurrences of 'table' give 'two_tables'. Elsewhere 'P(x)' marks
            ' a distribution, and 'a=' after the first character gives table_a.
            If _prodInfo.isEconomics Then
                If inpoly.initStr.charCount("table") = 2 Then
                    cCategory = "two_tables"
                Else
                    cCategory = "table"
                End If
            Else
                If inpoly.str.IndexOf("P(x)") >= 0 Then
                    cCategory = "distribution"
                ElseIf inpoly.str.IndexOf("a=") > 0 Then
                    cCategory = "table_a"
                Else
                    cCategory = "table"
                End If
            End If
            temp = cCategory
        Else
            ' Each piece goes into the first bucket it fits. The buckets, in order: a function
            ' (fogmode ones count toward defAppFunc); a piece with two commas; a bracketed point
            ' such as '(1,2)'; a chained relation; an '=' equation; an inequality; a trig piece;
            ' and last, plain values, which count as points when they contain a comma.
            For Each eq As EquationStr In sys.getAllEq
                Dim mIn As New MultiIneqStr(eq.str)

                If eq.isFunction Then
                    If eq.str.IndexOf("fogmode") < 0 Then
                        defSingFuncCount += 1
                    Else
                        defAppFunc += 1
                    End If
                ElseIf eq.initStr.charCount(",") = 2 Then
                    hasTwoSolutions = True

                ElseIf eq.initStr.charCount(",") = 1 And eq.initStr.replaceFrontPlus.StartsWith("(") And eq.str.EndsWith(")") Then
                    isFoundTwoEq = True
                    importantMVarCount += 1
                ElseIf mIn.equal2 <> "" Then
                    groupPoints += 1
                ElseIf eq.equalType = "=" Then
                    eqCount += 1
                    hasVarInAbs = hasVarInAbs Or eq.hasVarInABS()
                    hasVarInRoot = hasVarInRoot Or eq.hasVarInRoot()
                    hasTrig = hasTrig Or eq.hasTrig
                    ' For '=' equations only the first matching variable sets a flag: m marks a
                    ' slope, otherwise r a radius, otherwise b an intercept, otherwise 'x1' a
                    ' start value. So 'm=2' sets hasSlope and 'r=5' sets hasRadius.
                    If eq.hasVariable("m") Then
                        hasSlope = True
                    ElseIf eq.hasVariable("r") Then
                        hasRadius = True
                    ElseIf eq.hasVariable("b") Then
                        hasInitCond = True
                    ElseIf eq.str.IndexOf("x1") >= 0 Then
                        hasInitValFromDef = True
                    End If
                ElseIf eq.isInequality Then
                    inEqCount += 1
                ElseIf eq.hasTrig Then
                    trigEqCount = trigEqCount + 1
                Else

                    If eq.str.IndexOf(",") > 0 Then
                        importantMVarCount += 1
                    Else
                        defAppFunc += 1
                    End If
                End If
            Next

            ' The statistics and finite-math tags are separate If tests, so one input can collect
            ' several of them. They start with a comma and are appended to whatever cCategory
            ' holds, and later branches may still replace them outright. Example: four equations
            ' plus one inequality that use n, x and 'xb' append ',claim_mean'.
            If _prodInfo.isStatistics Or _prodInfo.isFiniteMath Then
                If inpoly.hasVariable("z") Then cCategory &= ",zscore_prob"
                If defSingFuncCount = 2 Then cCategory &= ",prob_add_mult"
                If eqCount = 4 And inEqCount = 1 And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.str.IndexOf("xb") >= 0 Then cCategory &= ",claim_mean"
                If eqCount = 5 And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.str.IndexOf("xb") >= 0 Then cCategory &= ",claim_mean,ttest"
                If eqCount = 2 And inpoly.varList.Count = 4 And inpoly.hasVariable("m") And inpoly.hasVariable("x") And inpoly.hasVariable("y") Then cCategory &= ",find_constant_slope_eq"
                If eqCount = 2 And inEqCount = 1 Then
                    If inpoly.hasVariable("a") And inpoly.hasVariable("n") And inpoly.hasVariable("u") Then cCategory &= ",critical_t"
                End If
                If eqCount = 3 Then
                    If inpoly.hasVariable("a") And inpoly.hasVariable("n") And inpoly.hasVariable("u") Then cCategory &= ",critical_t"
                End If
                If eqCount = 2 And inpoly.hasVariable("v") And inpoly.hasVariable("a") Then cCategory &= ",t_value_conf"
                If eqCount = 2 And inpoly.hasVariable("s") And inpoly.hasVariable("n") Then cCategory &= ",sigma_n"
                If (eqCount = 4 Or eqCount = 3) And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.hasVariable("p") Then cCategory &= ",approx_binomial_normal"
                If eqCount = 4 And inpoly.hasVariable("n") And inpoly.hasVariable("xb") And inpoly.hasVariable("s") And inpoly.hasVariable("a") Then cCategory &= ",max_error_estimate"
                If eqCount = 3 And inpoly.hasVariable("s") And inpoly.hasVariable("a") And inpoly.hasVariable("E") Then cCategory &= ",sample_size"
                If inpoly.hasVariable("u") And inpoly.hasVariable("s") And inpoly.hasVariable("x") Then cCategory &= ",mean_stddev_val"
            ElseIf groupPoints = 1 And eqCount = 2 Then
                'PRE ALGREBA CASES
                If inpoly.hasVariable("s") And inpoly.hasVariable("u") Then
                    ' With both '<' and '>' present the tag is area_dist; otherwise an 'a' after
                    ' the first character gives claim_mean; otherwise three tags are added
                    ' together.
                    If inpoly.str.IndexOf("<") >= 0 And inpoly.str.IndexOf(">") >= 0 Then
                        cCategory &= ",area_dist"
                    ElseIf inpoly.str.IndexOf("a") > 0 Then
                        cCategory &= ",claim_mean"
                    Else
                        cCategory &= ",mean_stddev_val"
                        cCategory &= ",area_dist"
                        cCategory &= ",prob_z_nonstd"
                    End If
                End If
                If groupPoints = 1 And eqCount = 4 Then
                    If inpoly.hasVariable("a") And inpoly.hasVariable("n") Then
                        cCategory &= ",claim_mean"
                    End If
                End If
            End If

            ' Points override everything above. With no '=' equations, two points are 'two_points'
            ' and any other count is 'points_list'. With one slope equation, a three-piece input
            ' of two points and 'm=2' is 'two_point_slope', and a two-piece '(1,2),m=3' is
            ' 'point_slope'.
            If isFoundTwoEq Then
                If eqCount = 0 Then
                    If importantMVarCount = 2 Then
                        cCategory = "two_points"
                    Else
                        cCategory = "points_list"
                    End If
                ElseIf eqCount = 1 Then
                    If hasSlope Then
                        If eqTotal = 3 Then
                            cCategory = "two_point_slope"
                        Else
                            cCategory = "point_slope" 'shoud be only 2 equations
                        End If
                    ElseIf hasRadius Then
                        cCategory = "point_radius"
                    Else
                        cCategory = "line_point"
                    End If
                ElseIf eqCount = 2 Then
                    cCategory = "point_two_eq"
                End If
            ElseIf hasTwoSolutions Then
                ' A piece with two commas and no '=' equation is a line segment; with one slope
                ' equation and two pieces in total, the input is 'two_point_slope'.
                If eqCount = 0 Then
                    cCategory = "line_segment"
                ElseIf eqCount = 1 Then
                    If hasSlope Then
                        If eqTotal = 2 Then
                            cCategory = "two_point_slope"
                        End If
                    End If
                End If
            ElseIf hasSlope And hasInitCond Then
                ' A slope equation together with an intercept equation, such as 'm=2' and 'b=3',
                ' gives point_slope.
                cCategory = "point_slope"
            ElseIf inEqCount = eqTotal - 1 And eqCount = 1 Then
                cCategory = "systems_ineq_eq"
            ElseIf inEqCount = eqTotal Then
                cCategory = "systems_ineq"
            ElseIf groupPoints = 1 And defSingFuncCount = 1 Then
                cCategory = "average_value"
            ElseIf eqCount = 5 And inEqCount = 1 And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.str.IndexOf("xb") >= 0 Then
                cCategory = ",,claim_mean"
            ElseIf eqCount = 5 And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.str.IndexOf("xb") >= 0 Then
                cCategory = ",claim_mean,ttest"
            ElseIf eqCount = eqTotal Then
                If eqCount = 2 And inpoly.varList.Count = 4 And inpoly.hasVariable("m") And inpoly.hasVariable("x") And inpoly.hasVariable("y") Then
                    cCategory &= ",find_constant_slope_eq"
                ElseIf eqCount = 2 And inpoly.hasVariable("s") And inpoly.hasVariable("n") Then
                    cCategory &= ",sigma_n"
                ElseIf (eqCount = 4 Or eqCount = 3) And inpoly.hasVariable("n") And inpoly.hasVariable("x") And inpoly.hasVariable("p") Then
                    cCategory &= ",approx_binomial_normal"
                ElseIf eqCount = 4 And inpoly.hasVariable("n") And inpoly.hasVariable("xb") And inpoly.hasVariable("s") And inpoly.hasVariable("a") Then
                    cCategory &= ",max_error_estimate"
                ElseIf eqCount = 3 And inpoly.hasVariable("s") And inpoly.hasVariable("a") And inpoly.hasVariable("E") Then
                    cCategory &= ",sample_size"
                Else
                    cCategory &= ",systems,systems_graph"
                    ' Product extras: calculus with u among exactly three variables adds
                    ' systems_chainrule; chemistry with P or p adds pvt; statistics or finite math
                    ' with u and s adds mean_stddev_val unless both 'xb' and 'a' appear.
                    If _prodInfo.isCalculus And inpoly.hasVariable("u") And inpoly.varList.Count = 3 Then
                        cCategory &= ",systems_chainrule"
                    ElseIf _prodInfo.isChemistry And (inpoly.hasVariable("P") Or inpoly.hasVariable("p")) Then
                        cCategory &= ",pvt"
                    ElseIf (_prodInfo.isStatistics Or _prodInfo.isFiniteMath) And inpoly.hasVariable("u") And inpoly.hasVariable("s") Then
                        If inpoly.str.IndexOf("xb") >= 0 And inpoly.str.IndexOf("a") >= 0 Then
                        Else
                            cCategory &= ",mean_stddev_val"
                        End If
                    ElseIf inpoly.varList.Count = 2 Then
                        '(x^2=0.075),(x=5)
                        Dim tmpSys As New EquationSystemStr(inpoly.str)
                        ' With two variables the input is parsed again as a system; two equations
                        ' whose first one is complete add systems_variation.
                        If tmpSys.getAllEq.Count = 2 Then
                            If tmpSys(0).equationComplete Then
                                cCategory &= ",systems_variation"
                            End If
                        End If
                    End If
                    ' Parametric input is recognised either by both the '<O>x,t<o>' and
                    ' '<O>y,t<o>' tags or by the variables being exactly x, y and t.
                    If inpoly.str.IndexOf("<O>x,t<o>") >= 0 And inpoly.str.IndexOf("<O>y,t<o>") >= 0 Then
                        cCategory &= ",systems_param"
                    ElseIf inpoly.varList.Count = 3 And inpoly.hasVariable("x") And inpoly.hasVariable("y") And inpoly.hasVariable("t") Then
                        cCategory &= ",systems_param"
                    ElseIf (inpoly.str.IndexOf("<N>x1=") >= 0 Or inpoly.str.IndexOf(",x1") > 0) Then
                        cCategory &= ",newtons"
                    ElseIf inpoly.hasTrig Then
                        cCategory &= ",systems_trig"
                    Else
                        ' Finance fields decide the category when the parse is valid. Rate, time
                        ' and principal give simple interest; present value, future value and time
                        ' give rate_of_return; future value, rate and time give present_value.
                        ' Each of these replaces the whole category.
                        Dim finance As New FinanceStr(inpoly.str)
                        If finance.valid() Then
                            If finance.rate.val <> "" And finance.time.val <> "" And finance.principal.val <> "" Then
                                cCategory = "fv_simple_interest"
                            ElseIf finance.presentValue.val <> "" And finance.futureValue.val <> "" And finance.time.val <> "" Then
                                cCategory = "rate_of_return"
                            ElseIf finance.futureValue.val <> "" And finance.rate.val <> "" And finance.time.val <> "" Then
                                cCategory = "present_value"
                            End If
                        End If
                    End If
                End If

            Else


                ' Reached when not every piece is an '=' equation. Two equations with an 'x1'
                ' start value mean Newton's method; when every piece defines a function, the input
                ' is parametric or, with exactly two, gets 'two_functions' in front of the current
                ' tags.
                If eqCount = 2 And hasInitValFromDef Then
                    cCategory = "newtons,systems"
                ElseIf defSingFuncCount = eqTotal Then
                    If inpoly.str.IndexOf("<O>x,t<o>") >= 0 And inpoly.str.IndexOf("<O>y,t<o>") >= 0 Then
                        cCategory = "systems_param," & cCategory
                    ElseIf defSingFuncCount = 2 Then
                        cCategory = "two_functions," & cCategory
                    End If
                ElseIf (groupPoints = 1 Or inEqCount = 1) And eqCount = 2 Then
                    ' A chained relation or an inequality next to two equations in s and u chooses
                    ' among the normal-distribution categories by the same tests as the statistics
                    ' block above, but assigns them instead of appending.
                    If inpoly.hasVariable("s") And inpoly.hasVariable("u") Then
                        If inpoly.str.IndexOf("<") >= 0 And inpoly.str.IndexOf(">") >= 0 Then
                            cCategory = "area_dist"
                        ElseIf inpoly.str.IndexOf("a") > 0 Then
                            cCategory = "claim_mean"
                        Else
                            cCategory = "mean_stddev_val"
                            cCategory &= ",area_dist"
                            cCategory &= ",prob_z_nonstd"
                        End If
                    End If
                ElseIf groupPoints = 1 And eqCount = 4 Then
                    If inpoly.hasVariable("a") And inpoly.hasVariable("n") Then
                        cCategory = "claim_mean"
                    End If
                ElseIf groupPoints > 0 And eqCount = 1 Then
                    ' A chained relation next to one equation is an equation on an interval.
                    ' Exactly one non-equation piece together with a function definition means
                    ' evaluating the function.
                    cCategory = "equation_interval"
                ElseIf eqTotal - eqCount = 1 Then
                    If defSingFuncCount > 0 Then
                        cCategory = "evaluate_function"
                    ElseIf eqCount = 3 And inpoly.hasVariable("u") And inpoly.hasVariable("s") And inpoly.hasVariable("n") Then
                        cCategory = ",clt"
                    Else
                        ' Plain evaluation is appended only when no point and no two-comma piece
                        ' was seen.
                        If Not isFoundTwoEq And Not hasTwoSolutions Then
                            cCategory &= ",evaluate"
                        End If
                    End If
                ElseIf eqCount = 1 And trigEqCount = 1 Then
                    cCategory = "evaluate_trig_sing"
                ElseIf defAppFunc = eqTotal Then
                    ' Basic math reads 'x,' as a times sign and suggests that reading: '3x,4'
                    ' becomes '3*4'.
                    If _prodInfo.isBasicMath And probIn.IndexOf("x,") > 0 Then
                        _didYouMean.Add(probIn.Replace("x,", "*"))
                    End If
                    ' Unless basic-math input contains a variable, a value list becomes
                    ' 'number_sets' when U or O is used and a simple list otherwise, and two
                    ' entries with a variable also get list_two_poly. For example '1,2,3' ends as
                    ' 'list,simple_sequence' when every entry lands in the last bucket.
                    If Not (_prodInfo.isBasicMath And inpoly.hasVariable) Then
                        If inpoly.hasVariable("U") Or inpoly.hasVariable("O") Then
                            cCategory = "number_sets"
                        Else
                            cCategory = "list,simple_sequence"
                            If defAppFunc = 2 And inpoly.hasVariable Then
                                cCategory &= ",list_two_poly"
                            End If
                        End If
                    End If
                ElseIf importantMVarCount = eqTotal Then
                    ' When every piece is a point, two points also carry points_list.
                    If importantMVarCount = 2 Then
                        cCategory = "two_points,points_list"
                    Else
                        cCategory = "points_list"
                    End If
                ElseIf inpoly.str.IndexOf("<O>") >= 0 Then

                    ' Function-operation tags ('<O>') are parsed as a system of functions; valid
                    ' input is func_oper and anything else is evaluate_function.
                    Dim fStr As New FunctionSystemStr(inpoly.str)
                    If fStr.validInput Then
                        cCategory = "func_oper"
                    Else
                        cCategory = "evaluate_function"
                    End If
                ElseIf eqCount = 1 And inEqCount + eqCount = eqTotal And inEqCount > 0 Then
                    ' One equation plus inequalities and nothing else makes a system of
                    ' inequalities.
                    cCategory = "systems_ineq"
                End If
            End If
        End If
        Return temp
    End Function
    ''' <summary>
    ''' Classifies chemistry input by phrases and symbols in the raw text; the first match wins and
    ''' sets cCategory. Text that matches nothing goes back to findCategory with chemistry turned
    ''' off, so control does not return here.
    ''' </summary>
    Public Function findCategChem() As String
        Dim exp As New Molecule(userProb)
        If userProb.IndexOf("<C>") >= 0 Or userProb = "" Then
            Return ""
        End If
        ' The 'Using the ... find the' phrasing is tested first, so a volume or mass question of
        ' that form is not caught by the '=' or space tests further down.
        If userProb.IndexOf("Using the ") >= 0 And userProb.IndexOf(" find the ") >= 0 Then
            If userProb.IndexOf(" find the volume") >= 0 Then
                cCategory = "find_volume"
            ElseIf userProb.IndexOf(" find the mass") >= 0 Then
                cCategory = "find_mass"
            End If
        ElseIf userProb.IndexOf("+^") > 0 Or userProb.IndexOf("-^") > 0 Then
            cCategory = "ion"
        ElseIf userProb.IndexOf("How much heat is needed") >= 0 Then
            cCategory = "warm_water"
        ElseIf userProb.IndexOf("What is the specific heat") >= 0 Then
            cCategory = "specific_heat"
        ElseIf userProb.IndexOf("What mass of ") >= 0 Then
            cCategory = "mass_req_heat"
        ElseIf userProb.IndexOf(",") >= 0 And userProb.IndexOf("%") >= 0 Then
            If userProb.IndexOf("mm") > 0 Then
                cCategory = "find_partial"
            Else
                cCategory = "mass_percent"
            End If
        ElseIf userProb.IndexOf("=>") >= 0 Then
            cCategory = "chem_equation"
        ElseIf userProb.IndexOf("=") > 0 Then
            cCategory = "pvt"
        ElseIf userProb.IndexOf(" ") >= 0 Then
            If userProb.IndexOf(",") >= 0 Then
            ElseIf userProb.IndexOf("How many moles of") >= 0 Then
                cCategory = "moles_of_solute"
            ElseIf userProb.IndexOf("Find the mass") >= 0 Then
                cCategory = "mass_of_solute"
            ElseIf userProb.IndexOf(" in ") >= 0 Then
                cCategory = "concentration"
            Else
                Dim regex As New System.Text.RegularExpressions.Regex("[0-9]+[km]*g")
                If regex.IsMatch(userProb) Then
                    cCategory = "molecule_weight"
                ElseIf userProb.IndexOf("solution") >= 0 Then
                    cCategory = "solution"
                End If

            End If
        ElseIf exp.isSingleAtom Then
            cCategory = "element"
        ElseIf exp.isValid() Then
            cCategory = "molecule"
        Else
            findCategory(False)
        End If
        Return cCategory
    End Function
    ''' <summary>
    ''' Counts upper-case letters, one for each element symbol: 'NaCl' gives 2, and 'H2O' also gives
    ''' 2.
    ''' </summary>
    Private Function numberOfElem(ByVal str As String) As Integer
        Dim num As Integer
        For Each [char] As Char In str.ToCharArray
            If Char.IsUpper([char]) Then
                num += 1
            End If
        Next
        Return num
    End Function
    ''' <summary>
    ''' Normalises userProb and works out cCategory, which it also returns. The steps run in a fixed
    ''' order: chemistry hand-off, tag and symbol substitution, early exits for empty, flagged,
    ''' word-problem and statistics input, masking of mixed-number commas, then parsing and a
    ''' dispatch in which the first applicable check decides. The rewritten text goes back into
    ''' userProb before parsing.
    ''' </summary>
    Public Function findCategory(Optional ByVal checkChem As Boolean = True) As String
        Dim chemFlag As Boolean
        Dim pStr As ComplexPolyStr
        Dim probIn As String
        ' Chemistry products go to findCategChem, which calls back here with checkChem False when
        ' none of its own rules apply.
        If _prodInfo.isChemistry And checkChem Then
            Return findCategChem()
        End If
        ' The '<Z>X<z>' tag is passed to polynomialChecks as hasIntersection, which keeps the
        ' polynomial tags away from such input.
        If userProb.IndexOf("<Z>X<z>") >= 0 Then
            chemFlag = True
        End If
        ' A message left over from an earlier problem is dropped before the checks below may set a
        ' new one.
        _wrongInput = ""
        probIn = userProb
        probIn = probIn.Replace("sen", "sin")
        ' The combined Greek-letter-over-x tags are replaced before the single-letter ones; in the
        ' other order '<Z>mu<z>' would become 'u' first and leave the rest of the combined tag
        ' behind.
        probIn = probIn.Replace("<Z>mu<z><S><U>over,x<u><s>", "uxb")
        probIn = probIn.Replace("<Z>sigma<z><S><U>over,x<u><s>", "sxb")
        probIn = probIn.Replace("<U>over,x<u>", "xb")
        probIn = probIn.Replace("<Z>alpha<z>", "a")
        probIn = probIn.Replace("<Z>mu<z>", "u")
        probIn = probIn.Replace("<Z>sigma<z>", "s")
        ' An '=' right before a line break, a comma or an underscore is dropped, so 'x=,3' becomes
        ' 'x,3'.
        probIn = probIn.Replace("=<N>", "<N>").Replace("=<n>", "<n>").Replace("=,", ",").Replace("=_", "_")

        ' A trailing '=' is trimmed, so '2+3=' becomes '2+3', unless the text contains '<=' or
        ' '>=' anywhere; trimming would otherwise turn a trailing 'x>=' into 'x>'.
        If probIn.IndexOf("<=") < 0 And probIn.IndexOf(">=") < 0 Then
            probIn = probIn.TrimEnd("="c)
        End If
        If _prodInfo.isStatistics Or _prodInfo.isFiniteMath Then
            probIn = probIn.Replace("<U>over,x<u>", "xb")
            ' For statistics or finite math every capital P and C becomes a permutation or
            ' combination operator, so '5C2' becomes '5+comb+2'. A P in any position counts, but a
            ' C only after the first character, and '<C>', 'P(x)' and '<O>' leave the text as it
            ' is.
            If (probIn.IndexOf("P") >= 0 Or probIn.IndexOf("C") > 0) And probIn.IndexOf("<C>") < 0 And probIn.IndexOf("P(x)") < 0 _
                                                                       And probIn.IndexOf("<O>") < 0 Then
                probIn = probIn.Replace("C", "+comb+")
                probIn = probIn.Replace("P", "+perm+")
            End If
        End If
        ' The substituted text replaces userProb, so getUserChoiceList and polyDidYouMean work on
        ' it.
        userProb = probIn
        ' Empty or '<C>' input returns "" without changing cCategory.
        If probIn.IndexOf("<C>") >= 0 Or probIn = "" Then
            Return ""
        End If
        ' Any of these substrings gives the 'curses' category and ends classification.
        If probIn.IndexOf("fuck") >= 0 Or probIn.IndexOf("shit") >= 0 Or probIn.IndexOf("dick") >= 0 Or probIn.IndexOf("sex") >= 0 Then
            cCategory = "curses"
            Return cCategory
        End If
        ' Outside economics, any space makes the input a word problem, so text with spaces returns
        ' here before parsing.
        If probIn.IndexOf(" ") >= 0 And Not _prodInfo.isEconomics Then
            cCategory = "word_problem"
            Return cCategory
        End If

        ' Statistics shortcuts: 'P(x' marks a distribution, and the perm/comb operators inserted
        ' above make the input a counting problem.
        If (_prodInfo.isStatistics Or _prodInfo.isFiniteMath) Then
            If probIn.IndexOf("P(x") >= 0 Then
                cCategory = "distribution"
                Return cCategory
            ElseIf probIn.IndexOf("perm") >= 0 Or probIn.IndexOf("comb") >= 0 Then
                cCategory = "comb_perm"
                Return cCategory
            End If
        End If

        probIn = probIn.Replace("<J>", "MIXED").Replace("<j>", "ENDMIXED")
        ' Commas inside a mixed number would split it into separate pieces, so they are renamed:
        ' 'MIXED1,2/3ENDMIXED' becomes 'MIXED1mixedDelim2/3ENDMIXED'. The markers are first
        ' shortened to Q and G so that the loop can scan one character at a time and still know
        ' when it is inside a mixed number.
        If probIn.IndexOf("MIXED") >= 0 Then
            'Need to remove commas between mixed numbers such as '-3 <j,> <j>mixed <J >-1<J>2/3'
            Dim fixedComma As String
            Dim tmpBuf As String = probIn.Replace("ENDMIXED", "Q").Replace("MIXED", "G")
            Dim inMixed As Boolean
            For Each cIn As Char In tmpBuf.ToCharArray
                Dim [cStr] As String = CStr(cIn)
                If [cStr] = "Q" Then
                    inMixed = False
                    fixedComma &= "ENDMIXED"
                ElseIf [cStr] = "G" Then
                    inMixed = True
                    fixedComma &= "MIXED"
                ElseIf inMixed And [cStr] = "," Then
                    fixedComma &= "mixedDelim"
                Else
                    fixedComma &= [cStr]
                End If
            Next
            probIn = fixedComma
        End If
        Dim result As String
        ' Removes '<Z>' tags and '^o^', turns '?' into 'q' and line breaks into '<N>', and trims
        ' outer spaces before parsing.
        pStr = New ComplexPolyStr(probIn.Replace("<Z>", "").Replace("<z>", "").Replace("<J>", "MIXED").Replace("<j>", "ENDMIXED") _
            .Replace("^o^", "").Replace("?", "q").Replace(vbCrLf, "<N>").TrimEnd(" "c).TrimStart(" "c))
        ' Tagged input (sets, shapes, sums, limits, Spanish trig) is settled by basicChecks; only
        ' an unset result goes on to the checks below.
        result = basicChecks(pStr)
        Dim mIn As MultiIneqStr

        If result = "" Then
            Dim hasLog As Boolean = pStr.hasLogOrLn
            Dim commaCount As Integer = pStr.initStr.charCount(",")

            Dim isFunction As Boolean = pStr.isFunction
            Dim initIsEquation As Boolean = pStr.initStr.isEquation
            Dim isMatrix As Boolean = pStr.isMatrix

            ' Splitting the input into an equation system shows whether it has several parts; more
            ' than one part sends it to multipleInputChecks, after the log and matrix tests.
            Dim multiEq As New EquationSystemStr(pStr.str)
            Dim solution As Boolean = pStr.isSolution
            Dim hasMultipleEq As Boolean
            If multiEq.getAllEq.Count > 1 Then
                hasMultipleEq = True
            End If
            ' Logs are tested first. With no comma, or a function with one comma, they become
            ' prime_function (when "'," appears), function (unless the input is a solution),
            ' log_equation, inequality, or plain log.
            If hasLog And (commaCount = 0 Or (isFunction And commaCount = 1)) Then
                If isFunction Then

                    If pStr.str.IndexOf("',") > 0 Then
                        cCategory = "prime_function" 'd/dx of a function
                    ElseIf Not solution Then
                        cCategory = "function"
                    End If
                ElseIf initIsEquation Then
                    cCategory = "log_equation,equation"
                ElseIf InStr(pStr.str, "<") > 0 Or InStr(pStr.str, ">") > 0 Then
                    cCategory = "inequality"
                Else
                    cCategory = "log"
                End If
            ElseIf isMatrix Then
                ' The branches run in this order and the first that applies decides: matrices,
                ' several parts, functions, vector arithmetic, a single point, inequalities,
                ' equations, rational expressions, ratios, and last the polynomial checks.
                matrixChecks(pStr, initIsEquation)
            ElseIf hasMultipleEq Then
                multipleInputChecks(pStr, multiEq, solution)
            ElseIf isFunction Then
                ' A function has to start with '<O>', possibly after a '+'; other function input
                ' gets no category here.
                If Left$(pStr.str, 3) = "<O>" Or Left$(pStr.str, 4) = "+<O>" Then
                    If multiEq.getAllEq.Count > 1 Then
                        cCategory = "func_oper"
                    Else
                        If pStr.str.IndexOf("',") > 0 Then
                            cCategory = "prime_function" 'd/dx of a function
                        ElseIf Not solution Then
                            cCategory = "function"
                            ' For a function in x whose right side has at most one variable: no
                            ' '^' followed by a digit gives function_linear, '^2' gives
                            ' function_quadratic, and other powers add nothing. So '3x+1' is
                            ' linear, 'x^2+1' is quadratic, and 'x^3' is neither.
                            If pStr.hasVariable("x") Then
                                Dim funcStr As New FunctionStr(pStr.str)

                                If funcStr.rightSide.varList.Count <= 1 Then
                                    If Not System.Text.RegularExpressions.Regex.IsMatch(funcStr.rightSide.str, "\^[0-9]") Then
                                        cCategory &= ",function_linear"
                                    ElseIf System.Text.RegularExpressions.Regex.IsMatch(funcStr.rightSide.str, "\^2") Then
                                        cCategory &= ",function_quadratic"
                                    End If
                                End If
                            End If
                            If pStr.hasTrig Then
                                cCategory &= ",trig_function"
                            End If
                        End If
                    End If
                End If
            ElseIf InStr(pStr.str, ")-(") > 0 And commaCount >= 2 Then
                cCategory = "line_segment,vector_arith,two_points"
            ElseIf InStr(pStr.str, ")*(") > 0 And commaCount >= 2 Then
                cCategory = "vector_arith"
            ElseIf InStr(pStr.str, ")+(") > 0 And commaCount >= 2 Then
                cCategory = "vector_arith"
            ElseIf commaCount = 1 Then
                ' One comma and one '(' make a point. Text before the bracket is accepted when it
                ' contains a space after its first character or when the whole input is bracketed.
                ' Otherwise the message suggests the bracketed part alone, so '3(1,2)' gets '(e.g.
                ' (1,2)).'
                If pStr.initStr.charCount("(") = 1 Then
                    Dim poly As New PolyStr(pStr.str.Split("("c)(0))
                    If poly.str.IndexOf(" ") > 0 Then
                    ElseIf pStr.str(0) = "(" And pStr.str(pStr.str.Length - 1) = ")" Then
                        'no error
                    Else
                        _wrongInput = "The value in front of the point is invalid.  Try entering just a point (e.g. " & pStr.str.Substring(pStr.str.IndexOf("("), pStr.str.IndexOf(")") - pStr.str.IndexOf("(") + 1) & ")."
                    End If
                    cCategory = "point"
                End If
            ElseIf InStr(pStr.str, "<") > 0 Or InStr(pStr.str, ">") > 0 Then
                ' Relations: two relation signs make a chained inequality; more than one '='
                ' without that gets an email suggestion and no category; otherwise the input is a
                ' single inequality. A z or Z as the first variable adds prob_zscore.
                mIn = New MultiIneqStr(pStr.str)
                If mIn.equal1 <> "" And mIn.equal2 <> "" Then
                    cCategory = "multi_ineq"
                    If mIn.getVar(0) = "z" Or mIn.getVar(0) = "Z" Then
                        cCategory &= ",prob_zscore"
                    End If
                ElseIf pStr.initStr.charCount("=") > 1 Then
                    ' Every '=' outside equal1 becomes '+'. The relation is first swapped for a
                    ' placeholder, so with equal1 '<=' the text 'x=y<=3' becomes 'x+y<=3'.
                    _didYouMeanEmail.Add(pStr.str.Replace(mIn.equal1, "EQUAL").Replace("=", "+").Replace("EQUAL", mIn.equal1)) 'Put '+' between more than one '='
                Else
                    cCategory = "inequality"
                    If mIn.getVar(0) = "z" Or mIn.getVar(0) = "Z" Then
                        cCategory &= ",prob_zscore"
                    End If
                End If
            ElseIf pStr.initStr.isEquation Then
                ' Equations go to equationChecks, which writes cCategory; the extra tags further
                ' down apply only when it leaves plain 'equation'.
                equationChecks(pStr)
            ElseIf pStr.numberOfTerms = 1 And pStr.isComplex And Not pStr.hasRoot And Not pStr.hasABS _
                And pStr.initStr.charCount("/") <= 1 And InStr(pStr.str, ",") <= 0 And pStr.hasFraction And pStr.hasVariableNoConst _
                And Not pStr.hasTrig And Not pStr.hasLog Then
                ' Handles one rational term in variables, with no root, abs, trig or log, at most
                ' one '/' and no comma. The category is expr_poly when the numerator's first
                ' factor has several terms or wraps a bracket that does, and plain expr otherwise.
                With New ComplexExprStr(pStr.str)
                    Dim numerFrontFac As PolyStr = .numerator.getFactor(0).insideParen
                    If .numerator.factorCount >= 1 Then
                        If numerFrontFac.numberOfTerms > 1 Then
                            cCategory = "expr,expr_poly"
                        ElseIf numerFrontFac.hasParen And numerFrontFac.numberOfTerms = 1 Then
                            If New ComplexFactorStr(numerFrontFac.str).getFactor(0).insideParen.numberOfTerms > 1 Then
                                cCategory = "expr,expr_poly"
                            Else
                                cCategory = "expr"
                            End If
                        Else
                            cCategory = "expr"
                        End If
                    Else
                        cCategory = "expr"
                    End If
                    ' Synthetic division needs a divisor of the form x-c.
                    If cCategory = "expr,expr_poly" And .denominator.factorCount = 1 And .denominator.str.IndexOf("^") < 0 Then
                        ' For example '(x^2+3x+2)/(x+1)' can end as
                        ' 'expr,expr_poly,linear_divisor', since its denominator is one factor of
                        ' two terms with no caret.
                        If .denominator.getFactor(0).insideParen.numberOfTerms = 2 Then cCategory &= ",linear_divisor"
                    End If
                End With
            ElseIf pStr.str.IndexOf(":") >= 0 And pStr.str.IndexOf("<L>") < 0 Then
                ' A colon outside a limit makes a ratio; colons inside equations were already
                ' handled as ratio_eq.
                cCategory = "ratio"
            Else
                ' Everything left goes to polynomialChecks together with the '<Z>X<z>' flag.
                polynomialChecks(pStr, chemFlag)
            End If
            If cCategory = "equation" Then
                ' Only a category of exactly 'equation' gets these extra tags, so
                ' 'equation,exp_equation' and the trig equation categories are not extended.
                ' 'yequals' marks any y; 'xyequation' needs the variables to be just x, just y, or
                ' exactly x and y, because And binds tighter than Or.
                Dim eq As New EquationStr(pStr.str)
                If eq.hasVariable("y") Then
                    cCategory &= ",yequals"
                End If
                If eq.varList.Count = 2 And eq.hasVariable("x") And eq.hasVariable("y") Or eq.varList.Count = 1 And (eq.hasVariable("x") Or eq.hasVariable("y")) Then
                    cCategory &= ",xyequation"
                    ' When there is no "y^2" (or y is the only variable), an "x^2" or "y^2" anywhere,
                    ' or a square that multiplying out the brackets gives ("x(x+2)=3"), marks the
                    ' equation quadratic and anything else marks it linear. For example,
                    ' "y=x^2+1" ends as "equation,yequals,xyequation,quadratic".
                    If eq.str.IndexOf("y^2") < 0 Or eq.varList.Count = 1 Then
                        If eq.str.IndexOf("x^2") >= 0 Or eq.str.IndexOf("y^2") >= 0 Or eq.str.IndexOf("(") >= 0 AndAlso Val(New ComplexFactorStr(eq.leftSide.str & "-(" & eq.rightSide.str & ")").order(If(eq.hasVariable("x"), "x", "y"))) = 2 Then
                            cCategory &= ",quadratic"
                        Else
                            cCategory &= ",linear"
                        End If
                    End If
                    ' An equation in both x and y with a square is a conic section.
                    If eq.varList.Count = 2 And eq.str.IndexOf("^2") >= 0 Then
                        cCategory &= ",conic"
                    End If
                End If
            End If
        End If
        Return cCategory
    End Function
    ''' <summary>
    ''' Chooses an equation category by the first matching rule and writes it to cCategory; the
    ''' function returns Nothing.
    ''' </summary>
    Private Function equationChecks(ByVal inpoly As ComplexPolyStr) As String
        Dim eqPoly As New EquationStr(inpoly.str)
        ' An equation in r together with T is polar.
        If eqPoly.hasVariable("r") And eqPoly.hasVariable("T") Then
            cCategory = "polar"
        ElseIf inpoly.str.IndexOf(":") >= 0 Then
            cCategory = "ratio_eq"
        ElseIf eqPoly.rightSide.hasTrig And eqPoly.leftSide.hasTrig Then
            cCategory = "verify_trig"
        ElseIf eqPoly.hasTrig Then
            cCategory = "equation,verify_trig,trig_eq"
            If eqPoly.leftSide.numberOfTerms = 1 And eqPoly.rightSide.numberOfTerms = 1 Then
                If eqPoly.leftSide.hasTrig And Not eqPoly.rightSide.hasTrig Then
                    cCategory &= ",trig_equals"
                End If
            End If
        ElseIf eqPoly.leftSide.numberOfTerms = 1 And eqPoly.rightSide.numberOfTerms = 1 And eqPoly.hasVarInExp Then
            ' One term on each side with the variable in an exponent, as in '2^x=8', makes an
            ' exponential equation.
            cCategory = "equation,exp_equation"
        Else
            ' The chained-relation test reads probIn, that is userProb, rather than the cleaned
            ' parse, with mixed-number tags removed. A second relation sign stores the
            ' single-equals message while the category stays 'equation'.
            Dim mIn As New MultiIneqStr(probIn.Replace("<J>", "").Replace("<j>", ""))
            If mIn.equal2 <> "" Then
                _wrongInput = "An equation should have a single equal sign (=)."
            End If
            cCategory = "equation"
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Sets numeric or polynomial tags on cCategory, then appends constant, single_expr or
    ''' single_radical, and unit prefixes; the function returns Nothing. hasIntersection is the
    ''' '&lt;Z&gt;X&lt;z&gt;' flag from findCategory. Worked example: '4/5' takes the first branch
    ''' and ends as 'division,number,numeric_poly,fraction,constant,single_expr'.
    ''' </summary>
    Private Function polynomialChecks(ByVal inpoly As ComplexPolyStr, ByVal hasIntersection As Boolean) As String
        Dim test As Boolean
        If inpoly.numberOfTerms = 1 And Not inpoly.hasVariableNoConst And Not inpoly.isComplex And Not inpoly.initStr.isEquation _
                Then 'number check 
            ' A percent, a '!' after the first character, or an exponent keeps the number as
            ' numeric_poly. A plain number such as '5' gets 'number_simp,number,numeric_poly', and
            ' a fraction gets 'number,numeric_poly' plus 'fraction'.
            If inpoly.hasPercent Or inpoly.str.IndexOf("!") > 0 Or inpoly.initStr.hasExponent() Then
                cCategory = "numeric_poly"
                If inpoly.hasPercent Then cCategory = ",percent"
            ElseIf Not inpoly.hasFraction Then 'single number (e.g. 5 or 0.5)
                cCategory = "number_simp,number,numeric_poly"
            Else 'single fraction (e.g. 4/5 or -2/3)
                cCategory = "number,numeric_poly"
                If inpoly.getExpr(0).isFraction Then
                    cCategory &= ",fraction"
                End If
            End If
            ' A single fraction without an exponent is also a division problem, so 'division,'
            ' goes in front.
            If (inpoly.numberOfTerms = 2 And inpoly.hasDivision) Or (inpoly.numberOfTerms = 1 And inpoly.hasFraction And Not inpoly.initStr.hasExponent) Then 'number is a division problem
                cCategory = "division," & cCategory
            End If
        ElseIf Not inpoly.hasVariable And Not inpoly.isComplex Then
            ' Several numeric terms: a quotient with no minus sign whose '{' form splits into two
            ' terms is a division; otherwise two terms without fractions or percents are sorted
            ' into operation tags.
            cCategory = "numeric_poly"
            If inpoly.initStr.charCount("-") = 0 And ((inpoly.numberOfTerms = 2 And inpoly.hasDivision) Or (inpoly.numberOfTerms = 1 And inpoly.hasFraction)) _
                And (New PolyStr(inpoly.str.Replace("{", "+"))).numberOfTerms = 2 Then
                cCategory = "division," & cCategory
            ElseIf inpoly.numberOfTerms = 2 And Not inpoly.hasFraction And Not inpoly.hasPercent Then
                ' ck1 holds the first value and ck2 the absolute second value; both are read only
                ' when neither term has an exponent, and test is then True. Two single-digit
                ' values without a decimal stay plain, so '3+4' is only numeric_poly. '25-7' gives
                ' numeric_poly,subtraction because 7 < 25, and '12+30' gives
                ' numeric_poly,addition.
                Dim ck1, ck2 As Double
                If Not inpoly.getExpr(0).numerator.frontTerm.value.hasExp Then
                    ck1 = inpoly.getExpr(0).numerator.frontTerm.value.ToDouble
                    If Not inpoly.getExpr(1).numerator.frontTerm.value.hasExp Then
                        ck2 = inpoly.getExpr(1).numerator.frontTerm.value.abs
                        test = True
                    End If
                End If
                If ck1 < 10 And ck2 < 10 And test And Not inpoly.initStr.hasDecimal Then
                    'Keep numeric_poly as the only category
                    cCategory = "numeric_poly"
                ElseIf inpoly.getExpr(1).isNegative Then
                    cCategory = "numeric_poly"
                    ' Subtraction is tagged only when the value being subtracted is smaller, so
                    ' '7-25' stays plain numeric_poly.
                    If ck2 < ck1 Then
                        cCategory &= ",subtraction"
                    End If
                ElseIf inpoly.getExpr(1).oper = "*" Then
                    cCategory = "numeric_poly,multiplication"
                ElseIf Not inpoly.hasFraction Then
                    cCategory = "numeric_poly,addition"
                End If
            End If
        ElseIf inpoly.varList.Count = 1 And inpoly.getVar(0) = "i" Then 'Last check was checks for variables here we check for complex numbers (e.g. answer to sqrt(-25))
            ' When i is the only variable the input is a complex number, such as '3+4i'.
            cCategory = "polynomial,complex_number"

        ElseIf inpoly.standardPolynomial And inpoly.hasVariableNoConst And inpoly.str.IndexOf("U") <= 0 And Not hasIntersection Then
            ' A standard polynomial with a real variable, no 'U' after the first character and no
            ' intersection flag gets polynomial tags; x together with c or k adds
            ' perfect_trinomial in front.
            If inpoly.hasVariable("x") And (inpoly.hasVariable("c") Or inpoly.hasVariable("k")) Then
                cCategory = "perfect_trinomial,"
            End If
            cCategory &= "polynomial,standard_polynomial"
            With New ComplexExprStr(inpoly.str)
                ' One complex term, or several terms with '*', is a product to multiply out;
                ' otherwise two terms with a variable make a binomial.
                If inpoly.numberOfTerms = 1 And .isComplex Or inpoly.numberOfTerms > 1 And inpoly.str.IndexOf("*") > 0 Then
                    cCategory &= ",multiply_polynomial"
                ElseIf inpoly.numberOfTerms = 2 And inpoly.hasVariable Then
                    cCategory &= ",binomial"
                End If
            End With
            ' When n is the only variable, the input is a sequence given by its nth term; a single
            ' root term gets approx_root.
            If inpoly.varListNoConstants.Count = 1 And inpoly.getVar(0) = "n" Then
                cCategory &= ",sequence_given"
            ElseIf inpoly.numberOfTerms = 1 And inpoly.hasRoot Then
                cCategory &= ",approx_root"
            End If
        ElseIf inpoly.numberOfTerms = 1 And inpoly.hasTrig Then 'simple trig expression (e.g. Asin(x^2+3))
            cCategory = "polynomial,trig_expr"
        ElseIf inpoly.str.IndexOf("U") <= 0 And Not hasIntersection Then
            If inpoly.hasImag And inpoly.hasTrig Then
                cCategory = "polynomial,complex_trig"
            ElseIf inpoly.initStr.isEquation Then
                cCategory = "equation"
            Else
                cCategory = "polynomial"
            End If
        End If
        ' These suffixes are added whichever branch ran: no real variable outside an equation adds
        ' constant, and a single term adds single_radical or single_expr.
        If Not inpoly.hasVariableNoConst And Not inpoly.initStr.isEquation Then
            cCategory &= ",constant"
        End If
        If inpoly.numberOfTerms = 1 And Not (inpoly.str.IndexOf("U") > 0 And hasIntersection) Then
            If inpoly.hasRoot Then
                cCategory &= ",single_radical"
            Else
                cCategory &= ",single_expr"
            End If
        End If
        ' A single-expression input gets a unit prefix from how it is spelled. The first test that
        ' fits wins, and several tests also need an exact count of non-constant variables. For
        ' example a term ending in 'rpm' gets 'rpm,' in front of its existing tags.
        If cCategory.IndexOf("single_expr") > 0 And inpoly.numberOfTerms = 1 Then
            If inpoly.varListNoConstants.Count = 1 And inpoly.getVar(0) = "g" Then : cCategory = "grams," & cCategory
            ElseIf inpoly.str.EndsWith("rpm") Then : cCategory = "rpm," & cCategory
            ElseIf inpoly.str.IndexOf("ft") > 0 And inpoly.varListNoConstants.Count = 2 Then : cCategory = "feet," & cCategory
            ElseIf inpoly.str.IndexOf("in") > 0 And inpoly.varListNoConstants.Count = 1 Then : cCategory = "inches," & cCategory
            ElseIf inpoly.str.IndexOf("mi") > 0 And inpoly.varListNoConstants.Count = 1 Then : cCategory = "miles," & cCategory
            ElseIf inpoly.str.IndexOf("km") > 0 And inpoly.varListNoConstants.Count = 2 Then : cCategory = "kilometers," & cCategory
            ElseIf inpoly.str.EndsWith("m") And inpoly.varListNoConstants.Count = 1 Then : cCategory = "meters," & cCategory
            ElseIf inpoly.str.IndexOf("oz") > 0 And inpoly.varListNoConstants.Count = 2 Then : cCategory = "ounces," & cCategory
            ElseIf inpoly.str.IndexOf("lbs") > 0 Then : cCategory = "pounds," & cCategory
            ElseIf inpoly.str.IndexOf("yds") > 0 Then : cCategory = "yards," & cCategory
            ElseIf inpoly.str.EndsWith("f") And inpoly.varListNoConstants.Count = 1 Then : cCategory = "faren," & cCategory
            ElseIf inpoly.str.EndsWith("c") And inpoly.varListNoConstants.Count = 1 Then : cCategory = "celsius," & cCategory
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reports whether a problem with spaces matches more than one subject. Earlier results in
    ''' multipleSubj are reused. If the word-problem translator changes the text, this returns
    ''' False; otherwise checkTopics runs and, with two or more results, each result becomes a
    ''' Subject in multipleSubj.
    ''' </summary>
    Public Function hasMultipleSubjectMatches() As Boolean
        Dim wP As New WordProblemTranslator("problems", True)
        Dim probBreakdown As New StepHolder(Nothing)
        If multipleSubj.Count > 0 Then Return True
        If probIn.IndexOf(" ") >= 0 Then
            Dim breakDownProb As String = wP.breakdown(probIn, False, True)
            If breakDownProb <> probIn Then
                Return False
            End If
            Dim result As ArrayList = checkTopics(breakDownProb)
            If result.Count > 1 Then
                For Each found As SearchResults In result
                    multipleSubj.Add(New Subject(found.subjId, False, Nothing))
                Next
                Return True
            End If
        End If
        Return False
    End Function
    Public Function multipleSubjectMatches() As ArrayList
        Return multipleSubj
    End Function
    ''' <summary>
    ''' Rewrites phrases into solver notation after dropping any leading '+': 'slope of -2' becomes
    ''' 'm=-2', 'radius 5' becomes 'r=5', 'y-intercept of 3' becomes '(0,3)', ' origin ' becomes '
    ''' (0,0) ', and 'square root of' becomes 'squareroot'. '[of ]*' is a character class, so any
    ''' run of o, f and spaces between the word and the number is skipped.
    ''' </summary>
    Private Function changeProb(ByVal prob As String) As String
        Dim regex As New System.Text.RegularExpressions.Regex("[0-9]+")
        prob = prob.TrimStart("+"c)
        prob = System.Text.RegularExpressions.Regex.Replace(prob, "slope [of ]*([\+\-0-9/.]+)", "m=$1")
        prob = System.Text.RegularExpressions.Regex.Replace(prob, "radius [of ]*([\-0-9/.]+)", "r=$1")
        prob = System.Text.RegularExpressions.Regex.Replace(prob, "y[\- ]intercept [of ]*([\-0-9/.]+)", "(0,$1)")
        prob = System.Text.RegularExpressions.Regex.Replace(prob, " origin ", " (0,0) ")
        prob = System.Text.RegularExpressions.Regex.Replace(prob, "[sS]quare root of", "squareroot")
        prob = System.Text.RegularExpressions.Regex.Replace(prob, "[sS]quare root", "squareroot")
        Return prob
    End Function
    ''' <summary>
    ''' Splits a problem with spaces into words and math pieces, classifies the pieces on a new
    ''' ChapterMenu, and keeps the subjects whose important keys match the text. Subjects matched by
    ''' a real key are preferred; failing those, the first default match is used; failing that,
    ''' every subject in the category. Each result holds the subject id, the joined pieces and the
    ''' variable word.
    ''' </summary>
    Public Function checkTopics(ByVal prob As String, Optional ByVal solverFormat As Boolean = False, _
                                Optional ByVal noDefault As Boolean = False, _
                                Optional ByVal category As String = "") As ArrayList
        Dim resultList As New ArrayList
        Dim wordsToUse As New ArrayList
        Dim topUsed As String
        Dim breakdown, probBreakdown As New ArrayList
        Dim isDouble, foundVar As Boolean
        ' Turns a Nothing argument into an empty string, since VB treats Nothing as equal to "".
        If prob = "" Then prob = ""
        Dim saveProb As String = prob
        Dim probBreak As New ProblemBreakdown(prob, True)
        probBreakdown = probBreak.breakdownWords 'has 'where' keyword 'or' is before problem
        Dim foundVarWord As WordInfo
        Dim probAsStr As String = ""
        Dim lWord As String
        Dim defFoundSubjs As New ArrayList
        Dim intDoubleList As New ArrayList
        Dim wordCount As Integer
        Dim varIn As String
        ' Problem words are joined with commas, in solver format when that is asked for, and a
        ' word that follows 'squareroot' is wrapped in root tags instead. The last variable word
        ' is kept for the results, and all other words are counted.
        For Each word As WordInfo In probBreakdown
            If word.isVar Then
                varIn = word.text
            ElseIf word.isProblem Then
                If topUsed = "squareroot" Then
                    probAsStr &= "<R><I>2<i>(" & word.text & ")<r>"
                ElseIf solverFormat Then
                    probAsStr &= word.solverFormat.Replace(" ", "") & ","
                Else 'maybe also if 'and' is not followed by a keyword
                    probAsStr += word.text & ","
                End If
            Else
                wordCount += 1
            End If
            If word.text <> " " Then
                topUsed = word.text
            End If
        Next
        Dim stAllowedSubjs As New ArrayList
        Dim regEx As New System.Text.RegularExpressions.Regex("^\+*\<N\>")
        ' Clean-up example: '+<N>x+1,,2,' becomes 'x+1,2'.
        probAsStr = regEx.Replace(probAsStr, "") 'Remove '<N>' from beginning
        probAsStr = probAsStr.TrimEnd(","c)
        probAsStr = probAsStr.Replace(",,", ",")
        ' A separate ChapterMenu classifies the extracted pieces, so this instance's problem and
        ' caches stay as they are; the new instance loads its own copy of the product tables.
        Dim chMenu As New ChapterMenu(Me.productInfo)
        chMenu.probIn = probAsStr
        chMenu.findCategory()
        ' A list category that comes from a text of more than five plain words is treated as no
        ' match.
        If chMenu.cCategory.IndexOf("list") >= 0 Then
            If wordCount > 5 Then
                Return New ArrayList
            End If
        End If
        ' When the joined pieces equal the original text, no lookup is done and an empty list is
        ' returned.
        If probAsStr = prob Then Return New ArrayList

        Dim allSubjs As ArrayList = chMenu.getUserChoiceList()
        ' Subjects whose keys are only '<default>' are held back as a fallback; all other matching
        ' subjects go straight into the result.
        For Each subj As Subject In allSubjs
            If checkTopicsSubj(subj, prob, probBreakdown) Then
                Dim result As New SearchResults
                result.subjId = CStr(subj.id)
                result.problems = probAsStr
                result.var = varIn
                If subj.importantKeys = "<default>" Then
                    stAllowedSubjs.Add(result)
                Else
                    defFoundSubjs.Add(result)
                End If
            End If
        Next
        If defFoundSubjs.Count = 0 Then
            If stAllowedSubjs.Count > 0 Then
                defFoundSubjs.Add(stAllowedSubjs(0))
            Else
                For Each subj As Subject In allSubjs
                    Dim result As New SearchResults
                    result.subjId = CStr(subj.id)
                    result.problems = probAsStr
                    result.var = varIn
                    defFoundSubjs.Add(result)
                Next
            End If
        End If
        Return defFoundSubjs
    End Function
    ''' <summary>
    ''' importantKeys holds alternatives separated by ';', and each alternative is a list of keys
    ''' separated by ',' that must all match. The first group that matches makes the result True,
    ''' and later groups are skipped. Empty keys give False. For example, 'slope,line;gradient'
    ''' matches text containing both the words slope and line, or the word gradient.
    ''' </summary>
    Public Function checkTopicsSubj(ByVal subj As Subject, ByVal probIn As String, ByVal words As ArrayList) As Boolean

        Dim checkKey As Boolean = True
        Dim isFound As Boolean
        If subj.importantKeys <> "" Then
            Dim impWords As String = subj.importantKeys
            Dim str2, str, currStr As String
            Dim regex As System.Text.RegularExpressions.Regex
            Dim hasKey As Boolean
            Dim regex2 As System.Text.RegularExpressions.Regex
            For Each str2 In impWords.Split(";"c)
                If Not isFound Then
                    isFound = True
                    For Each str In str2.Split(","c)
                        ' '<default>' ends its group as a match, whatever the earlier keys in that
                        ' group gave.
                        If str = "<default>" Then
                            isFound = True
                            Exit For
                        End If
                        ' '<regex>' keys are matched as patterns against the raw problem text.
                        If str.IndexOf("<regex>") >= 0 Then
                            currStr = str.Replace("<regex>", "")
                            regex = New System.Text.RegularExpressions.Regex(currStr)
                            If regex.IsMatch(probIn) Then
                                isFound = isFound And checkKey
                            Else
                                isFound = False
                            End If
                        ElseIf str.IndexOf("(") >= 0 Then
                            ' A key with a bracketed lowercase part has an optional ending:
                            ' 'slope(s)' is tried as 'slope' and as 'slopes', and either one
                            ' counts.
                            regex2 = New System.Text.RegularExpressions.Regex("\([a-z]*\)")
                            currStr = regex2.Replace(str, "")
                            hasKey = checkWords(words, probIn, currStr) <> 0
                            currStr = str.Replace("(", "").Replace(")", "")
                            isFound = isFound And (hasKey Or checkWords(words, probIn, currStr) <> 0)
                        Else
                            isFound = isFound And checkWords(words, probIn, str) <> 0
                        End If
                    Next
                End If
            Next
        End If
        Return isFound
    End Function
    ''' <summary>
    ''' Returns -1 for a match and 0 otherwise; callers only test for non-zero. The key must first
    ''' appear somewhere in the lowered text. A key containing a space must then also appear, as
    ''' written, in the lowered text. A one-word key must equal a whole word from the breakdown,
    ''' ignoring case, so 'slope' does not match 'slopes'.
    ''' </summary>
    Private Function checkWords(ByVal words As ArrayList, ByVal probStr As String, ByVal key As String) As Single
        Dim pInAsLower As String = probStr.ToLower
        Dim keyAsLower As String = key.ToLower
        If pInAsLower.IndexOf(keyAsLower) >= 0 Then
            If keyAsLower.IndexOf(" ") >= 0 Then
                If pInAsLower.IndexOf(key) >= 0 Then
                    Return -1
                End If
            Else
                For Each wrd As WordInfo In words
                    If wrd.text.ToLower = keyAsLower Then
                        Return -1
                    End If
                Next
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Older word-overlap matcher. It extracts math pieces as checkTopics does, then scores each
    ''' subject in the category by how many of the problem's non-common words appear in the
    ''' subject's screen text, title or keyword. Perfect scores replace the result list; with no
    ''' match at all, the fallbacks at the end return the whole category or a chosen first subject.
    ''' </summary>
    Public Function checkTopicsOld(ByVal prob As String, Optional ByVal probBreakdown As ArrayList = Nothing, Optional ByVal solverFormat As Boolean = False, _
                                Optional ByVal noDefault As Boolean = False) As ArrayList
        Dim resultList As New ArrayList
        Dim wordsToUse As New ArrayList
        Dim topUsed As String
        Dim breakdown As New ArrayList
        Dim isDouble As Boolean
        Dim probE As String = changeProb(prob)
        Dim varUsed As String
        ' A new breakdown is made when none was passed in or when the phrase rewrites would change
        ' the text. The breakdown uses the original text; changeProb's output serves only this
        ' test.
        If probBreakdown Is Nothing Or probE <> prob Then
            Dim probBreak As New ProblemBreakdown(prob, False)
            Dim probWords As ArrayList = probBreak.breakdownWords 'has 'where' keyword 'or' is before problem
            probBreakdown = probWords(0)
        End If
        Dim probAsStr As String = ""
        Dim lWord As String
        Dim defFoundSubjs As New ArrayList
        Dim intDoubleList As New ArrayList
        Dim probCount As Integer
        For Each word As WordInfo In probBreakdown
            If word.isProblem Then
                If topUsed = "squareroot" Then
                    probAsStr &= "<R><I>2<i>(" & word.text & ")<r>"
                ElseIf solverFormat Then
                    probAsStr &= word.solverFormat.Replace(" ", "") & ","
                Else 'maybe also if 'and' is not followed by a keyword
                    probAsStr += word.text & ","
                End If
            ElseIf word.isVar Then
                varUsed = word.text
            End If
            If word.text <> " " Then
                topUsed = word.text
            End If
        Next

        Dim regEx As New System.Text.RegularExpressions.Regex("^\+*\<N\>")
        probAsStr = regEx.Replace(probAsStr, "") 'Remove '<N>' from beginning
        probAsStr = probAsStr.TrimEnd(","c)
        probAsStr = probAsStr.Replace(",,", ",")
        Dim chMenu As New ChapterMenu(Me.productInfo)
        chMenu.probIn = probAsStr
        If probAsStr = prob Then Return New ArrayList

        Dim allSubjs As ArrayList = chMenu.getUserChoiceList()
        For Each subj As Subject In allSubjs
            intDoubleList.Add(subj)
        Next
        Dim resultArry As New ArrayList
        Dim eqFoundSubjs As New ArrayList
        Dim subjectLst As New ArrayList
        ' A category with exactly one subject returns that subject without scoring.
        If intDoubleList.Count = 1 Then
            Dim result As New SearchResults
            Dim subj As Subject = CType(intDoubleList(0), Subject)
            result.subjId = CStr(subj.id)
            result.problems = probAsStr
            result.var = varUsed
            resultArry.Add(result)
        Else
            For Each subj As Subject In intDoubleList
                Dim result As New SearchResults
                Dim probBreakLst As New ProblemBreakdown(subj.userScreen, False)
                Dim wordList As ArrayList = probBreakLst.breakdownWords(-1)
                Dim wordCount As Integer = 0
                Dim sResults As New SearchResults

                sResults.subjId = CStr(subj.id)
                sResults.problems = probAsStr
                sResults.var = varUsed
                subjectLst.Add(sResults)
                ' Long inputs of more than 40 words use the reverse test: a non-default subject
                ' qualifies when its screen words are found in the breakdown at least three
                ' quarters as often as they are counted, with every occurrence in the breakdown
                ' counting. For example, 3 matches for 4 screen words gives 0.75 and qualifies.
                If probBreakdown.Count > 40 Then 'This is a documentation problem
                    If Not subj.defaultTopic Then
                        Dim progTopic As String = subj.userScreen.ToLower
                        Dim probPhraseBreak As New ProblemBreakdown(progTopic, False)
                        Dim progCount As Integer = 0
                        wordCount = 0
                        For Each word As WordInfo In probPhraseBreak.breakdownWords(0)
                            If Not word.ignoreCommon And word.isWord Then
                                wordCount += 1
                                If probIn.ToLower.IndexOf(word.text) >= 0 Then
                                    For Each pword As WordInfo In probBreakdown
                                        If pword.text = word.text Then
                                            progCount += 1
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        probCount = wordCount
                        If (progCount / wordCount) >= 0.75 Then
                            result.problems = probAsStr
                            result.var = varUsed
                            result.subjId = CStr(subj.id)
                            resultArry.Add(result)
                        End If
                    End If

                Else
                    ' Shorter inputs count, for each non-common problem word, a match in screen
                    ' text, title or keyword. A word found in subj.minimum sets count to the
                    ' number of words checked before it. probCount ends as the number of
                    ' non-common words.
                    For Each word As WordInfo In wordList
                        If word.isWord And Not word.ignoreCommon Then
                            wordCount += 1
                        End If
                    Next
                    probCount = 0
                    For Each pword As WordInfo In probBreakdown
                        If pword.isWord Then
                            If Not pword.ignoreCommon Then
                                Dim lowerCaseWord As String = pword.text.ToLower
                                Dim userScreen As String = subj.userScreen.ToLower
                                Dim title As String = subj.title.ToLower
                                Dim keyword As String = subj.keyword.ToLower
                                If userScreen.IndexOf(lowerCaseWord) >= 0 Or title.IndexOf(lowerCaseWord) >= 0 _
                                    Or keyword.IndexOf(lowerCaseWord) >= 0 Then
                                    result.problems = probAsStr
                                    result.subjId = CStr(subj.id)
                                    result.var = varUsed
                                    result.count += 1
                                End If
                                If subj.minimum.IndexOf(lowerCaseWord) >= 0 Then
                                    result.problems = probAsStr
                                    result.subjId = CStr(subj.id)
                                    result.var = varUsed
                                    result.count = probCount
                                End If
                                probCount += 1
                            End If
                        End If
                    Next

                    ' A subject qualifies with matches for at least half the words, provided the
                    ' problem contains its mustHave text; an empty mustHave always passes because
                    ' IndexOf("") returns 0. So 2 matches out of 4 words qualify, and 4 out of 4
                    ' also go into the list of perfect matches.
                    If result.count > 0 Then
                        If (result.count / probCount) >= 0.5 Then
                            If prob.IndexOf(subj.mustHave) >= 0 Then
                                If (result.count / probCount) = 1 Then
                                    eqFoundSubjs.Add(result)
                                End If
                                result.ratioOfSubjKeywordsFound = result.count / probCount
                                resultArry.Add(result)
                            End If
                        ElseIf (result.count / probCount) >= 0.25 Then
                            'possible soft key
                        End If
                    End If
                End If
            Next
        End If
        Dim emptySubj As New SearchResults
        ' Perfect matches, when there are any, replace the list of half matches.
        If eqFoundSubjs.Count > 0 Then resultArry = eqFoundSubjs.Clone
        If resultArry.Count > 0 Then
            Return resultArry
        Else
            ' With no scored result, every subject is returned when at most one word was counted,
            ' or when the category is neither exactly 'list,simple_sequence' nor contains a
            ' constant tag; And binds tighter than Or here.
            If chMenu.cCategory Is Nothing Then chMenu.cCategory = ""
            If probCount <= 1 Or chMenu.cCategory <> "list,simple_sequence" _
                             And chMenu.cCategory.IndexOf("constant") < 0 Then
                For Each subj As Subject In intDoubleList
                    Dim temp As New SearchResults
                    temp.subjId = CStr(subj.id)
                    temp.problems = probAsStr
                    temp.var = varUsed
                    resultArry.Add(temp)
                Next
            End If

            ' The last fallback uses the first subject: ids 2 and 2300 only when the pieces are
            ' more than a bare number (several terms, a variable, a complex form, a fraction, a
            ' root or a power), and id 1 in every case.
            If resultArry.Count = 0 And intDoubleList.Count > 0 Then
                Dim subj As Subject = CType(intDoubleList(0), Subject)
                If subj.id = CDbl("2") Or subj.id = CDbl("2300") Then
                    Dim inPoly As New PolyStr(probAsStr)
                    If inPoly.numberOfTerms > 1 Or inPoly.hasVariable Or inPoly.isComplex Or inPoly.hasFraction _
                        Or inPoly.hasRoot Or probAsStr.IndexOf("^") >= 0 Then
                        Dim temp As New SearchResults
                        temp.subjId = CStr(subj.id)
                        temp.problems = probAsStr
                        temp.var = varUsed
                        resultArry.Add(temp)
                    End If
                End If
                If subj.id = CDbl("1") Then
                    Dim temp As New SearchResults
                    temp.subjId = CStr(subj.id)
                    temp.problems = probAsStr
                    temp.var = varUsed
                    resultArry.Add(temp)
                End If
            End If
        End If
        Return resultArry
    End Function
    ''' <summary>
    ''' Curriculum-backed products, the eight flags tested here, take their chapter list from
    ''' Curriculum. Other products, or an empty Curriculum list, fall back to the chapters table:
    ''' for each number from 1 to Count, the title carrying that number is added, so titles come out
    ''' in chapter-number order.
    ''' </summary>
    Public Function getChapterList() As ArrayList
        Dim list As New ArrayList
        Dim currLessons As Curriculum
        If Me._prodInfo.isAlgebra Or Me._prodInfo.isAlgebra1 Or Me._prodInfo.isAlgebra2 _
            Or Me._prodInfo.isCalculus Or Me._prodInfo.isPreAlgebra Or Me._prodInfo.isBasicMath _
            Or Me._prodInfo.isCollegeAlgebra Or Me._prodInfo.isPreCalculus Then
            currLessons = New Curriculum
            currLessons.prodInfo = Me._prodInfo

            list = currLessons.getChapterList
        End If
        If list.Count = 0 Then
            For i As Integer = 1 To chapters.Count
                For Each key As String In chapters.Keys
                    If chapters(key) = i Then
                        list.Add(key)
                        Exit For
                    End If
                Next
            Next
        End If
        Return list
    End Function
    ''' <summary>
    ''' Curriculum products find the title in getChapterList and ask Curriculum for the subjects at
    ''' that zero-based position. If the title is not found, or the product is not
    ''' Curriculum-backed, subjects come from the tables: each id whose chapter number equals the
    ''' title's, with 704 left out in practice tests.
    ''' </summary>
    Public Function getSubjectsForChapter(ByVal chapter As String) As ArrayList
        Dim list As New ArrayList
        Dim chapNum As Integer = -1
        Dim intListTmp As New ArrayList
        If Me._prodInfo.isAlgebra Or Me._prodInfo.isAlgebra1 Or Me._prodInfo.isAlgebra2 _
            Or Me._prodInfo.isCalculus Or Me._prodInfo.isPreAlgebra Or Me._prodInfo.isBasicMath _
            Or Me._prodInfo.isCollegeAlgebra Or Me._prodInfo.isPreCalculus Then
            Dim currLessons As New Curriculum
            currLessons.prodInfo = Me._prodInfo
            currLessons.practiceTest = Me._practiceTest
            Dim chapLst As ArrayList = getChapterList()
            For i As Integer = 0 To chapLst.Count - 1
                If chapLst(i) = chapter Then
                    chapNum = i
                    Exit For
                End If
            Next
            If Not chapNum = -1 Then
                list = currLessons.getSubjectList(chapNum)
            End If
        End If
        If chapNum = -1 Then
            For Each key As Integer In subjects.Keys
                If key = 704 And Me._practiceTest Then

                Else
                    intListTmp.Add(key)
                End If
            Next
            ' Sorting makes the returned order follow subject id rather than the order of the Add
            ' calls in the table methods.
            intListTmp.Sort()
            For Each i As Integer In intListTmp
                If subjects(i) = chapters(chapter) Then
                    list.Add(New Subject(CStr(i), Me.isGraphEx, Me._prodInfo))
                End If
            Next
        End If
        Return list
    End Function
    ''' <summary>
    ''' Pre-algebra tables. Pre-algebra is Curriculum-backed, so these are read only when Curriculum
    ''' returns no chapters or does not know the requested title. The order of the Add calls does
    ''' not matter: the chapter-9 subjects near the end land in chapter 9 because lookups join the
    ''' tables by number.
    ''' </summary>
    Private Sub getPreAlgebraData()
        chapters.Add("Variables, Expressions, and Integers", 1)                     'chapter #1
        chapters.Add("Simplifying and Evaluating Expressions", 2)                   'chapter #2
        chapters.Add("Solving Equations", 3)                                        'chapter #3
        ' This title ends with a space, and getSubjectsForChapter looks chapter numbers up by
        ' exact title, so a caller has to pass the title with that space.
        chapters.Add("Multi-Step Equations and Inequalities ", 4)                   'chapter #4
        chapters.Add("Factors, Fractions, and Exponents", 5)                        'chapter #5
        chapters.Add("Operations with Fractions", 6)                                'chapter #6
        chapters.Add("Rational Numbers", 7)                                         'chapter #7
        chapters.Add("Ratios, Proportions, and Percents", 8)                        'chapter #8
        chapters.Add("Points and Line Segments", 9)                                  'chapter #9
        chapters.Add("Linear Equations and Inequalities", 10)                        'chapter #10
        chapters.Add("Unit Conversions", 11)                                        'chapter #11
        chapters.Add("Measurement, Area, and Volume", 12)                         'chapter #12
        chapters.Add("Data Measurement and Statistics", 13)                        'chapter #13

        subjects.Add(903, 1)
        subjects.Add(901, 1)
        subjects.Add(900, 1)

        subjects.Add(202, 2)
        subjects.Add(203, 2)
        subjects.Add(209, 2)
        subjects.Add(210, 2)
        subjects.Add(211, 2)
        subjects.Add(212, 2)
        subjects.Add(2500, 3)
        subjects.Add(2501, 3)
        subjects.Add(2502, 3)
        subjects.Add(113, 4)
        subjects.Add(305, 4)
        subjects.Add(902, 5)
        subjects.Add(2402, 5)
        subjects.Add(2405, 5)
        subjects.Add(2800, 6)
        subjects.Add(2801, 6)
        subjects.Add(2802, 6)
        subjects.Add(2803, 6)
        subjects.Add(2400, 7)
        subjects.Add(2401, 7)
        subjects.Add(2403, 7)
        subjects.Add(2600, 8)
        subjects.Add(2601, 8)
        subjects.Add(2406, 8)
        subjects.Add(2407, 8)
        subjects.Add(802, 10)
        subjects.Add(801, 10)
        subjects.Add(103, 10)
        subjects.Add(808, 10)
        subjects.Add(809, 10)
        ' Chapter 11 takes the consecutive ids 3500 to 3529, each added on its own line.
        subjects.Add(3500, 11)
        subjects.Add(3501, 11)
        subjects.Add(3502, 11)
        subjects.Add(3503, 11)
        subjects.Add(3504, 11)
        subjects.Add(3505, 11)
        subjects.Add(3506, 11)
        subjects.Add(3507, 11)
        subjects.Add(3508, 11)
        subjects.Add(3509, 11)
        subjects.Add(3510, 11)
        subjects.Add(3511, 11)
        subjects.Add(3512, 11)
        subjects.Add(3513, 11)
        subjects.Add(3514, 11)
        subjects.Add(3515, 11)
        subjects.Add(3516, 11)
        subjects.Add(3517, 11)
        subjects.Add(3518, 11)
        subjects.Add(3519, 11)
        subjects.Add(3520, 11)
        subjects.Add(3521, 11)
        subjects.Add(3522, 11)
        subjects.Add(3523, 11)
        subjects.Add(3524, 11)
        subjects.Add(3525, 11)
        subjects.Add(3526, 11)
        subjects.Add(3527, 11)
        subjects.Add(3528, 11)
        subjects.Add(3529, 11)
        subjects.Add(3400, 12)
        subjects.Add(3401, 12)
        subjects.Add(3402, 12)
        subjects.Add(3403, 12)
        subjects.Add(3404, 12)
        subjects.Add(3405, 12)
        subjects.Add(3406, 12)
        subjects.Add(3407, 12)
        subjects.Add(3408, 12)
        subjects.Add(3409, 12)
        subjects.Add(3410, 12)
        subjects.Add(3411, 12)
        subjects.Add(3412, 12)
        subjects.Add(3413, 12)
        subjects.Add(3414, 12)
        subjects.Add(3415, 12)
        subjects.Add(3416, 12)
        subjects.Add(3417, 12)
        subjects.Add(3418, 12)

        subjects.Add(800, 9)
        subjects.Add(500, 9)
        subjects.Add(501, 9)
        subjects.Add(1705, 13)
        subjects.Add(1706, 13)
        subjects.Add(1707, 13)

    End Sub
    ''' <summary>
    ''' Basic-math tables, another Curriculum fallback. Subjects shared with pre-algebra sit under
    ''' different chapter numbers here, since each product's tables are separate.
    ''' </summary>
    Private Sub getBasicMathData()
        chapters.Add("Long Arithmetic", 1) 'chapter: 1
        chapters.Add("Rational Numbers", 2)  'chapter: 2
        chapters.Add("Operations with Fractions", 3)  'chapter: 3
        chapters.Add("Ratios, Proportions, and Percents", 4)  'chapter: 4
        chapters.Add("Measurement, Area, and Volume", 5)  'chapter: 5
        chapters.Add("Factors, Fractions, and Exponents", 6)  'chapter: 6
        chapters.Add("Unit Conversions", 7)   'chapter: 7
        chapters.Add("Data Measurement and Statistics", 8)  'chapter: 8
        chapters.Add("Variables, Expressions, and Integers", 9)  'chapter: 9
        chapters.Add("Points and Line Segments", 10)  'chapter: 10
        'LongArithSub
        'Subject #: 2 	null : longArith_arith ... subjId=3200 
        subjects.Add(3200, 1)

        'Subject #: 3 	null : longArith_add ... subjId=3201 
        subjects.Add(3201, 1)

        'Subject #: 4 	null : longArith_subtract ... subjId=3202 
        subjects.Add(3202, 1)

        'Subject #: 5 	null : longArith_multiplication ... subjId=3203 
        subjects.Add(3203, 1)

        '----------------- Variables, Expressions, and Integers  [chapter: 9 ]  ----------------------------- 
        'intDd 			- Dividing Integers within this chapter
        subjects.Add(903, 9)
        'intS - Subtracting Integers within this chapter
        subjects.Add(901, 9)
        'intA - Adding Integers within this chapter
        subjects.Add(900, 9)


        'pwrZDsub(progName) 			- Powers of Zero
        subjects.Add(902, 6)

        'pwrOP(progName) 			- Power of a Product
        subjects.Add(2402, 6)
        'pwrQP(progName) 			- Power of a Quotient
        subjects.Add(2405, 6)
        'XIDsub(progName) 			- Monomial divided by Monomial
        subjects.Add(2800, 3)
        'XIMsub(progName) 			- Monomial times Monomial
        subjects.Add(2801, 3)
        'XISsub(progName) 			- Monomial Subtraction
        subjects.Add(2802, 3)
        'XIAsub(progName) 			- Monomial Addition
        subjects.Add(2803, 3)

        'FDsub(progName) 			- Fraction Division
        subjects.Add(2400, 2)
        'FSsub(progName) 			- Fraction Subtraction
        subjects.Add(2401, 2)
        'FAsub(progName) 			- Fraction Addition
        subjects.Add(2403, 2)

        '----------------- Ratios, Proportions, and Percents  [chapter: 4 ]  ----------------------------- 
        'PromSSubject 			- Proportions
        subjects.Add(2600, 4)
        'FracToDecsub(progName) 			- Fractions to Decimals
        subjects.Add(2601, 4)
        'PercToDecsub(progName) 			- Percentages to Decimals
        subjects.Add(2406, 4)
        'PercToFracsub(progName) 			- Percentages to Fractions
        subjects.Add(2407, 4)

        '----------------- Unit Conversions  [chapter: 7 ]  ----------------------------- 
        'time_conv 			- Time Conversions (ex: 4 hr = 240min )
        subjects.Add(3500, 7)
        'newTon 			- Newtons 
        subjects.Add(3501, 7)
        'celsius_kelvin 			- Convert from Celsius to Kelvin
        subjects.Add(3502, 7)
        'kelvin_celsius 			- Convert from Kelvin to Celsius
        subjects.Add(3503, 7)
        'faren_cel 			- Convert from Farenheit to Celsius
        subjects.Add(3504, 7)
        'celsius_faren 			- Convert from Celsius to Farenheit
        subjects.Add(3505, 7)
        'mm_sub 			- Standard/Metric Conversions
        subjects.Add(3506, 7)
        'mm_cm 			- Convert from Millimeters to Centimeters
        subjects.Add(3507, 7)
        'mm_m 			- Convert from Millemeters to Meters
        subjects.Add(3508, 7)
        'mm_in 			- Convert from Millimeters to Inches
        subjects.Add(3509, 7)
        'mm_mi 			- Convert from Millimeters to Miles
        subjects.Add(3510, 7)
        'mm_km 			- Convert from Millimeters to Kilometers
        subjects.Add(3511, 7)
        'mm_ft 			- Convert from Millimeters to Foot
        subjects.Add(3512, 7)
        'mm_yd 			-  Convert from Millimeters to Yard
        subjects.Add(3513, 7)
        'cm_mm 			- Convert from Centimeters to Millimeters
        subjects.Add(3514, 7)
        'cm_m 			- Convert from Centimeters to Meters 
        subjects.Add(3515, 7)
        'cm_in 			- Convert from Centimeters to Inches
        subjects.Add(3516, 7)
        'cm_mi 			- Convert from Centimeters to Miles
        subjects.Add(3517, 7)
        'cm_km 			- Convert from Centimeters to Kilometers
        subjects.Add(3518, 7)
        'cm_ft 			- Convert from Centimeters to Foot
        subjects.Add(3519, 7)
        'cm_yd 			- Convert from Centimeters to Yard
        subjects.Add(3520, 7)
        'm_mm 			- Convert from Meters to Millimeters
        subjects.Add(3521, 7)
        'm_cm 			- Convert from Meters to Centimeters
        subjects.Add(3522, 7)
        'm_in 			- Convert from Meters to Inches
        subjects.Add(3523, 7)
        'm_mi 			- Convert from Meters to Miles
        subjects.Add(3524, 7)
        'm_km 			- Convert from Meters to Kilometers
        subjects.Add(3525, 7)
        'm_ft 			- Convert from Meters to Foot
        subjects.Add(3526, 7)
        'm_yd 			- Convert from Meters to Yards
        subjects.Add(3527, 7)
        'SM_Conv 			- Standard/Metric Conversions
        subjects.Add(3528, 7)
        'fOz_oz 			- Convert from Fluid Ounces to Ounces
        subjects.Add(3529, 7)

        '****** Measurement, Area, and Volume  [chapter: 5 ]  ****** 
        'rectangleAsub(progName) 			- Area of a Rectangle
        subjects.Add(3400, 5)
        'squareAsub(progName) 			- Area of a Square
        subjects.Add(3401, 5)
        'triangleAsub(progName) 			- Area of a Triangle
        subjects.Add(3402, 5)
        'trapAsub(progName) 			- Area of a Trapezoid
        subjects.Add(3403, 5)
        'circleACsub(progName) 			- Area and Circumference of a Circle
        subjects.Add(3404, 5)
        'parallelogramA 			- Area of a Parallelogram
        subjects.Add(3405, 5)
        'rectPrismVsub(progName) 			- Volume of a rectangular prism
        subjects.Add(3406, 5)
        'cubeVSub(progName) 			- Volume of a Cube
        subjects.Add(3407, 5)
        'pyramidVsub(progName) 			- Volume of a Pyramid
        subjects.Add(3408, 5)
        'sphereVSsub(progName) 			- Volume and Surface Area of a Sphere
        subjects.Add(3409, 5)
        'triPrAVsub(progName) 			- Area and Volume of a Triangular Prism
        subjects.Add(3410, 5)
        'cylinderAVsub(progName) 			- Area and Volume of a Cylinder
        subjects.Add(3411, 5)
        'coneAVsub(progName) 			- Area and Volume of a Cone
        subjects.Add(3412, 5)
        'cube_rect_surface_areasub(progName) 			- Surface Area of a Rectangular Prism
        subjects.Add(3413, 5)
        'square_pyramid_surface_areasub(progName) 			- Surface Area of a square pyramid
        subjects.Add(3414, 5)
        'cube_surface_areasub(progName) 			- Surface Area of a cube
        subjects.Add(3415, 5)
        'cylinder_surface_areasub(progName) 			- Surface Area of a Cylinder
        subjects.Add(3416, 5)
        'cone_surface_areasub(progName) 			- Surface Area of a Cone
        subjects.Add(3417, 5)
        'pyramid_surface_areasub(progName) 			- Surface Area of a Pyramid
        subjects.Add(3418, 5)

        '----------------- Points and Line Segments  [chapter: 10 ]  ----------------------------- 

        'ptsRR1_C(progName) 			- Rectangular, Cartesian problem
        subjects.Add(800, 10)

        'Slope:  Line Pregraph
        subjects.Add(500, 10)

        'slopeX1X2  
        subjects.Add(501, 10)

        '----------------- Data Measurement and Statistics  [chapter: 8 ]  ----------------------------- 
        'binomDist 			- Binomial Distributions
        subjects.Add(1705, 8)
        'binomDistA 			- Binomial Distributions and Applications
        subjects.Add(1706, 8)
        'binomDistVar 			- Binomial Distributions Verification
        subjects.Add(1707, 8)
    End Sub
    ''' <summary>
    ''' Algebra tables, the Curriculum fallback for this product. Chapters 18 to 22 are added after
    ''' chapter 17's subjects, each title followed by its subjects; getChapterList orders by number,
    ''' so where a title sits in this method does not matter.
    ''' </summary>
    Private Sub getAlgebraData()
        chapters.Add("Algebra Concepts and Expressions", 1)                         'chapter 1 - algebraConcepts
        chapters.Add("Points, Lines, and Line Segments", 2)                         'chapter 2 - points and lines
        chapters.Add("Simplifying Polynomials", 3)                                  'chapter 3 - simplyPoly
        chapters.Add("Factoring Polynomials", 4)                                    'chapter 4 - factorPoly
        chapters.Add("Linear Equations", 5)                                         'chapter 5 - linearEquation
        chapters.Add("Absolute Value Expressions and Equations", 6)                 'chapter 6 - Abs Equations
        chapters.Add("Radical Expressions and Equations", 7)                        'chapter 7 - Radicals
        chapters.Add("Rational Expressions and Equations", 8)                       'chapter 8 - Rationals
        chapters.Add("Systems of Equations", 9)                                     'chapter 9 - Systems
        chapters.Add("Quadratic Equations", 10)                                     'chapter 10 - Quadratic Equations
        chapters.Add("Inequalities", 11)                                            'chapter 11 - Inequalities
        chapters.Add("Functions", 12)                                               'chapter 12 - Functions
        chapters.Add("Complex Numbers and Vector Analysis", 13)                     'chapter 13 - Complex
        chapters.Add("Logarithmic Expressions and Equations", 14)                   'chapter 14 - Logarithmic Operations
        chapters.Add("Exponential Expressions and Equations", 15)                   'chapter 15 - Exponential operations
        chapters.Add("Matrix Operations", 16)                                       'chapter 16 - Matrices Operations
        chapters.Add("Conic Sections", 17) 
        'chapter 1 - algebraConcepts
        subjects.Add(903, 1) 'integer 
        subjects.Add(902, 1) 'powerOfZero 
        subjects.Add(901, 1) 
        subjects.Add(900, 1) 
        subjects.Add(2402, 1) 
        'chapter 2 - points and lines         
        subjects.Add(800, 2) 'points 
        subjects.Add(500, 2) 'intercept 
        subjects.Add(501, 2) 
        'chapter 3 - simplyPoly
        subjects.Add(202, 3) 
        subjects.Add(203, 3) 
        subjects.Add(209, 3) 
        subjects.Add(210, 3) 
        subjects.Add(211, 3) 
        subjects.Add(212, 3) 
        ' Subjects 24 and 23 join the simplifying chapter here, while several other products file
        ' them in a review chapter 1.
        subjects.Add(24, 3)
        subjects.Add(23, 3) 
        subjects.Add(240, 3) 
        subjects.Add(250,3)  
        subjects.Add(251,3)  
        'chapter 4 - factorPoly         
        subjects.Add(213, 4) 
        subjects.Add(214, 4) 
        subjects.Add(215, 4) 
        subjects.Add(216, 4) 
        subjects.Add(217, 4) 
        subjects.Add(218, 4) 
        subjects.Add(219, 4) 
        subjects.Add(220, 4) 
        'chapter 5 - linearEquation         
        subjects.Add(802, 5) 'positive slope 
        subjects.Add(801, 5) 'negative slope 
        subjects.Add(103, 5) 'point slope 
        subjects.Add(109, 5)
        subjects.Add(808, 5) 
        subjects.Add(809, 5) 
        'chapter 6 - abs value equation         
        subjects.Add(204, 6) 
        subjects.Add(107, 6) 
        'chapter 7 - radicals
        subjects.Add(205, 7) 'positive root 
        subjects.Add(206, 7) 'negative root 
        subjects.Add(110, 7)
        'chapter 8 - rationals         
        subjects.Add(207, 8) 
        subjects.Add(221, 8) 
        subjects.Add(111, 8)
        subjects.Add(201, 8)
        'chapter 9 - Systems         
        subjects.Add(700, 9) 'low group: substitution,elimination 
        subjects.Add(701, 9) 
        subjects.Add(702, 9) 
        subjects.Add(703, 9) 'above: matrix,cramers rule 
        subjects.Add(704, 9) 
        'chapter 10 - quad. equations
        subjects.Add(112, 10) 
        subjects.Add(102, 10) 
        subjects.Add(100, 10) 'quadratic formula 
        subjects.Add(252, 10)
        'chapter 11 - inequalities         
        subjects.Add(303, 11) 'linear - single or compound 
        subjects.Add(301, 11) 'quadratic 
        subjects.Add(302, 11) 'rational 
        subjects.Add(6, 11) 'combine inequality 
        'chapter 12 - functions         
        subjects.Add(405, 12) 'function atPoint
        subjects.Add(1201,12)
        subjects.Add(1202,12)
        subjects.Add(420,12) 'inverse of functions
        subjects.Add(450, 12)
        'chapter 13 - Complex numbers    
        subjects.Add(1500,13)   
        subjects.Add(1501,13)   
        subjects.Add(3000,13)   
        subjects.Add(3001,13)
        'chapter 14 - Logarithmic Operations         
        subjects.Add(1100, 14) 'log form exchange 
        subjects.Add(1101, 14) 
        subjects.Add(1102, 14) 'log equals evaluation 
        subjects.Add(1106, 14) 
        subjects.Add(1107, 14) 
        'chapter 15 - Exponential operations         
        subjects.Add(1103, 15) 
        subjects.Add(1104, 15) 'e^ solve and evaluation 
        'chapter 16 - Matrices Operations         
        subjects.Add(1301, 16) 
        subjects.Add(1302, 16) 
        subjects.Add(1303, 16) 
        subjects.Add(1304, 16) 
        'chapter 17 - Conic Sections        
        subjects.Add(1001, 17)
        subjects.Add(1002, 17)
        subjects.Add(1003, 17)
        subjects.Add(1004, 17)
        
        'chapter 18 - Vector spaces
        chapters.Add("Vectors", 18)
        subjects.Add(1250, 18)
        subjects.Add(1251, 18)
        subjects.Add(1252, 18)
        subjects.Add(1321, 18)
        subjects.Add(1322, 18)

        chapters.Add("Linear Independence and Combinations", 19)
        subjects.Add(1244, 19)
        subjects.Add(1241, 19)
        subjects.Add(1242, 19)

        chapters.Add("Vector Spaces", 20)
        subjects.Add(1240, 20)
        subjects.Add(1243, 20)
        subjects.Add(1245, 20)
        subjects.Add(1326, 20)
        subjects.Add(1327, 20)

        chapters.Add("Eigenvalues and Eigenvectors", 21)
        subjects.Add(1317, 21)
        subjects.Add(1318, 21)
        subjects.Add(1319, 21)

        chapters.Add("Linear Transformations", 22)
        subjects.Add(1340, 22)
        subjects.Add(1341, 22)
        subjects.Add(1342, 22)
        subjects.Add(1343, 22)
    End Sub
    ''' <summary>
    ''' Algebra 1 tables, a Curriculum fallback: the first eleven algebra chapter titles with the
    ''' same numbers and mostly the same subjects.
    ''' </summary>
    Private Sub getAlgebra1Data()
        chapters.Add("Algebra Concepts and Expressions", 1)                         'chapter 1 - algebraConcepts
        chapters.Add("Points, Lines, and Line Segments", 2)                         'chapter 2 - points and lines
        chapters.Add("Simplifying Polynomials", 3)                                  'chapter 3 - simplyPoly
        chapters.Add("Factoring Polynomials", 4)                                    'chapter 4 - factorPoly
        chapters.Add("Linear Equations", 5)                                         'chapter 5 - linearEquation
        chapters.Add("Absolute Value Expressions and Equations", 6)                 'chapter 6 - Abs Equations
        chapters.Add("Radical Expressions and Equations", 7)                        'chapter 7 - Radicals
        chapters.Add("Rational Expressions and Equations", 8)                       'chapter 8 - Rationals
        chapters.Add("Systems of Equations", 9)                                     'chapter 9 - Systems
        chapters.Add("Quadratic Equations", 10)                                     'chapter 10 - Quadratic Equations
        chapters.Add("Inequalities", 11)                                            'chapter 11 - Inequalities


        'chapter 1 - algebraConcepts
        subjects.Add(903, 1) 'integer 
        subjects.Add(902, 1) 'powerOfZero 
        subjects.Add(901, 1) 
        subjects.Add(900, 1) 
        'chapter 2 - points and lines         
        subjects.Add(800, 2) 'points 
        subjects.Add(500, 2) 'intercept 
        subjects.Add(501, 2) 
        'chapter 3 - simplyPoly
        subjects.Add(202, 3) 
        subjects.Add(203, 3) 
        subjects.Add(209, 3) 
        subjects.Add(210, 3) 
        subjects.Add(211, 3) 
        subjects.Add(212, 3) 
        subjects.Add(24, 3)
        subjects.Add(23, 3) 
        'chapter 4 - factorPoly         
        subjects.Add(213, 4) 
        subjects.Add(214, 4) 
        subjects.Add(215, 4) 
        subjects.Add(216, 4) 
        subjects.Add(217, 4) 
        subjects.Add(218, 4) 
        subjects.Add(219, 4) 
        subjects.Add(220, 4) 
        'chapter 5 - linearEquation         
        subjects.Add(802, 5) 'positive slope 
        subjects.Add(801, 5) 'negative slope 
        subjects.Add(103, 5) 'point slope 
        subjects.Add(109, 5)
        subjects.Add(808, 5) 
        subjects.Add(809, 5) 
        'chapter 6 - abs value equation         
        subjects.Add(204, 6) 
        subjects.Add(107, 6) 
        'chapter 7 - radicals
        subjects.Add(205, 7) 'positive root 
        subjects.Add(206, 7) 'negative root 
        subjects.Add(110, 7)
        'chapter 8 - rationals         
        subjects.Add(207, 8) 
        subjects.Add(221, 8) 
        subjects.Add(111, 8) 
        subjects.Add(201, 8)
        'chapter 9 - Systems         
        subjects.Add(700, 9) 'low group: substitution,elimination 
        subjects.Add(701, 9) 
        subjects.Add(702, 9) 
        subjects.Add(703, 9) 'above: matrix,cramers rule 
        subjects.Add(704, 9) 
        'chapter 10 - quad. equations
        subjects.Add(112, 10) 
        subjects.Add(102, 10) 
        subjects.Add(100, 10) 'quadratic formula 
        subjects.Add(252, 10)
        'chapter 11 - inequalities         
        subjects.Add(303, 11) 'linear - single or compound 
        subjects.Add(301, 11) 'quadratic 
        subjects.Add(302, 11) 'rational 
        subjects.Add(6, 11) 'combine inequality 
        'chapter 12 'functions 
        subjects.Add(405,12)
        subjects.Add(4,12)
        subjects.Add(400, 12)
        subjects.Add(402, 12)
        subjects.Add(1201,12)
        subjects.Add(1202,12)        
    End Sub
    ''' <summary>
    ''' Algebra 2 tables, numbered from 1. The trailing comments keep the chapter numbers of the
    ''' full algebra tables, so the lines marked 'chapter 8' fill this table's chapter 5.
    ''' </summary>
    Private Sub getAlgebra2Data()
        chapters.Add("Simplifying Polynomials", 1)                                  'chapter 1 - simplyPoly
        chapters.Add("Factoring Polynomials", 2)                                    'chapter 2 - factorPoly
        chapters.Add("Linear Equations", 3)                                         'chapter 3 - linearEquation
        chapters.Add("Absolute Value and Radical Expressions", 4)                   'chapter 4 - Abs Equations, Radicals
        chapters.Add("Rational Expressions and Equations", 5)                       'chapter 8 - Rationals
        chapters.Add("Systems of Equations", 6)                                     'chapter 9 - Systems
        chapters.Add("Quadratic Equations", 7)                                      'chapter 10 - Quadratic Equations
        chapters.Add("Inequalities", 8)                                             'chapter 11 - Inequalities
        chapters.Add("Functions", 9)                                                'chapter 12 - Functions
        chapters.Add("Complex Numbers", 10)                                         'chapter 13 - Complex
        chapters.Add("Logarithmic and Exponential Expressions", 11)                 'chapter 14, 15 - Logarithmic Operations and exponentials
        chapters.Add("Matrix Operations", 12)                                       'chapter 16 - Matrices Operations
        chapters.Add("Conic Sections", 13)                                          'chapter 17 - Conic Sections
        
        'chapter 3 - simplyPoly
        subjects.Add(202, 1) 
        subjects.Add(203, 1) 
        subjects.Add(209, 1) 
        subjects.Add(210, 1) 
        subjects.Add(211, 1) 
        subjects.Add(212, 1) 
        subjects.Add(24, 1) 
        subjects.Add(23, 1) 
        subjects.Add(240, 1)
        subjects.Add(250, 1)
        subjects.Add(251, 1)
        'chapter 4 - factorPoly         
        subjects.Add(213, 2) 
        subjects.Add(214, 2) 
        subjects.Add(215, 2) 
        subjects.Add(216, 2) 
        subjects.Add(217, 2) 
        subjects.Add(218, 2) 
        subjects.Add(219, 2) 
        subjects.Add(220, 2) 
        'chapter 5 - linearEquation         
        subjects.Add(802, 3) 'positive slope 
        subjects.Add(801, 3) 'negative slope 
        subjects.Add(103, 3) 'point slope 
        subjects.Add(109, 3) 
        subjects.Add(808, 3) 
        subjects.Add(809, 3) 
        'chapter 6 - abs value equation         
        subjects.Add(204, 4) 
        subjects.Add(107, 4) 
        'chapter 7 - radicals
        subjects.Add(205, 4) 'positive root 
        subjects.Add(206, 4) 'negative root 
        subjects.Add(110, 4)
        'chapter 8 - rationals         
        subjects.Add(207, 5) 
        subjects.Add(221, 5) 
        subjects.Add(111, 5) 
        subjects.Add(201, 5)
        'chapter 9 - Systems         
        subjects.Add(700, 6) 'low group: substitution,elimination 
        subjects.Add(701, 6) 
        subjects.Add(702, 6) 
        subjects.Add(703, 6) 'above: matrix,cramers rule 
        subjects.Add(704, 6) 
        'chapter 10 - quad. equations
        subjects.Add(112, 7) 
        subjects.Add(102, 7) 
        subjects.Add(100, 7) 'quadratic formula
        subjects.Add(252, 7)
        'chapter 11 - inequalities         
        subjects.Add(303, 8) 'linear - single or compound 
        subjects.Add(301, 8) 'quadratic 
        subjects.Add(302, 8) 'rational 
        subjects.Add(6, 8) 'combine inequality 
        'chapter 12 - functions
        subjects.Add(405,9) 'function atPoint
        subjects.Add(4,9) 'function atPoint
        subjects.Add(400, 9) 'function atPoint
        subjects.Add(402, 9) 
        subjects.Add(1201,9)
        subjects.Add(1202,9)
        subjects.Add(450, 9) 'func op
        subjects.Add(420, 9) 'inverse of functions
        subjects.Add(435, 9) 'com f og pt
        'chapter 13        
        subjects.Add(1500,10)   
        subjects.Add(1501,10)   
        'chapter 14, 15 Logarithmic and Exponential Operations         
        subjects.Add(1100, 11) 'log form exchange 
        subjects.Add(1101, 11) 
        subjects.Add(1102, 11)
        subjects.Add(1103, 11)
        subjects.Add(1104, 11)  'e^ solve and evaluation 
        subjects.Add(1106, 11)
        subjects.Add(1107,11)
        'chapter 16 - Matrices Operations         
        subjects.Add(1301, 12) 
        subjects.Add(1302, 12) 
        subjects.Add(1303, 12) 
        subjects.Add(1304, 12) 
        'Added to specifically call row echelon for algebra 2 users (if they get it confused with inequality)
        subjects.Add(1308, 12) 
        subjects.Add(1309, 12) 
        subjects.Add(1310, 12) 
        subjects.Add(1311, 12) 
        subjects.Add(1312, 12) 

        'chapter 17 - Conic Sections        
        subjects.Add(1001, 13)
        subjects.Add(1002, 13)
        subjects.Add(1003, 13)
        subjects.Add(1004, 13)
        
    End Sub
    ''' <summary>
    ''' Tables for the graphing variant, loaded instead of any product's tables when the constructor
    ''' gets isGraph; there are four chapters.
    ''' </summary>
    Private Sub getGraphData()
        chapters.Add("Points, Lines, and Line Segments", 1)
        chapters.Add("Functions", 2)
        chapters.Add("Conic Sections", 3)
        chapters.Add("Polar Equations", 4)

        subjects.Add(800, 1) 'rectangular graph points
        subjects.Add(5, 1) 'slope
        subjects.Add(109, 1) 'intercept
        subjects.Add(303, 1) 'line segments

        subjects.Add(405, 2) 'Fx and F^-1 x
        subjects.Add(1804, 2) 'around the y-error function
        subjects.Add(1100, 2) 'logarithmic functions

        subjects.Add(1001, 3) 'conic sections
        subjects.Add(1002, 3) 'conic sections
        subjects.Add(1003, 3) 'conic sections
        subjects.Add(1004, 3) 'conic sections

        subjects.Add(2100, 4) 'Polar
        subjects.Add(2101, 4) 'Polar
        subjects.Add(2102, 4) 'Polar
        subjects.Add(2103, 4) 'Polar

    End Sub
    ''' <summary>
    ''' Chemistry tables, ten chapters. Chemistry is not one of the flags getChapterList hands to
    ''' Curriculum, so its chapter list comes from this table.
    ''' </summary>
    Private Sub getChemistryData()
        chapters.Add("Basic Algebra Review", 1)
        chapters.Add("Unit Conversion", 2)
        chapters.Add("Atomic Structure", 3)
        chapters.Add("Molecules and Compounds", 4)
        chapters.Add("Chemical Equations and Reactions", 5)
        chapters.Add("Stoichiometry", 6)
        chapters.Add("Behavior of Gases", 7)
        chapters.Add("Thermochemistry", 8)
        chapters.Add("Solutions and Concentrations", 9)
        chapters.Add("Acids and Bases", 10)

        'chapter 1 - alg review
        subjects.Add(24, 1)
        subjects.Add(23, 1)
        subjects.Add(213, 1)
        subjects.Add(214, 1)
        subjects.Add(215, 1) 'has x
        subjects.Add(216, 1) 'has x=
        subjects.Add(218, 1) 'a-x=
        subjects.Add(220, 1)
        subjects.Add(27, 1) 'scientific notation
        subjects.Add(252, 1) 'distributive property

        'chapter 2 - unit conv
        subjects.Add(3500, 2)     'time_conv 			'Time Conversions (ex: 4 hr = 240min )
        subjects.Add(3501, 2)
        subjects.Add(3502, 2)
        subjects.Add(3503, 2)
        subjects.Add(3518, 2)
        subjects.Add(3519, 2)
        subjects.Add(3520, 2)
        subjects.Add(3521, 2)
        subjects.Add(3522, 2)
        subjects.Add(3523, 2)
        subjects.Add(3528, 2)
        subjects.Add(3529, 2)

        'chapter 3 - atoms
        subjects.Add(7000, 3)
        subjects.Add(7001, 3)
        subjects.Add(7002, 3)
        subjects.Add(7003, 3)
        subjects.Add(7005, 3)
        subjects.Add(8040, 3)
        subjects.Add(8041, 3)

        'chapter 4 - mole cons
        subjects.Add(7006, 4)
        subjects.Add(7060, 4)
        subjects.Add(7075, 4)
        subjects.Add(7076, 4)
        subjects.Add(7071, 4)

        'chapter 5 - chem reaction
        subjects.Add(7020, 5)
        subjects.Add(7021, 5)
        subjects.Add(7022, 5)

        'chapter 6 - stoics
        subjects.Add(7078, 6)
        subjects.Add(7079, 6)
        subjects.Add(7080, 6)
        subjects.Add(7081, 6)
        'chapter 7 - gases
        subjects.Add(7077, 7)
        subjects.Add(7040, 7) 'partial press
        subjects.Add(7085, 7) 'density of gas

        'chapter 8 - thermochem
        subjects.Add(7090, 8)
        subjects.Add(7091, 8)
        subjects.Add(7092, 8)

        'chapter 9 - solutions
        subjects.Add(8020, 9)
        subjects.Add(8021, 9)
        subjects.Add(8022, 9)

        'chapter 10 - acids, bases
        subjects.Add(8010, 10)
        subjects.Add(8011, 10)
        subjects.Add(8012, 10)
        subjects.Add(8013, 10)
    End Sub
    ''' <summary>
    ''' College algebra tables, the Curriculum fallback for this product. They follow the algebra
    ''' layout, with extra factoring, radical, rational, quadratic and function subjects and an 18th
    ''' chapter on sequences.
    ''' </summary>
    Private Sub getCollegeAlgebraData()
        chapters.Add("Algebra Concepts and Expressions", 1)                         'chapter 1
        chapters.Add("Points, Lines, and Line Segments", 2)                         'chapter 2
        chapters.Add("Simplifying Polynomials", 3)                                  'chapter 3
        chapters.Add("Factoring Polynomials", 4)                                    'chapter 4
        chapters.Add("Linear Equations", 5)                                         'chapter 5
        chapters.Add("Absolute Value Expressions and Equations", 6)                 'chapter 6
        chapters.Add("Radical Expressions and Equations", 7)                        'chapter 7
        chapters.Add("Rational Expressions and Equations", 8)                       'chapter 8
        chapters.Add("Systems of Equations", 9)                                     'chapter 9
        chapters.Add("Quadratic Equations", 10)                                     'chapter 10
        chapters.Add("Inequalities", 11)                                            'chapter 11
        chapters.Add("Functions", 12)                                               'chapter 12
        chapters.Add("Complex Numbers", 13)                                         'chapter 13
        chapters.Add("Logarithmic Expressions and Equations", 14)                   'chapter 14
        chapters.Add("Exponential Expressions and Equations", 15)                   'chapter 15
        chapters.Add("Matrix Operations", 16)                                       'chapter 16
        chapters.Add("Conic Sections", 17)
        chapters.Add("Sequences and Series", 18) 'chapter 1 - algebraConcepts
        subjects.Add(903, 1) 'integer 
        subjects.Add(902, 1) 'powerOfZero 
        subjects.Add(901, 1) 
        subjects.Add(900, 1) 
        'chapter 2 - points and lines         
        subjects.Add(800, 2) 'points 
        subjects.Add(500, 2) 'intercept 
        subjects.Add(501, 2) 
        'chapter 3 - simplyPoly
        subjects.Add(202, 3) 
        subjects.Add(203, 3) 
        subjects.Add(209, 3) 
        subjects.Add(210, 3) 
        subjects.Add(211, 3) 
        subjects.Add(212, 3) 
        subjects.Add(24, 3)
        subjects.Add(23, 3) 
        subjects.Add(240, 3) 
        subjects.Add(250,3)  
        subjects.Add(251,3)  
        'chapter 4 - factorPoly         
        subjects.Add(213, 4) 
        subjects.Add(214, 4) 
        subjects.Add(215, 4) 
        subjects.Add(216, 4) 
        subjects.Add(217, 4) 
        subjects.Add(218, 4) 
        subjects.Add(219, 4) 
        subjects.Add(220, 4) 
        subjects.Add(231, 4)
        'chapter 5 - linearEquation         
        subjects.Add(802, 5) 'positive slope 
        subjects.Add(801, 5) 'negative slope 
        subjects.Add(103, 5) 'point slope 
        subjects.Add(109, 5)
        subjects.Add(808, 5) 
        subjects.Add(809, 5) 
        'chapter 6 - abs value equation         
        subjects.Add(204, 6) 
        subjects.Add(107, 6) 
        'chapter 7 - radicals
        subjects.Add(205, 7) 'positive root 
        subjects.Add(206, 7) 'negative root
        subjects.Add(110, 7)
        subjects.Add(291, 7)
        subjects.Add(292, 7)
        subjects.Add(293, 7)
        'chapter 8 - rationals         
        subjects.Add(207, 8) 
        subjects.Add(221, 8) 
        subjects.Add(111, 8) 
        subjects.Add(201, 8)
        subjects.Add(232, 8)
        subjects.Add(233, 8)
        subjects.Add(294, 8)
        subjects.Add(295, 8)
        subjects.Add(296, 8)        
        'chapter 9 - Systems         
        subjects.Add(700, 9) 'low group: substitution,elimination 
        subjects.Add(701, 9) 
        subjects.Add(702, 9) 
        subjects.Add(703, 9) 'above: matrix,cramers rule 
        subjects.Add(704, 9) 
        'chapter 10 - quad. equations
        subjects.Add(112, 10) 
        subjects.Add(102, 10) 
        subjects.Add(100, 10) 'quadratic formula 
        subjects.Add(129, 10)
        subjects.Add(128, 10)
        subjects.Add(252, 10)
        'chapter 11 - inequalities         
        subjects.Add(303, 11) 'linear - single or compound 
        subjects.Add(301, 11) 'quadratic 
        subjects.Add(302, 11) 'rational 
        subjects.Add(6, 11) 'combine inequality 
        'chapter 12 - functions         
        subjects.Add(405, 12) 'function atPoint
        subjects.Add(4, 12) 'function atPoint 
        subjects.Add(400, 12) 'function atPoint
        subjects.Add(402, 12)
        subjects.Add(1201,12)
        subjects.Add(1202,12)
        subjects.Add(450, 12)
        subjects.Add(403, 12)
        subjects.Add(130, 12)
        subjects.Add(420, 12) 'inverse of functions
        subjects.Add(435, 12) 'comp of function at point
        'chapter 13 - Complex numbers    
        subjects.Add(1500,13)   
        subjects.Add(1501,13)   
        'chapter 14 - Logarithmic Operations         
        subjects.Add(1100, 14) 'log form exchange 
        subjects.Add(1101, 14) 
        subjects.Add(1102, 14) 'log equals evaluation 
        subjects.Add(1106, 14) 
        'chapter 15 - Exponential operations         
        subjects.Add(1103, 15) 
        subjects.Add(1104, 15) 'e^ solve and evaluation
        subjects.Add(1107, 15) 
        'chapter 16 - Matrices Operations         
        subjects.Add(1301, 16) 
        subjects.Add(1302, 16) 
        subjects.Add(1303, 16) 
        subjects.Add(1304, 16) 
        'Added to specifically call row echelon for college algebra students (if they get it confused with inequality)
        subjects.Add(1308, 16) 
        subjects.Add(1309, 16) 
        subjects.Add(1310, 16) 
        subjects.Add(1311, 16) 
        subjects.Add(1312, 16)

        'chapter 17 - Conic Sections        
        subjects.Add(1001, 17)
        subjects.Add(1002, 17)
        subjects.Add(1003, 17)
        subjects.Add(1004, 17)

        'chapter 18 - Sequences and series        
        subjects.Add(1700, 18)
        subjects.Add(1701, 18)
        subjects.Add(1702, 18)
        subjects.Add(1703, 18)
        subjects.Add(1704, 18)

    End Sub
    ''' <summary>
    ''' Pre-calculus tables, a Curriculum fallback. Chapter 3 holds only the two subjects directly
    ''' below its comment; the abs-value through inequality subjects after them are filed in chapter
    ''' 4.
    ''' </summary>
    Private Sub getPreCalculusData()
        chapters.Add("Algebra Concepts and Expressions", 1)
        chapters.Add("Functions and Their Graphs", 2)
        chapters.Add("Operations on Functions", 3)
        chapters.Add("Polynomial and Rational Functions", 4)
        chapters.Add("Exponential and Logarithmic Functions", 5)
        chapters.Add("Trigonometry", 6)
        chapters.Add("Analytic Trigonometry", 7)
        chapters.Add("Systems of Equations", 8)
        chapters.Add("Matrices and Determinants", 9)
        chapters.Add("Sequences and Series", 10)
        chapters.Add("Analytic Geometry in Rectangular Coordinates", 11)
        chapters.Add("Analytic Geometry in Polar Coordinates", 12)
        chapters.Add("Limits and an Introduction to Calculus", 13)

        'chapter 1
        subjects.Add(24, 1)
        subjects.Add(23, 1)
        subjects.Add(213, 1)
        subjects.Add(214, 1)
        subjects.Add(215, 1) 'has x
        subjects.Add(216, 1) 'has x=
        subjects.Add(218, 1) 'a-x=
        subjects.Add(220, 1)
        subjects.Add(27, 1) 'scientific notation
        subjects.Add(252, 1) 'distributive property
        subjects.Add(808, 1)
        subjects.Add(809, 1)

        'chapter 2
        subjects.Add(405, 2)
        subjects.Add(400, 2)
        subjects.Add(402, 2)
        subjects.Add(408, 2)
        subjects.Add(450, 2)
        subjects.Add(439, 2)
        subjects.Add(420, 2)
        subjects.Add(435, 2)

        'chapter 3
        subjects.Add(1201, 3) 'comp of function at point
        subjects.Add(1202, 3) 'comp of functions
        subjects.Add(204, 4)        'abs value equations ...
        subjects.Add(107, 4)
        subjects.Add(205, 4)
        subjects.Add(206, 4)
        subjects.Add(110, 4)
        subjects.Add(207, 4)
        subjects.Add(221, 4)
        subjects.Add(111, 4)
        subjects.Add(301, 4)        'quadratic inequalities
        subjects.Add(302, 4)        'rational inequlities
        'chapter 5 (exponentials)
        subjects.Add(1100, 5) 'log to exponential form
        subjects.Add(1101, 5)
        subjects.Add(1102, 5) 'e^3x = 5 find x
        subjects.Add(1103, 5)
        subjects.Add(1104, 5)
        subjects.Add(1106, 5)
        subjects.Add(1107, 5)

        'chapter 6 (comprehensive)

        subjects.Add(1800, 6)        'corrrect syntax: 1802
        subjects.Add(1801, 6)
        subjects.Add(1802, 6)
        subjects.Add(1804, 6)
        subjects.Add(1805, 6)
        subjects.Add(1806, 6)
        subjects.Add(1932, 6)        'point and equation in Quadrant 3
        subjects.Add(3530, 6)
        subjects.Add(1811, 6)        'graph sin cycles
        subjects.Add(1812, 6)        'graph cos
        subjects.Add(1813, 6)        'graph tan
        'chapter 7
        subjects.Add(1902, 7)        '2x = cos^2(x)-sin^4(x)
        subjects.Add(1903, 7)
        subjects.Add(1905, 7)        'Prove cos^2(x)+ sin(x) + 1 = sin^2(x) + 1
        subjects.Add(1906, 7)        '(cos(x)+1)/sin(x) = sin(x)/cos(x)-1
        'chapter 8
        subjects.Add(700, 8) 'low group: substitution,elimination
        subjects.Add(701, 8)
        subjects.Add(702, 8)
        subjects.Add(703, 8) 'above: matrix,cramers rule
        subjects.Add(704, 8) 'complete solution set
        'chapter 9 matrix
        subjects.Add(1301, 9)
        subjects.Add(1302, 9)
        subjects.Add(1303, 9)
        subjects.Add(1304, 9)
        subjects.Add(1308, 9)
        subjects.Add(1309, 9)
        subjects.Add(1310, 9)
        subjects.Add(1311, 9)
        subjects.Add(1312, 9)

        'chapter 10 Sequence and series
        subjects.Add(1700, 10)		'11->1700
        subjects.Add(1701, 10)		'nth term given
        subjects.Add(1702, 10)		'find the 10th term
        subjects.Add(1703, 10)
        subjects.Add(1704, 10)
        'chapter 11 - point and line
        subjects.Add(500, 11) 'fg 18 653
        subjects.Add(501, 11) 'fg 18 650
        subjects.Add(103, 11) 'fg 18 660
        subjects.Add(1001, 11) 'conic sections
        subjects.Add(1002, 11) 'conic sections
        subjects.Add(1003, 11) 'conic sections
        subjects.Add(1004, 11) 'conic sections
        'chapter 12 -- polar
        subjects.Add(804, 12)
        subjects.Add(2100, 12)
        subjects.Add(2101, 12)
        subjects.Add(2102, 12)
        subjects.Add(2103, 12)
        'chapter 13 -- calculus
        subjects.Add(2000, 13)      'limits
        subjects.Add(2001, 13)      'secant & tangent
        subjects.Add(1600, 13)      'average rates of change
        subjects.Add(1601, 13)
    End Sub
    ''' <summary>
    ''' Geometry tables. Subjects for chapters 4 to 7 are added before those titles, which works
    ''' because the two tables are joined only by chapter number when read. Geometry is not
    ''' Curriculum-backed, so these tables supply its chapter list.
    ''' </summary>
    Private Sub getGeometryData()
        chapters.Add("Basics of Geometry", 1)

        subjects.Add(500, 1)
        subjects.Add(501, 1)
        subjects.Add(800, 1)
        subjects.Add(801, 1)
        subjects.Add(802, 1)
        subjects.Add(805, 1)
        subjects.Add(4016, 1)
        chapters.Add("Angles", 2)
        subjects.Add(4004, 2)
        subjects.Add(4005, 2)
        subjects.Add(4006, 2)
        subjects.Add(4007, 2)
        chapters.Add("Perpendicular/Parallel Lines", 3)
        subjects.Add(4010, 3)
        subjects.Add(4011, 3)
        subjects.Add(4012, 3)
        subjects.Add(4013, 3)
        subjects.Add(4014, 3)
        subjects.Add(4015, 3)
        subjects.Add(4021, 4)
        subjects.Add(4022, 4)
        subjects.Add(4023, 4)
        subjects.Add(4024, 4)
        subjects.Add(4030, 5)
        subjects.Add(4031, 5)
        subjects.Add(4032, 5)
        subjects.Add(4033, 5)
        subjects.Add(4034, 5)
        subjects.Add(4040, 6)
        subjects.Add(4041, 6)
        subjects.Add(4042, 6)
        subjects.Add(4043, 6)
        subjects.Add(4044, 6)
        subjects.Add(4045, 6)
        subjects.Add(4047, 6)
        subjects.Add(4048, 6)
        subjects.Add(4049, 6)
        subjects.Add(4050, 7)
        subjects.Add(4051, 7)
        subjects.Add(4052, 7)
        subjects.Add(4053, 7)
        chapters.Add("Triangles", 4)
        chapters.Add("Similar and Congruent Triangles", 5)
        chapters.Add("Quadrilaterals", 6)
        chapters.Add("Circles", 7)
        chapters.Add("Right Triangles and Trigonometry", 8)
        chapters.Add("Area of Polygons and Circles", 9)
        chapters.Add("Surface Area and Volume", 10)
        subjects.Add(2206, 8)
        subjects.Add(2207, 8)
        'Area
        subjects.Add(3400, 9)
        subjects.Add(3401, 9)
        subjects.Add(3402, 9)
        subjects.Add(3403, 9)
        subjects.Add(3404, 9)
        subjects.Add(3405, 9)
        subjects.Add(3406, 9)
        subjects.Add(3407, 9)
        subjects.Add(3408, 9)
        subjects.Add(3409, 10)
        subjects.Add(3410, 10)
        subjects.Add(3411, 10)
        subjects.Add(3412, 10)
        subjects.Add(3413, 10)

    End Sub
    ''' <summary>
    ''' Linear algebra tables, nine chapters, each title followed by its subjects; this product is
    ''' not Curriculum-backed.
    ''' </summary>
    Private Sub getLinearData()
        chapters.Add("Introduction to Matrices", 1)
        subjects.Add(1304, 1)
        subjects.Add(1303, 1)
        subjects.Add(1302, 1)
        subjects.Add(1301, 1)

        chapters.Add("Complex Numbers", 2)
        subjects.Add(1500, 2)
        subjects.Add(1501, 2)
        subjects.Add(2901, 2)

        chapters.Add("Matrix Applications", 3)
        subjects.Add(1314, 3)
        subjects.Add(1316, 3)
        subjects.Add(1308, 3)
        subjects.Add(1309, 3)
        subjects.Add(1310, 3)
        subjects.Add(1311, 3)
        subjects.Add(1312, 3)

        chapters.Add("Systems of Linear Equations", 4)
        subjects.Add(700, 4)
        subjects.Add(708, 4)
        subjects.Add(1212, 4)

        chapters.Add("Vectors", 5)
        subjects.Add(1250, 5)
        subjects.Add(1251, 5)
        subjects.Add(1252, 5)
        subjects.Add(1321, 5)
        subjects.Add(1322, 5)

        chapters.Add("Linear Independence and Combinations", 6)
        subjects.Add(1244, 6)
        subjects.Add(1241, 6)
        subjects.Add(1242, 6)

        chapters.Add("Vector Spaces", 7)
        subjects.Add(1240, 7)
        subjects.Add(1243, 7)
        subjects.Add(1245, 7)
        subjects.Add(1326, 7)
        subjects.Add(1327, 7)

        chapters.Add("Eigenvalues and Eigenvectors", 8)
        subjects.Add(1317, 8)
        subjects.Add(1318, 8)
        subjects.Add(1319, 8)

        chapters.Add("Linear Transformations", 9)
        subjects.Add(1340, 9)
        subjects.Add(1341, 9)
        subjects.Add(1342, 9)
        subjects.Add(1343, 9)

    End Sub
    ''' <summary>
    ''' Trigonometry tables, eleven chapters; this product is not Curriculum-backed, so
    ''' getChapterList reads them directly.
    ''' </summary>
    Private Sub getTrigData()
        chapters.Add("Algebra Concepts and Expressions Review", 1)
        chapters.Add("Right Triangle Trigonometry", 2)
        chapters.Add("Radian Measure and Circular Functions", 3)
        chapters.Add("Graphing Trigonometric Functions", 4)
        chapters.Add("Simplifying Trigonometric Expressions", 5)
        chapters.Add("Verifying Trigonometric Identities", 6)
        chapters.Add("Solving Trigonometric Equations", 7)
        chapters.Add("Complex Numbers", 8)
        chapters.Add("Analytic Geometry in Polar Coordinates", 9)
        chapters.Add("Exponential and Logarithmic Functions", 10)
        chapters.Add("Vector Arithmetic", 11)

        'chapter 1
        subjects.Add(24, 1)
        subjects.Add(23, 1)
        subjects.Add(213, 1)
        subjects.Add(214, 1)
        subjects.Add(215, 1) 'has x
        subjects.Add(216, 1) 'has x=
        subjects.Add(218, 1) 'a-x=
        subjects.Add(220, 1)
        subjects.Add(27, 1) 'scientific notation
        'chapter 2 -- Right Triangle Trigonometry
        subjects.Add(2206, 2)
        subjects.Add(2207, 2)
        'chapter 3 - Radian Measure and Functions
        subjects.Add(1800, 3)
        subjects.Add(1801, 3)
        subjects.Add(1207, 3)
        subjects.Add(1208, 3)
        subjects.Add(3530, 3) '1802
        subjects.Add(1811, 3)
        subjects.Add(1812, 3)
        subjects.Add(1813, 3)
        'ch 4 - Graphing Trig
        subjects.Add(1804, 4)
        subjects.Add(1805, 4)
        subjects.Add(1806, 4)
        'ch 5 - Simplifying Trig Functions
        subjects.Add(1910, 5)
        subjects.Add(1911, 5)
        subjects.Add(1912, 5)
        subjects.Add(1905, 5)
        subjects.Add(1906, 5)
        'ch 6 - verify trig
        subjects.Add(1902, 6)
        subjects.Add(1901, 6)
        'ch 7 - solve trig equ
        subjects.Add(1903, 7)
        subjects.Add(1915, 7)
        subjects.Add(1932, 7) 'comp trig
        'ch 8 - complex numbers
        subjects.Add(1500, 8)
        subjects.Add(1501, 8)
        subjects.Add(2901, 8)
        'ch9 - Analytic Geometry in Polar Coordinates (2100-2103)
        subjects.Add(804, 9)
        subjects.Add(2100, 9)
        subjects.Add(2101, 9)
        subjects.Add(2102, 9)
        subjects.Add(2103, 9)
        'ch10 -  Exponential and Logarithmic Functions  1100-1104
        subjects.Add(1100, 10)
        subjects.Add(1101, 10)
        subjects.Add(1102, 10)
        subjects.Add(1103, 10)
        subjects.Add(1104, 10)
        'ch11 - Vector Arithmetic  3000-3001
        subjects.Add(3000, 11)
        subjects.Add(3001, 11)
    End Sub
    ''' <summary>
    ''' Calculus tables, a Curriculum fallback. Subjects are listed in chapter order without section
    ''' comments, and the second number in each Add is the chapter.
    ''' </summary>
    Private Sub getCalculusData()
        chapters.Add("Functions and Their Graphs", 1)
        chapters.Add("Operations on Functions", 2)
        chapters.Add("Polynomial and Rational Functions", 3)
        chapters.Add("Exponential and Logarithmic Functions", 4)
        chapters.Add("Sequences and Series", 5)
        chapters.Add("Evaluating Limits", 6)
        chapters.Add("Derivatives", 7)
        chapters.Add("Applications of Differentiation", 8)
        chapters.Add("Integrals", 9)
        chapters.Add("Applications of Integration", 10)
        chapters.Add("Techniques of Integration", 11)
        chapters.Add("Parametric Equations and Polar Coordinates", 12)
        
        subjects.Add(405, 1) 'Fx and F^-1 x
        subjects.Add(400, 1)        'functions
        subjects.Add(402, 1)
        subjects.Add(408, 1)
        subjects.Add(439, 1)
        subjects.Add(1201, 2)
        subjects.Add(1202, 2)
        subjects.Add(204,3)  
        subjects.Add(107,3)  
        subjects.Add(205,3)         'radical equations
        subjects.Add(206,3)         'radical equations
        subjects.Add(110,3)         'radical equations
        subjects.Add(207,3)         'rational equations & inequalities
        subjects.Add(221,3)         'rational and polynomial inequalities
        subjects.Add(111,3)         'rational 
        subjects.Add(301,3)         'quadratic inequalities & equations
        subjects.Add(302,3)         'rational inequalities & equations
        subjects.Add(1100,4)
        subjects.Add(1101,4)
        subjects.Add(1102,4)
        subjects.Add(1103,4)
        subjects.Add(1104,4)
        subjects.Add(1700, 5)       'Sequence and Series
        subjects.Add(1701, 5)       'Determining convergence or divergence,
        subjects.Add(1702, 5)
        subjects.Add(1703, 5)
        subjects.Add(1704, 5)
        subjects.Add(1600, 6)       'average rates of change
        subjects.Add(1601, 6)
        subjects.Add(2000, 7)
        subjects.Add(2007, 7)       'local maxima and minima
        subjects.Add(2008, 7)       'rates of change
        subjects.Add(2009, 7)       'tangent segments
        subjects.Add(2010, 7)       'tangent lines and normal lines
        subjects.Add(2011, 7)       'equations of tangent
        subjects.Add(2012, 7)       'Find slope of tangent 
        subjects.Add(2013, 7)       'differentiability, continuity
        subjects.Add(1602, 8)       'Lme rule
        subjects.Add(410, 8)        'linear approximation
        subjects.Add(2015, 9)       'antiderivatives
        subjects.Add(2016, 9)       'Riemann sums
        subjects.Add(2017, 9)       'Definite integrals
        subjects.Add(1205, 10)       'area a region 
        subjects.Add(411, 10)       'integration methods
        subjects.Add(260, 11)
        subjects.Add(261, 11)
        subjects.Add(262, 11)
        subjects.Add(263, 11)
        subjects.Add(709, 12)       'Use parametric equation
        subjects.Add(804, 12)       'Polar Equations
        subjects.Add(2100, 12)
        subjects.Add(2101, 12)
        subjects.Add(2102, 12)
        subjects.Add(2103, 12)
        

    End Sub
    ''' <summary>
    ''' College calculus tables: the twelve calculus chapters with the same subjects, plus an
    ''' infinite-series chapter and a linear-algebra chapter. This product is not Curriculum-backed.
    ''' </summary>
    Private Sub getCollegeCalculusData()
        chapters.Add("Functions and Their Graphs", 1)
        chapters.Add("Operations on Functions", 2)
        chapters.Add("Polynomial and Rational Functions", 3)
        chapters.Add("Exponential and Logarithmic Functions", 4)
        chapters.Add("Sequences and Series", 5)
        chapters.Add("Evaluating Limits", 6)
        chapters.Add("Derivatives", 7)
        chapters.Add("Applications of Differentiation", 8)
        chapters.Add("Integrals", 9)
        chapters.Add("Applications of Integration", 10)
        chapters.Add("Techniques of Integration", 11)
        chapters.Add("Parametric Equations and Polar Coordinates", 12)
        chapters.Add("Infinite Sequences and Series", 13)
        chapters.Add("Linear Algebra", 14)
        subjects.Add(405, 1) 'Fx and F^-1 x
        subjects.Add(400, 1)        'functions
        subjects.Add(402, 1)
        subjects.Add(408, 1)
        subjects.Add(439, 1)
        subjects.Add(1201, 2)
        subjects.Add(1202, 2)
        subjects.Add(204,3)  
        subjects.Add(107,3)  
        subjects.Add(205,3)         'radical equations
        subjects.Add(206,3)         'radical equations
        subjects.Add(110,3)         'radical equations
        subjects.Add(207,3)         'rational equations & inequalities
        subjects.Add(221,3)         'rational and polynomial inequalities
        subjects.Add(111,3)         'rational
        subjects.Add(301,3)         'quadratic inequalities & equations
        subjects.Add(302,3)         'rational inequalities & equations
        subjects.Add(1100,4)
        subjects.Add(1101,4)
        subjects.Add(1102,4)
        subjects.Add(1103,4)
        subjects.Add(1104,4)
        subjects.Add(1700, 5)       'Sequence and Series
        subjects.Add(1701, 5)       'Determining convergence or divergence,
        subjects.Add(1702, 5)
        subjects.Add(1703, 5)
        subjects.Add(1704, 5)
        subjects.Add(1600, 6)       'average rates of change
        subjects.Add(1601, 6)
        subjects.Add(2000, 7)
        subjects.Add(2007, 7)       'local maxima and minima
        subjects.Add(2008, 7)       'rates of change
        subjects.Add(2009, 7)       'tangent segments
        subjects.Add(2010, 7)       'tangent lines and normal lines
        subjects.Add(2011, 7)       'equations of tangent
        subjects.Add(2012, 7)       'Find slope of tangent
        subjects.Add(2013, 7)       'differentiability, continuity
        subjects.Add(1602, 8)       'Lme rule
        subjects.Add(410, 8)        'linear approximation
        subjects.Add(2015, 9)       'antiderivatives
        subjects.Add(2016, 9)       'Riemann sums
        subjects.Add(2017, 9)       'Definite integrals
        subjects.Add(1205, 10)       'area a region
        subjects.Add(411, 10)       'integration methods
        subjects.Add(260, 11)
        subjects.Add(261, 11)
        subjects.Add(262, 11)
        subjects.Add(263, 11)
        subjects.Add(709, 12)       'Use parametric equation
        subjects.Add(804, 12)       'Polar Equations
        subjects.Add(2100, 12)
        subjects.Add(2101, 12)
        subjects.Add(2102, 12)
        subjects.Add(2103, 12)
        subjects.Add(268, 13)
        subjects.Add(269, 13)
        subjects.Add(271, 13)
        subjects.Add(272, 13)
        subjects.Add(273, 13)
        subjects.Add(274, 13)
        subjects.Add(703, 14)
        subjects.Add(1311, 14)
        subjects.Add(1212, 14)
        subjects.Add(1240, 14)
        subjects.Add(1308, 14)
    End Sub
    ''' <summary>
    ''' Statistics tables, ten chapters; this product is not Curriculum-backed.
    ''' </summary>
    Private Sub getStatisticsData()
        chapters.Add("Algebra Review", 1)
        chapters.Add("Average Descriptive Statistics", 2)
        chapters.Add("Dispersion Statistics", 3)
        chapters.Add("Probability", 4)
        chapters.Add("Probability Distributions", 5)
        chapters.Add("Normal Distributions", 6)
        chapters.Add("t-Distributions", 7)
        chapters.Add("Hypothesis Testing", 8)
        chapters.Add("Estimation and Sample Size", 9)
        chapters.Add("Correlation and Regression", 10)

        'basic algebra sub 1 - 5
        subjects.Add(213, 1)
        subjects.Add(214, 1)
        subjects.Add(215, 1) 'has x
        subjects.Add(216, 1) 'has x=
        subjects.Add(218, 1) 'a-x=
        subjects.Add(220, 1)
        subjects.Add(252, 1) 'distributive property
        subjects.Add(808, 1)
        subjects.Add(809, 1)

        subjects.Add(1705, 2) 'average 
        subjects.Add(1713, 2) 'max and min 
        subjects.Add(1714, 2) 'measure of variability
        subjects.Add(1706, 2) 'average and distrib 
        subjects.Add(1707, 2) 'average

        subjects.Add(1711, 3) 'stdev 
        subjects.Add(1715, 3) 'two sample t-test 
        subjects.Add(1716, 3) 'critical t 
        subjects.Add(1717, 3) 'two sample average 

        subjects.Add(1730, 4) 
        subjects.Add(1731, 4) 
        subjects.Add(1765, 4) 
        subjects.Add(1766, 4) 
        subjects.Add(1767, 4)

        subjects.Add(1720, 5) 
        subjects.Add(1721, 5) 
        subjects.Add(1722, 5) 

        subjects.Add(1732, 6) 
        subjects.Add(1733, 6) 
        subjects.Add(1734, 6) 'pr std norm 
        subjects.Add(1777, 6) 
        subjects.Add(1756, 6) 
        subjects.Add(1753, 6) 
        subjects.Add(1754, 6) 
        subjects.Add(1738, 6) 

        subjects.Add(1757, 7) 
        subjects.Add(1775, 7) 
        subjects.Add(1776, 7) 

        subjects.Add(1755, 8) 
        subjects.Add(1758, 8) 
        subjects.Add(1780, 8) 
        subjects.Add(1781, 8)

        subjects.Add(1760, 9) 'normal distribution 
        subjects.Add(1761, 9) 'sample size 
        subjects.Add(1762, 9) 'csb 
        subjects.Add(1763, 9) 'csb2 
        subjects.Add(1764, 9) 'csb3 
        subjects.Add(1735, 9)

        subjects.Add(1770, 10) 'regression 
        subjects.Add(1771, 10) 'reg equation 
        subjects.Add(1772, 10) 'reg ineq 

    End Sub
    ''' <summary>
    ''' Calculus 1 tables: the first nine calculus chapters with the same subjects; this product is
    ''' not Curriculum-backed.
    ''' </summary>
    Private Sub getCalculus1Data()
        chapters.Add("Functions and Their Graphs", 1)
        chapters.Add("Operations on Functions", 2)
        chapters.Add("Polynomial and Rational Functions", 3)
        chapters.Add("Exponential and Logarithmic Functions", 4)
        chapters.Add("Sequences and Series", 5)
        chapters.Add("Evaluating Limits", 6)
        chapters.Add("Derivatives", 7)
        chapters.Add("Applications of Differentiation", 8)
        chapters.Add("Integrals", 9)

        subjects.Add(405, 1) 'Fx and F^-1 x
        subjects.Add(400, 1)        'functions
        subjects.Add(402, 1)
        subjects.Add(408, 1)
        subjects.Add(439, 1)
        subjects.Add(1201, 2)
        subjects.Add(1202, 2)
        subjects.Add(204,3)  
        subjects.Add(107,3)  
        subjects.Add(205,3)         'radical equations
        subjects.Add(206,3)         'radical equations
        subjects.Add(110,3)         'radical equations
        subjects.Add(207,3)         'rational equations & inequalities
        subjects.Add(221,3)         'rational and polynomial inequalities
        subjects.Add(111,3)         'rational
        subjects.Add(301,3)         'quadratic inequalities & equations
        subjects.Add(302,3)         'rational inequalities & equations
        subjects.Add(1100,4)
        subjects.Add(1101,4)
        subjects.Add(1102,4)
        subjects.Add(1103,4)
        subjects.Add(1104,4)
        subjects.Add(1700, 5)       'Sequence and Series
        subjects.Add(1701, 5)       'Determining convergence or divergence,
        subjects.Add(1702, 5)
        subjects.Add(1703, 5)
        subjects.Add(1704, 5)
        subjects.Add(1600, 6)       'average rates of change
        subjects.Add(1601, 6)
        subjects.Add(2000, 7)
        subjects.Add(2007, 7)       'local maxima and minima
        subjects.Add(2008, 7)       'rates of change
        subjects.Add(2009, 7)       'tangent segments
        subjects.Add(2010, 7)       'tangent lines and normal lines
        subjects.Add(2011, 7)       'equations of tangent
        subjects.Add(2012, 7)       'Find slope of tangent
        subjects.Add(2013, 7)       'differentiability, continuity
        subjects.Add(1602, 8)       'Lme rule
        subjects.Add(410, 8)        'linear approximation
        subjects.Add(2015, 9)       'antiderivatives
        subjects.Add(2016, 9)       'Riemann sums
        subjects.Add(2017, 9)       'Definite integrals
    End Sub
    ''' <summary>
    ''' Calculus 2 tables: calculus chapters 5 to 12 numbered from 1, followed by the
    ''' infinite-series chapter that the college calculus tables file as 13.
    ''' </summary>
    Private Sub getCalculus2Data()
        chapters.Add("Sequences and Series", 1)
        chapters.Add("Evaluating Limits", 2)
        chapters.Add("Derivatives", 3)
        chapters.Add("Applications of Differentiation", 4)
        chapters.Add("Integrals", 5)
        chapters.Add("Applications of Integration", 6)
        chapters.Add("Techniques of Integration", 7)
        chapters.Add("Parametric Equations and Polar Coordinates", 8)
        chapters.Add("Infinite Sequences and Series", 9)

        subjects.Add(1700, 1)       'Sequence and Series
        subjects.Add(1701, 1)       'Determining convergence or divergence,
        subjects.Add(1702, 1)
        subjects.Add(1703, 1)
        subjects.Add(1704, 1)
        subjects.Add(1600, 2)       'average rates of change
        subjects.Add(1601, 2)
        subjects.Add(2000, 3)
        subjects.Add(2007, 3)       'local maxima and minima
        subjects.Add(2008, 3)       'rates of change
        subjects.Add(2009, 3)       'tangent segments
        subjects.Add(2010, 3)       'tangent lines and normal lines
        subjects.Add(2011, 3)       'equations of tangent
        subjects.Add(2012, 3)       'Find slope of tangent
        subjects.Add(2013, 3)       'differentiability, continuity
        subjects.Add(1602, 4)       'Lme rule
        subjects.Add(410, 4)        'linear approximation
        subjects.Add(2015, 5)       'antiderivatives
        subjects.Add(2016, 5)       'Riemann sums
        subjects.Add(2017, 5)       'Definite integrals
        subjects.Add(1205, 6)       'area a region
        subjects.Add(411, 6)       'integration methods
        subjects.Add(260, 7)
        subjects.Add(261, 7)
        subjects.Add(262, 7)
        subjects.Add(263, 7)
        subjects.Add(709, 8)       'Use parametric equation
        subjects.Add(804, 8)       'Polar Equations
        subjects.Add(2100, 8)
        subjects.Add(2101, 8)
        subjects.Add(2102, 8)
        subjects.Add(2103, 8)
        subjects.Add(268, 9)
        subjects.Add(269, 9)
        subjects.Add(271, 9)
        subjects.Add(272, 9)
        subjects.Add(273, 9)
        subjects.Add(274, 9)
    End Sub
    ''' <summary>
    ''' Finite math tables, ten chapters, each title added just before its subjects.
    ''' </summary>
    Private Sub getFiniteData()
        chapters.Add("Polynomials and Expressions", 1)


        subjects.Add(202, 1) 'positive integer 
        subjects.Add(203, 1) 'negative integers 
        subjects.Add(209, 1) 'short add/sub polynomials 
        subjects.Add(210, 1) 'short multiply 
        subjects.Add(211, 1) 'short divide 
        subjects.Add(212, 1) 'LCD 
        subjects.Add(24, 1)
        subjects.Add(23, 1) 
        subjects.Add(240, 1)
        subjects.Add(250,1)  
        subjects.Add(251,1)  
        subjects.Add(213, 1) 
        subjects.Add(214, 1) 
        subjects.Add(215, 1) 
        subjects.Add(216, 1) 
        subjects.Add(217, 1) 
        subjects.Add(218, 1) 
        subjects.Add(219, 1) 
        subjects.Add(220, 1)

        chapters.Add("Equations and Inequalities", 2)

        subjects.Add(111, 2) 'rational equations single name 
        subjects.Add(112, 2) 'quadratic equations 
        subjects.Add(102, 2) 'factor quad. term name 
        subjects.Add(100, 2) 'quad. term 
        subjects.Add(303, 2) 'absolute value 
        subjects.Add(301, 2) 
        subjects.Add(302, 2) 'rational inequalities 
        subjects.Add(6, 2) 'distributing inequalities 
        ' Subject 110 is filed under chapter 3 before that title is added, which the join by
        ' number allows.
        subjects.Add(110, 3)
        chapters.Add("Linear Functions and Points", 3)

        subjects.Add(800, 3) 'plotting points application 
        subjects.Add(500, 3)
        subjects.Add(501, 3) 
        subjects.Add(802, 3) 'positive slope 
        subjects.Add(801, 3) 'negative slope 
        subjects.Add(103, 3) 'line intercept 
        subjects.Add(109, 3) 'slope right triangle 
        subjects.Add(808, 3) 
        subjects.Add(809, 3)

        chapters.Add("Matrices", 4)
        subjects.Add(1304, 4)
        subjects.Add(1303, 4)
        subjects.Add(1302, 4)
        subjects.Add(1301, 4)
        subjects.Add(1314, 4)
        subjects.Add(1316, 4)
        subjects.Add(1308, 4)
        subjects.Add(1309, 4)
        subjects.Add(1310, 4)
        subjects.Add(1311, 4)
        subjects.Add(1312, 4)

        chapters.Add("Systems of Linear Equations", 5)

        subjects.Add(700, 5) 

        subjects.Add(708, 5) 
        subjects.Add(1212, 5) 

        subjects.Add(702, 5) 
        subjects.Add(703, 5)

        chapters.Add("Mathematics of Finance", 6)

        subjects.Add(4100, 6)   'Compound Interest
        subjects.Add(4103, 6)   'Annuity
        subjects.Add(4110, 6)   'FV of an annuity
        subjects.Add(4111, 6)    'Payments of an annuity

        chapters.Add("Probability", 7)

        subjects.Add(1730, 7) 
        subjects.Add(1731, 7) 
        subjects.Add(1765, 7) 
        subjects.Add(1766, 7)
        subjects.Add(1767, 7)

        chapters.Add("Dispersion Statistics", 8)

        subjects.Add(1705, 8)
        subjects.Add(1706, 8) 
        subjects.Add(1707, 8)
        subjects.Add(1711, 8)

        chapters.Add("Statistical Distributions", 9)

        subjects.Add(1732, 9)
        subjects.Add(1733, 9) 
        subjects.Add(1734, 9)
        subjects.Add(1721, 9) 
        subjects.Add(1722, 9)
        subjects.Add(1720, 9)

        chapters.Add("Normal Distributions", 10)

        subjects.Add(1777, 10) 
        subjects.Add(1756, 10) 
        subjects.Add(1753, 10)
        subjects.Add(1754, 10) 
        subjects.Add(1738, 10)
        subjects.Add(1757, 10) 
        subjects.Add(1775, 10) 
        subjects.Add(1776, 10)
    End Sub
    ''' <summary>
    ''' Default constructor: uses a new ProductName and loads the non-graph tables.
    ''' </summary>
    Public Sub New()
        Me._prodInfo = New ProductName
        init(False)
    End Sub
    ''' <summary>
    ''' A Nothing product is replaced by a new ProductName, so later flag reads have an object to
    ''' use.
    ''' </summary>
    Public Sub New(ByVal prodInfo As ProductName, Optional ByVal isGraph As Boolean = False)
        If prodInfo Is Nothing Then
            Me._prodInfo = New ProductName
        Else
            Me._prodInfo = prodInfo
        End If
        init(isGraph)
    End Sub
    ''' <summary>
    ''' Loads one set of tables. The graph flag wins over the product. Otherwise the product flags
    ''' are tested in this order and only the first true one loads its tables, and a product that
    ''' matches none leaves both tables empty. Hashtable.Add throws on a repeated key, so no table
    ''' method may reuse a title or a subject id.
    ''' </summary>
    Private Sub init(ByVal isGraph As Boolean)
        ' SubjectData receives the same graph flag as the tables chosen below.
        subjData = New SubjectData(isGraph)
        If isGraph Then
            getGraphData()
            Me.isGraphEx = isGraph
        Else

            If Me._prodInfo.isAlgebra Then
                getAlgebraData()
            ElseIf Me._prodInfo.isChemistry Then
                getChemistryData()
            ElseIf Me._prodInfo.isAlgebra1 Then
                getAlgebra1Data()
            ElseIf Me._prodInfo.isAlgebra2 Then
                getAlgebra2Data()
            ElseIf Me._prodInfo.isCollegeAlgebra Then
                getCollegeAlgebraData()
            ElseIf Me._prodInfo.isPreCalculus Then
                getPreCalculusData()
            ElseIf Me._prodInfo.isPreAlgebra Then
                getPreAlgebraData()
            ElseIf Me._prodInfo.isBasicMath Then
                getBasicMathData()
            ElseIf Me._prodInfo.isTrigonometry Then
                getTrigData()
            ElseIf Me._prodInfo.isCalculus Then
                getCalculusData()
            ElseIf Me._prodInfo.isCalculus1 Then
                getCalculus1Data()
            ElseIf Me._prodInfo.isCalculus2 Then
                getCalculus2Data()
            ElseIf Me._prodInfo.isCollegeCalculus Then
                getCollegeCalculusData()
            ElseIf Me._prodInfo.isGeometry Then
                getGeometryData()
            ElseIf Me._prodInfo.isLinearAlgebra Then
                getLinearData()
            ElseIf Me._prodInfo.isFiniteMath Then
                getFiniteData()
            ElseIf Me._prodInfo.isStatistics Then
                getStatisticsData()
            End If
        End If
    End Sub
End Class
