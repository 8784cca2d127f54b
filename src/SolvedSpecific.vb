' Shared helpers that let other windows drive the main form. Link clicks feed a glossary lookup,
' and graph windows are tracked as child nodes under the second child of the tree's first root,
' matched by tag.
Option Strict Off
Option Explicit On

Module SolvedSpecific
    Public ChildPencil As New frmPencil
    ''' <summary>
    ''' Option Strict Off lets sender.tag bind late; the tag is written to TextBox2 before
    ''' FindInList and ClickGlossary run.
    ''' </summary>
    Public Sub newLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        MainForm.TextBox2.Text = CStr(sender.tag)
        MainForm.FindInList()
        MainForm.ClickGlossary()
    End Sub
    Public Sub WizClick()
        MainForm.ShowAssistant()
    End Sub
    Public Sub CloseGraph(ByVal GetTag As String)
        Dim cntr As Integer
        Dim tmpNote As TreeNode
        ' Only direct children are scanned; Exit For right after Remove stops the loop before it
        ' indexes past the shrunken collection.
        For cntr = 0 To MainForm.TreeView1.Nodes(0).Nodes(1).GetNodeCount(False) - 1
            tmpNote = MainForm.TreeView1.Nodes(0).Nodes(1).Nodes(cntr)
            If tmpNote.Tag = GetTag Then
                MainForm.TreeView1.Nodes(0).Nodes(1).Nodes.Remove(tmpNote)
                Exit For
            End If
        Next
        ' CheckMainPanel runs even when no node matched.
        MainForm.CheckMainPanel()
    End Sub
    Public Sub RenameNode(ByVal GetName As String, ByVal GetTag As String)
        Dim cntr As Integer
        Dim tmpNote As TreeNode
        For cntr = 0 To MainForm.TreeView1.Nodes(0).Nodes(1).GetNodeCount(False) - 1
            tmpNote = MainForm.TreeView1.Nodes(0).Nodes(1).Nodes(cntr)
            ' Only the first node with this tag is renamed; with no match nothing changes.
            If tmpNote.Tag = GetTag Then
                MainForm.TreeView1.Nodes(0).Nodes(1).Nodes(cntr).Text = GetName
                Exit For
            End If
        Next
    End Sub
    Public Sub LoadGraphOptions()
        MainForm.ShowOptions(2)
    End Sub
    Public Sub GraphActivate()
        MainForm.GraphPanel.Dock = System.Windows.Forms.DockStyle.Fill
        MainForm.GraphPanel.Visible = True
    End Sub
    Public Sub GraphDeactivate()
        MainForm.GraphPanel.Visible = False
    End Sub
End Module
