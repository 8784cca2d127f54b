Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.ProblemTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.GeneralTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.DataTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.TestTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.GraphTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.ButtonHelp = New Lybra.Forms.Controls.HoverGradientButton
        Me.ButtonCancel = New Lybra.Forms.Controls.HoverGradientButton
        Me.ButtonOK = New Lybra.Forms.Controls.HoverGradientButton
        Me.Back1 = New System.Windows.Forms.Panel
        Me.Back2 = New System.Windows.Forms.Panel
        Me.Back3 = New System.Windows.Forms.Panel
        Me.Back4 = New System.Windows.Forms.Panel
        Me.Back5 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.OptionScreen1 = New Lybra.Forms.Controls.HoverButtonBand
        Me.CheckShowAnswerOnly = New System.Windows.Forms.CheckBox
        Me.PaperFontSizeCombo = New FlatComboBox.FlatComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label21 = New System.Windows.Forms.Label
        Me.DetailCombo = New FlatComboBox.FlatComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.CheckShowExplanations = New System.Windows.Forms.CheckBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RoundVarText = New System.Windows.Forms.TextBox
        Me.DifficultyCombo = New FlatComboBox.FlatComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.CheckShowSteps = New System.Windows.Forms.CheckBox
        Me.CheckShowPencil = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.OptionScreen2 = New Lybra.Forms.Controls.HoverButtonBand
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.GraphLabel = New FlatComboBox.FlatComboBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.GraphCombo = New FlatComboBox.FlatComboBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GridColorSet = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.OptionScreen3 = New Lybra.Forms.Controls.HoverButtonBand
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.FontCombo = New FlatComboBox.FlatComboBox
        Me.MCCombo = New FlatComboBox.FlatComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.FontSizeCombo = New FlatComboBox.FlatComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Difficulty2Combo = New FlatComboBox.FlatComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.OptionScreen4 = New Lybra.Forms.Controls.HoverButtonBand
        Me.QuickTipsButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ThemeColorSet7 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.ThemeColorSet6 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ThemeColorSet5 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ThemeColorSet4 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ThemeColorSet3 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ThemeColorSet2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.ThemeColorSet1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.OptionScreen6 = New Lybra.Forms.Controls.HoverButtonBand
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Label24 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.DataGridCombo = New FlatComboBox.FlatComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DataColorSet = New Lybra.Forms.Controls.HoverGradientButton
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GradientPanelXP1.SuspendLayout()
        Me.OptionScreen1.SuspendLayout()
        Me.OptionScreen2.SuspendLayout()
        Me.OptionScreen3.SuspendLayout()
        Me.OptionScreen4.SuspendLayout()
        Me.OptionScreen6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.GradientPanelXP1.Controls.Add(Me.ProblemTab)
        Me.GradientPanelXP1.Controls.Add(Me.GeneralTab)
        Me.GradientPanelXP1.Controls.Add(Me.DataTab)
        Me.GradientPanelXP1.Controls.Add(Me.TestTab)
        Me.GradientPanelXP1.Controls.Add(Me.GraphTab)
        Me.GradientPanelXP1.Controls.Add(Me.ButtonHelp)
        Me.GradientPanelXP1.Controls.Add(Me.ButtonCancel)
        Me.GradientPanelXP1.Controls.Add(Me.ButtonOK)
        Me.GradientPanelXP1.Controls.Add(Me.Back1)
        Me.GradientPanelXP1.Controls.Add(Me.Back2)
        Me.GradientPanelXP1.Controls.Add(Me.Back3)
        Me.GradientPanelXP1.Controls.Add(Me.Back4)
        Me.GradientPanelXP1.Controls.Add(Me.Back5)
        Me.GradientPanelXP1.Controls.Add(Me.LinkLabel1)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen1)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen2)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen3)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen4)
        Me.GradientPanelXP1.Controls.Add(Me.OptionScreen6)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(416, 288)
        Me.GradientPanelXP1.TabIndex = 6
        '
        'ProblemTab
        '
        Me.ProblemTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.BorderHoverColor = System.Drawing.Color.White
        Me.ProblemTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.ProblemTab.BorderSelectedColor = System.Drawing.Color.White
        Me.ProblemTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.ClickColor2 = System.Drawing.Color.White
        Me.ProblemTab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProblemTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProblemTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ProblemTab.HoverColor1 = System.Drawing.Color.White
        Me.ProblemTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ProblemTab.Location = New System.Drawing.Point(9, 17)
        Me.ProblemTab.Name = "ProblemTab"
        Me.ProblemTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.SelectedColor2 = System.Drawing.Color.White
        Me.ProblemTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.ProblemTab.SelectedHoverColor2 = System.Drawing.Color.White
        Me.ProblemTab.Size = New System.Drawing.Size(64, 24)
        Me.ProblemTab.TabIndex = 245
        Me.ProblemTab.Text = "Problem"
        '
        'GeneralTab
        '
        Me.GeneralTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.BorderHoverColor = System.Drawing.Color.White
        Me.GeneralTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.GeneralTab.BorderSelectedColor = System.Drawing.Color.White
        Me.GeneralTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.ClickColor2 = System.Drawing.Color.White
        Me.GeneralTab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GeneralTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GeneralTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GeneralTab.HoverColor1 = System.Drawing.Color.White
        Me.GeneralTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GeneralTab.Location = New System.Drawing.Point(32, 17)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.SelectedColor2 = System.Drawing.Color.White
        Me.GeneralTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GeneralTab.SelectedHoverColor2 = System.Drawing.Color.White
        Me.GeneralTab.Size = New System.Drawing.Size(64, 24)
        Me.GeneralTab.TabIndex = 249
        Me.GeneralTab.Text = "General"
        Me.GeneralTab.Visible = False
        '
        'DataTab
        '
        Me.DataTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.BorderHoverColor = System.Drawing.Color.White
        Me.DataTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.DataTab.BorderSelectedColor = System.Drawing.Color.White
        Me.DataTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.ClickColor2 = System.Drawing.Color.White
        Me.DataTab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DataTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.DataTab.HoverColor1 = System.Drawing.Color.White
        Me.DataTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.DataTab.Location = New System.Drawing.Point(225, 17)
        Me.DataTab.Name = "DataTab"
        Me.DataTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.SelectedColor2 = System.Drawing.Color.White
        Me.DataTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.DataTab.SelectedHoverColor2 = System.Drawing.Color.White
        Me.DataTab.Size = New System.Drawing.Size(64, 24)
        Me.DataTab.TabIndex = 248
        Me.DataTab.Text = "Data"
        '
        'TestTab
        '
        Me.TestTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.BorderHoverColor = System.Drawing.Color.White
        Me.TestTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.TestTab.BorderSelectedColor = System.Drawing.Color.White
        Me.TestTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.ClickColor2 = System.Drawing.Color.White
        Me.TestTab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TestTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.TestTab.HoverColor1 = System.Drawing.Color.White
        Me.TestTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.TestTab.Location = New System.Drawing.Point(153, 17)
        Me.TestTab.Name = "TestTab"
        Me.TestTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.SelectedColor2 = System.Drawing.Color.White
        Me.TestTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.TestTab.SelectedHoverColor2 = System.Drawing.Color.White
        Me.TestTab.Size = New System.Drawing.Size(64, 24)
        Me.TestTab.TabIndex = 247
        Me.TestTab.Text = "Test"
        '
        'GraphTab
        '
        Me.GraphTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.BorderHoverColor = System.Drawing.Color.White
        Me.GraphTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.GraphTab.BorderSelectedColor = System.Drawing.Color.White
        Me.GraphTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.ClickColor2 = System.Drawing.Color.White
        Me.GraphTab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GraphTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GraphTab.HoverColor1 = System.Drawing.Color.White
        Me.GraphTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GraphTab.Location = New System.Drawing.Point(81, 17)
        Me.GraphTab.Name = "GraphTab"
        Me.GraphTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.SelectedColor2 = System.Drawing.Color.White
        Me.GraphTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.GraphTab.SelectedHoverColor2 = System.Drawing.Color.White
        Me.GraphTab.Size = New System.Drawing.Size(64, 24)
        Me.GraphTab.TabIndex = 246
        Me.GraphTab.Text = "Graph"
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.ButtonHelp.BackColor1 = System.Drawing.Color.White
        Me.ButtonHelp.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ButtonHelp.BorderHover = True
        Me.ButtonHelp.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonHelp.BorderNormal = True
        Me.ButtonHelp.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonHelp.ClickColor1 = System.Drawing.Color.White
        Me.ButtonHelp.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.ButtonHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHelp.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonHelp.HoverColor1 = System.Drawing.Color.White
        Me.ButtonHelp.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ButtonHelp.Image = CType(resources.GetObject("ButtonHelp.Image"), System.Drawing.Image)
        Me.ButtonHelp.Location = New System.Drawing.Point(280, 255)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(128, 24)
        Me.ButtonHelp.TabIndex = 7
        Me.ButtonHelp.Text = "Help"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.ButtonCancel.BackColor1 = System.Drawing.Color.White
        Me.ButtonCancel.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ButtonCancel.BorderHover = True
        Me.ButtonCancel.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonCancel.BorderNormal = True
        Me.ButtonCancel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonCancel.ClickColor1 = System.Drawing.Color.White
        Me.ButtonCancel.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.ButtonCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonCancel.HoverColor1 = System.Drawing.Color.White
        Me.ButtonCancel.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ButtonCancel.Image = CType(resources.GetObject("ButtonCancel.Image"), System.Drawing.Image)
        Me.ButtonCancel.Location = New System.Drawing.Point(144, 255)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(128, 24)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.ButtonOK.BackColor1 = System.Drawing.Color.White
        Me.ButtonOK.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ButtonOK.BorderHover = True
        Me.ButtonOK.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonOK.BorderNormal = True
        Me.ButtonOK.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonOK.ClickColor1 = System.Drawing.Color.White
        Me.ButtonOK.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.ButtonOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.ButtonOK.HoverColor1 = System.Drawing.Color.White
        Me.ButtonOK.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ButtonOK.Image = CType(resources.GetObject("ButtonOK.Image"), System.Drawing.Image)
        Me.ButtonOK.Location = New System.Drawing.Point(8, 255)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(128, 24)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        '
        'Back1
        '
        Me.Back1.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Back1.Location = New System.Drawing.Point(31, 16)
        Me.Back1.Name = "Back1"
        Me.Back1.Size = New System.Drawing.Size(66, 24)
        Me.Back1.TabIndex = 250
        Me.Back1.Visible = False
        '
        'Back2
        '
        Me.Back2.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Back2.Location = New System.Drawing.Point(8, 16)
        Me.Back2.Name = "Back2"
        Me.Back2.Size = New System.Drawing.Size(66, 24)
        Me.Back2.TabIndex = 251
        '
        'Back3
        '
        Me.Back3.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Back3.Location = New System.Drawing.Point(80, 16)
        Me.Back3.Name = "Back3"
        Me.Back3.Size = New System.Drawing.Size(66, 24)
        Me.Back3.TabIndex = 252
        '
        'Back4
        '
        Me.Back4.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Back4.Location = New System.Drawing.Point(152, 16)
        Me.Back4.Name = "Back4"
        Me.Back4.Size = New System.Drawing.Size(66, 24)
        Me.Back4.TabIndex = 253
        '
        'Back5
        '
        Me.Back5.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.Back5.Location = New System.Drawing.Point(224, 16)
        Me.Back5.Name = "Back5"
        Me.Back5.Size = New System.Drawing.Size(66, 24)
        Me.Back5.TabIndex = 254
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(142, Byte), CType(255, Byte))
        Me.LinkLabel1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LinkLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(0, 16)
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(315, 21)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(94, 16)
        Me.LinkLabel1.TabIndex = 13
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Restore Defaults"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(142, Byte), CType(255, Byte))
        '
        'OptionScreen1
        '
        Me.OptionScreen1.BackColor1 = System.Drawing.Color.White
        Me.OptionScreen1.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen1.Border = True
        Me.OptionScreen1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.OptionScreen1.Controls.Add(Me.CheckShowPencil)
        Me.OptionScreen1.Controls.Add(Me.CheckShowAnswerOnly)
        Me.OptionScreen1.Controls.Add(Me.PaperFontSizeCombo)
        Me.OptionScreen1.Controls.Add(Me.Label28)
        Me.OptionScreen1.Controls.Add(Me.Panel8)
        Me.OptionScreen1.Controls.Add(Me.Label21)
        Me.OptionScreen1.Controls.Add(Me.DetailCombo)
        Me.OptionScreen1.Controls.Add(Me.Panel5)
        Me.OptionScreen1.Controls.Add(Me.Label20)
        Me.OptionScreen1.Controls.Add(Me.Panel7)
        Me.OptionScreen1.Controls.Add(Me.Label19)
        Me.OptionScreen1.Controls.Add(Me.Panel6)
        Me.OptionScreen1.Controls.Add(Me.Label18)
        Me.OptionScreen1.Controls.Add(Me.CheckShowExplanations)
        Me.OptionScreen1.Controls.Add(Me.RadioButton2)
        Me.OptionScreen1.Controls.Add(Me.RadioButton1)
        Me.OptionScreen1.Controls.Add(Me.RoundVarText)
        Me.OptionScreen1.Controls.Add(Me.DifficultyCombo)
        Me.OptionScreen1.Controls.Add(Me.Label5)
        Me.OptionScreen1.Controls.Add(Me.Label14)
        Me.OptionScreen1.Controls.Add(Me.CheckShowSteps)
        Me.OptionScreen1.Controls.Add(Me.Label4)
        Me.OptionScreen1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen1.Location = New System.Drawing.Point(8, 40)
        Me.OptionScreen1.Name = "OptionScreen1"
        Me.OptionScreen1.Size = New System.Drawing.Size(400, 200)
        Me.OptionScreen1.TabIndex = 24
        Me.OptionScreen1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'CheckShowAnswerOnly
        '
        Me.CheckShowAnswerOnly.BackColor = System.Drawing.Color.Transparent
        Me.CheckShowAnswerOnly.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckShowAnswerOnly.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckShowAnswerOnly.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShowAnswerOnly.Location = New System.Drawing.Point(16, 80)
        Me.CheckShowAnswerOnly.Name = "CheckShowAnswerOnly"
        Me.CheckShowAnswerOnly.Size = New System.Drawing.Size(99, 24)
        Me.CheckShowAnswerOnly.TabIndex = 214
        Me.CheckShowAnswerOnly.Text = "Answer Only"
        '
        'PaperFontSizeCombo
        '
        Me.PaperFontSizeCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PaperFontSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaperFontSizeCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.PaperFontSizeCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaperFontSizeCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.PaperFontSizeCombo.ItemHeight = 16
        Me.PaperFontSizeCombo.Items.AddRange(New Object() {"Normal", "Large"})
        Me.PaperFontSizeCombo.Location = New System.Drawing.Point(308, 79)
        Me.PaperFontSizeCombo.Name = "PaperFontSizeCombo"
        Me.PaperFontSizeCombo.Size = New System.Drawing.Size(76, 24)
        Me.PaperFontSizeCombo.TabIndex = 213
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(244, 83)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 18)
        Me.Label28.TabIndex = 212
        Me.Label28.Text = "Font Size"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel8.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel8.Location = New System.Drawing.Point(64, 124)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(158, 1)
        Me.Panel8.TabIndex = 211
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(16, 116)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(45, 16)
        Me.Label21.TabIndex = 210
        Me.Label21.Text = "Settings"
        '
        'DetailCombo
        '
        Me.DetailCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetailCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DetailCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.DetailCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.DetailCombo.ItemHeight = 16
        Me.DetailCombo.Items.AddRange(New Object() {"Low", "Medium", "High"})
        Me.DetailCombo.Location = New System.Drawing.Point(120, 133)
        Me.DetailCombo.Name = "DetailCombo"
        Me.DetailCombo.Size = New System.Drawing.Size(102, 24)
        Me.DetailCombo.TabIndex = 64
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel5.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel5.Location = New System.Drawing.Point(300, 124)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(84, 1)
        Me.Panel5.TabIndex = 209
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(244, 116)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 16)
        Me.Label20.TabIndex = 208
        Me.Label20.Text = "Rounding"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel7.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel7.Location = New System.Drawing.Point(284, 24)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(100, 1)
        Me.Panel7.TabIndex = 205
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(244, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 16)
        Me.Label19.TabIndex = 204
        Me.Label19.Text = "Display"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel6.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel6.Location = New System.Drawing.Point(56, 24)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(166, 1)
        Me.Panel6.TabIndex = 203
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 16)
        Me.Label18.TabIndex = 202
        Me.Label18.Text = "Show"
        '
        'CheckShowExplanations
        '
        Me.CheckShowExplanations.BackColor = System.Drawing.Color.Transparent
        Me.CheckShowExplanations.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckShowExplanations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckShowExplanations.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShowExplanations.Location = New System.Drawing.Point(16, 56)
        Me.CheckShowExplanations.Name = "CheckShowExplanations"
        Me.CheckShowExplanations.Size = New System.Drawing.Size(112, 24)
        Me.CheckShowExplanations.TabIndex = 66
        Me.CheckShowExplanations.Text = "Explanations"
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(244, 56)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton2.TabIndex = 201
        Me.RadioButton2.Text = "Scrolling Page"
        '
        'RadioButton1
        '
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(244, 32)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 200
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Multi-Page"
        '
        'RoundVarText
        '
        Me.RoundVarText.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.RoundVarText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RoundVarText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundVarText.ForeColor = System.Drawing.Color.White
        Me.RoundVarText.Location = New System.Drawing.Point(244, 137)
        Me.RoundVarText.MaxLength = 1
        Me.RoundVarText.Name = "RoundVarText"
        Me.RoundVarText.Size = New System.Drawing.Size(24, 15)
        Me.RoundVarText.TabIndex = 187
        Me.RoundVarText.Text = "1"
        Me.RoundVarText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DifficultyCombo
        '
        Me.DifficultyCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DifficultyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DifficultyCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.DifficultyCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DifficultyCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.DifficultyCombo.ItemHeight = 16
        Me.DifficultyCombo.Items.AddRange(New Object() {"Beginner", "Intermediate", "Advanced"})
        Me.DifficultyCombo.Location = New System.Drawing.Point(120, 160)
        Me.DifficultyCombo.Name = "DifficultyCombo"
        Me.DifficultyCombo.Size = New System.Drawing.Size(102, 24)
        Me.DifficultyCombo.TabIndex = 70
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 18)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Example Default"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(16, 137)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 18)
        Me.Label14.TabIndex = 68
        Me.Label14.Text = "Step Detail Level"
        '
        'CheckShowSteps
        '
        Me.CheckShowSteps.BackColor = System.Drawing.Color.Transparent
        Me.CheckShowSteps.Checked = True
        Me.CheckShowSteps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckShowSteps.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckShowSteps.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckShowSteps.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShowSteps.Location = New System.Drawing.Point(16, 32)
        Me.CheckShowSteps.Name = "CheckShowSteps"
        Me.CheckShowSteps.Size = New System.Drawing.Size(176, 24)
        Me.CheckShowSteps.TabIndex = 67
        Me.CheckShowSteps.Text = "Step-by-Step"
        '
        'CheckShowPencil
        '
        Me.CheckShowPencil.BackColor = System.Drawing.Color.Transparent
        Me.CheckShowPencil.Checked = True
        Me.CheckShowPencil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckShowPencil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckShowPencil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckShowPencil.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShowPencil.Location = New System.Drawing.Point(144, 32)
        Me.CheckShowPencil.Name = "CheckShowPencil"
        Me.CheckShowPencil.Size = New System.Drawing.Size(72, 24)
        Me.CheckShowPencil.TabIndex = 65
        Me.CheckShowPencil.Text = "Pencil"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(271, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 18)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Rounding Digits"
        '
        'OptionScreen2
        '
        Me.OptionScreen2.BackColor1 = System.Drawing.Color.White
        Me.OptionScreen2.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen2.Border = True
        Me.OptionScreen2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.OptionScreen2.Controls.Add(Me.Panel1)
        Me.OptionScreen2.Controls.Add(Me.Label13)
        Me.OptionScreen2.Controls.Add(Me.Panel10)
        Me.OptionScreen2.Controls.Add(Me.Label15)
        Me.OptionScreen2.Controls.Add(Me.Panel2)
        Me.OptionScreen2.Controls.Add(Me.Label12)
        Me.OptionScreen2.Controls.Add(Me.Panel9)
        Me.OptionScreen2.Controls.Add(Me.Label22)
        Me.OptionScreen2.Controls.Add(Me.CheckBox9)
        Me.OptionScreen2.Controls.Add(Me.GraphLabel)
        Me.OptionScreen2.Controls.Add(Me.CheckBox5)
        Me.OptionScreen2.Controls.Add(Me.GraphCombo)
        Me.OptionScreen2.Controls.Add(Me.TextBox4)
        Me.OptionScreen2.Controls.Add(Me.TextBox1)
        Me.OptionScreen2.Controls.Add(Me.GridColorSet)
        Me.OptionScreen2.Controls.Add(Me.Label1)
        Me.OptionScreen2.Controls.Add(Me.Label8)
        Me.OptionScreen2.Controls.Add(Me.Label7)
        Me.OptionScreen2.Controls.Add(Me.CheckBox6)
        Me.OptionScreen2.Controls.Add(Me.CheckBox12)
        Me.OptionScreen2.Controls.Add(Me.CheckBox1)
        Me.OptionScreen2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen2.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen2.Location = New System.Drawing.Point(8, 40)
        Me.OptionScreen2.Name = "OptionScreen2"
        Me.OptionScreen2.Size = New System.Drawing.Size(400, 200)
        Me.OptionScreen2.TabIndex = 9
        Me.OptionScreen2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel1.Location = New System.Drawing.Point(308, 124)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(76, 1)
        Me.Panel1.TabIndex = 211
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(252, 116)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 16)
        Me.Label13.TabIndex = 210
        Me.Label13.Text = "Rounding"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel10.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel10.Location = New System.Drawing.Point(48, 116)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(180, 1)
        Me.Panel10.TabIndex = 209
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 108)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 16)
        Me.Label15.TabIndex = 208
        Me.Label15.Text = "Label"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel2.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel2.Location = New System.Drawing.Point(292, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(92, 1)
        Me.Panel2.TabIndex = 207
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(252, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 16)
        Me.Label12.TabIndex = 206
        Me.Label12.Text = "Show"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel9.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel9.Location = New System.Drawing.Point(80, 24)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(148, 1)
        Me.Panel9.TabIndex = 205
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(16, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 16)
        Me.Label22.TabIndex = 204
        Me.Label22.Text = "Background"
        '
        'CheckBox9
        '
        Me.CheckBox9.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox9.Location = New System.Drawing.Point(252, 56)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(80, 24)
        Me.CheckBox9.TabIndex = 45
        Me.CheckBox9.Text = "X/Y Axis"
        '
        'GraphLabel
        '
        Me.GraphLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GraphLabel.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.GraphLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GraphLabel.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GraphLabel.ItemHeight = 16
        Me.GraphLabel.Items.AddRange(New Object() {"Automatic", "X/Y Axis", "All X", "All X/Y", "None"})
        Me.GraphLabel.Location = New System.Drawing.Point(16, 132)
        Me.GraphLabel.Name = "GraphLabel"
        Me.GraphLabel.Size = New System.Drawing.Size(212, 24)
        Me.GraphLabel.TabIndex = 194
        '
        'CheckBox5
        '
        Me.CheckBox5.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox5.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CheckBox5.Location = New System.Drawing.Point(252, 80)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 58
        Me.CheckBox5.Text = "Intersections"
        '
        'GraphCombo
        '
        Me.GraphCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GraphCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.GraphCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GraphCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.GraphCombo.ItemHeight = 16
        Me.GraphCombo.Items.AddRange(New Object() {"Automatic", "Cartesian", "Polar", "None"})
        Me.GraphCombo.Location = New System.Drawing.Point(16, 40)
        Me.GraphCombo.Name = "GraphCombo"
        Me.GraphCombo.Size = New System.Drawing.Size(212, 24)
        Me.GraphCombo.TabIndex = 192
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.White
        Me.TextBox4.Location = New System.Drawing.Point(252, 140)
        Me.TextBox4.MaxLength = 1
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(24, 15)
        Me.TextBox4.TabIndex = 191
        Me.TextBox4.Text = "1"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(16, 164)
        Me.TextBox1.MaxLength = 4
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(27, 15)
        Me.TextBox1.TabIndex = 186
        Me.TextBox1.Text = "1"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GridColorSet
        '
        Me.GridColorSet.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.GridColorSet.BackColor2 = System.Drawing.Color.White
        Me.GridColorSet.BorderHover = True
        Me.GridColorSet.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.GridColorSet.BorderNormal = True
        Me.GridColorSet.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.GridColorSet.ClickColor1 = System.Drawing.Color.White
        Me.GridColorSet.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.GridColorSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GridColorSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColorSet.HoverColor1 = System.Drawing.Color.White
        Me.GridColorSet.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.GridColorSet.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GridColorSet.Location = New System.Drawing.Point(16, 72)
        Me.GridColorSet.Name = "GridColorSet"
        Me.GridColorSet.Size = New System.Drawing.Size(24, 16)
        Me.GridColorSet.TabIndex = 188
        Me.ToolTip1.SetToolTip(Me.GridColorSet, "Click to select color")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(278, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 18)
        Me.Label1.TabIndex = 190
        Me.Label1.Text = "Rounding Digits"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(45, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 18)
        Me.Label8.TabIndex = 189
        Me.Label8.Text = "Increment"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(43, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 18)
        Me.Label7.TabIndex = 187
        Me.Label7.Text = "Grid Color"
        '
        'CheckBox6
        '
        Me.CheckBox6.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox6.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CheckBox6.Location = New System.Drawing.Point(252, 32)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(112, 24)
        Me.CheckBox6.TabIndex = 59
        Me.CheckBox6.Text = "Quadrants"
        '
        'CheckBox12
        '
        Me.CheckBox12.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox12.Location = New System.Drawing.Point(120, 69)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(88, 24)
        Me.CheckBox12.TabIndex = 56
        Me.CheckBox12.Text = "Shade"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(120, 161)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(128, 24)
        Me.CheckBox1.TabIndex = 198
        Me.CheckBox1.Text = "Pi-Based X-Axis"
        '
        'OptionScreen3
        '
        Me.OptionScreen3.BackColor1 = System.Drawing.Color.White
        Me.OptionScreen3.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen3.Border = True
        Me.OptionScreen3.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.OptionScreen3.Controls.Add(Me.Panel3)
        Me.OptionScreen3.Controls.Add(Me.Label23)
        Me.OptionScreen3.Controls.Add(Me.Panel11)
        Me.OptionScreen3.Controls.Add(Me.Label16)
        Me.OptionScreen3.Controls.Add(Me.Label11)
        Me.OptionScreen3.Controls.Add(Me.FontCombo)
        Me.OptionScreen3.Controls.Add(Me.MCCombo)
        Me.OptionScreen3.Controls.Add(Me.Label10)
        Me.OptionScreen3.Controls.Add(Me.FontSizeCombo)
        Me.OptionScreen3.Controls.Add(Me.Label9)
        Me.OptionScreen3.Controls.Add(Me.Difficulty2Combo)
        Me.OptionScreen3.Controls.Add(Me.Label6)
        Me.OptionScreen3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen3.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen3.Location = New System.Drawing.Point(8, 40)
        Me.OptionScreen3.Name = "OptionScreen3"
        Me.OptionScreen3.Size = New System.Drawing.Size(400, 200)
        Me.OptionScreen3.TabIndex = 36
        Me.OptionScreen3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel3.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel3.Location = New System.Drawing.Point(64, 116)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(320, 1)
        Me.Panel3.TabIndex = 209
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(16, 108)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 16)
        Me.Label23.TabIndex = 208
        Me.Label23.Text = "Display"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel11.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel11.Location = New System.Drawing.Point(64, 24)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(320, 1)
        Me.Panel11.TabIndex = 207
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 16)
        Me.Label16.TabIndex = 206
        Me.Label16.Text = "Settings"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 18)
        Me.Label11.TabIndex = 78
        Me.Label11.Text = "Font Style"
        '
        'FontCombo
        '
        Me.FontCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FontCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.FontCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.FontCombo.ItemHeight = 16
        Me.FontCombo.Items.AddRange(New Object() {"Typed", "Handwritten"})
        Me.FontCombo.Location = New System.Drawing.Point(88, 128)
        Me.FontCombo.Name = "FontCombo"
        Me.FontCombo.Size = New System.Drawing.Size(296, 24)
        Me.FontCombo.TabIndex = 77
        '
        'MCCombo
        '
        Me.MCCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MCCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MCCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.MCCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MCCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.MCCombo.ItemHeight = 16
        Me.MCCombo.Items.AddRange(New Object() {"2", "3", "4", "5", "6"})
        Me.MCCombo.Location = New System.Drawing.Point(200, 68)
        Me.MCCombo.Name = "MCCombo"
        Me.MCCombo.Size = New System.Drawing.Size(184, 24)
        Me.MCCombo.TabIndex = 76
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(180, 18)
        Me.Label10.TabIndex = 75
        Me.Label10.Text = "Total Multiple Choice Options"
        '
        'FontSizeCombo
        '
        Me.FontSizeCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FontSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSizeCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.FontSizeCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontSizeCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.FontSizeCombo.ItemHeight = 16
        Me.FontSizeCombo.Items.AddRange(New Object() {"Normal", "Large"})
        Me.FontSizeCombo.Location = New System.Drawing.Point(88, 160)
        Me.FontSizeCombo.Name = "FontSizeCombo"
        Me.FontSizeCombo.Size = New System.Drawing.Size(296, 24)
        Me.FontSizeCombo.TabIndex = 74
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 164)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 18)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Font Size"
        '
        'Difficulty2Combo
        '
        Me.Difficulty2Combo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Difficulty2Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Difficulty2Combo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.Difficulty2Combo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Difficulty2Combo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.Difficulty2Combo.ItemHeight = 16
        Me.Difficulty2Combo.Items.AddRange(New Object() {"Beginner", "Intermediate", "Advanced"})
        Me.Difficulty2Combo.Location = New System.Drawing.Point(200, 36)
        Me.Difficulty2Combo.Name = "Difficulty2Combo"
        Me.Difficulty2Combo.Size = New System.Drawing.Size(184, 24)
        Me.Difficulty2Combo.TabIndex = 72
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 18)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "Subject Difficulty Default"
        '
        'OptionScreen4
        '
        Me.OptionScreen4.BackColor1 = System.Drawing.Color.White
        Me.OptionScreen4.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen4.Border = True
        Me.OptionScreen4.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.OptionScreen4.Controls.Add(Me.QuickTipsButton)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet7)
        Me.OptionScreen4.Controls.Add(Me.Panel14)
        Me.OptionScreen4.Controls.Add(Me.Label27)
        Me.OptionScreen4.Controls.Add(Me.Panel13)
        Me.OptionScreen4.Controls.Add(Me.Label26)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet6)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet5)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet4)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet3)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet2)
        Me.OptionScreen4.Controls.Add(Me.Label17)
        Me.OptionScreen4.Controls.Add(Me.ThemeColorSet1)
        Me.OptionScreen4.Controls.Add(Me.CheckBox11)
        Me.OptionScreen4.Controls.Add(Me.CheckBox8)
        Me.OptionScreen4.Controls.Add(Me.CheckBox7)
        Me.OptionScreen4.Controls.Add(Me.CheckBox4)
        Me.OptionScreen4.Controls.Add(Me.CheckBox2)
        Me.OptionScreen4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen4.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen4.Location = New System.Drawing.Point(8, 40)
        Me.OptionScreen4.Name = "OptionScreen4"
        Me.OptionScreen4.Size = New System.Drawing.Size(400, 200)
        Me.OptionScreen4.TabIndex = 179
        Me.OptionScreen4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'QuickTipsButton
        '
        Me.QuickTipsButton.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.QuickTipsButton.BackColor1 = System.Drawing.Color.White
        Me.QuickTipsButton.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.QuickTipsButton.BorderHover = True
        Me.QuickTipsButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.QuickTipsButton.BorderNormal = True
        Me.QuickTipsButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.QuickTipsButton.ClickColor1 = System.Drawing.Color.White
        Me.QuickTipsButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.QuickTipsButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.QuickTipsButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuickTipsButton.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.QuickTipsButton.HoverColor1 = System.Drawing.Color.White
        Me.QuickTipsButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.QuickTipsButton.Location = New System.Drawing.Point(200, 91)
        Me.QuickTipsButton.Name = "QuickTipsButton"
        Me.QuickTipsButton.Size = New System.Drawing.Size(128, 16)
        Me.QuickTipsButton.TabIndex = 215
        Me.QuickTipsButton.Text = "Reset Quick Tips"
        '
        'ThemeColorSet7
        '
        Me.ThemeColorSet7.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet7.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet7.BorderHover = True
        Me.ThemeColorSet7.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet7.BorderNormal = True
        Me.ThemeColorSet7.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet7.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet7.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet7.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet7.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet7.Location = New System.Drawing.Point(344, 152)
        Me.ThemeColorSet7.Name = "ThemeColorSet7"
        Me.ThemeColorSet7.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet7.TabIndex = 214
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet7, "Click to select color")
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel14.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel14.Location = New System.Drawing.Point(64, 136)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(320, 1)
        Me.Panel14.TabIndex = 213
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 128)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 16)
        Me.Label27.TabIndex = 212
        Me.Label27.Text = "Display"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel13.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel13.Location = New System.Drawing.Point(56, 24)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(328, 1)
        Me.Panel13.TabIndex = 211
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(16, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(33, 16)
        Me.Label26.TabIndex = 210
        Me.Label26.Text = "Show"
        '
        'ThemeColorSet6
        '
        Me.ThemeColorSet6.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet6.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet6.BorderHover = True
        Me.ThemeColorSet6.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet6.BorderNormal = True
        Me.ThemeColorSet6.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet6.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet6.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet6.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet6.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet6.Location = New System.Drawing.Point(304, 152)
        Me.ThemeColorSet6.Name = "ThemeColorSet6"
        Me.ThemeColorSet6.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet6.TabIndex = 197
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet6, "Click to select color")
        '
        'ThemeColorSet5
        '
        Me.ThemeColorSet5.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet5.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet5.BorderHover = True
        Me.ThemeColorSet5.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet5.BorderNormal = True
        Me.ThemeColorSet5.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet5.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet5.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet5.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet5.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet5.Location = New System.Drawing.Point(264, 152)
        Me.ThemeColorSet5.Name = "ThemeColorSet5"
        Me.ThemeColorSet5.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet5.TabIndex = 196
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet5, "Click to select color")
        '
        'ThemeColorSet4
        '
        Me.ThemeColorSet4.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet4.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet4.BorderHover = True
        Me.ThemeColorSet4.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet4.BorderNormal = True
        Me.ThemeColorSet4.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet4.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet4.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet4.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet4.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet4.Location = New System.Drawing.Point(224, 152)
        Me.ThemeColorSet4.Name = "ThemeColorSet4"
        Me.ThemeColorSet4.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet4.TabIndex = 195
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet4, "Click to select color")
        '
        'ThemeColorSet3
        '
        Me.ThemeColorSet3.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet3.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet3.BorderHover = True
        Me.ThemeColorSet3.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet3.BorderNormal = True
        Me.ThemeColorSet3.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet3.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet3.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet3.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet3.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet3.Location = New System.Drawing.Point(184, 152)
        Me.ThemeColorSet3.Name = "ThemeColorSet3"
        Me.ThemeColorSet3.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet3.TabIndex = 194
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet3, "Click to select color")
        '
        'ThemeColorSet2
        '
        Me.ThemeColorSet2.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet2.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet2.BorderHover = True
        Me.ThemeColorSet2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet2.BorderNormal = True
        Me.ThemeColorSet2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet2.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet2.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet2.Location = New System.Drawing.Point(144, 152)
        Me.ThemeColorSet2.Name = "ThemeColorSet2"
        Me.ThemeColorSet2.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet2.TabIndex = 193
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet2, "Click to select color")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 18)
        Me.Label17.TabIndex = 191
        Me.Label17.Text = "Color Theme"
        '
        'ThemeColorSet1
        '
        Me.ThemeColorSet1.BackColor1 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet1.BackColor2 = System.Drawing.Color.White
        Me.ThemeColorSet1.BorderHover = True
        Me.ThemeColorSet1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Me.ThemeColorSet1.BorderNormal = True
        Me.ThemeColorSet1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(132, Byte), CType(214, Byte), CType(255, Byte))
        Me.ThemeColorSet1.ClickColor1 = System.Drawing.Color.White
        Me.ThemeColorSet1.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.ThemeColorSet1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThemeColorSet1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeColorSet1.HoverColor1 = System.Drawing.Color.White
        Me.ThemeColorSet1.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.ThemeColorSet1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ThemeColorSet1.Location = New System.Drawing.Point(104, 152)
        Me.ThemeColorSet1.Name = "ThemeColorSet1"
        Me.ThemeColorSet1.Size = New System.Drawing.Size(32, 16)
        Me.ThemeColorSet1.TabIndex = 192
        Me.ToolTip1.SetToolTip(Me.ThemeColorSet1, "Click to select color")
        '
        'CheckBox11
        '
        Me.CheckBox11.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox11.Location = New System.Drawing.Point(16, 64)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox11.TabIndex = 33
        Me.CheckBox11.Text = "Help Topics"
        '
        'CheckBox8
        '
        Me.CheckBox8.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox8.Location = New System.Drawing.Point(16, 88)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox8.TabIndex = 32
        Me.CheckBox8.Text = "Glossary"
        '
        'CheckBox7
        '
        Me.CheckBox7.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox7.Location = New System.Drawing.Point(16, 40)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox7.TabIndex = 31
        Me.CheckBox7.Text = "Notebook Explorer"
        '
        'CheckBox4
        '
        Me.CheckBox4.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox4.Location = New System.Drawing.Point(200, 64)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox4.TabIndex = 30
        Me.CheckBox4.Text = "Main Toolbar"
        '
        'CheckBox2
        '
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(200, 40)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(144, 24)
        Me.CheckBox2.TabIndex = 29
        Me.CheckBox2.Text = "Galmevex Assistant"
        '
        'OptionScreen6
        '
        Me.OptionScreen6.BackColor1 = System.Drawing.Color.White
        Me.OptionScreen6.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Me.OptionScreen6.Border = True
        Me.OptionScreen6.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.OptionScreen6.Controls.Add(Me.Panel4)
        Me.OptionScreen6.Controls.Add(Me.Label25)
        Me.OptionScreen6.Controls.Add(Me.Panel12)
        Me.OptionScreen6.Controls.Add(Me.Label24)
        Me.OptionScreen6.Controls.Add(Me.CheckBox3)
        Me.OptionScreen6.Controls.Add(Me.DataGridCombo)
        Me.OptionScreen6.Controls.Add(Me.Label3)
        Me.OptionScreen6.Controls.Add(Me.Label2)
        Me.OptionScreen6.Controls.Add(Me.DataColorSet)
        Me.OptionScreen6.Controls.Add(Me.CheckBox10)
        Me.OptionScreen6.Controls.Add(Me.CheckBox13)
        Me.OptionScreen6.Controls.Add(Me.CheckBox14)
        Me.OptionScreen6.Controls.Add(Me.CheckBox15)
        Me.OptionScreen6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionScreen6.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.OptionScreen6.Location = New System.Drawing.Point(8, 40)
        Me.OptionScreen6.Name = "OptionScreen6"
        Me.OptionScreen6.Size = New System.Drawing.Size(400, 200)
        Me.OptionScreen6.TabIndex = 29
        Me.OptionScreen6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel4.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel4.Location = New System.Drawing.Point(64, 116)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(320, 1)
        Me.Panel4.TabIndex = 207
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 108)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 16)
        Me.Label25.TabIndex = 206
        Me.Label25.Text = "Settings"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel12.ForeColor = System.Drawing.Color.FromArgb(CType(159, Byte), CType(191, Byte), CType(236, Byte))
        Me.Panel12.Location = New System.Drawing.Point(64, 24)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(320, 1)
        Me.Panel12.TabIndex = 205
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(16, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 16)
        Me.Label24.TabIndex = 204
        Me.Label24.Text = "Display"
        '
        'CheckBox3
        '
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(149, 130)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(88, 24)
        Me.CheckBox3.TabIndex = 193
        Me.CheckBox3.Text = "Show Grid"
        '
        'DataGridCombo
        '
        Me.DataGridCombo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DataGridCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DataGridCombo.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Always
        Me.DataGridCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridCombo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.DataGridCombo.ItemHeight = 16
        Me.DataGridCombo.Items.AddRange(New Object() {"Bar Graph", "Plot Points", "Points & Lines", "Points & Curve"})
        Me.DataGridCombo.Location = New System.Drawing.Point(120, 37)
        Me.DataGridCombo.Name = "DataGridCombo"
        Me.DataGridCombo.Size = New System.Drawing.Size(264, 24)
        Me.DataGridCombo.TabIndex = 191
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 18)
        Me.Label3.TabIndex = 192
        Me.Label3.Text = "Data View Mode"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 18)
        Me.Label2.TabIndex = 189
        Me.Label2.Text = "Bar Graph Color"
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
        Me.DataColorSet.Location = New System.Drawing.Point(120, 72)
        Me.DataColorSet.Name = "DataColorSet"
        Me.DataColorSet.Size = New System.Drawing.Size(32, 16)
        Me.DataColorSet.TabIndex = 190
        Me.ToolTip1.SetToolTip(Me.DataColorSet, "Click to select color")
        '
        'CheckBox10
        '
        Me.CheckBox10.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox10.Location = New System.Drawing.Point(16, 130)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(112, 24)
        Me.CheckBox10.TabIndex = 28
        Me.CheckBox10.Text = "Show Scale"
        '
        'CheckBox13
        '
        Me.CheckBox13.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox13.Checked = True
        Me.CheckBox13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox13.Location = New System.Drawing.Point(280, 130)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(96, 24)
        Me.CheckBox13.TabIndex = 26
        Me.CheckBox13.Text = "Label Points"
        '
        'CheckBox14
        '
        Me.CheckBox14.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox14.Location = New System.Drawing.Point(149, 160)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(120, 24)
        Me.CheckBox14.TabIndex = 27
        Me.CheckBox14.Text = "Show Average"
        '
        'CheckBox15
        '
        Me.CheckBox15.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox15.Checked = True
        Me.CheckBox15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox15.Location = New System.Drawing.Point(16, 160)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(136, 24)
        Me.CheckBox15.TabIndex = 30
        Me.CheckBox15.Text = "Show Regression"
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(416, 288)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.OptionScreen1.ResumeLayout(False)
        Me.OptionScreen2.ResumeLayout(False)
        Me.OptionScreen3.ResumeLayout(False)
        Me.OptionScreen4.ResumeLayout(False)
        Me.OptionScreen6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
