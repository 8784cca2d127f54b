<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents HoverGradientButton1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents FlatComboBox1 As FlatComboBox.FlatComboBox
    Friend WithEvents DisplayString As System.Windows.Forms.Label
    Friend WithEvents CreateButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HelpMeButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.HelpMeButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.HoverGradientButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.CreateButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.DisplayString = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.FlatComboBox1 = New FlatComboBox.FlatComboBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GradientPanelXP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP1.Controls.Add(Me.HelpMeButton)
        Me.GradientPanelXP1.Controls.Add(Me.Label1)
        Me.GradientPanelXP1.Controls.Add(Me.PictureBox2)
        Me.GradientPanelXP1.Controls.Add(Me.TextBox2)
        Me.GradientPanelXP1.Controls.Add(Me.HoverGradientButton1)
        Me.GradientPanelXP1.Controls.Add(Me.CreateButton)
        Me.GradientPanelXP1.Controls.Add(Me.DisplayString)
        Me.GradientPanelXP1.Controls.Add(Me.TextBox1)
        Me.GradientPanelXP1.Controls.Add(Me.FlatComboBox1)
        Me.GradientPanelXP1.Controls.Add(Me.PictureBox1)
        Me.GradientPanelXP1.Controls.Add(Me.Label2)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(322, 120)
        Me.GradientPanelXP1.TabIndex = 1
        '
        'HelpMeButton
        '
        Me.HelpMeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpMeButton.BackColor = System.Drawing.Color.Transparent
        Me.HelpMeButton.BackColor1 = System.Drawing.Color.Transparent
        Me.HelpMeButton.BackColor2 = System.Drawing.Color.Transparent
        Me.HelpMeButton.BorderHover = True
        Me.HelpMeButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.HelpMeButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.HelpMeButton.ClickColor1 = System.Drawing.Color.White
        Me.HelpMeButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.HelpMeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpMeButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HelpMeButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HelpMeButton.HoverColor1 = System.Drawing.Color.White
        Me.HelpMeButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.HelpMeButton.Location = New System.Drawing.Point(302, 4)
        Me.HelpMeButton.Name = "HelpMeButton"
        Me.HelpMeButton.Size = New System.Drawing.Size(16, 16)
        Me.HelpMeButton.TabIndex = 182
        Me.HelpMeButton.Text = "?"
        Me.HelpMeButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.HelpMeButton, "Help")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(72, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 16)
        Me.Label1.TabIndex = 179
        Me.Label1.Text = "Select Student:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 80)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 17)
        Me.PictureBox2.TabIndex = 178
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox2.Location = New System.Drawing.Point(72, 32)
        Me.TextBox2.MaxLength = 50
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(232, 26)
        Me.TextBox2.TabIndex = 177
        Me.TextBox2.Text = ""
        Me.TextBox2.Visible = False
        '
        'HoverGradientButton1
        '
        Me.HoverGradientButton1.BackColor1 = System.Drawing.Color.White
        Me.HoverGradientButton1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.HoverGradientButton1.BorderHover = True
        Me.HoverGradientButton1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HoverGradientButton1.BorderNormal = True
        Me.HoverGradientButton1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HoverGradientButton1.ClickColor1 = System.Drawing.Color.White
        Me.HoverGradientButton1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HoverGradientButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HoverGradientButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoverGradientButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HoverGradientButton1.HoverColor1 = System.Drawing.Color.White
        Me.HoverGradientButton1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.HoverGradientButton1.Image = CType(resources.GetObject("HoverGradientButton1.Image"), System.Drawing.Image)
        Me.HoverGradientButton1.Location = New System.Drawing.Point(72, 80)
        Me.HoverGradientButton1.Name = "HoverGradientButton1"
        Me.HoverGradientButton1.Size = New System.Drawing.Size(136, 24)
        Me.HoverGradientButton1.TabIndex = 171
        Me.HoverGradientButton1.Text = "Sign In"
        '
        'CreateButton
        '
        Me.CreateButton.BackColor1 = System.Drawing.Color.White
        Me.CreateButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CreateButton.BorderHover = True
        Me.CreateButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CreateButton.BorderNormal = True
        Me.CreateButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CreateButton.ClickColor1 = System.Drawing.Color.White
        Me.CreateButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CreateButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CreateButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreateButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CreateButton.HoverColor1 = System.Drawing.Color.White
        Me.CreateButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CreateButton.Image = CType(resources.GetObject("CreateButton.Image"), System.Drawing.Image)
        Me.CreateButton.Location = New System.Drawing.Point(72, 80)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(168, 24)
        Me.CreateButton.TabIndex = 176
        Me.CreateButton.Text = "Create Student"
        Me.CreateButton.Visible = False
        '
        'DisplayString
        '
        Me.DisplayString.BackColor = System.Drawing.Color.Transparent
        Me.DisplayString.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayString.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.DisplayString.Location = New System.Drawing.Point(72, 32)
        Me.DisplayString.Name = "DisplayString"
        Me.DisplayString.Size = New System.Drawing.Size(200, 24)
        Me.DisplayString.TabIndex = 175
        Me.DisplayString.Text = "There are no students available."
        Me.DisplayString.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(72, 88)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(232, 24)
        Me.TextBox1.TabIndex = 172
        Me.TextBox1.Text = "12345"
        Me.TextBox1.Visible = False
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox1.FlatComboStyle = FlatComboBox.FlatComboBox.styles.office2003
        Me.FlatComboBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FlatComboBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox1.ItemHeight = 19
        Me.FlatComboBox1.Location = New System.Drawing.Point(72, 32)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(232, 27)
        Me.FlatComboBox1.TabIndex = 170
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 44)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(72, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 16)
        Me.Label2.TabIndex = 180
        Me.Label2.Text = "Enter Password:"
        Me.Label2.Visible = False
        '
        'frmLogin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 120)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sign In"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
