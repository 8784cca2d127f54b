' Handles Quick Insert requests and positions the Quick Insert panel. QIClick runs a fixed chain
' of checks before inserting anything: an optional erase prompt, then the editing context (matrix,
' limit, summation, shape, bracket), then the character before the cursor. Any failed check shows
' a message and exits without inserting. Only when every check passes is the string inserted and
' an undo step recorded. QIAutoHide places the panel either tucked at the bottom left or centred
' over the current page.
Option Strict Off
Option Explicit On
Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    Public Sub QIClick(ByVal getStr As String, ByVal getSpace As Integer, ByVal getDescription As String)
        CType(MdiParent, frmMainSolved).TextBox4.Focus()

        ' The prompt appears only when the panel is set to erase and a problem already exists.
        ' Answering No cancels the whole insert.
        If QI.DoErase And BuildStr.Length > 0 Then
            If FMsgBox("Inserting this object will erase the current problem.  Would you like to continue?", MsgBoxStyle.YesNo, "Quick Insert", 0, False) = MsgBoxResult.No Then
                Exit Sub
            End If

            DoErase(False, False) 'erase current problem if user clicks "yes"
        End If


        If newfPrint.InMatrix And getStr.StartsWith("M[") Then  'Matrix
            FMsgBox("A matrix cannot be inserted here.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
            Exit Sub
        ElseIf (newfPrint.InMatrix Or newfPrint.InLimit Or newfPrint.InSummation Or newfPrint.InShape) And InStr("MLSIBC", getStr.Chars(0)) And getStr.Length > 1 Then 'matrix, matrix, limit, summation, shape, set, constructed set
            FMsgBox("This object cannot be inserted here.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
            Exit Sub
        ElseIf newfPrint.InBracket And InStr("BC", getStr.Chars(0)) And getStr.Length > 1 Then
            FMsgBox("A set cannot be inserted here.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
            Exit Sub
        End If

        Dim TempStart As Integer = CType(MdiParent, frmMainSolved).TextBox4.SelectionStart
        'reason for following code is to restrict from inserting an object where it has no meaning

        If getStr = "()/()" Then 'fixes bug when making a fraction when cursor is placed directly following a #
            Dim tempStr As String
            If TempStart > 0 Then
                tempStr = CType(MdiParent, frmMainSolved).TextBox4.Text
                ' When the cursor directly follows a digit, the empty-parentheses fraction
                ' template is replaced by ";/".
                If Char.IsNumber(tempStr.Chars(TempStart - 1)) Then
                    getStr = ";/"
                End If
            End If
        ElseIf getDescription = "subscript" Then
            ' A subscript needs a letter just before the cursor. At position 0 there is nothing
            ' before it, so the insert is refused.
            If TempStart > 0 Then
                Dim tempStr As String = CType(MdiParent, frmMainSolved).TextBox4.Text
                If Not Char.IsLetter(tempStr.Chars(TempStart - 1)) Then
                    FMsgBox("A subscript can only be added after a variable.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
                    Exit Sub
                End If
            Else
                FMsgBox("A subscript can only be added after a variable.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
                Exit Sub
            End If
        ElseIf getDescription = "subscript2" Then
            If TempStart > 0 Then
                Dim tempStr As String = CType(MdiParent, frmMainSolved).TextBox4.Text
                If Not Char.IsLetter(tempStr.Chars(TempStart - 1)) Then
                    FMsgBox("A subscript can only be added after an element.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
                    Exit Sub
                End If
            Else
                FMsgBox("A subscript can only be added after an element.", MsgBoxStyle.OkOnly, "Insert Error", 2, False)
                Exit Sub
            End If
        End If

        ' Reached only after every check passes. The undo state is updated after the text changes.
        InsertText(getStr, getSpace)
        UndoRedoUpdate()
    End Sub

    Public Sub QIAutoHide(ByVal isHidden As Boolean)
        If isHidden Then
            QI.Left = 0
            ' Hidden state keeps the panel's top edge 22 pixels above the bottom of the client
            ' area.
            QI.Top = ClientSize.Height - 22
        Else
            ' Centres the panel on the current page. For example, page Left 100 and Width 600 with
            ' panel Width 200 gives 100 + 300 - 100 = 300.
            QI.Left = newPic(currentPage).Left + newPic(currentPage).Width / 2 - QI.Width / 2
            QI.Top = 180
        End If
    End Sub

    Friend Class clsGeom
        Public Point() As Point
        Public PointLabel() As String
        Public WithinSegment As String
        Public NoDraw As Boolean = False
        Public Type As String
        Public Shape As String  'AlgebraTools
        Public Radius As Integer = 0   'Geometry
        Public OnCircle() As String     'ASA
    End Class


End Class
