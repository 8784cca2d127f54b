' Handles the clicks on the control's statistics insert buttons, and each handler passes a
' template string to DoInsert along with a number and a flag. The two table handlers read a row
' count from their text box, check that it is a positive whole number, and build a "G[...]"
' template from it. If the check fails, they show a message through basEffects.FMsgBox instead.
' The other handlers insert fixed words.
Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    Private Sub Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Table.Click
        Dim temp As String = ""

        Dim rows As Integer
        ' The first character and then the whole text are tested here, so CInt below can parse
        ' the whole text.
        If Char.IsNumber(CChar(TableRowValue.Text)) = True AndAlso Integer.TryParse(TableRowValue.Text, rows) Then
            ' A zero count, such as "0", passes the digit tests above but is rejected here, so the
            ' user sees the greater-than-zero message.
            If CInt(TableRowValue.Text) > 0 Then
                ' The first pass writes the "x" label and the second writes "y". Each label is
                ' followed by one comma per row, and a "_" separates the two parts.
                For i As Integer = 1 To 2
                    If i% = 1 Then
                        temp &= "x"
                    Else
                        temp &= "y"
                    End If
                    For i2% = 1 To CInt(TableRowValue.Text)
                        temp &= ","
                    Next

                    If i% = 1 Then
                        temp &= "_"
                    End If
                Next

                ' For 3 rows, temp is "x,,,_y,,," and the inserted text is "G[x,,,_y,,,]".
                DoInsert("G[" & temp & "]", 4, True, "")
            Else
                basEffects.FMsgBox("Please enter a number greater than 0.", MsgBoxStyle.OkOnly, "Insert Table", 1, False)
            End If
        Else
            basEffects.FMsgBox("Please enter a whole number.", MsgBoxStyle.OkOnly, "Insert Table", 1, False)
        End If
    End Sub
    Private Sub Table2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Table2.Click
        Dim temp As String = ""

        Dim rows As Integer
        ' The first character and then the whole text are tested here.
        If Char.IsNumber(CChar(TableRowValue2.Text)) = True AndAlso Integer.TryParse(TableRowValue2.Text, rows) Then
            If CInt(TableRowValue2.Text) > 0 Then
                For i As Integer = 1 To 2
                    If i% = 1 Then
                        temp &= "x"
                    Else
                        ' The layout is the same as in Table_Click except for this second label,
                        ' so 2 rows give "G[x,,_P(x),,]".
                        temp &= "P(x)"
                    End If

                    For i2% = 1 To CInt(TableRowValue2.Text)
                        temp &= ","
                    Next

                    If i% = 1 Then
                        temp &= "_"
                    End If
                Next

                DoInsert("G[" & temp & "]", 4, True, "")
            Else
                basEffects.FMsgBox("Please enter a number greater than 0.", MsgBoxStyle.OkOnly, "Insert Table", 1, False)
            End If
        Else
            basEffects.FMsgBox("Please enter a whole number.", MsgBoxStyle.OkOnly, "Insert Table", 1, False)
        End If
    End Sub
    Private Sub Muxb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Muxb.Click
        ' For each fixed word in this file, the number passed equals the length of the inserted
        ' text, as in 6 for "muxbar".
        DoInsert("muxbar", 6, False, "")
    End Sub
    Private Sub Sigmaxb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sigmaxb.Click
        DoInsert("sigmaxbar", 9, False, "")
    End Sub

    Private Sub xb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xbar.Click
        DoInsert("xbar", 4, False, "")
    End Sub
    Private Sub Permutation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Permutation.Click
        DoInsert("P", 1, False, "")
    End Sub
    Private Sub Combination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combination.Click
        DoInsert("C", 1, False, "")
    End Sub
End Class
