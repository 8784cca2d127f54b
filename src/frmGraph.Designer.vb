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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WoodImage As System.Windows.Forms.PictureBox
    Friend WithEvents PaperImage As System.Windows.Forms.PictureBox
    Friend WithEvents GraphPic As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ProbEntry = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WoodImage = New System.Windows.Forms.PictureBox()
        Me.PaperImage = New System.Windows.Forms.PictureBox()
        Me.GraphPic = New System.Windows.Forms.PictureBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'ProbEntry
        '
        Me.ProbEntry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProbEntry.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular)
        Me.ProbEntry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ProbEntry.Location = New System.Drawing.Point(83, 562)
        Me.ProbEntry.Name = "ProbEntry"
        Me.ProbEntry.Size = New System.Drawing.Size(500, 26)
        Me.ProbEntry.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ProbEntry, "Type an equation and press Enter")
        '
        'WoodImage
        '
        Me.WoodImage.ContextMenu = Me.ContextMenu1
        Me.WoodImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WoodImage.Location = New System.Drawing.Point(0, 0)
        Me.WoodImage.Name = "WoodImage"
        Me.WoodImage.Size = New System.Drawing.Size(682, 806)
        Me.WoodImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WoodImage.TabIndex = 47
        Me.WoodImage.TabStop = False
        '
        'PaperImage
        '
        Me.PaperImage.BackColor = System.Drawing.Color.White
        Me.PaperImage.ContextMenu = Me.ContextMenu1
        Me.PaperImage.Location = New System.Drawing.Point(16, 16)
        Me.PaperImage.Name = "PaperImage"
        Me.PaperImage.Size = New System.Drawing.Size(666, 790)
        Me.PaperImage.TabIndex = 48
        Me.PaperImage.TabStop = False
        '
        'GraphPic
        '
        Me.GraphPic.BackColor = System.Drawing.Color.White
        Me.GraphPic.ContextMenu = Me.ContextMenu1
        Me.GraphPic.Cursor = System.Windows.Forms.Cursors.Cross
        Me.GraphPic.Location = New System.Drawing.Point(83, 52)
        Me.GraphPic.Name = "GraphPic"
        Me.GraphPic.Size = New System.Drawing.Size(500, 500)
        Me.GraphPic.TabIndex = 49
        Me.GraphPic.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Rename Graph..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Graph"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Erase Graph"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Reset Graph"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "Show Points"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "Show Slope"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "Quick Insert"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "Print Graph Paper..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 11
        Me.MenuItem12.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 12
        Me.MenuItem13.Text = "Options..."
        '
        'frmGraph
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(424, 238)
        Me.PaperImage.Controls.Add(Me.GraphPic)
        Me.PaperImage.Controls.Add(Me.ProbEntry)
        Me.Controls.Add(Me.PaperImage)
        Me.Controls.Add(Me.WoodImage)
        Me.Name = "frmGraph"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Graph"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
