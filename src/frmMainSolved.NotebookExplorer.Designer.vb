Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

    ' The third part of InitializeComponent: the Notebook Explorer panel (PanelNotebook, TreeView1,
    ' GradientPanelXP3, CloseNotebook, Label1), the splitters, TextBox4 and the problem toolbar
    ' buttons, and DocPanel with its children (GradientPanelXP18 is finished in Part4).
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        '
        'Splitter2
        '
        Me.Splitter2.AccessibleDescription = resources.GetString("Splitter2.AccessibleDescription")
        Me.Splitter2.AccessibleName = resources.GetString("Splitter2.AccessibleName")
        Me.Splitter2.Anchor = CType(resources.GetObject("Splitter2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Splitter2.BackgroundImage = CType(resources.GetObject("Splitter2.BackgroundImage"), System.Drawing.Image)
        Me.Splitter2.Dock = CType(resources.GetObject("Splitter2.Dock"), System.Windows.Forms.DockStyle)
        Me.Splitter2.Enabled = CType(resources.GetObject("Splitter2.Enabled"), Boolean)
        Me.Splitter2.Font = CType(resources.GetObject("Splitter2.Font"), System.Drawing.Font)
        Me.Splitter2.ImeMode = CType(resources.GetObject("Splitter2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Splitter2.Location = CType(resources.GetObject("Splitter2.Location"), System.Drawing.Point)
        Me.Splitter2.MinExtra = CType(resources.GetObject("Splitter2.MinExtra"), Integer)
        Me.Splitter2.MinSize = CType(resources.GetObject("Splitter2.MinSize"), Integer)
        Me.Splitter2.RightToLeft = CType(resources.GetObject("Splitter2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Splitter2.Size = CType(resources.GetObject("Splitter2.Size"), System.Drawing.Size)
        Me.Splitter2.TabIndex = CType(resources.GetObject("Splitter2.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.Splitter2, resources.GetString("Splitter2.ToolTip"))
        Me.Splitter2.Visible = CType(resources.GetObject("Splitter2.Visible"), Boolean)
        Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Splitter2.TabStop = False
        Me.Splitter2.Name = "Splitter2"
        '
        'PanelNotebook
        '
        Me.PanelNotebook.AccessibleDescription = resources.GetString("PanelNotebook.AccessibleDescription")
        Me.PanelNotebook.AccessibleName = resources.GetString("PanelNotebook.AccessibleName")
        Me.PanelNotebook.Anchor = CType(resources.GetObject("PanelNotebook.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PanelNotebook.AutoScroll = CType(resources.GetObject("PanelNotebook.AutoScroll"), Boolean)
        Me.PanelNotebook.AutoScrollMargin = CType(resources.GetObject("PanelNotebook.AutoScrollMargin"), System.Drawing.Size)
        Me.PanelNotebook.AutoScrollMinSize = CType(resources.GetObject("PanelNotebook.AutoScrollMinSize"), System.Drawing.Size)
        Me.PanelNotebook.BackgroundImage = CType(resources.GetObject("PanelNotebook.BackgroundImage"), System.Drawing.Image)
        Me.PanelNotebook.Dock = CType(resources.GetObject("PanelNotebook.Dock"), System.Windows.Forms.DockStyle)
        Me.PanelNotebook.Enabled = CType(resources.GetObject("PanelNotebook.Enabled"), Boolean)
        Me.PanelNotebook.Font = CType(resources.GetObject("PanelNotebook.Font"), System.Drawing.Font)
        Me.PanelNotebook.ImeMode = CType(resources.GetObject("PanelNotebook.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PanelNotebook.Location = CType(resources.GetObject("PanelNotebook.Location"), System.Drawing.Point)
        Me.PanelNotebook.RightToLeft = CType(resources.GetObject("PanelNotebook.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PanelNotebook.Size = CType(resources.GetObject("PanelNotebook.Size"), System.Drawing.Size)
        Me.PanelNotebook.TabIndex = CType(resources.GetObject("PanelNotebook.TabIndex"), Integer)
        Me.PanelNotebook.Text = resources.GetString("PanelNotebook.Text")
        Me.ToolTip1.SetToolTip(Me.PanelNotebook, resources.GetString("PanelNotebook.ToolTip"))
        Me.PanelNotebook.Visible = CType(resources.GetObject("PanelNotebook.Visible"), Boolean)
        Me.PanelNotebook.Controls.Add(Me.TreeView1)
        Me.PanelNotebook.Controls.Add(Me.GradientPanelXP3)
        Me.PanelNotebook.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelNotebook.Name = "PanelNotebook"
        '
        'TreeView1
        '
        Me.TreeView1.AccessibleDescription = resources.GetString("TreeView1.AccessibleDescription")
        Me.TreeView1.AccessibleName = resources.GetString("TreeView1.AccessibleName")
        Me.TreeView1.Anchor = CType(resources.GetObject("TreeView1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BackgroundImage = CType(resources.GetObject("TreeView1.BackgroundImage"), System.Drawing.Image)
        Me.TreeView1.Dock = CType(resources.GetObject("TreeView1.Dock"), System.Windows.Forms.DockStyle)
        Me.TreeView1.Enabled = CType(resources.GetObject("TreeView1.Enabled"), Boolean)
        Me.TreeView1.Font = CType(resources.GetObject("TreeView1.Font"), System.Drawing.Font)
        Me.TreeView1.ImageIndex = CType(resources.GetObject("TreeView1.ImageIndex"), Integer)
        Me.TreeView1.ImeMode = CType(resources.GetObject("TreeView1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TreeView1.Indent = CType(resources.GetObject("TreeView1.Indent"), Integer)
        Me.TreeView1.ItemHeight = CType(resources.GetObject("TreeView1.ItemHeight"), Integer)
        Me.TreeView1.Location = CType(resources.GetObject("TreeView1.Location"), System.Drawing.Point)
        Me.TreeView1.RightToLeft = CType(resources.GetObject("TreeView1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TreeView1.SelectedImageIndex = CType(resources.GetObject("TreeView1.SelectedImageIndex"), Integer)
        Me.TreeView1.Size = CType(resources.GetObject("TreeView1.Size"), System.Drawing.Size)
        Me.TreeView1.TabIndex = CType(resources.GetObject("TreeView1.TabIndex"), Integer)
        Me.TreeView1.Text = resources.GetString("TreeView1.Text")
        Me.ToolTip1.SetToolTip(Me.TreeView1, resources.GetString("TreeView1.ToolTip"))
        Me.TreeView1.Visible = CType(resources.GetObject("TreeView1.Visible"), Boolean)
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TreeView1.HotTracking = True
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.LabelEdit = True
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeView1.Name = "TreeView1"
        '
        'GradientPanelXP3
        '
        Me.GradientPanelXP3.AccessibleDescription = resources.GetString("GradientPanelXP3.AccessibleDescription")
        Me.GradientPanelXP3.AccessibleName = resources.GetString("GradientPanelXP3.AccessibleName")
        Me.GradientPanelXP3.Anchor = CType(resources.GetObject("GradientPanelXP3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP3.AutoScroll = CType(resources.GetObject("GradientPanelXP3.AutoScroll"), Boolean)
        Me.GradientPanelXP3.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP3.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP3.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP3.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP3.BackgroundImage = CType(resources.GetObject("GradientPanelXP3.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP3.Dock = CType(resources.GetObject("GradientPanelXP3.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP3.Enabled = CType(resources.GetObject("GradientPanelXP3.Enabled"), Boolean)
        Me.GradientPanelXP3.Font = CType(resources.GetObject("GradientPanelXP3.Font"), System.Drawing.Font)
        Me.GradientPanelXP3.ImeMode = CType(resources.GetObject("GradientPanelXP3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP3.Location = CType(resources.GetObject("GradientPanelXP3.Location"), System.Drawing.Point)
        Me.GradientPanelXP3.RightToLeft = CType(resources.GetObject("GradientPanelXP3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP3.Size = CType(resources.GetObject("GradientPanelXP3.Size"), System.Drawing.Size)
        Me.GradientPanelXP3.TabIndex = CType(resources.GetObject("GradientPanelXP3.TabIndex"), Integer)
        Me.GradientPanelXP3.Text = resources.GetString("GradientPanelXP3.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP3, resources.GetString("GradientPanelXP3.ToolTip"))
        Me.GradientPanelXP3.Visible = CType(resources.GetObject("GradientPanelXP3.Visible"), Boolean)
        Me.GradientPanelXP3.Controls.Add(Me.CloseNotebook)
        Me.GradientPanelXP3.Controls.Add(Me.Label1)
        Me.GradientPanelXP3.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.GradientPanelXP3.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GradientPanelXP3.BackColor = System.Drawing.SystemColors.Control
        Me.GradientPanelXP3.Name = "GradientPanelXP3"
        '
        'CloseNotebook
        '
        Me.CloseNotebook.AccessibleDescription = resources.GetString("CloseNotebook.AccessibleDescription")
        Me.CloseNotebook.AccessibleName = resources.GetString("CloseNotebook.AccessibleName")
        Me.CloseNotebook.Anchor = CType(resources.GetObject("CloseNotebook.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CloseNotebook.AutoScroll = CType(resources.GetObject("CloseNotebook.AutoScroll"), Boolean)
        Me.CloseNotebook.AutoScrollMargin = CType(resources.GetObject("CloseNotebook.AutoScrollMargin"), System.Drawing.Size)
        Me.CloseNotebook.AutoScrollMinSize = CType(resources.GetObject("CloseNotebook.AutoScrollMinSize"), System.Drawing.Size)
        Me.CloseNotebook.BackgroundImage = CType(resources.GetObject("CloseNotebook.BackgroundImage"), System.Drawing.Image)
        Me.CloseNotebook.Dock = CType(resources.GetObject("CloseNotebook.Dock"), System.Windows.Forms.DockStyle)
        Me.CloseNotebook.Enabled = CType(resources.GetObject("CloseNotebook.Enabled"), Boolean)
        Me.CloseNotebook.Font = CType(resources.GetObject("CloseNotebook.Font"), System.Drawing.Font)
        Me.CloseNotebook.ImeMode = CType(resources.GetObject("CloseNotebook.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CloseNotebook.Location = CType(resources.GetObject("CloseNotebook.Location"), System.Drawing.Point)
        Me.CloseNotebook.RightToLeft = CType(resources.GetObject("CloseNotebook.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CloseNotebook.Size = CType(resources.GetObject("CloseNotebook.Size"), System.Drawing.Size)
        Me.CloseNotebook.TabIndex = CType(resources.GetObject("CloseNotebook.TabIndex"), Integer)
        Me.CloseNotebook.Text = resources.GetString("CloseNotebook.Text")
        Me.ToolTip1.SetToolTip(Me.CloseNotebook, resources.GetString("CloseNotebook.ToolTip"))
        Me.CloseNotebook.Visible = CType(resources.GetObject("CloseNotebook.Visible"), Boolean)
        Me.CloseNotebook.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseNotebook.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CloseNotebook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseNotebook.BackColor = System.Drawing.Color.Transparent
        Me.CloseNotebook.BackColor1 = System.Drawing.Color.Transparent
        Me.CloseNotebook.BackColor2 = System.Drawing.Color.Transparent
        Me.CloseNotebook.BorderHover = True
        Me.CloseNotebook.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseNotebook.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseNotebook.ClickColor1 = System.Drawing.Color.White
        Me.CloseNotebook.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CloseNotebook.HoverColor1 = System.Drawing.Color.White
        Me.CloseNotebook.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CloseNotebook.Name = "CloseNotebook"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'Splitter6
        '
        Me.Splitter6.AccessibleDescription = resources.GetString("Splitter6.AccessibleDescription")
        Me.Splitter6.AccessibleName = resources.GetString("Splitter6.AccessibleName")
        Me.Splitter6.Anchor = CType(resources.GetObject("Splitter6.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Splitter6.BackgroundImage = CType(resources.GetObject("Splitter6.BackgroundImage"), System.Drawing.Image)
        Me.Splitter6.Dock = CType(resources.GetObject("Splitter6.Dock"), System.Windows.Forms.DockStyle)
        Me.Splitter6.Enabled = CType(resources.GetObject("Splitter6.Enabled"), Boolean)
        Me.Splitter6.Font = CType(resources.GetObject("Splitter6.Font"), System.Drawing.Font)
        Me.Splitter6.ImeMode = CType(resources.GetObject("Splitter6.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Splitter6.Location = CType(resources.GetObject("Splitter6.Location"), System.Drawing.Point)
        Me.Splitter6.MinExtra = CType(resources.GetObject("Splitter6.MinExtra"), Integer)
        Me.Splitter6.MinSize = CType(resources.GetObject("Splitter6.MinSize"), Integer)
        Me.Splitter6.RightToLeft = CType(resources.GetObject("Splitter6.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Splitter6.Size = CType(resources.GetObject("Splitter6.Size"), System.Drawing.Size)
        Me.Splitter6.TabIndex = CType(resources.GetObject("Splitter6.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.Splitter6, resources.GetString("Splitter6.ToolTip"))
        Me.Splitter6.Visible = CType(resources.GetObject("Splitter6.Visible"), Boolean)
        Me.Splitter6.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Splitter6.TabStop = False
        Me.Splitter6.Name = "Splitter6"
        '
        'Splitter1
        '
        Me.Splitter1.AccessibleDescription = resources.GetString("Splitter1.AccessibleDescription")
        Me.Splitter1.AccessibleName = resources.GetString("Splitter1.AccessibleName")
        Me.Splitter1.Anchor = CType(resources.GetObject("Splitter1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Splitter1.BackgroundImage = CType(resources.GetObject("Splitter1.BackgroundImage"), System.Drawing.Image)
        Me.Splitter1.Dock = CType(resources.GetObject("Splitter1.Dock"), System.Windows.Forms.DockStyle)
        Me.Splitter1.Enabled = CType(resources.GetObject("Splitter1.Enabled"), Boolean)
        Me.Splitter1.Font = CType(resources.GetObject("Splitter1.Font"), System.Drawing.Font)
        Me.Splitter1.ImeMode = CType(resources.GetObject("Splitter1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Splitter1.Location = CType(resources.GetObject("Splitter1.Location"), System.Drawing.Point)
        Me.Splitter1.MinExtra = CType(resources.GetObject("Splitter1.MinExtra"), Integer)
        Me.Splitter1.MinSize = CType(resources.GetObject("Splitter1.MinSize"), Integer)
        Me.Splitter1.RightToLeft = CType(resources.GetObject("Splitter1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Splitter1.Size = CType(resources.GetObject("Splitter1.Size"), System.Drawing.Size)
        Me.Splitter1.TabIndex = CType(resources.GetObject("Splitter1.TabIndex"), Integer)
        Me.ToolTip1.SetToolTip(Me.Splitter1, resources.GetString("Splitter1.ToolTip"))
        Me.Splitter1.Visible = CType(resources.GetObject("Splitter1.Visible"), Boolean)
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Splitter1.TabStop = False
        Me.Splitter1.Name = "Splitter1"
        '
        'EraseButton
        '
        Me.EraseButton.AccessibleDescription = resources.GetString("EraseButton.AccessibleDescription")
        Me.EraseButton.AccessibleName = resources.GetString("EraseButton.AccessibleName")
        Me.EraseButton.Anchor = CType(resources.GetObject("EraseButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.EraseButton.AutoScroll = CType(resources.GetObject("EraseButton.AutoScroll"), Boolean)
        Me.EraseButton.AutoScrollMargin = CType(resources.GetObject("EraseButton.AutoScrollMargin"), System.Drawing.Size)
        Me.EraseButton.AutoScrollMinSize = CType(resources.GetObject("EraseButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.EraseButton.BackgroundImage = CType(resources.GetObject("EraseButton.BackgroundImage"), System.Drawing.Image)
        Me.EraseButton.Dock = CType(resources.GetObject("EraseButton.Dock"), System.Windows.Forms.DockStyle)
        Me.EraseButton.Enabled = CType(resources.GetObject("EraseButton.Enabled"), Boolean)
        Me.EraseButton.Font = CType(resources.GetObject("EraseButton.Font"), System.Drawing.Font)
        Me.EraseButton.Image = CType(resources.GetObject("EraseButton.Image"), System.Drawing.Image)
        Me.EraseButton.ImeMode = CType(resources.GetObject("EraseButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.EraseButton.Location = CType(resources.GetObject("EraseButton.Location"), System.Drawing.Point)
        Me.EraseButton.RightToLeft = CType(resources.GetObject("EraseButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.EraseButton.Size = CType(resources.GetObject("EraseButton.Size"), System.Drawing.Size)
        Me.EraseButton.TabIndex = CType(resources.GetObject("EraseButton.TabIndex"), Integer)
        Me.EraseButton.Text = resources.GetString("EraseButton.Text")
        Me.ToolTip1.SetToolTip(Me.EraseButton, resources.GetString("EraseButton.ToolTip"))
        Me.EraseButton.Visible = CType(resources.GetObject("EraseButton.Visible"), Boolean)
        Me.EraseButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.EraseButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.EraseButton.BorderHover = True
        Me.EraseButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.EraseButton.ClickColor1 = System.Drawing.Color.White
        Me.EraseButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.EraseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EraseButton.HoverColor1 = System.Drawing.Color.White
        Me.EraseButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.EraseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EraseButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.EraseButton.Name = "EraseButton"
        '
        'StepButton
        '
        Me.StepButton.AccessibleDescription = resources.GetString("StepButton.AccessibleDescription")
        Me.StepButton.AccessibleName = resources.GetString("StepButton.AccessibleName")
        Me.StepButton.Anchor = CType(resources.GetObject("StepButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.StepButton.AutoScroll = CType(resources.GetObject("StepButton.AutoScroll"), Boolean)
        Me.StepButton.AutoScrollMargin = CType(resources.GetObject("StepButton.AutoScrollMargin"), System.Drawing.Size)
        Me.StepButton.AutoScrollMinSize = CType(resources.GetObject("StepButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.StepButton.BackgroundImage = CType(resources.GetObject("StepButton.BackgroundImage"), System.Drawing.Image)
        Me.StepButton.Dock = CType(resources.GetObject("StepButton.Dock"), System.Windows.Forms.DockStyle)
        Me.StepButton.Enabled = CType(resources.GetObject("StepButton.Enabled"), Boolean)
        Me.StepButton.Font = CType(resources.GetObject("StepButton.Font"), System.Drawing.Font)
        Me.StepButton.Image = CType(resources.GetObject("StepButton.Image"), System.Drawing.Image)
        Me.StepButton.ImeMode = CType(resources.GetObject("StepButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.StepButton.Location = CType(resources.GetObject("StepButton.Location"), System.Drawing.Point)
        Me.StepButton.RightToLeft = CType(resources.GetObject("StepButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StepButton.Size = CType(resources.GetObject("StepButton.Size"), System.Drawing.Size)
        Me.StepButton.TabIndex = CType(resources.GetObject("StepButton.TabIndex"), Integer)
        Me.StepButton.Text = resources.GetString("StepButton.Text")
        Me.ToolTip1.SetToolTip(Me.StepButton, resources.GetString("StepButton.ToolTip"))
        Me.StepButton.Visible = CType(resources.GetObject("StepButton.Visible"), Boolean)
        Me.StepButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.StepButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.StepButton.BorderHover = True
        Me.StepButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.StepButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.StepButton.ClickColor1 = System.Drawing.Color.White
        Me.StepButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.StepButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StepButton.HoverColor1 = System.Drawing.Color.White
        Me.StepButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.StepButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StepButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.StepButton.Name = "StepButton"
        '
        'AnswerButton
        '
        Me.AnswerButton.AccessibleDescription = resources.GetString("AnswerButton.AccessibleDescription")
        Me.AnswerButton.AccessibleName = resources.GetString("AnswerButton.AccessibleName")
        Me.AnswerButton.Anchor = CType(resources.GetObject("AnswerButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AnswerButton.AutoScroll = CType(resources.GetObject("AnswerButton.AutoScroll"), Boolean)
        Me.AnswerButton.AutoScrollMargin = CType(resources.GetObject("AnswerButton.AutoScrollMargin"), System.Drawing.Size)
        Me.AnswerButton.AutoScrollMinSize = CType(resources.GetObject("AnswerButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.AnswerButton.BackgroundImage = CType(resources.GetObject("AnswerButton.BackgroundImage"), System.Drawing.Image)
        Me.AnswerButton.Dock = CType(resources.GetObject("AnswerButton.Dock"), System.Windows.Forms.DockStyle)
        Me.AnswerButton.Enabled = CType(resources.GetObject("AnswerButton.Enabled"), Boolean)
        Me.AnswerButton.Font = CType(resources.GetObject("AnswerButton.Font"), System.Drawing.Font)
        Me.AnswerButton.Image = CType(resources.GetObject("AnswerButton.Image"), System.Drawing.Image)
        Me.AnswerButton.ImeMode = CType(resources.GetObject("AnswerButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.AnswerButton.Location = CType(resources.GetObject("AnswerButton.Location"), System.Drawing.Point)
        Me.AnswerButton.RightToLeft = CType(resources.GetObject("AnswerButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.AnswerButton.Size = CType(resources.GetObject("AnswerButton.Size"), System.Drawing.Size)
        Me.AnswerButton.TabIndex = CType(resources.GetObject("AnswerButton.TabIndex"), Integer)
        Me.AnswerButton.Text = resources.GetString("AnswerButton.Text")
        Me.ToolTip1.SetToolTip(Me.AnswerButton, resources.GetString("AnswerButton.ToolTip"))
        Me.AnswerButton.Visible = CType(resources.GetObject("AnswerButton.Visible"), Boolean)
        Me.AnswerButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.AnswerButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.AnswerButton.BorderHover = True
        Me.AnswerButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AnswerButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AnswerButton.ClickColor1 = System.Drawing.Color.White
        Me.AnswerButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.AnswerButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AnswerButton.HoverColor1 = System.Drawing.Color.White
        Me.AnswerButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.AnswerButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnswerButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.AnswerButton.Name = "AnswerButton"
        '
        'TextBox4
        '
        Me.TextBox4.AccessibleDescription = resources.GetString("TextBox4.AccessibleDescription")
        Me.TextBox4.AccessibleName = resources.GetString("TextBox4.AccessibleName")
        Me.TextBox4.Anchor = CType(resources.GetObject("TextBox4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.AutoSize = CType(resources.GetObject("TextBox4.AutoSize"), Boolean)
        Me.TextBox4.BackgroundImage = CType(resources.GetObject("TextBox4.BackgroundImage"), System.Drawing.Image)
        Me.TextBox4.Dock = CType(resources.GetObject("TextBox4.Dock"), System.Windows.Forms.DockStyle)
        Me.TextBox4.Enabled = CType(resources.GetObject("TextBox4.Enabled"), Boolean)
        Me.TextBox4.Font = CType(resources.GetObject("TextBox4.Font"), System.Drawing.Font)
        Me.TextBox4.ImeMode = CType(resources.GetObject("TextBox4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TextBox4.Location = CType(resources.GetObject("TextBox4.Location"), System.Drawing.Point)
        Me.TextBox4.MaxLength = CType(resources.GetObject("TextBox4.MaxLength"), Integer)
        Me.TextBox4.Multiline = CType(resources.GetObject("TextBox4.Multiline"), Boolean)
        Me.TextBox4.PasswordChar = CType(resources.GetObject("TextBox4.PasswordChar"), Char)
        Me.TextBox4.RightToLeft = CType(resources.GetObject("TextBox4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TextBox4.ScrollBars = CType(resources.GetObject("TextBox4.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TextBox4.Size = CType(resources.GetObject("TextBox4.Size"), System.Drawing.Size)
        Me.TextBox4.TabIndex = CType(resources.GetObject("TextBox4.TabIndex"), Integer)
        Me.TextBox4.Text = resources.GetString("TextBox4.Text")
        Me.TextBox4.TextAlign = CType(resources.GetObject("TextBox4.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip1.SetToolTip(Me.TextBox4, resources.GetString("TextBox4.ToolTip"))
        Me.TextBox4.Visible = CType(resources.GetObject("TextBox4.Visible"), Boolean)
        Me.TextBox4.WordWrap = CType(resources.GetObject("TextBox4.WordWrap"), Boolean)
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox4.Name = "TextBox4"
        '
        'GraphButton2
        '
        Me.GraphButton2.AccessibleDescription = resources.GetString("GraphButton2.AccessibleDescription")
        Me.GraphButton2.AccessibleName = resources.GetString("GraphButton2.AccessibleName")
        Me.GraphButton2.Anchor = CType(resources.GetObject("GraphButton2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GraphButton2.AutoScroll = CType(resources.GetObject("GraphButton2.AutoScroll"), Boolean)
        Me.GraphButton2.AutoScrollMargin = CType(resources.GetObject("GraphButton2.AutoScrollMargin"), System.Drawing.Size)
        Me.GraphButton2.AutoScrollMinSize = CType(resources.GetObject("GraphButton2.AutoScrollMinSize"), System.Drawing.Size)
        Me.GraphButton2.BackgroundImage = CType(resources.GetObject("GraphButton2.BackgroundImage"), System.Drawing.Image)
        Me.GraphButton2.Dock = CType(resources.GetObject("GraphButton2.Dock"), System.Windows.Forms.DockStyle)
        Me.GraphButton2.Enabled = CType(resources.GetObject("GraphButton2.Enabled"), Boolean)
        Me.GraphButton2.Font = CType(resources.GetObject("GraphButton2.Font"), System.Drawing.Font)
        Me.GraphButton2.Image = CType(resources.GetObject("GraphButton2.Image"), System.Drawing.Image)
        Me.GraphButton2.ImeMode = CType(resources.GetObject("GraphButton2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GraphButton2.Location = CType(resources.GetObject("GraphButton2.Location"), System.Drawing.Point)
        Me.GraphButton2.RightToLeft = CType(resources.GetObject("GraphButton2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GraphButton2.Size = CType(resources.GetObject("GraphButton2.Size"), System.Drawing.Size)
        Me.GraphButton2.TabIndex = CType(resources.GetObject("GraphButton2.TabIndex"), Integer)
        Me.GraphButton2.Text = resources.GetString("GraphButton2.Text")
        Me.ToolTip1.SetToolTip(Me.GraphButton2, resources.GetString("GraphButton2.ToolTip"))
        Me.GraphButton2.Visible = CType(resources.GetObject("GraphButton2.Visible"), Boolean)
        Me.GraphButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.GraphButton2.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.GraphButton2.BorderHover = True
        Me.GraphButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GraphButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GraphButton2.ClickColor1 = System.Drawing.Color.White
        Me.GraphButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.GraphButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphButton2.HoverColor1 = System.Drawing.Color.White
        Me.GraphButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GraphButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GraphButton2.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearType
        Me.GraphButton2.Name = "GraphButton2"
        '
        'DocPanel
        '
        Me.DocPanel.AccessibleDescription = resources.GetString("DocPanel.AccessibleDescription")
        Me.DocPanel.AccessibleName = resources.GetString("DocPanel.AccessibleName")
        Me.DocPanel.Anchor = CType(resources.GetObject("DocPanel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DocPanel.AutoScroll = CType(resources.GetObject("DocPanel.AutoScroll"), Boolean)
        Me.DocPanel.AutoScrollMargin = CType(resources.GetObject("DocPanel.AutoScrollMargin"), System.Drawing.Size)
        Me.DocPanel.AutoScrollMinSize = CType(resources.GetObject("DocPanel.AutoScrollMinSize"), System.Drawing.Size)
        Me.DocPanel.BackgroundImage = CType(resources.GetObject("DocPanel.BackgroundImage"), System.Drawing.Image)
        Me.DocPanel.Dock = CType(resources.GetObject("DocPanel.Dock"), System.Windows.Forms.DockStyle)
        Me.DocPanel.Enabled = CType(resources.GetObject("DocPanel.Enabled"), Boolean)
        Me.DocPanel.Font = CType(resources.GetObject("DocPanel.Font"), System.Drawing.Font)
        Me.DocPanel.ImeMode = CType(resources.GetObject("DocPanel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DocPanel.Location = CType(resources.GetObject("DocPanel.Location"), System.Drawing.Point)
        Me.DocPanel.RightToLeft = CType(resources.GetObject("DocPanel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DocPanel.Size = CType(resources.GetObject("DocPanel.Size"), System.Drawing.Size)
        Me.DocPanel.TabIndex = CType(resources.GetObject("DocPanel.TabIndex"), Integer)
        Me.DocPanel.Text = resources.GetString("DocPanel.Text")
        Me.ToolTip1.SetToolTip(Me.DocPanel, resources.GetString("DocPanel.ToolTip"))
        Me.DocPanel.Visible = CType(resources.GetObject("DocPanel.Visible"), Boolean)
        Me.DocPanel.Controls.Add(Me.GradientPanelXP20)
        Me.DocPanel.Controls.Add(Me.GradientPanelXP19)
        Me.DocPanel.Controls.Add(Me.GradientPanelXP18)
        Me.DocPanel.Controls.Add(Me.EraseButton2)
        Me.DocPanel.Controls.Add(Me.GradientPanelXP17)
        Me.DocPanel.Controls.Add(Me.RedoButton)
        Me.DocPanel.Controls.Add(Me.UndoButton)
        Me.DocPanel.Controls.Add(Me.ColorButton)
        Me.DocPanel.Controls.Add(Me.FlatComboBox3)
        Me.DocPanel.Controls.Add(Me.FlatComboBox2)
        Me.DocPanel.Controls.Add(Me.InsertButton2)
        Me.DocPanel.Controls.Add(Me.EditButton)
        Me.DocPanel.BackColor1 = System.Drawing.SystemColors.Control
        Me.DocPanel.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.DocPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DocPanel.Name = "DocPanel"
        '
        'GradientPanelXP20
        '
        Me.GradientPanelXP20.AccessibleDescription = resources.GetString("GradientPanelXP20.AccessibleDescription")
        Me.GradientPanelXP20.AccessibleName = resources.GetString("GradientPanelXP20.AccessibleName")
        Me.GradientPanelXP20.Anchor = CType(resources.GetObject("GradientPanelXP20.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP20.AutoScroll = CType(resources.GetObject("GradientPanelXP20.AutoScroll"), Boolean)
        Me.GradientPanelXP20.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP20.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP20.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP20.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP20.BackgroundImage = CType(resources.GetObject("GradientPanelXP20.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP20.Dock = CType(resources.GetObject("GradientPanelXP20.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP20.Enabled = CType(resources.GetObject("GradientPanelXP20.Enabled"), Boolean)
        Me.GradientPanelXP20.Font = CType(resources.GetObject("GradientPanelXP20.Font"), System.Drawing.Font)
        Me.GradientPanelXP20.ImeMode = CType(resources.GetObject("GradientPanelXP20.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP20.Location = CType(resources.GetObject("GradientPanelXP20.Location"), System.Drawing.Point)
        Me.GradientPanelXP20.RightToLeft = CType(resources.GetObject("GradientPanelXP20.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP20.Size = CType(resources.GetObject("GradientPanelXP20.Size"), System.Drawing.Size)
        Me.GradientPanelXP20.TabIndex = CType(resources.GetObject("GradientPanelXP20.TabIndex"), Integer)
        Me.GradientPanelXP20.Text = resources.GetString("GradientPanelXP20.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP20, resources.GetString("GradientPanelXP20.ToolTip"))
        Me.GradientPanelXP20.Visible = CType(resources.GetObject("GradientPanelXP20.Visible"), Boolean)
        Me.GradientPanelXP20.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP20.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP20.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP20.Name = "GradientPanelXP20"
        '
        'GradientPanelXP19
        '
        Me.GradientPanelXP19.AccessibleDescription = resources.GetString("GradientPanelXP19.AccessibleDescription")
        Me.GradientPanelXP19.AccessibleName = resources.GetString("GradientPanelXP19.AccessibleName")
        Me.GradientPanelXP19.Anchor = CType(resources.GetObject("GradientPanelXP19.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP19.AutoScroll = CType(resources.GetObject("GradientPanelXP19.AutoScroll"), Boolean)
        Me.GradientPanelXP19.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP19.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP19.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP19.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP19.BackgroundImage = CType(resources.GetObject("GradientPanelXP19.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP19.Dock = CType(resources.GetObject("GradientPanelXP19.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP19.Enabled = CType(resources.GetObject("GradientPanelXP19.Enabled"), Boolean)
        Me.GradientPanelXP19.Font = CType(resources.GetObject("GradientPanelXP19.Font"), System.Drawing.Font)
        Me.GradientPanelXP19.ImeMode = CType(resources.GetObject("GradientPanelXP19.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP19.Location = CType(resources.GetObject("GradientPanelXP19.Location"), System.Drawing.Point)
        Me.GradientPanelXP19.RightToLeft = CType(resources.GetObject("GradientPanelXP19.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP19.Size = CType(resources.GetObject("GradientPanelXP19.Size"), System.Drawing.Size)
        Me.GradientPanelXP19.TabIndex = CType(resources.GetObject("GradientPanelXP19.TabIndex"), Integer)
        Me.GradientPanelXP19.Text = resources.GetString("GradientPanelXP19.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP19, resources.GetString("GradientPanelXP19.ToolTip"))
        Me.GradientPanelXP19.Visible = CType(resources.GetObject("GradientPanelXP19.Visible"), Boolean)
        Me.GradientPanelXP19.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP19.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP19.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP19.Name = "GradientPanelXP19"
        '
        'GradientPanelXP18
        '
        Me.GradientPanelXP18.AccessibleDescription = resources.GetString("GradientPanelXP18.AccessibleDescription")
        Me.GradientPanelXP18.AccessibleName = resources.GetString("GradientPanelXP18.AccessibleName")
        Me.GradientPanelXP18.Anchor = CType(resources.GetObject("GradientPanelXP18.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP18.AutoScroll = CType(resources.GetObject("GradientPanelXP18.AutoScroll"), Boolean)
        Me.GradientPanelXP18.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP18.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP18.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP18.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP18.BackgroundImage = CType(resources.GetObject("GradientPanelXP18.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP18.Dock = CType(resources.GetObject("GradientPanelXP18.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP18.Enabled = CType(resources.GetObject("GradientPanelXP18.Enabled"), Boolean)
        Me.GradientPanelXP18.Font = CType(resources.GetObject("GradientPanelXP18.Font"), System.Drawing.Font)
        Me.GradientPanelXP18.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP18.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP18.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
    End Sub

End Class
