''' <summary>
''' Turns word problems, mostly age problems, into tagged forms and equation systems, using rule
''' lines from a translations file that the constructor filters into data by category. Text first
''' passes through normalizers (replaceNumbers, then ageClean or preTransform). A tagger then swaps
''' names and expressions for tags such as NAME and EX and stores the originals in replacedVars.
''' Rule passes (replacePhrases and replaceAll, run in rounds by translateCat) rewrite the text or
''' its tag sequences. Translated phrases can be wrapped as @...&amp; spans and collapsed into
''' {A}-style placeholders between rounds, while vars maps each captured person to a letter from {X}
''' onward. Instance state such as category, vars, replacedVars, tVars and noSymbol carries across
''' calls, so the pipelines in ageReduction, newTranslateAge and breakdown depend on their steps
''' running in the order they call them.
''' </summary>
Public Class WordProblemTranslator
    ''' <summary>
    ''' Regex character class for '.' or '?', used by ageReduction to split the text into sentences,
    ''' each giving one equation.
    ''' </summary>
    Friend Const PUNC As String = "[\.\?]"

    Dim phrases As New Hashtable()
    ''' <summary>
    ''' Rule group whose lines replacePhrases and grabVars apply; translateCat swaps it for a while,
    ''' and baseReplace realigns replacedVars only while it equals "reduce".
    ''' </summary>
    Dim category As String
    ''' <summary>
    ''' Rule lines kept by the constructor, with ';;'-separated fields: group, pattern, an optional
    ''' "function" flag, and result.
    ''' </summary>
    Dim data As New ArrayList()
    ''' <summary>
    ''' Captured variable word mapped to its placeholder; the values stay empty until createVars
    ''' assigns {X}, {Y}, {Z} and then {A} onward.
    ''' </summary>
    Dim vars As New Hashtable()
    ''' <summary>
    ''' Set by baseReplace when a captured word is a pronoun; resolvePronouns does nothing unless it
    ''' is set.
    ''' </summary>
    Dim hasPronoun As Boolean = False
    ''' <summary>
    ''' Full @...&amp; span text mapped to its {letter} placeholder, filled by createTmpVars and
    ''' expanded by replaceTmpVars; nothing clears it, so letters keep counting up across calls on
    ''' one instance.
    ''' </summary>
    Dim tVars As New Hashtable()
    Dim rx As New MyRegEx()
    ''' <summary>
    ''' Pronouns captured by baseReplace in capture order, with repeats, since pronouns never enter
    ''' vars and so are not filtered as already seen.
    ''' </summary>
    Dim pnouns As New ArrayList
    ''' <summary>
    ''' Lookup lists that replaceNames fills on first use from the comma lists below; names,
    ''' possessives and people words also get a form with "s" appended.
    ''' </summary>
    Public names, ppnouns, prnouns, people As New ArrayList

    ''' <summary>
    ''' Tags whose original text transformProb appends to replacedVars; a tag outside this list
    ''' keeps no original.
    ''' </summary>
    Public Const EXPRESSIONS As String = "EX,EQ,TRIGEQ,PT,FUNC,TRIGEX,PERCENT,INEQ,VAR,NUM,DEC,MONEY,PRE,FUNCEV"

    ''' <summary>
    ''' Possessives that ageClean glues to the following word and that hasAPronoun searches for.
    ''' </summary>
    Dim pronouns() As String = {"his", "her", "your"}
    ''' <summary>
    ''' The last digit-free sentence that pullQuestion removed from the text.
    ''' </summary>
    Dim question As String

    ''' <summary>
    ''' Captured word mapped to an existing vars key that differs from it only in letter case;
    ''' callers rewrite the text with this map before createVars.
    ''' </summary>
    Private duplicateVars As New Hashtable
    ''' <summary>
    ''' Tag such as NAME or EX mapped to an ArrayList of the original texts, in the order the tag
    ''' occurs in the tagged text; findRemoved keeps the lists aligned when rules merge tags, and
    ''' rebuildProblem reads them back.
    ''' </summary>
    Public replacedVars As New Hashtable
    ''' <summary>
    ''' Tagged text after the reduce rules and before the age rules, kept by newTranslateAge.
    ''' </summary>
    Public saveOut As String
    ''' <summary>
    ''' Comma list of given names, some repeated; replaceNames tags each as NAME.
    ''' </summary>
    Dim listNames As String = "tammy,denisted,betty,elga,precy,yoshi,susan,milesa,mike,cathy,linda,conner,juan,nathan,michelle,gunnar,reggie,schuyler,miley,maggie,jay,ashley,doug,carol,priscilla,brianne,joshua,tim,jean,timothy,hazel,earl,loretta,cindy,mary,brenda,katia,lee,james,doming,sue,billy,tommy,taylor,dolly,mikhail,jamal,henry,zeke,tom,hank,matt,tom,jason,sam,jane,sally,pricilla,fred,mallory,ken,huilan,nicole,julio,nikki,suzy,billy,jen,jess,anna,joe,bob,paula,frank,bill,sonia,marshall,kirra,max,liam,jack,lisa,gus,gabrielle,laura,sintia,leah,theresa,shauns,shauna,andy,elsie,sara,renato,punn,hisson,john,horace,gary,ron,gemma,tony,cordell,beth,jorge,chloe,geneva,pam,jonathan,jamie,alvin,julio,rosie,jan,jake,angie,kevin,hanna,tina,albert,spencer,rashid,chris,jill,chad,kelvin,serge,jenny,alex,bobby,herson"
    ''' <summary>
    ''' Possessives are tagged POS and the subject pronouns below are tagged NAME by replaceNames.
    ''' </summary>
    Dim listpPnouns As String = "her,your,his,my"
    Dim listPronouns As String = "i,she,he"
    ''' <summary>
    ''' Relation words that replaceNames tags PEOPLE.
    ''' </summary>
    Dim listPeople As String = "man,children,wife,husband,grandpa,grandson,grandma,cousin,aunt,uncle,dad,father,mother,mom,brother,sister,friend,grand father,grandfather,grand mother,grandmother,son,daughter,mrs"

    ''' <summary>
    ''' When True, rule results replace only space-bounded matches and go in bare; when False they
    ''' are wrapped as @...&amp;. The translation entry points set it True, and no method here sets
    ''' it back.
    ''' </summary>
    Dim noSymbol As Boolean
    ''' <summary>
    ''' Tagged form from the last breakdown, before the tags are turned back into text.
    ''' </summary>
    Public translatedProb As String
    ''' <summary>
    ''' Makes the constructor keep "problems" lines as well.
    ''' </summary>
    Public checkProblem As Boolean

    ''' <summary>
    ''' Loads the rule file into the shared gTranslations once, then keeps in data the lines that
    ''' start with the category or with "numbers", "reduce" or "replace", plus "problems" when
    ''' checkProblems is set. StartsWith is a prefix test, so an empty category keeps every line.
    ''' </summary>
    Public Sub New(ByVal probCategory As String, Optional ByVal checkProblems As Boolean = False)
        category = probCategory
        checkProblem = checkProblems
        If gTranslations.Count = 0 Then
            ' The path is relative to the working directory; if the file is missing, OpenText
            ' throws and the instance is not built.
            Using tReader As IO.StreamReader = IO.File.OpenText("..\..\Solved! 2006\translations.txt")
                Dim tempL As String
                ' Peek returns -1 at end of stream, so every line, blank ones included, is stored.
                While tReader.Peek >= 0
                    tempL = tReader.ReadLine()
                    gTranslations.Add(tempL)
                End While
            End Using
        End If
        For Each translation As String In gTranslations
            If translation.StartsWith(category) Or translation.StartsWith("numbers") Or translation.StartsWith("reduce") Or translation.StartsWith("replace") Or (checkProblem And translation.StartsWith("problems")) Then
                data.Add(translation)
            End If
        Next
    End Sub

    Public Function translate(ByVal str As String) As StepHolder
        Dim sh As StepHolder = categorySpecificReduction(str)
        Return sh
    End Function

    ''' <summary>
    ''' Runs the first three preparation steps of ageReduction and returns the sentences that hold
    ''' numbers; pullQuestion stores the question separately.
    ''' </summary>
    Public Function setupNewAge(ByVal out As String) As String
        out = replaceNumbers(out)
        out = ageClean(out)
        out = pullQuestion(out)
        Return out
    End Function
    ''' <summary>
    ''' Runs the preparation and variable capture of ageReduction and returns vars with the
    ''' placeholder letters filled in; the rewritten text itself is discarded.
    ''' </summary>
    Public Function getVarsOnly(ByVal out As String) As Hashtable
        out = replaceNumbers(out)
        out = ageClean(out)
        out = pullQuestion(out)

        Dim testOut As String = out

        ' grabVars is called for what it adds to vars, duplicateVars and pnouns; the text it
        ' returns is not used.
        testOut = grabVars(testOut)

        ' remove the duplicates
        For Each v As String In duplicateVars.Keys
            ' Case variants are rewritten to the stored key so that createVars, which replaces
            ' exact text, gives both the same letter.
            out = out.Replace(v, duplicateVars(v))
        Next

        'create the enumerated variables
        out = createVars(out)
        Return vars
    End Function

    Public Function categorySpecificReduction(ByVal str As String) As StepHolder
        ' Only "age" has a reduction; any other category reaches End Function and returns Nothing.
        Select Case category
            Case "age"
                Return ageReduction(str)
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Applies one rule to out. expr is the rule pattern with VAR1 to VAR3 standing for words and
    ''' xx, yy for numbers; res is its result using the same tokens. The captured values are written
    ''' into both, the filled expr is searched as plain text, and it is replaced by the filled res,
    ''' which may expand $var or $star_vars over all vars letters. With varsOnly and a non-empty
    ''' name, the word at name is first recorded in vars, duplicateVars or pnouns. When the tokens
    ''' cannot all be filled, out comes back unchanged.
    ''' </summary>
    Public Function baseReplace(ByVal out As String, ByVal name As String, ByVal expr As String, ByVal res As String, ByVal isFunction As Boolean, ByVal varsOnly As Boolean) As String
        Dim pnoun As Boolean
        Dim numVars As Integer
        Dim v1, v2, v3, aVal, bVal As String
        Dim resolved As Boolean
        Dim var, psub As String
        Dim realOut As String
        Dim rx As New MyRegEx()
        Dim tempPre As String

        tempPre = res
        realOut = out

        ' replacexy(..., False) turns the remaining tokens into non-capturing patterns, so only
        ' the word standing at name is captured; an empty capture is ignored by the test below.
        If name <> "" Then
            var = rx.getValue(out, replacexy(expr.Replace(name, "([A-Za-z]+)"), False), True)
            If Not vars.ContainsKey(var) And var <> "" And varsOnly Then
                ' Pronouns never enter vars; they are recorded for resolvePronouns instead.
                If Not isPronoun(var) Then
                    ' A word that equals a key only when letter case is ignored is mapped to that
                    ' key instead of becoming a new variable, e.g. "Mom" after "mom".
                    For Each akey As String In vars.Keys
                        If akey.ToLower = var.ToLower And akey <> var Then
                            pnoun = True
                            duplicateVars(var) = akey
                            Exit For
                        End If
                    Next
                    If Not pnoun Then
                        vars.Add(var, "")
                    End If
                Else
                    hasPronoun = True
                    pnouns.Add(var)
                End If
            End If
        End If

        ' numVars counts the VAR tokens the rule uses. The check below accepts only captures that
        ' line up with it: a rule with VAR1 and VAR2 resolves only when v1 and v2 are found and v3
        ' is empty.
        If expr.IndexOf("VAR1") >= 0 Then numVars += 1
        If expr.IndexOf("VAR2") >= 0 Then numVars += 1
        If expr.IndexOf("VAR3") >= 0 Then numVars += 1

        v1 = rx.getValue(out, replacexy(expr.Replace("VAR1", "([\{\}A-Za-z]+)"), False), True)
        v2 = rx.getValue(out, replacexy(expr.Replace("VAR2", "([\{\}A-Za-z]+)"), False), True)
        v3 = rx.getValue(out, replacexy(expr.Replace("VAR3", "([\{\}A-Za-z]+)"), False), True)

        resolved = False
        If numVars = 0 And v1 = "" And v2 = "" And v3 = "" Then
            resolved = True
        ElseIf numVars = 1 And v1 <> "" And v2 = "" And v3 = "" Then
            resolved = True
        ElseIf numVars = 2 And v1 <> "" And v2 <> "" And v3 = "" Then
            resolved = True
        ElseIf numVars = 3 And v1 <> "" And v2 <> "" And v3 <> "" Then
            resolved = True
        End If

        If resolved Then
            ' Here xx and yy are filled only from digit and slash text; baseReplaceAll uses the
            ' looser getValueorVar, which also accepts {Letter} placeholders.
            aVal = rx.getValue(out, replacexy(expr.Replace("xx", "([0-9\/]+)"), False), True)
            bVal = rx.getValue(out, replacexy(expr.Replace("yy", "([0-9\/]+)"), False), True)

            ' After filling, expr and res are plain text for IndexOf and String.Replace.
            expr = expr.Replace("VAR1", v1)
            expr = expr.Replace("VAR2", v2)
            expr = expr.Replace("VAR3", v3)

            expr = expr.Replace("xx", aVal)
            expr = expr.Replace("yy", bVal)

            res = res.Replace("VAR1", v1)
            res = res.Replace("VAR2", v2)
            res = res.Replace("VAR3", v3)

            res = res.Replace("xx", aVal)
            res = res.Replace("yy", bVal)

            ' varIndex gates only the function branches; the other branches replace wherever
            ' Replace finds expr.
            Dim varIndex As Integer = out.IndexOf(expr)
            ' For a function rule whose result holds $var, each sentence containing expr has every
            ' variable letter wrapped as @res& with $var set to that letter, and expr itself is
            ' deleted; other sentences pass through. E.g. res "$var+5" turns {X} into @{X}+5& in
            ' that sentence.
            If res.IndexOf("$var") >= 0 And varIndex >= 0 And isFunction Then
                Dim sentence() As String = out.Split(".")
                Dim sen, key, psen As String
                For Each sen In sentence
                    If sen.IndexOf(expr) >= 0 Then
                        psen = sen
                        For Each key In vars.Keys
                            ' A letter already written as "{X}& is now" anywhere in out is left as
                            ' it is.
                            If out.IndexOf(vars(key) & "& is now") < 0 Then
                                psen = psen.Replace(vars(key), "@" & res.Replace("$var", vars(key)) & "&")
                            End If
                        Next
                        psen = psen.Replace(expr, "")
                        psub = psub & psen & "."
                    Else
                        psub = psub & sen & "."
                    End If
                Next
                out = psub
            ElseIf res.IndexOf("$enum_vars") >= 0 Then
            ElseIf res.IndexOf("$star_vars") >= 0 And varIndex >= 0 And isFunction Then
                For Each key As String In vars.Keys
                    res = res.Replace("$star_vars", vars(key) & "*$star_vars")
                Next
                res = res.Replace("*$star_vars", "")
                out = out.Replace(expr, "@" & res & "&")
            ElseIf tempPre = "" Then
                out = out.Replace(expr, res)
            Else
                ' answer only prob

                Dim holder As String = out
                ' Without noSymbol the result is wrapped as @...& so createTmpVars can later
                ' collapse it. With noSymbol only occurrences bounded by spaces or the string ends
                ' are replaced, so expr "EX is" does not match inside "EX island".
                If Not noSymbol Then
                    out = out.Replace(expr, "@" & res & "&")
                Else
                    out = out.Replace(" " & expr & " ", " " & res & " ")
                    out = Text.RegularExpressions.Regex.Replace(out, "^" & expr & "$", res)
                    out = Text.RegularExpressions.Regex.Replace(out, "^" & expr & " ", res & " ")
                    out = Text.RegularExpressions.Regex.Replace(out, " " & expr & "$", " " & res)
                End If
                If holder <> out Then
                    holder = out
                End If

            End If

            ' Deleting text can leave doubled spaces; a single Replace pass turns each pair into
            ' one, so a run of three becomes two.
            out = out.Replace("  ", " ")
        End If
        ' Under the reduce category, findRemoved realigns replacedVars so that each tag's list
        ' still matches the tokens left in out.
        If category = "reduce" Then
            out = findRemoved(realOut, expr, out, res)
        End If
        Return out
    End Function
    ''' <summary>
    ''' Walks startOut token by token to find where expr (one, two or three space-separated tags)
    ''' was replaced by res, then moves the originals. The matched tags' entries are removed from
    ''' their replacedVars lists and joined, with a space for NAME or PNAME results and directly
    ''' otherwise. The joined text is inserted into res's list at the position that matches res's
    ''' order in the text. Returns the rebuilt token string, or out unchanged when nothing changed.
    ''' </summary>
    Public Function findRemoved(ByVal startOut As String, ByVal expr As String, ByVal out As String, ByVal res As String) As String
        If startOut <> out Then
            Dim numRemoved As Integer
            If expr.Length - 1 > res.Length Then
                numRemoved = (startOut.Length - out.Length - 1) / (expr.Length - 1 - res.Length)
            Else
                numRemoved = 1
            End If
            ' varCount(token) counts how many of that token have been passed so far, which is the
            ' index of the next one in its replacedVars list.
            Dim varCount As New Hashtable
            For Each phrase As String In startOut.Split(" ")
                If Not varCount.ContainsKey(phrase) Then
                    varCount.Add(phrase, 0)
                End If
            Next
            Dim p1, p2, p3 As String
            Dim newVar As String
            Dim num, index1, index2, index3 As Integer
            Dim oldList, newList, firstList As ArrayList
            Dim retString As String
            ' Example: startOut "NAME POS PEOPLE is EX", expr "POS PEOPLE", res "NAME", with lists
            ' NAME [he], POS [his], PEOPLE [son]. At PEOPLE, index1 = 1 (POS already counted),
            ' index2 = 0 and index3 = 1 (one NAME passed). "his" and "son" are removed and "his
            ' son" is inserted at NAME position 1, giving NAME [he, his son]; the result is "NAME
            ' NAME is EX".
            For Each p3 In startOut.Split(" ")
                If p2 & " " & p3 = expr Or p1 & " " & p2 & " " & p3 = expr Or p3 = expr Then  'this is the one
                    If expr.IndexOf(" ") >= 0 Then
                        ' p2 was counted when it was p3 on the previous step, so its list position
                        ' is index1 - 1; p3 is not counted yet, so index2 already is its position.
                        index1 = varCount(p2)
                    End If
                    index2 = varCount(p3)
                    index3 = varCount(res)
                    ' A consumed p2 that is itself a res tag was counted among the res tags before
                    ' the insertion point, so that point moves back by one.
                    If p2 = res And expr.IndexOf(" ") > 0 Then
                        index3 = index3 - 1
                    End If
                    If expr.IndexOf(" ") >= 0 Then
                        oldList = replacedVars(p2)
                    End If
                    newList = replacedVars(p3)
                    If expr.IndexOf(" ") >= 0 Then
                        If res = "NAME" Or res = "PNAME" Then
                            newVar = oldList(index1 - 1) & " " & newList(index2)
                        Else
                            newVar = oldList(index1 - 1) & newList(index2)
                        End If
                        ' Removing index2 before index1 - 1 matters when both tags are the same
                        ' and share one list: the later item goes first, so the earlier index
                        ' still points at the right entry.
                        newList.RemoveAt(index2)
                        oldList.RemoveAt(index1 - 1)
                        varCount(p2) -= 1
                        If p1 & " " & p2 & " " & p3 = expr Then
                            firstList = replacedVars(p1)
                            If res = "NAME" Or res = "PNAME" Then
                                ' For a three-tag match p1 is prefixed as well; p1 was already
                                ' written to retString when it was p2, so its text and trailing
                                ' space are cut off again.
                                newVar = firstList(varCount(p1) - 1) & " " & newVar
                            Else
                                newVar = firstList(varCount(p1) - 1) & newVar
                            End If
                            firstList.RemoveAt(varCount(p1) - 1)
                            varCount(p1) -= 1
                            If p1 = res Then index3 = index3 - 1
                            retString = retString.Substring(0, retString.Length - p1.Length - 1)
                        End If
                    Else
                        newVar = newList(index2)
                        newList.RemoveAt(index2)
                    End If
                    ' The new res tag is counted so that later res tags are inserted after it.
                    varCount(res) += 1
                    If replacedVars.ContainsKey(res) Then
                        oldList = replacedVars(res)
                        oldList.Insert(index3, newVar)
                    Else
                        oldList = New ArrayList
                        oldList.Add(newVar)
                        replacedVars.Add(res, oldList)
                    End If
                    num += 1
                    ' For a one-tag match p2 has not been written yet, so it goes out before res;
                    ' for longer matches p2 was consumed. Clearing p2 and p3 keeps the consumed
                    ' tags from forming another match with the next token.
                    If expr.IndexOf(" ") >= 0 Then
                        retString = retString & res & " "
                    Else
                        retString = retString & p2 & " " & res & " "
                    End If
                    p2 = ""
                    p3 = ""
                Else
                    If varCount.ContainsKey(p3) Then
                        index2 = varCount(p3)
                        varCount(p3) = index2 + 1
                    End If
                    ' Output lags one token behind: p2 is written only when the next token
                    ' arrives, so a following two-tag match can still claim it, and the last token
                    ' is appended after the loop.
                    If p2 <> "" Then
                        retString = retString & p2 & " "
                    End If
                    p1 = p2
                    p2 = p3
                End If
            Next
            out = retString & p2
        End If
        Return out
    End Function
    Public Function rebuildProblem(ByVal transformedProb As String, ByVal markProblem As Boolean) As String
        Dim varCount As New Hashtable
        Dim ret As String
        Dim list As ArrayList
        Dim index As Integer
        Dim key As String
        For Each key In transformedProb.Split(" ")
            If replacedVars.ContainsKey(key) Then
                ' varCount(key) is Nothing the first time a tag is seen, which converts to index
                ' 0.
                index = varCount(key)
                list = replacedVars(key)
                If markProblem Then
                    ret = ret & "@" & list(index) & "@ "
                Else
                    ret = ret & list(index) & " "
                End If
                If varCount.ContainsKey(key) Then
                    varCount(key) += 1
                Else
                    varCount.Add(key, 1)
                End If
            Else
                ret = ret & key & " "
            End If
        Next
        replacedVars = New Hashtable
        ret = ret.TrimEnd(" ")
        Return ret
    End Function

    ''' <summary>
    ''' Captures what stands at exprVar in str, trying digit and slash text first and then a single
    ''' {Letter} placeholder, with the other tokens widened by replacexy(..., True). Returns Nothing
    ''' when expr lacks exprVar.
    ''' </summary>
    Public Function getValueorVar(ByVal str As String, ByVal expr As String, ByVal exprVar As String) As String
        If expr.IndexOf(exprVar) >= 0 Then
            getValueorVar = rx.getValue(str, replacexy(expr.Replace(exprVar, "([0-9\/]+)"), True), True)
            If getValueorVar = "" Then
                getValueorVar = rx.getValue(str, replacexy(expr.Replace(exprVar, "(\{[A-Z]\})"), True), True)
            End If
        End If
    End Function
    ''' <summary>
    ''' Counterpart of baseReplace for "all" rules: only xx and yy are filled, and they may be
    ''' numbers or {Letter} placeholders from createTmpVars. The rule resolves only if every xx or
    ''' yy it uses found a value.
    ''' </summary>
    Public Function baseReplaceAll(ByVal out As String, ByVal name As String, ByVal expr As String, ByVal res As String, ByVal isFunction As Boolean, ByVal varsOnly As Boolean) As String
        Dim resolved As Boolean
        Dim pIndex As Integer
        Dim tempExpr As String = expr
        Dim aVal As String = getValueorVar(out, expr, "xx")
        Dim bVal As String = getValueorVar(out, expr, "yy")

        resolved = True
        If tempExpr.IndexOf("xx") >= 0 And aVal = "" Then resolved = False
        If tempExpr.IndexOf("yy") >= 0 And bVal = "" Then resolved = False
        If resolved Then
            expr = expr.Replace("xx", aVal)
            expr = expr.Replace("yy", bVal)

            res = res.Replace("xx", aVal)
            res = res.Replace("yy", bVal)

            pIndex = out.IndexOf(expr)
            ' $var acts on the first occurrence only. The text from expr up to the next "." has
            ' expr removed and its variable letters wrapped as @res&. The character just before
            ' the match becomes ".", and "..", where it appears, is collapsed. A "." must follow
            ' the match; with none, aIndex is -1 and Substring throws.
            If res.IndexOf("$var") >= 0 And pIndex >= 0 And isFunction Then
                Dim sen As String = out.Substring(pIndex)
                Dim aIndex As Integer = sen.IndexOf(".")
                Dim psen As String = out.Substring(pIndex, aIndex).Replace(expr, "")
                Dim key, psub As String
                For Each key In vars.Keys
                    If out.IndexOf(vars(key) & "& is now") < 0 Then
                        psen = psen.Replace(vars(key), "@" & res.Replace("$var", vars(key)) & "&")
                    End If
                Next
                If pIndex > 0 Then
                    psub = out.Substring(0, pIndex - 1) & "." & psen
                Else
                    psub = psen
                End If
                psub = psub & "." & out.Substring(pIndex + aIndex + 1)
                out = psub.Replace("..", ".")
            ElseIf res.IndexOf("$enum_vars") >= 0 And pIndex >= 0 And isFunction Then
                For Each key As String In vars.Keys
                    res = res.Replace("$enum_vars", vars(key) & "+$enum_vars")
                Next
                res = res.Replace("+$enum_vars", "")
                out = out.Replace(expr, "@" & res & "&")

            ElseIf res.IndexOf("$star_vars") >= 0 And pIndex >= 0 And isFunction Then
                For Each key As String In vars.Keys
                    res = res.Replace("$star_vars", vars(key) & "*$star_vars")
                Next
                res = res.Replace("*$star_vars", "")
                out = out.Replace(expr, "@" & res & "&")
            Else
                Dim holder As String = out
                If Not noSymbol Then
                    out = out.Replace(expr, "@" & res & "&")
                Else
                    out = out.Replace(" " & expr & " ", " " & res & " ")
                    out = Text.RegularExpressions.Regex.Replace(out, "^" & expr & "$", res)
                    out = Text.RegularExpressions.Regex.Replace(out, "^" & expr & " ", res & " ")
                    out = Text.RegularExpressions.Regex.Replace(out, " " & expr & "$", " " & res)
                End If
                If holder <> out Then
                    holder = out
                End If
            End If
        End If
        Return out
    End Function

    ''' <summary>
    ''' For each "numbers" line, replaces field 1 with field 3 in both the uppercase-first and
    ''' lowercase-first forms; a line "numbers;;seven;;x;;7" would turn both "Seven" and "seven"
    ''' into "7". Field 1 must be non-empty, or Substring(0, 1) throws.
    ''' </summary>
    Public Function replaceNumbers(ByVal str As String) As String
        Dim replaced As String = str
        Dim rx As New MyRegEx
        For Each s As String In data
            ' ";;" is turned into "!" and split on it, so a field cannot itself contain "!".
            Dim ars() As String = s.Replace(";;", "!").Split("!")
            If ars(0) = "numbers" Then
                Dim t As String = ars(1)

                Dim syst As String = t.Substring(0, 1)
                replaced = replaced.Replace(syst.ToUpper & t.Substring(1), ars(3))
                replaced = replaced.Replace(syst.ToLower & t.Substring(1), ars(3))
            End If
        Next
        Return replaced
    End Function

    ''' <summary>
    ''' Case-insensitive test against he, she, their and you; baseReplace uses it to keep pronouns
    ''' out of vars.
    ''' </summary>
    Public Function isPronoun(ByVal str As String) As Boolean
        str = str.ToLower
        If str = "he" Or str = "she" Or str = "their" Or str = "you" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Normalizes an age problem so rule patterns see one wording: single spaces; no "the",
    ''' "their", "'s age" or commas; was, will be, would be and are all turned into is; and his, her
    ''' and your glued to the next word.
    ''' </summary>
    Public Function ageClean(ByVal str As String) As String
        Dim cold As String
        'remove the double spaces by looping through and condensing until no more condensing is possible
        Dim out As String = str
        ' cold starts as Nothing, which VB treats as equal to an empty string, so empty input
        ' skips the loop; otherwise each pass halves runs of spaces until none remain.
        Do While Not out = cold
            cold = out
            out = out.Replace("  ", " ")
        Loop
        'remove the, their, their from times, Their
        out = out.Replace(" the ", " ")
        ' " the " in mid-sentence is handled first so one space remains; "the " and "The " then
        ' catch the word at the start of the text.
        out = out.Replace("the ", "")
        out = out.Replace("The ", "")
        out = out.Replace("their ", "")
        out = out.Replace(" their ", " ")
        out = out.Replace("Their ", "")

        'remove 's from times
        out = out.Replace("'s age", "")

        'take out commas
        out = out.Replace(",", "")

        ' If the sentence is Jane's age was 5 years ago remove her's, his's etc.
        ' change  and was and will be to is...Jane's age is 5 years ago
        Dim is_was_beAs() As String = New String() {"was", "will be", "would be", "are"}
        For Each b As String In is_was_beAs
            out = out.Replace(" " & b & " ", " is ")
        Next
        'take out prbs in front of pronouns so theirs not confused unless it is the first word
        For Each pn As String In pronouns
            ' " his " becomes " his", so "age of his son" reads "age of hisson" and the possessive
            ' phrase is one word, which the [A-Za-z]+ capture in baseReplace takes as a single
            ' variable; a capitalized "His " loses its space and capital wherever it stands.
            out = out.Replace(" " & pn & " ", " " & pn)
            out = out.Replace(pn.Substring(0, 1).ToUpper & pn.Substring(1) & " ", pn)
        Next

        Return out
    End Function

    ''' <summary>
    ''' Replaces "he" and "she" with replaceWith where they stand as space-bounded words, and "He "
    ''' or "She " wherever a space follows; resolvePronouns passes a variable's placeholder.
    ''' </summary>
    Public Function pronounReplaceClean(ByVal str As String, ByVal replaceWith As String) As String

        'take out prbs in front of pronouns so theirs not confused unless it is the first word
        Dim out As String = str
        For Each pn As String In New String() {"he", "she"}
            'replace all non start associated pronouns
            out = out.Replace(" " & pn & " ", " " & replaceWith & " ")
            'change the first word to uppercase
            out = out.Replace(pn.Substring(0, 1).ToUpper & pn.Substring(1) & " ", replaceWith & " ")
        Next

        Return out
    End Function

    ''' <summary>
    ''' Fills vars with the words that the current category's rules capture at VAR1 to VAR3, calling
    ''' baseReplace in capture-only mode; each rule is retried up to six times until the text stops
    ''' changing.
    ''' </summary>
    Private Function grabVars(ByVal str As String) As String
        Dim s, ars() As String
        For Each s In data
            ars = Text.RegularExpressions.Regex.Split(s, ";;")
            If ars(0) = category Then
                Dim out As String = str
                Dim times As Integer = 0
                Do
                    times = times + 1
                    str = out
                    ' Each call starts from str, so after this loop out holds only the VAR3 call's
                    ' result; the VAR1 and VAR2 calls count for what they add to vars.
                    For i As Integer = 1 To 3
                        out = baseReplace(str, "VAR" & i, ars(1), ars(3), False, True)
                    Next
                Loop Until str = out Or times > 5
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Applies the current category's rule lines to out. reduce and problems rules are plain
    ''' substitutions repeated until stable (at most six rounds), with findRemoved keeping
    ''' replacedVars aligned for reduce. Other rules are first tested with a loose regex and then
    ''' applied by baseReplace, again for at most six rounds. Age lines are widened by createEquiv
    ''' into variants that match the wording in out. A single word comes back trimmed but otherwise
    ''' unchanged.
    ''' </summary>
    Public Function replacePhrases(ByVal out As String) As String

        Dim isFunction As Boolean

        out = out.TrimStart(" ").TrimEnd(" ")
        If out.IndexOf(" ") >= 0 Then
            out = out.Replace("  ", " ")


            For Each s As String In data
                Dim s1s As New ArrayList
                If s.StartsWith("age") Then
                    s1s = createEquiv(s, out)
                Else
                    s1s.Add(s)
                End If
                For Each s1 As String In s1s
                    Dim ns() As String = s1.Replace(";;", "!").Split("!")
                    If ns(0) = category Then
                        Dim modified As String = out
                        Dim loop_count As Integer = 0
                        If category = "reduce" Or category = "problems" Then
                            Do
                                loop_count += 1
                                out = modified
                                Dim t As String = ns(1)
                                modified = out.Replace(t, ns(3))
                                If modified <> out And category = "reduce" Then
                                    modified = findRemoved(out, ns(1), modified, ns(3))
                                End If
                            Loop Until out = modified Or loop_count > 5
                        Else
                            ' The test pattern turns xx, yy and VARn into one loose class and lets
                            ' "is" also match was, will be or would be; it only decides whether
                            ' baseReplace is tried, and baseReplace then applies its stricter
                            ' patterns.
                            Dim expString As String = ns(1).Replace("xx", "[\{\}A-Za-z0-9]+").Replace("yy", "[\{\}A-Za-z0-9]+").Replace("is", "is|was|will be|would be")
                            'replace the variables with wild cards for the check
                            For i As Integer = 1 To 3
                                expString = expString.Replace("VAR" & i, "[\{\}A-Za-z0-9]+")
                            Next
                            If Text.RegularExpressions.Regex.IsMatch(out, expString) Then
                                ' A third field of "function" allows baseReplace to expand $var or
                                ' $star_vars.
                                If ns(2) = "function" Then
                                    isFunction = True
                                Else
                                    isFunction = False
                                End If
                                Do
                                    loop_count += 1
                                    out = modified
                                    Dim t As String = ns(1)
                                    modified = baseReplace(out, "", t, ns(3), isFunction, False)
                                Loop Until out = modified Or loop_count > 5
                            End If
                        End If
                    End If
                Next
            Next
        End If
        Return out
    End Function

    ''' <summary>
    ''' Applies the "all" rules through baseReplaceAll; data holds such lines only if the
    ''' constructor's category filter let them in. The rule list runs once, and a second time only
    ''' when the first pass changed out.
    ''' </summary>
    Public Function replaceAll(ByVal out As String) As String
        Dim currentString As String = out
        Dim isFunction As Boolean

        Dim p1 As Integer = 1
        Do
            For Each s As String In data
                Dim ns() As String = s.Replace(";;", "!").Split("!")
                If ns(0) = "all" Then
                    Dim modified As String = out
                    Dim loop_count As Integer = 0
                    Dim expString As String = ns(1).Replace("xx", "[\{\}A-Za-z0-9]+").Replace("yy", "[\{\}A-Za-z0-9]+")
                    If Text.RegularExpressions.Regex.IsMatch(out, expString) Then
                        If ns(2) = "function" Then
                            isFunction = True
                        Else
                            isFunction = False
                        End If
                        Do
                            loop_count += 1
                            out = modified
                            Dim t As String = ns(1)
                            modified = baseReplaceAll(out, "", t, ns(3), isFunction, False)
                        Loop Until out = modified Or loop_count > 5

                    End If
                End If
            Next
            If out = currentString Then
                Exit Do
            End If
            p1 += 1
        Loop While p1 <= 2
        Return out
    End Function


    ''' <summary>
    ''' Collapses each @...&amp; span into one placeholder {A}, {B}, ..., after any letters createVars
    ''' gave, so later rule passes treat an already translated phrase as a single value. Identical
    ''' spans share one placeholder. tVars keeps the full span for replaceTmpVars. Every "@" needs a
    ''' later "&amp;", or reading past the end throws. An empty "@&amp;" span is dropped from the
    ''' output.
    ''' </summary>
    Public Function createTmpVars(ByVal str As String) As String
        Dim tempVar As String
        Dim realChar As String
        For i As Integer = 0 To str.Length - 1
            realChar = str.Chars(i)
            If str.Chars(i) = "@" Then
                tempVar = ""
                ' The inner loop moves i to the span's "&", so the For goes on after it; the
                ' stored key runs from "@" to the first "&", so a span holding a second "@" still
                ' ends at that first "&".
                Do
                    tempVar = tempVar & realChar
                    i += 1
                    realChar = str.Chars(i)
                Loop Until realChar = "&"
                ' The letter follows the number of spans stored so far on this instance, starting
                ' after any letters createVars gave past {Z}.
                Dim letter As String = Chr(65 + tVars.Count + Math.Max(0, vars.Count - 3))
                If tempVar <> "@" Then
                    ' A span seen before keeps its earlier placeholder, and the letter just
                    ' computed goes unused.
                    If Not tVars.ContainsKey(tempVar & realChar) Then tVars.Add(tempVar & realChar, "{" & letter & "}")
                    createTmpVars = createTmpVars & tVars(tempVar & realChar)
                End If
            Else
                createTmpVars = createTmpVars & realChar
            End If
        Next
    End Function

    ''' <summary>
    ''' Expands placeholders back into their spans. A span can contain an older placeholder, e.g.
    ''' {B} standing for "@{A}*2&amp;" while {A} stands for "@{X}+3&amp;", so the passes repeat
    ''' until nothing changes, at most eleven times.
    ''' </summary>
    Public Function replaceTmpVars(ByVal str As String) As String
        Dim compString As String
        Dim times As Integer
        Dim out As String = str
        Do
            compString = out
            For Each var As String In tVars.Keys
                Dim vLetter As String = tVars(var)
                out = out.Replace(vLetter, var)
            Next
            times += 1
        Loop Until compString = out Or times > 10
        Return out
    End Function

    Public Function doFunctions(ByVal str As String) As StepHolder

    End Function

    ''' <summary>
    ''' When exactly one pronoun was captured, replaces he and she with the placeholder of the first
    ''' vars key, in table order, that does not contain his, her or your, such as "mom" rather than
    ''' "hermom".
    ''' </summary>
    Public Function resolvePronouns(ByVal str As String) As String
        Dim out As String = str
        If hasPronoun Then
            If pnouns.Count = 1 Then
                Dim replaceWith As String
                For Each s As String In vars.Keys
                    If Not hasAPronoun(s) Then
                        replaceWith = vars(s)
                        Exit For
                    End If
                Next
                out = pronounReplaceClean(out, replaceWith)
            End If
        End If
        Return out

    End Function

    ''' <summary>
    ''' A substring test, so a glued possessive like "hisson" counts, and so does any word that
    ''' contains the letters "her".
    ''' </summary>
    Private Function hasAPronoun(ByVal str As String) As Boolean
        For Each pron As String In pronouns
            If str.IndexOf(pron) >= 0 Then Return True
            If str.IndexOf(pron.Substring(0, 1).ToUpper & pron.Substring(1)) >= 0 Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Returns the rule line plus variants in which one comparison phrase or one linking verb is
    ''' swapped for another phrase of its group that occurs in the problem, so one rule covers
    ''' several wordings. Each variant makes one swap, and the unchanged line stays first.
    ''' </summary>
    Public Function createEquiv(ByVal str As String, ByVal prob As String) As ArrayList
        Dim equalStrings As String = " as old as , older than , times as old as , times as old , times older than"
        Dim is_was_beAs As String = " is , was , will be , would be , am "
        Dim retArray As New ArrayList
        retArray.Add(str)
        ' Phrases can contain one another: " as old as " also occurs inside " times as old as ",
        ' so a line with the longer phrase matches both and yields variants from each.
        For Each o As String In equalStrings.Split(",")
            If str.IndexOf(o) >= 0 Then
                For Each n As String In equalStrings.Split(",")
                    If n <> o And prob.IndexOf(n) >= 0 Then
                        retArray.Add(str.Replace(o, n))
                    End If
                Next
            End If
        Next
        For Each b As String In is_was_beAs.Split(",")
            If str.IndexOf(b) >= 0 Then
                For Each n As String In is_was_beAs.Split(",")
                    If n <> b And prob.IndexOf(n) >= 0 Then
                        retArray.Add(str.Replace(b, n))
                    End If
                Next
            End If
        Next

        Return retArray
    End Function
    Public Function cleanTags(ByVal out As String) As String
        'We follow the Challenge problem database tagging scheme.  Both Text formatting and content based tags
        ' are removed here. <f> is bold text, but we do not care about bold and italicized text at this point.
        out = out.Replace("<f>", "").Replace("<z>", "")
        Return out
    End Function

    ''' <summary>
    ''' Solves an age problem through the tag pipeline. newTranslateAge gives space-separated
    ''' tokens, and those holding "=" become equation templates with NAMEn and EXn slots. Names are
    ''' merged into one letter per person, the slots are filled from replacedVars, and
    ''' EquationSystemOper solves the system. The StepHolder always starts with the tagged text;
    ''' equations and solution steps follow only when the number of people equals the number of
    ''' equations.
    ''' </summary>
    Public Function newSolveAge(ByVal prob As String) As StepHolder
        Dim algs As New ArrayList
        Dim sh As New StepHolder(Nothing)
        Dim qustion As String = newTranslateAge(prob)
        sh.add(qustion, "", 2, "", "", False, False, False)
        Dim nameList As New ArrayList
        Dim exprList As New ArrayList
        Dim solveList As ArrayList
        Dim result, sEx As String
        ' Nothing is solved unless the tagged text contains both a NAME and an EX.
        If qustion.IndexOf("NAME") >= 0 And qustion.IndexOf("EX") >= 0 Then
            Dim nameListIndex As Integer = 0
            Dim exprListIndex As Integer = 0
            For Each sent As String In qustion.Split(" ")
                sEx = sent
                ' NAMES, NAMED and NAMEP are stripped first so they do not count as NAMEn slots.
                sEx = sEx.Replace("NAMES", "")
                sEx = sEx.Replace("NAMED", "")
                sEx = sEx.Replace("NAMEP", "")
                Dim oldList As ArrayList = replacedVars("NAME")
                Do
                    Dim numArrays As Integer = 1
                    Do
                        If sEx.IndexOf("NAME") >= 0 Then
                            ' In an equation token each NAMEn slot found takes the next name from
                            ' the NAME list, wrapping to the first when the list runs out; outside
                            ' equations the NAMEs are stripped and the index moves on by one per
                            ' pass.
                            If sEx.IndexOf("=") >= 0 Then
                                Dim trcreplace As String = sEx
                                sEx = sEx.Replace("NAME" & numArrays, "")
                                If trcreplace <> sEx Then
                                    If oldList.Count <= nameListIndex Then
                                        nameListIndex = 0
                                    End If
                                    nameList.Add(oldList(nameListIndex))
                                    nameListIndex += 1
                                End If
                            Else
                                sEx = sEx.Replace("NAME", "")
                                nameListIndex += 1
                            End If
                        End If
                        numArrays += 1
                    Loop Until numArrays > 5

                Loop Until sEx.IndexOf("NAME") < 0
                oldList = replacedVars("EX")
                ' EXn slots take the EX originals in order with no wrap-around; outside equations
                ' the index moves on by one per pass.
                Do
                    Dim numE As Integer = 1
                    Do
                        Dim ps As String = sEx
                        If sEx.IndexOf("EX") >= 0 Then
                            If sEx.IndexOf("=") >= 0 Then
                                sEx = sEx.Replace("EX" & numE, "")
                                If ps <> sEx Then
                                    exprList.Add(oldList(exprListIndex))
                                    exprListIndex += 1
                                End If
                            Else
                                sEx = sEx.Replace("EX", "")
                                exprListIndex += 1
                            End If
                        End If
                        numE += 1
                    Loop Until numE > 7
                Loop Until sEx.IndexOf("EX") < 0
                ' Tokens with "=" after their first character become the equation templates in
                ' algs.
                If sent.IndexOf("result=") >= 0 Then
                    result = sent
                ElseIf sent.IndexOf("=") > 0 Then
                    algs.Add(sent)
                End If
            Next
            solveList = nameList
            ' remove the name dupes 
            Dim newNameList As New ArrayList
            Dim newNameHash As New Hashtable
            ' Keeps the first occurrence of each name; newNameHash starts as an identity map,
            ' which the merge below points at a canonical name.
            For Each n As String In solveList
                If Not newNameList.Contains(n) Then
                    newNameList.Add(n)
                    newNameHash.Add(n, n)
                End If
            Next

            Dim namePairs As New Hashtable

            ' Names are merged only when there are more distinct names than equations.
            If newNameList.Count > algs.Count Then
                Dim onlyOne As New ArrayList
                For Each p As String In "her,your,his,my,i,she,he".Split(",")
                    onlyOne.Add(p)
                Next
                ' A pronoun or possessive (her, your, his, my, i, she, he) is pointed at the last
                ' other name that does not contain one of those words followed by a space, and he
                ' and she are then pointed at the first entry that is neither. A multi-word name
                ' such as "his son" points at a listed name equal to one of its words, and a name
                ' equal to another plus "s" points at that one, e.g. "moms" to "mom".
                For Each p As String In newNameList
                    If onlyOne.Contains(p) Then
                        For Each p2 As String In newNameList
                            Dim allbutsingle As Boolean
                            If p <> p2 Then
                                allbutsingle = False
                                For Each os As String In onlyOne
                                    If p2.IndexOf(os & " ") >= 0 Then
                                        allbutsingle = True
                                    End If
                                Next
                                If Not allbutsingle Then
                                    newNameHash(p) = p2
                                End If
                            End If
                        Next
                        If p = "he" Or p = "she" Then
                            For Each p2 As String In newNameList
                                If p2 <> "he" And p2 <> "she" Then
                                    newNameHash(p) = p2
                                    Exit For
                                End If
                            Next
                        End If
                    ElseIf p.IndexOf(" ") > 0 Then
                        For Each p2 As String In newNameList
                            If (" " & p & " ").IndexOf(" " & p2 & " ") >= 0 And p2 <> p Then
                                newNameHash(p) = p2
                            End If
                        Next
                    Else
                        For Each p2 As String In newNameList
                            If p2 <> p And p = p2 & "s" Then
                                newNameHash(p) = p2
                            End If
                        Next
                    End If
                Next
            End If
            Dim algCount As Integer = 0
            ' Each distinct target gets the next capital letter from A, in the hash's enumeration
            ' order; two targets give A and B.
            For Each pStr As String In newNameHash.Keys
                If Not namePairs.Contains(newNameHash(pStr)) Then
                    namePairs.Add(newNameHash(pStr), Chr(65 + algCount))
                    algCount += 1
                End If
            Next

            ' When there are fewer name slots than people times equations, the list is appended to
            ' itself once; solveList and nameList are the same list, so both grow. E.g. 3 names, 2
            ' people and 2 equations: 3 < 4, so the list becomes 6 long.
            If solveList.Count < namePairs.Count * algs.Count Then
                Dim bestList As ArrayList = solveList.Clone
                For Each p As String In bestList
                    solveList.Add(p)
                Next
            End If

            ' A system is built only when the number of people equals the number of equations.
            If namePairs.Count = algs.Count And solveList.Count >= namePairs.Count Then
                ' Any exception while filling or solving is caught and dropped, leaving only the
                ' steps added so far.
                Try
                    Dim holdIndex As Integer = 0
                    Dim mergedArray As New ArrayList
                    For Each coup As String In algs
                        Dim ahold As String = coup

                        ' Each pass fills NAMEi with the letter of the next name's target, up to
                        ' NAME5. NAMESPLUSEX1 is tested before NAMES because it begins with NAMES.
                        ' The group forms expand over all letters: NAMES to "+A+B", NAMESPLUSEX1
                        ' to "+A+EX1+B+EX1", and NAMEP to "A*B".
                        For i As Integer = 1 To 5
                            If ahold.IndexOf("NAME") >= 0 Then
                                Dim tincrase As String = ahold
                                ahold = ahold.Replace("NAME" & i, namePairs(newNameHash(solveList(holdIndex))))
                                If ahold <> tincrase Then
                                    holdIndex += 1
                                ElseIf ahold.IndexOf("NAMESPLUSEX1") >= 0 Then
                                    Dim newEq As String = ""
                                    For Each k As String In namePairs.Keys
                                        newEq = newEq & "+" & namePairs(k) & "+EX1"
                                    Next
                                    ahold = ahold.Replace("NAMESPLUSEX1", newEq)
                                ElseIf ahold.IndexOf("NAMES") >= 0 Then
                                    Dim newEq As String = ""
                                    For Each k As String In namePairs.Keys
                                        newEq = newEq & "+" & namePairs(k)
                                    Next
                                    ahold = ahold.Replace("NAMES", newEq)
                                ElseIf ahold.IndexOf("NAMEP") >= 0 Then
                                    Dim newEq As String = ""
                                    For Each k As String In namePairs.Keys
                                        newEq = newEq & namePairs(k) & "*"
                                    Next
                                    newEq = newEq.TrimEnd("*")
                                    ahold = ahold.Replace("NAMEP", newEq)
                                Else
                                    mergedArray.Add(ahold)
                                    Exit For
                                End If
                            Else
                                mergedArray.Add(ahold)
                                Exit For
                            End If
                        Next
                    Next
                    ' EXn slots are filled with the EX originals in order across all equations;
                    ' holdIndex counts from 1.
                    solveList = exprList
                    holdIndex = 1
                    algs = New ArrayList
                    Dim eqs As String = ""
                    For Each eq As String In mergedArray

                        For i As Integer = 1 To solveList.Count
                            If holdIndex > solveList.Count Then Exit For

                            Dim oeq As String = eq
                            eq = eq.Replace("EX" & i, solveList(holdIndex - 1))
                            If oeq <> eq Then
                                holdIndex += 1
                                If holdIndex > solveList.Count Then Exit For
                            End If

                        Next
                        eqs = eqs & eq & ","
                        algs.Add(eq)
                    Next

                    If eqs <> "" Then
                        eqs = eqs.TrimEnd(",")

                        ' The comma-joined equations are added as a step, then the solver's
                        ' substitution steps are merged in.
                        Dim eso As New EquationSystemOper(eqs, New ProblemInfo)
                        sh.add(eqs, "", 2, "", "", False, False, False)
                        sh.merge(eso.solveSubstitution)
                    End If
                Catch ex As Exception

                End Try
            ElseIf solveList.Count > algs.Count Then

            End If
        End If
        Return sh
    End Function


    ''' <summary>
    ''' Lowercases and normalizes an age problem, tags names, possessives, people words and
    ''' expressions, applies the reduce rules and then the age rules, and returns the tagged text.
    ''' replacedVars is reset first so its lists hold this problem only.
    ''' </summary>
    Public Function newTranslateAge(ByVal out As String) As String
        replacedVars = New Hashtable

        out = out.ToLower
        out = cleanTags(out)
        out = Text.RegularExpressions.Regex.Replace(out, "_", " _ ")
        out = out.Replace("the ", " ")
        out = out.Replace(" a ", " ")
        ' Periods and commas become spaces, so the problem is one token stream with no sentence
        ' breaks.
        out = out.Replace(".", " ")
        out = out.Replace(",", " ")
        out = out.Replace(" yrs ", " years ")
        out = out.Replace(" age ", " ")
        out = out.Replace("  ", " ")
        out = out.Replace(" he'll ", " he will ")
        out = out.Replace(" she'll ", " she will ")
        out = out.Replace(" i'll ", " i will ")
        out = out.Replace(" only ", " ")
        out = out.Replace(" ever ", " ")
        out = out.Replace(" then ", " than ")
        out = out.Replace(" there ", " their ")
        out = out.Replace(" thier ", " their ")
        out = out.Replace(" years' time ", " years ")
        out = out.Replace(";", " ")
        Dim temp As String
        ' Literal "num" and "ex" tokens become the EX tag; every token, the last included, is
        ' followed by a space.
        For Each st As String In out.Split(" ")
            If st = "num" Then
                temp = temp & "EX"
            ElseIf st = "ex" Then
                temp = temp & "EX"
            Else
                temp = temp & st
            End If
            temp = temp & " "
        Next
        out = temp
        ' With noSymbol set, rule results go in as bare tags rather than @...& spans.
        noSymbol = True
        out = replaceNumbers(out)
        out = preTransform(out)
        ' replaceNames runs before transformProb, so names are already tags when expressions are
        ' classified.
        out = replaceNames(out)
        out = transformProb(out)

        ' Any NUM tag is renamed EX, so the reduce and age rules see one expression tag.
        out = out.Replace("NUM", "EX")
        out = translateCat(out, "reduce")
        saveOut = out

        out = translateCat(out, "age")

        Return out
    End Function

    ''' <summary>
    ''' Tags each space-separated word: given names and subject pronouns become NAME, possessives
    ''' POS and relation words PEOPLE, each also accepted with "s" appended. The word, with any "'s"
    ''' removed, is appended to replacedVars under its tag; e.g. "mom's" becomes PEOPLE and stores
    ''' "mom".
    ''' </summary>
    Public Function replaceNames(ByVal out As String) As String
        Dim tstring, newT As String
        If names.Count = 0 Then
            For Each tstring In listNames.Split(",")
                names.Add(tstring)
                names.Add(tstring & "s")
            Next
        End If
        If ppnouns.Count = 0 Then
            For Each tstring In listpPnouns.Split(",")
                ppnouns.Add(tstring)
                ppnouns.Add(tstring & "s")
            Next
        End If
        If prnouns.Count = 0 Then
            For Each tstring In listPronouns.Split(",")
                prnouns.Add(tstring)
            Next
        End If
        If people.Count = 0 Then
            For Each tstring In listPeople.Split(",")
                people.Add(tstring)
                people.Add(tstring & "s")
            Next
        End If
        Dim p1 As String
        For Each tstring In out.Split(" ")
            p1 = tstring
            ' "'s" is removed for lookup and storage only; a word that matches no list keeps its
            ' original form in the output.
            p1 = p1.Replace("'s", "")
            If names.Contains(p1) Then
                newT = "NAME"
            ElseIf ppnouns.Contains(p1) Then
                newT = "POS"
            ElseIf prnouns.Contains(p1) Then
                newT = "NAME"
            ElseIf people.Contains(p1) Then
                newT = "PEOPLE"
            Else
                newT = tstring
            End If
            If newT <> tstring Then
                Dim newVar As ArrayList
                If replacedVars.ContainsKey(newT) Then
                    newVar = replacedVars(newT)
                    newVar.Add(p1)
                Else
                    newVar = New ArrayList
                    newVar.Add(p1)
                    replacedVars.Add(newT, newVar)
                End If
            End If
            replaceNames = replaceNames & newT & " "
        Next
        replaceNames = replaceNames.TrimEnd(" ")
    End Function

    ''' <summary>
    ''' Solves an age problem on the text itself rather than on tags. Numbers are normalized, the
    ''' question is set aside, each person is captured into vars and replaced by a letter, pronouns
    ''' are resolved, and rule rounds wrap translated phrases into @...&amp; spans until the text
    ''' stops changing. When the "=" count matches the number of people, the spans become equations
    ''' and a declaration step is added. EquationSystemOper then solves the equations.
    ''' </summary>
    Public Function ageReduction(ByVal str As String) As StepHolder
        Dim out As String = str
        Dim nameList As New ArrayList
        Dim exprList As New ArrayList
        Dim sh As New StepHolder(Nothing)

        out = replaceNumbers(out)
        out = ageClean(out)
        out = pullQuestion(out)

        Dim old As String
        Dim varsOut As String = out
        varsOut = grabVars(varsOut)
        ' remove the duplicates
        For Each v As String In duplicateVars.Keys
            out = out.Replace(v, duplicateVars(v))
        Next

        'create the enumerated variables
        out = createVars(out)

        out = resolvePronouns(out)

        ' Collapsing spans into placeholders after each round lets the next round's rules match a
        ' translated phrase as a single xx or yy value; the loop ends when a whole round changes
        ' nothing.
        Do
            old = out
            out = replacePhrases(out)
            out = replaceAll(out)
            out = createTmpVars(out)
        Loop While old <> out

        ' Placeholders are expanded back so that each span's text can be read out below.
        out = replaceTmpVars(out)
        Dim out2 As New MathString(out)

        ' One equation per unknown: with any other "=" count, as charCount reports it, the
        ' StepHolder comes back empty.
        If out2.charCount("=") = vars.Count Then
            ' " and " is turned into a sentence break so a compound sentence gives separate
            ' equations.
            out = out.Replace(" and ", ".")
            Dim algs As String = ""
            For Each st As String In Text.RegularExpressions.Regex.Split(out, PUNC)
                Dim retS As String = ""
                Dim lvl As Integer

                ' The characters inside @...& nesting, spaces dropped, form the equation, and the
                ' markers and text outside spans are discarded; e.g. "@{X}=@{Y}+5&&" gives
                ' "{X}={Y}+5".
                For Each c As String In st.ToCharArray
                    If c = "@" Then
                        lvl = lvl + 1
                    ElseIf c = "&" Then
                        lvl = lvl - 1
                    ElseIf lvl > 0 And c <> " " Then
                        retS = retS & c
                    End If
                Next
                algs = algs & (retS) & ","
                retS = ""
            Next
            algs = algs.TrimEnd(",")
            Dim eqs, eqs1 As String
            Dim n1 As String
            ' Each person gets a "Let X represent the age of ..." line, later ones framed by <N>
            ' and <n>, and the braces are stripped from that letter in the equations.
            For Each n As String In vars.Keys
                n1 = CStr(vars(n)).Replace("{", "").Replace("}", "")
                eqs = "Let " & n1 & " represent the age of " & n
                If eqs1 <> "" Then
                    eqs1 = eqs1 & "<N>" & eqs & "<n>"
                Else
                    eqs1 = eqs
                End If
                algs = algs.Replace(vars(n), n1)
            Next
            sh.add(eqs1, "Setup the variable declarations.", 1, "", "", False, False, False)
            sh.add(algs, "Translate the equations.", 1, "", "", False, False, False)
            Dim e As New EquationSystemOper(algs, New ProblemInfo)
            sh.merge(e.solveSubstitution)
        Else

        End If
        Return sh

    End Function
    ''' <summary>
    ''' Keeps the "."-separated pieces that contain a digit, each followed by ".", and stores a
    ''' digit-free piece in question, the last one winning. E.g. "Dad is 40. Son is 8. How old is
    ''' Son" keeps "Dad is 40. Son is 8." and stores " How old is Son". With no digits at all it
    ''' returns Nothing.
    ''' </summary>
    Private Function pullQuestion(ByVal out As String) As String
        For Each s As String In out.Split(".")
            If Text.RegularExpressions.Regex.IsMatch(s, "[0-9]+") Then
                pullQuestion = pullQuestion & s & "."
            Else
                question = s
            End If
        Next
    End Function

    ''' <summary>
    ''' Replaces each vars key in the text with a letter and stores that letter in vars. The first
    ''' three keys, in the table's enumeration order, get {X}, {Y}, {Z} (Chr 88 to 90), and later
    ''' ones get {A}, {B}, and so on (b = 3 gives Chr(65) = A). The keys are copied first so that
    ''' vars is not written while its keys are being enumerated. The replacement is a plain
    ''' substring one, so a key inside a longer word is replaced there too.
    ''' </summary>
    Public Function createVars(ByVal str As String) As String
        Dim out As String = str
        Dim b As Integer
        Dim oneByOne As New ArrayList
        For Each key As String In vars.Keys
            oneByOne.Add(key)
        Next
        Dim varLetter As String
        For Each key As String In oneByOne
            If b <= 2 Then
                varLetter = Chr(88 + b)
            Else
                varLetter = Chr(65 + b - 3)
            End If
            out = out.Replace(key, "{" & varLetter & "}")
            vars(key) = "{" & varLetter & "}"
            b += 1
        Next
        Return out
    End Function

    ''' <summary>
    ''' Classifies each space-separated token and returns the tag string: single letters VAR, "="
    ''' EQ, point lists PT, inequalities INEQ, equations EQ, percents PERCENT, money MONEY, trig
    ''' forms TRIGEX, f(x)= FUNC, f(3) FUNCEV, and numeric or operator text EX; anything else stays
    ''' as written. The order of the branches settles ties, e.g. "x&lt;=5" is INEQ because that test
    ''' comes before EQ.
    ''' </summary>
    Public Function transformProb(ByVal ins As String) As String
        Dim trc, newS, token As String
        Dim input As String = ins
        ' Roots are rewritten to "~" forms, which the EX character classes below accept.
        input = input.Replace("root:3:", "~3:")
        input = input.Replace("root:2:", "~")
        ' Newlines become spaces except when the text holds "table[", where they are kept.
        If input.IndexOf("table[") < 0 Then
            input = input.Replace(vbNewLine, " ")
        End If

        For Each p1 As String In input.Split(" ")
            Dim p2 As String = p1
            p2 = p2.TrimEnd(",")
            If p2 = "logx" Or p2 = "lnx" Then
                trc = "EX"
            ElseIf (p2.EndsWith(".") Or p2.EndsWith(":")) And p2.Length = 2 Then
                trc = "VAR" & p2.Chars(p2.Length - 1)
            ElseIf p2.Length = 1 Then
                ' Single letters other than "a", "I" and "A" become VAR; those three stay as
                ' words.
                If p2 <> "a" And p2 <> "I" And p2 <> "A" And p2 <> "a" Then
                    If Text.RegularExpressions.Regex.IsMatch(p2, "[a-zA-Z]") Then
                        trc = "VAR"
                    ElseIf p2 = "=" Then
                        trc = "EQ"
                    ElseIf p2 <> "." And p2 <> "_" And p2 <> "?" And p2 <> "," Then
                        trc = "EX"
                    Else
                        trc = p2
                    End If
                Else
                    trc = p2
                End If
            ElseIf p2.IndexOf("|") >= 0 Then
                trc = "EX"
            ElseIf p2 = "sin" Or p2 = "cos" Or p2 = "tan" Or p2 = "cot" Or p2 = "csc" Or p2 = "sec" Then ' trig functions
                trc = "EX"
            ElseIf p2.IndexOf(",") > 0 Then     ' check for points
                ' "(1,2),(3,4)" is split into "(1,2) (3,4)" and tagged recursively as "PT PT",
                ' while "A(1,2)" gets a space before "(" and becomes "VAR PT". A lone point makes
                ' no change, so token is set to PT and the loop stops at the next check.
                If Text.RegularExpressions.Regex.IsMatch(p2, "\([\-\+\.\/0-9]*\,[\-\+\.\/0-9]*\)") Then
                    token = p2
                    Do
                        newS = token
                        token = token.Replace("),(", ") (")
                        token = token.Replace(")(", ") (")
                        If token.IndexOf("(") > 0 Then token = token.Insert(token.IndexOf("("), " ")
                        If token <> newS Then
                            token = transformProb(token)
                            Exit Do
                        End If
                        token = "PT"
                    Loop While newS <> token
                    trc = token
                ElseIf p2.IndexOf("=") >= 0 Then  ' check for something like y=5, f(x) = 3x+5, x=3...
                    trc = ""
                    For Each str As String In p2.Split(",")
                        trc = trc & transformProb(str) & " "
                    Next
                ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "[0-9]") Then ' Check for compound expression that are not eq. end in a digit 7(2),9*4(2-1),15/2,7(2),
                    trc = "EX"
                ElseIf p2.IndexOf("[") > 0 Then
                    trc = "EX"
                Else        'expr with the type of sentence
                    trc = p2
                End If
            ElseIf p2.IndexOf("<") >= 0 Or p2.IndexOf(">") >= 0 Then
                trc = "INEQ" 'Inequalities
            ElseIf p2.IndexOf("=") >= 0 Then ' Equations
                trc = "EQ"
            ElseIf p2.IndexOf("%") >= 0 Then ' Percents
                trc = "PERCENT"
            ElseIf p2.IndexOf("$") >= 0 Then
                trc = "MONEY"
            ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "sin|cos|tan|sec|csc|cot") Then
                If p2.IndexOf("=") > 0 Then
                    trc = "TRIGEQ"
                ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "[0-9\+\-\*\[\(\^\~]+") Then
                    trc = "TRIGEX"
                ElseIf p2.Length = 4 And (p2.EndsWith("x") Or p2.EndsWith("T")) Then
                    trc = "TRIGEX"
                Else
                    trc = p2
                End If
                'See if it is a function or an equation
            ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "[\-\+\*]*[0-9]+\.[0-9]+") Then
                trc = "EX"
            ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "[A-Za-z]\([a-z]\)*\=") Then
                trc = "FUNC"
            ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "^[A-Za-z]\([0-9]+\)$") Then
                trc = "FUNCEV"
            ElseIf Text.RegularExpressions.Regex.IsMatch(p2, "[0-9\+\0\*\[\(\^\~\)\]]+") Or p2 = "ln" Or p2 = "log" Then
                If category = "age" Then
                    trc = "EX"
                Else
                    If Text.RegularExpressions.Regex.IsMatch(p2, "^[0-9]+$") Then
                        trc = "EX"
                    Else
                        trc = "EX"
                    End If
                End If
            ElseIf p2.StartsWith("-") Or p2.IndexOf("/") >= 0 Or p2.EndsWith("-") Then    'If it is a expression
                trc = "EX"
            Else        'expression does not fit a tag
                trc = p2
            End If

            ' Only tags listed in EXPRESSIONS keep their originals; a recursive result such as "PT
            ' PT" is not in the list, and the inner call has already stored each point.
            If trc <> p2 Then
                For Each t2 As String In EXPRESSIONS.Split(",")
                    If t2 = trc Then
                        If replacedVars.ContainsKey(t2) Then
                            Dim newE As ArrayList = replacedVars(t2)
                            newE.Add(p2)
                        Else
                            Dim newE As New ArrayList
                            newE.Add(p2)
                            replacedVars.Add(t2, newE)
                        End If
                        Exit For
                    End If
                Next
            End If
            transformProb = transformProb & trc & " "
        Next
        transformProb = transformProb.TrimEnd(" ")
    End Function

    ''' <summary>
    ''' Tags a problem and applies the reduce rules, with no name tagging and no rebuilding; returns
    ''' the tag string.
    ''' </summary>
    Public Function genericTranslation(ByVal str As String) As String
        Dim out As String = str
        out = Text.RegularExpressions.Regex.Replace(out, "_", " _ ")
        noSymbol = True
        out = replaceNumbers(out)
        out = preTransform(out)
        out = transformProb(out)
        out = translateCat(out, "reduce")
        Return out
    End Function
    ''' <summary>
    ''' Rewrites notation so each quantity becomes one space-free token for transformProb: "( 1 , 2
    ''' )" to "(1,2)", ") x (" to ")*(", "f ( x ) =" to "f(x)=", "3 x 4" to "3x4", "2.5 x 10^" to
    ''' "2.5*10^", the mixed number "2 1/2" to "2;1/2", and "5 percent" to "5%".
    ''' </summary>
    Public Function preTransform(ByVal str As String) As String
        Dim out As String = str
        ' if there are ) , ( in the problem make sure the spaces are taken out
        If str.IndexOf(",") > 0 Then
            out = Text.RegularExpressions.Regex.Replace(out, "\( *([\-\+\.\/0-9a-z]+)\ *, *([\-\+\.\/0-9a-z]+) *\)", "($1,$2)")
        End If
        out = out.Replace(") x (", ")*(")
        out = out.Replace(")x(", ")*(")
        If str.IndexOf("=") > 0 Then
            out = Text.RegularExpressions.Regex.Replace(out, "([a-zA-z]) *\( *([a-zA-Z]) *\) *\= *", "$1($2)=")
        End If
        If out.IndexOf(" ") > 0 Then
            If out.IndexOf("x") > 0 Then
                out = Text.RegularExpressions.Regex.Replace(out, "([0-9]) +x +([0-9])", "$1x$2")
                If out.IndexOf("10") > 0 Then
                    out = Text.RegularExpressions.Regex.Replace(out, "([0-9]+)\.([0-9]+) *x *10\^", "$1.$2*10^")
                    out = Text.RegularExpressions.Regex.Replace(out, "([0-9]+) *x *10\^", "$1*10^")
                End If
            End If
            If str.IndexOf("/") > 0 Then
                out = Text.RegularExpressions.Regex.Replace(out, "([0-9]+) ([0-9]+)/([0-9]+)", "$1;$2/$3")
            End If
            If out.IndexOf("percent") > 0 Then
                out = Text.RegularExpressions.Regex.Replace(out, "([0-9]+) percent", "$1%")
            End If
        End If
        Return out
    End Function
    ''' <summary>
    ''' Rewrites a problem in normalized form. It is tagged, the replace, optional problems and
    ''' reduce rules are applied, and the tags are turned back into the original text with commas
    ''' between adjacent equation, inequality and point tags. Vector problems with "S[" are wrapped
    ''' whole in "@" and not translated. When replace or problems rules changed the tags and the
    ''' rebuilt text differs from the input, it is translated again, so the rules keep applying
    ''' until the text settles.
    ''' </summary>
    Public Function breakdown(ByVal str As String, ByVal markProblems As Boolean, ByVal checkProblems As Boolean) As String
        Dim newOut As String = str
        Dim translationDone, addAts As Boolean
        If newOut.IndexOf("matrix") < 0 And newOut.IndexOf("table") < 0 Then
            newOut = newOut.Replace("_", " _ ")
        End If
        If newOut.IndexOf("x") >= 0 And newOut.IndexOf("X") >= 0 Then newOut = newOut.Replace("X", "x")

        noSymbol = True

        newOut = replaceNumbers(newOut)

        newOut = preTransform(newOut)
        If newOut.IndexOf("S[") >= 0 And newOut.IndexOf("=") >= 0 And newOut.IndexOf(",") >= 0 Then
            'vectors
            translationDone = True
            newOut = "@" & newOut.Replace(" ", "") & "@"
        End If
        If Not translationDone Then
            newOut = transformProb(newOut)
            Dim newOut2 As String = newOut
            newOut = translateCat(newOut, "replace")
            If checkProblems Then
                newOut = translateCat(newOut, "problems")
            End If
            ' addAts records whether the replace or problems rules changed anything; reduce rules
            ' alone never start another round.
            If newOut <> newOut2 Then addAts = True
            newOut = translateCat(newOut, "reduce")
            ' mark up ends here
            translatedProb = newOut
            newOut = newOut.Replace("EQ INEQ", "EQ REPLACECOMMA INEQ")
            newOut = newOut.Replace("INEQ EQ", "INEQ REPLACECOMMA EQ")
            ' REPLACECOMMA marks where the rebuilt text needs a comma. "EQ EQ" is replaced twice
            ' because Replace does not look at overlapping text again: "EQ EQ EQ" becomes "EQ
            ' REPLACECOMMA EQ EQ" after one pass and is fully separated after the second.
            newOut = newOut.Replace("EQ EQ", "EQ REPLACECOMMA EQ")
            newOut = newOut.Replace("EQ EQ", "EQ REPLACECOMMA EQ")
            newOut = newOut.Replace("PT PT", "PT REPLACECOMMA PT")
            newOut = newOut.Replace("EQ PT", "EQ REPLACECOMMA PT")
            newOut = newOut.Replace("PT EQ", "PT REPLACECOMMA EQ")

            newOut = rebuildProblem(newOut, markProblems)

            newOut = newOut.Replace(" REPLACECOMMA ", ",")
            newOut = newOut.Replace(" _ ", "_")

            ' The "@" marks are stripped before comparing and recursing, so marking alone does not
            ' cause another round.
            If addAts And newOut <> str Then
                newOut = newOut.Replace("@", "")
                If newOut <> str Then
                    newOut = breakdown(newOut, markProblems, checkProblems)
                End If
            End If
        End If
        Return newOut
    End Function

    ''' <summary>
    ''' Runs replacePhrases and replaceAll under group cat until a full round changes nothing, then
    ''' restores category. cat finds only lines that the constructor kept in data. Restoring
    ''' category matters because baseReplace realigns originals only while category is "reduce".
    ''' </summary>
    Public Function translateCat(ByVal prob As String, ByVal cat As String) As String
        Dim out As String
        Dim tCat As String = category
        out = prob

        Dim newOut As String
        category = cat
        Do
            newOut = out
            out = replacePhrases(out)
            out = replaceAll(out)
        Loop While newOut <> out
        category = tCat

        Return out
    End Function

    ''' <summary>
    ''' Turns rule tokens into regex fragments. Strict mode (False) lets xx and yy match only digits
    ''' and "/", while loose mode also accepts letters and braces, so placeholders like {A} fit. ff
    ''' matches a fraction such as 3/4 and VARn a word that may be in braces. "." is escaped so it
    ''' matches only a period.
    ''' </summary>
    Public Function replacexy(ByVal str As String, Optional ByVal xxAndyyVars As Boolean = False) As String
        If xxAndyyVars Then
            replacexy = str.Replace("xx", "[\{\}A-Za-z0-9\/]+").Replace("yy", "[\{\}A-Za-z0-9\/]+").Replace("ff", "[0-9]+\/[0-9]+").Replace("VAR1", "[\{\}A-Za-z]+").Replace("VAR2", "[\{\}A-Za-z]+").Replace("VAR3", "[\{\}A-Za-z]+").Replace(".", "\.")
        Else
            replacexy = str.Replace("xx", "[0-9\/]+").Replace("yy", "[0-9\/]+").Replace("ff", "[0-9]+\/[0-9]+").Replace("VAR1", "[\{\}A-Za-z]+").Replace("VAR2", "[\{\}A-Za-z]+").Replace("VAR3", "[\{\}A-Za-z]+").Replace(".", "\.")
        End If
    End Function

End Class
