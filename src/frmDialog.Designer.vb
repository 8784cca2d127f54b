<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDialog
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDialog))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.CancelCalc = New Lybra.Forms.Controls.HoverGradientButton
        Me.ProgressBar = New Lybra.Forms.Controls.GradientPanelXP
        Me.Progress = New Lybra.Forms.Controls.GradientPanelXP
        Me.LoadingImage = New System.Windows.Forms.PictureBox
        Me.LoadingLabel = New System.Windows.Forms.Label
        Me.DropDownList = New FlatComboBox.FlatComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Button1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DialogIcon = New System.Windows.Forms.PictureBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.DisplayString = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GradientPanelXP1.SuspendLayout()
        Me.ProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP1.Controls.Add(Me.CancelCalc)
        Me.GradientPanelXP1.Controls.Add(Me.ProgressBar)
        Me.GradientPanelXP1.Controls.Add(Me.LoadingImage)
        Me.GradientPanelXP1.Controls.Add(Me.LoadingLabel)
        Me.GradientPanelXP1.Controls.Add(Me.DropDownList)
        Me.GradientPanelXP1.Controls.Add(Me.TextBox1)
        Me.GradientPanelXP1.Controls.Add(Me.Button2)
        Me.GradientPanelXP1.Controls.Add(Me.Button1)
        Me.GradientPanelXP1.Controls.Add(Me.DialogIcon)
        Me.GradientPanelXP1.Controls.Add(Me.CheckBox1)
        Me.GradientPanelXP1.Controls.Add(Me.DisplayString)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(330, 128)
        Me.GradientPanelXP1.TabIndex = 16
        '
        'CancelCalc
        '
        Me.CancelCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCalc.BackColor = System.Drawing.Color.Transparent
        Me.CancelCalc.BackColor1 = System.Drawing.Color.Transparent
        Me.CancelCalc.BackColor2 = System.Drawing.Color.Transparent
        Me.CancelCalc.BorderHover = True
        Me.CancelCalc.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelCalc.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CancelCalc.ClickColor1 = System.Drawing.Color.Transparent
        Me.CancelCalc.ClickColor2 = System.Drawing.Color.White
        Me.CancelCalc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelCalc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CancelCalc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CancelCalc.HoverColor1 = System.Drawing.Color.Transparent
        Me.CancelCalc.HoverColor2 = System.Drawing.Color.Transparent
        Me.CancelCalc.Location = New System.Drawing.Point(311, 3)
        Me.CancelCalc.Name = "CancelCalc"
        Me.CancelCalc.Size = New System.Drawing.Size(16, 16)
        Me.CancelCalc.TabIndex = 178
        Me.CancelCalc.Text = "x"
        Me.CancelCalc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.CancelCalc, "Cancel")
        Me.CancelCalc.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar.BackColor1 = System.Drawing.Color.White
        Me.ProgressBar.BackColor2 = System.Drawing.Color.Silver
        Me.ProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressBar.Controls.Add(Me.Progress)
        Me.ProgressBar.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ProgressBar.Location = New System.Drawing.Point(16, 18)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(176, 12)
        Me.ProgressBar.TabIndex = 174
        Me.ProgressBar.Visible = False
        '
        'Progress
        '
        Me.Progress.BackColor1 = System.Drawing.Color.White
        Me.Progress.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Progress.Dock = System.Windows.Forms.DockStyle.Left
        Me.Progress.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Progress.Location = New System.Drawing.Point(0, 0)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(8, 10)
        Me.Progress.TabIndex = 237
        '
        'LoadingImage
        '
        Me.LoadingImage.BackColor = System.Drawing.Color.Transparent
        Me.LoadingImage.Image = CType(resources.GetObject("LoadingImage.Image"), System.Drawing.Image)
        Me.LoadingImage.Location = New System.Drawing.Point(80, 16)
        Me.LoadingImage.Name = "LoadingImage"
        Me.LoadingImage.Size = New System.Drawing.Size(50, 15)
        Me.LoadingImage.TabIndex = 20
        Me.LoadingImage.TabStop = False
        Me.LoadingImage.Visible = False
        '
        'LoadingLabel
        '
        Me.LoadingLabel.AutoSize = True
        Me.LoadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.LoadingLabel.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LoadingLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LoadingLabel.Location = New System.Drawing.Point(32, 34)
        Me.LoadingLabel.Name = "LoadingLabel"
        Me.LoadingLabel.Size = New System.Drawing.Size(162, 31)
        Me.LoadingLabel.TabIndex = 19
        Me.LoadingLabel.Text = "Calculating..."
        Me.LoadingLabel.Visible = False
        '
        'DropDownList
        '
        Me.DropDownList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DropDownList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDownList.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Flat
        Me.DropDownList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.DropDownList.Location = New System.Drawing.Point(112, 112)
        Me.DropDownList.Name = "DropDownList"
        Me.DropDownList.Size = New System.Drawing.Size(186, 27)
        Me.DropDownList.TabIndex = 18
        Me.DropDownList.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(272, 72)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 22)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = ""
        Me.TextBox1.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button2.BackColor1 = System.Drawing.Color.White
        Me.Button2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Button2.BorderHover = True
        Me.Button2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button2.BorderNormal = True
        Me.Button2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button2.ClickColor1 = System.Drawing.Color.White
        Me.Button2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button2.HoverColor1 = System.Drawing.Color.White
        Me.Button2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(176, 88)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(136, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Cancel"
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
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button1.HoverColor1 = System.Drawing.Color.White
        Me.Button1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(18, 88)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "OK"
        '
        'DialogIcon
        '
        Me.DialogIcon.BackColor = System.Drawing.Color.Transparent
        Me.DialogIcon.Location = New System.Drawing.Point(24, 24)
        Me.DialogIcon.Name = "DialogIcon"
        Me.DialogIcon.Size = New System.Drawing.Size(32, 32)
        Me.DialogIcon.TabIndex = 17
        Me.DialogIcon.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.CheckBox1.Location = New System.Drawing.Point(105, 52)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(168, 24)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Leave original problem"
        Me.CheckBox1.Visible = False
        '
        'DisplayString
        '
        Me.DisplayString.BackColor = System.Drawing.Color.Transparent
        Me.DisplayString.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayString.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.DisplayString.Location = New System.Drawing.Point(72, 8)
        Me.DisplayString.Name = "DisplayString"
        Me.DisplayString.Size = New System.Drawing.Size(240, 64)
        Me.DisplayString.TabIndex = 3
        Me.DisplayString.Text = "No message."
        Me.DisplayString.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'frmDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(330, 128)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDialog"
        Me.TopMost = True
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.ProgressBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents DisplayString As System.Windows.Forms.Label
    Friend WithEvents DialogIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Button2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DropDownList As FlatComboBox.FlatComboBox
    Friend WithEvents LoadingLabel As System.Windows.Forms.Label
    Friend WithEvents LoadingImage As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Progress As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CancelCalc As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#End Region 
End Class
