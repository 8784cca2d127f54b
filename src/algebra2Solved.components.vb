' Trains a restricted Boltzmann machine style model with one step of contrastive divergence, and
' rebuilds inputs from it. Each train call samples binary hidden units from an input and rebuilds
' the visible layer through sigmoid units. It then takes hidden probabilities from that rebuild
' and adds both correlations into hv1 and hv2, and the hidden differences into hh. updateWeights
' averages these sums, applies them with rate alpha and clears them, so train calls come before
' each update. Weights and hidden biases go to and from a text file in one fixed order.
Imports System.IO

Public Class RBMf
    Public fc As Integer 'how many hidden units
    ''' <summary>
    ''' Indexed (visible, hidden). The same matrix drives the upward pass in predict and the
    ''' downward pass in generate.
    ''' </summary>
    Public weights(,) As Single
    ''' <summary>
    ''' Per-visible rates read by invPoisson at index i. Nothing in this class fills it.
    ''' </summary>
    Public lambda As ArrayList

    Private hmy, lms As Single

    Public jtheta As Single
    Public a As Single
    Private margin As Single
    Private ic As Integer 'size of input layer
    Private hiddenSigmoid As Boolean
    Public visiblePoisson As Boolean
    Public dw As New ArrayList
    'For input layer -> hidden layer
    'Phase 1: Input nodes sent into hidden nodes (pError)
    'Then check against generated (nError) to base hidden nodes
    Public hv1(,) As Single
    'Phase 2 products
    Public hv2(,) As Single
    Public hh As New ArrayList 'difference of hv1 and hv2 -> weights product
    Public vv As New ArrayList 'difference between original and generated input
    ''' <summary>
    ''' Sum of squared reconstruction errors added by train. Nothing in this class resets it.
    ''' </summary>
    Public RMSE As Double

    Public alpha As Single = 0.1
    Public linearOut As Boolean

    ''' <summary>
    ''' One bias per hidden unit. Visible units get no bias in generate.
    ''' </summary>
    Public biasesh() As Single

    ''' <summary>
    ''' ReDim leaves weights and biases at zero, so noweight gives an all-zero model that
    ''' readWeights can fill.
    ''' </summary>
    Sub New(ByVal inputLayer As Integer, ByVal hiddenLayer As Integer, ByVal noweight As Boolean, ByVal hiddenLayerSigmoid As Boolean, ByVal visibleLayerReal As Boolean)
        fc = hiddenLayer
        ic = inputLayer
        hiddenSigmoid = hiddenLayerSigmoid
        'Phase 1: Input nodes sent into hidden nodes
        ReDim weights(ic - 1, fc - 1)
        ReDim hv1(ic - 1, fc - 1) 'input nodes - hidden nodes
        ReDim hv2(ic - 1, fc - 1) 'generated nodes - hidden nodes
        ReDim biasesh(fc - 1)

        If noweight = False Then
            Randomize()
            '1. Start with visible units
            Dim vc As Single
            Dim vi, hi As Integer

            'Initializes weights and biases
            For vi = 0 To ic - 1
                vv.Add(0.0)
                '2 Key stage
                For hi = 0 To fc - 1
                    ' Magnitude in [0, 0.1) with a random sign, so starting weights fall in (-0.1,
                    ' 0.1).
                    vc = Rnd() * 0.1
                    If Rnd() > 0.5 Then vc = -vc
                    weights(vi, hi) = vc
                    hv1(vi, hi) = 0
                    hv2(vi, hi) = 0

                    ' Hidden setup runs only on the first visible row, so hh gets exactly fc
                    ' entries.
                    If vi = 0 Then
                        hh.Add(0.0)
                        biasesh(hi) = 0
                    End If
                Next
            Next
        Else
            For i As Integer = 0 To ic - 1
                vv.Add(0.0)
            Next
            For i As Integer = 0 To fc - 1
                hh.Add(0.0)
            Next
        End If
    End Sub

    Public Function recreateInput(ByVal inp() As Single) As Single()
        ' Uses hidden probabilities rather than samples, so the rebuild is deterministic for a
        ' given model.
        Dim ou() As Single = predict(inp, True)
        Dim temp As ArrayList
        Dim inn() As Single = generate(ou)
        temp = New ArrayList
        Return inn
    End Function

    ''' <summary>
    ''' Writes ic*fc weight lines in visible-major order, then fc bias lines, each rounded to 5
    ''' decimals. The loops use Me.ic because a local shadows the field.
    ''' </summary>
    Public Function saveWeights(ByVal file As String)
        Dim ic As Integer = 0

        Try
            IO.File.Delete(file)
        Catch ex As Exception
            'do nothing
        End Try

        Dim sw As StreamWriter = IO.File.AppendText(file)

        Dim vi, hi As Integer

        For vi = 0 To Me.ic - 1
            For hi = 0 To fc - 1
                sw.WriteLine(Math.Round(weights(vi, hi), 5))
            Next
        Next

        For hi = 0 To fc - 1
            sw.WriteLine(Math.Round(biasesh(hi), 5))
        Next

        sw.Close()
    End Function

    ''' <summary>
    ''' Reads the saveWeights layout line by line as Single. A failure such as a short file is
    ''' swallowed. Values read before it stay, and the rest are unchanged.
    ''' </summary>
    Public Function readWeights(ByVal file As String)
        Try
            Using sw As StreamReader = IO.File.OpenText(file)
                Dim vc As Single
                Dim vi, hi As Integer

                For vi = 0 To Me.ic - 1
                    For hi = 0 To fc - 1
                        vc = sw.ReadLine
                        weights(vi, hi) = vc
                    Next
                Next

                Dim hb As Single
                For hi = 0 To fc - 1
                    hb = sw.ReadLine
                    biasesh(hi) = hb
                Next
                sw.Close()
            End Using
        Catch ex As Exception
            'do nothing
        End Try
    End Function

    ''' <summary>
    ''' Positive statistics pair the sampled binary h1 with the real input. Negative ones pair the
    ''' probabilities h2 with the rebuild res. realVal is not read.
    ''' </summary>
    Public Function train(ByVal v1() As Single, Optional ByVal realVal As Boolean = False)
        'Phase 1: Original input
        Dim h1() As Single = predict(v1)
        'Generate input nodes
        Dim res() As Single = generate(h1)
        Dim h2() As Single = predict(res, True)

        Dim vi, hi As Integer
        For vi = 0 To Me.ic - 1
            ' vv and hh are indexed here and are filled by the constructor.
            vv(vi) = v1(vi) - res(vi)
            If v1(vi) <> res(vi) Then
                RMSE += (v1(vi) - res(vi)) ^ 2
            End If

            For hi = 0 To fc - 1
                hv1(vi, hi) += h1(hi) * v1(vi)
                hv2(vi, hi) += h2(hi) * res(vi)
                ' Hidden differences are per hidden unit, so they are added only on the first
                ' visible row. This counts each sample once.
                If vi = 0 Then
                    hh(hi) += h1(hi) - h2(hi)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' trainingCount should be the number of train calls since the last update. Example: hv1=3,
    ''' hv2=1, count 4 and alpha 0.1 give a weight change of 0.1*(0.75-0.25)=0.05.
    ''' </summary>
    Public Function updateWeights(ByVal trainingCount As Integer)
        Dim hdw, i, vi, hi As Integer
        Dim vc As Single
        For hi = 0 To fc - 1
            biasesh(hi) += (alpha * hh(hi) / trainingCount)
            hh(hi) = 0.0
            For vi = 0 To Me.ic - 1
                vc = hv1(vi, hi) / trainingCount - hv2(vi, hi) / trainingCount
                weights(vi, hi) += alpha * vc
            Next
        Next

        Array.Clear(hv1, 0, hv1.Length) 'initializes hidden input to 0
        Array.Clear(hv2, 0, hv2.Length) 'initializes generated values to 0
    End Function

    'Original P(output = 1)
    Public Function sigmoid(ByVal dec As Single) As Single
        Dim outp As Single
        outp = 1 / (1 + Math.Exp(-1 * dec))
        Return outp
    End Function

    ''' <summary>
    ''' Returns 1 with probability sigmoid(dec). For dec = 0, that is about half the time.
    ''' </summary>
    Public Function sigmoidRND(ByVal dec As Single) As Integer
        Dim dic As Single
        dic = sigmoid(dec)
        Dim ra As Single = Rnd()
        If ra <= dic Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Logit clamped, so inputs at or past 0 or 1 return those bounds instead of infinities. 0.5
    ''' gives 0.
    ''' </summary>
    Public Function invSigmoid(ByVal dec As Single) As Single
        Dim t As Single
        If dec >= 1 Then
            t = 1
        ElseIf dec <= 0 Then
            t = 0
        Else
            t = Math.Log(dec / (1 - dec))
        End If
        Return t
    End Function

    ''' <summary>
    ''' For k in 0..6, prob is e^-λ times the sum of λ^ki/ki! for ki from 1 to k, and the result is
    ''' 1 with that probability. λ=1, k=1 gives prob≈0.368. k=0 leaves prob at 0, so the result is
    ''' always 0.
    ''' </summary>
    Public Function invPoisson(ByVal k As Integer, ByVal i As Integer) As Single
        If k < 0 Then
            Return 0
        ElseIf k > 6 Then
            Return 1
        Else
            Dim lambdai As Single = lambda(i)
            Dim prob As Single
            Dim ki As Integer
            For ki = 1 To k
                prob += ((lambdai ^ ki) / (factorial(ki)))
            Next
            prob *= (Math.Exp(-1 * lambdai))

            Dim ran As Single = Rnd()
            If ran >= prob Then
                Return 0
            Else
                Return 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Starts at k and multiplies down to 2, so 4 gives 4*3*2 = 24. Both 1 and 0 give 1.
    ''' </summary>
    Public Function factorial(ByVal k As Integer) As Long
        Dim cc As Long = k
        If k = 0 Then
            Return 1
        End If

        Dim h As Integer
        For h = k - 1 To 2 Step -1
            cc = h * cc
        Next
        Return cc
    End Function

    Public Function generate(ByVal hidden() As Single) As Single()
        Dim t(Me.ic - 1) As Single
        Dim vi, hi As Integer
        Dim sum As Single

        For vi = 0 To ic - 1
            sum = 0

            For hi = 0 To fc - 1
                sum += (weights(vi, hi) * hidden(hi))
            Next

            ' No visible bias, so an all-zero hidden vector rebuilds every visible value as 0.5.
            t(vi) = sigmoid(sum)
        Next

        Return t
    End Function

    'Phase 1 and 2
    Public Function predict(ByVal input() As Single, Optional ByVal realOut As Boolean = False, Optional ByVal addChars As Integer = 0, Optional ByVal realValOut As Boolean = False) As Single()
        ' Holds fc entries plus addChars zero slots at the end. The first true flag picks the
        ' mode: realValOut keeps the raw biased sum, realOut the sigmoid probability, and
        ' otherwise a 0/1 sample. All are rounded to 5 decimals.
        Dim t(fc - 1 + addChars) As Single
        Dim sum As Single

        Dim hi, vi, kf As Integer

        For hi = 0 To fc - 1
            sum = biasesh(hi)
            For vi = 0 To ic - 1
                sum += weights(vi, hi) * input(vi)
            Next

            'sigmoid
            If realValOut Then
                t(hi) = Math.Round(sum, 5)
            ElseIf realOut Then
                t(hi) = Math.Round(sigmoid(sum), 5)
            Else
                t(hi) = Math.Round(sigmoidRND(sum), 5)
            End If
        Next

        If addChars <> 0 Then
            For kf = fc To fc + addChars - 1
                t(kf) = 0
            Next
        End If

        Return t
    End Function
End Class
