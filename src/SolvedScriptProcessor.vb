' Runs a small script language whose statements are separated by ":::", turning the script into a
' StepHolder of solution steps. process walks the statements, holding loop and conditional bodies
' as text until their closing line and then calling itself on that body. Lines with "&" go to
' pullFunction, which sends calc, solve, simplify and general calls through processFunction into a
' solved Problem. All calls share one variable table, seeded with $expr0, $expr1 and so on from
' the problem text and updated by assignments and loops, so values set earlier are seen by every
' later line and nested body.
Imports System.Text.RegularExpressions

Public Class SolvedScriptProcessor

    Dim probIn As String
    Dim words As ArrayList
    ''' <summary>
    ''' Names, kept with their "$" as written in the script, map to their current text; the table
    ''' lives on the instance, so recursive process calls read and write the same values.
    ''' </summary>
    Dim variables As New Hashtable
    ''' <summary>
    ''' Carries the product name given to the constructor into every Problem and EquationOper built
    ''' here.
    ''' </summary>
    Dim probInfo As New ProblemInfo

    Sub New(ByVal productInfo As basEffects.ProductName)
        probInfo.pName = productInfo
    End Sub

    ''' <summary>
    ''' Steps from every branch and every recursive call on a body are merged into one StepHolder in
    ''' script order. Hashtable.Add throws on an existing key and counter restarts at 0 on each
    ''' call, so prob can be given only once per instance.
    ''' </summary>
    Function process(ByVal script As String, Optional ByVal prob As String = "") As StepHolder
        'pulls out variables
        Dim endStepHolder As New StepHolder(Nothing)
        Dim counter, ifCount As Integer

        'problem info
        If prob <> "" Then
            Me.probIn = prob
            Dim pb As New ProblemBreakdown(probIn, False)
            words = pb.breakdownWords()

            For Each wrd As WordInfo In words
                If wrd.isProblem Then
                    Dim probs As String = wrd.text
                    ' Text holding "<J>" has its commas hidden so it stays one expression;
                    ' otherwise "2x+3,x-1" yields $expr0 "2x+3" and $expr1 "x-1", with any "$"
                    ' removed from the values.
                    If probs.IndexOf("<J>") >= 0 Then probs = probs.Replace(",", "COMMA")
                    Dim exprList As String() = probs.Split(",")
                    For Each expr As String In exprList


                        probs = probs.Replace("COMMA", ",")


                        Me.variables.Add("$expr" & counter, expr.Replace("COMMA", ",").Replace("$", ""))
                        counter += 1
                    Next
                End If
            Next
        End If

        ' Bodies collected below are rejoined with the same ":::" marker so the recursive call
        ' splits them again.
        Dim rgx As New Regex("\:\:\:")

        Dim newCommand As String
        Dim condStr, eq1, eq2, varStr As String

        Dim forStr As String

        Dim ifStr, elseStr As String
        Dim inFor As Boolean
        Dim isElse As Boolean

        For Each line As String In rgx.Split(script)

            'pulls out white space
            newCommand = line.TrimStart(" ")
            newCommand = newCommand.TrimEnd(" ")

            ' Inside a loop every line before the one with &next is only collected; the body runs
            ' once &next is reached.
            If inFor Then
                If newCommand.IndexOf("&next") >= 0 Then
                    Dim counterInt, eq1int As Integer
                    ' The bounds were substituted when the &for line was read and are converted to
                    ' integers here; for "&for $i=1 to 3" the body is processed three times, with
                    ' $i set to 1, 2 and 3.
                    counterInt = eq1
                    eq1int = eq2

                    For counterInt = counterInt To eq1int
                        changeVariable(varStr, counterInt)
                        endStepHolder.merge(process(forStr))
                    Next

                    inFor = False
                    forStr = ""

                Else
                    forStr &= newCommand & ":::"
                End If
            ElseIf ifCount > 0 Then
                'if statement
                If newCommand.IndexOf("&if") >= 0 Then ifCount += 1
                ' Nested &if and &end if lines raise and lower ifCount and stay in the collected
                ' text, so an inner block reaches the recursive call whole; only the outer &end
                ' if, which brings the count to zero, evaluates the condition.
                If newCommand.IndexOf("&end if") >= 0 Then
                    ifCount -= 1
                    If ifCount = 0 Then
                        Dim cond As Boolean = False

                        condStr = updateVariables(condStr)
                        Dim eqStr As New EquationStr(condStr)

                        ' A plain "=" compares both sides as text after substitution, so "$a=3"
                        ' with $a set to "3" holds; any other relation is solved by EquationOper
                        ' and holds only when the result is always true.
                        If eqStr.equal = "=" Then
                            If eqStr.leftSide.str = eqStr.rightSide.str Then cond = True
                        Else
                            Dim s As StepHolder = New EquationOper(eqStr.str, probInfo, "x", False, False, False, False, False, False).solve(False, False, False, False, False, False)

                            If s.alwaysTrue Then cond = True
                        End If

                        ' When the condition holds, the lines collected before &else run;
                        ' otherwise the lines after it run.
                        If cond Then 'condition
                            endStepHolder.merge(process(elseStr))
                        Else
                            endStepHolder.merge(process(ifStr))
                        End If
                        elseStr = ""
                        ifStr = ""
                        isElse = False
                    End If
                End If
                ' &else switches collection only at depth one, so an &else inside a nested block
                ' stays part of the text.
                If ifCount = 1 And newCommand.IndexOf("&else") >= 0 Then
                    isElse = True
                ElseIf isElse Then
                    ifStr &= newCommand & ":::"
                ElseIf ifCount > 0 Then
                    elseStr &= newCommand & ":::"
                Else

                End If

            Else

                ' Top-level lines are tried in this order: loop start, conditional start, other
                ' "&" calls, lines with variables, then plain text.
                If newCommand.IndexOf("&for") >= 0 Then
                    Dim tempfor As String = newCommand.Replace("&for", "")
                    ' From " $i=1 to 3" the name is " $i", trimmed later by changeVariable, and
                    ' the bounds are split on " to ".
                    varStr = tempfor.Split("=")(0)
                    eq1 = updateVariables(tempfor.Split("=")(1).Replace(" to ", "?").Split("?")(0))
                    eq2 = updateVariables(tempfor.Split("=")(1).Replace(" to ", "?").Split("?")(1))
                    inFor = True
                ElseIf newCommand.IndexOf("&if") >= 0 Then
                    ifCount += 1
                    ' Spaces are removed from the condition, which is substituted only when the
                    ' matching &end if arrives.
                    condStr = newCommand.Replace("&if", "").Replace(" ", "")
                ElseIf newCommand.IndexOf("&") >= 0 Then
                    Dim s As Char() = newCommand.ToCharArray

                    'variable change

                    newCommand = newCommand.TrimStart(" ")

                    ' Matches assignments such as "$x = &calc(2+3);", splitting at "= &" and
                    ' putting back the "&" that the split removes.
                    Dim rgx2 As New Regex("\= *\&")
                    If rgx2.IsMatch(newCommand) Then
                        Dim eq() As String = rgx2.Split(newCommand)
                        ' A calc result only sets the variable; other calls also add their steps
                        ' to the output and store the right side of the last output step.
                        If eq(1).IndexOf("calc") >= 0 Then
                            Dim stepVal As StepHolder = pullFunction("&" & updateVariables(eq(1)))
                            changeVariable(eq(0), New EquationStr(stepVal.last).rightSide.str)
                        Else
                            endStepHolder.merge(pullFunction("&" & updateVariables(eq(1))))

                            changeVariable(eq(0), New EquationStr(endStepHolder.last).rightSide.str)
                        End If
                    Else
                    endStepHolder.merge(pullFunction(newCommand))
                    End If

                ElseIf newCommand.IndexOf("$") >= 0 Then
                    ' An "=" after the first character makes this a plain assignment whose value
                    ' is substituted before storing; a "$" line without one is shown with its
                    ' variables replaced.
                    If newCommand.IndexOf("=") > 0 Then
                        Dim eq() As String
                        eq = newCommand.Split("=")
                        Me.changeVariable(eq(0), Me.updateVariables(eq(1)))
                    Else
                        endStepHolder.add(Me.updateVariables(newCommand), "", 2, "", "", False, False, False)
                    End If
                ElseIf newCommand <> "" Then
                    ' Lines with no "&" or "$" become text-only steps unchanged.
                    endStepHolder.add(newCommand, "", 2, "", "", False, False, False)
                    endStepHolder.setLastAsTextOnly()
                End If

            End If
        Next
        Return endStepHolder
    End Function
    Sub changeVariable(ByVal var As String, ByVal val As String)
        ' Names are trimmed so " $i" and "$i" match; the value is substituted when assigned, so
        ' later changes to the variables it used do not alter it.
        var = var.TrimStart(" ")
        var = var.TrimEnd(" ")
        If variables(var) Is Nothing Then
            variables.Add(var, updateVariables(val))
        Else
            variables(var) = updateVariables(val)
        End If
    End Sub
    ''' <summary>
    ''' Keys are replaced as plain substrings, longest first, so a name that is a prefix of another,
    ''' such as $expr1 inside $expr10, does not replace part of the longer name.
    ''' </summary>
    Function updateVariables(ByVal ins As String) As String
        Dim key As String
        For Each key In variables.Keys.Cast(Of String)().OrderByDescending(Function(k) k.Length)
            ' Replacements run one after another, so a substituted value that contains a key
            ' handled later in the loop is expanded again.
            ins = ins.Replace(key, variables(key))
        Next

        Return ins
    End Function
    Function pullFunction(ByVal func As String) As StepHolder
        Dim endStepHolder As New StepHolder(Nothing)

        ' s decides the path: above 1 the text is scanned as nested calls, otherwise a single call
        ' is dispatched by name.
        Dim s As Integer = New MathString(func).charCount("&")
        Dim i As Integer
        Dim c As String
        Dim sc As Char() = func.ToCharArray()
        Dim sT As String
        Dim cT As String
        Dim endT As String
        Dim loops As Integer
        ' loops tracks depth, rising at each "&" and falling at each ";"; characters at depth s go
        ' to cT, those before it to sT and those after it to endT, and the scan stops at the ";"
        ' that brings the depth back to s - 1.
        If s > 1 Then
            Do
                c = sc(i)
                func &= c
                i += 1
                If c = "&" Then
                    loops += 1
                ElseIf c = ";" Then
                    loops -= 1
                End If
                If loops = s Then
                    cT &= c
                ElseIf cT = "" Then
                    sT &= c
                Else
                    endT &= c
                End If
            Loop Until c = ";" And loops = s - 1
        Else
            'Single Functions
            If func.IndexOf("&general") >= 0 Or func.IndexOf("&function") >= 0 Then
                endStepHolder.merge(processFunction(func))
            ElseIf func.IndexOf("&calc") >= 0 Then
                ' calc becomes a simplify run of which only the last step is kept, as one
                ' text-only step.
                Dim tempSH As StepHolder = processFunction(func.Replace("&calc(", "&general(simplify "))
                endStepHolder.add(tempSH.last, "", 2, "", "", False, False, False)
                endStepHolder.setLastAsTextOnly()
            ElseIf func.IndexOf("&solve") >= 0 Then
                ' solve and simplify differ only in the Subject id passed on.
                Dim tempSH As StepHolder = processFunction(func.Replace("&solve(", "&general("), New Subject("1", False, Nothing))
                endStepHolder.merge(tempSH)
            ElseIf func.IndexOf("&simplify") >= 0 Then
                Dim tempSH As StepHolder = processFunction(func.Replace("&simplify(", "&general("), New Subject("2", False, Nothing))
                endStepHolder.merge(tempSH)
            ElseIf func.IndexOf("&value") >= 0 Then

            ElseIf func.IndexOf("&print") >= 0 Then
                ' The "&print(" prefix and ");" suffix are stripped and the rest is substituted.
                Dim tempFuncVar As String = func.Replace("&print(", "").Replace(");", "")
                endStepHolder.add(updateVariables(tempFuncVar), "", 2, "", "", False, False, False)
                endStepHolder.setLastAsTextOnly()
            ElseIf func.IndexOf("$") >= 0 Then
                Dim key As String
                ' Keys are replaced here in the table's own enumeration order, not longest first
                ' as in updateVariables.
                For Each key In variables.Keys
                    func = func.Replace(key, variables(key))
                Next
                endStepHolder.add(func, "", 2, "", "", False, False, False)
                endStepHolder.setLastAsTextOnly()
            End If

        End If

        Return endStepHolder
    End Function
    Function processFunction(ByVal func As String, Optional ByVal subj As Subject = Nothing) As StepHolder

        Dim prob As New Problem("")
        If func.IndexOf("general") >= 0 Then
            ' The wrapper is removed and variables substituted, leaving only the expression text
            ' for Problem.
            Dim tempFunc As String = func.Replace("&general(", "").Replace(");", "")

            Dim tProb As New Problem("")
            tempFunc = updateVariables(tempFunc)


            ' A caller's Subject replaces the default; only its id is copied, and the product name
            ' comes from probInfo.
            Dim s As Subject = New Subject(5000, False, Nothing)
            If subj IsNot Nothing Then s = New Subject(subj.id, False, Nothing)
            s.productInfo = probInfo.pName
            prob = New Problem(tempFunc, 2, s)
            prob.probInfo = probInfo
            prob.solve()

            Return prob.results.steps
        ElseIf func.IndexOf("function") >= 0 Then
            Dim tempStep As New StepHolder(Nothing)
            Dim tempFunc As String = func.Replace("&function(", "").Replace(");", "")
            If tempFunc.StartsWith("DistRateTime") Then
            Else

            End If

            Return tempStep
     
        Else

        End If

    End Function

End Class
