Imports Lybra.Forms.Controls
Imports System.Resources


Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsert))
        Me.Secant.ClickColor1 = System.Drawing.Color.White
        Me.Secant.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Secant.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Secant.Font = New System.Drawing.Font("Book Antiqua", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Secant.HoverColor1 = System.Drawing.Color.White
        Me.Secant.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Secant.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Secant.Location = New System.Drawing.Point(128, 192)
        Me.Secant.Name = "Secant"
        Me.Secant.SelectedColor1 = System.Drawing.Color.White
        Me.Secant.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Secant.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Secant.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Secant.Size = New System.Drawing.Size(36, 36)
        Me.Secant.TabIndex = 304
        Me.Secant.Text = "sec"
        Me.ToolTip1.SetToolTip(Me.Secant, "Secant")
        '
        'Tangent
        '
        Me.Tangent.BackColor = System.Drawing.Color.Transparent
        Me.Tangent.BackColor1 = System.Drawing.Color.Transparent
        Me.Tangent.BackColor2 = System.Drawing.Color.Transparent
        Me.Tangent.BorderHover = True
        Me.Tangent.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Tangent.BorderNormal = True
        Me.Tangent.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Tangent.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Tangent.ClickColor1 = System.Drawing.Color.White
        Me.Tangent.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Tangent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tangent.Font = New System.Drawing.Font("Book Antiqua", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tangent.HoverColor1 = System.Drawing.Color.White
        Me.Tangent.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Tangent.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Tangent.Location = New System.Drawing.Point(88, 192)
        Me.Tangent.Name = "Tangent"
        Me.Tangent.SelectedColor1 = System.Drawing.Color.White
        Me.Tangent.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Tangent.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Tangent.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Tangent.Size = New System.Drawing.Size(36, 36)
        Me.Tangent.TabIndex = 303
        Me.Tangent.Text = "tan"
        Me.ToolTip1.SetToolTip(Me.Tangent, "Tangent")
        '
        'Cosine
        '
        Me.Cosine.BackColor = System.Drawing.Color.Transparent
        Me.Cosine.BackColor1 = System.Drawing.Color.Transparent
        Me.Cosine.BackColor2 = System.Drawing.Color.Transparent
        Me.Cosine.BorderHover = True
        Me.Cosine.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cosine.BorderNormal = True
        Me.Cosine.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cosine.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cosine.ClickColor1 = System.Drawing.Color.White
        Me.Cosine.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cosine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cosine.Font = New System.Drawing.Font("Book Antiqua", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cosine.HoverColor1 = System.Drawing.Color.White
        Me.Cosine.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cosine.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cosine.Location = New System.Drawing.Point(48, 192)
        Me.Cosine.Name = "Cosine"
        Me.Cosine.SelectedColor1 = System.Drawing.Color.White
        Me.Cosine.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cosine.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cosine.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cosine.Size = New System.Drawing.Size(36, 36)
        Me.Cosine.TabIndex = 302
        Me.Cosine.Text = "cos"
        Me.ToolTip1.SetToolTip(Me.Cosine, "Cosine")
        '
        'Sine
        '
        Me.Sine.BackColor = System.Drawing.Color.Transparent
        Me.Sine.BackColor1 = System.Drawing.Color.Transparent
        Me.Sine.BackColor2 = System.Drawing.Color.Transparent
        Me.Sine.BorderHover = True
        Me.Sine.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sine.BorderNormal = True
        Me.Sine.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sine.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sine.ClickColor1 = System.Drawing.Color.White
        Me.Sine.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sine.Font = New System.Drawing.Font("Book Antiqua", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sine.HoverColor1 = System.Drawing.Color.White
        Me.Sine.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sine.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sine.Location = New System.Drawing.Point(8, 192)
        Me.Sine.Name = "Sine"
        Me.Sine.SelectedColor1 = System.Drawing.Color.White
        Me.Sine.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sine.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sine.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sine.Size = New System.Drawing.Size(36, 36)
        Me.Sine.TabIndex = 301
        Me.Sine.Text = "sin"
        Me.ToolTip1.SetToolTip(Me.Sine, "Sine")
        '
        'IndefiniteIntegral
        '
        Me.IndefiniteIntegral.BackColor = System.Drawing.Color.Transparent
        Me.IndefiniteIntegral.BackColor1 = System.Drawing.Color.Transparent
        Me.IndefiniteIntegral.BackColor2 = System.Drawing.Color.Transparent
        Me.IndefiniteIntegral.BorderHover = True
        Me.IndefiniteIntegral.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.IndefiniteIntegral.BorderNormal = True
        Me.IndefiniteIntegral.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IndefiniteIntegral.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.IndefiniteIntegral.ClickColor1 = System.Drawing.Color.White
        Me.IndefiniteIntegral.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.IndefiniteIntegral.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IndefiniteIntegral.HoverColor1 = System.Drawing.Color.White
        Me.IndefiniteIntegral.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IndefiniteIntegral.Image = CType(resources.GetObject("IndefiniteIntegral.Image"), System.Drawing.Image)
        Me.IndefiniteIntegral.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IndefiniteIntegral.Location = New System.Drawing.Point(88, 112)
        Me.IndefiniteIntegral.Name = "IndefiniteIntegral"
        Me.IndefiniteIntegral.SelectedColor1 = System.Drawing.Color.White
        Me.IndefiniteIntegral.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.IndefiniteIntegral.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.IndefiniteIntegral.SelectedHoverColor2 = System.Drawing.Color.White
        Me.IndefiniteIntegral.Size = New System.Drawing.Size(36, 36)
        Me.IndefiniteIntegral.TabIndex = 300
        Me.ToolTip1.SetToolTip(Me.IndefiniteIntegral, "Indefinite Integral")
        '
        'DefiniteIntegral
        '
        Me.DefiniteIntegral.BackColor = System.Drawing.Color.Transparent
        Me.DefiniteIntegral.BackColor1 = System.Drawing.Color.Transparent
        Me.DefiniteIntegral.BackColor2 = System.Drawing.Color.Transparent
        Me.DefiniteIntegral.BorderHover = True
        Me.DefiniteIntegral.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DefiniteIntegral.BorderNormal = True
        Me.DefiniteIntegral.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DefiniteIntegral.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DefiniteIntegral.ClickColor1 = System.Drawing.Color.White
        Me.DefiniteIntegral.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DefiniteIntegral.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DefiniteIntegral.HoverColor1 = System.Drawing.Color.White
        Me.DefiniteIntegral.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DefiniteIntegral.Image = CType(resources.GetObject("DefiniteIntegral.Image"), System.Drawing.Image)
        Me.DefiniteIntegral.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DefiniteIntegral.Location = New System.Drawing.Point(48, 112)
        Me.DefiniteIntegral.Name = "DefiniteIntegral"
        Me.DefiniteIntegral.SelectedColor1 = System.Drawing.Color.White
        Me.DefiniteIntegral.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DefiniteIntegral.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DefiniteIntegral.SelectedHoverColor2 = System.Drawing.Color.White
        Me.DefiniteIntegral.Size = New System.Drawing.Size(36, 36)
        Me.DefiniteIntegral.TabIndex = 299
        Me.ToolTip1.SetToolTip(Me.DefiniteIntegral, "Definite Integral")
        '
        'Summation
        '
        Me.Summation.BackColor = System.Drawing.Color.Transparent
        Me.Summation.BackColor1 = System.Drawing.Color.Transparent
        Me.Summation.BackColor2 = System.Drawing.Color.Transparent
        Me.Summation.BorderHover = True
        Me.Summation.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Summation.BorderNormal = True
        Me.Summation.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Summation.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Summation.ClickColor1 = System.Drawing.Color.White
        Me.Summation.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Summation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Summation.HoverColor1 = System.Drawing.Color.White
        Me.Summation.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Summation.Image = CType(resources.GetObject("Summation.Image"), System.Drawing.Image)
        Me.Summation.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Summation.Location = New System.Drawing.Point(8, 112)
        Me.Summation.Name = "Summation"
        Me.Summation.SelectedColor1 = System.Drawing.Color.White
        Me.Summation.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Summation.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Summation.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Summation.Size = New System.Drawing.Size(36, 36)
        Me.Summation.TabIndex = 298
        Me.ToolTip1.SetToolTip(Me.Summation, "Summation")
        '
        'Limit
        '
        Me.Limit.BackColor = System.Drawing.Color.Transparent
        Me.Limit.BackColor1 = System.Drawing.Color.Transparent
        Me.Limit.BackColor2 = System.Drawing.Color.Transparent
        Me.Limit.BorderHover = True
        Me.Limit.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Limit.BorderNormal = True
        Me.Limit.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Limit.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Limit.ClickColor1 = System.Drawing.Color.White
        Me.Limit.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Limit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Limit.HoverColor1 = System.Drawing.Color.White
        Me.Limit.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Limit.Image = CType(resources.GetObject("Limit.Image"), System.Drawing.Image)
        Me.Limit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Limit.Location = New System.Drawing.Point(448, 72)
        Me.Limit.Name = "Limit"
        Me.Limit.SelectedColor1 = System.Drawing.Color.White
        Me.Limit.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Limit.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Limit.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Limit.Size = New System.Drawing.Size(36, 36)
        Me.Limit.TabIndex = 297
        Me.ToolTip1.SetToolTip(Me.Limit, "Limit")
        '
        'AngleSymbol
        '
        Me.AngleSymbol.BackColor = System.Drawing.Color.Transparent
        Me.AngleSymbol.BackColor1 = System.Drawing.Color.Transparent
        Me.AngleSymbol.BackColor2 = System.Drawing.Color.Transparent
        Me.AngleSymbol.BorderHover = True
        Me.AngleSymbol.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AngleSymbol.BorderNormal = True
        Me.AngleSymbol.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.AngleSymbol.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AngleSymbol.ClickColor1 = System.Drawing.Color.White
        Me.AngleSymbol.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.AngleSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AngleSymbol.HoverColor1 = System.Drawing.Color.White
        Me.AngleSymbol.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.AngleSymbol.Image = CType(resources.GetObject("AngleSymbol.Image"), System.Drawing.Image)
        Me.AngleSymbol.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AngleSymbol.Location = New System.Drawing.Point(128, 152)
        Me.AngleSymbol.Name = "AngleSymbol"
        Me.AngleSymbol.SelectedColor1 = System.Drawing.Color.White
        Me.AngleSymbol.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.AngleSymbol.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.AngleSymbol.SelectedHoverColor2 = System.Drawing.Color.White
        Me.AngleSymbol.Size = New System.Drawing.Size(36, 36)
        Me.AngleSymbol.TabIndex = 296
        Me.ToolTip1.SetToolTip(Me.AngleSymbol, "Angle Symbol")
        '
        'PlusMinus
        '
        Me.PlusMinus.BackColor = System.Drawing.Color.Transparent
        Me.PlusMinus.BackColor1 = System.Drawing.Color.Transparent
        Me.PlusMinus.BackColor2 = System.Drawing.Color.Transparent
        Me.PlusMinus.BorderHover = True
        Me.PlusMinus.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PlusMinus.BorderNormal = True
        Me.PlusMinus.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PlusMinus.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PlusMinus.ClickColor1 = System.Drawing.Color.White
        Me.PlusMinus.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.PlusMinus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PlusMinus.HoverColor1 = System.Drawing.Color.White
        Me.PlusMinus.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PlusMinus.Image = CType(resources.GetObject("PlusMinus.Image"), System.Drawing.Image)
        Me.PlusMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PlusMinus.Location = New System.Drawing.Point(88, 152)
        Me.PlusMinus.Name = "PlusMinus"
        Me.PlusMinus.SelectedColor1 = System.Drawing.Color.White
        Me.PlusMinus.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PlusMinus.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PlusMinus.SelectedHoverColor2 = System.Drawing.Color.White
        Me.PlusMinus.Size = New System.Drawing.Size(36, 36)
        Me.PlusMinus.TabIndex = 295
        Me.ToolTip1.SetToolTip(Me.PlusMinus, "Plus or Minus")
        '
        'Congruent
        '
        Me.Congruent.BackColor = System.Drawing.Color.Transparent
        Me.Congruent.BackColor1 = System.Drawing.Color.Transparent
        Me.Congruent.BackColor2 = System.Drawing.Color.Transparent
        Me.Congruent.BorderHover = True
        Me.Congruent.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Congruent.BorderNormal = True
        Me.Congruent.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Congruent.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Congruent.ClickColor1 = System.Drawing.Color.White
        Me.Congruent.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Congruent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Congruent.HoverColor1 = System.Drawing.Color.White
        Me.Congruent.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Congruent.Image = CType(resources.GetObject("Congruent.Image"), System.Drawing.Image)
        Me.Congruent.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Congruent.Location = New System.Drawing.Point(48, 152)
        Me.Congruent.Name = "Congruent"
        Me.Congruent.SelectedColor1 = System.Drawing.Color.White
        Me.Congruent.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Congruent.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Congruent.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Congruent.Size = New System.Drawing.Size(36, 36)
        Me.Congruent.TabIndex = 294
        Me.ToolTip1.SetToolTip(Me.Congruent, "Congruent Symbol")
        '
        'NotEquals
        '
        Me.NotEquals.BackColor = System.Drawing.Color.Transparent
        Me.NotEquals.BackColor1 = System.Drawing.Color.Transparent
        Me.NotEquals.BackColor2 = System.Drawing.Color.Transparent
        Me.NotEquals.BorderHover = True
        Me.NotEquals.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NotEquals.BorderNormal = True
        Me.NotEquals.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.NotEquals.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NotEquals.ClickColor1 = System.Drawing.Color.White
        Me.NotEquals.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.NotEquals.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NotEquals.HoverColor1 = System.Drawing.Color.White
        Me.NotEquals.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.NotEquals.Image = CType(resources.GetObject("NotEquals.Image"), System.Drawing.Image)
        Me.NotEquals.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NotEquals.Location = New System.Drawing.Point(8, 152)
        Me.NotEquals.Name = "NotEquals"
        Me.NotEquals.SelectedColor1 = System.Drawing.Color.White
        Me.NotEquals.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.NotEquals.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.NotEquals.SelectedHoverColor2 = System.Drawing.Color.White
        Me.NotEquals.Size = New System.Drawing.Size(36, 36)
        Me.NotEquals.TabIndex = 293
        Me.ToolTip1.SetToolTip(Me.NotEquals, "Not Equals")
        '
        'DegreeSymbol
        '
        Me.DegreeSymbol.BackColor = System.Drawing.Color.Transparent
        Me.DegreeSymbol.BackColor1 = System.Drawing.Color.Transparent
        Me.DegreeSymbol.BackColor2 = System.Drawing.Color.Transparent
        Me.DegreeSymbol.BorderHover = True
        Me.DegreeSymbol.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DegreeSymbol.BorderNormal = True
        Me.DegreeSymbol.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DegreeSymbol.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DegreeSymbol.ClickColor1 = System.Drawing.Color.White
        Me.DegreeSymbol.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DegreeSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DegreeSymbol.HoverColor1 = System.Drawing.Color.White
        Me.DegreeSymbol.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DegreeSymbol.Image = CType(resources.GetObject("DegreeSymbol.Image"), System.Drawing.Image)
        Me.DegreeSymbol.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DegreeSymbol.Location = New System.Drawing.Point(448, 112)
        Me.DegreeSymbol.Name = "DegreeSymbol"
        Me.DegreeSymbol.SelectedColor1 = System.Drawing.Color.White
        Me.DegreeSymbol.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DegreeSymbol.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DegreeSymbol.SelectedHoverColor2 = System.Drawing.Color.White
        Me.DegreeSymbol.Size = New System.Drawing.Size(36, 36)
        Me.DegreeSymbol.TabIndex = 292
        Me.ToolTip1.SetToolTip(Me.DegreeSymbol, "Degree Symbol")
        '
        'Theta
        '
        Me.Theta.BackColor = System.Drawing.Color.Transparent
        Me.Theta.BackColor1 = System.Drawing.Color.Transparent
        Me.Theta.BackColor2 = System.Drawing.Color.Transparent
        Me.Theta.BorderHover = True
        Me.Theta.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Theta.BorderNormal = True
        Me.Theta.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Theta.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Theta.ClickColor1 = System.Drawing.Color.White
        Me.Theta.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Theta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Theta.HoverColor1 = System.Drawing.Color.White
        Me.Theta.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Theta.Image = CType(resources.GetObject("Theta.Image"), System.Drawing.Image)
        Me.Theta.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Theta.Location = New System.Drawing.Point(408, 112)
        Me.Theta.Name = "Theta"
        Me.Theta.SelectedColor1 = System.Drawing.Color.White
        Me.Theta.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Theta.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Theta.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Theta.Size = New System.Drawing.Size(36, 36)
        Me.Theta.TabIndex = 291
        Me.ToolTip1.SetToolTip(Me.Theta, "Theta")
        '
        'Infinity
        '
        Me.Infinity.BackColor = System.Drawing.Color.Transparent
        Me.Infinity.BackColor1 = System.Drawing.Color.Transparent
        Me.Infinity.BackColor2 = System.Drawing.Color.Transparent
        Me.Infinity.BorderHover = True
        Me.Infinity.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Infinity.BorderNormal = True
        Me.Infinity.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Infinity.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Infinity.ClickColor1 = System.Drawing.Color.White
        Me.Infinity.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Infinity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Infinity.HoverColor1 = System.Drawing.Color.White
        Me.Infinity.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Infinity.Image = CType(resources.GetObject("Infinity.Image"), System.Drawing.Image)
        Me.Infinity.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Infinity.Location = New System.Drawing.Point(368, 112)
        Me.Infinity.Name = "Infinity"
        Me.Infinity.SelectedColor1 = System.Drawing.Color.White
        Me.Infinity.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Infinity.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Infinity.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Infinity.Size = New System.Drawing.Size(36, 36)
        Me.Infinity.TabIndex = 290
        Me.ToolTip1.SetToolTip(Me.Infinity, "Infinity")
        '
        'ScientificNotation
        '
        Me.ScientificNotation.BackColor = System.Drawing.Color.Transparent
        Me.ScientificNotation.BackColor1 = System.Drawing.Color.Transparent
        Me.ScientificNotation.BackColor2 = System.Drawing.Color.Transparent
        Me.ScientificNotation.BorderHover = True
        Me.ScientificNotation.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ScientificNotation.BorderNormal = True
        Me.ScientificNotation.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ScientificNotation.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ScientificNotation.ClickColor1 = System.Drawing.Color.White
        Me.ScientificNotation.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ScientificNotation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ScientificNotation.HoverColor1 = System.Drawing.Color.White
        Me.ScientificNotation.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ScientificNotation.Image = CType(resources.GetObject("ScientificNotation.Image"), System.Drawing.Image)
        Me.ScientificNotation.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ScientificNotation.Location = New System.Drawing.Point(8, 72)
        Me.ScientificNotation.Name = "ScientificNotation"
        Me.ScientificNotation.SelectedColor1 = System.Drawing.Color.White
        Me.ScientificNotation.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ScientificNotation.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ScientificNotation.SelectedHoverColor2 = System.Drawing.Color.White
        Me.ScientificNotation.Size = New System.Drawing.Size(76, 36)
        Me.ScientificNotation.TabIndex = 289
        Me.ToolTip1.SetToolTip(Me.ScientificNotation, "Scientific Notation")
        '
        'SubValue
        '
        Me.SubValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.SubValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SubValue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubValue.ForeColor = System.Drawing.Color.White
        Me.SubValue.Location = New System.Drawing.Point(228, 48)
        Me.SubValue.MaxLength = 1
        Me.SubValue.Name = "SubValue"
        Me.SubValue.Size = New System.Drawing.Size(12, 13)
        Me.SubValue.TabIndex = 288
        Me.SubValue.Text = "2"
        Me.ToolTip1.SetToolTip(Me.SubValue, "Enter a numeric value")
        '
        'Subscript
        '
        Me.Subscript.BackColor = System.Drawing.Color.Transparent
        Me.Subscript.BackColor1 = System.Drawing.Color.Transparent
        Me.Subscript.BackColor2 = System.Drawing.Color.Transparent
        Me.Subscript.BorderHover = True
        Me.Subscript.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Subscript.BorderNormal = True
        Me.Subscript.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Subscript.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Subscript.ClickColor1 = System.Drawing.Color.White
        Me.Subscript.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Subscript.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Subscript.HoverColor1 = System.Drawing.Color.White
        Me.Subscript.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Subscript.Image = CType(resources.GetObject("Subscript.Image"), System.Drawing.Image)
        Me.Subscript.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Subscript.Location = New System.Drawing.Point(208, 32)
        Me.Subscript.Name = "Subscript"
        Me.Subscript.SelectedColor1 = System.Drawing.Color.White
        Me.Subscript.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Subscript.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Subscript.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Subscript.Size = New System.Drawing.Size(36, 36)
        Me.Subscript.TabIndex = 263
        Me.ToolTip1.SetToolTip(Me.Subscript, "Subscript")
        '
        'LogBaseValue
        '
        Me.LogBaseValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.LogBaseValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LogBaseValue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogBaseValue.ForeColor = System.Drawing.Color.White
        Me.LogBaseValue.Location = New System.Drawing.Point(408, 88)
        Me.LogBaseValue.MaxLength = 3
        Me.LogBaseValue.Name = "LogBaseValue"
        Me.LogBaseValue.Size = New System.Drawing.Size(21, 13)
        Me.LogBaseValue.TabIndex = 262
        Me.LogBaseValue.Text = "2"
        Me.ToolTip1.SetToolTip(Me.LogBaseValue, "Enter a numeric value")
        '
        'BaseNLog
        '
        Me.BaseNLog.BackColor = System.Drawing.Color.Transparent
        Me.BaseNLog.BackColor1 = System.Drawing.Color.Transparent
        Me.BaseNLog.BackColor2 = System.Drawing.Color.Transparent
        Me.BaseNLog.BorderHover = True
        Me.BaseNLog.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BaseNLog.BorderNormal = True
        Me.BaseNLog.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.BaseNLog.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BaseNLog.ClickColor1 = System.Drawing.Color.White
        Me.BaseNLog.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BaseNLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BaseNLog.HoverColor1 = System.Drawing.Color.White
        Me.BaseNLog.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.BaseNLog.Image = CType(resources.GetObject("BaseNLog.Image"), System.Drawing.Image)
        Me.BaseNLog.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BaseNLog.Location = New System.Drawing.Point(368, 72)
        Me.BaseNLog.Name = "BaseNLog"
        Me.BaseNLog.SelectedColor1 = System.Drawing.Color.White
        Me.BaseNLog.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.BaseNLog.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.BaseNLog.SelectedHoverColor2 = System.Drawing.Color.White
        Me.BaseNLog.Size = New System.Drawing.Size(76, 36)
        Me.BaseNLog.TabIndex = 261
        Me.ToolTip1.SetToolTip(Me.BaseNLog, "Base N Logarithm")
        '
        'Log
        '
        Me.Log.BackColor = System.Drawing.Color.Transparent
        Me.Log.BackColor1 = System.Drawing.Color.Transparent
        Me.Log.BackColor2 = System.Drawing.Color.Transparent
        Me.Log.BorderHover = True
        Me.Log.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Log.BorderNormal = True
        Me.Log.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Log.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Log.ClickColor1 = System.Drawing.Color.White
        Me.Log.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Log.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Log.HoverColor1 = System.Drawing.Color.White
        Me.Log.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Log.Image = CType(resources.GetObject("Log.Image"), System.Drawing.Image)
        Me.Log.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Log.Location = New System.Drawing.Point(328, 72)
        Me.Log.Name = "Log"
        Me.Log.SelectedColor1 = System.Drawing.Color.White
        Me.Log.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Log.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Log.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Log.Size = New System.Drawing.Size(36, 36)
        Me.Log.TabIndex = 260
        Me.ToolTip1.SetToolTip(Me.Log, "Base 10 Logarithm")
        '
        'NaturalLog
        '
        Me.NaturalLog.BackColor = System.Drawing.Color.Transparent
        Me.NaturalLog.BackColor1 = System.Drawing.Color.Transparent
        Me.NaturalLog.BackColor2 = System.Drawing.Color.Transparent
        Me.NaturalLog.BorderHover = True
        Me.NaturalLog.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NaturalLog.BorderNormal = True
        Me.NaturalLog.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.NaturalLog.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.NaturalLog.ClickColor1 = System.Drawing.Color.White
        Me.NaturalLog.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.NaturalLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NaturalLog.HoverColor1 = System.Drawing.Color.White
        Me.NaturalLog.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.NaturalLog.Image = CType(resources.GetObject("NaturalLog.Image"), System.Drawing.Image)
        Me.NaturalLog.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NaturalLog.Location = New System.Drawing.Point(288, 72)
        Me.NaturalLog.Name = "NaturalLog"
        Me.NaturalLog.SelectedColor1 = System.Drawing.Color.White
        Me.NaturalLog.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.NaturalLog.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.NaturalLog.SelectedHoverColor2 = System.Drawing.Color.White
        Me.NaturalLog.Size = New System.Drawing.Size(36, 36)
        Me.NaturalLog.TabIndex = 259
        Me.ToolTip1.SetToolTip(Me.NaturalLog, "Natural Logarithm")
        '
        'PiecewiseFunction
        '
        Me.PiecewiseFunction.BackColor = System.Drawing.Color.Transparent
        Me.PiecewiseFunction.BackColor1 = System.Drawing.Color.Transparent
        Me.PiecewiseFunction.BackColor2 = System.Drawing.Color.Transparent
        Me.PiecewiseFunction.BorderHover = True
        Me.PiecewiseFunction.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PiecewiseFunction.BorderNormal = True
        Me.PiecewiseFunction.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PiecewiseFunction.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PiecewiseFunction.ClickColor1 = System.Drawing.Color.White
        Me.PiecewiseFunction.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.PiecewiseFunction.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PiecewiseFunction.HoverColor1 = System.Drawing.Color.White
        Me.PiecewiseFunction.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PiecewiseFunction.Image = CType(resources.GetObject("PiecewiseFunction.Image"), System.Drawing.Image)
        Me.PiecewiseFunction.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PiecewiseFunction.Location = New System.Drawing.Point(248, 72)
        Me.PiecewiseFunction.Name = "PiecewiseFunction"
        Me.PiecewiseFunction.SelectedColor1 = System.Drawing.Color.White
        Me.PiecewiseFunction.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PiecewiseFunction.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PiecewiseFunction.SelectedHoverColor2 = System.Drawing.Color.White
        Me.PiecewiseFunction.Size = New System.Drawing.Size(36, 36)
        Me.PiecewiseFunction.TabIndex = 258
        Me.ToolTip1.SetToolTip(Me.PiecewiseFunction, "Piecewise Function")
        '
        'FXfunction
        '
        Me.FXfunction.BackColor = System.Drawing.Color.Transparent
        Me.FXfunction.BackColor1 = System.Drawing.Color.Transparent
        Me.FXfunction.BackColor2 = System.Drawing.Color.Transparent
        Me.FXfunction.BorderHover = True
        Me.FXfunction.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.FXfunction.BorderNormal = True
        Me.FXfunction.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.FXfunction.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.FXfunction.ClickColor1 = System.Drawing.Color.White
        Me.FXfunction.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.FXfunction.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FXfunction.HoverColor1 = System.Drawing.Color.White
        Me.FXfunction.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.FXfunction.Image = CType(resources.GetObject("FXfunction.Image"), System.Drawing.Image)
        Me.FXfunction.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FXfunction.Location = New System.Drawing.Point(208, 72)
        Me.FXfunction.Name = "FXfunction"
        Me.FXfunction.SelectedColor1 = System.Drawing.Color.White
        Me.FXfunction.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.FXfunction.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.FXfunction.SelectedHoverColor2 = System.Drawing.Color.White
        Me.FXfunction.Size = New System.Drawing.Size(36, 36)
        Me.FXfunction.TabIndex = 257
        Me.ToolTip1.SetToolTip(Me.FXfunction, "Function")
        '
        'Intersection
        '
        Me.Intersection.BackColor = System.Drawing.Color.Transparent
        Me.Intersection.BackColor1 = System.Drawing.Color.Transparent
        Me.Intersection.BackColor2 = System.Drawing.Color.Transparent
        Me.Intersection.BorderHover = True
        Me.Intersection.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Intersection.BorderNormal = True
        Me.Intersection.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Intersection.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Intersection.ClickColor1 = System.Drawing.Color.White
        Me.Intersection.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Intersection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Intersection.HoverColor1 = System.Drawing.Color.White
        Me.Intersection.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Intersection.Image = CType(resources.GetObject("Intersection.Image"), System.Drawing.Image)
        Me.Intersection.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Intersection.Location = New System.Drawing.Point(328, 112)
        Me.Intersection.Name = "Intersection"
        Me.Intersection.SelectedColor1 = System.Drawing.Color.White
        Me.Intersection.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Intersection.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Intersection.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Intersection.Size = New System.Drawing.Size(36, 36)
        Me.Intersection.TabIndex = 256
        Me.ToolTip1.SetToolTip(Me.Intersection, "Intersection")
        '
        'Union
        '
        Me.Union.BackColor = System.Drawing.Color.Transparent
        Me.Union.BackColor1 = System.Drawing.Color.Transparent
        Me.Union.BackColor2 = System.Drawing.Color.Transparent
        Me.Union.BorderHover = True
        Me.Union.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Union.BorderNormal = True
        Me.Union.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Union.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Union.ClickColor1 = System.Drawing.Color.White
        Me.Union.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Union.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Union.HoverColor1 = System.Drawing.Color.White
        Me.Union.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Union.Image = CType(resources.GetObject("Union.Image"), System.Drawing.Image)
        Me.Union.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Union.Location = New System.Drawing.Point(288, 112)
        Me.Union.Name = "Union"
        Me.Union.SelectedColor1 = System.Drawing.Color.White
        Me.Union.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Union.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Union.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Union.Size = New System.Drawing.Size(36, 36)
        Me.Union.TabIndex = 255
        Me.ToolTip1.SetToolTip(Me.Union, "Union")
        '
        'ColumnValue
        '
        Me.ColumnValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ColumnValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ColumnValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnValue.ForeColor = System.Drawing.Color.White
        Me.ColumnValue.Location = New System.Drawing.Point(51, 240)
        Me.ColumnValue.MaxLength = 2
        Me.ColumnValue.Name = "ColumnValue"
        Me.ColumnValue.Size = New System.Drawing.Size(24, 15)
        Me.ColumnValue.TabIndex = 254
        Me.ColumnValue.Text = "3"
        Me.ColumnValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.ColumnValue, "Enter a numeric value")
        '
        'RowValue
        '
        Me.RowValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.RowValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RowValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowValue.ForeColor = System.Drawing.Color.White
        Me.RowValue.Location = New System.Drawing.Point(16, 240)
        Me.RowValue.MaxLength = 2
        Me.RowValue.Name = "RowValue"
        Me.RowValue.Size = New System.Drawing.Size(24, 15)
        Me.RowValue.TabIndex = 253
        Me.RowValue.Text = "3"
        Me.RowValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.RowValue, "Enter a numeric value")
        '
        'Matrix
        '
        Me.Matrix.BackColor = System.Drawing.Color.Transparent
        Me.Matrix.BackColor1 = System.Drawing.Color.Transparent
        Me.Matrix.BackColor2 = System.Drawing.Color.Transparent
        Me.Matrix.BorderHover = True
        Me.Matrix.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Matrix.BorderNormal = True
        Me.Matrix.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Matrix.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Matrix.ClickColor1 = System.Drawing.Color.White
        Me.Matrix.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Matrix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Matrix.HoverColor1 = System.Drawing.Color.White
        Me.Matrix.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Matrix.Image = CType(resources.GetObject("Matrix.Image"), System.Drawing.Image)
        Me.Matrix.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Matrix.Location = New System.Drawing.Point(8, 232)
        Me.Matrix.Name = "Matrix"
        Me.Matrix.SelectedColor1 = System.Drawing.Color.White
        Me.Matrix.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Matrix.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Matrix.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Matrix.Size = New System.Drawing.Size(76, 76)
        Me.Matrix.TabIndex = 232
        Me.ToolTip1.SetToolTip(Me.Matrix, "Matrix")
        '
        'SegmentSlope
        '
        Me.SegmentSlope.BackColor = System.Drawing.Color.Transparent
        Me.SegmentSlope.BackColor1 = System.Drawing.Color.Transparent
        Me.SegmentSlope.BackColor2 = System.Drawing.Color.Transparent
        Me.SegmentSlope.BorderHover = True
        Me.SegmentSlope.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SegmentSlope.BorderNormal = True
        Me.SegmentSlope.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SegmentSlope.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SegmentSlope.ClickColor1 = System.Drawing.Color.White
        Me.SegmentSlope.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.SegmentSlope.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SegmentSlope.HoverColor1 = System.Drawing.Color.White
        Me.SegmentSlope.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SegmentSlope.Image = CType(resources.GetObject("SegmentSlope.Image"), System.Drawing.Image)
        Me.SegmentSlope.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SegmentSlope.Location = New System.Drawing.Point(408, 32)
        Me.SegmentSlope.Name = "SegmentSlope"
        Me.SegmentSlope.SelectedColor1 = System.Drawing.Color.White
        Me.SegmentSlope.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.SegmentSlope.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.SegmentSlope.SelectedHoverColor2 = System.Drawing.Color.White
        Me.SegmentSlope.Size = New System.Drawing.Size(76, 36)
        Me.SegmentSlope.TabIndex = 231
        Me.ToolTip1.SetToolTip(Me.SegmentSlope, "Segment-Slope")
        '
        'PointSlope
        '
        Me.PointSlope.BackColor = System.Drawing.Color.Transparent
        Me.PointSlope.BackColor1 = System.Drawing.Color.Transparent
        Me.PointSlope.BackColor2 = System.Drawing.Color.Transparent
        Me.PointSlope.BorderHover = True
        Me.PointSlope.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PointSlope.BorderNormal = True
        Me.PointSlope.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PointSlope.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PointSlope.ClickColor1 = System.Drawing.Color.White
        Me.PointSlope.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.PointSlope.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PointSlope.HoverColor1 = System.Drawing.Color.White
        Me.PointSlope.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PointSlope.Image = CType(resources.GetObject("PointSlope.Image"), System.Drawing.Image)
        Me.PointSlope.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PointSlope.Location = New System.Drawing.Point(368, 32)
        Me.PointSlope.Name = "PointSlope"
        Me.PointSlope.SelectedColor1 = System.Drawing.Color.White
        Me.PointSlope.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PointSlope.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PointSlope.SelectedHoverColor2 = System.Drawing.Color.White
        Me.PointSlope.Size = New System.Drawing.Size(36, 36)
        Me.PointSlope.TabIndex = 230
        Me.ToolTip1.SetToolTip(Me.PointSlope, "Point-Slope")
        '
        'Segment
        '
        Me.Segment.BackColor = System.Drawing.Color.Transparent
        Me.Segment.BackColor1 = System.Drawing.Color.Transparent
        Me.Segment.BackColor2 = System.Drawing.Color.Transparent
        Me.Segment.BorderHover = True
        Me.Segment.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Segment.BorderNormal = True
        Me.Segment.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Segment.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Segment.ClickColor1 = System.Drawing.Color.White
        Me.Segment.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
    End Sub

End Class
