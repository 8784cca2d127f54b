Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        Me.GradientPanelXP18.ImeMode = CType(resources.GetObject("GradientPanelXP18.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP18.Location = CType(resources.GetObject("GradientPanelXP18.Location"), System.Drawing.Point)
        Me.GradientPanelXP18.Name = "GradientPanelXP18"
        Me.GradientPanelXP18.RightToLeft = CType(resources.GetObject("GradientPanelXP18.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP18.Size = CType(resources.GetObject("GradientPanelXP18.Size"), System.Drawing.Size)
        Me.GradientPanelXP18.TabIndex = CType(resources.GetObject("GradientPanelXP18.TabIndex"), Integer)
        Me.GradientPanelXP18.Text = resources.GetString("GradientPanelXP18.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP18, resources.GetString("GradientPanelXP18.ToolTip"))
        Me.GradientPanelXP18.Visible = CType(resources.GetObject("GradientPanelXP18.Visible"), Boolean)
        Me.EraseButton2.AccessibleDescription = resources.GetString("EraseButton2.AccessibleDescription")
        Me.EraseButton2.AccessibleName = resources.GetString("EraseButton2.AccessibleName")
        Me.EraseButton2.Anchor = CType(resources.GetObject("EraseButton2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.EraseButton2.AutoScroll = CType(resources.GetObject("EraseButton2.AutoScroll"), Boolean)
        Me.EraseButton2.AutoScrollMargin = CType(resources.GetObject("EraseButton2.AutoScrollMargin"), System.Drawing.Size)
        Me.EraseButton2.AutoScrollMinSize = CType(resources.GetObject("EraseButton2.AutoScrollMinSize"), System.Drawing.Size)
        Me.EraseButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.EraseButton2.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.EraseButton2.BackgroundImage = CType(resources.GetObject("EraseButton2.BackgroundImage"), System.Drawing.Image)
        Me.EraseButton2.BorderHover = True
        Me.EraseButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton2.ClickColor1 = System.Drawing.Color.White
        Me.EraseButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EraseButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EraseButton2.Dock = CType(resources.GetObject("EraseButton2.Dock"), System.Windows.Forms.DockStyle)
        Me.EraseButton2.Enabled = CType(resources.GetObject("EraseButton2.Enabled"), Boolean)
        Me.EraseButton2.Font = CType(resources.GetObject("EraseButton2.Font"), System.Drawing.Font)
        Me.EraseButton2.HoverColor1 = System.Drawing.Color.White
        Me.EraseButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EraseButton2.Image = CType(resources.GetObject("EraseButton2.Image"), System.Drawing.Image)
        Me.EraseButton2.ImeMode = CType(resources.GetObject("EraseButton2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.EraseButton2.Location = CType(resources.GetObject("EraseButton2.Location"), System.Drawing.Point)
        Me.EraseButton2.Name = "EraseButton2"
        Me.EraseButton2.RightToLeft = CType(resources.GetObject("EraseButton2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.EraseButton2.Size = CType(resources.GetObject("EraseButton2.Size"), System.Drawing.Size)
        Me.EraseButton2.TabIndex = CType(resources.GetObject("EraseButton2.TabIndex"), Integer)
        Me.EraseButton2.Text = resources.GetString("EraseButton2.Text")
        Me.EraseButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EraseButton2.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.EraseButton2, resources.GetString("EraseButton2.ToolTip"))
        Me.EraseButton2.Visible = CType(resources.GetObject("EraseButton2.Visible"), Boolean)
        Me.GradientPanelXP17.AccessibleDescription = resources.GetString("GradientPanelXP17.AccessibleDescription")
        Me.GradientPanelXP17.AccessibleName = resources.GetString("GradientPanelXP17.AccessibleName")
        Me.GradientPanelXP17.Anchor = CType(resources.GetObject("GradientPanelXP17.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP17.AutoScroll = CType(resources.GetObject("GradientPanelXP17.AutoScroll"), Boolean)
        Me.GradientPanelXP17.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP17.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP17.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP17.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP17.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP17.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP17.BackgroundImage = CType(resources.GetObject("GradientPanelXP17.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP17.Dock = CType(resources.GetObject("GradientPanelXP17.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP17.Enabled = CType(resources.GetObject("GradientPanelXP17.Enabled"), Boolean)
        Me.GradientPanelXP17.Font = CType(resources.GetObject("GradientPanelXP17.Font"), System.Drawing.Font)
        Me.GradientPanelXP17.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP17.ImeMode = CType(resources.GetObject("GradientPanelXP17.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP17.Location = CType(resources.GetObject("GradientPanelXP17.Location"), System.Drawing.Point)
        Me.GradientPanelXP17.Name = "GradientPanelXP17"
        Me.GradientPanelXP17.RightToLeft = CType(resources.GetObject("GradientPanelXP17.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP17.Size = CType(resources.GetObject("GradientPanelXP17.Size"), System.Drawing.Size)
        Me.GradientPanelXP17.TabIndex = CType(resources.GetObject("GradientPanelXP17.TabIndex"), Integer)
        Me.GradientPanelXP17.Text = resources.GetString("GradientPanelXP17.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP17, resources.GetString("GradientPanelXP17.ToolTip"))
        Me.GradientPanelXP17.Visible = CType(resources.GetObject("GradientPanelXP17.Visible"), Boolean)
        Me.RedoButton.AccessibleDescription = resources.GetString("RedoButton.AccessibleDescription")
        Me.RedoButton.AccessibleName = resources.GetString("RedoButton.AccessibleName")
        Me.RedoButton.Anchor = CType(resources.GetObject("RedoButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.RedoButton.AutoScroll = CType(resources.GetObject("RedoButton.AutoScroll"), Boolean)
        Me.RedoButton.AutoScrollMargin = CType(resources.GetObject("RedoButton.AutoScrollMargin"), System.Drawing.Size)
        Me.RedoButton.AutoScrollMinSize = CType(resources.GetObject("RedoButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.RedoButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.RedoButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.RedoButton.BackgroundImage = CType(resources.GetObject("RedoButton.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton.BorderHover = True
        Me.RedoButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton.ClickColor1 = System.Drawing.Color.White
        Me.RedoButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RedoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RedoButton.Dock = CType(resources.GetObject("RedoButton.Dock"), System.Windows.Forms.DockStyle)
        Me.RedoButton.Enabled = CType(resources.GetObject("RedoButton.Enabled"), Boolean)
        Me.RedoButton.Font = CType(resources.GetObject("RedoButton.Font"), System.Drawing.Font)
        Me.RedoButton.HoverColor1 = System.Drawing.Color.White
        Me.RedoButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RedoButton.ImeMode = CType(resources.GetObject("RedoButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.RedoButton.Location = CType(resources.GetObject("RedoButton.Location"), System.Drawing.Point)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.RightToLeft = CType(resources.GetObject("RedoButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.RedoButton.Size = CType(resources.GetObject("RedoButton.Size"), System.Drawing.Size)
        Me.RedoButton.TabIndex = CType(resources.GetObject("RedoButton.TabIndex"), Integer)
        Me.RedoButton.Text = resources.GetString("RedoButton.Text")
        Me.RedoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RedoButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.RedoButton, resources.GetString("RedoButton.ToolTip"))
        Me.RedoButton.Visible = CType(resources.GetObject("RedoButton.Visible"), Boolean)
        Me.UndoButton.AccessibleDescription = resources.GetString("UndoButton.AccessibleDescription")
        Me.UndoButton.AccessibleName = resources.GetString("UndoButton.AccessibleName")
        Me.UndoButton.Anchor = CType(resources.GetObject("UndoButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.AutoScroll = CType(resources.GetObject("UndoButton.AutoScroll"), Boolean)
        Me.UndoButton.AutoScrollMargin = CType(resources.GetObject("UndoButton.AutoScrollMargin"), System.Drawing.Size)
        Me.UndoButton.AutoScrollMinSize = CType(resources.GetObject("UndoButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.UndoButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.UndoButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.UndoButton.BackgroundImage = CType(resources.GetObject("UndoButton.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton.BorderHover = True
        Me.UndoButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton.ClickColor1 = System.Drawing.Color.White
        Me.UndoButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UndoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UndoButton.Dock = CType(resources.GetObject("UndoButton.Dock"), System.Windows.Forms.DockStyle)
        Me.UndoButton.Enabled = CType(resources.GetObject("UndoButton.Enabled"), Boolean)
        Me.UndoButton.Font = CType(resources.GetObject("UndoButton.Font"), System.Drawing.Font)
        Me.UndoButton.HoverColor1 = System.Drawing.Color.White
        Me.UndoButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.UndoButton.ImeMode = CType(resources.GetObject("UndoButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UndoButton.Location = CType(resources.GetObject("UndoButton.Location"), System.Drawing.Point)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.RightToLeft = CType(resources.GetObject("UndoButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UndoButton.Size = CType(resources.GetObject("UndoButton.Size"), System.Drawing.Size)
        Me.UndoButton.TabIndex = CType(resources.GetObject("UndoButton.TabIndex"), Integer)
        Me.UndoButton.Text = resources.GetString("UndoButton.Text")
        Me.UndoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UndoButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.UndoButton, resources.GetString("UndoButton.ToolTip"))
        Me.UndoButton.Visible = CType(resources.GetObject("UndoButton.Visible"), Boolean)
        Me.ColorButton.AccessibleDescription = resources.GetString("ColorButton.AccessibleDescription")
        Me.ColorButton.AccessibleName = resources.GetString("ColorButton.AccessibleName")
        Me.ColorButton.Anchor = CType(resources.GetObject("ColorButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ColorButton.AutoScroll = CType(resources.GetObject("ColorButton.AutoScroll"), Boolean)
        Me.ColorButton.AutoScrollMargin = CType(resources.GetObject("ColorButton.AutoScrollMargin"), System.Drawing.Size)
        Me.ColorButton.AutoScrollMinSize = CType(resources.GetObject("ColorButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.ColorButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.ColorButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.ColorButton.BackgroundImage = CType(resources.GetObject("ColorButton.BackgroundImage"), System.Drawing.Image)
        Me.ColorButton.BorderHover = True
        Me.ColorButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ColorButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ColorButton.ClickColor1 = System.Drawing.Color.White
        Me.ColorButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ColorButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColorButton.Dock = CType(resources.GetObject("ColorButton.Dock"), System.Windows.Forms.DockStyle)
        Me.ColorButton.Enabled = CType(resources.GetObject("ColorButton.Enabled"), Boolean)
        Me.ColorButton.Font = CType(resources.GetObject("ColorButton.Font"), System.Drawing.Font)
        Me.ColorButton.HoverColor1 = System.Drawing.Color.White
        Me.ColorButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ColorButton.Image = CType(resources.GetObject("ColorButton.Image"), System.Drawing.Image)
        Me.ColorButton.ImeMode = CType(resources.GetObject("ColorButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ColorButton.Location = CType(resources.GetObject("ColorButton.Location"), System.Drawing.Point)
        Me.ColorButton.Name = "ColorButton"
        Me.ColorButton.RightToLeft = CType(resources.GetObject("ColorButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ColorButton.Size = CType(resources.GetObject("ColorButton.Size"), System.Drawing.Size)
        Me.ColorButton.TabIndex = CType(resources.GetObject("ColorButton.TabIndex"), Integer)
        Me.ColorButton.Text = resources.GetString("ColorButton.Text")
        Me.ColorButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ColorButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.ColorButton, resources.GetString("ColorButton.ToolTip"))
        Me.ColorButton.Visible = CType(resources.GetObject("ColorButton.Visible"), Boolean)
        Me.FlatComboBox3.AccessibleDescription = resources.GetString("FlatComboBox3.AccessibleDescription")
        Me.FlatComboBox3.AccessibleName = resources.GetString("FlatComboBox3.AccessibleName")
        Me.FlatComboBox3.Anchor = CType(resources.GetObject("FlatComboBox3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox3.BackgroundImage = CType(resources.GetObject("FlatComboBox3.BackgroundImage"), System.Drawing.Image)
        Me.FlatComboBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox3.Dock = CType(resources.GetObject("FlatComboBox3.Dock"), System.Windows.Forms.DockStyle)
        Me.FlatComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox3.Enabled = CType(resources.GetObject("FlatComboBox3.Enabled"), Boolean)
        Me.FlatComboBox3.FlatComboStyle = FlatComboBox.FlatComboBox.styles.XP
        Me.FlatComboBox3.Font = CType(resources.GetObject("FlatComboBox3.Font"), System.Drawing.Font)
        Me.FlatComboBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox3.ImeMode = CType(resources.GetObject("FlatComboBox3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FlatComboBox3.IntegralHeight = CType(resources.GetObject("FlatComboBox3.IntegralHeight"), Boolean)
        Me.FlatComboBox3.ItemHeight = CType(resources.GetObject("FlatComboBox3.ItemHeight"), Integer)
        Me.FlatComboBox3.Items.AddRange(New Object() {resources.GetString("FlatComboBox3.Items"), resources.GetString("FlatComboBox3.Items1")})
        Me.FlatComboBox3.Location = CType(resources.GetObject("FlatComboBox3.Location"), System.Drawing.Point)
        Me.FlatComboBox3.MaxDropDownItems = CType(resources.GetObject("FlatComboBox3.MaxDropDownItems"), Integer)
        Me.FlatComboBox3.MaxLength = CType(resources.GetObject("FlatComboBox3.MaxLength"), Integer)
        Me.FlatComboBox3.Name = "FlatComboBox3"
        Me.FlatComboBox3.RightToLeft = CType(resources.GetObject("FlatComboBox3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FlatComboBox3.Size = CType(resources.GetObject("FlatComboBox3.Size"), System.Drawing.Size)
        Me.FlatComboBox3.TabIndex = CType(resources.GetObject("FlatComboBox3.TabIndex"), Integer)
        Me.FlatComboBox3.Text = resources.GetString("FlatComboBox3.Text")
        Me.ToolTip1.SetToolTip(Me.FlatComboBox3, resources.GetString("FlatComboBox3.ToolTip"))
        Me.FlatComboBox3.Visible = CType(resources.GetObject("FlatComboBox3.Visible"), Boolean)
        Me.FlatComboBox2.AccessibleDescription = resources.GetString("FlatComboBox2.AccessibleDescription")
        Me.FlatComboBox2.AccessibleName = resources.GetString("FlatComboBox2.AccessibleName")
        Me.FlatComboBox2.Anchor = CType(resources.GetObject("FlatComboBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox2.BackgroundImage = CType(resources.GetObject("FlatComboBox2.BackgroundImage"), System.Drawing.Image)
        Me.FlatComboBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox2.Dock = CType(resources.GetObject("FlatComboBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.FlatComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox2.Enabled = CType(resources.GetObject("FlatComboBox2.Enabled"), Boolean)
        Me.FlatComboBox2.FlatComboStyle = FlatComboBox.FlatComboBox.styles.XP
        Me.FlatComboBox2.Font = CType(resources.GetObject("FlatComboBox2.Font"), System.Drawing.Font)
        Me.FlatComboBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox2.ImeMode = CType(resources.GetObject("FlatComboBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FlatComboBox2.IntegralHeight = CType(resources.GetObject("FlatComboBox2.IntegralHeight"), Boolean)
        Me.FlatComboBox2.ItemHeight = CType(resources.GetObject("FlatComboBox2.ItemHeight"), Integer)
        Me.FlatComboBox2.Items.AddRange(New Object() {resources.GetString("FlatComboBox2.Items"), resources.GetString("FlatComboBox2.Items1"), resources.GetString("FlatComboBox2.Items2"), resources.GetString("FlatComboBox2.Items3"), resources.GetString("FlatComboBox2.Items4")})
        Me.FlatComboBox2.Location = CType(resources.GetObject("FlatComboBox2.Location"), System.Drawing.Point)
        Me.FlatComboBox2.MaxDropDownItems = CType(resources.GetObject("FlatComboBox2.MaxDropDownItems"), Integer)
        Me.FlatComboBox2.MaxLength = CType(resources.GetObject("FlatComboBox2.MaxLength"), Integer)
        Me.FlatComboBox2.Name = "FlatComboBox2"
        Me.FlatComboBox2.RightToLeft = CType(resources.GetObject("FlatComboBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FlatComboBox2.Size = CType(resources.GetObject("FlatComboBox2.Size"), System.Drawing.Size)
        Me.FlatComboBox2.TabIndex = CType(resources.GetObject("FlatComboBox2.TabIndex"), Integer)
        Me.FlatComboBox2.Text = resources.GetString("FlatComboBox2.Text")
        Me.ToolTip1.SetToolTip(Me.FlatComboBox2, resources.GetString("FlatComboBox2.ToolTip"))
        Me.FlatComboBox2.Visible = CType(resources.GetObject("FlatComboBox2.Visible"), Boolean)
        Me.InsertButton2.AccessibleDescription = resources.GetString("InsertButton2.AccessibleDescription")
        Me.InsertButton2.AccessibleName = resources.GetString("InsertButton2.AccessibleName")
        Me.InsertButton2.Anchor = CType(resources.GetObject("InsertButton2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.InsertButton2.AutoScroll = CType(resources.GetObject("InsertButton2.AutoScroll"), Boolean)
        Me.InsertButton2.AutoScrollMargin = CType(resources.GetObject("InsertButton2.AutoScrollMargin"), System.Drawing.Size)
        Me.InsertButton2.AutoScrollMinSize = CType(resources.GetObject("InsertButton2.AutoScrollMinSize"), System.Drawing.Size)
        Me.InsertButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.InsertButton2.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.InsertButton2.BackgroundImage = CType(resources.GetObject("InsertButton2.BackgroundImage"), System.Drawing.Image)
        Me.InsertButton2.BorderHover = True
        Me.InsertButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.InsertButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.InsertButton2.ClickColor1 = System.Drawing.Color.White
        Me.InsertButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.InsertButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InsertButton2.Dock = CType(resources.GetObject("InsertButton2.Dock"), System.Windows.Forms.DockStyle)
        Me.InsertButton2.Enabled = CType(resources.GetObject("InsertButton2.Enabled"), Boolean)
        Me.InsertButton2.Font = CType(resources.GetObject("InsertButton2.Font"), System.Drawing.Font)
        Me.InsertButton2.HoverColor1 = System.Drawing.Color.White
        Me.InsertButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.InsertButton2.Image = CType(resources.GetObject("InsertButton2.Image"), System.Drawing.Image)
        Me.InsertButton2.ImeMode = CType(resources.GetObject("InsertButton2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.InsertButton2.Location = CType(resources.GetObject("InsertButton2.Location"), System.Drawing.Point)
        Me.InsertButton2.Name = "InsertButton2"
        Me.InsertButton2.RightToLeft = CType(resources.GetObject("InsertButton2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.InsertButton2.Size = CType(resources.GetObject("InsertButton2.Size"), System.Drawing.Size)
        Me.InsertButton2.TabIndex = CType(resources.GetObject("InsertButton2.TabIndex"), Integer)
        Me.InsertButton2.Text = resources.GetString("InsertButton2.Text")
        Me.InsertButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.InsertButton2.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.InsertButton2, resources.GetString("InsertButton2.ToolTip"))
        Me.InsertButton2.Visible = CType(resources.GetObject("InsertButton2.Visible"), Boolean)
        Me.EditButton.AccessibleDescription = resources.GetString("EditButton.AccessibleDescription")
        Me.EditButton.AccessibleName = resources.GetString("EditButton.AccessibleName")
        Me.EditButton.Anchor = CType(resources.GetObject("EditButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.EditButton.AutoScroll = CType(resources.GetObject("EditButton.AutoScroll"), Boolean)
        Me.EditButton.AutoScrollMargin = CType(resources.GetObject("EditButton.AutoScrollMargin"), System.Drawing.Size)
        Me.EditButton.AutoScrollMinSize = CType(resources.GetObject("EditButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.EditButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.EditButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.EditButton.BackgroundImage = CType(resources.GetObject("EditButton.BackgroundImage"), System.Drawing.Image)
        Me.EditButton.BorderHover = True
        Me.EditButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EditButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EditButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EditButton.ClickColor1 = System.Drawing.Color.White
        Me.EditButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EditButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EditButton.Dock = CType(resources.GetObject("EditButton.Dock"), System.Windows.Forms.DockStyle)
        Me.EditButton.Enabled = CType(resources.GetObject("EditButton.Enabled"), Boolean)
        Me.EditButton.Font = CType(resources.GetObject("EditButton.Font"), System.Drawing.Font)
        Me.EditButton.HoverColor1 = System.Drawing.Color.White
        Me.EditButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EditButton.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EditButton.Image = CType(resources.GetObject("EditButton.Image"), System.Drawing.Image)
        Me.EditButton.ImeMode = CType(resources.GetObject("EditButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.EditButton.Location = CType(resources.GetObject("EditButton.Location"), System.Drawing.Point)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.RightToLeft = CType(resources.GetObject("EditButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.EditButton.SelectedColor1 = System.Drawing.Color.White
        Me.EditButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EditButton.SelectedHoverColor1 = System.Drawing.Color.White
        Me.EditButton.SelectedHoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EditButton.Size = CType(resources.GetObject("EditButton.Size"), System.Drawing.Size)
        Me.EditButton.TabIndex = CType(resources.GetObject("EditButton.TabIndex"), Integer)
        Me.EditButton.Text = resources.GetString("EditButton.Text")
        Me.EditButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EditButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.EditButton, resources.GetString("EditButton.ToolTip"))
        Me.EditButton.Visible = CType(resources.GetObject("EditButton.Visible"), Boolean)
        Me.ToolbarPanel.AccessibleDescription = resources.GetString("ToolbarPanel.AccessibleDescription")
        Me.ToolbarPanel.AccessibleName = resources.GetString("ToolbarPanel.AccessibleName")
        Me.ToolbarPanel.Anchor = CType(resources.GetObject("ToolbarPanel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.AutoScroll = CType(resources.GetObject("ToolbarPanel.AutoScroll"), Boolean)
        Me.ToolbarPanel.AutoScrollMargin = CType(resources.GetObject("ToolbarPanel.AutoScrollMargin"), System.Drawing.Size)
        Me.ToolbarPanel.AutoScrollMinSize = CType(resources.GetObject("ToolbarPanel.AutoScrollMinSize"), System.Drawing.Size)
        Me.ToolbarPanel.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.ToolbarPanel.BackColor2 = System.Drawing.SystemColors.Control
        Me.ToolbarPanel.BackgroundImage = CType(resources.GetObject("ToolbarPanel.BackgroundImage"), System.Drawing.Image)
        Me.ToolbarPanel.Controls.Add(Me.PictureSignIn)
        Me.ToolbarPanel.Controls.Add(Me.LabelSignIn)
        Me.ToolbarPanel.Controls.Add(Me.GraphButton)
        Me.ToolbarPanel.Controls.Add(Me.GradientPanelXP11)
        Me.ToolbarPanel.Controls.Add(Me.GradientPanelXP10)
        Me.ToolbarPanel.Controls.Add(Me.GradientPanelXP9)
        Me.ToolbarPanel.Controls.Add(Me.WebButton)
        Me.ToolbarPanel.Controls.Add(Me.LoginButton)
        Me.ToolbarPanel.Controls.Add(Me.DataButton)
        Me.ToolbarPanel.Controls.Add(Me.PrintButton)
        Me.ToolbarPanel.Controls.Add(Me.SaveButton)
        Me.ToolbarPanel.Controls.Add(Me.OpenButton)
        Me.ToolbarPanel.Controls.Add(Me.DocumentButton)
        Me.ToolbarPanel.Controls.Add(Me.TestButton)
        Me.ToolbarPanel.Controls.Add(Me.ProblemButton)
        Me.ToolbarPanel.Controls.Add(Me.NotebookButton)
        Me.ToolbarPanel.Controls.Add(Me.GradientPanelXP8)
        Me.ToolbarPanel.Dock = CType(resources.GetObject("ToolbarPanel.Dock"), System.Windows.Forms.DockStyle)
        Me.ToolbarPanel.Enabled = CType(resources.GetObject("ToolbarPanel.Enabled"), Boolean)
        Me.ToolbarPanel.Font = CType(resources.GetObject("ToolbarPanel.Font"), System.Drawing.Font)
        Me.ToolbarPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ToolbarPanel.ImeMode = CType(resources.GetObject("ToolbarPanel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ToolbarPanel.Location = CType(resources.GetObject("ToolbarPanel.Location"), System.Drawing.Point)
        Me.ToolbarPanel.Name = "ToolbarPanel"
        Me.ToolbarPanel.RightToLeft = CType(resources.GetObject("ToolbarPanel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ToolbarPanel.Size = CType(resources.GetObject("ToolbarPanel.Size"), System.Drawing.Size)
        Me.ToolbarPanel.TabIndex = CType(resources.GetObject("ToolbarPanel.TabIndex"), Integer)
        Me.ToolbarPanel.Text = resources.GetString("ToolbarPanel.Text")
        Me.ToolTip1.SetToolTip(Me.ToolbarPanel, resources.GetString("ToolbarPanel.ToolTip"))
        Me.ToolbarPanel.Visible = CType(resources.GetObject("ToolbarPanel.Visible"), Boolean)
        Me.PictureSignIn.AccessibleDescription = resources.GetString("PictureSignIn.AccessibleDescription")
        Me.PictureSignIn.AccessibleName = resources.GetString("PictureSignIn.AccessibleName")
        Me.PictureSignIn.Anchor = CType(resources.GetObject("PictureSignIn.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PictureSignIn.BackColor = System.Drawing.Color.Transparent
        Me.PictureSignIn.BackgroundImage = CType(resources.GetObject("PictureSignIn.BackgroundImage"), System.Drawing.Image)
        Me.PictureSignIn.Dock = CType(resources.GetObject("PictureSignIn.Dock"), System.Windows.Forms.DockStyle)
        Me.PictureSignIn.Enabled = CType(resources.GetObject("PictureSignIn.Enabled"), Boolean)
        Me.PictureSignIn.Font = CType(resources.GetObject("PictureSignIn.Font"), System.Drawing.Font)
        Me.PictureSignIn.Image = CType(resources.GetObject("PictureSignIn.Image"), System.Drawing.Image)
        Me.PictureSignIn.ImeMode = CType(resources.GetObject("PictureSignIn.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PictureSignIn.Location = CType(resources.GetObject("PictureSignIn.Location"), System.Drawing.Point)
        Me.PictureSignIn.Name = "PictureSignIn"
        Me.PictureSignIn.RightToLeft = CType(resources.GetObject("PictureSignIn.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PictureSignIn.Size = CType(resources.GetObject("PictureSignIn.Size"), System.Drawing.Size)
        Me.PictureSignIn.SizeMode = CType(resources.GetObject("PictureSignIn.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.PictureSignIn.TabIndex = CType(resources.GetObject("PictureSignIn.TabIndex"), Integer)
        Me.PictureSignIn.TabStop = False
        Me.PictureSignIn.Text = resources.GetString("PictureSignIn.Text")
        Me.ToolTip1.SetToolTip(Me.PictureSignIn, resources.GetString("PictureSignIn.ToolTip"))
        Me.PictureSignIn.Visible = CType(resources.GetObject("PictureSignIn.Visible"), Boolean)
        Me.LabelSignIn.AccessibleDescription = resources.GetString("LabelSignIn.AccessibleDescription")
        Me.LabelSignIn.AccessibleName = resources.GetString("LabelSignIn.AccessibleName")
        Me.LabelSignIn.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.LabelSignIn.Anchor = CType(resources.GetObject("LabelSignIn.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LabelSignIn.AutoSize = CType(resources.GetObject("LabelSignIn.AutoSize"), Boolean)
        Me.LabelSignIn.BackColor = System.Drawing.Color.Transparent
        Me.LabelSignIn.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.LabelSignIn.Dock = CType(resources.GetObject("LabelSignIn.Dock"), System.Windows.Forms.DockStyle)
        Me.LabelSignIn.Enabled = CType(resources.GetObject("LabelSignIn.Enabled"), Boolean)
        Me.LabelSignIn.Font = CType(resources.GetObject("LabelSignIn.Font"), System.Drawing.Font)
        Me.LabelSignIn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.LabelSignIn.Image = CType(resources.GetObject("LabelSignIn.Image"), System.Drawing.Image)
        Me.LabelSignIn.ImageAlign = CType(resources.GetObject("LabelSignIn.ImageAlign"), System.Drawing.ContentAlignment)
        Me.LabelSignIn.ImageIndex = CType(resources.GetObject("LabelSignIn.ImageIndex"), Integer)
        Me.LabelSignIn.ImeMode = CType(resources.GetObject("LabelSignIn.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LabelSignIn.LinkArea = CType(resources.GetObject("LabelSignIn.LinkArea"), System.Windows.Forms.LinkArea)
        Me.LabelSignIn.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LabelSignIn.LinkColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LabelSignIn.Location = CType(resources.GetObject("LabelSignIn.Location"), System.Drawing.Point)
        Me.LabelSignIn.Name = "LabelSignIn"
        Me.LabelSignIn.RightToLeft = CType(resources.GetObject("LabelSignIn.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LabelSignIn.Size = CType(resources.GetObject("LabelSignIn.Size"), System.Drawing.Size)
        Me.LabelSignIn.TabIndex = CType(resources.GetObject("LabelSignIn.TabIndex"), Integer)
        Me.LabelSignIn.TabStop = True
        Me.LabelSignIn.Text = resources.GetString("LabelSignIn.Text")
        Me.LabelSignIn.TextAlign = CType(resources.GetObject("LabelSignIn.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.LabelSignIn, resources.GetString("LabelSignIn.ToolTip"))
        Me.LabelSignIn.Visible = CType(resources.GetObject("LabelSignIn.Visible"), Boolean)
        Me.LabelSignIn.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GraphButton.AccessibleDescription = resources.GetString("GraphButton.AccessibleDescription")
        Me.GraphButton.AccessibleName = resources.GetString("GraphButton.AccessibleName")
        Me.GraphButton.Anchor = CType(resources.GetObject("GraphButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GraphButton.AutoScroll = CType(resources.GetObject("GraphButton.AutoScroll"), Boolean)
        Me.GraphButton.AutoScrollMargin = CType(resources.GetObject("GraphButton.AutoScrollMargin"), System.Drawing.Size)
        Me.GraphButton.AutoScrollMinSize = CType(resources.GetObject("GraphButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.GraphButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.GraphButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.GraphButton.BackgroundImage = CType(resources.GetObject("GraphButton.BackgroundImage"), System.Drawing.Image)
        Me.GraphButton.BorderHover = True
        Me.GraphButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GraphButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GraphButton.ClickColor1 = System.Drawing.Color.White
        Me.GraphButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.GraphButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphButton.Dock = CType(resources.GetObject("GraphButton.Dock"), System.Windows.Forms.DockStyle)
        Me.GraphButton.Enabled = CType(resources.GetObject("GraphButton.Enabled"), Boolean)
        Me.GraphButton.Font = CType(resources.GetObject("GraphButton.Font"), System.Drawing.Font)
        Me.GraphButton.HoverColor1 = System.Drawing.Color.White
        Me.GraphButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GraphButton.Image = CType(resources.GetObject("GraphButton.Image"), System.Drawing.Image)
        Me.GraphButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GraphButton.ImeMode = CType(resources.GetObject("GraphButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GraphButton.Location = CType(resources.GetObject("GraphButton.Location"), System.Drawing.Point)
        Me.GraphButton.Name = "GraphButton"
        Me.GraphButton.RightToLeft = CType(resources.GetObject("GraphButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GraphButton.Size = CType(resources.GetObject("GraphButton.Size"), System.Drawing.Size)
        Me.GraphButton.TabIndex = CType(resources.GetObject("GraphButton.TabIndex"), Integer)
        Me.GraphButton.Text = resources.GetString("GraphButton.Text")
        Me.GraphButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GraphButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.ToolTip1.SetToolTip(Me.GraphButton, resources.GetString("GraphButton.ToolTip"))
        Me.GraphButton.Visible = CType(resources.GetObject("GraphButton.Visible"), Boolean)
        Me.GradientPanelXP11.AccessibleDescription = resources.GetString("GradientPanelXP11.AccessibleDescription")
        Me.GradientPanelXP11.AccessibleName = resources.GetString("GradientPanelXP11.AccessibleName")
        Me.GradientPanelXP11.Anchor = CType(resources.GetObject("GradientPanelXP11.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP11.AutoScroll = CType(resources.GetObject("GradientPanelXP11.AutoScroll"), Boolean)
        Me.GradientPanelXP11.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP11.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP11.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP11.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP11.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP11.BackgroundImage = CType(resources.GetObject("GradientPanelXP11.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP11.Dock = CType(resources.GetObject("GradientPanelXP11.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP11.Enabled = CType(resources.GetObject("GradientPanelXP11.Enabled"), Boolean)
        Me.GradientPanelXP11.Font = CType(resources.GetObject("GradientPanelXP11.Font"), System.Drawing.Font)
        Me.GradientPanelXP11.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP11.ImeMode = CType(resources.GetObject("GradientPanelXP11.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP11.Location = CType(resources.GetObject("GradientPanelXP11.Location"), System.Drawing.Point)
        Me.GradientPanelXP11.Name = "GradientPanelXP11"
        Me.GradientPanelXP11.RightToLeft = CType(resources.GetObject("GradientPanelXP11.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP11.Size = CType(resources.GetObject("GradientPanelXP11.Size"), System.Drawing.Size)
        Me.GradientPanelXP11.TabIndex = CType(resources.GetObject("GradientPanelXP11.TabIndex"), Integer)
        Me.GradientPanelXP11.Text = resources.GetString("GradientPanelXP11.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP11, resources.GetString("GradientPanelXP11.ToolTip"))
        Me.GradientPanelXP11.Visible = CType(resources.GetObject("GradientPanelXP11.Visible"), Boolean)
        Me.GradientPanelXP10.AccessibleDescription = resources.GetString("GradientPanelXP10.AccessibleDescription")
        Me.GradientPanelXP10.AccessibleName = resources.GetString("GradientPanelXP10.AccessibleName")
        Me.GradientPanelXP10.Anchor = CType(resources.GetObject("GradientPanelXP10.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP10.AutoScroll = CType(resources.GetObject("GradientPanelXP10.AutoScroll"), Boolean)
        Me.GradientPanelXP10.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP10.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP10.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP10.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP10.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP10.BackColor2 = System.Drawing.SystemColors.ControlDark

    End Sub

End Class
