Partial Class frmMainSolved
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        Me.PanelSeparator.AccessibleName = resources.GetString("PanelSeparator.AccessibleName")
        Me.PanelSeparator.Anchor = CType(resources.GetObject("PanelSeparator.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PanelSeparator.AutoScroll = CType(resources.GetObject("PanelSeparator.AutoScroll"), Boolean)
        Me.PanelSeparator.AutoScrollMargin = CType(resources.GetObject("PanelSeparator.AutoScrollMargin"), System.Drawing.Size)
        Me.PanelSeparator.AutoScrollMinSize = CType(resources.GetObject("PanelSeparator.AutoScrollMinSize"), System.Drawing.Size)
        Me.PanelSeparator.BackgroundImage = CType(resources.GetObject("PanelSeparator.BackgroundImage"), System.Drawing.Image)
        Me.PanelSeparator.Controls.Add(Me.GradientPanelXP12)
        Me.PanelSeparator.Dock = CType(resources.GetObject("PanelSeparator.Dock"), System.Windows.Forms.DockStyle)
        Me.PanelSeparator.Enabled = CType(resources.GetObject("PanelSeparator.Enabled"), Boolean)
        Me.PanelSeparator.Font = CType(resources.GetObject("PanelSeparator.Font"), System.Drawing.Font)
        Me.PanelSeparator.ImeMode = CType(resources.GetObject("PanelSeparator.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PanelSeparator.Location = CType(resources.GetObject("PanelSeparator.Location"), System.Drawing.Point)
        Me.PanelSeparator.Name = "PanelSeparator"
        Me.PanelSeparator.RightToLeft = CType(resources.GetObject("PanelSeparator.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PanelSeparator.Size = CType(resources.GetObject("PanelSeparator.Size"), System.Drawing.Size)
        Me.PanelSeparator.TabIndex = CType(resources.GetObject("PanelSeparator.TabIndex"), Integer)
        Me.PanelSeparator.Text = resources.GetString("PanelSeparator.Text")
        Me.ToolTip1.SetToolTip(Me.PanelSeparator, resources.GetString("PanelSeparator.ToolTip"))
        Me.PanelSeparator.Visible = CType(resources.GetObject("PanelSeparator.Visible"), Boolean)
        Me.GradientPanelXP12.AccessibleDescription = resources.GetString("GradientPanelXP12.AccessibleDescription")
        Me.GradientPanelXP12.AccessibleName = resources.GetString("GradientPanelXP12.AccessibleName")
        Me.GradientPanelXP12.Anchor = CType(resources.GetObject("GradientPanelXP12.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GradientPanelXP12.AutoScroll = CType(resources.GetObject("GradientPanelXP12.AutoScroll"), Boolean)
        Me.GradientPanelXP12.AutoScrollMargin = CType(resources.GetObject("GradientPanelXP12.AutoScrollMargin"), System.Drawing.Size)
        Me.GradientPanelXP12.AutoScrollMinSize = CType(resources.GetObject("GradientPanelXP12.AutoScrollMinSize"), System.Drawing.Size)
        Me.GradientPanelXP12.BackColor1 = System.Drawing.SystemColors.ControlDark
        Me.GradientPanelXP12.BackColor2 = System.Drawing.SystemColors.Control
        Me.GradientPanelXP12.BackgroundImage = CType(resources.GetObject("GradientPanelXP12.BackgroundImage"), System.Drawing.Image)
        Me.GradientPanelXP12.Dock = CType(resources.GetObject("GradientPanelXP12.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanelXP12.Enabled = CType(resources.GetObject("GradientPanelXP12.Enabled"), Boolean)
        Me.GradientPanelXP12.Font = CType(resources.GetObject("GradientPanelXP12.Font"), System.Drawing.Font)
        Me.GradientPanelXP12.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GradientPanelXP12.ImeMode = CType(resources.GetObject("GradientPanelXP12.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GradientPanelXP12.Location = CType(resources.GetObject("GradientPanelXP12.Location"), System.Drawing.Point)
        Me.GradientPanelXP12.Name = "GradientPanelXP12"
        Me.GradientPanelXP12.RightToLeft = CType(resources.GetObject("GradientPanelXP12.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GradientPanelXP12.Size = CType(resources.GetObject("GradientPanelXP12.Size"), System.Drawing.Size)
        Me.GradientPanelXP12.TabIndex = CType(resources.GetObject("GradientPanelXP12.TabIndex"), Integer)
        Me.GradientPanelXP12.Text = resources.GetString("GradientPanelXP12.Text")
        Me.ToolTip1.SetToolTip(Me.GradientPanelXP12, resources.GetString("GradientPanelXP12.ToolTip"))
        Me.GradientPanelXP12.Visible = CType(resources.GetObject("GradientPanelXP12.Visible"), Boolean)
        Me.WoodImage.AccessibleDescription = resources.GetString("WoodImage.AccessibleDescription")
        Me.WoodImage.AccessibleName = resources.GetString("WoodImage.AccessibleName")
        Me.WoodImage.Anchor = CType(resources.GetObject("WoodImage.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.WoodImage.BackgroundImage = CType(resources.GetObject("WoodImage.BackgroundImage"), System.Drawing.Image)
        Me.WoodImage.Dock = CType(resources.GetObject("WoodImage.Dock"), System.Windows.Forms.DockStyle)
        Me.WoodImage.Enabled = CType(resources.GetObject("WoodImage.Enabled"), Boolean)
        Me.WoodImage.Font = CType(resources.GetObject("WoodImage.Font"), System.Drawing.Font)
        Me.WoodImage.Image = CType(resources.GetObject("WoodImage.Image"), System.Drawing.Image)
        Me.WoodImage.ImeMode = CType(resources.GetObject("WoodImage.ImeMode"), System.Windows.Forms.ImeMode)
        Me.WoodImage.Location = CType(resources.GetObject("WoodImage.Location"), System.Drawing.Point)
        Me.WoodImage.Name = "WoodImage"
        Me.WoodImage.RightToLeft = CType(resources.GetObject("WoodImage.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.WoodImage.Size = CType(resources.GetObject("WoodImage.Size"), System.Drawing.Size)
        Me.WoodImage.SizeMode = CType(resources.GetObject("WoodImage.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.WoodImage.TabIndex = CType(resources.GetObject("WoodImage.TabIndex"), Integer)
        Me.WoodImage.TabStop = False
        Me.WoodImage.Text = resources.GetString("WoodImage.Text")
        Me.ToolTip1.SetToolTip(Me.WoodImage, resources.GetString("WoodImage.ToolTip"))
        Me.WoodImage.Visible = CType(resources.GetObject("WoodImage.Visible"), Boolean)
        Me.OpenFileDialog1.Filter = resources.GetString("OpenFileDialog1.Filter")
        Me.OpenFileDialog1.Title = resources.GetString("OpenFileDialog1.Title")
        Me.SaveFileDialog1.Filter = resources.GetString("SaveFileDialog1.Filter")
        Me.SaveFileDialog1.Title = resources.GetString("SaveFileDialog1.Title")
        Me.Timer1.Interval = 750
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = CType(resources.GetObject("ImageList1.ImageSize"), System.Drawing.Size)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList3.ImageSize = CType(resources.GetObject("ImageList3.ImageSize"), System.Drawing.Size)
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.WoodImage)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PanelAll)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.IsMdiContainer = True
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmMainSolved"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelAll.ResumeLayout(False)
        Me.PanelGlossary.ResumeLayout(False)
        Me.GradientPanelXP2.ResumeLayout(False)
        Me.GradientPanelXP6.ResumeLayout(False)
        Me.PanelHelp.ResumeLayout(False)
        Me.GradientPanelXP4.ResumeLayout(False)
        Me.GradientPanelXP5.ResumeLayout(False)
        Me.PanelNotebook.ResumeLayout(False)
        Me.GradientPanelXP3.ResumeLayout(False)
        Me.DocPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.GraphPanel.ResumeLayout(False)
        Me.TestPanel.ResumeLayout(False)
        Me.PaperPanel.ResumeLayout(False)
        Me.PanelSeparator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
