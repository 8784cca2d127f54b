Imports System.Diagnostics
Imports System.Threading.Thread
Imports FlatComboBox
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports LybraVb
Imports LybraVb.Forms
Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code"

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        Me.GradientPanelXP10.BackgroundImage = CType(resources.GetObject("GradientPanelXP10.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP10.Dock = CType(resources.GetObject("GradientPanelXP10.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP10.Enabled = CType(resources.GetObject("GradientPanelXP10.Enabled"), Boolean)
        Me.GradientPanelXP10.Font = CType(resources.GetObject("GradientPanelXP10.Font"), System.Drawing.Font)
        Me.GradientPanelXP10.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP10.ImeMode = CType(resources.GetObject("GradientPanelXP10.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP10.Location = CType(resources.GetObject("GradientPanelXP10.Location"), System.Drawing.Point)
        Me.GradientPanelXP10.Name = "GradientPanelXP10"
        Me.GradientPanelXP10.RightToLeft = CType(resources.GetObject("GradientPanelXP10.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP10.Size = CType(resources.GetObject("GradientPanelXP10.Size"), System.Drawing.Size)
        Me.GradientPanelXP10.TabIndex = CType(resources.GetObject("GradientPanelXP10.TabIndex"), Integer)
        Me.GradientPanelXP10.Text = resources.GetString("GradientPanelXP10.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP10, resources.GetString("GradientPanelXP10.ToolTip"))
        Me.GradientPanelXP10.Visible = CType(resources.GetObject("GradientPanelXP10.Visible"), Boolean)
        '
        'GradientPanelXP9
        '
        Me.GradientPanelXP9.AccessibleDescription = resources.GetString("GradientPanelXP9.AccessibleDescription")
        Me.GradientPanelXP9.AccessibleName = resources.GetString("GradientPanelXP9.AccessibleName")
        Me.GradientPanelXP9.Anchor = CType(resources.GetObject("GradientPanelXP9.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP9.AutoScroll = CType(resources.GetObject("GradientPanelXP9.AutoScroll"), Boolean)
        Me.GradientPanelXP9.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP9.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP9.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP9.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP9.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP9.BackgroundImage = CType(resources.GetObject("GradientPanelXP9.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP9.Dock = CType(resources.GetObject("GradientPanelXP9.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP9.Enabled = CType(resources.GetObject("GradientPanelXP9.Enabled"), Boolean)
        Me.GradientPanelXP9.Font = CType(resources.GetObject("GradientPanelXP9.Font"), System.Drawing.Font)
        Me.GradientPanelXP9.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP9.ImeMode = CType(resources.GetObject("GradientPanelXP9.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP9.Location = CType(resources.GetObject("GradientPanelXP9.Location"), System.Drawing.Point)
        Me.GradientPanelXP9.Name = "GradientPanelXP9"
        Me.GradientPanelXP9.RightToLeft = CType(resources.GetObject("GradientPanelXP9.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP9.Size = CType(resources.GetObject("GradientPanelXP9.Size"), System.Drawing.Size)
        Me.GradientPanelXP9.TabIndex = CType(resources.GetObject("GradientPanelXP9.TabIndex"), Integer)
        Me.GradientPanelXP9.Text = resources.GetString("GradientPanelXP9.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP9, resources.GetString("GradientPanelXP9.ToolTip"))
        Me.GradientPanelXP9.Visible = CType(resources.GetObject("GradientPanelXP9.Visible"), Boolean)
        '
        'WebButton
        '
        Me.WebButton.AccessibleDescription = resources.GetString("WebButton.AccessibleDescription")
        Me.WebButton.AccessibleName = resources.GetString("WebButton.AccessibleName")
        Me.WebButton.Anchor = CType(resources.GetObject("WebButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.WebButton.AutoScroll = CType(resources.GetObject("WebButton.AutoScroll"), Boolean)
        Me.WebButton.AutoScrollMargin = CType(resources.GetObject("WebButton.AutoScrollMargin"), System.Drawing.Size)
        Me.WebButton.AutoScrollMinSize = CType(resources.GetObject("WebButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.WebButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.WebButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.WebButton.BackgroundImage = CType(resources.GetObject("WebButton.BackgroundImage"), System.Drawing.Image)
        Me.WebButton.BorderHover = True
        Me.WebButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.WebButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.WebButton.ClickColor1 = System.Drawing.Color.White
        Me.WebButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.WebButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.WebButton.Dock = CType(resources.GetObject("WebButton.Dock"), System.Windows.Forms.DockStyle)
        Me.WebButton.Enabled = CType(resources.GetObject("WebButton.Enabled"), Boolean)
        Me.WebButton.Font = CType(resources.GetObject("WebButton.Font"), System.Drawing.Font)
        Me.WebButton.HoverColor1 = System.Drawing.Color.White
        Me.WebButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.WebButton.Image = CType(resources.GetObject("WebButton.Image"), System.Drawing.Image)
        Me.WebButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.WebButton.ImeMode = CType(resources.GetObject("WebButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.WebButton.Location = CType(resources.GetObject("WebButton.Location"), System.Drawing.Point)
        Me.WebButton.Name = "WebButton"
        Me.WebButton.RightToLeft = CType(resources.GetObject("WebButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.WebButton.Size = CType(resources.GetObject("WebButton.Size"), System.Drawing.Size)
        Me.WebButton.TabIndex = CType(resources.GetObject("WebButton.TabIndex"), Integer)
        Me.WebButton.Text = resources.GetString("WebButton.Text")
        Me.WebButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.WebButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.WebButton, resources.GetString("WebButton.ToolTip"))
        Me.WebButton.Visible = CType(resources.GetObject("WebButton.Visible"), Boolean)
        '
        'LoginButton
        '
        Me.LoginButton.AccessibleDescription = resources.GetString("LoginButton.AccessibleDescription")
        Me.LoginButton.AccessibleName = resources.GetString("LoginButton.AccessibleName")
        Me.LoginButton.Anchor = CType(resources.GetObject("LoginButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LoginButton.AutoScroll = CType(resources.GetObject("LoginButton.AutoScroll"), Boolean)
        Me.LoginButton.AutoScrollMargin = CType(resources.GetObject("LoginButton.AutoScrollMargin"), System.Drawing.Size)
        Me.LoginButton.AutoScrollMinSize = CType(resources.GetObject("LoginButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.LoginButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.LoginButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.LoginButton.BackgroundImage = CType(resources.GetObject("LoginButton.BackgroundImage"), System.Drawing.Image)
        Me.LoginButton.BorderHover = True
        Me.LoginButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LoginButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LoginButton.ClickColor1 = System.Drawing.Color.White
        Me.LoginButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.LoginButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LoginButton.Dock = CType(resources.GetObject("LoginButton.Dock"), System.Windows.Forms.DockStyle)
        Me.LoginButton.Enabled = CType(resources.GetObject("LoginButton.Enabled"), Boolean)
        Me.LoginButton.Font = CType(resources.GetObject("LoginButton.Font"), System.Drawing.Font)
        Me.LoginButton.HoverColor1 = System.Drawing.Color.White
        Me.LoginButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LoginButton.Image = CType(resources.GetObject("LoginButton.Image"), System.Drawing.Image)
        Me.LoginButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LoginButton.ImeMode = CType(resources.GetObject("LoginButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LoginButton.Location = CType(resources.GetObject("LoginButton.Location"), System.Drawing.Point)
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.RightToLeft = CType(resources.GetObject("LoginButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LoginButton.Size = CType(resources.GetObject("LoginButton.Size"), System.Drawing.Size)
        Me.LoginButton.TabIndex = CType(resources.GetObject("LoginButton.TabIndex"), Integer)
        Me.LoginButton.Text = resources.GetString("LoginButton.Text")
        Me.LoginButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LoginButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.LoginButton, resources.GetString("LoginButton.ToolTip"))
        Me.LoginButton.Visible = CType(resources.GetObject("LoginButton.Visible"), Boolean)
        '
        'DataButton
        '
        Me.DataButton.AccessibleDescription = resources.GetString("DataButton.AccessibleDescription")
        Me.DataButton.AccessibleName = resources.GetString("DataButton.AccessibleName")
        Me.DataButton.Anchor = CType(resources.GetObject("DataButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DataButton.AutoScroll = CType(resources.GetObject("DataButton.AutoScroll"), Boolean)
        Me.DataButton.AutoScrollMargin = CType(resources.GetObject("DataButton.AutoScrollMargin"), System.Drawing.Size)
        Me.DataButton.AutoScrollMinSize = CType(resources.GetObject("DataButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.DataButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.DataButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.DataButton.BackgroundImage = CType(resources.GetObject("DataButton.BackgroundImage"), System.Drawing.Image)
        Me.DataButton.BorderHover = True
        Me.DataButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DataButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DataButton.ClickColor1 = System.Drawing.Color.White
        Me.DataButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DataButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DataButton.Dock = CType(resources.GetObject("DataButton.Dock"), System.Windows.Forms.DockStyle)
        Me.DataButton.Enabled = CType(resources.GetObject("DataButton.Enabled"), Boolean)
        Me.DataButton.Font = CType(resources.GetObject("DataButton.Font"), System.Drawing.Font)
        Me.DataButton.HoverColor1 = System.Drawing.Color.White
        Me.DataButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DataButton.Image = CType(resources.GetObject("DataButton.Image"), System.Drawing.Image)
        Me.DataButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DataButton.ImeMode = CType(resources.GetObject("DataButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DataButton.Location = CType(resources.GetObject("DataButton.Location"), System.Drawing.Point)
        Me.DataButton.Name = "DataButton"
        Me.DataButton.RightToLeft = CType(resources.GetObject("DataButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DataButton.Size = CType(resources.GetObject("DataButton.Size"), System.Drawing.Size)
        Me.DataButton.TabIndex = CType(resources.GetObject("DataButton.TabIndex"), Integer)
        Me.DataButton.Text = resources.GetString("DataButton.Text")
        Me.DataButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DataButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.DataButton, resources.GetString("DataButton.ToolTip"))
        Me.DataButton.Visible = CType(resources.GetObject("DataButton.Visible"), Boolean)
        '
        'PrintButton
        '
        Me.PrintButton.AccessibleDescription = resources.GetString("PrintButton.AccessibleDescription")
        Me.PrintButton.AccessibleName = resources.GetString("PrintButton.AccessibleName")
        Me.PrintButton.Anchor = CType(resources.GetObject("PrintButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.AutoScroll = CType(resources.GetObject("PrintButton.AutoScroll"), Boolean)
        Me.PrintButton.AutoScrollMargin = CType(resources.GetObject("PrintButton.AutoScrollMargin"), System.Drawing.Size)
        Me.PrintButton.AutoScrollMinSize = CType(resources.GetObject("PrintButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.PrintButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.PrintButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.PrintButton.BackgroundImage = CType(resources.GetObject("PrintButton.BackgroundImage"), System.Drawing.Image)
        Me.PrintButton.BorderHover = True
        Me.PrintButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PrintButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PrintButton.ClickColor1 = System.Drawing.Color.White
        Me.PrintButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Dock = CType(resources.GetObject("PrintButton.Dock"), System.Windows.Forms.DockStyle)
        Me.PrintButton.Enabled = CType(resources.GetObject("PrintButton.Enabled"), Boolean)
        Me.PrintButton.Font = CType(resources.GetObject("PrintButton.Font"), System.Drawing.Font)
        Me.PrintButton.HoverColor1 = System.Drawing.Color.White
        Me.PrintButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PrintButton.ImeMode = CType(resources.GetObject("PrintButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PrintButton.Location = CType(resources.GetObject("PrintButton.Location"), System.Drawing.Point)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.RightToLeft = CType(resources.GetObject("PrintButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PrintButton.Size = CType(resources.GetObject("PrintButton.Size"), System.Drawing.Size)
        Me.PrintButton.TabIndex = CType(resources.GetObject("PrintButton.TabIndex"), Integer)
        Me.PrintButton.Text = resources.GetString("PrintButton.Text")
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrintButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.PrintButton, resources.GetString("PrintButton.ToolTip"))
        Me.PrintButton.Visible = CType(resources.GetObject("PrintButton.Visible"), Boolean)
        '
        'SaveButton
        '
        Me.SaveButton.AccessibleDescription = resources.GetString("SaveButton.AccessibleDescription")
        Me.SaveButton.AccessibleName = resources.GetString("SaveButton.AccessibleName")
        Me.SaveButton.Anchor = CType(resources.GetObject("SaveButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.AutoScroll = CType(resources.GetObject("SaveButton.AutoScroll"), Boolean)
        Me.SaveButton.AutoScrollMargin = CType(resources.GetObject("SaveButton.AutoScrollMargin"), System.Drawing.Size)
        Me.SaveButton.AutoScrollMinSize = CType(resources.GetObject("SaveButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.SaveButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.SaveButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.SaveButton.BackgroundImage = CType(resources.GetObject("SaveButton.BackgroundImage"), System.Drawing.Image)
        Me.SaveButton.BorderHover = True
        Me.SaveButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SaveButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SaveButton.ClickColor1 = System.Drawing.Color.White
        Me.SaveButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton.Dock = CType(resources.GetObject("SaveButton.Dock"), System.Windows.Forms.DockStyle)
        Me.SaveButton.Enabled = CType(resources.GetObject("SaveButton.Enabled"), Boolean)
        Me.SaveButton.Font = CType(resources.GetObject("SaveButton.Font"), System.Drawing.Font)
        Me.SaveButton.HoverColor1 = System.Drawing.Color.White
        Me.SaveButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SaveButton.ImeMode = CType(resources.GetObject("SaveButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SaveButton.Location = CType(resources.GetObject("SaveButton.Location"), System.Drawing.Point)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.RightToLeft = CType(resources.GetObject("SaveButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SaveButton.Size = CType(resources.GetObject("SaveButton.Size"), System.Drawing.Size)
        Me.SaveButton.TabIndex = CType(resources.GetObject("SaveButton.TabIndex"), Integer)
        Me.SaveButton.Text = resources.GetString("SaveButton.Text")
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SaveButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.SaveButton, resources.GetString("SaveButton.ToolTip"))
        Me.SaveButton.Visible = CType(resources.GetObject("SaveButton.Visible"), Boolean)
        '
        'OpenButton
        '
        Me.OpenButton.AccessibleDescription = resources.GetString("OpenButton.AccessibleDescription")
        Me.OpenButton.AccessibleName = resources.GetString("OpenButton.AccessibleName")
        Me.OpenButton.Anchor = CType(resources.GetObject("OpenButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.OpenButton.AutoScroll = CType(resources.GetObject("OpenButton.AutoScroll"), Boolean)
        Me.OpenButton.AutoScrollMargin = CType(resources.GetObject("OpenButton.AutoScrollMargin"), System.Drawing.Size)
        Me.OpenButton.AutoScrollMinSize = CType(resources.GetObject("OpenButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.OpenButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.OpenButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.OpenButton.BackgroundImage = CType(resources.GetObject("OpenButton.BackgroundImage"), System.Drawing.Image)
        Me.OpenButton.BorderHover = True
        Me.OpenButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.OpenButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.OpenButton.ClickColor1 = System.Drawing.Color.White
        Me.OpenButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OpenButton.Dock = CType(resources.GetObject("OpenButton.Dock"), System.Windows.Forms.DockStyle)
        Me.OpenButton.Enabled = CType(resources.GetObject("OpenButton.Enabled"), Boolean)
        Me.OpenButton.Font = CType(resources.GetObject("OpenButton.Font"), System.Drawing.Font)
        Me.OpenButton.HoverColor1 = System.Drawing.Color.White
        Me.OpenButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.OpenButton.Image = CType(resources.GetObject("OpenButton.Image"), System.Drawing.Image)
        Me.OpenButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OpenButton.ImeMode = CType(resources.GetObject("OpenButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.OpenButton.Location = CType(resources.GetObject("OpenButton.Location"), System.Drawing.Point)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.RightToLeft = CType(resources.GetObject("OpenButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.OpenButton.Size = CType(resources.GetObject("OpenButton.Size"), System.Drawing.Size)
        Me.OpenButton.TabIndex = CType(resources.GetObject("OpenButton.TabIndex"), Integer)
        Me.OpenButton.Text = resources.GetString("OpenButton.Text")
        Me.OpenButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OpenButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.OpenButton, resources.GetString("OpenButton.ToolTip"))
        Me.OpenButton.Visible = CType(resources.GetObject("OpenButton.Visible"), Boolean)
        '
        'DocumentButton
        '
        Me.DocumentButton.AccessibleDescription = resources.GetString("DocumentButton.AccessibleDescription")
        Me.DocumentButton.AccessibleName = resources.GetString("DocumentButton.AccessibleName")
        Me.DocumentButton.Anchor = CType(resources.GetObject("DocumentButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DocumentButton.AutoScroll = CType(resources.GetObject("DocumentButton.AutoScroll"), Boolean)
        Me.DocumentButton.AutoScrollMargin = CType(resources.GetObject("DocumentButton.AutoScrollMargin"), System.Drawing.Size)
        Me.DocumentButton.AutoScrollMinSize = CType(resources.GetObject("DocumentButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.DocumentButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.DocumentButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.DocumentButton.BackgroundImage = CType(resources.GetObject("DocumentButton.BackgroundImage"), System.Drawing.Image)
        Me.DocumentButton.BorderHover = True
        Me.DocumentButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DocumentButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DocumentButton.ClickColor1 = System.Drawing.Color.White
        Me.DocumentButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DocumentButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DocumentButton.Dock = CType(resources.GetObject("DocumentButton.Dock"), System.Windows.Forms.DockStyle)
        Me.DocumentButton.Enabled = CType(resources.GetObject("DocumentButton.Enabled"), Boolean)
        Me.DocumentButton.Font = CType(resources.GetObject("DocumentButton.Font"), System.Drawing.Font)
        Me.DocumentButton.HoverColor1 = System.Drawing.Color.White
        Me.DocumentButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DocumentButton.Image = CType(resources.GetObject("DocumentButton.Image"), System.Drawing.Image)
        Me.DocumentButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DocumentButton.ImeMode = CType(resources.GetObject("DocumentButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DocumentButton.Location = CType(resources.GetObject("DocumentButton.Location"), System.Drawing.Point)
        Me.DocumentButton.Name = "DocumentButton"
        Me.DocumentButton.RightToLeft = CType(resources.GetObject("DocumentButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DocumentButton.Size = CType(resources.GetObject("DocumentButton.Size"), System.Drawing.Size)
        Me.DocumentButton.TabIndex = CType(resources.GetObject("DocumentButton.TabIndex"), Integer)
        Me.DocumentButton.Text = resources.GetString("DocumentButton.Text")
        Me.DocumentButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DocumentButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.DocumentButton, resources.GetString("DocumentButton.ToolTip"))
        Me.DocumentButton.Visible = CType(resources.GetObject("DocumentButton.Visible"), Boolean)
        '
        'TestButton
        '
        Me.TestButton.AccessibleDescription = resources.GetString("TestButton.AccessibleDescription")
        Me.TestButton.AccessibleName = resources.GetString("TestButton.AccessibleName")
        Me.TestButton.Anchor = CType(resources.GetObject("TestButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TestButton.AutoScroll = CType(resources.GetObject("TestButton.AutoScroll"), Boolean)
        Me.TestButton.AutoScrollMargin = CType(resources.GetObject("TestButton.AutoScrollMargin"), System.Drawing.Size)
        Me.TestButton.AutoScrollMinSize = CType(resources.GetObject("TestButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.TestButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.TestButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.TestButton.BackgroundImage = CType(resources.GetObject("TestButton.BackgroundImage"), System.Drawing.Image)
        Me.TestButton.BorderHover = True
        Me.TestButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TestButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TestButton.ClickColor1 = System.Drawing.Color.White
        Me.TestButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.TestButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TestButton.Dock = CType(resources.GetObject("TestButton.Dock"), System.Windows.Forms.DockStyle)
        Me.TestButton.Enabled = CType(resources.GetObject("TestButton.Enabled"), Boolean)
        Me.TestButton.Font = CType(resources.GetObject("TestButton.Font"), System.Drawing.Font)
        Me.TestButton.HoverColor1 = System.Drawing.Color.White
        Me.TestButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TestButton.Image = CType(resources.GetObject("TestButton.Image"), System.Drawing.Image)
        Me.TestButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TestButton.ImeMode = CType(resources.GetObject("TestButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TestButton.Location = CType(resources.GetObject("TestButton.Location"), System.Drawing.Point)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.RightToLeft = CType(resources.GetObject("TestButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TestButton.Size = CType(resources.GetObject("TestButton.Size"), System.Drawing.Size)
        Me.TestButton.TabIndex = CType(resources.GetObject("TestButton.TabIndex"), Integer)
        Me.TestButton.Text = resources.GetString("TestButton.Text")
        Me.TestButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TestButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip"))
        Me.TestButton.Visible = CType(resources.GetObject("TestButton.Visible"), Boolean)
        '
        'ProblemButton
        '
        Me.ProblemButton.AccessibleDescription = resources.GetString("ProblemButton.AccessibleDescription")
        Me.ProblemButton.AccessibleName = resources.GetString("ProblemButton.AccessibleName")
        Me.ProblemButton.Anchor = CType(resources.GetObject("ProblemButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ProblemButton.AutoScroll = CType(resources.GetObject("ProblemButton.AutoScroll"), Boolean)
        Me.ProblemButton.AutoScrollMargin = CType(resources.GetObject("ProblemButton.AutoScrollMargin"), System.Drawing.Size)
        Me.ProblemButton.AutoScrollMinSize = CType(resources.GetObject("ProblemButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.ProblemButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.ProblemButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.ProblemButton.BackgroundImage = CType(resources.GetObject("ProblemButton.BackgroundImage"), System.Drawing.Image)
        Me.ProblemButton.BorderHover = True
        Me.ProblemButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ProblemButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ProblemButton.ClickColor1 = System.Drawing.Color.White
        Me.ProblemButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ProblemButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProblemButton.Dock = CType(resources.GetObject("ProblemButton.Dock"), System.Windows.Forms.DockStyle)
        Me.ProblemButton.Enabled = CType(resources.GetObject("ProblemButton.Enabled"), Boolean)
        Me.ProblemButton.Font = CType(resources.GetObject("ProblemButton.Font"), System.Drawing.Font)
        Me.ProblemButton.HoverColor1 = System.Drawing.Color.White
        Me.ProblemButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ProblemButton.Image = CType(resources.GetObject("ProblemButton.Image"), System.Drawing.Image)
        Me.ProblemButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ProblemButton.ImeMode = CType(resources.GetObject("ProblemButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ProblemButton.Location = CType(resources.GetObject("ProblemButton.Location"), System.Drawing.Point)
        Me.ProblemButton.Name = "ProblemButton"
        Me.ProblemButton.RightToLeft = CType(resources.GetObject("ProblemButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ProblemButton.Size = CType(resources.GetObject("ProblemButton.Size"), System.Drawing.Size)
        Me.ProblemButton.TabIndex = CType(resources.GetObject("ProblemButton.TabIndex"), Integer)
        Me.ProblemButton.Text = resources.GetString("ProblemButton.Text")
        Me.ProblemButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ProblemButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.ProblemButton, resources.GetString("ProblemButton.ToolTip"))
        Me.ProblemButton.Visible = CType(resources.GetObject("ProblemButton.Visible"), Boolean)
        '
        'NotebookButton
        '
        Me.NotebookButton.AccessibleDescription = resources.GetString("NotebookButton.AccessibleDescription")
        Me.NotebookButton.AccessibleName = resources.GetString("NotebookButton.AccessibleName")
        Me.NotebookButton.Anchor = CType(resources.GetObject("NotebookButton.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.NotebookButton.AutoScroll = CType(resources.GetObject("NotebookButton.AutoScroll"), Boolean)
        Me.NotebookButton.AutoScrollMargin = CType(resources.GetObject("NotebookButton.AutoScrollMargin"), System.Drawing.Size)
        Me.NotebookButton.AutoScrollMinSize = CType(resources.GetObject("NotebookButton.AutoScrollMinSize"), System.Drawing.Size)
        Me.NotebookButton.BackColor1 = System.Drawing.SystemColors.ControlLightLight
        Me.NotebookButton.BackColor2 = System.Drawing.SystemColors.Control
        Me.NotebookButton.BackgroundImage = CType(resources.GetObject("NotebookButton.BackgroundImage"), System.Drawing.Image)
        Me.NotebookButton.BorderHover = True
        Me.NotebookButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NotebookButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NotebookButton.ClickColor1 = System.Drawing.Color.White
        Me.NotebookButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.NotebookButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NotebookButton.Dock = CType(resources.GetObject("NotebookButton.Dock"), System.Windows.Forms.DockStyle)
        Me.NotebookButton.Enabled = CType(resources.GetObject("NotebookButton.Enabled"), Boolean)
        Me.NotebookButton.Font = CType(resources.GetObject("NotebookButton.Font"), System.Drawing.Font)
        Me.NotebookButton.HoverColor1 = System.Drawing.Color.White
        Me.NotebookButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.NotebookButton.Image = CType(resources.GetObject("NotebookButton.Image"), System.Drawing.Image)
        Me.NotebookButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NotebookButton.ImeMode = CType(resources.GetObject("NotebookButton.ImeMode"), System.Windows.Forms.ImeMode)
        Me.NotebookButton.Location = CType(resources.GetObject("NotebookButton.Location"), System.Drawing.Point)
        Me.NotebookButton.Name = "NotebookButton"
        Me.NotebookButton.RightToLeft = CType(resources.GetObject("NotebookButton.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.NotebookButton.Size = CType(resources.GetObject("NotebookButton.Size"), System.Drawing.Size)
        Me.NotebookButton.TabIndex = CType(resources.GetObject("NotebookButton.TabIndex"), Integer)
        Me.NotebookButton.Text = resources.GetString("NotebookButton.Text")
        Me.NotebookButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.NotebookButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.NotebookButton, resources.GetString("NotebookButton.ToolTip"))
        Me.NotebookButton.Visible = CType(resources.GetObject("NotebookButton.Visible"), Boolean)
        '
        'GradientPanelXP8
        '
        Me.GradientPanelXP8.AccessibleDescription = resources.GetString("GradientPanelXP8.AccessibleDescription")
        Me.GradientPanelXP8.AccessibleName = resources.GetString("GradientPanelXP8.AccessibleName")
        Me.GradientPanelXP8.Anchor = CType(resources.GetObject("GradientPanelXP8.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP8.AutoScroll = CType(resources.GetObject("GradientPanelXP8.AutoScroll"), Boolean)
        Me.GradientPanelXP8.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP8.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP8.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP8.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP8.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP8.BackgroundImage = CType(resources.GetObject("GradientPanelXP8.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP8.Dock = CType(resources.GetObject("GradientPanelXP8.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP8.Enabled = CType(resources.GetObject("GradientPanelXP8.Enabled"), Boolean)
        Me.GradientPanelXP8.Font = CType(resources.GetObject("GradientPanelXP8.Font"), System.Drawing.Font)
        Me.GradientPanelXP8.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP8.ImeMode = CType(resources.GetObject("GradientPanelXP8.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP8.Location = CType(resources.GetObject("GradientPanelXP8.Location"), System.Drawing.Point)
        Me.GradientPanelXP8.Name = "GradientPanelXP8"
        Me.GradientPanelXP8.RightToLeft = CType(resources.GetObject("GradientPanelXP8.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP8.Size = CType(resources.GetObject("GradientPanelXP8.Size"), System.Drawing.Size)
        Me.GradientPanelXP8.TabIndex = CType(resources.GetObject("GradientPanelXP8.TabIndex"), Integer)
        Me.GradientPanelXP8.Text = resources.GetString("GradientPanelXP8.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP8, resources.GetString("GradientPanelXP8.ToolTip"))
        Me.GradientPanelXP8.Visible = CType(resources.GetObject("GradientPanelXP8.Visible"), Boolean)
        '
        'MainPanel
        '
        Me.MainPanel.AccessibleDescription = resources.GetString("MainPanel.AccessibleDescription")
        Me.MainPanel.AccessibleName = resources.GetString("MainPanel.AccessibleName")
        Me.MainPanel.Anchor = CType(resources.GetObject("MainPanel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.MainPanel.AutoScroll = CType(resources.GetObject("MainPanel.AutoScroll"), Boolean)
        Me.MainPanel.AutoScrollMargin = CType(resources.GetObject("MainPanel.AutoScrollMargin"), System.Drawing.Size)
        Me.MainPanel.AutoScrollMinSize = CType(resources.GetObject("MainPanel.AutoScrollMinSize"), System.Drawing.Size)
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MainPanel.BackgroundImage = CType(resources.GetObject("MainPanel.BackgroundImage"), System.Drawing.Image)
        Me.MainPanel.Controls.Add(Me.GraphPanel)
        Me.MainPanel.Controls.Add(Me.TestPanel)
        Me.MainPanel.Controls.Add(Me.PaperPanel)
        Me.MainPanel.Controls.Add(Me.DocPanel)
        Me.MainPanel.Controls.Add(Me.PanelSeparator)
        Me.MainPanel.Dock = CType(resources.GetObject("MainPanel.Dock"), System.Windows.Forms.DockStyle)
        Me.MainPanel.Enabled = CType(resources.GetObject("MainPanel.Enabled"), Boolean)
        Me.MainPanel.Font = CType(resources.GetObject("MainPanel.Font"), System.Drawing.Font)
        Me.MainPanel.ImeMode = CType(resources.GetObject("MainPanel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.MainPanel.Location = CType(resources.GetObject("MainPanel.Location"), System.Drawing.Point)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.RightToLeft = CType(resources.GetObject("MainPanel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.MainPanel.Size = CType(resources.GetObject("MainPanel.Size"), System.Drawing.Size)
        Me.MainPanel.TabIndex = CType(resources.GetObject("MainPanel.TabIndex"), Integer)
        Me.MainPanel.Text = resources.GetString("MainPanel.Text")
        Me.ToolTip1.SetToolTip(Me.MainPanel, resources.GetString("MainPanel.ToolTip"))
        Me.MainPanel.Visible = CType(resources.GetObject("MainPanel.Visible"), Boolean)
        '
        'GraphPanel
        '
        Me.GraphPanel.AccessibleDescription = resources.GetString("GraphPanel.AccessibleDescription")
        Me.GraphPanel.AccessibleName = resources.GetString("GraphPanel.AccessibleName")
        Me.GraphPanel.Anchor = CType(resources.GetObject("GraphPanel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GraphPanel.AutoScroll = CType(resources.GetObject("GraphPanel.AutoScroll"), Boolean)
        Me.GraphPanel.AutoScrollMargin = CType(resources.GetObject("GraphPanel.AutoScrollMargin"), System.Drawing.Size)
        Me.GraphPanel.AutoScrollMinSize = CType(resources.GetObject("GraphPanel.AutoScrollMinSize"), System.Drawing.Size)
        Me.GraphPanel.BackColor1 = System.Drawing.SystemColors.Control
        Me.GraphPanel.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.GraphPanel.BackgroundImage = CType(resources.GetObject("GraphPanel.BackgroundImage"), System.Drawing.Image)
        Me.GraphPanel.Controls.Add(Me.ExampleButton2)
        Me.GraphPanel.Controls.Add(Me.InsertButton3)
        Me.GraphPanel.Controls.Add(Me.GradientPanelXP22)
        Me.GraphPanel.Controls.Add(Me.GradientPanelXP21)
        Me.GraphPanel.Controls.Add(Me.ResetButton)
        Me.GraphPanel.Controls.Add(Me.EraseButton4)
        Me.GraphPanel.Controls.Add(Me.ZoomoutButton)
        Me.GraphPanel.Controls.Add(Me.ZoominButton)
        Me.GraphPanel.Controls.Add(Me.RefreshButton2)
        Me.GraphPanel.Dock = CType(resources.GetObject("GraphPanel.Dock"), System.Windows.Forms.DockStyle)
        Me.GraphPanel.Enabled = CType(resources.GetObject("GraphPanel.Enabled"), Boolean)
        Me.GraphPanel.Font = CType(resources.GetObject("GraphPanel.Font"), System.Drawing.Font)
        Me.GraphPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GraphPanel.ImeMode = CType(resources.GetObject("GraphPanel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GraphPanel.Location = CType(resources.GetObject("GraphPanel.Location"), System.Drawing.Point)
        Me.GraphPanel.Name = "GraphPanel"
        Me.GraphPanel.RightToLeft = CType(resources.GetObject("GraphPanel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GraphPanel.Size = CType(resources.GetObject("GraphPanel.Size"), System.Drawing.Size)
        Me.GraphPanel.TabIndex = CType(resources.GetObject("GraphPanel.TabIndex"), Integer)
        Me.GraphPanel.Text = resources.GetString("GraphPanel.Text")
        Me.ToolTip1.SetToolTip(Me.GraphPanel, resources.GetString("GraphPanel.ToolTip"))
        Me.GraphPanel.Visible = CType(resources.GetObject("GraphPanel.Visible"), Boolean)
        '
        'ExampleButton2
        '
        Me.ExampleButton2.AccessibleDescription = resources.GetString("ExampleButton2.AccessibleDescription")
        Me.ExampleButton2.AccessibleName = resources.GetString("ExampleButton2.AccessibleName")
        Me.ExampleButton2.Anchor = CType(resources.GetObject("ExampleButton2.Anchor"), System.Windows.Forms.AnchorStyles)
    End Sub

#End Region
End Class
