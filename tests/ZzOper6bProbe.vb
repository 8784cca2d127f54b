Imports algebra2Solved06
Public Class ZzOper6bProbe
    Private Sub Show(label As String, f As Func(Of StepHolder))
        Dim sb As New System.Text.StringBuilder
        Try
            Dim sh As StepHolder = f()
            sb.AppendLine(label & " => count " & sh.stepCount)
            For i As Integer = 0 To sh.stepCount - 1
                sb.AppendLine("   [" & sh.detailLevel(i) & "] " & vis(sh(i).stepText) & "   || " & vis(sh.explText(i, sh.detailLevel(i))))
            Next
        Catch ex As Exception
            sb.AppendLine(label & " => EXC " & ex.ToString)
        End Try
        System.IO.File.AppendAllText("/tmp/oper6b/probe.txt", sb.ToString)
    End Sub
    Private Function vis(s As String) As String
        If s Is Nothing Then Return "<Nothing>"
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            If AscW(c) < 32 Then sb.Append("{" & AscW(c) & "}") Else sb.Append(c)
        Next
        Return sb.ToString
    End Function
    <Fact>
    Public Sub Probe()
        System.IO.File.WriteAllText("/tmp/oper6b/probe.txt", "")
        Dim probs() As String = {"3x<E>2<e>+2x-5x<E>2<e>+7", "(2x+3)(x-4)", "6x<E>2<e>+11x-10", "x<E>3<e>-8", "(4x<E>3<e>y<E>2<e>)/(2xy)", "<R>50x<E>3<e><r>", "p<E>2<e>-q<E>2<e>"}
        For Each p As String In probs
            Dim pp As String = New Problem(p).addInitialPlusSigns(p)
            Show("simplify " & pp, Function() New PolyOper(pp, New ProblemInfo, False, False, False, True, False, False, False, False, True, False, False, False, False).simplify)
            Show("factor " & pp, Function() New PolyOper(pp, New ProblemInfo).factor)
        Next
        Dim sr As New StepReplacer
        Dim poly As New ComplexPolyStr("+2@sin^2^(x)&+3@sin^2^(x)&+|x-3|")
        Dim replaced As String = sr.replaceOutExpr(poly)
        System.IO.File.AppendAllText("/tmp/oper6b/probe.txt", "replaced " & vis(replaced) & " trig=" & New ComplexPolyStr(replaced).hasTrigSubVars & " vars=" & New ComplexPolyStr(replaced).varList.Count & vbLf)
        Show("replaced simplify", Function() New PolyOper(replaced, New ProblemInfo).simplify)
        Dim ascs As String = "cp " & System.Globalization.CultureInfo.CurrentCulture.Name & " " & System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage & ":"
        For Each code As Integer In New Integer() {127, &H80, &H81, &H8D, &H8F, &H90, &H9D, &H9E, &HAD, &H192, &H3B1}
            Try
                ascs &= " " & code & "->" & Asc(ChrW(code)) & "->" & AscW(Chr(Asc(ChrW(code))))
            Catch ex As Exception
                ascs &= " " & code & "->EXC " & ex.GetType.Name
            End Try
        Next
        System.IO.File.AppendAllText("/tmp/oper6b/probe.txt", ascs & vbLf)
        Dim ign As String = "ignorable:"
        For code As Integer = 1 To 255
            Dim c As String = ChrW(code)
            If "abc".IndexOf(c) >= 0 Or "abc".StartsWith(c) Or String.Compare("a" & c & "b", "ab") = 0 Then ign &= " " & code
        Next
        System.IO.File.AppendAllText("/tmp/oper6b/probe.txt", ign & vbLf)
        Show("root arrange", Function() New PolyOper("+5x~;2;(+2x)~", New ProblemInfo).simplify)
        For Each extra As String In New String() {"+2x|+x-3|", "+3x@log(+x)&+2x@log(+x)&", "+2@sin^+2^(+x)&+3@sin^+2^(+x)&", "+~;2;(+8)~+~;2;(+18)~", "+x~;2;(+12x^+2^)~"}
            Dim ee As String = extra
            Show("simplify " & ee, Function() New PolyOper(ee, New ProblemInfo, False, False, False, True, False, False, False, False, True, False, False, False, False).simplify)
        Next
    End Sub
End Class
