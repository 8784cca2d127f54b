Imports Lybra

Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim Resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsert))
        'Parenthesis2
        Parenthesis2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Parenthesis2.BorderNormal = True
        Parenthesis2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Parenthesis2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Parenthesis2.ClickColor1 = System.Drawing.Color.White
        Parenthesis2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Parenthesis2.Cursor = System.Windows.Forms.Cursors.Hand
        Parenthesis2.HoverColor1 = System.Drawing.Color.White
        Parenthesis2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Parenthesis2.Image = CType(Resources.GetObject("Parenthesis2.Image"), System.Drawing.Image)
        Parenthesis2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Parenthesis2.Location = New System.Drawing.Point(222, 72)
        Parenthesis2.Name = "Parenthesis2"
        Parenthesis2.SelectedColor1 = System.Drawing.Color.White
        Parenthesis2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Parenthesis2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Parenthesis2.SelectedHoverColor2 = System.Drawing.Color.White
        Parenthesis2.Size = New System.Drawing.Size(36, 36)
        Parenthesis2.TabIndex = 298
        ToolTip1.SetToolTip(Parenthesis2, "Parenthesis")
        'SquareRoot2
        SquareRoot2.BackColor = System.Drawing.Color.Transparent
        SquareRoot2.BackColor1 = System.Drawing.Color.Transparent
        SquareRoot2.BackColor2 = System.Drawing.Color.Transparent
        SquareRoot2.BorderHover = True
        SquareRoot2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        SquareRoot2.BorderNormal = True
        SquareRoot2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        SquareRoot2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        SquareRoot2.ClickColor1 = System.Drawing.Color.White
        SquareRoot2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        SquareRoot2.Cursor = System.Windows.Forms.Cursors.Hand
        SquareRoot2.HoverColor1 = System.Drawing.Color.White
        SquareRoot2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        SquareRoot2.Image = CType(Resources.GetObject("SquareRoot2.Image"), System.Drawing.Image)
        SquareRoot2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        SquareRoot2.Location = New System.Drawing.Point(86, 72)
        SquareRoot2.Name = "SquareRoot2"
        SquareRoot2.SelectedColor1 = System.Drawing.Color.White
        SquareRoot2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SquareRoot2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SquareRoot2.SelectedHoverColor2 = System.Drawing.Color.White
        SquareRoot2.Size = New System.Drawing.Size(36, 36)
        SquareRoot2.TabIndex = 297
        ToolTip1.SetToolTip(SquareRoot2, "Square Root")
        'DegreeSymbol2
        DegreeSymbol2.BackColor = System.Drawing.Color.Transparent
        DegreeSymbol2.BackColor1 = System.Drawing.Color.Transparent
        DegreeSymbol2.BackColor2 = System.Drawing.Color.Transparent
        DegreeSymbol2.BorderHover = True
        DegreeSymbol2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        DegreeSymbol2.BorderNormal = True
        DegreeSymbol2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        DegreeSymbol2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        DegreeSymbol2.ClickColor1 = System.Drawing.Color.White
        DegreeSymbol2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        DegreeSymbol2.Cursor = System.Windows.Forms.Cursors.Hand
        DegreeSymbol2.HoverColor1 = System.Drawing.Color.White
        DegreeSymbol2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        DegreeSymbol2.Image = CType(Resources.GetObject("DegreeSymbol2.Image"), System.Drawing.Image)
        DegreeSymbol2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        DegreeSymbol2.Location = New System.Drawing.Point(366, 24)
        DegreeSymbol2.Name = "DegreeSymbol2"
        DegreeSymbol2.SelectedColor1 = System.Drawing.Color.White
        DegreeSymbol2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        DegreeSymbol2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        DegreeSymbol2.SelectedHoverColor2 = System.Drawing.Color.White
        DegreeSymbol2.Size = New System.Drawing.Size(36, 36)
        DegreeSymbol2.TabIndex = 296
        ToolTip1.SetToolTip(DegreeSymbol2, "Degree Symbol")
        'DivisionSymbol2
        DivisionSymbol2.BackColor = System.Drawing.Color.Transparent
        DivisionSymbol2.BackColor1 = System.Drawing.Color.Transparent
        DivisionSymbol2.BackColor2 = System.Drawing.Color.Transparent
        DivisionSymbol2.BorderHover = True
        DivisionSymbol2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        DivisionSymbol2.BorderNormal = True
        DivisionSymbol2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        DivisionSymbol2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        DivisionSymbol2.ClickColor1 = System.Drawing.Color.White
        DivisionSymbol2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        DivisionSymbol2.Cursor = System.Windows.Forms.Cursors.Hand
        DivisionSymbol2.HoverColor1 = System.Drawing.Color.White
        DivisionSymbol2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        DivisionSymbol2.Image = CType(Resources.GetObject("DivisionSymbol2.Image"), System.Drawing.Image)
        DivisionSymbol2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        DivisionSymbol2.Location = New System.Drawing.Point(414, 24)
        DivisionSymbol2.Name = "DivisionSymbol2"
        DivisionSymbol2.SelectedColor1 = System.Drawing.Color.White
        DivisionSymbol2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        DivisionSymbol2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        DivisionSymbol2.SelectedHoverColor2 = System.Drawing.Color.White
        DivisionSymbol2.Size = New System.Drawing.Size(36, 36)
        DivisionSymbol2.TabIndex = 295
        ToolTip1.SetToolTip(DivisionSymbol2, "Division Symbol")
        'Arrow
        Arrow.BackColor = System.Drawing.Color.Transparent
        Arrow.BackColor1 = System.Drawing.Color.Transparent
        Arrow.BackColor2 = System.Drawing.Color.Transparent
        Arrow.BorderHover = True
        Arrow.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Arrow.BorderNormal = True
        Arrow.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Arrow.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Arrow.ClickColor1 = System.Drawing.Color.White
        Arrow.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Arrow.Cursor = System.Windows.Forms.Cursors.Hand
        Arrow.HoverColor1 = System.Drawing.Color.White
        Arrow.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Arrow.Image = CType(Resources.GetObject("Arrow.Image"), System.Drawing.Image)
        Arrow.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Arrow.Location = New System.Drawing.Point(222, 24)
        Arrow.Name = "Arrow"
        Arrow.SelectedColor1 = System.Drawing.Color.White
        Arrow.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Arrow.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Arrow.SelectedHoverColor2 = System.Drawing.Color.White
        Arrow.Size = New System.Drawing.Size(36, 36)
        Arrow.TabIndex = 294
        ToolTip1.SetToolTip(Arrow, "Arrow")
        'Avogadro
        Avogadro.BackColor = System.Drawing.Color.Transparent
        Avogadro.BackColor1 = System.Drawing.Color.Transparent
        Avogadro.BackColor2 = System.Drawing.Color.Transparent
        Avogadro.BorderHover = True
        Avogadro.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Avogadro.BorderNormal = True
        Avogadro.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Avogadro.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Avogadro.ClickColor1 = System.Drawing.Color.White
        Avogadro.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Avogadro.Cursor = System.Windows.Forms.Cursors.Hand
        Avogadro.HoverColor1 = System.Drawing.Color.White
        Avogadro.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Avogadro.Image = CType(Resources.GetObject("Avogadro.Image"), System.Drawing.Image)
        Avogadro.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Avogadro.Location = New System.Drawing.Point(86, 24)
        Avogadro.Name = "Avogadro"
        Avogadro.SelectedColor1 = System.Drawing.Color.White
        Avogadro.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Avogadro.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Avogadro.SelectedHoverColor2 = System.Drawing.Color.White
        Avogadro.Size = New System.Drawing.Size(76, 36)
        Avogadro.TabIndex = 293
        ToolTip1.SetToolTip(Avogadro, "Avogadro's Number")
        'SubValue2
        SubValue2.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        SubValue2.BorderStyle = System.Windows.Forms.BorderStyle.None
        SubValue2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        SubValue2.ForeColor = System.Drawing.Color.White
        SubValue2.Location = New System.Drawing.Point(194, 41)
        SubValue2.MaxLength = 2
        SubValue2.Name = "SubValue2"
        SubValue2.Size = New System.Drawing.Size(12, 13)
        SubValue2.TabIndex = 292
        SubValue2.Text = "2"
        ToolTip1.SetToolTip(SubValue2, "Enter a numeric value")
        'Subscript2
        Subscript2.BackColor = System.Drawing.Color.Transparent
        Subscript2.BackColor1 = System.Drawing.Color.Transparent
        Subscript2.BackColor2 = System.Drawing.Color.Transparent
        Subscript2.BorderHover = True
        Subscript2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Subscript2.BorderNormal = True
        Subscript2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Subscript2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Subscript2.ClickColor1 = System.Drawing.Color.White
        Subscript2.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Subscript2.Cursor = System.Windows.Forms.Cursors.Hand
        Subscript2.HoverColor1 = System.Drawing.Color.White
        Subscript2.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Subscript2.Image = CType(Resources.GetObject("Subscript2.Image"), System.Drawing.Image)
        Subscript2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Subscript2.Location = New System.Drawing.Point(174, 24)
        Subscript2.Name = "Subscript2"
        Subscript2.SelectedColor1 = System.Drawing.Color.White
        Subscript2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Subscript2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Subscript2.SelectedHoverColor2 = System.Drawing.Color.White
        Subscript2.Size = New System.Drawing.Size(36, 36)
        Subscript2.TabIndex = 291
        ToolTip1.SetToolTip(Subscript2, "Subscript")
        'GradientPanelXP1
        GradientPanelXP1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GradientPanelXP1.BackColor = System.Drawing.SystemColors.Control
        GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        GradientPanelXP1.Controls.Add(Panel8)
        GradientPanelXP1.Controls.Add(Panel7)
        GradientPanelXP1.Controls.Add(WordTab)
        GradientPanelXP1.Controls.Add(SymbolsTab)
        GradientPanelXP1.Controls.Add(PeriodicTab)
        GradientPanelXP1.Controls.Add(Panel10)
        GradientPanelXP1.Controls.Add(Panel11)
        GradientPanelXP1.Controls.Add(Panel12)
        GradientPanelXP1.Controls.Add(Panel13)
        GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        GradientPanelXP1.Name = "GradientPanelXP1"
        GradientPanelXP1.Size = New System.Drawing.Size(492, 36)
        GradientPanelXP1.TabIndex = 442
        'Panel8
        Panel8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Panel8.BackColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Panel8.Location = New System.Drawing.Point(491, 0)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(1, 36)
        Panel8.TabIndex = 251
        'Panel7
        Panel7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Panel7.BackColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Panel7.Location = New System.Drawing.Point(0, 0)
        Panel7.Name = "Panel7"
        Panel7.Size = New System.Drawing.Size(1, 36)
        Panel7.TabIndex = 250
        'WordTab
        WordTab.Anchor = System.Windows.Forms.AnchorStyles.Top
        WordTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.BorderHoverColor = System.Drawing.Color.White
        WordTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        WordTab.BorderSelectedColor = System.Drawing.Color.White
        WordTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.ClickColor2 = System.Drawing.Color.White
        WordTab.Cursor = System.Windows.Forms.Cursors.Hand
        WordTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        WordTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        WordTab.HoverColor1 = System.Drawing.Color.White
        WordTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        WordTab.Location = New System.Drawing.Point(326, 12)
        WordTab.Name = "WordTab"
        WordTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.SelectedColor2 = System.Drawing.Color.White
        WordTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        WordTab.SelectedHoverColor2 = System.Drawing.Color.White
        WordTab.Size = New System.Drawing.Size(120, 24)
        WordTab.TabIndex = 246
        WordTab.Text = "Word Problems"
        'SymbolsTab
        SymbolsTab.Anchor = System.Windows.Forms.AnchorStyles.Top
        SymbolsTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.BorderHoverColor = System.Drawing.Color.White
        SymbolsTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        SymbolsTab.BorderSelectedColor = System.Drawing.Color.White
        SymbolsTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.ClickColor2 = System.Drawing.Color.White
        SymbolsTab.Cursor = System.Windows.Forms.Cursors.Hand
        SymbolsTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        SymbolsTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        SymbolsTab.HoverColor1 = System.Drawing.Color.White
        SymbolsTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        SymbolsTab.Location = New System.Drawing.Point(186, 12)
        SymbolsTab.Name = "SymbolsTab"
        SymbolsTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.SelectedColor2 = System.Drawing.Color.White
        SymbolsTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        SymbolsTab.SelectedHoverColor2 = System.Drawing.Color.White
        SymbolsTab.Size = New System.Drawing.Size(120, 24)
        SymbolsTab.TabIndex = 245
        SymbolsTab.Text = "Symbols/Notations"
        'PeriodicTab
        PeriodicTab.Anchor = System.Windows.Forms.AnchorStyles.Top
        PeriodicTab.BackColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.BorderHoverColor = System.Drawing.Color.White
        PeriodicTab.BorderNormalColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        PeriodicTab.BorderSelectedColor = System.Drawing.Color.White
        PeriodicTab.ClickColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.ClickColor2 = System.Drawing.Color.White
        PeriodicTab.Cursor = System.Windows.Forms.Cursors.Hand
        PeriodicTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        PeriodicTab.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        PeriodicTab.HoverColor1 = System.Drawing.Color.White
        PeriodicTab.HoverColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.HoverForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        PeriodicTab.Location = New System.Drawing.Point(46, 12)
        PeriodicTab.Name = "PeriodicTab"
        PeriodicTab.SelectedColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.SelectedColor2 = System.Drawing.Color.White
        PeriodicTab.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        PeriodicTab.SelectedHoverColor2 = System.Drawing.Color.White
        PeriodicTab.Size = New System.Drawing.Size(120, 24)
        PeriodicTab.TabIndex = 244
        PeriodicTab.Text = "Periodic Table"
        'Panel10
        Panel10.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Panel10.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel10.Location = New System.Drawing.Point(0, 35)
        Panel10.Name = "Panel10"
        Panel10.Size = New System.Drawing.Size(492, 1)
        Panel10.TabIndex = 179
        'Panel11
        Panel11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Panel11.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Panel11.Location = New System.Drawing.Point(45, 11)
        Panel11.Name = "Panel11"
        Panel11.Size = New System.Drawing.Size(122, 24)
        Panel11.TabIndex = 247
        'Panel12
        Panel12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Panel12.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Panel12.Location = New System.Drawing.Point(185, 11)
        Panel12.Name = "Panel12"
        Panel12.Size = New System.Drawing.Size(122, 24)
        Panel12.TabIndex = 248
        'Panel13
        Panel13.Anchor = System.Windows.Forms.AnchorStyles.Top
        Panel13.BackColor = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Panel13.Location = New System.Drawing.Point(325, 11)
        Panel13.Name = "Panel13"
        Panel13.Size = New System.Drawing.Size(122, 24)
        Panel13.TabIndex = 249
        'Label5
        Label5.AutoSize = True
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Label5.Location = New System.Drawing.Point(8, 293)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(85, 16)
        Label5.TabIndex = 435
        Label5.Text = "* ( ) = Estimates"
        'Panel6
        Panel6.BackColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Panel6.Location = New System.Drawing.Point(96, 285)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(29, 1)
        Panel6.TabIndex = 434
        'Panel5
        Panel5.BackColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Panel5.Location = New System.Drawing.Point(95, 248)
        Panel5.Name = "Panel5"
        Panel5.Size = New System.Drawing.Size(1, 38)
        Panel5.TabIndex = 433
        'Label4
        Label4.AutoSize = True
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Label4.Location = New System.Drawing.Point(208, 104)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(119, 16)
        Label4.TabIndex = 432
        Label4.Text = "Average Atomic Mass*"
        'Label3
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.Color.Transparent
        Label3.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Label3.Location = New System.Drawing.Point(208, 90)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(79, 16)
        Label3.TabIndex = 431
        Label3.Text = "Element Name"
        'Label2
        Label2.AutoSize = True
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Label2.Location = New System.Drawing.Point(208, 71)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(87, 16)
        Label2.TabIndex = 430
        Label2.Text = "Element Symbol"
        'Label1
        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Label1.Location = New System.Drawing.Point(208, 52)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(82, 16)
        Label1.TabIndex = 429
        Label1.Text = "Atomic Number"
        'Panel4
        Panel4.BackColor = System.Drawing.Color.FromArgb(CType(116, Byte), CType(160, Byte), CType(232, Byte))
        Panel4.Location = New System.Drawing.Point(184, 96)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(24, 1)
        Panel4.TabIndex = 428
        'Panel3
        Panel3.BackColor = System.Drawing.Color.FromArgb(CType(116, Byte), CType(160, Byte), CType(232, Byte))
        Panel3.Location = New System.Drawing.Point(184, 110)
        Panel3.Name = "Panel3"
        Panel3.Size = New System.Drawing.Size(24, 1)
        Panel3.TabIndex = 427
        'Panel2
        Panel2.BackColor = System.Drawing.Color.FromArgb(CType(116, Byte), CType(160, Byte), CType(232, Byte))
        Panel2.Location = New System.Drawing.Point(168, 77)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(40, 1)
        Panel2.TabIndex = 426
        'Panel1
        Panel1.BackColor = System.Drawing.Color.FromArgb(CType(116, Byte), CType(160, Byte), CType(232, Byte))
        Panel1.Location = New System.Drawing.Point(168, 58)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(40, 1)
        Panel1.TabIndex = 425
        'ElemInfo
        ElemInfo.BackColor1 = System.Drawing.Color.White
        ElemInfo.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        ElemInfo.Border = True
        ElemInfo.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        ElemInfo.Controls.Add(ElemNum)
        ElemInfo.Controls.Add(ElemName)
        ElemInfo.Controls.Add(ElemWeight)
        ElemInfo.Controls.Add(ElemAbbrev)
        ElemInfo.Location = New System.Drawing.Point(112, 48)
        ElemInfo.Name = "ElemInfo"
        ElemInfo.Size = New System.Drawing.Size(80, 72)
        ElemInfo.TabIndex = 424
        'ElemNum
        ElemNum.BackColor = System.Drawing.Color.Transparent
        ElemNum.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        ElemNum.Location = New System.Drawing.Point(0, 3)
        ElemNum.Name = "ElemNum"
        ElemNum.Size = New System.Drawing.Size(80, 16)
        ElemNum.TabIndex = 420
        ElemNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ElemName
        ElemName.BackColor = System.Drawing.Color.Transparent
        ElemName.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        ElemName.Location = New System.Drawing.Point(0, 41)
        ElemName.Name = "ElemName"
        ElemName.Size = New System.Drawing.Size(80, 16)
        ElemName.TabIndex = 421
        ElemName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ElemWeight
        ElemWeight.BackColor = System.Drawing.Color.Transparent
        ElemWeight.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        ElemWeight.Location = New System.Drawing.Point(0, 55)
        ElemWeight.Name = "ElemWeight"
        ElemWeight.Size = New System.Drawing.Size(80, 16)
        ElemWeight.TabIndex = 422
        ElemWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ElemAbbrev
        ElemAbbrev.BackColor = System.Drawing.Color.Transparent
        ElemAbbrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ElemAbbrev.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        ElemAbbrev.Location = New System.Drawing.Point(0, 15)
        ElemAbbrev.Name = "ElemAbbrev"
        ElemAbbrev.Size = New System.Drawing.Size(80, 28)
        ElemAbbrev.TabIndex = 423
        ElemAbbrev.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Lu
        Lu.BackColor = System.Drawing.Color.Transparent
        Lu.BackColor1 = System.Drawing.Color.Transparent
        Lu.BackColor2 = System.Drawing.Color.Transparent
        Lu.BorderHover = True
        Lu.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Lu.BorderNormal = True
        Lu.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Lu.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Lu.ClickColor1 = System.Drawing.Color.White
        Lu.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Lu.Cursor = System.Windows.Forms.Cursors.Hand
        Lu.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Lu.HoverColor1 = System.Drawing.Color.White
        Lu.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Lu.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Lu.Location = New System.Drawing.Point(501, 256)
        Lu.Name = "Lu"
        Lu.SelectedColor1 = System.Drawing.Color.White
        Lu.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Lu.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Lu.SelectedHoverColor2 = System.Drawing.Color.White
        Lu.Size = New System.Drawing.Size(30, 30)
        Lu.TabIndex = 419
        Lu.Text = "Lu"
        ToolTip1.SetToolTip(Lu, "Lutetium")
        'Lr
        Lr.BackColor = System.Drawing.Color.Transparent
        Lr.BackColor1 = System.Drawing.Color.Transparent
        Lr.BackColor2 = System.Drawing.Color.Transparent
        Lr.BorderHover = True
        Lr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Lr.BorderNormal = True
        Lr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Lr.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Lr.ClickColor1 = System.Drawing.Color.White
        Lr.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Lr.Cursor = System.Windows.Forms.Cursors.Hand
        Lr.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Lr.HoverColor1 = System.Drawing.Color.White
        Lr.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Lr.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Lr.Location = New System.Drawing.Point(501, 285)
        Lr.Name = "Lr"
        Lr.SelectedColor1 = System.Drawing.Color.White
        Lr.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Lr.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Lr.SelectedHoverColor2 = System.Drawing.Color.White
        Lr.Size = New System.Drawing.Size(30, 30)
        Lr.TabIndex = 418
        Lr.Text = "Lr"
        ToolTip1.SetToolTip(Lr, "Lawrencium")
        'Bk
        Bk.BackColor = System.Drawing.Color.Transparent
        Bk.BackColor1 = System.Drawing.Color.Transparent
        Bk.BackColor2 = System.Drawing.Color.Transparent
        Bk.BorderHover = True
        Bk.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Bk.BorderNormal = True
        Bk.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Bk.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Bk.ClickColor1 = System.Drawing.Color.White
        Bk.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Bk.Cursor = System.Windows.Forms.Cursors.Hand
        Bk.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Bk.HoverColor1 = System.Drawing.Color.White
        Bk.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Bk.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Bk.Location = New System.Drawing.Point(327, 285)
        Bk.Name = "Bk"
        Bk.SelectedColor1 = System.Drawing.Color.White
        Bk.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Bk.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Bk.SelectedHoverColor2 = System.Drawing.Color.White
        Bk.Size = New System.Drawing.Size(30, 30)
        Bk.TabIndex = 417
        Bk.Text = "Bk"
        ToolTip1.SetToolTip(Bk, "Berkelium")
        'Cm
        Cm.BackColor = System.Drawing.Color.Transparent
        Cm.BackColor1 = System.Drawing.Color.Transparent
        Cm.BackColor2 = System.Drawing.Color.Transparent
        Cm.BorderHover = True
        Cm.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Cm.BorderNormal = True
        Cm.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Cm.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Cm.ClickColor1 = System.Drawing.Color.White
        Cm.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Cm.Cursor = System.Windows.Forms.Cursors.Hand
        Cm.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Cm.HoverColor1 = System.Drawing.Color.White
        Cm.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Cm.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Cm.Location = New System.Drawing.Point(298, 285)
        Cm.Name = "Cm"
        Cm.SelectedColor1 = System.Drawing.Color.White
        Cm.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Cm.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Cm.SelectedHoverColor2 = System.Drawing.Color.White
        Cm.Size = New System.Drawing.Size(30, 30)
        Cm.TabIndex = 416
        Cm.Text = "Cm"
        ToolTip1.SetToolTip(Cm, "Curium")
        'Am
        Am.BackColor = System.Drawing.Color.Transparent
        Am.BackColor1 = System.Drawing.Color.Transparent
        Am.BackColor2 = System.Drawing.Color.Transparent
        Am.BorderHover = True
        Am.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Am.BorderNormal = True
        Am.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Am.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Am.ClickColor1 = System.Drawing.Color.White
        Am.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Am.Cursor = System.Windows.Forms.Cursors.Hand
        Am.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Am.HoverColor1 = System.Drawing.Color.White
        Am.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Am.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Am.Location = New System.Drawing.Point(269, 285)
        Am.Name = "Am"
        Am.SelectedColor1 = System.Drawing.Color.White
        Am.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Am.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Am.SelectedHoverColor2 = System.Drawing.Color.White
        Am.Size = New System.Drawing.Size(30, 30)
        Am.TabIndex = 415
        Am.Text = "Am"
        ToolTip1.SetToolTip(Am, "Americium")
        'Cf
        Cf.BackColor = System.Drawing.Color.Transparent
        Cf.BackColor1 = System.Drawing.Color.Transparent
        Cf.BackColor2 = System.Drawing.Color.Transparent
        Cf.BorderHover = True
        Cf.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Cf.BorderNormal = True
        Cf.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Cf.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Cf.ClickColor1 = System.Drawing.Color.White
        Cf.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Cf.Cursor = System.Windows.Forms.Cursors.Hand
        Cf.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Cf.HoverColor1 = System.Drawing.Color.White
        Cf.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Cf.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Cf.Location = New System.Drawing.Point(356, 285)
        Cf.Name = "Cf"
        Cf.SelectedColor1 = System.Drawing.Color.White
        Cf.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Cf.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Cf.SelectedHoverColor2 = System.Drawing.Color.White
        Cf.Size = New System.Drawing.Size(30, 30)
        Cf.TabIndex = 414
        Cf.Text = "Cf"
        ToolTip1.SetToolTip(Cf, "Californium")
        'Dy
        Dy.BackColor = System.Drawing.Color.Transparent
        Dy.BackColor1 = System.Drawing.Color.Transparent
        Dy.BackColor2 = System.Drawing.Color.Transparent
        Dy.BorderHover = True
        Dy.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Dy.BorderNormal = True
        Dy.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Dy.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Dy.ClickColor1 = System.Drawing.Color.White
        Dy.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Dy.Cursor = System.Windows.Forms.Cursors.Hand
        Dy.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Dy.HoverColor1 = System.Drawing.Color.White
        Dy.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Dy.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Dy.Location = New System.Drawing.Point(356, 256)
        Dy.Name = "Dy"
        Dy.SelectedColor1 = System.Drawing.Color.White
        Dy.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Dy.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Dy.SelectedHoverColor2 = System.Drawing.Color.White
        Dy.Size = New System.Drawing.Size(30, 30)
        Dy.TabIndex = 413
        Dy.Text = "Dy"
        ToolTip1.SetToolTip(Dy, "Dysprosium")
        'Yb
        Yb.BackColor = System.Drawing.Color.Transparent
        Yb.BackColor1 = System.Drawing.Color.Transparent
        Yb.BackColor2 = System.Drawing.Color.Transparent
        Yb.BorderHover = True
        Yb.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Yb.BorderNormal = True
        Yb.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Yb.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Yb.ClickColor1 = System.Drawing.Color.White
        Yb.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Yb.Cursor = System.Windows.Forms.Cursors.Hand
        Yb.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Yb.HoverColor1 = System.Drawing.Color.White
        Yb.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Yb.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Yb.Location = New System.Drawing.Point(472, 256)
        Yb.Name = "Yb"
        Yb.SelectedColor1 = System.Drawing.Color.White
        Yb.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Yb.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Yb.SelectedHoverColor2 = System.Drawing.Color.White
        Yb.Size = New System.Drawing.Size(30, 30)
        Yb.TabIndex = 412
        Yb.Text = "Yb"
        ToolTip1.SetToolTip(Yb, "Ytterbium")
        'Tm
        Tm.BackColor = System.Drawing.Color.Transparent
        Tm.BackColor1 = System.Drawing.Color.Transparent
        Tm.BackColor2 = System.Drawing.Color.Transparent
        Tm.BorderHover = True
        Tm.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Tm.BorderNormal = True
        Tm.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Tm.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Tm.ClickColor1 = System.Drawing.Color.White
        Tm.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Tm.Cursor = System.Windows.Forms.Cursors.Hand
        Tm.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Tm.HoverColor1 = System.Drawing.Color.White
        Tm.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Tm.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Tm.Location = New System.Drawing.Point(443, 256)
        Tm.Name = "Tm"
        Tm.SelectedColor1 = System.Drawing.Color.White
        Tm.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Tm.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Tm.SelectedHoverColor2 = System.Drawing.Color.White
        Tm.Size = New System.Drawing.Size(30, 30)
        Tm.TabIndex = 411
        Tm.Text = "Tm"
        ToolTip1.SetToolTip(Tm, "Thulium")
        'Er
        Er.BackColor = System.Drawing.Color.Transparent
        Er.BackColor1 = System.Drawing.Color.Transparent
        Er.BackColor2 = System.Drawing.Color.Transparent
        Er.BorderHover = True
        Er.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Er.BorderNormal = True
        Er.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Er.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Er.ClickColor1 = System.Drawing.Color.White
        Er.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Er.Cursor = System.Windows.Forms.Cursors.Hand
        Er.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Er.HoverColor1 = System.Drawing.Color.White
        Er.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Er.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Er.Location = New System.Drawing.Point(414, 256)
        Er.Name = "Er"
        Er.SelectedColor1 = System.Drawing.Color.White
        Er.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Er.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Er.SelectedHoverColor2 = System.Drawing.Color.White
        Er.Size = New System.Drawing.Size(30, 30)
        Er.TabIndex = 410
        Er.Text = "Er"
        ToolTip1.SetToolTip(Er, "Erbium")
        'Ho
        Ho.BackColor = System.Drawing.Color.Transparent
        Ho.BackColor1 = System.Drawing.Color.Transparent
        Ho.BackColor2 = System.Drawing.Color.Transparent
        Ho.BorderHover = True
        Ho.BorderHoverColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Ho.BorderNormal = True
        Ho.BorderNormalColor = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Ho.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(49, Byte), CType(106, Byte), CType(197, Byte))
        Ho.ClickColor1 = System.Drawing.Color.White
        Ho.ClickColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Ho.Cursor = System.Windows.Forms.Cursors.Hand
        Ho.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Ho.HoverColor1 = System.Drawing.Color.White
        Ho.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Ho.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Ho.Location = New System.Drawing.Point(385, 256)
        Ho.Name = "Ho"
        Ho.SelectedColor1 = System.Drawing.Color.White
        Ho.SelectedColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Ho.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(223, Byte), CType(247, Byte))
        Ho.SelectedHoverColor2 = System.Drawing.Color.White
        Ho.Size = New System.Drawing.Size(30, 30)
    End Sub

End Class
