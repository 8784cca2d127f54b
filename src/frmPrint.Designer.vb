Partial Class frmPrint
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PrintButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptionScreen3 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents SetupButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents HoverButtonBand1 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents DialogIcon As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CancelItButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HoverButtonBand5 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents HoverButtonBand4 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents HoverButtonBand3 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents HoverButtonBand2 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents LoadingLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents DataColorSet As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents HoverButtonBand6 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents RB4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrint))
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GridPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.DataColorSet = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.LoadingLabel = New System.Windows.Forms.Label
        Me.RB4 = New System.Windows.Forms.RadioButton
        Me.RB3 = New System.Windows.Forms.RadioButton
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.HoverButtonBand5 = New Lybra.Forms.Controls.HoverButtonBand
        Me.HoverButtonBand4 = New Lybra.Forms.Controls.HoverButtonBand
        Me.HoverButtonBand3 = New Lybra.Forms.Controls.HoverButtonBand
        Me.HoverButtonBand2 = New Lybra.Forms.Controls.HoverButtonBand
        Me.DialogIcon = New System.Windows.Forms.PictureBox
        Me.HoverButtonBand1 = New Lybra.Forms.Controls.HoverButtonBand
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.SetupButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.OptionScreen3 = New Lybra.Forms.Controls.HoverButtonBand
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.PreviewButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.PrintButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CancelItButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HoverButtonBand6 = New Lybra.Forms.Controls.HoverButtonBand
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.GradientPanelXP1.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.HoverButtonBand1.SuspendLayout()
        Me.OptionScreen3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.GradientPanelXP1.Controls.Add(Me.GridPanel)
        Me.GradientPanelXP1.Controls.Add(Me.DialogIcon)
        Me.GradientPanelXP1.Controls.Add(Me.HoverButtonBand1)
        Me.GradientPanelXP1.Controls.Add(Me.SetupButton)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen3)
        Me.GradientPanelXP1.Controls.Add(Me.PreviewButton)
        Me.GradientPanelXP1.Controls.Add(Me.PrintButton)
        Me.GradientPanelXP1.Controls.Add(Me.CancelItButton)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(520, 192)
        Me.GradientPanelXP1.TabIndex = 17
        '
        'GridPanel
        '
        Me.GridPanel.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GridPanel.BackColor2 = System.Drawing.Color.White
        Me.GridPanel.Border = True
        Me.GridPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.GridPanel.Controls.Add(Me.DataColorSet)
        Me.GridPanel.Controls.Add(Me.Label1)
        Me.GridPanel.Controls.Add(Me.LoadingLabel)
        Me.GridPanel.Controls.Add(Me.RB4)
        Me.GridPanel.Controls.Add(Me.RB3)
        Me.GridPanel.Controls.Add(Me.RB2)
        Me.GridPanel.Controls.Add(Me.RB1)
        Me.GridPanel.Controls.Add(Me.HoverButtonBand5)
        Me.GridPanel.Controls.Add(Me.HoverButtonBand4)
        Me.GridPanel.Controls.Add(Me.HoverButtonBand3)
        Me.GridPanel.Controls.Add(Me.HoverButtonBand2)
        Me.GridPanel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridPanel.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GridPanel.Location = New System.Drawing.Point(8, 8)
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Size = New System.Drawing.Size(184, 176)
        Me.GridPanel.TabIndex = 176
        Me.GridPanel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.GridPanel.Visible = False
        '
        'DataColorSet
        '
        Me.DataColorSet.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.DataColorSet.BackColor2 = System.Drawing.Color.White
        Me.DataColorSet.BorderHover = True
        Me.DataColorSet.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.DataColorSet.BorderNormal = True
        Me.DataColorSet.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.DataColorSet.ClickColor1 = System.Drawing.Color.White
        Me.DataColorSet.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.DataColorSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DataColorSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColorSet.HoverColor1 = System.Drawing.Color.White
        Me.DataColorSet.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.DataColorSet.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DataColorSet.Location = New System.Drawing.Point(91, 144)
        Me.DataColorSet.Name = "DataColorSet"
        Me.DataColorSet.Size = New System.Drawing.Size(24, 16)
        Me.DataColorSet.TabIndex = 191
        Me.ToolTip1.SetToolTip(Me.DataColorSet, "Click to select color")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(16, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 18)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Grid Color"
        '
        'LoadingLabel
        '
        Me.LoadingLabel.AutoSize = True
        Me.LoadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.LoadingLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.LoadingLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LoadingLabel.Location = New System.Drawing.Point(16, 16)
        Me.LoadingLabel.Name = "LoadingLabel"
        Me.LoadingLabel.Size = New System.Drawing.Size(63, 18)
        Me.LoadingLabel.TabIndex = 20
        Me.LoadingLabel.Text = "Grid Size"
        '
        'RB4
        '
        Me.RB4.BackColor = System.Drawing.Color.Transparent
        Me.RB4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB4.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.RB4.Location = New System.Drawing.Point(88, 72)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(96, 24)
        Me.RB4.TabIndex = 16
        Me.RB4.Text = "Extra Large"
        '
        'RB3
        '
        Me.RB3.BackColor = System.Drawing.Color.Transparent
        Me.RB3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB3.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.RB3.Location = New System.Drawing.Point(16, 72)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(64, 24)
        Me.RB3.TabIndex = 15
        Me.RB3.Text = "Large"
        '
        'RB2
        '
        Me.RB2.BackColor = System.Drawing.Color.Transparent
        Me.RB2.Checked = True
        Me.RB2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB2.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.RB2.Location = New System.Drawing.Point(88, 32)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(80, 24)
        Me.RB2.TabIndex = 14
        Me.RB2.TabStop = True
        Me.RB2.Text = "Medium"
        '
        'RB1
        '
        Me.RB1.BackColor = System.Drawing.Color.Transparent
        Me.RB1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RB1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.RB1.Location = New System.Drawing.Point(16, 32)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(69, 24)
        Me.RB1.TabIndex = 13
        Me.RB1.Text = "Small"
        '
        'HoverButtonBand5
        '
        Me.HoverButtonBand5.BackColor1 = System.Drawing.Color.White
        Me.HoverButtonBand5.BackColor2 = System.Drawing.Color.White
        Me.HoverButtonBand5.Border = True
        Me.HoverButtonBand5.BorderNormalColor = System.Drawing.Color.Black
        Me.HoverButtonBand5.Location = New System.Drawing.Point(104, 96)
        Me.HoverButtonBand5.Name = "HoverButtonBand5"
        Me.HoverButtonBand5.Size = New System.Drawing.Size(25, 25)
        Me.HoverButtonBand5.TabIndex = 12
        '
        'HoverButtonBand4
        '
        Me.HoverButtonBand4.BackColor1 = System.Drawing.Color.White
        Me.HoverButtonBand4.BackColor2 = System.Drawing.Color.White
        Me.HoverButtonBand4.Border = True
        Me.HoverButtonBand4.BorderNormalColor = System.Drawing.Color.Black
        Me.HoverButtonBand4.Location = New System.Drawing.Point(32, 96)
        Me.HoverButtonBand4.Name = "HoverButtonBand4"
        Me.HoverButtonBand4.Size = New System.Drawing.Size(20, 20)
        Me.HoverButtonBand4.TabIndex = 11
        '
        'HoverButtonBand3
        '
        Me.HoverButtonBand3.BackColor1 = System.Drawing.Color.White
        Me.HoverButtonBand3.BackColor2 = System.Drawing.Color.White
        Me.HoverButtonBand3.Border = True
        Me.HoverButtonBand3.BorderNormalColor = System.Drawing.Color.Black
        Me.HoverButtonBand3.Location = New System.Drawing.Point(104, 56)
        Me.HoverButtonBand3.Name = "HoverButtonBand3"
        Me.HoverButtonBand3.Size = New System.Drawing.Size(15, 15)
        Me.HoverButtonBand3.TabIndex = 10
        '
        'HoverButtonBand2
        '
        Me.HoverButtonBand2.BackColor1 = System.Drawing.Color.White
        Me.HoverButtonBand2.BackColor2 = System.Drawing.Color.White
        Me.HoverButtonBand2.Border = True
        Me.HoverButtonBand2.BorderNormalColor = System.Drawing.Color.Black
        Me.HoverButtonBand2.Location = New System.Drawing.Point(32, 56)
        Me.HoverButtonBand2.Name = "HoverButtonBand2"
        Me.HoverButtonBand2.Size = New System.Drawing.Size(10, 10)
        Me.HoverButtonBand2.TabIndex = 9
        '
        'DialogIcon
        '
        Me.DialogIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DialogIcon.BackColor = System.Drawing.Color.Transparent
        Me.DialogIcon.Image = CType(resources.GetObject("DialogIcon.Image"), System.Drawing.Image)
        Me.DialogIcon.Location = New System.Drawing.Point(432, 104)
        Me.DialogIcon.Name = "DialogIcon"
        Me.DialogIcon.Size = New System.Drawing.Size(45, 46)
        Me.DialogIcon.TabIndex = 176
        Me.DialogIcon.TabStop = False
        '
        'HoverButtonBand1
        '
        Me.HoverButtonBand1.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.HoverButtonBand1.BackColor2 = System.Drawing.Color.White
        Me.HoverButtonBand1.Border = True
        Me.HoverButtonBand1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.HoverButtonBand1.Controls.Add(Me.CheckBox3)
        Me.HoverButtonBand1.Controls.Add(Me.CheckBox2)
        Me.HoverButtonBand1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoverButtonBand1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.HoverButtonBand1.Location = New System.Drawing.Point(8, 144)
        Me.HoverButtonBand1.Name = "HoverButtonBand1"
        Me.HoverButtonBand1.Size = New System.Drawing.Size(376, 40)
        Me.HoverButtonBand1.TabIndex = 175
        Me.HoverButtonBand1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'CheckBox3
        '
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(16, 8)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(160, 24)
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "Print Explanations"
        '
        'CheckBox2
        '
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(184, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(152, 24)
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "Print Page Number"
        '
        'SetupButton
        '
        Me.SetupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetupButton.BackColor1 = System.Drawing.Color.White
        Me.SetupButton.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.SetupButton.BorderHover = True
        Me.SetupButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.SetupButton.BorderNormal = True
        Me.SetupButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.SetupButton.ClickColor1 = System.Drawing.Color.White
        Me.SetupButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.SetupButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SetupButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetupButton.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.SetupButton.HoverColor1 = System.Drawing.Color.White
        Me.SetupButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.SetupButton.Image = CType(resources.GetObject("SetupButton.Image"), System.Drawing.Image)
        Me.SetupButton.Location = New System.Drawing.Point(400, 72)
        Me.SetupButton.Name = "SetupButton"
        Me.SetupButton.Size = New System.Drawing.Size(112, 24)
        Me.SetupButton.TabIndex = 8
        Me.SetupButton.Text = "Setup"
        Me.ToolTip1.SetToolTip(Me.SetupButton, "Page Setup")
        '
        'OptionScreen3
        '
        Me.OptionScreen3.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen3.BackColor2 = System.Drawing.Color.White
        Me.OptionScreen3.Border = True
        Me.OptionScreen3.BorderNormalColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.OptionScreen3.Controls.Add(Me.TextBox1)
        Me.OptionScreen3.Controls.Add(Me.Panel2)
        Me.OptionScreen3.Controls.Add(Me.RadioButton1)
        Me.OptionScreen3.Controls.Add(Me.RadioButton2)
        Me.OptionScreen3.Controls.Add(Me.CheckBox1)
        Me.OptionScreen3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen3.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen3.Location = New System.Drawing.Point(8, 8)
        Me.OptionScreen3.Name = "OptionScreen3"
        Me.OptionScreen3.Size = New System.Drawing.Size(376, 128)
        Me.OptionScreen3.TabIndex = 173
        Me.OptionScreen3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.AcceptsTab = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.TextBox1.HideSelection = False
        Me.TextBox1.Location = New System.Drawing.Point(16, 32)
        Me.TextBox1.MaxLength = 500
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(344, 64)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Panel2.Location = New System.Drawing.Point(15, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 66)
        Me.Panel2.TabIndex = 167
        '
        'RadioButton1
        '
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(16, 97)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 24)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "First Page Only"
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(144, 97)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(80, 24)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "All Pages"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(16, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 24)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "Print Header"
        '
        'PreviewButton
        '
        Me.PreviewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewButton.BackColor1 = System.Drawing.Color.White
        Me.PreviewButton.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.PreviewButton.BorderHover = True
        Me.PreviewButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PreviewButton.BorderNormal = True
        Me.PreviewButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PreviewButton.ClickColor1 = System.Drawing.Color.White
        Me.PreviewButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.PreviewButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PreviewButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewButton.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PreviewButton.HoverColor1 = System.Drawing.Color.White
        Me.PreviewButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.PreviewButton.Image = CType(resources.GetObject("PreviewButton.Image"), System.Drawing.Image)
        Me.PreviewButton.Location = New System.Drawing.Point(400, 40)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(112, 24)
        Me.PreviewButton.TabIndex = 7
        Me.PreviewButton.Text = "Preview"
        Me.ToolTip1.SetToolTip(Me.PreviewButton, "Print Preview")
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.BackColor1 = System.Drawing.Color.White
        Me.PrintButton.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.PrintButton.BorderHover = True
        Me.PrintButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PrintButton.BorderNormal = True
        Me.PrintButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PrintButton.ClickColor1 = System.Drawing.Color.White
        Me.PrintButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PrintButton.HoverColor1 = System.Drawing.Color.White
        Me.PrintButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.PrintButton.Image = CType(resources.GetObject("PrintButton.Image"), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(400, 8)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(112, 24)
        Me.PrintButton.TabIndex = 6
        Me.PrintButton.Text = "Print"
        Me.ToolTip1.SetToolTip(Me.PrintButton, "Print")
        '
        'CancelItButton
        '
        Me.CancelItButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelItButton.BackColor1 = System.Drawing.Color.White
        Me.CancelItButton.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CancelItButton.BorderHover = True
        Me.CancelItButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CancelItButton.BorderNormal = True
        Me.CancelItButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CancelItButton.ClickColor1 = System.Drawing.Color.White
        Me.CancelItButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CancelItButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelItButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelItButton.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CancelItButton.HoverColor1 = System.Drawing.Color.White
        Me.CancelItButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CancelItButton.Image = CType(resources.GetObject("CancelItButton.Image"), System.Drawing.Image)
        Me.CancelItButton.Location = New System.Drawing.Point(400, 160)
        Me.CancelItButton.Name = "CancelItButton"
        Me.CancelItButton.Size = New System.Drawing.Size(112, 24)
        Me.CancelItButton.TabIndex = 9
        Me.CancelItButton.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.CancelItButton, "Cancel Print")
        '
        'HoverButtonBand6
        '
        Me.HoverButtonBand6.Location = New System.Drawing.Point(0, 0)
        Me.HoverButtonBand6.Name = "HoverButtonBand6"
        Me.HoverButtonBand6.TabIndex = 0
        '
        'frmPrint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 192)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Options"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.HoverButtonBand1.ResumeLayout(False)
        Me.OptionScreen3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
