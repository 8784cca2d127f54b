Imports algebra2Solved06
Public Class ZzStr4aProbe
    <Fact>
    Public Sub Probe()
        Dim o As New System.Text.StringBuilder
        For Each t As String In New String() {"+3x^+2^+2x-5x^+2^+7", "+(+2x+3)(+x-4)", "+6x^+2^+11x-10", "+x^+3^-8", "+(+4x^+3^y^+2^)/(+2xy)", "+~;2;(+50x^+3^)~"}
            Dim r As String = ""
            Try
                Dim conv As String = t
                r = conv & " -> "
                r &= New PolyOper(conv, New ProblemInfo).simplify().last
                r &= " | factor: " & New PolyOper(conv, New ProblemInfo).factor().last
            Catch ex As Exception
                r &= "EX " & ex.GetType.Name & " " & ex.Message & " " & String.Join(" / ", ex.StackTrace.Split(ChrW(10)), 0, 4)
            End Try
            o.AppendLine(t & ": " & r)
        Next
        System.IO.File.WriteAllText("/tmp/str4a/probe2.txt", o.ToString)
    End Sub
End Class
