<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGraph
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The entry box of the graph currently being edited (CurrentProb).
    ''' </summary>
    Friend WithEvents ProbEntry As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ProbEntry = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ProbEntry
        '
        Me.ProbEntry.Name = "ProbEntry"
        Me.ProbEntry.TabIndex = 0
        '
        'frmGraph
        '
        Me.Controls.Add(Me.ProbEntry)
        Me.Name = "frmGraph"
        Me.Text = "Graph"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
