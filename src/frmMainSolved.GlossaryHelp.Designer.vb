Option Strict Off
Option Explicit On
Imports LybraVb
Partial Public Class frmMainSolved
	Inherits System.Windows.Forms.Form
	
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Dim resources As New System.Resources.ResourceManager(GetType(frmMainSolved))
		Me.MenuItem81.Enabled = CType(resources.GetObject("MenuItem81.Enabled"),Boolean)

		Me.MenuItem81.Index = 3

		Me.MenuItem81.Shortcut = CType(resources.GetObject("MenuItem81.Shortcut"),System.Windows.Forms.Shortcut)
		Me.MenuItem81.ShowShortcut = CType(resources.GetObject("MenuItem81.ShowShortcut"),Boolean)
		Me.MenuItem81.Text = resources.GetString("MenuItem81.Text")
		Me.MenuItem81.Visible = CType(resources.GetObject("MenuItem81.Visible"),Boolean)
		Me.MenuItem83.Enabled = CType(resources.GetObject("MenuItem83.Enabled"),Boolean)

		Me.MenuItem83.Index = 4

		Me.MenuItem83.Shortcut = CType(resources.GetObject("MenuItem83.Shortcut"),System.Windows.Forms.Shortcut)
		Me.MenuItem83.ShowShortcut = CType(resources.GetObject("MenuItem83.ShowShortcut"),Boolean)
		Me.MenuItem83.Text = resources.GetString("MenuItem83.Text")
		Me.MenuItem83.Visible = CType(resources.GetObject("MenuItem83.Visible"),Boolean)
		Me.MenuItem47.Enabled = CType(resources.GetObject("MenuItem47.Enabled"),Boolean)

		Me.MenuItem47.Index = 4

		Me.MenuItem47.Shortcut = CType(resources.GetObject("MenuItem47.Shortcut"),System.Windows.Forms.Shortcut)
		Me.MenuItem47.ShowShortcut = CType(resources.GetObject("MenuItem47.ShowShortcut"),Boolean)
		Me.MenuItem47.Text = resources.GetString("MenuItem47.Text")
		Me.MenuItem47.Visible = CType(resources.GetObject("MenuItem47.Visible"),Boolean)
		Me.MenuItem48.Enabled = CType(resources.GetObject("MenuItem48.Enabled"),Boolean)

		Me.MenuItem48.Index = 5

		Me.MenuItem48.Shortcut = CType(resources.GetObject("MenuItem48.Shortcut"),System.Windows.Forms.Shortcut)
		Me.MenuItem48.ShowShortcut = CType(resources.GetObject("MenuItem48.ShowShortcut"),Boolean)
		Me.MenuItem48.Text = resources.GetString("MenuItem48.Text")
		Me.MenuItem48.Visible = CType(resources.GetObject("MenuItem48.Visible"),Boolean)
		Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit

		Me.ImageList2.ImageSize = CType(resources.GetObject("ImageList2.ImageSize"),System.Drawing.Size)

		Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"),System.Windows.Forms.ImageListStreamer)

		Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent

		Me.PanelAll.AccessibleDescription = resources.GetString("PanelAll.AccessibleDescription")

		Me.PanelAll.AccessibleName = resources.GetString("PanelAll.AccessibleName")

		Me.PanelAll.Anchor = CType(resources.GetObject("PanelAll.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.PanelAll.AutoScroll = CType(resources.GetObject("PanelAll.AutoScroll"),Boolean)

		Me.PanelAll.AutoScrollMargin = CType(resources.GetObject("PanelAll.AutoScrollMargin"),System.Drawing.Size)

		Me.PanelAll.AutoScrollMinSize = CType(resources.GetObject("PanelAll.AutoScrollMinSize"),System.Drawing.Size)

		Me.PanelAll.BackgroundImage = CType(resources.GetObject("PanelAll.BackgroundImage"),System.Drawing.Image)

		Me.PanelAll.Controls.Add(Me.PanelGlossary)

		Me.PanelAll.Controls.Add(Me.Splitter3)

		Me.PanelAll.Controls.Add(Me.PanelHelp)

		Me.PanelAll.Controls.Add(Me.Splitter2)

		Me.PanelAll.Controls.Add(Me.PanelNotebook)

		Me.PanelAll.Controls.Add(Me.Splitter6)

		Me.PanelAll.Dock = CType(resources.GetObject("PanelAll.Dock"),System.Windows.Forms.DockStyle)

		Me.PanelAll.Enabled = CType(resources.GetObject("PanelAll.Enabled"),Boolean)

		Me.PanelAll.Font = CType(resources.GetObject("PanelAll.Font"),System.Drawing.Font)

		Me.PanelAll.ImeMode = CType(resources.GetObject("PanelAll.ImeMode"),System.Windows.Forms.ImeMode)

		Me.PanelAll.Location = CType(resources.GetObject("PanelAll.Location"),System.Drawing.Point)

		Me.PanelAll.Name = "PanelAll"

		Me.PanelAll.RightToLeft = CType(resources.GetObject("PanelAll.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.PanelAll.Size = CType(resources.GetObject("PanelAll.Size"),System.Drawing.Size)

		Me.PanelAll.TabIndex = CType(resources.GetObject("PanelAll.TabIndex"),Integer)

		Me.PanelAll.Text = resources.GetString("PanelAll.Text")

		Me.ToolTip1.SetToolTip(Me.PanelAll, resources.GetString("PanelAll.ToolTip"))

		Me.PanelAll.Visible = CType(resources.GetObject("PanelAll.Visible"),Boolean)

		Me.PanelGlossary.AccessibleDescription = resources.GetString("PanelGlossary.AccessibleDescription")

		Me.PanelGlossary.AccessibleName = resources.GetString("PanelGlossary.AccessibleName")

		Me.PanelGlossary.Anchor = CType(resources.GetObject("PanelGlossary.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.PanelGlossary.AutoScroll = CType(resources.GetObject("PanelGlossary.AutoScroll"),Boolean)

		Me.PanelGlossary.AutoScrollMargin = CType(resources.GetObject("PanelGlossary.AutoScrollMargin"),System.Drawing.Size)

		Me.PanelGlossary.AutoScrollMinSize = CType(resources.GetObject("PanelGlossary.AutoScrollMinSize"),System.Drawing.Size)

		Me.PanelGlossary.BackColor = System.Drawing.SystemColors.Control

		Me.PanelGlossary.BackgroundImage = CType(resources.GetObject("PanelGlossary.BackgroundImage"),System.Drawing.Image)

		Me.PanelGlossary.Controls.Add(Me.GradientPanelXP2)

		Me.PanelGlossary.Controls.Add(Me.GradientPanelXP6)

		Me.PanelGlossary.Dock = CType(resources.GetObject("PanelGlossary.Dock"),System.Windows.Forms.DockStyle)

		Me.PanelGlossary.Enabled = CType(resources.GetObject("PanelGlossary.Enabled"),Boolean)

		Me.PanelGlossary.Font = CType(resources.GetObject("PanelGlossary.Font"),System.Drawing.Font)

		Me.PanelGlossary.ImeMode = CType(resources.GetObject("PanelGlossary.ImeMode"),System.Windows.Forms.ImeMode)

		Me.PanelGlossary.Location = CType(resources.GetObject("PanelGlossary.Location"),System.Drawing.Point)

		Me.PanelGlossary.Name = "PanelGlossary"

		Me.PanelGlossary.RightToLeft = CType(resources.GetObject("PanelGlossary.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.PanelGlossary.Size = CType(resources.GetObject("PanelGlossary.Size"),System.Drawing.Size)

		Me.PanelGlossary.TabIndex = CType(resources.GetObject("PanelGlossary.TabIndex"),Integer)

		Me.PanelGlossary.Text = resources.GetString("PanelGlossary.Text")

		Me.ToolTip1.SetToolTip(Me.PanelGlossary, resources.GetString("PanelGlossary.ToolTip"))

		Me.PanelGlossary.Visible = CType(resources.GetObject("PanelGlossary.Visible"),Boolean)

		Me.GradientPanelXP2.AccessibleDescription = resources.GetString("GradientPanelXP2.AccessibleDescription")

		Me.GradientPanelXP2.AccessibleName = resources.GetString("GradientPanelXP2.AccessibleName")

		Me.GradientPanelXP2.Anchor = CType(resources.GetObject("GradientPanelXP2.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.GradientPanelXP2.AutoScroll = CType(resources.GetObject("GradientPanelXP2.AutoScroll"),Boolean)

		Me.GradientPanelXP2.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP2.AutoScrollMargin"),System.Drawing.Size)

		Me.GradientPanelXP2.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP2.AutoScrollMinSize"),System.Drawing.Size)

		Me.GradientPanelXP2.BackColor1 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP2.BackColor2 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP2.BackgroundImage = CType(resources.GetObject("GradientPanelXP2.BackgroundImage"),System.Drawing.Image)

		Me.GradientPanelXP2.Controls.Add(Me.ListBox1)

		Me.GradientPanelXP2.Controls.Add(Me.TextBox2)

		Me.GradientPanelXP2.Controls.Add(Me.Panel2)

		Me.GradientPanelXP2.Dock = CType(resources.GetObject("GradientPanelXP2.Dock"),System.Windows.Forms.DockStyle)

		Me.GradientPanelXP2.Enabled = CType(resources.GetObject("GradientPanelXP2.Enabled"),Boolean)

		Me.GradientPanelXP2.Font = CType(resources.GetObject("GradientPanelXP2.Font"),System.Drawing.Font)

		Me.GradientPanelXP2.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical

		Me.GradientPanelXP2.ImeMode = CType(resources.GetObject("GradientPanelXP2.ImeMode"),System.Windows.Forms.ImeMode)

		Me.GradientPanelXP2.Location = CType(resources.GetObject("GradientPanelXP2.Location"),System.Drawing.Point)

		Me.GradientPanelXP2.Name = "GradientPanelXP2"

		Me.GradientPanelXP2.RightToLeft = CType(resources.GetObject("GradientPanelXP2.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.GradientPanelXP2.Size = CType(resources.GetObject("GradientPanelXP2.Size"),System.Drawing.Size)

		Me.GradientPanelXP2.TabIndex = CType(resources.GetObject("GradientPanelXP2.TabIndex"),Integer)

		Me.GradientPanelXP2.Text = resources.GetString("GradientPanelXP2.Text")

		Me.ToolTip1.SetToolTip(Me.GradientPanelXP2, resources.GetString("GradientPanelXP2.ToolTip"))

		Me.GradientPanelXP2.Visible = CType(resources.GetObject("GradientPanelXP2.Visible"),Boolean)

		Me.ListBox1.AccessibleDescription = resources.GetString("ListBox1.AccessibleDescription")

		Me.ListBox1.AccessibleName = resources.GetString("ListBox1.AccessibleName")

		Me.ListBox1.Anchor = CType(resources.GetObject("ListBox1.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.ListBox1.BackgroundImage = CType(resources.GetObject("ListBox1.BackgroundImage"),System.Drawing.Image)

		Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None

		Me.ListBox1.ColumnWidth = CType(resources.GetObject("ListBox1.ColumnWidth"),Integer)

		Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Hand

		Me.ListBox1.Dock = CType(resources.GetObject("ListBox1.Dock"),System.Windows.Forms.DockStyle)

		Me.ListBox1.Enabled = CType(resources.GetObject("ListBox1.Enabled"),Boolean)

		Me.ListBox1.Font = CType(resources.GetObject("ListBox1.Font"),System.Drawing.Font)

		Me.ListBox1.ForeColor = System.Drawing.Color.FromArgb(CType(33,Byte),CType(93,Byte),CType(198,Byte))

		Me.ListBox1.HorizontalExtent = CType(resources.GetObject("ListBox1.HorizontalExtent"),Integer)

		Me.ListBox1.HorizontalScrollbar = CType(resources.GetObject("ListBox1.HorizontalScrollbar"),Boolean)

		Me.ListBox1.ImeMode = CType(resources.GetObject("ListBox1.ImeMode"),System.Windows.Forms.ImeMode)

		Me.ListBox1.IntegralHeight = CType(resources.GetObject("ListBox1.IntegralHeight"),Boolean)

		Me.ListBox1.ItemHeight = CType(resources.GetObject("ListBox1.ItemHeight"),Integer)

		Me.ListBox1.Location = CType(resources.GetObject("ListBox1.Location"),System.Drawing.Point)

		Me.ListBox1.Name = "ListBox1"

		Me.ListBox1.RightToLeft = CType(resources.GetObject("ListBox1.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.ListBox1.ScrollAlwaysVisible = CType(resources.GetObject("ListBox1.ScrollAlwaysVisible"),Boolean)

		Me.ListBox1.Size = CType(resources.GetObject("ListBox1.Size"),System.Drawing.Size)

		Me.ListBox1.TabIndex = CType(resources.GetObject("ListBox1.TabIndex"),Integer)

		Me.ToolTip1.SetToolTip(Me.ListBox1, resources.GetString("ListBox1.ToolTip"))

		Me.ListBox1.Visible = CType(resources.GetObject("ListBox1.Visible"),Boolean)

		Me.TextBox2.AccessibleDescription = resources.GetString("TextBox2.AccessibleDescription")

		Me.TextBox2.AccessibleName = resources.GetString("TextBox2.AccessibleName")

		Me.TextBox2.Anchor = CType(resources.GetObject("TextBox2.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.TextBox2.AutoSize = CType(resources.GetObject("TextBox2.AutoSize"),Boolean)

		Me.TextBox2.BackColor = System.Drawing.SystemColors.Info

		Me.TextBox2.BackgroundImage = CType(resources.GetObject("TextBox2.BackgroundImage"),System.Drawing.Image)

		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None

		Me.TextBox2.Dock = CType(resources.GetObject("TextBox2.Dock"),System.Windows.Forms.DockStyle)

		Me.TextBox2.Enabled = CType(resources.GetObject("TextBox2.Enabled"),Boolean)

		Me.TextBox2.Font = CType(resources.GetObject("TextBox2.Font"),System.Drawing.Font)

		Me.TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(33,Byte),CType(93,Byte),CType(198,Byte))

		Me.TextBox2.ImeMode = CType(resources.GetObject("TextBox2.ImeMode"),System.Windows.Forms.ImeMode)

		Me.TextBox2.Location = CType(resources.GetObject("TextBox2.Location"),System.Drawing.Point)

		Me.TextBox2.MaxLength = CType(resources.GetObject("TextBox2.MaxLength"),Integer)

		Me.TextBox2.Multiline = CType(resources.GetObject("TextBox2.Multiline"),Boolean)

		Me.TextBox2.Name = "TextBox2"

		Me.TextBox2.PasswordChar = CType(resources.GetObject("TextBox2.PasswordChar"),Char)

		Me.TextBox2.RightToLeft = CType(resources.GetObject("TextBox2.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.TextBox2.ScrollBars = CType(resources.GetObject("TextBox2.ScrollBars"),System.Windows.Forms.ScrollBars)

		Me.TextBox2.Size = CType(resources.GetObject("TextBox2.Size"),System.Drawing.Size)

		Me.TextBox2.TabIndex = CType(resources.GetObject("TextBox2.TabIndex"),Integer)

		Me.TextBox2.Text = resources.GetString("TextBox2.Text")

		Me.TextBox2.TextAlign = CType(resources.GetObject("TextBox2.TextAlign"),System.Windows.Forms.HorizontalAlignment)

		Me.ToolTip1.SetToolTip(Me.TextBox2, resources.GetString("TextBox2.ToolTip"))

		Me.TextBox2.Visible = CType(resources.GetObject("TextBox2.Visible"),Boolean)

		Me.TextBox2.WordWrap = CType(resources.GetObject("TextBox2.WordWrap"),Boolean)

		Me.Panel2.AccessibleDescription = resources.GetString("Panel2.AccessibleDescription")

		Me.Panel2.AccessibleName = resources.GetString("Panel2.AccessibleName")

		Me.Panel2.Anchor = CType(resources.GetObject("Panel2.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.Panel2.AutoScroll = CType(resources.GetObject("Panel2.AutoScroll"),Boolean)

		Me.Panel2.AutoScrollMargin = CType(resources.GetObject("Panel2.AutoScrollMargin"),System.Drawing.Size)

		Me.Panel2.AutoScrollMinSize = CType(resources.GetObject("Panel2.AutoScrollMinSize"),System.Drawing.Size)

		Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(122,Byte),CType(161,Byte),CType(230,Byte))

		Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"),System.Drawing.Image)

		Me.Panel2.Dock = CType(resources.GetObject("Panel2.Dock"),System.Windows.Forms.DockStyle)

		Me.Panel2.Enabled = CType(resources.GetObject("Panel2.Enabled"),Boolean)

		Me.Panel2.Font = CType(resources.GetObject("Panel2.Font"),System.Drawing.Font)

		Me.Panel2.ImeMode = CType(resources.GetObject("Panel2.ImeMode"),System.Windows.Forms.ImeMode)

		Me.Panel2.Location = CType(resources.GetObject("Panel2.Location"),System.Drawing.Point)

		Me.Panel2.Name = "Panel2"

		Me.Panel2.RightToLeft = CType(resources.GetObject("Panel2.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.Panel2.Size = CType(resources.GetObject("Panel2.Size"),System.Drawing.Size)

		Me.Panel2.TabIndex = CType(resources.GetObject("Panel2.TabIndex"),Integer)

		Me.Panel2.Text = resources.GetString("Panel2.Text")

		Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))

		Me.Panel2.Visible = CType(resources.GetObject("Panel2.Visible"),Boolean)

		Me.GradientPanelXP6.AccessibleDescription = resources.GetString("GradientPanelXP6.AccessibleDescription")

		Me.GradientPanelXP6.AccessibleName = resources.GetString("GradientPanelXP6.AccessibleName")

		Me.GradientPanelXP6.Anchor = CType(resources.GetObject("GradientPanelXP6.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.GradientPanelXP6.AutoScroll = CType(resources.GetObject("GradientPanelXP6.AutoScroll"),Boolean)

		Me.GradientPanelXP6.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP6.AutoScrollMargin"),System.Drawing.Size)

		Me.GradientPanelXP6.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP6.AutoScrollMinSize"),System.Drawing.Size)

		Me.GradientPanelXP6.BackColor1 = System.Drawing.Color.White

		Me.GradientPanelXP6.BackColor2 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP6.BackgroundImage = CType(resources.GetObject("GradientPanelXP6.BackgroundImage"),System.Drawing.Image)

		Me.GradientPanelXP6.Controls.Add(Me.CloseGlossary)

		Me.GradientPanelXP6.Controls.Add(Me.Label3)

		Me.GradientPanelXP6.Dock = CType(resources.GetObject("GradientPanelXP6.Dock"),System.Windows.Forms.DockStyle)

		Me.GradientPanelXP6.Enabled = CType(resources.GetObject("GradientPanelXP6.Enabled"),Boolean)

		Me.GradientPanelXP6.Font = CType(resources.GetObject("GradientPanelXP6.Font"),System.Drawing.Font)

		Me.GradientPanelXP6.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Horizontal

		Me.GradientPanelXP6.ImeMode = CType(resources.GetObject("GradientPanelXP6.ImeMode"),System.Windows.Forms.ImeMode)

		Me.GradientPanelXP6.Location = CType(resources.GetObject("GradientPanelXP6.Location"),System.Drawing.Point)

		Me.GradientPanelXP6.Name = "GradientPanelXP6"

		Me.GradientPanelXP6.RightToLeft = CType(resources.GetObject("GradientPanelXP6.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.GradientPanelXP6.Size = CType(resources.GetObject("GradientPanelXP6.Size"),System.Drawing.Size)

		Me.GradientPanelXP6.TabIndex = CType(resources.GetObject("GradientPanelXP6.TabIndex"),Integer)

		Me.GradientPanelXP6.Text = resources.GetString("GradientPanelXP6.Text")

		Me.ToolTip1.SetToolTip(Me.GradientPanelXP6, resources.GetString("GradientPanelXP6.ToolTip"))

		Me.GradientPanelXP6.Visible = CType(resources.GetObject("GradientPanelXP6.Visible"),Boolean)

		Me.CloseGlossary.AccessibleDescription = resources.GetString("CloseGlossary.AccessibleDescription")

		Me.CloseGlossary.AccessibleName = resources.GetString("CloseGlossary.AccessibleName")

		Me.CloseGlossary.Anchor = CType(resources.GetObject("CloseGlossary.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.CloseGlossary.AutoScroll = CType(resources.GetObject("CloseGlossary.AutoScroll"),Boolean)

		Me.CloseGlossary.AutoScrollMargin = CType(resources.GetObject("CloseGlossary.AutoScrollMargin"),System.Drawing.Size)

		Me.CloseGlossary.AutoScrollMinSize = CType(resources.GetObject("CloseGlossary.AutoScrollMinSize"),System.Drawing.Size)

		Me.CloseGlossary.BackColor = System.Drawing.Color.Transparent

		Me.CloseGlossary.BackColor1 = System.Drawing.Color.Transparent

		Me.CloseGlossary.BackColor2 = System.Drawing.Color.Transparent

		Me.CloseGlossary.BackgroundImage = CType(resources.GetObject("CloseGlossary.BackgroundImage"),System.Drawing.Image)

		Me.CloseGlossary.BorderHover = true

		Me.CloseGlossary.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49,Byte),CType(106,Byte),CType(197,Byte))

		Me.CloseGlossary.BorderNormalColor = System.Drawing.Color.FromArgb(CType(49,Byte),CType(106,Byte),CType(197,Byte))

		Me.CloseGlossary.ClickColor1 = System.Drawing.Color.White

		Me.CloseGlossary.ClickColor2 = System.Drawing.Color.FromArgb(CType(152,Byte),CType(181,Byte),CType(226,Byte))

		Me.CloseGlossary.Cursor = System.Windows.Forms.Cursors.Hand

		Me.CloseGlossary.Dock = CType(resources.GetObject("CloseGlossary.Dock"),System.Windows.Forms.DockStyle)

		Me.CloseGlossary.Enabled = CType(resources.GetObject("CloseGlossary.Enabled"),Boolean)

		Me.CloseGlossary.Font = CType(resources.GetObject("CloseGlossary.Font"),System.Drawing.Font)

		Me.CloseGlossary.ForeColor = System.Drawing.Color.FromArgb(CType(122,Byte),CType(161,Byte),CType(230,Byte))

		Me.CloseGlossary.HoverColor1 = System.Drawing.Color.White

		Me.CloseGlossary.HoverColor2 = System.Drawing.Color.FromArgb(CType(193,Byte),CType(210,Byte),CType(238,Byte))

		Me.CloseGlossary.ImeMode = CType(resources.GetObject("CloseGlossary.ImeMode"),System.Windows.Forms.ImeMode)

		Me.CloseGlossary.Location = CType(resources.GetObject("CloseGlossary.Location"),System.Drawing.Point)

		Me.CloseGlossary.Name = "CloseGlossary"

		Me.CloseGlossary.RightToLeft = CType(resources.GetObject("CloseGlossary.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.CloseGlossary.Size = CType(resources.GetObject("CloseGlossary.Size"),System.Drawing.Size)

		Me.CloseGlossary.TabIndex = CType(resources.GetObject("CloseGlossary.TabIndex"),Integer)

		Me.CloseGlossary.Text = resources.GetString("CloseGlossary.Text")

		Me.CloseGlossary.TextAlign = System.Drawing.ContentAlignment.TopCenter

		Me.ToolTip1.SetToolTip(Me.CloseGlossary, resources.GetString("CloseGlossary.ToolTip"))

		Me.CloseGlossary.Visible = CType(resources.GetObject("CloseGlossary.Visible"),Boolean)

		Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")

		Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")

		Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"),Boolean)

		Me.Label3.BackColor = System.Drawing.Color.Transparent

		Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"),System.Windows.Forms.DockStyle)

		Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"),Boolean)

		Me.Label3.Font = CType(resources.GetObject("Label3.Font"),System.Drawing.Font)

		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(33,Byte),CType(93,Byte),CType(198,Byte))

		Me.Label3.Image = CType(resources.GetObject("Label3.Image"),System.Drawing.Image)

		Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"),System.Drawing.ContentAlignment)

		Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"),Integer)

		Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"),System.Windows.Forms.ImeMode)

		Me.Label3.Location = CType(resources.GetObject("Label3.Location"),System.Drawing.Point)

		Me.Label3.Name = "Label3"

		Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.Label3.Size = CType(resources.GetObject("Label3.Size"),System.Drawing.Size)

		Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"),Integer)

		Me.Label3.Text = resources.GetString("Label3.Text")

		Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"),System.Drawing.ContentAlignment)

		Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))

		Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"),Boolean)

		Me.Splitter3.AccessibleDescription = resources.GetString("Splitter3.AccessibleDescription")

		Me.Splitter3.AccessibleName = resources.GetString("Splitter3.AccessibleName")

		Me.Splitter3.Anchor = CType(resources.GetObject("Splitter3.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.Splitter3.BackColor = System.Drawing.Color.FromArgb(CType(122,Byte),CType(161,Byte),CType(230,Byte))

		Me.Splitter3.BackgroundImage = CType(resources.GetObject("Splitter3.BackgroundImage"),System.Drawing.Image)

		Me.Splitter3.Dock = CType(resources.GetObject("Splitter3.Dock"),System.Windows.Forms.DockStyle)

		Me.Splitter3.Enabled = CType(resources.GetObject("Splitter3.Enabled"),Boolean)

		Me.Splitter3.Font = CType(resources.GetObject("Splitter3.Font"),System.Drawing.Font)

		Me.Splitter3.ImeMode = CType(resources.GetObject("Splitter3.ImeMode"),System.Windows.Forms.ImeMode)

		Me.Splitter3.Location = CType(resources.GetObject("Splitter3.Location"),System.Drawing.Point)

		Me.Splitter3.MinExtra = CType(resources.GetObject("Splitter3.MinExtra"),Integer)

		Me.Splitter3.MinSize = CType(resources.GetObject("Splitter3.MinSize"),Integer)

		Me.Splitter3.Name = "Splitter3"

		Me.Splitter3.RightToLeft = CType(resources.GetObject("Splitter3.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.Splitter3.Size = CType(resources.GetObject("Splitter3.Size"),System.Drawing.Size)

		Me.Splitter3.TabIndex = CType(resources.GetObject("Splitter3.TabIndex"),Integer)

		Me.Splitter3.TabStop = false

		Me.ToolTip1.SetToolTip(Me.Splitter3, resources.GetString("Splitter3.ToolTip"))

		Me.Splitter3.Visible = CType(resources.GetObject("Splitter3.Visible"),Boolean)

		Me.PanelHelp.AccessibleDescription = resources.GetString("PanelHelp.AccessibleDescription")

		Me.PanelHelp.AccessibleName = resources.GetString("PanelHelp.AccessibleName")

		Me.PanelHelp.Anchor = CType(resources.GetObject("PanelHelp.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.PanelHelp.AutoScroll = CType(resources.GetObject("PanelHelp.AutoScroll"),Boolean)

		Me.PanelHelp.AutoScrollMargin = CType(resources.GetObject("PanelHelp.AutoScrollMargin"),System.Drawing.Size)

		Me.PanelHelp.AutoScrollMinSize = CType(resources.GetObject("PanelHelp.AutoScrollMinSize"),System.Drawing.Size)

		Me.PanelHelp.BackColor = System.Drawing.Color.FromArgb(CType(226,Byte),CType(234,Byte),CType(249,Byte))

		Me.PanelHelp.BackgroundImage = CType(resources.GetObject("PanelHelp.BackgroundImage"),System.Drawing.Image)

		Me.PanelHelp.Controls.Add(Me.GradientPanelXP4)

		Me.PanelHelp.Controls.Add(Me.GradientPanelXP5)

		Me.PanelHelp.Dock = CType(resources.GetObject("PanelHelp.Dock"),System.Windows.Forms.DockStyle)

		Me.PanelHelp.Enabled = CType(resources.GetObject("PanelHelp.Enabled"),Boolean)

		Me.PanelHelp.Font = CType(resources.GetObject("PanelHelp.Font"),System.Drawing.Font)

		Me.PanelHelp.ImeMode = CType(resources.GetObject("PanelHelp.ImeMode"),System.Windows.Forms.ImeMode)

		Me.PanelHelp.Location = CType(resources.GetObject("PanelHelp.Location"),System.Drawing.Point)

		Me.PanelHelp.Name = "PanelHelp"

		Me.PanelHelp.RightToLeft = CType(resources.GetObject("PanelHelp.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.PanelHelp.Size = CType(resources.GetObject("PanelHelp.Size"),System.Drawing.Size)

		Me.PanelHelp.TabIndex = CType(resources.GetObject("PanelHelp.TabIndex"),Integer)

		Me.PanelHelp.Text = resources.GetString("PanelHelp.Text")

		Me.ToolTip1.SetToolTip(Me.PanelHelp, resources.GetString("PanelHelp.ToolTip"))

		Me.PanelHelp.Visible = CType(resources.GetObject("PanelHelp.Visible"),Boolean)

		Me.GradientPanelXP4.AccessibleDescription = resources.GetString("GradientPanelXP4.AccessibleDescription")

		Me.GradientPanelXP4.AccessibleName = resources.GetString("GradientPanelXP4.AccessibleName")

		Me.GradientPanelXP4.Anchor = CType(resources.GetObject("GradientPanelXP4.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.GradientPanelXP4.AutoScroll = CType(resources.GetObject("GradientPanelXP4.AutoScroll"),Boolean)

		Me.GradientPanelXP4.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP4.AutoScrollMargin"),System.Drawing.Size)

		Me.GradientPanelXP4.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP4.AutoScrollMinSize"),System.Drawing.Size)

		Me.GradientPanelXP4.BackColor = System.Drawing.SystemColors.Control

		Me.GradientPanelXP4.BackColor1 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP4.BackColor2 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP4.BackgroundImage = CType(resources.GetObject("GradientPanelXP4.BackgroundImage"),System.Drawing.Image)

		Me.GradientPanelXP4.Controls.Add(Me.TreeView3)

		Me.GradientPanelXP4.Dock = CType(resources.GetObject("GradientPanelXP4.Dock"),System.Windows.Forms.DockStyle)

		Me.GradientPanelXP4.Enabled = CType(resources.GetObject("GradientPanelXP4.Enabled"),Boolean)

		Me.GradientPanelXP4.Font = CType(resources.GetObject("GradientPanelXP4.Font"),System.Drawing.Font)

		Me.GradientPanelXP4.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical

		Me.GradientPanelXP4.ImeMode = CType(resources.GetObject("GradientPanelXP4.ImeMode"),System.Windows.Forms.ImeMode)

		Me.GradientPanelXP4.Location = CType(resources.GetObject("GradientPanelXP4.Location"),System.Drawing.Point)

		Me.GradientPanelXP4.Name = "GradientPanelXP4"

		Me.GradientPanelXP4.RightToLeft = CType(resources.GetObject("GradientPanelXP4.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.GradientPanelXP4.Size = CType(resources.GetObject("GradientPanelXP4.Size"),System.Drawing.Size)

		Me.GradientPanelXP4.TabIndex = CType(resources.GetObject("GradientPanelXP4.TabIndex"),Integer)

		Me.GradientPanelXP4.Text = resources.GetString("GradientPanelXP4.Text")

		Me.ToolTip1.SetToolTip(Me.GradientPanelXP4, resources.GetString("GradientPanelXP4.ToolTip"))

		Me.GradientPanelXP4.Visible = CType(resources.GetObject("GradientPanelXP4.Visible"),Boolean)

		Me.TreeView3.AccessibleDescription = resources.GetString("TreeView3.AccessibleDescription")

		Me.TreeView3.AccessibleName = resources.GetString("TreeView3.AccessibleName")

		Me.TreeView3.Anchor = CType(resources.GetObject("TreeView3.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.TreeView3.BackgroundImage = CType(resources.GetObject("TreeView3.BackgroundImage"),System.Drawing.Image)

		Me.TreeView3.BorderStyle = System.Windows.Forms.BorderStyle.None

		Me.TreeView3.Cursor = System.Windows.Forms.Cursors.Hand

		Me.TreeView3.Dock = CType(resources.GetObject("TreeView3.Dock"),System.Windows.Forms.DockStyle)

		Me.TreeView3.Enabled = CType(resources.GetObject("TreeView3.Enabled"),Boolean)

		Me.TreeView3.Font = CType(resources.GetObject("TreeView3.Font"),System.Drawing.Font)

		Me.TreeView3.ForeColor = System.Drawing.Color.FromArgb(CType(33,Byte),CType(93,Byte),CType(198,Byte))

		Me.TreeView3.HotTracking = true

		Me.TreeView3.ImageIndex = CType(resources.GetObject("TreeView3.ImageIndex"),Integer)

		Me.TreeView3.ImageList = Me.ImageList2

		Me.TreeView3.ImeMode = CType(resources.GetObject("TreeView3.ImeMode"),System.Windows.Forms.ImeMode)

		Me.TreeView3.Indent = CType(resources.GetObject("TreeView3.Indent"),Integer)

		Me.TreeView3.ItemHeight = CType(resources.GetObject("TreeView3.ItemHeight"),Integer)

		Me.TreeView3.Location = CType(resources.GetObject("TreeView3.Location"),System.Drawing.Point)

		Me.TreeView3.Name = "TreeView3"

		Me.TreeView3.RightToLeft = CType(resources.GetObject("TreeView3.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.TreeView3.SelectedImageIndex = CType(resources.GetObject("TreeView3.SelectedImageIndex"),Integer)

		Me.TreeView3.Size = CType(resources.GetObject("TreeView3.Size"),System.Drawing.Size)

		Me.TreeView3.TabIndex = CType(resources.GetObject("TreeView3.TabIndex"),Integer)

		Me.TreeView3.Text = resources.GetString("TreeView3.Text")

		Me.ToolTip1.SetToolTip(Me.TreeView3, resources.GetString("TreeView3.ToolTip"))

		Me.TreeView3.Visible = CType(resources.GetObject("TreeView3.Visible"),Boolean)

		Me.GradientPanelXP5.AccessibleDescription = resources.GetString("GradientPanelXP5.AccessibleDescription")

		Me.GradientPanelXP5.AccessibleName = resources.GetString("GradientPanelXP5.AccessibleName")

		Me.GradientPanelXP5.Anchor = CType(resources.GetObject("GradientPanelXP5.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.GradientPanelXP5.AutoScroll = CType(resources.GetObject("GradientPanelXP5.AutoScroll"),Boolean)

		Me.GradientPanelXP5.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP5.AutoScrollMargin"),System.Drawing.Size)

		Me.GradientPanelXP5.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP5.AutoScrollMinSize"),System.Drawing.Size)

		Me.GradientPanelXP5.BackColor = System.Drawing.SystemColors.Control

		Me.GradientPanelXP5.BackColor1 = System.Drawing.Color.White

		Me.GradientPanelXP5.BackColor2 = System.Drawing.Color.FromArgb(CType(214,Byte),CType(223,Byte),CType(247,Byte))

		Me.GradientPanelXP5.BackgroundImage = CType(resources.GetObject("GradientPanelXP5.BackgroundImage"),System.Drawing.Image)

		Me.GradientPanelXP5.Controls.Add(Me.CloseHelpTopics)

		Me.GradientPanelXP5.Controls.Add(Me.Label2)

		Me.GradientPanelXP5.Dock = CType(resources.GetObject("GradientPanelXP5.Dock"),System.Windows.Forms.DockStyle)

		Me.GradientPanelXP5.Enabled = CType(resources.GetObject("GradientPanelXP5.Enabled"),Boolean)

		Me.GradientPanelXP5.Font = CType(resources.GetObject("GradientPanelXP5.Font"),System.Drawing.Font)

		Me.GradientPanelXP5.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Horizontal

		Me.GradientPanelXP5.ImeMode = CType(resources.GetObject("GradientPanelXP5.ImeMode"),System.Windows.Forms.ImeMode)

		Me.GradientPanelXP5.Location = CType(resources.GetObject("GradientPanelXP5.Location"),System.Drawing.Point)

		Me.GradientPanelXP5.Name = "GradientPanelXP5"

		Me.GradientPanelXP5.RightToLeft = CType(resources.GetObject("GradientPanelXP5.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.GradientPanelXP5.Size = CType(resources.GetObject("GradientPanelXP5.Size"),System.Drawing.Size)

		Me.GradientPanelXP5.TabIndex = CType(resources.GetObject("GradientPanelXP5.TabIndex"),Integer)

		Me.GradientPanelXP5.Text = resources.GetString("GradientPanelXP5.Text")

		Me.ToolTip1.SetToolTip(Me.GradientPanelXP5, resources.GetString("GradientPanelXP5.ToolTip"))

		Me.GradientPanelXP5.Visible = CType(resources.GetObject("GradientPanelXP5.Visible"),Boolean)

		Me.CloseHelpTopics.AccessibleDescription = resources.GetString("CloseHelpTopics.AccessibleDescription")

		Me.CloseHelpTopics.AccessibleName = resources.GetString("CloseHelpTopics.AccessibleName")

		Me.CloseHelpTopics.Anchor = CType(resources.GetObject("CloseHelpTopics.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.CloseHelpTopics.AutoScroll = CType(resources.GetObject("CloseHelpTopics.AutoScroll"),Boolean)

		Me.CloseHelpTopics.AutoScrollMargin = CType(resources.GetObject("CloseHelpTopics.AutoScrollMargin"),System.Drawing.Size)

		Me.CloseHelpTopics.AutoScrollMinSize = CType(resources.GetObject("CloseHelpTopics.AutoScrollMinSize"),System.Drawing.Size)

		Me.CloseHelpTopics.BackColor = System.Drawing.Color.Transparent

		Me.CloseHelpTopics.BackColor1 = System.Drawing.Color.Transparent

		Me.CloseHelpTopics.BackColor2 = System.Drawing.Color.Transparent

		Me.CloseHelpTopics.BackgroundImage = CType(resources.GetObject("CloseHelpTopics.BackgroundImage"),System.Drawing.Image)

		Me.CloseHelpTopics.BorderHover = true

		Me.CloseHelpTopics.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49,Byte),CType(106,Byte),CType(197,Byte))

		Me.CloseHelpTopics.BorderNormalColor = System.Drawing.Color.FromArgb(CType(49,Byte),CType(106,Byte),CType(197,Byte))

		Me.CloseHelpTopics.ClickColor1 = System.Drawing.Color.White

		Me.CloseHelpTopics.ClickColor2 = System.Drawing.Color.FromArgb(CType(152,Byte),CType(181,Byte),CType(226,Byte))

		Me.CloseHelpTopics.Cursor = System.Windows.Forms.Cursors.Hand

		Me.CloseHelpTopics.Dock = CType(resources.GetObject("CloseHelpTopics.Dock"),System.Windows.Forms.DockStyle)

		Me.CloseHelpTopics.Enabled = CType(resources.GetObject("CloseHelpTopics.Enabled"),Boolean)

		Me.CloseHelpTopics.Font = CType(resources.GetObject("CloseHelpTopics.Font"),System.Drawing.Font)

		Me.CloseHelpTopics.ForeColor = System.Drawing.Color.FromArgb(CType(122,Byte),CType(161,Byte),CType(230,Byte))

		Me.CloseHelpTopics.HoverColor1 = System.Drawing.Color.White

		Me.CloseHelpTopics.HoverColor2 = System.Drawing.Color.FromArgb(CType(193,Byte),CType(210,Byte),CType(238,Byte))

		Me.CloseHelpTopics.ImeMode = CType(resources.GetObject("CloseHelpTopics.ImeMode"),System.Windows.Forms.ImeMode)

		Me.CloseHelpTopics.Location = CType(resources.GetObject("CloseHelpTopics.Location"),System.Drawing.Point)

		Me.CloseHelpTopics.Name = "CloseHelpTopics"

		Me.CloseHelpTopics.RightToLeft = CType(resources.GetObject("CloseHelpTopics.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.CloseHelpTopics.Size = CType(resources.GetObject("CloseHelpTopics.Size"),System.Drawing.Size)

		Me.CloseHelpTopics.TabIndex = CType(resources.GetObject("CloseHelpTopics.TabIndex"),Integer)

		Me.CloseHelpTopics.Text = resources.GetString("CloseHelpTopics.Text")

		Me.CloseHelpTopics.TextAlign = System.Drawing.ContentAlignment.TopCenter

		Me.ToolTip1.SetToolTip(Me.CloseHelpTopics, resources.GetString("CloseHelpTopics.ToolTip"))

		Me.CloseHelpTopics.Visible = CType(resources.GetObject("CloseHelpTopics.Visible"),Boolean)

		Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")

		Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")

		Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"),System.Windows.Forms.AnchorStyles)

		Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"),Boolean)

		Me.Label2.BackColor = System.Drawing.Color.Transparent

		Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"),System.Windows.Forms.DockStyle)

		Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"),Boolean)

		Me.Label2.Font = CType(resources.GetObject("Label2.Font"),System.Drawing.Font)

		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(33,Byte),CType(93,Byte),CType(198,Byte))

		Me.Label2.Image = CType(resources.GetObject("Label2.Image"),System.Drawing.Image)

		Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"),System.Drawing.ContentAlignment)

		Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"),Integer)

		Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"),System.Windows.Forms.ImeMode)

		Me.Label2.Location = CType(resources.GetObject("Label2.Location"),System.Drawing.Point)

		Me.Label2.Name = "Label2"

		Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"),System.Windows.Forms.RightToLeft)

		Me.Label2.Size = CType(resources.GetObject("Label2.Size"),System.Drawing.Size)

		Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"),Integer)

		Me.Label2.Text = resources.GetString("Label2.Text")

		Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"),System.Drawing.ContentAlignment)

		Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))

		Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"),Boolean)

	End Sub

End Class
