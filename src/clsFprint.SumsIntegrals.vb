Option Strict On
Partial Public Class clsFprint

    '***
    Private Sub fSummation(ByVal getString As String, ByVal printIt As Boolean)
        ' The appended comma makes Split return one more element than there are fields. Index 2
        ' below still needs at least one comma in the input. Example: "r,f,x" becomes four
        ' elements, the last one empty.
        getString = getString & ","
        Dim getString2() As String = getString.Split(CChar(","))
        ' A blank limit becomes a space, so each limit still has one character between the tags.
        If getString2(1) = "" Then getString2(1) = " "
        If getString2(2) = "" Then getString2(2) = " "
        If getString2.Length > 3 Then
            If getString2(3) = "" Then getString2(3) = " "
        End If
        If getString.IndexOf("|<p>") > -1 And printIt Then InSummation = True 'only the first line is "|<p>", 2nd = "|", and 3rd = other number to raise index

        Dim SaveRootX As Single
        ' Despite its name, this saves Y. It is restored at the end for every branch.
        SaveRootX = Y
        ' All sigma geometry hangs off this lowered baseline, 0.85 of a line height down.
        Y = CSng(Y + gr.MeasureString(getString, Font).Height * 0.85)
        If getString2(0) = "sum" Then
            fControl(" ", printIt, False)
            ' The top bar of the sigma sits one full text height above the lowered baseline.
            Dim SigY As Single = Y - gr.MeasureString(getString, Font).Height

            If printIt Then
                '**do the Sigma Sign and Limits
                Dim arbitraryPen As New Pen(whichBrush, 1)
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias 'really important
                Dim thisPen As Pen
                If Font.Name = "GalmevexFont" Then thisPen = New Pen(whichBrush, 2) Else thisPen = New Pen(whichBrush, 1)
                'don't use  Y, which accumulates and depends on the last string
                gr.DrawLine(thisPen, X, SigY, X + gr.MeasureString("--", Font).Width, SigY) 'top
                gr.DrawLine(thisPen, CSng(X + gr.MeasureString("--", Font).Width), CSng(Y - gr.MeasureString(getString, Font).Height), CSng(X + gr.MeasureString("--", Font).Width), CSng(Y - gr.MeasureString(getString, Font).Height * 0.8)) '*back to bottom right (where line was original drawn), but don't come up qute as high
                gr.DrawLine(arbitraryPen, X, SigY, CSng(X + gr.MeasureString("-", Font).Width), CSng(Y - gr.MeasureString(getString, Font).Height * 0.5))  '*make down arrow
                gr.DrawLine(arbitraryPen, CSng(X + gr.MeasureString("-", Font).Width), CSng(Y - gr.MeasureString(getString, Font).Height / 2), X, Y)

                gr.DrawLine(thisPen, X, Y, X + gr.MeasureString("--", Font).Width, Y) 'bottom '!changed to y from SigY
                gr.DrawLine(thisPen, CSng(X + gr.MeasureString("--", Font).Width), Y, CSng(X + gr.MeasureString("--", Font).Width), CSng(Y - gr.MeasureString(getString, Font).Height * 0.2)) '*back to top right (where line was original drawn), but don't come up qute as high
                thisPen.Dispose()
                arbitraryPen.Dispose()
            End If


            Dim SigNextWidth As Single = gr.MeasureString("--", Font).Width

            Dim saveX As Single
            Dim SaveX2 As Single

            If getString2(1).IndexOf("/") = -1 Then
                Y = CSng(Y - gr.MeasureString(getString, Font).Height * 0.2)
            Else
                Y = CSng(Y + gr.MeasureString(getString, Font).Height * 0.1)
            End If
            'they are multiline strings
            saveX = X
            X = saveX + gr.MeasureString("--", Font).Width / 2
            ' The measuring call is not printed. Its X is used as the limit's width to centre the
            ' limit. Example: a "--" width of 20 and a limit width of 10 give a start of X + 10 -
            ' 5.
            X = CSng(X - fControl("<S>" & getString2(1) & "<s>", False, False).X / 2)
            fControl("<S>" & getString2(1) & "<s>", printIt, False) 'under sig

            SaveX2 = X
            ' Remember the lowest point reached so later lines clear the lower limit.
            bottomY = Math.Max(Y, bottomY)
            saveBottomY = Math.Max(Y, saveBottomY)
            SaveRootBottomY = Math.Max(Y, SaveRootBottomY)


            X = saveX 'reset X

            X = X + gr.MeasureString("--", Font).Width / 2
            X = CSng(X - fControl("<S>" & getString2(2) & "<s>", False, False).X / 2)
            Y = CSng(SigY - gr.MeasureString(getString, Font).Height)
            ' A fractional upper limit is lifted another 0.2 of a height so it clears the sigma.
            If getString2(2).IndexOf("/") > -1 Then Y = CSng(Y - gr.MeasureString(getString, Font).Height * 0.2)
            fControl("<S>" & getString2(2) & "<s>", printIt, False) 'over sig
            SaveRootTopY = CSng(Y + gr.MeasureString(getString, Font).Height * 0.8)
            SaveX2 = Math.Max(SaveX2, X)
            ' Continue after whichever is further right: the wider limit or the sigma itself.
            X = Math.Max(SaveX2, saveX + SigNextWidth)
        ElseIf getString2(0) = "bar" Then
            If printIt Then
                fControl(" ", printIt, False)
                If Font.Name = "GalmevexFont" Then
                    gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    Dim thisP As Pen = New Pen(whichBrush, 2)
                    gr.DrawLine(thisP, X, CSng(Y - gr.MeasureString(getString, Font).Height * 1.4), X, CSng(Y + gr.MeasureString(getString, Font).Height * 0.5))
                    thisP.Dispose()
                Else
                    Dim thisP As Pen = New Pen(whichBrush, 1)
                    gr.DrawLine(thisP, X, CSng(Y - gr.MeasureString(getString, Font).Height * 1.4), X, CSng(Y + gr.MeasureString(getString, Font).Height * 0.5))
                    thisP.Dispose()
                End If
            End If
            ' Despite the name, this is an X position. It guarantees an advance of at least one
            ' "." width.
            Dim sigNextWidth As Single = X + gr.MeasureString(".", Font).Width

            Dim saveX As Single = X
            Dim saveY As Single = Y

            Y = CSng(Y - gr.MeasureString(getString, Font).Height * 0.3)
            bottomY = Math.Max(Y, bottomY)
            saveBottomY = Math.Max(Y, saveBottomY)
            SaveRootBottomY = Math.Max(Y, SaveRootBottomY)

            Dim newsaveX As Single = X
            fControl("<S>" & getString2(1) & "<s>", printIt, False) 'under sig
            Dim originalX As Single = X
            X = newsaveX
            ' The upper text is placed 1.9 text heights above the saved baseline.
            Y = CSng(saveY - gr.MeasureString(getString, Font).Height * 1.9)
            fControl("<S>" & getString2(2) & "<s>", printIt, False) 'over sig

            X = CSng(Math.Max(sigNextWidth, Math.Max(X, originalX)))

        Else 'it's squarerootor other root
            If printIt Then
                fControl(" ", printIt, False)
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim thisPen As Pen
                If Font.Name = "GalmevexFont" Then thisPen = New Pen(whichBrush, 2) Else thisPen = New Pen(whichBrush, 1)
                gr.DrawLine(thisPen, CSng(X + gr.MeasureString(".", Font).Width * 0.3), CSng(Y - gr.MeasureString(getString, Font).Height), X, CSng(Y)) 'vertical

                gr.DrawBezier(thisPen, CSng(X + gr.MeasureString(".", Font).Width * 0.3), CSng(Y - gr.MeasureString(getString, Font).Height), CSng(X + gr.MeasureString(".", Font).Width * 0.45), CSng(Y - gr.MeasureString(getString, Font).Height * 1.46), CSng(X + gr.MeasureString(".", Font).Width * 0.65), CSng(Y - gr.MeasureString(getString, Font).Height * 1.46), CSng(X + gr.MeasureString(".", Font).Width * 0.75), CSng(Y - gr.MeasureString(getString, Font).Height * 1.14)) 'down curve then up cur for hook'
                gr.DrawBezier(thisPen, X, Y, CSng(X - gr.MeasureString(".", Font).Width * 0.15), CSng(Y + gr.MeasureString(getString, Font).Height * 0.56), CSng(X - gr.MeasureString(".", Font).Width * 0.3), CSng(Y + gr.MeasureString(getString, Font).Height * 0.56), CSng(X - gr.MeasureString(".", Font).Width * 0.4), CSng(Y + gr.MeasureString(getString, Font).Height * 0.17)) 'back up
                thisPen.Dispose()
            End If

            Dim SigNextWidth As Single = X + gr.MeasureString(".", Font).Width 'precaution in  case "sig" is negative
            Dim saveX As Single = X
            Dim saveY As Single = Y

            Y = CSng(Y - gr.MeasureString(getString, Font).Height * 0.3)
            bottomY = Math.Max(Y, bottomY)
            saveBottomY = Math.Max(Y, saveBottomY)
            SaveRootBottomY = Math.Max(Y, SaveRootBottomY)

            ' With four elements (three input fields), fields 1 and 2 are the body and the
            ' variable, not limits.
            If getString2.Length > 1 Then If getString2.Length <> 4 Then fControl("<S>" & getString2(1) & "<s>", printIt, False) 'under sig
            Dim originalX As Single = X
            ' The upper index starts to the right of the hook drawn above.
            X = CSng(saveX + gr.MeasureString(".", Font).Width * 0.8)
            Y = CSng(saveY - gr.MeasureString(getString, Font).Height * 1.9)
            If getString2.Length > 2 Then If getString2.Length <> 4 Then fControl("<S>" & getString2(2) & "<s>", printIt, False) 'over sig

            X = CSng(Math.Max(SigNextWidth, Math.Max(X, originalX)))
            ' Returns to the original Y so the body prints on the starting line, not at a limit's
            ' height.
            Y = SaveRootX
            If getString2.Length = 4 Then
                fControl(getString2(1), printIt, False)
                fControl(" d" & getString2(2), printIt, False)
            Else
                ' With five or more elements, fields 3 and 4 are the body and the variable after
                ' the limits.
                If getString2.Length > 3 Then fControl(getString2(3), printIt, False)
                If getString2.Length > 4 Then fControl(" d" & getString2(4), printIt, False)
            End If
        End If
        Y = SaveRootX 'reset y to bottom of root for all summations (only AFTER root)!!
        ' With only three input fields, element 3 is the space left by the appended comma.
        If getString2(0) = "sum" And getString2.Length > 3 Then
            ' A small gap of 0.4 of a "-" width separates the sigma from its body.
            X = CSng(X + gr.MeasureString("-", Font).Width * 0.4)
            fControl(getString2(3), printIt, False)
        End If
    End Sub
    '*******
    Private Sub fMixed(ByVal getString As String, ByVal printIt As Boolean)
        ' The input needs at least one comma, or ms(1) is out of range.
        Dim ms() As String = getString.Split(CChar(","))
        fControl(ms(0), printIt, False)
        fControl(ms(1), printIt, False) 'the second string part of the mixed number
    End Sub

    Private Sub fWordProblem(ByVal getString As String, ByVal printIt As Boolean)
        'NOTE: getString would have p extra at this point as  <P>p because it's not subscripted in subroutine     'in the subroutine we don't know if it's the code for next line with line spac<P>|<p>-2,|s<P>|<p>sin30=.5p</p>then <P>1|2Xp to solve for something...<P>6|p, whereas, this is a relic<P>W|p 6,1000,euros
        Dim wordProblem() As String = getString.Split(CChar(","))
        ' The code prefixes are removed so only the problem type is compared.
        Dim procedure As String = wordProblem(0).Replace("<P>|<p>", "").Replace("<P>W|<p>", "") 'get rid of code so we can determine the type of problem
        ' A percent problem needs four fields. Types other than "1" and "sci" print nothing.
        If procedure = "1" Then 'percent problem
            fControl(wordProblem(1) & "% of " & wordProblem(2) & " = " & wordProblem(3), printIt, False)
            'The text of the problem has the numbers set as 6,369%, part 1 = 369 but we don't want them into fcontol (unless we do sin30= upper right corner, etc.
        ElseIf procedure = "sci" Then
            fControl(wordProblem(1) & "*10<E>" & wordProblem(2) & "<e>", printIt, False) 'sci notation
        End If
    End Sub
    '***
    Private Sub fFixedWidth(ByVal getString As String, ByVal printIt As Boolean)
        ' The flag is only set for the duration of this one call.
        FixedWidth = True 'prints Y and X setting but Y not affected
        fControl(getString, printIt, False)
        FixedWidth = False
    End Sub

End Class
