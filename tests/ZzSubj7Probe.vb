Imports algebra2Solved06
Public Class ZzSubj7Probe
    Public Shared Function Fix(ByVal s As String) As String
        Dim f As New clsFprint
        Try
            s = f.CheckFinalString(s)
        Catch
        End Try
        s = s.Replace("sqrt", "~").Replace("sqr", "~")
        s = s.Replace("and", "O").Replace("or", "U").Replace("Pi", "`").Replace("pi", "`")
        s = f.InsertMTags(f.InsertETags(f.InsertRTags(f.InsertJTags(f.InsertFTags(f.InsertQMarks(f.InsertAbs(s)), True, True)), True), True))
        Try
            s = f.InsertCTags(s)
        Catch
        End Try
        If s <> "" Then
            s = f.InsertOTags(s, True)
            s = f.InsertSTags(s)
            s = f.InsertNTags(s)
            s = f.AbsCleanup(s)
            s = s.Replace("<I>", "<ZZZ>").Replace("<U>", "<YYY>").Replace("<O>", "<XXX>")
            s = s.Replace("I", "<Z>I<z>").Replace("T", "<Z>T<z>")
            s = s.Replace("U", "<Z>U<z>").Replace("O", "<Z>X<z>")
            s = s.Replace("<XXX>", "<O>").Replace("<YYY>", "<U>").Replace("<ZZZ>", "<I>")
            s = f.InsertSubscript(s)
        End If
        Return s
    End Function
    <Fact>
    Public Sub Probe()
        Dim o As New System.Text.StringBuilder
        Dim p As frmPaper = Nothing
        For Each t As String In System.IO.File.ReadAllLines("/tmp/subj7/in.txt")
            Try
                Dim r As String = t
                r = Fix(t)
                Dim cm As New ChapterMenu(New ProductName, False)
                cm.probIn = r
                Dim l As New List(Of String)
                For Each s As Subject In cm.getUserChoiceList
                    l.Add(s.id & ":" & s.userScreen)
                Next
                o.AppendLine(t & "  =>  " & r & "   cat: " & cm.getCategory & "   | " & String.Join(" / ", l))
                System.IO.File.WriteAllText("/tmp/subj7/out.txt", o.ToString)
            Catch ex As Exception
                o.AppendLine(t & "   EX " & ex.GetType.Name & " " & ex.Message & " " & String.Join(" / ", ex.StackTrace.Split(ChrW(10)), 0, Math.Min(6, ex.StackTrace.Split(ChrW(10)).Length)))
            End Try
        Next
        System.IO.File.WriteAllText("/tmp/subj7/out.txt", o.ToString)
    End Sub
End Class
