Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        Me.SubjectButton.Size = CType(resources.GetObject("SubjectButton.Size"), System.Drawing.Size)
        Me.SubjectButton.TabIndex = CType(resources.GetObject("SubjectButton.TabIndex"), System.Int32)
        Me.SubjectButton.Text = resources.GetString("SubjectButton.Text")
        Me.SubjectButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SubjectButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.SubjectButton, resources.GetString("SubjectButton.ToolTip"))
        Me.SubjectButton.Visible = CType(resources.GetObject("SubjectButton.Visible"), System.Boolean)
        Me.EraseButton3.AccessibleDescription = resources.GetString("EraseButton3.AccessibleDescription")
        Me.EraseButton3.AccessibleName = resources.GetString("EraseButton3.AccessibleName")
        Me.EraseButton3.Anchor = CType(resources.GetObject("EraseButton3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.EraseButton3.AutoScroll = CType(resources.GetObject("EraseButton3.AutoScroll"), System.Boolean)
        Me.EraseButton3.AutoScrollMargin = CType(resources.GetObject("EraseButton3.AutoScrollMargin"), System.Drawing.Size)
        Me.EraseButton3.AutoScrollMinSize = CType(resources.GetObject("EraseButton3.AutoScrollMinSize"), System.Drawing.Size)
        Me.EraseButton3.BackColor1 = System.Drawing.SystemColors.Control
        Me.EraseButton3.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.EraseButton3.BackgroundImage = CType(resources.GetObject("EraseButton3.BackgroundImage"), System.Drawing.Image)
        Me.EraseButton3.BorderHover = True
        Me.EraseButton3.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton3.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton3.ClickColor1 = System.Drawing.Color.White
        Me.EraseButton3.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EraseButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EraseButton3.Dock = CType(resources.GetObject("EraseButton3.Dock"), System.Windows.Forms.DockStyle)
        Me.EraseButton3.Enabled = CType(resources.GetObject("EraseButton3.Enabled"), System.Boolean)
        Me.EraseButton3.Font = CType(resources.GetObject("EraseButton3.Font"), System.Drawing.Font)
        Me.EraseButton3.HoverColor1 = System.Drawing.Color.White
        Me.EraseButton3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EraseButton3.Image = CType(resources.GetObject("EraseButton3.Image"), System.Drawing.Image)
        Me.EraseButton3.ImeMode = CType(resources.GetObject("EraseButton3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.EraseButton3.Location = CType(resources.GetObject("EraseButton3.Location"), System.Drawing.Point)
        Me.EraseButton3.Name = "EraseButton3"
        Me.EraseButton3.RightToLeft = CType(resources.GetObject("EraseButton3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.EraseButton3.Size = CType(resources.GetObject("EraseButton3.Size"), System.Drawing.Size)
        Me.EraseButton3.TabIndex = CType(resources.GetObject("EraseButton3.TabIndex"), System.Int32)
        Me.EraseButton3.Text = resources.GetString("EraseButton3.Text")
        Me.EraseButton3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EraseButton3.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.EraseButton3, resources.GetString("EraseButton3.ToolTip"))
        Me.EraseButton3.Visible = CType(resources.GetObject("EraseButton3.Visible"), System.Boolean)
        Me.CreateTestButton.AccessibleDescription = resources.GetString("CreateTestButton.AccessibleDescription")
        Me.CreateTestButton.AccessibleName = resources.GetString("CreateTestButton.AccessibleName")
        Me.CreateTestButton.Anchor = CType(resources.GetObject("CreateTestButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CreateTestButton.AutoScroll = CType(resources.GetObject("CreateTestButton.AutoScroll"), System.Boolean)
        Me.CreateTestButton.AutoScrollMargin = CType(resources.GetObject("CreateTestButton.AutoScrollMargin"), System.Drawing.Size)
        Me.CreateTestButton.AutoScrollMinSize = CType(resources.GetObject("CreateTestButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.CreateTestButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.CreateTestButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.CreateTestButton.BackgroundImage = CType(resources.GetObject("CreateTestButton.BackgroundImage"), System.Drawing.Image)
        Me.CreateTestButton.BorderHover = True
        Me.CreateTestButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CreateTestButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CreateTestButton.ClickColor1 = System.Drawing.Color.White
        Me.CreateTestButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CreateTestButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CreateTestButton.Dock = CType(resources.GetObject("CreateTestButton.Dock"), System.Windows.Forms.DockStyle)
        Me.CreateTestButton.Enabled = CType(resources.GetObject("CreateTestButton.Enabled"), System.Boolean)
        Me.CreateTestButton.Font = CType(resources.GetObject("CreateTestButton.Font"), System.Drawing.Font)
        Me.CreateTestButton.HoverColor1 = System.Drawing.Color.White
        Me.CreateTestButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CreateTestButton.Image = CType(resources.GetObject("CreateTestButton.Image"), System.Drawing.Image)
        Me.CreateTestButton.ImeMode = CType(resources.GetObject("CreateTestButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CreateTestButton.Location = CType(resources.GetObject("CreateTestButton.Location"), System.Drawing.Point)
        Me.CreateTestButton.Name = "CreateTestButton"
        Me.CreateTestButton.RightToLeft = CType(resources.GetObject("CreateTestButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CreateTestButton.Size = CType(resources.GetObject("CreateTestButton.Size"), System.Drawing.Size)
        Me.CreateTestButton.TabIndex = CType(resources.GetObject("CreateTestButton.TabIndex"), System.Int32)
        Me.CreateTestButton.Text = resources.GetString("CreateTestButton.Text")
        Me.CreateTestButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CreateTestButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.CreateTestButton, resources.GetString("CreateTestButton.ToolTip"))
        Me.CreateTestButton.Visible = CType(resources.GetObject("CreateTestButton.Visible"), System.Boolean)
        Me.PaperPanel.AccessibleDescription = resources.GetString("PaperPanel.AccessibleDescription")
        Me.PaperPanel.AccessibleName = resources.GetString("PaperPanel.AccessibleName")
        Me.PaperPanel.Anchor = CType(resources.GetObject("PaperPanel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PaperPanel.AutoScroll = CType(resources.GetObject("PaperPanel.AutoScroll"), System.Boolean)
        Me.PaperPanel.AutoScrollMargin = CType(resources.GetObject("PaperPanel.AutoScrollMargin"), System.Drawing.Size)
        Me.PaperPanel.AutoScrollMinSize = CType(resources.GetObject("PaperPanel.AutoScrollMinSize"), System.Drawing.Size)
        Me.PaperPanel.BackColor1 = System.Drawing.SystemColors.Control
        Me.PaperPanel.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.PaperPanel.BackgroundImage = CType(resources.GetObject("PaperPanel.BackgroundImage"), System.Drawing.Image)
        Me.PaperPanel.Controls.Add(Me.RedoButton2)
        Me.PaperPanel.Controls.Add(Me.UndoButton2)
        Me.PaperPanel.Controls.Add(Me.TextBox5)
        Me.PaperPanel.Controls.Add(Me.UserChoice1)
        Me.PaperPanel.Controls.Add(Me.TextBox4)
        Me.PaperPanel.Controls.Add(Me.GradientPanelXP16)
        Me.PaperPanel.Controls.Add(Me.ExampleButton)
        Me.PaperPanel.Controls.Add(Me.EraseButton)
        Me.PaperPanel.Controls.Add(Me.StepButton)
        Me.PaperPanel.Controls.Add(Me.GraphButton2)
        Me.PaperPanel.Controls.Add(Me.AnswerButton)
        Me.PaperPanel.Controls.Add(Me.GradientPanelXP14)
        Me.PaperPanel.Controls.Add(Me.GradientPanelXP15)
        Me.PaperPanel.Controls.Add(Me.Panel1)
        Me.PaperPanel.Dock = CType(resources.GetObject("PaperPanel.Dock"), System.Windows.Forms.DockStyle)
        Me.PaperPanel.Enabled = CType(resources.GetObject("PaperPanel.Enabled"), System.Boolean)
        Me.PaperPanel.Font = CType(resources.GetObject("PaperPanel.Font"), System.Drawing.Font)
        Me.PaperPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PaperPanel.ImeMode = CType(resources.GetObject("PaperPanel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PaperPanel.Location = CType(resources.GetObject("PaperPanel.Location"), System.Drawing.Point)
        Me.PaperPanel.Name = "PaperPanel"
        Me.PaperPanel.RightToLeft = CType(resources.GetObject("PaperPanel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PaperPanel.Size = CType(resources.GetObject("PaperPanel.Size"), System.Drawing.Size)
        Me.PaperPanel.TabIndex = CType(resources.GetObject("PaperPanel.TabIndex"), System.Int32)
        Me.PaperPanel.Text = resources.GetString("PaperPanel.Text")
        Me.ToolTip1.SetToolTip(Me.PaperPanel, resources.GetString("PaperPanel.ToolTip"))
        Me.PaperPanel.Visible = CType(resources.GetObject("PaperPanel.Visible"), System.Boolean)
        Me.RedoButton2.AccessibleDescription = resources.GetString("RedoButton2.AccessibleDescription")
        Me.RedoButton2.AccessibleName = resources.GetString("RedoButton2.AccessibleName")
        Me.RedoButton2.Anchor = CType(resources.GetObject("RedoButton2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.RedoButton2.AutoScroll = CType(resources.GetObject("RedoButton2.AutoScroll"), System.Boolean)
        Me.RedoButton2.AutoScrollMargin = CType(resources.GetObject("RedoButton2.AutoScrollMargin"), System.Drawing.Size)
        Me.RedoButton2.AutoScrollMinSize = CType(resources.GetObject("RedoButton2.AutoScrollMinSize"), System.Drawing.Size)
        Me.RedoButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.RedoButton2.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.RedoButton2.BackgroundImage = CType(resources.GetObject("RedoButton2.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton2.BorderHover = True
        Me.RedoButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton2.ClickColor1 = System.Drawing.Color.White
        Me.RedoButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RedoButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RedoButton2.Dock = CType(resources.GetObject("RedoButton2.Dock"), System.Windows.Forms.DockStyle)
        Me.RedoButton2.Enabled = CType(resources.GetObject("RedoButton2.Enabled"), System.Boolean)
        Me.RedoButton2.Font = CType(resources.GetObject("RedoButton2.Font"), System.Drawing.Font)
        Me.RedoButton2.HoverColor1 = System.Drawing.Color.White
        Me.RedoButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RedoButton2.ImeMode = CType(resources.GetObject("RedoButton2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.RedoButton2.Location = CType(resources.GetObject("RedoButton2.Location"), System.Drawing.Point)
        Me.RedoButton2.Name = "RedoButton2"
        Me.RedoButton2.RightToLeft = CType(resources.GetObject("RedoButton2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.RedoButton2.Size = CType(resources.GetObject("RedoButton2.Size"), System.Drawing.Size)
        Me.RedoButton2.TabIndex = CType(resources.GetObject("RedoButton2.TabIndex"), System.Int32)
        Me.RedoButton2.Text = resources.GetString("RedoButton2.Text")
        Me.RedoButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RedoButton2.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.RedoButton2, resources.GetString("RedoButton2.ToolTip"))
        Me.RedoButton2.Visible = CType(resources.GetObject("RedoButton2.Visible"), System.Boolean)
        Me.UndoButton2.AccessibleDescription = resources.GetString("UndoButton2.AccessibleDescription")
        Me.UndoButton2.AccessibleName = resources.GetString("UndoButton2.AccessibleName")
        Me.UndoButton2.Anchor = CType(resources.GetObject("UndoButton2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UndoButton2.AutoScroll = CType(resources.GetObject("UndoButton2.AutoScroll"), System.Boolean)
        Me.UndoButton2.AutoScrollMargin = CType(resources.GetObject("UndoButton2.AutoScrollMargin"), System.Drawing.Size)
        Me.UndoButton2.AutoScrollMinSize = CType(resources.GetObject("UndoButton2.AutoScrollMinSize"), System.Drawing.Size)
        Me.UndoButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.UndoButton2.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.UndoButton2.BackgroundImage = CType(resources.GetObject("UndoButton2.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton2.BorderHover = True
        Me.UndoButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton2.ClickColor1 = System.Drawing.Color.White
        Me.UndoButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UndoButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UndoButton2.Dock = CType(resources.GetObject("UndoButton2.Dock"), System.Windows.Forms.DockStyle)
        Me.UndoButton2.Enabled = CType(resources.GetObject("UndoButton2.Enabled"), System.Boolean)
        Me.UndoButton2.Font = CType(resources.GetObject("UndoButton2.Font"), System.Drawing.Font)
        Me.UndoButton2.HoverColor1 = System.Drawing.Color.White
        Me.UndoButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.UndoButton2.ImeMode = CType(resources.GetObject("UndoButton2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UndoButton2.Location = CType(resources.GetObject("UndoButton2.Location"), System.Drawing.Point)
        Me.UndoButton2.Name = "UndoButton2"
        Me.UndoButton2.RightToLeft = CType(resources.GetObject("UndoButton2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UndoButton2.Size = CType(resources.GetObject("UndoButton2.Size"), System.Drawing.Size)
        Me.UndoButton2.TabIndex = CType(resources.GetObject("UndoButton2.TabIndex"), System.Int32)
        Me.UndoButton2.Text = resources.GetString("UndoButton2.Text")
        Me.UndoButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UndoButton2.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.UndoButton2, resources.GetString("UndoButton2.ToolTip"))
        Me.UndoButton2.Visible = CType(resources.GetObject("UndoButton2.Visible"), System.Boolean)
        Me.TextBox5.AccessibleDescription = resources.GetString("TextBox5.AccessibleDescription")
        Me.TextBox5.AccessibleName = resources.GetString("TextBox5.AccessibleName")
        Me.TextBox5.Anchor = CType(resources.GetObject("TextBox5.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.AutoSize = CType(resources.GetObject("TextBox5.AutoSize"), System.Boolean)
        Me.TextBox5.BackgroundImage = CType(resources.GetObject("TextBox5.BackgroundImage"), System.Drawing.Image)
        Me.TextBox5.Dock = CType(resources.GetObject("TextBox5.Dock"), System.Windows.Forms.DockStyle)
        Me.TextBox5.Enabled = CType(resources.GetObject("TextBox5.Enabled"), System.Boolean)
        Me.TextBox5.Font = CType(resources.GetObject("TextBox5.Font"), System.Drawing.Font)
        Me.TextBox5.ImeMode = CType(resources.GetObject("TextBox5.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TextBox5.Location = CType(resources.GetObject("TextBox5.Location"), System.Drawing.Point)
        Me.TextBox5.MaxLength = CType(resources.GetObject("TextBox5.MaxLength"), System.Int32)
        Me.TextBox5.Multiline = CType(resources.GetObject("TextBox5.Multiline"), System.Boolean)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.PasswordChar = CType(resources.GetObject("TextBox5.PasswordChar"), System.Char)
        Me.TextBox5.RightToLeft = CType(resources.GetObject("TextBox5.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TextBox5.ScrollBars = CType(resources.GetObject("TextBox5.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TextBox5.Size = CType(resources.GetObject("TextBox5.Size"), System.Drawing.Size)
        Me.TextBox5.TabIndex = CType(resources.GetObject("TextBox5.TabIndex"), System.Int32)
        Me.TextBox5.Tag = "DO NOT DELETE"
        Me.TextBox5.Text = resources.GetString("TextBox5.Text")
        Me.TextBox5.TextAlign = CType(resources.GetObject("TextBox5.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.TextBox5, resources.GetString("TextBox5.ToolTip"))
        Me.TextBox5.Visible = CType(resources.GetObject("TextBox5.Visible"), System.Boolean)
        Me.TextBox5.WordWrap = CType(resources.GetObject("TextBox5.WordWrap"), System.Boolean)
        Me.UserChoice1.AccessibleDescription = resources.GetString("UserChoice1.AccessibleDescription")
        Me.UserChoice1.AccessibleName = resources.GetString("UserChoice1.AccessibleName")
        Me.UserChoice1.Anchor = CType(resources.GetObject("UserChoice1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UserChoice1.BackgroundImage = CType(resources.GetObject("UserChoice1.BackgroundImage"), System.Drawing.Image)
        Me.UserChoice1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UserChoice1.Dock = CType(resources.GetObject("UserChoice1.Dock"), System.Windows.Forms.DockStyle)
        Me.UserChoice1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserChoice1.Enabled = CType(resources.GetObject("UserChoice1.Enabled"), System.Boolean)
        Me.UserChoice1.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Default
        Me.UserChoice1.Font = CType(resources.GetObject("UserChoice1.Font"), System.Drawing.Font)
        Me.UserChoice1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.UserChoice1.ImeMode = CType(resources.GetObject("UserChoice1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UserChoice1.IntegralHeight = CType(resources.GetObject("UserChoice1.IntegralHeight"), System.Boolean)
        Me.UserChoice1.ItemHeight = CType(resources.GetObject("UserChoice1.ItemHeight"), System.Int32)
        Me.UserChoice1.Location = CType(resources.GetObject("UserChoice1.Location"), System.Drawing.Point)
        Me.UserChoice1.MaxDropDownItems = CType(resources.GetObject("UserChoice1.MaxDropDownItems"), System.Int32)
        Me.UserChoice1.MaxLength = CType(resources.GetObject("UserChoice1.MaxLength"), System.Int32)
        Me.UserChoice1.Name = "UserChoice1"
        Me.UserChoice1.RightToLeft = CType(resources.GetObject("UserChoice1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UserChoice1.Size = CType(resources.GetObject("UserChoice1.Size"), System.Drawing.Size)
        Me.UserChoice1.TabIndex = CType(resources.GetObject("UserChoice1.TabIndex"), System.Int32)
        Me.UserChoice1.Text = resources.GetString("UserChoice1.Text")
        Me.ToolTip1.SetToolTip(Me.UserChoice1, resources.GetString("UserChoice1.ToolTip"))
        Me.UserChoice1.Visible = CType(resources.GetObject("UserChoice1.Visible"), System.Boolean)
        Me.GradientPanelXP16.AccessibleDescription = resources.GetString("GradientPanelXP16.AccessibleDescription")
        Me.GradientPanelXP16.AccessibleName = resources.GetString("GradientPanelXP16.AccessibleName")
        Me.GradientPanelXP16.Anchor = CType(resources.GetObject("GradientPanelXP16.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP16.AutoScroll = CType(resources.GetObject("GradientPanelXP16.AutoScroll"), System.Boolean)
        Me.GradientPanelXP16.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP16.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP16.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP16.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP16.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP16.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP16.BackgroundImage = CType(resources.GetObject("GradientPanelXP16.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP16.Dock = CType(resources.GetObject("GradientPanelXP16.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP16.Enabled = CType(resources.GetObject("GradientPanelXP16.Enabled"), System.Boolean)
        Me.GradientPanelXP16.Font = CType(resources.GetObject("GradientPanelXP16.Font"), System.Drawing.Font)
        Me.GradientPanelXP16.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP16.ImeMode = CType(resources.GetObject("GradientPanelXP16.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP16.Location = CType(resources.GetObject("GradientPanelXP16.Location"), System.Drawing.Point)
        Me.GradientPanelXP16.Name = "GradientPanelXP16"
        Me.GradientPanelXP16.RightToLeft = CType(resources.GetObject("GradientPanelXP16.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP16.Size = CType(resources.GetObject("GradientPanelXP16.Size"), System.Drawing.Size)
        Me.GradientPanelXP16.TabIndex = CType(resources.GetObject("GradientPanelXP16.TabIndex"), System.Int32)
        Me.GradientPanelXP16.Text = resources.GetString("GradientPanelXP16.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP16, resources.GetString("GradientPanelXP16.ToolTip"))
        Me.GradientPanelXP16.Visible = CType(resources.GetObject("GradientPanelXP16.Visible"), System.Boolean)
        Me.ExampleButton.AccessibleDescription = resources.GetString("ExampleButton.AccessibleDescription")
        Me.ExampleButton.AccessibleName = resources.GetString("ExampleButton.AccessibleName")
        Me.ExampleButton.Anchor = CType(resources.GetObject("ExampleButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ExampleButton.AutoScroll = CType(resources.GetObject("ExampleButton.AutoScroll"), System.Boolean)
        Me.ExampleButton.AutoScrollMargin = CType(resources.GetObject("ExampleButton.AutoScrollMargin"), System.Drawing.Size)
        Me.ExampleButton.AutoScrollMinSize = CType(resources.GetObject("ExampleButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.ExampleButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.ExampleButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.ExampleButton.BackgroundImage = CType(resources.GetObject("ExampleButton.BackgroundImage"), System.Drawing.Image)
        Me.ExampleButton.BorderHover = True
        Me.ExampleButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ExampleButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ExampleButton.ClickColor1 = System.Drawing.Color.White
        Me.ExampleButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ExampleButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExampleButton.Dock = CType(resources.GetObject("ExampleButton.Dock"), System.Windows.Forms.DockStyle)
        Me.ExampleButton.Enabled = CType(resources.GetObject("ExampleButton.Enabled"), System.Boolean)
        Me.ExampleButton.Font = CType(resources.GetObject("ExampleButton.Font"), System.Drawing.Font)
        Me.ExampleButton.HoverColor1 = System.Drawing.Color.White
        Me.ExampleButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ExampleButton.Image = CType(resources.GetObject("ExampleButton.Image"), System.Drawing.Image)
        Me.ExampleButton.ImeMode = CType(resources.GetObject("ExampleButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ExampleButton.Location = CType(resources.GetObject("ExampleButton.Location"), System.Drawing.Point)
        Me.ExampleButton.Name = "ExampleButton"
        Me.ExampleButton.RightToLeft = CType(resources.GetObject("ExampleButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ExampleButton.Size = CType(resources.GetObject("ExampleButton.Size"), System.Drawing.Size)
        Me.ExampleButton.TabIndex = CType(resources.GetObject("ExampleButton.TabIndex"), System.Int32)
        Me.ExampleButton.Text = resources.GetString("ExampleButton.Text")
        Me.ExampleButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExampleButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.ExampleButton, resources.GetString("ExampleButton.ToolTip"))
        Me.ExampleButton.Visible = CType(resources.GetObject("ExampleButton.Visible"), System.Boolean)
        Me.GradientPanelXP14.AccessibleDescription = resources.GetString("GradientPanelXP14.AccessibleDescription")
        Me.GradientPanelXP14.AccessibleName = resources.GetString("GradientPanelXP14.AccessibleName")
        Me.GradientPanelXP14.Anchor = CType(resources.GetObject("GradientPanelXP14.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP14.AutoScroll = CType(resources.GetObject("GradientPanelXP14.AutoScroll"), System.Boolean)
        Me.GradientPanelXP14.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP14.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP14.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP14.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP14.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP14.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP14.BackgroundImage = CType(resources.GetObject("GradientPanelXP14.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP14.Dock = CType(resources.GetObject("GradientPanelXP14.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP14.Enabled = CType(resources.GetObject("GradientPanelXP14.Enabled"), System.Boolean)
        Me.GradientPanelXP14.Font = CType(resources.GetObject("GradientPanelXP14.Font"), System.Drawing.Font)
        Me.GradientPanelXP14.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP14.ImeMode = CType(resources.GetObject("GradientPanelXP14.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP14.Location = CType(resources.GetObject("GradientPanelXP14.Location"), System.Drawing.Point)
        Me.GradientPanelXP14.Name = "GradientPanelXP14"
        Me.GradientPanelXP14.RightToLeft = CType(resources.GetObject("GradientPanelXP14.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP14.Size = CType(resources.GetObject("GradientPanelXP14.Size"), System.Drawing.Size)
        Me.GradientPanelXP14.TabIndex = CType(resources.GetObject("GradientPanelXP14.TabIndex"), System.Int32)
        Me.GradientPanelXP14.Text = resources.GetString("GradientPanelXP14.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP14, resources.GetString("GradientPanelXP14.ToolTip"))
        Me.GradientPanelXP14.Visible = CType(resources.GetObject("GradientPanelXP14.Visible"), System.Boolean)
        Me.GradientPanelXP15.AccessibleDescription = resources.GetString("GradientPanelXP15.AccessibleDescription")
        Me.GradientPanelXP15.AccessibleName = resources.GetString("GradientPanelXP15.AccessibleName")
        Me.GradientPanelXP15.Anchor = CType(resources.GetObject("GradientPanelXP15.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP15.AutoScroll = CType(resources.GetObject("GradientPanelXP15.AutoScroll"), System.Boolean)
        Me.GradientPanelXP15.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP15.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP15.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP15.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP15.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP15.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP15.BackgroundImage = CType(resources.GetObject("GradientPanelXP15.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP15.Dock = CType(resources.GetObject("GradientPanelXP15.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP15.Enabled = CType(resources.GetObject("GradientPanelXP15.Enabled"), System.Boolean)
        Me.GradientPanelXP15.Font = CType(resources.GetObject("GradientPanelXP15.Font"), System.Drawing.Font)
        Me.GradientPanelXP15.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP15.ImeMode = CType(resources.GetObject("GradientPanelXP15.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP15.Location = CType(resources.GetObject("GradientPanelXP15.Location"), System.Drawing.Point)
        Me.GradientPanelXP15.Name = "GradientPanelXP15"
        Me.GradientPanelXP15.RightToLeft = CType(resources.GetObject("GradientPanelXP15.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP15.Size = CType(resources.GetObject("GradientPanelXP15.Size"), System.Drawing.Size)
        Me.GradientPanelXP15.TabIndex = CType(resources.GetObject("GradientPanelXP15.TabIndex"), System.Int32)
        Me.GradientPanelXP15.Text = resources.GetString("GradientPanelXP15.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP15, resources.GetString("GradientPanelXP15.ToolTip"))
        Me.GradientPanelXP15.Visible = CType(resources.GetObject("GradientPanelXP15.Visible"), System.Boolean)
        Me.Panel1.AccessibleDescription = resources.GetString("Panel1.AccessibleDescription")
        Me.Panel1.AccessibleName = resources.GetString("Panel1.AccessibleName")
        Me.Panel1.Anchor = CType(resources.GetObject("Panel1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = CType(resources.GetObject("Panel1.AutoScroll"), System.Boolean)
        Me.Panel1.AutoScrollMargin = CType(resources.GetObject("Panel1.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel1.AutoScrollMinSize = CType(resources.GetObject("Panel1.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = CType(resources.GetObject("Panel1.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel1.Enabled = CType(resources.GetObject("Panel1.Enabled"), System.Boolean)
        Me.Panel1.Font = CType(resources.GetObject("Panel1.Font"), System.Drawing.Font)
        Me.Panel1.ImeMode = CType(resources.GetObject("Panel1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel1.Location = CType(resources.GetObject("Panel1.Location"), System.Drawing.Point)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = CType(resources.GetObject("Panel1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel1.Size = CType(resources.GetObject("Panel1.Size"), System.Drawing.Size)
        Me.Panel1.TabIndex = CType(resources.GetObject("Panel1.TabIndex"), System.Int32)
        Me.Panel1.Text = resources.GetString("Panel1.Text")
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        Me.Panel1.Visible = CType(resources.GetObject("Panel1.Visible"), System.Boolean)
        Me.PanelSeparator.AccessibleDescription = resources.GetString("PanelSeparator.AccessibleDescription")
    End Sub

End Class
