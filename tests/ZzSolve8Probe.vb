Imports algebra2Solved06

Public Class ZzSolve8Probe
    <Fact>
    Public Sub Probe()
        Dim pn As New ProductName(True) With {.isAlgebra2 = True}
        basEffects.ProductInfo = pn
        Dim lines() As String = IO.File.ReadAllLines("/tmp/s8/in.txt")
        Dim sw As New IO.StreamWriter("/tmp/s8/out.txt")
        Dim paper As New frmPaper()
        For Each ln As String In lines
            If ln.Trim = "" Then Continue For
            Dim parts() As String = ln.Split(New String() {" ## "}, StringSplitOptions.None)
            Dim subj As New Subject(parts(0), False, pn)
            subj.productInfo = pn
            Dim det As Integer = 2
            If parts.Length > 2 Then det = CInt(parts(2))
            Dim t0 As DateTime = Now
            sw.WriteLine("=== " & parts(0) & " [" & subj.solveMethod & "] " & parts(1))
            Try
                Dim typed As String = paper.FixInput(parts(1), True, False)
                sw.WriteLine("tagged: " & typed)
                Dim p As New Problem(typed, det, subj)
                p.solve()
                sw.WriteLine("success=" & p.success & " timeout=" & p.timeOut & " count=" & p.results.stepCount & " t=" & (Now - t0).TotalSeconds)
                For i As Integer = 0 To p.results.stepCount
                    sw.WriteLine("  [" & i & "] " & p.results.step(i) & "   || " & p.results.explText(i))
                Next
            Catch ex As Exception
                sw.WriteLine("EXC " & ex.ToString)
            End Try
            sw.Flush()
        Next
        sw.Close()
    End Sub
End Class
