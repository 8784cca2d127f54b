Partial Class frmBrowser
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents PanelLoad As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents BrowserPanel As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents GradientPanelXP23 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents ForwardButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents BackButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents GoButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents FlatComboBox6 As FlatComboBox.FlatComboBox
    Friend WithEvents StopButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents RefreshButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents GradientPanelXP24 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents LoadingImage As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDefault As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBrowser))
        Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser()
        Me.PanelLoad = New Lybra.Forms.Controls.GradientPanelXP()
        Me.LabelDefault = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LoadingImage = New System.Windows.Forms.PictureBox()
        Me.BrowserPanel = New Lybra.Forms.Controls.GradientPanelXP()
        Me.GradientPanelXP24 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.GradientPanelXP23 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.ForwardButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.BackButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.GoButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.FlatComboBox6 = New FlatComboBox.FlatComboBox()
        Me.StopButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.RefreshButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLoad.SuspendLayout()
        Me.BrowserPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxWebBrowser1.Enabled = True
        Me.AxWebBrowser1.Location = New System.Drawing.Point(0, 50)
        Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser1.Size = New System.Drawing.Size(896, 428)
        Me.AxWebBrowser1.TabIndex = 8
        '
        'PanelLoad
        '
        Me.PanelLoad.BackColor1 = System.Drawing.SystemColors.Control
        Me.PanelLoad.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.PanelLoad.Controls.Add(Me.LabelDefault)
        Me.PanelLoad.Controls.Add(Me.Panel1)
        Me.PanelLoad.Controls.Add(Me.LoadingImage)
        Me.PanelLoad.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelLoad.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PanelLoad.Location = New System.Drawing.Point(0, 478)
        Me.PanelLoad.Name = "PanelLoad"
        Me.PanelLoad.Size = New System.Drawing.Size(896, 24)
        Me.PanelLoad.TabIndex = 14
        Me.PanelLoad.Visible = False
        '
        'LabelDefault
        '
        Me.LabelDefault.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.LabelDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDefault.AutoSize = True
        Me.LabelDefault.BackColor = System.Drawing.Color.Transparent
        Me.LabelDefault.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.LabelDefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDefault.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.LabelDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelDefault.LinkArea = New System.Windows.Forms.LinkArea(0, 18)
        Me.LabelDefault.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LabelDefault.LinkColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LabelDefault.Location = New System.Drawing.Point(784, 5)
        Me.LabelDefault.Name = "LabelDefault"
        Me.LabelDefault.Size = New System.Drawing.Size(107, 16)
        Me.LabelDefault.TabIndex = 177
        Me.LabelDefault.TabStop = True
        Me.LabelDefault.Text = "Default Browser >>"
        Me.LabelDefault.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(896, 1)
        Me.Panel1.TabIndex = 22
        '
        'LoadingImage
        '
        Me.LoadingImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LoadingImage.BackColor = System.Drawing.Color.Transparent
        Me.LoadingImage.Image = CType(resources.GetObject("LoadingImage.Image"), System.Drawing.Image)
        Me.LoadingImage.Location = New System.Drawing.Point(423, 5)
        Me.LoadingImage.Name = "LoadingImage"
        Me.LoadingImage.Size = New System.Drawing.Size(50, 15)
        Me.LoadingImage.TabIndex = 21
        Me.LoadingImage.TabStop = False
        '
        'BrowserPanel
        '
        Me.BrowserPanel.BackColor1 = System.Drawing.SystemColors.Control
        Me.BrowserPanel.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.BrowserPanel.Controls.Add(Me.GradientPanelXP24)
        Me.BrowserPanel.Controls.Add(Me.GradientPanelXP23)
        Me.BrowserPanel.Controls.Add(Me.ForwardButton)
        Me.BrowserPanel.Controls.Add(Me.BackButton)
        Me.BrowserPanel.Controls.Add(Me.GoButton)
        Me.BrowserPanel.Controls.Add(Me.FlatComboBox6)
        Me.BrowserPanel.Controls.Add(Me.StopButton)
        Me.BrowserPanel.Controls.Add(Me.RefreshButton)
        Me.BrowserPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BrowserPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.BrowserPanel.Location = New System.Drawing.Point(0, 0)
        Me.BrowserPanel.Name = "BrowserPanel"
        Me.BrowserPanel.Size = New System.Drawing.Size(896, 50)
        Me.BrowserPanel.TabIndex = 160
        Me.BrowserPanel.Visible = False
        '
        'GradientPanelXP24
        '
        Me.GradientPanelXP24.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP24.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP24.Location = New System.Drawing.Point(309, 10)
        Me.GradientPanelXP24.Name = "GradientPanelXP24"
        Me.GradientPanelXP24.Size = New System.Drawing.Size(1, 35)
        Me.GradientPanelXP24.TabIndex = 189
        '
        'GradientPanelXP23
        '
        Me.GradientPanelXP23.BackColor1 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP23.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP23.Location = New System.Drawing.Point(157, 10)
        Me.GradientPanelXP23.Name = "GradientPanelXP23"
        Me.GradientPanelXP23.Size = New System.Drawing.Size(1, 35)
        Me.GradientPanelXP23.TabIndex = 187
        '
        'ForwardButton
        '
        Me.ForwardButton.BackColor = System.Drawing.Color.Transparent
        Me.ForwardButton.BackColor1 = System.Drawing.Color.Transparent
        Me.ForwardButton.BackColor2 = System.Drawing.Color.Transparent
        Me.ForwardButton.BorderHover = True
        Me.ForwardButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ForwardButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ForwardButton.ClickColor1 = System.Drawing.Color.White
        Me.ForwardButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ForwardButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ForwardButton.HoverColor1 = System.Drawing.Color.White
        Me.ForwardButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ForwardButton.Location = New System.Drawing.Point(74, 6)
        Me.ForwardButton.Name = "ForwardButton"
        Me.ForwardButton.Size = New System.Drawing.Size(80, 40)
        Me.ForwardButton.TabIndex = 167
        Me.ForwardButton.Text = "Forward"
        Me.ForwardButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ForwardButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.Color.Transparent
        Me.BackButton.BackColor1 = System.Drawing.Color.Transparent
        Me.BackButton.BackColor2 = System.Drawing.Color.Transparent
        Me.BackButton.BorderHover = True
        Me.BackButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BackButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BackButton.ClickColor1 = System.Drawing.Color.White
        Me.BackButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BackButton.HoverColor1 = System.Drawing.Color.White
        Me.BackButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.BackButton.Location = New System.Drawing.Point(8, 6)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(66, 40)
        Me.BackButton.TabIndex = 166
        Me.BackButton.Text = "Back"
        Me.BackButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BackButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        '
        'GoButton
        '
        Me.GoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GoButton.BackColor = System.Drawing.Color.Transparent
        Me.GoButton.BackColor1 = System.Drawing.Color.Transparent
        Me.GoButton.BackColor2 = System.Drawing.Color.Transparent
        Me.GoButton.BorderHover = True
        Me.GoButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GoButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GoButton.ClickColor1 = System.Drawing.Color.White
        Me.GoButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.GoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GoButton.HoverColor1 = System.Drawing.Color.White
        Me.GoButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GoButton.Image = CType(resources.GetObject("GoButton.Image"), System.Drawing.Image)
        Me.GoButton.Location = New System.Drawing.Point(832, 6)
        Me.GoButton.Name = "GoButton"
        Me.GoButton.Size = New System.Drawing.Size(56, 40)
        Me.GoButton.TabIndex = 172
        Me.GoButton.Text = "Go"
        Me.GoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GoButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        '
        'FlatComboBox6
        '
        Me.FlatComboBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox6.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Standard
        Me.FlatComboBox6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlatComboBox6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox6.ItemHeight = 19
        Me.FlatComboBox6.Location = New System.Drawing.Point(314, 13)
        Me.FlatComboBox6.Name = "FlatComboBox6"
        Me.FlatComboBox6.Size = New System.Drawing.Size(514, 27)
        Me.FlatComboBox6.TabIndex = 171
        '
        'StopButton
        '
        Me.StopButton.BackColor = System.Drawing.Color.Transparent
        Me.StopButton.BackColor1 = System.Drawing.Color.Transparent
        Me.StopButton.BackColor2 = System.Drawing.Color.Transparent
        Me.StopButton.BorderHover = True
        Me.StopButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.StopButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.StopButton.ClickColor1 = System.Drawing.Color.White
        Me.StopButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.StopButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StopButton.HoverColor1 = System.Drawing.Color.White
        Me.StopButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.StopButton.Image = CType(resources.GetObject("StopButton.Image"), System.Drawing.Image)
        Me.StopButton.Location = New System.Drawing.Point(162, 6)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(64, 40)
        Me.StopButton.TabIndex = 170
        Me.StopButton.Text = "Stop"
        Me.StopButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StopButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.Color.Transparent
        Me.RefreshButton.BackColor1 = System.Drawing.Color.Transparent
        Me.RefreshButton.BackColor2 = System.Drawing.Color.Transparent
        Me.RefreshButton.BorderHover = True
        Me.RefreshButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RefreshButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RefreshButton.ClickColor1 = System.Drawing.Color.White
        Me.RefreshButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RefreshButton.HoverColor1 = System.Drawing.Color.White
        Me.RefreshButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RefreshButton.Image = CType(resources.GetObject("RefreshButton.Image"), System.Drawing.Image)
        Me.RefreshButton.Location = New System.Drawing.Point(226, 6)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(80, 40)
        Me.RefreshButton.TabIndex = 169
        Me.RefreshButton.Text = "Refresh"
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RefreshButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.ClearTypeGridFit
        '
        'ImageList3
        '
        Me.ImageList3.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList3.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(24, 88)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 161
        Me.ComboBox1.Text = "ComboBox1"
        Me.ComboBox1.Visible = False
        '
        'frmBrowser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 502)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.AxWebBrowser1)
        Me.Controls.Add(Me.PanelLoad)
        Me.Controls.Add(Me.BrowserPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBrowser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Galmevex Browser"
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLoad.ResumeLayout(False)
        Me.BrowserPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
