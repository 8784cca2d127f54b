Option Strict Off
Option Explicit On
Partial Class frmExplain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmExplain))
        Me.ExplainArea = New System.Windows.Forms.PictureBox
        Me.ExplainOptionPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.ButtonHelp = New Lybra.Forms.Controls.HoverGradientButton
        Me.Button1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ButtonMoreDetail = New Lybra.Forms.Controls.HoverGradientButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ExplainOptionPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExplainArea
        '
        Me.ExplainArea.BackgroundImage = CType(resources.GetObject("ExplainArea.BackgroundImage"), System.Drawing.Image)
        Me.ExplainArea.Location = New System.Drawing.Point(0, 0)
        Me.ExplainArea.Name = "ExplainArea"
        Me.ExplainArea.Size = New System.Drawing.Size(458, 24)
        Me.ExplainArea.TabIndex = 206
        Me.ExplainArea.TabStop = False
        '
        'ExplainOptionPanel
        '
        Me.ExplainOptionPanel.BackColor1 = System.Drawing.Color.White
        Me.ExplainOptionPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ExplainOptionPanel.Controls.Add(Me.ButtonHelp)
        Me.ExplainOptionPanel.Controls.Add(Me.Button1)
        Me.ExplainOptionPanel.Controls.Add(Me.ButtonMoreDetail)
        Me.ExplainOptionPanel.Controls.Add(Me.CheckBox1)
        Me.ExplainOptionPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ExplainOptionPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.ExplainOptionPanel.Location = New System.Drawing.Point(0, 32)
        Me.ExplainOptionPanel.Name = "ExplainOptionPanel"
        Me.ExplainOptionPanel.Size = New System.Drawing.Size(458, 32)
        Me.ExplainOptionPanel.TabIndex = 207
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonHelp.BackColor1 = System.Drawing.Color.White
        Me.ButtonHelp.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ButtonHelp.BorderHover = True
        Me.ButtonHelp.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonHelp.BorderNormal = True
        Me.ButtonHelp.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonHelp.ClickColor1 = System.Drawing.Color.White
        Me.ButtonHelp.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ButtonHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonHelp.HoverColor1 = System.Drawing.Color.White
        Me.ButtonHelp.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonHelp.Image = CType(resources.GetObject("ButtonHelp.Image"), System.Drawing.Image)
        Me.ButtonHelp.Location = New System.Drawing.Point(172, 4)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(136, 24)
        Me.ButtonHelp.TabIndex = 6
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.BackColor1 = System.Drawing.Color.White
        Me.Button1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Button1.BorderHover = True
        Me.Button1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button1.BorderNormal = True
        Me.Button1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button1.ClickColor1 = System.Drawing.Color.White
        Me.Button1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button1.HoverColor1 = System.Drawing.Color.White
        Me.Button1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(317, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        '
        'ButtonMoreDetail
        '
        Me.ButtonMoreDetail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonMoreDetail.BackColor1 = System.Drawing.Color.White
        Me.ButtonMoreDetail.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ButtonMoreDetail.BorderHover = True
        Me.ButtonMoreDetail.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonMoreDetail.BorderNormal = True
        Me.ButtonMoreDetail.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonMoreDetail.ClickColor1 = System.Drawing.Color.White
        Me.ButtonMoreDetail.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ButtonMoreDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoreDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMoreDetail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonMoreDetail.HoverColor1 = System.Drawing.Color.White
        Me.ButtonMoreDetail.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonMoreDetail.Image = CType(resources.GetObject("ButtonMoreDetail.Image"), System.Drawing.Image)
        Me.ButtonMoreDetail.Location = New System.Drawing.Point(172, 4)
        Me.ButtonMoreDetail.Name = "ButtonMoreDetail"
        Me.ButtonMoreDetail.Size = New System.Drawing.Size(136, 24)
        Me.ButtonMoreDetail.TabIndex = 4
        Me.ButtonMoreDetail.Text = "More Detail"
        Me.ButtonMoreDetail.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.CheckBox1.Location = New System.Drawing.Point(10, 4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox1.TabIndex = 207
        Me.CheckBox1.Text = "Don't show this tip again"
        Me.CheckBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.ExplainArea)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(458, 32)
        Me.Panel1.TabIndex = 208
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Location = New System.Drawing.Point(10, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(148, 32)
        Me.PictureBox2.TabIndex = 208
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(155, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(148, 32)
        Me.PictureBox1.TabIndex = 207
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(148, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmExplain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(458, 64)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ExplainOptionPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExplain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ExplainOptionPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
#End Region
    Friend WithEvents ExplainArea As System.Windows.Forms.PictureBox
    Friend WithEvents ExplainOptionPanel As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ButtonHelp As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ButtonMoreDetail As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
