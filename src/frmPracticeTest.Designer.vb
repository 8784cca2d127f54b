<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPracticeTest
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

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WoodImage As System.Windows.Forms.PictureBox
    Friend WithEvents PaperImage As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents BufferPic As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents EraseButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPracticeTest))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EraseButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.WoodImage = New System.Windows.Forms.PictureBox()
        Me.PaperImage = New System.Windows.Forms.PictureBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.BufferPic = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'EraseButton
        '
        Me.EraseButton.BackColor = System.Drawing.Color.Transparent
        Me.EraseButton.BackColor1 = System.Drawing.Color.Transparent
        Me.EraseButton.BackColor2 = System.Drawing.Color.Transparent
        Me.EraseButton.BorderHover = True
        Me.EraseButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton.ClickColor1 = System.Drawing.Color.White
        Me.EraseButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EraseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EraseButton.HoverColor1 = System.Drawing.Color.White
        Me.EraseButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EraseButton.Image = CType(resources.GetObject("EraseButton.Image"), System.Drawing.Image)
        Me.EraseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EraseButton.Location = New System.Drawing.Point(88, 112)
        Me.EraseButton.Name = "EraseButton"
        Me.EraseButton.Size = New System.Drawing.Size(31, 29)
        Me.EraseButton.TabIndex = 185
        Me.EraseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EraseButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        Me.ToolTip1.SetToolTip(Me.EraseButton, "Erase Line")
        Me.EraseButton.Visible = False
        '
        'WoodImage
        '
        Me.WoodImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WoodImage.Location = New System.Drawing.Point(0, 0)
        Me.WoodImage.Name = "WoodImage"
        Me.WoodImage.Size = New System.Drawing.Size(682, 788)
        Me.WoodImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WoodImage.TabIndex = 47
        Me.WoodImage.TabStop = False
        '
        'PaperImage
        '
        Me.PaperImage.BackColor = System.Drawing.Color.White
        Me.PaperImage.ContextMenu = Me.ContextMenu1
        Me.PaperImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.PaperImage.Location = New System.Drawing.Point(16, 16)
        Me.PaperImage.Name = "PaperImage"
        Me.PaperImage.Size = New System.Drawing.Size(666, 772)
        Me.PaperImage.TabIndex = 48
        Me.PaperImage.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem6, Me.MenuItem4, Me.MenuItem1, Me.MenuItem5, Me.MenuItem3, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem7})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Rename Test..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "Create Test"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "Insert Subject"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Erase Test"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = "View Test"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "Multiple Choice Test"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 8
        Me.MenuItem10.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 9
        Me.MenuItem7.Text = "Options..."
        '
        'BufferPic
        '
        Me.BufferPic.ContextMenu = Me.ContextMenu1
        Me.BufferPic.Image = CType(resources.GetObject("BufferPic.Image"), System.Drawing.Image)
        Me.BufferPic.Location = New System.Drawing.Point(8, 8)
        Me.BufferPic.Name = "BufferPic"
        Me.BufferPic.Size = New System.Drawing.Size(144, 80)
        Me.BufferPic.TabIndex = 49
        Me.BufferPic.TabStop = False
        Me.BufferPic.Visible = False
        '
        'frmPracticeTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(424, 238)
        Me.Controls.Add(Me.EraseButton)
        Me.Controls.Add(Me.BufferPic)
        Me.Controls.Add(Me.PaperImage)
        Me.Controls.Add(Me.WoodImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPracticeTest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
