Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports LybraVb
Imports System.Math
Public Class ClusterProblems
    Private numbers As New ArrayList
    Private counts As New MyHashTable
    Private RBM1, RBM2, RBM3 As RBM
    Private inputKeys As ArrayList
    Private inputFile As String = "C:\Users\devuser\Desktop\Galmevex\Testing\small_list_translated.txt"
    Private inputLength As Integer = 500
    Private secondLayer As Integer = 20
    Private thirdLayer As Integer = 8
    Private lambda As New ArrayList 'this will hold the lambda values for the input RBM
    ''' <summary>
    ''' Placeholder tokens. transformProb emits PT, EQ and EX, and getLambda strips all of them.
    ''' </summary>
    Public Const EXPRESSIONS As String = "EX,EQ,TRIGEQ,PT,FUNC,TRIGEX,PERCENT,INEQ,VAR,NUM,DEC,MONEY,PRE"
    Private averageWords As Single

    Sub New()


        Dim newSR As System.IO.StreamReader = System.IO.File.OpenText("C:\Users\devuser\Desktop\Galmevex\Solved! 2006\translations.txt")
        Dim tr As String
        While newSR.Peek >= 0
            tr = newSR.ReadLine
            ' Only lines starting with "numbers" are kept, for replaceNumbers.
            If tr.StartsWith("numbers") Then
                'put it in the system.
                numbers.Add(tr)
            End If
        End While
        newSR.Close()
    End Sub

    Public Function replaceNumbers(ByVal str As String) As String
        'indetifies which words are acting like numbers in the string

        Dim numX As String
        Dim cur As String = str

        Dim repRegex As New Regex(";;")
        Dim parseArr As String()

        For Each numX In numbers
            ' Field 1 is the word and field 3 its replacement. Field 2 is not read.
            parseArr = repRegex.Split(numX)
            If parseArr(0) = "numbers" Then
                Dim repStr, lenStr As String
                repStr = parseArr(1)
                lenStr = repStr.Substring(0, 1)
                ' Both a capitalised and a lowercase first letter are replaced. Replace also
                ' matches inside longer words.
                cur = cur.Replace(lenStr.ToUpper & repStr.Substring(1), parseArr(3))
                cur = cur.Replace(lenStr.ToLower & repStr.Substring(1), parseArr(3))
            End If
        Next

        Return cur
    End Function
    Public Function train() As ArrayList
        'takes care of the initial training of the math component of the network
        'this will provide the identification component.
        'this will be tested with a list of the most common words in a math paper, in relation to eachother. 
        inputKeys = countEverything()
        ' countEverything has to run first, because createInput reads inputKeys.
        Dim err As ArrayList = train1()


        Return err
    End Function

    Public Function getLambda(ByVal ins As String) As Integer

        Dim prev As String

        Dim curStr As String = ins


        ' Loop until stable, because Replace skips a token whose leading space was eaten by the
        ' previous match. For example "x EX EX y" gives "x EX y" on the first pass and "x y" on
        ' the second, so the result is 2.
        Do
            prev = curStr
            For Each subExp As String In EXPRESSIONS.Split(",")
                curStr = curStr.Replace(" " & subExp & " ", " ")
                curStr = Regex.Replace(curStr, "^" & subExp & " ", "")
                curStr = Regex.Replace(curStr, " " & subExp & "$", "")
                curStr = Regex.Replace(curStr, "^" & subExp & "$", "")
            Next
            curStr = curStr.Replace(" the ", " ")
        Loop Until prev = curStr

        ' Splitting an empty string still yields one element, so the result is never below 1.
        Dim prArr As String() = curStr.Split(" ")

        Return prArr.Length

    End Function

    Public Function train1() As ArrayList
        'train the math cluster classifier
        Dim trainingResults As New ArrayList
        Dim prevE As Single
        Dim errSum As Single

        Dim newSR As System.IO.StreamReader

        Dim line As String

        Dim hTable As New Hashtable
            'this hashtable will store the frequency of each word in relation to those that come after it.

            Dim inputs As New ArrayList
            Dim outputs As New ArrayList
            Dim err As Single


            'we will sequentially read every input sentence.
            'after each sentence upon analysis will be received, do each of the following
            '1. Find the error
            '2. Train the network at the top level, using the math problems themselves, not conversions.


            'now that we are finished with each sentence, we will graph the error, and quit when we see no improvement.
            'upon quitting, we will write the weights to the network. 

            Dim oneLetterWords As New Regex("[A-Za-z]{3,}")


            Dim curLine As String
            Dim i As Integer
            err = 200000
            'initial run.
        Dim trainError As New ArrayList
            ' Training continues from the weights in cluster_weights_1.txt, and each accepted
            ' epoch writes back to the same file.
            RBM1 = New RBM(inputLength, secondLayer, False, True, True)
        ' RBM1 gets the same list instance that countEverything filled.
        RBM1.lambda = lambda
        RBM1.readWeights("C:\Users\devuser\Desktop\Galmevex\Testing\cluster_weights_1.txt")

        For t = 1 To 100
            newSR = System.IO.File.OpenText(inputFile)
                i = 0
            RBM1.RMSE = 0
            While newSR.Peek >= 0
                curLine = newSR.ReadLine.ToLower.Replace("  ", " ")
                ' A line that throws is skipped and not counted in i, so updateWeights only sees
                ' the lines that trained.
                Try

                    line = curLine

                    ' Lines with no run of three ASCII letters are skipped.
                    If oneLetterWords.IsMatch(line) Then
                        inputs = createInput(line)
                        If i > 0 Then errSum = CSng(RBM1.RMSE / i)

                            RBM1.train(inputs, False)

                            i += 1

                        End If

                    Catch ex As Exception
                End Try

                End While

            prevE = CSng(err)
            err = RBM1.RMSE 'the error in the previous run.
            trainError.Add(RBM1.RMSE)
            newSR.Close()
            ' Stop once the error rises or drops by less than 1, but never on the first epoch. err
            ' starts at 200000, and the stage before leaves its last error in err, so each stage's
            ' first comparison is against a stale value. The epoch that triggers the exit is
            ' neither applied nor saved.
            If (err > prevE Or prevE - err < 1) And t > 1 Then Exit For
            RBM1.updateWeights(i)
            RBM1.saveWeights("C:\Users\devuser\Desktop\Galmevex\Testing\cluster_weights_1.txt")
        Next



            RBM2 = New RBM(secondLayer, thirdLayer, False, True, False)
        RBM2.readWeights("C:\Users\devuser\Desktop\Galmevex\Testing\cluster_weights_2.txt")
        'that's our first two layers.
        trainError.Add("RBM2")
        For t = 1 To 50

            newSR = System.IO.File.OpenText("C:\Users\devuser\Desktop\Galmevex\Testing\problem_list_clean_small.txt")
            i = 0
            RBM2.RMSE = 0

            While newSR.Peek >= 0
                curLine = newSR.ReadLine.ToLower.Replace("  ", " ")
                Try

                    line = curLine
                    If oneLetterWords.IsMatch(line) Then
                        ' RBM1 is no longer trained here. RBM2 learns from its predictions on a
                        ' different file from the one RBM1 used.
                        inputs = RBM1.predict(createInput(line), True)
                        RBM2.train(inputs, False)
                        i += 1
                    End If
                Catch ex As Exception

                End Try
            End While

            prevE = CSng(err)
            err = RBM2.RMSE 'the error in the previous run.
            trainError.Add(RBM2.RMSE)
            newSR.Close()
            If (err > prevE Or prevE - err < 1) And t > 1 Then Exit For
            RBM2.updateWeights(i)
            RBM2.saveWeights("C:\Users\devuser\Desktop\Galmevex\Testing\cluster_weights_2.txt")
        Next


        'that's our first three layers.
        'now for the predictor.
        trainError.Add("RBM3")


        ' No saved weights are loaded for this layer. It maps the 8 units of the third layer to
        ' the 2 coordinates.
        RBM3 = New RBM(thirdLayer, 2, False, True, False)
        RBM3.lambda = lambda
        RBM3.linearOut = True
        'I want the RBM to act as a predictor based on the strength of the relationship of the input with the outputs.
        For t = 1 To 50
            newSR = System.IO.File.OpenText("C:\Users\devuser\Desktop\Galmevex\Testing\problem_list_clean_small.txt")
            i = 0
            RBM3.RMSE = 0
            While newSR.Peek >= 0
                curLine = newSR.ReadLine.ToLower.Replace("  ", " ")
                'markers will be identified
                Try
                    ' Only the text after the first ";;;" is used. A line without the separator
                    ' throws, and the Catch skips it without counting it.
                    line = System.Text.RegularExpressions.Regex.Split(curLine, ";;;")(1)
                    line = transformProb(line)

                    If oneLetterWords.IsMatch(line) Then

                        inputs = RBM1.predict(createInput(line), True)
                        'this will give the recognizations.
                        outputs = RBM2.predict(inputs, True)
                        'this will be the recognitions
                        'these will be the coordinates
                        RBM3.train(outputs, False)

                        i += 1
                    End If
                Catch ex As Exception

                End Try
            End While

            prevE = CSng(err)
            err = RBM3.RMSE 'the error in the previous run.
            trainError.Add(RBM3.RMSE)
            newSR.Close()
            If (err > prevE Or prevE - err < 1) And t > 1 Then Exit For
            RBM3.updateWeights(i)

            RBM3.saveWeights("C:\Users\devuser\Desktop\Galmevex\Testing\cluster_weights_3.txt")
        Next
        'so, the math classifier is trained.

        'first, write the answers next to the math problem.

        'we'll be using the already measured problem problem file.
        writeResults()
        Return trainError
    End Function

    Public Function writeResults()

        Dim i As Integer
        Dim answerArr As New ArrayList
        Dim outputs As New ArrayList
        Dim curLine As String
        Dim line As String
        Dim newSR As System.IO.StreamReader
        Dim newsW As System.IO.StreamWriter
        Dim newsW2 As IO.StreamWriter
        'we'll be using the already measured problem problem file.
        Dim oneLetterWords As New Regex("[A-Za-z]{3,}")
        newSR = System.IO.File.OpenText("C:\Users\devuser\Desktop\Galmevex\Testing\problem_list_clean_small.txt")
        i = 0

        ' Deleting first means AppendText starts an empty file each run.
        IO.File.Delete("C:\Users\devuser\Desktop\Galmevex\Testing\results.txt")
        newsW = IO.File.AppendText("C:\Users\devuser\Desktop\Galmevex\Testing\results.txt")

        IO.File.Delete("C:\Users\devuser\Desktop\Galmevex\Testing\results_xy.txt")
        newsW2 = IO.File.AppendText("C:\Users\devuser\Desktop\Galmevex\Testing\results_xy.txt")

        While newSR.Peek >= 0
            Try
                curLine = newSR.ReadLine.ToLower.Replace("  ", " ")
                line = System.Text.RegularExpressions.Regex.Split(curLine, ";;;")(1)

                If oneLetterWords.IsMatch(line) Then
                    line = transformProb(line)
                    Dim res As String = getCoordinates(line)
                    ' Both files get exactly one line per problem written, so they stay
                    ' line-aligned.
                    newsW.WriteLine(res & "        " & line)
                    newsW2.WriteLine(res)
                End If
            Catch ex As Exception

            End Try
        End While
        newsW.Close()
        newsW2.Close()
        newSR.Close()

    End Function

    Public Function getCoordinates(ByVal ins As String) As String

        'defined as a string
        Dim l1 As ArrayList = createInput(ins)
        ' RBM1, RBM2 and RBM3 are only created in train1, so train must have run before this.
        Dim l2 As ArrayList = RBM1.predict(l1, True)
        Dim l3 As ArrayList = RBM2.predict(l2, True)
        RBM3.linearOut = True
        Dim l4 As ArrayList = RBM3.predict(l3, True)
        ' Returned as "x,y".
        Return l4(0) & "," & l4(1)

    End Function


    Public Function charCount(ByVal inp As String, ByVal ch As String) As Integer
        Dim word As String
        For Each word In inp.Split(" ")
            If word = ch Then charCount += 1
        Next
    End Function

    Public Function factorial(ByVal k As Integer) As Long
        ' factorial(0) returns 0 and factorial(1) returns 1. For example factorial(3) is 3*2 = 6.
        factorial = k
        For i = k - 1 To 2 Step -1
            factorial = i * factorial
        Next i
    End Function
    Public Function poisson(ByVal k As Integer, ByVal i As Integer) As Single
        If k < 0 Then
            Return 0
        ElseIf k > 6 Then
            Return 1
        End If
        Dim lam As Single = CSng(lambda(i))
        ' The sum starts at d = 1, so k = 0 gives 0. With lam = 1 and k = 1 this is e^-1, about
        ' 0.368, the chance of returning 1. lambda must already hold index i.
        For d As Integer = 1 To k
            poisson = CSng(poisson + (lam ^ d) / factorial(d))
        Next d
        poisson = CSng(poisson * Math.Exp(CDbl(-1 * lam)))
        Dim r As Single = Rnd()
        If r <= poisson Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Function createInput(ByVal l As String) As ArrayList
        'the purpose of this function is to add words if they are present.
        l = l.ToLower.Replace(",", "").Replace(".", "")
        Dim words As String() = l.Split(" ")

        Dim m As New ArrayList
        Dim k As String
        Dim i As Integer
        ' Gives one 0/1 entry per key, in inputKeys order. inputKeys is empty until train has
        ' called countEverything.
        For Each k In Me.inputKeys
            ' IndexOf only pre-filters on substrings. charCount then needs a whole space-separated
            ' token, so "are" inside "square" still adds 0.
            If l.IndexOf(k & "") >= 0 Then
                i = charCount(l, k)
                If i > 0 Then
                    m.Add(1)
                Else
                    m.Add(0)
                End If
            Else
                m.Add(0)
            End If
            i += 1

        Next

        Return m

    End Function
    Public Function countEverything() As ArrayList
        'You'll need the files

        'clean_text_problems_well_formed.txt
        'clean_text_questions_well_formed.txt
        'well_formed_text_problems.txt

        Dim newSR As System.IO.StreamReader = System.IO.File.OpenText(inputFile)
        Dim line As String
        Dim count As Integer 'will count the number of lines.
        Dim hTable As New Hashtable
        'this hashtable will store the frequency of each word in relation to those that come after it.
        Dim inputKeys As New ArrayList
        'we'll be using these guys to determine reoccuring patterns in the speech of the instructor.
        'We'll put in the top words of the overall thing.

        'What I'd like here is a hasthable with the word as a key

        Dim oneLetterWords As New Regex("[A-Za-z]{3,}")
        'this is our regex for labeling a onle letter word
        Dim sorted As ArrayList


        Dim topK As New ArrayList
        'and its stored value will be a count of the number of times that word occurred in the dataset. 
        'first, let's separate all the words

        Dim words As String()
        Dim word As String
        Dim vInd As Integer

        Dim m As Long
        Dim t As Integer

        Try
            While newSR.Peek >= 0
                line = newSR.ReadLine

                words = line.Split(" "c)
                For Each word In words
                    word = word.Replace(",", "").Replace(".", "").ToLower

                    'okay, now that all the words are separated, we can analyze each as a word.
                    If (word <> "") And word <> "the" And word <> "a" And word <> "of" Then
                        'this will be different, in that it won't count the reoccurence of words. Its array will only hold single words. 

                        If counts.ContainsKey(word) Then
                            vInd = counts(word)
                            counts(word) = vInd + 1
                        Else
                            counts.Add(word, 1)
                        End If

                    End If

                    t += 1

                Next

                count += 1 'line read

            End While

            sorted = counts.sortValues(True)

            'sorted is a basic structure, the sorted words

            For Each word In sorted
                topK.Add(word)
                ' Only the first inputLength entries of the sorted list become keys.
                If topK.Count = inputLength Then Exit For
            Next

            ' VB's / on Integers gives a Double, so an empty file yields NaN here, not an
            ' exception. t counts every token, including the skipped ones. For example 1000 tokens
            ' over 50 lines gives 20.
            averageWords = CType(t / count, Single)

            Dim v As Single

            'the topK set does not contain all words necessarily.
            For Each s As String In topK
                ' Occurrences per line, for example 30 occurrences over 60 lines gives 0.5. lambda
                ' lines up index for index with topK.
                v = CType(counts(s) / count, Single)
                lambda.Add(v)
            Next

        Catch ex As Exception

        End Try
        newSR.Close()


        Return topK
    End Function

    Public Function transformProb(ByVal ins As String) As String

        'this will transform the given problem to reflect the syntactic and regex expressions needed to perform triage.
        Dim prob As String = ins
        Dim exRegex As New Regex("")

        'change the roots here to the symbols,
        prob = replaceNumbers(prob)
        ' Roots are rewritten before periods turn into spaces and before the split into tokens.
        prob = prob.Replace("root:3:", "~3;")
        prob = prob.Replace("root:2:", "~")
        prob = prob.Replace(".", " ")
        Dim adds As String
        For Each sW As String In prob.Split(" "c)

            ' The order of the tests matters. "(13,17)" would also match the expression class, and
            ' "x=2" would too, so points and equations are tested first. Any other single
            ' character, such as "x", becomes EX.
            If Regex.IsMatch(sW, "\([0-9]+\,[0-9]+\)") Then
                'point is bpoints. (13,17)
                adds += "PT"
            ElseIf Regex.IsMatch(sW, "\=") Then
                'equation is the same thing. 
                adds += "EQ"

            ElseIf Regex.IsMatch(sW, "[0-9\+\0\*\[\(\^\~]+") Then
                adds += "EX"
            ElseIf Regex.IsMatch(sW, "sin|cos|tan|sec|csc|cot") Then
                adds += "EX"

            ElseIf sW.Length = 1 Then

                If sW <> "a" And sW <> "I" And sW <> "A" And sW <> "a" Then
                    adds += "EX"
                Else
                    adds &= sW
                End If
            Else
                adds &= sW
            End If

            adds &= " "

        Next

        Dim curStr As String = adds
        Dim prev As String

        ' Repeat until nothing changes, because Replace does not catch overlapping matches. For
        ' example "solve EX EX EX EQ EX " becomes "solve EX EQ " after one pass and "solve EQ "
        ' after the next.
        Do
            prev = curStr
            curStr = curStr.Replace("  ", " ")
            curStr = curStr.Replace("EX EX", "EX")
            curStr = curStr.Replace("EX EQ", "EQ")
            curStr = curStr.Replace("EQ EX", "EQ")
        Loop Until prev = curStr

        Return curStr

    End Function
    Public Function identifyItems(ByVal prob) As ArrayList

    End Function

End Class
