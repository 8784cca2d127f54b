Imports algebra2Solved06

Public Class ZzTest12Probe
    <Fact>
    Public Sub Probe()
        Dim pn As New ProductName(True) With {.isAlgebra2 = True}
        basEffects.ProductInfo = pn
        Dim sw As New IO.StreamWriter("/tmp/t12/out.txt")
        Dim paper As New frmPaper()
        For Each id As String In IO.File.ReadAllText("/tmp/t12/ids.txt").Split(","c)
            Dim subj As New Subject(id.Trim, False, Nothing)
            subj.productInfo = pn
            sw.WriteLine("=== " & id & " title=" & subj.title & " [" & subj.solveMethod & "] ex=" & subj.exampleStyle)
            For lvl As Integer = 1 To 2
                Try
                    Dim ex As New Example(subj)
                    ex.complexity = lvl
                    ex.generatePT()
                    Dim raw As String = ex.exampleProb
                    Dim tagged As String = paper.FixInput(raw, True, False)
                    sw.WriteLine(" raw=" & raw & "  tagged=" & tagged)
                    For Each inp As String In {raw, tagged}
                        Dim t0 As DateTime = Now
                        Dim p As New Problem(inp, 1, subj)
                        p.isPracticeTestProblem = True
                        p.numberOfAltAnswers = 3
                        p.solve()
                        Dim r As StepResults = p.results
                        sw.WriteLine("   in=" & inp & " success=" & p.success & " n=" & r.stepCount & " ans=" & r(r.stepCount) & " pt=" & p.ptProb & " alts=" & If(r.altAnswers Is Nothing, "NULL", String.Join(" | ", r.altAnswers.Cast(Of Object).Select(Function(o) CStr(o)))) & " t=" & (Now - t0).TotalSeconds)
                    Next
                Catch e As Exception
                    sw.WriteLine(" EXC " & e.ToString.Split(vbLf)(0))
                End Try
                sw.Flush()
            Next
        Next
        sw.Close()
    End Sub
End Class
