' Finds subjects that match either a category list or a typed problem. Each subject is read
' through setSubjectData, which loads per-subject fields such as _category, _user_screen and
' userScreen2 into shared instance state. Every loop reloads that state, so a field read is valid
' only right after the setSubjectData call for the current id. getUserScreen filters ids by
' category and orders them. getUserScreenPart2 narrows the subjects to those under one chosen
' screen. checkAllTopics scores candidate subjects from ChapterMenu by how many problem words they
' contain.
Imports System.Text.RegularExpressions
Partial Public Class SubjectData

    'get user screen text
    'use a hash to avoid duplicates
    Function getUserScreen(ByVal categIn As String, ByVal probIn As String, ByVal fv As ArrayList) As ArrayList
        Dim subj As String
        Dim ref, category As String
        Dim userScreen As String
        Dim subjIds As ArrayList
        Dim rtn As New ArrayList
        Dim id As String
        Dim h As New Hashtable
        Dim breaks As New Hashtable
        Dim subjKeywordBiases As New Hashtable
        'insure more accurate subjIds search

        'check if cat is from nav tree or prob
        Dim catAr(), cat As String
        Dim j As Integer = Nothing
        ' Each comma-separated category is handled in turn. j counts positions, including empty
        ' ones skipped by the jump, so j > 0 means any category after the first. A "solve_problem"
        ' entry stops everything and returns an empty list.
        catAr = categIn.Split(","c)
        For Each cat In catAr
            If cat = "" Then GoTo skipNext
            If cat = "solve_problem" Then Return New ArrayList
            subjIds = globalSubjIdsHash(cat)
            If Not subjIds Is Nothing Then


                For Each id In subjIds
                    setSubjectData(id)

                    'its from navTree
                    If _category.IndexOf(",") > 0 Then
                        ' Only the first entry of a comma-separated _category is compared, so a
                        ' subject filed as "a,b" matches the category "a" but not "b".
                        ref = Split(_category, ",")(0)
                    Else
                        ref = _category
                    End If
                    If cat = ref Then
                        ' The hashtable is keyed on screen text, so when several ids share a
                        ' screen only the first one met is kept.
                        If Not h.Contains(_user_screen) Then


                            rtn.Add(id)
                            h.Add(_user_screen, id)
                            If j > 0 Then subjKeywordBiases.Add(id, 0.5)
                        End If
                    End If
                Next

            End If
skipNext:
            j += 1
        Next
        'order user screens
        If rtn.Count > 0 Then
            ' The ordering key joins the input categories with underscores, e.g. "alg,geo" becomes
            ' "alg_geo".
            Dim order As New SubjectOrdering(categIn.Replace(",", "_"))
            Dim s1 As String
            Dim rtn2 As New ArrayList

            ' Ids named in the ordering's labels come first, in label order, and are removed from
            ' rtn. Any leftovers follow in the order they were found.
            If order.hasCategory Then
                For i As Integer = 0 To order.biases.Count - 1
                    s1 = order.labels(i)
                    If rtn.Contains(s1) Then
                        rtn2.Add(New Subject(s1, False, Nothing))
                        rtn.Remove(s1)

                    End If
                Next
                For Each s2 As String In rtn
                    rtn2.Add(New Subject(s2, False, Nothing))
                Next
            Else
                For Each s3 As String In rtn
                    rtn2.Add(New Subject(s3, False, Nothing))
                Next
            End If
            Return rtn2
        End If
        ' With no matches the list returned is empty.
        Return rtn


    End Function
    Function getUserScreenPart2(ByVal choice1 As String) As ArrayList
        Dim rtn As New ArrayList
        ' Keeps one subject for each distinct userScreen2 among subjects whose screen equals
        ' choice1. The flag named unique is set when a duplicate is seen, and that duplicate is
        ' skipped.
        For Each id As String In globalSubjIds
            setSubjectData(id)


            'dont repeate same screen -----------------------------------------------------------<<<<
            If choice1 = _user_screen And Not userScreen2 = "" Then
                Dim unique As Boolean = False
                For Each subj As Subject In rtn

                    If subj.userScreen2 = userScreen2 Then
                        unique = True

                    End If
                Next
                If Not unique Then rtn.Add(New Subject(id, False, Nothing))

            End If


        Next
        Return rtn
    End Function
    Function capitalizeFirst(ByVal ins As String) As String
        ' ins must have at least one character, since ins(0) throws on an empty string.
        Dim sc As String = ins(0)
        Return sc.ToUpper & ins.Substring(1)
    End Function
    Function checkAllTopics(ByVal prob As String) As ArrayList
        prob = prob.TrimStart("+"c)
        Dim s1, s2 As String
        Dim screenize, screenMainKeywords, nonKeywords, subClass As String
        Dim specKeywords As String
        Dim var As String
        Dim probDef, equ, eq As String
        Dim rx As New Regex("[0-9]+")
        Dim wordsOrNothing As New ArrayList
        Dim words As ArrayList
        Dim subjIds As New ArrayList
        Dim surrOpIds As New ArrayList
        Dim tmp As New ArrayList
        Dim problemPart1 As String = ""
        Dim breakdown As ProblemBreakdown = New ProblemBreakdown(prob, False)
        words = breakdown.breakdownWords()(0)
        Dim remaining As New ArrayList
        'which are problem keywords?

        Dim w As WordInfo
        ' var ends up holding the last variable word. Problem words are joined without spaces,
        ' e.g. "linear equation" and "slope" give "linearequation,slope".
        For Each w In words
            If w.isVar Then
                var = w.text
            ElseIf w.isProblem Then
                problemPart1 &= w.text.Replace(" ", "") & ","
            End If
        Next
        problemPart1 = problemPart1.TrimEnd(","c)

        s1 = "+,*,/,=,^,~,{,),]"
        subClass = "when,as,to,the,it,of,find,for,do,how,why"
        s2 = "equation,function,polynomial,quadratic"


        'push all remaining subjkeywords onto field
        Dim ch As New ChapterMenu(New basEffects.ProductName(), False)
        ch.probIn = problemPart1
        Dim subj As Subject
        For Each subj In ch.getUserChoiceList
            remaining.Add(subj)
        Next
        'check which remaining subjkeywords are in the problem
        Dim x As Integer
        Dim sr As SearchResults
        Dim srs As New ArrayList
        Dim linkDetails As New ArrayList
        Dim srLinkDetails As SearchResults
        For Each subj In remaining
            sr = New SearchResults
            Dim prb As ProblemBreakdown
            prb = New ProblemBreakdown(subj.userScreen, False)
            Dim subjWords As ArrayList = prb.breakdownWords()(0)
            Dim numberOfWords As Integer = 0

            ' A zero-count entry is recorded for every candidate, so there is a fallback list when
            ' nothing scores.
            srLinkDetails = New SearchResults
            srLinkDetails.subjId = subj.id
            srLinkDetails.problems = problemPart1
            srLinkDetails.var = var
            linkDetails.Add(srLinkDetails)
            For Each wi As WordInfo In subjWords
                If wi.isWord And Not wi.ignoreCommon Then numberOfWords += 1
            Next

            x = 0

            ' x counts the significant problem words. Each one found as a case-insensitive
            ' substring of the subject's screen, title or keyword adds one to the count.
            For Each wi As WordInfo In words
                If wi.isWord And Not wi.ignoreCommon Then

                    Dim sub2 As String = wi.text.ToLower

                    If subj.userScreen.ToLower.IndexOf(sub2) >= 0 Or subj.title.ToLower.IndexOf(sub2) >= 0 Or subj.keyword.ToLower.IndexOf(sub2) >= 0 Then

                        sr.problems = problemPart1
                        sr.subjId = subj.id
                        sr.var = var
                        sr.count += 1
                    End If
                    ' A hit in subj.minimum resets the count to x, the number of significant words
                    ' seen before this one.
                    If subj.minimum.IndexOf(sub2) >= 0 Then
                        sr.problems = problemPart1

                        sr.subjId = subj.id
                        sr.var = var

                        sr.count = x
                    End If

                    x += 1
                End If
            Next
            If sr.count > 0 Then
                ' A subject is kept when at least half the problem words matched, e.g. 2 of 4
                ' gives 0.5 and passes. The stored ratio divides instead by the subject's own word
                ' count, so with 5 subject words it is 0.4.
                If sr.count / x >= 0.5 Then
                    sr.ratioOfSubjKeywordsFound = sr.count / numberOfWords
                    srs.Add(sr)

                ElseIf sr.count / x >= 0.25 Then

                End If
            End If

        Next

        ' If nothing passed, every candidate is returned with its problems and var but no count.
        If srs.Count = 0 Then srs = linkDetails
        Return srs
    End Function
    Function checkConversions() As String

    End Function
End Class
