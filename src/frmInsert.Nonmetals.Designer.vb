Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        '
        'Sb
        '
        Me.Sb.Size = New System.Drawing.Size(30, 30)
        Me.Sb.TabIndex = 369
        Me.Sb.Text = "Sb"
        Me.ToolTip1.SetToolTip(Me.Sb, "Antimony")
        '
        'Sn
        '
        Me.Sn.BackColor = System.Drawing.Color.Transparent
        Me.Sn.BackColor1 = System.Drawing.Color.Transparent
        Me.Sn.BackColor2 = System.Drawing.Color.Transparent
        Me.Sn.BorderHover = True
        Me.Sn.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sn.BorderNormal = True
        Me.Sn.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sn.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sn.ClickColor1 = System.Drawing.Color.White
        Me.Sn.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sn.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sn.HoverColor1 = System.Drawing.Color.White
        Me.Sn.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sn.Location = New System.Drawing.Point(385, 164)
        Me.Sn.Name = "Sn"
        Me.Sn.SelectedColor1 = System.Drawing.Color.White
        Me.Sn.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sn.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sn.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sn.Size = New System.Drawing.Size(30, 30)
        Me.Sn.TabIndex = 368
        Me.Sn.Text = "Sn"
        Me.ToolTip1.SetToolTip(Me.Sn, "Tin")
        '
        'He
        '
        Me.He.BackColor = System.Drawing.Color.Transparent
        Me.He.BackColor1 = System.Drawing.Color.Transparent
        Me.He.BackColor2 = System.Drawing.Color.Transparent
        Me.He.BorderHover = True
        Me.He.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.He.BorderNormal = True
        Me.He.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.He.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.He.ClickColor1 = System.Drawing.Color.White
        Me.He.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.He.Cursor = System.Windows.Forms.Cursors.Hand
        Me.He.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.He.HoverColor1 = System.Drawing.Color.White
        Me.He.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.He.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.He.Location = New System.Drawing.Point(501, 48)
        Me.He.Name = "He"
        Me.He.SelectedColor1 = System.Drawing.Color.White
        Me.He.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.He.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.He.SelectedHoverColor2 = System.Drawing.Color.White
        Me.He.Size = New System.Drawing.Size(30, 30)
        Me.He.TabIndex = 367
        Me.He.Text = "He"
        Me.ToolTip1.SetToolTip(Me.He, "Helium")
        '
        'Ne
        '
        Me.Ne.BackColor = System.Drawing.Color.Transparent
        Me.Ne.BackColor1 = System.Drawing.Color.Transparent
        Me.Ne.BackColor2 = System.Drawing.Color.Transparent
        Me.Ne.BorderHover = True
        Me.Ne.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ne.BorderNormal = True
        Me.Ne.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ne.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ne.ClickColor1 = System.Drawing.Color.White
        Me.Ne.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ne.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ne.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ne.HoverColor1 = System.Drawing.Color.White
        Me.Ne.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ne.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ne.Location = New System.Drawing.Point(501, 77)
        Me.Ne.Name = "Ne"
        Me.Ne.SelectedColor1 = System.Drawing.Color.White
        Me.Ne.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ne.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ne.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ne.Size = New System.Drawing.Size(30, 30)
        Me.Ne.TabIndex = 366
        Me.Ne.Text = "Ne"
        Me.ToolTip1.SetToolTip(Me.Ne, "Neon")
        '
        'F
        '
        Me.F.BackColor = System.Drawing.Color.Transparent
        Me.F.BackColor1 = System.Drawing.Color.Transparent
        Me.F.BackColor2 = System.Drawing.Color.Transparent
        Me.F.BorderHover = True
        Me.F.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.F.BorderNormal = True
        Me.F.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.F.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.F.ClickColor1 = System.Drawing.Color.White
        Me.F.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.F.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F.HoverColor1 = System.Drawing.Color.White
        Me.F.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.F.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.F.Location = New System.Drawing.Point(472, 77)
        Me.F.Name = "F"
        Me.F.SelectedColor1 = System.Drawing.Color.White
        Me.F.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.F.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.F.SelectedHoverColor2 = System.Drawing.Color.White
        Me.F.Size = New System.Drawing.Size(30, 30)
        Me.F.TabIndex = 365
        Me.F.Text = "F"
        Me.ToolTip1.SetToolTip(Me.F, "Fluorine")
        '
        'O
        '
        Me.O.BackColor = System.Drawing.Color.Transparent
        Me.O.BackColor1 = System.Drawing.Color.Transparent
        Me.O.BackColor2 = System.Drawing.Color.Transparent
        Me.O.BorderHover = True
        Me.O.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.O.BorderNormal = True
        Me.O.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.O.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.O.ClickColor1 = System.Drawing.Color.White
        Me.O.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.O.Cursor = System.Windows.Forms.Cursors.Hand
        Me.O.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O.HoverColor1 = System.Drawing.Color.White
        Me.O.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.O.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.O.Location = New System.Drawing.Point(443, 77)
        Me.O.Name = "O"
        Me.O.SelectedColor1 = System.Drawing.Color.White
        Me.O.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.O.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.O.SelectedHoverColor2 = System.Drawing.Color.White
        Me.O.Size = New System.Drawing.Size(30, 30)
        Me.O.TabIndex = 364
        Me.O.Text = "O"
        Me.ToolTip1.SetToolTip(Me.O, "Oxygen")
        '
        'N
        '
        Me.N.BackColor = System.Drawing.Color.Transparent
        Me.N.BackColor1 = System.Drawing.Color.Transparent
        Me.N.BackColor2 = System.Drawing.Color.Transparent
        Me.N.BorderHover = True
        Me.N.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.N.BorderNormal = True
        Me.N.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.N.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.N.ClickColor1 = System.Drawing.Color.White
        Me.N.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.N.Cursor = System.Windows.Forms.Cursors.Hand
        Me.N.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.N.HoverColor1 = System.Drawing.Color.White
        Me.N.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.N.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.N.Location = New System.Drawing.Point(414, 77)
        Me.N.Name = "N"
        Me.N.SelectedColor1 = System.Drawing.Color.White
        Me.N.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.N.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.N.SelectedHoverColor2 = System.Drawing.Color.White
        Me.N.Size = New System.Drawing.Size(30, 30)
        Me.N.TabIndex = 363
        Me.N.Text = "N"
        Me.ToolTip1.SetToolTip(Me.N, "Nitrogen")
        '
        'C
        '
        Me.C.BackColor = System.Drawing.Color.Transparent
        Me.C.BackColor1 = System.Drawing.Color.Transparent
        Me.C.BackColor2 = System.Drawing.Color.Transparent
        Me.C.BorderHover = True
        Me.C.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.C.BorderNormal = True
        Me.C.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.C.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.C.ClickColor1 = System.Drawing.Color.White
        Me.C.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.C.Cursor = System.Windows.Forms.Cursors.Hand
        Me.C.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C.HoverColor1 = System.Drawing.Color.White
        Me.C.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.C.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.C.Location = New System.Drawing.Point(385, 77)
        Me.C.Name = "C"
        Me.C.SelectedColor1 = System.Drawing.Color.White
        Me.C.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.C.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.C.SelectedHoverColor2 = System.Drawing.Color.White
        Me.C.Size = New System.Drawing.Size(30, 30)
        Me.C.TabIndex = 362
        Me.C.Text = "C"
        Me.ToolTip1.SetToolTip(Me.C, "Carbon")
        '
        'B
        '
        Me.B.BackColor = System.Drawing.Color.Transparent
        Me.B.BackColor1 = System.Drawing.Color.Transparent
        Me.B.BackColor2 = System.Drawing.Color.Transparent
        Me.B.BorderHover = True
        Me.B.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.B.BorderNormal = True
        Me.B.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.B.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.B.ClickColor1 = System.Drawing.Color.White
        Me.B.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.B.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B.HoverColor1 = System.Drawing.Color.White
        Me.B.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.B.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.B.Location = New System.Drawing.Point(356, 77)
        Me.B.Name = "B"
        Me.B.SelectedColor1 = System.Drawing.Color.White
        Me.B.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.B.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.B.SelectedHoverColor2 = System.Drawing.Color.White
        Me.B.Size = New System.Drawing.Size(30, 30)
        Me.B.TabIndex = 361
        Me.B.Text = "B"
        Me.ToolTip1.SetToolTip(Me.B, "Boron")
        '
        'Ar
        '
        Me.Ar.BackColor = System.Drawing.Color.Transparent
        Me.Ar.BackColor1 = System.Drawing.Color.Transparent
        Me.Ar.BackColor2 = System.Drawing.Color.Transparent
        Me.Ar.BorderHover = True
        Me.Ar.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ar.BorderNormal = True
        Me.Ar.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ar.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ar.ClickColor1 = System.Drawing.Color.White
        Me.Ar.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ar.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ar.HoverColor1 = System.Drawing.Color.White
        Me.Ar.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ar.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ar.Location = New System.Drawing.Point(501, 106)
        Me.Ar.Name = "Ar"
        Me.Ar.SelectedColor1 = System.Drawing.Color.White
        Me.Ar.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ar.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ar.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ar.Size = New System.Drawing.Size(30, 30)
        Me.Ar.TabIndex = 360
        Me.Ar.Text = "Ar"
        Me.ToolTip1.SetToolTip(Me.Ar, "Argon")
        '
        'Cl
        '
        Me.Cl.BackColor = System.Drawing.Color.Transparent
        Me.Cl.BackColor1 = System.Drawing.Color.Transparent
        Me.Cl.BackColor2 = System.Drawing.Color.Transparent
        Me.Cl.BorderHover = True
        Me.Cl.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cl.BorderNormal = True
        Me.Cl.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cl.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cl.ClickColor1 = System.Drawing.Color.White
        Me.Cl.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cl.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cl.HoverColor1 = System.Drawing.Color.White
        Me.Cl.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cl.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cl.Location = New System.Drawing.Point(472, 106)
        Me.Cl.Name = "Cl"
        Me.Cl.SelectedColor1 = System.Drawing.Color.White
        Me.Cl.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cl.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cl.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cl.Size = New System.Drawing.Size(30, 30)
        Me.Cl.TabIndex = 359
        Me.Cl.Text = "Cl"
        Me.ToolTip1.SetToolTip(Me.Cl, "Chlorine")
        '
        'S
        '
        Me.S.BackColor = System.Drawing.Color.Transparent
        Me.S.BackColor1 = System.Drawing.Color.Transparent
        Me.S.BackColor2 = System.Drawing.Color.Transparent
        Me.S.BorderHover = True
        Me.S.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.S.BorderNormal = True
        Me.S.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.S.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.S.ClickColor1 = System.Drawing.Color.White
        Me.S.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.S.Cursor = System.Windows.Forms.Cursors.Hand
        Me.S.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S.HoverColor1 = System.Drawing.Color.White
        Me.S.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.S.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.S.Location = New System.Drawing.Point(443, 106)
        Me.S.Name = "S"
        Me.S.SelectedColor1 = System.Drawing.Color.White
        Me.S.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.S.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.S.SelectedHoverColor2 = System.Drawing.Color.White
        Me.S.Size = New System.Drawing.Size(30, 30)
        Me.S.TabIndex = 358
        Me.S.Text = "S"
        Me.ToolTip1.SetToolTip(Me.S, "Sulfur")
        '
        'P
        '
        Me.P.BackColor = System.Drawing.Color.Transparent
        Me.P.BackColor1 = System.Drawing.Color.Transparent
        Me.P.BackColor2 = System.Drawing.Color.Transparent
        Me.P.BorderHover = True
        Me.P.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.P.BorderNormal = True
        Me.P.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.P.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.P.ClickColor1 = System.Drawing.Color.White
        Me.P.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.P.Cursor = System.Windows.Forms.Cursors.Hand
        Me.P.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.P.HoverColor1 = System.Drawing.Color.White
        Me.P.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.P.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.P.Location = New System.Drawing.Point(414, 106)
        Me.P.Name = "P"
        Me.P.SelectedColor1 = System.Drawing.Color.White
        Me.P.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.P.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.P.SelectedHoverColor2 = System.Drawing.Color.White
        Me.P.Size = New System.Drawing.Size(30, 30)
        Me.P.TabIndex = 357
        Me.P.Text = "P"
        Me.ToolTip1.SetToolTip(Me.P, "Phosphorus")
        '
        'Si
        '
        Me.Si.BackColor = System.Drawing.Color.Transparent
        Me.Si.BackColor1 = System.Drawing.Color.Transparent
        Me.Si.BackColor2 = System.Drawing.Color.Transparent
        Me.Si.BorderHover = True
        Me.Si.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Si.BorderNormal = True
        Me.Si.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Si.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Si.ClickColor1 = System.Drawing.Color.White
        Me.Si.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Si.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Si.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Si.HoverColor1 = System.Drawing.Color.White
        Me.Si.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Si.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Si.Location = New System.Drawing.Point(385, 106)
        Me.Si.Name = "Si"
        Me.Si.SelectedColor1 = System.Drawing.Color.White
        Me.Si.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Si.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Si.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Si.Size = New System.Drawing.Size(30, 30)
        Me.Si.TabIndex = 356
        Me.Si.Text = "Si"
        Me.ToolTip1.SetToolTip(Me.Si, "Silicon")
        '
        'Al
        '
        Me.Al.BackColor = System.Drawing.Color.Transparent
        Me.Al.BackColor1 = System.Drawing.Color.Transparent
        Me.Al.BackColor2 = System.Drawing.Color.Transparent
        Me.Al.BorderHover = True
        Me.Al.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Al.BorderNormal = True
        Me.Al.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Al.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Al.ClickColor1 = System.Drawing.Color.White
        Me.Al.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Al.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Al.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Al.HoverColor1 = System.Drawing.Color.White
        Me.Al.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Al.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Al.Location = New System.Drawing.Point(356, 106)
        Me.Al.Name = "Al"
        Me.Al.SelectedColor1 = System.Drawing.Color.White
        Me.Al.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Al.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Al.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Al.Size = New System.Drawing.Size(30, 30)
        Me.Al.TabIndex = 355
        Me.Al.Text = "Al"
        Me.ToolTip1.SetToolTip(Me.Al, "Aluminum")
        '
        'Ga
        '
        Me.Ga.BackColor = System.Drawing.Color.Transparent
        Me.Ga.BackColor1 = System.Drawing.Color.Transparent
        Me.Ga.BackColor2 = System.Drawing.Color.Transparent
        Me.Ga.BorderHover = True
        Me.Ga.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ga.BorderNormal = True
        Me.Ga.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ga.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ga.ClickColor1 = System.Drawing.Color.White
        Me.Ga.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ga.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ga.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ga.HoverColor1 = System.Drawing.Color.White
        Me.Ga.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ga.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ga.Location = New System.Drawing.Point(356, 135)
        Me.Ga.Name = "Ga"
        Me.Ga.SelectedColor1 = System.Drawing.Color.White
        Me.Ga.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ga.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ga.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ga.Size = New System.Drawing.Size(30, 30)
        Me.Ga.TabIndex = 354
        Me.Ga.Text = "Ga"
        Me.ToolTip1.SetToolTip(Me.Ga, "Gallium")
        '
        'Mt
        '
        Me.Mt.BackColor = System.Drawing.Color.Transparent
        Me.Mt.BackColor1 = System.Drawing.Color.Transparent
        Me.Mt.BackColor2 = System.Drawing.Color.Transparent
        Me.Mt.BorderHover = True
        Me.Mt.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mt.BorderNormal = True
        Me.Mt.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mt.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mt.ClickColor1 = System.Drawing.Color.White
        Me.Mt.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Mt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mt.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mt.HoverColor1 = System.Drawing.Color.White
        Me.Mt.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mt.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Mt.Location = New System.Drawing.Point(240, 222)
        Me.Mt.Name = "Mt"
        Me.Mt.SelectedColor1 = System.Drawing.Color.White
        Me.Mt.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mt.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mt.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Mt.Size = New System.Drawing.Size(30, 30)
        Me.Mt.TabIndex = 353
        Me.Mt.Text = "Mt"
        Me.ToolTip1.SetToolTip(Me.Mt, "Meitnerium")
        '
        'Hs
        '
        Me.Hs.BackColor = System.Drawing.Color.Transparent
        Me.Hs.BackColor1 = System.Drawing.Color.Transparent
        Me.Hs.BackColor2 = System.Drawing.Color.Transparent
        Me.Hs.BorderHover = True
        Me.Hs.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hs.BorderNormal = True
        Me.Hs.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hs.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hs.ClickColor1 = System.Drawing.Color.White
        Me.Hs.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Hs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Hs.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hs.HoverColor1 = System.Drawing.Color.White
        Me.Hs.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hs.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Hs.Location = New System.Drawing.Point(211, 222)
        Me.Hs.Name = "Hs"
        Me.Hs.SelectedColor1 = System.Drawing.Color.White
        Me.Hs.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hs.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hs.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Hs.Size = New System.Drawing.Size(30, 30)
        Me.Hs.TabIndex = 352
        Me.Hs.Text = "Hs"
        Me.ToolTip1.SetToolTip(Me.Hs, "Hassium")
        '
        'Bh
        '
        Me.Bh.BackColor = System.Drawing.Color.Transparent
        Me.Bh.BackColor1 = System.Drawing.Color.Transparent
        Me.Bh.BackColor2 = System.Drawing.Color.Transparent
        Me.Bh.BorderHover = True
        Me.Bh.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Bh.BorderNormal = True
        Me.Bh.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Bh.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Bh.ClickColor1 = System.Drawing.Color.White
        Me.Bh.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Bh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Bh.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bh.HoverColor1 = System.Drawing.Color.White
        Me.Bh.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Bh.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Bh.Location = New System.Drawing.Point(182, 222)
        Me.Bh.Name = "Bh"
        Me.Bh.SelectedColor1 = System.Drawing.Color.White
        Me.Bh.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Bh.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Bh.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Bh.Size = New System.Drawing.Size(30, 30)
        Me.Bh.TabIndex = 351
        Me.Bh.Text = "Bh"
        Me.ToolTip1.SetToolTip(Me.Bh, "Bohrium")
        '
        'Sg
        '
        Me.Sg.BackColor = System.Drawing.Color.Transparent
        Me.Sg.BackColor1 = System.Drawing.Color.Transparent
        Me.Sg.BackColor2 = System.Drawing.Color.Transparent
        Me.Sg.BorderHover = True
        Me.Sg.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sg.BorderNormal = True
        Me.Sg.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sg.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sg.ClickColor1 = System.Drawing.Color.White
        Me.Sg.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sg.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sg.HoverColor1 = System.Drawing.Color.White
        Me.Sg.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sg.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sg.Location = New System.Drawing.Point(153, 222)
        Me.Sg.Name = "Sg"
        Me.Sg.SelectedColor1 = System.Drawing.Color.White
        Me.Sg.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sg.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sg.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sg.Size = New System.Drawing.Size(30, 30)
        Me.Sg.TabIndex = 350
        Me.Sg.Text = "Sg"
        Me.ToolTip1.SetToolTip(Me.Sg, "Seaborgium")
        '
        'Hg
        '
        Me.Hg.BackColor = System.Drawing.Color.Transparent
        Me.Hg.BackColor1 = System.Drawing.Color.Transparent
        Me.Hg.BackColor2 = System.Drawing.Color.Transparent
        Me.Hg.BorderHover = True
        Me.Hg.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hg.BorderNormal = True
        Me.Hg.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hg.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hg.ClickColor1 = System.Drawing.Color.White
        Me.Hg.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Hg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Hg.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hg.HoverColor1 = System.Drawing.Color.White
        Me.Hg.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hg.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Hg.Location = New System.Drawing.Point(327, 193)
        Me.Hg.Name = "Hg"
        Me.Hg.SelectedColor1 = System.Drawing.Color.White
        Me.Hg.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hg.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hg.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Hg.Size = New System.Drawing.Size(30, 30)
        Me.Hg.TabIndex = 349
        Me.Hg.Text = "Hg"
        Me.ToolTip1.SetToolTip(Me.Hg, "Mercury")
        '
        'Au
        '
        Me.Au.BackColor = System.Drawing.Color.Transparent
        Me.Au.BackColor1 = System.Drawing.Color.Transparent
        Me.Au.BackColor2 = System.Drawing.Color.Transparent
        Me.Au.BorderHover = True
        Me.Au.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Au.BorderNormal = True
        Me.Au.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Au.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Au.ClickColor1 = System.Drawing.Color.White
        Me.Au.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Au.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Au.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Au.HoverColor1 = System.Drawing.Color.White
        Me.Au.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Au.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Au.Location = New System.Drawing.Point(298, 193)
        Me.Au.Name = "Au"
        Me.Au.SelectedColor1 = System.Drawing.Color.White
        Me.Au.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Au.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Au.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Au.Size = New System.Drawing.Size(30, 30)
        Me.Au.TabIndex = 348
        Me.Au.Text = "Au"
        Me.ToolTip1.SetToolTip(Me.Au, "Gold")
        '
        'Pt
        '
        Me.Pt.BackColor = System.Drawing.Color.Transparent
        Me.Pt.BackColor1 = System.Drawing.Color.Transparent
        Me.Pt.BackColor2 = System.Drawing.Color.Transparent
        Me.Pt.BorderHover = True
        Me.Pt.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Pt.BorderNormal = True
        Me.Pt.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Pt.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Pt.ClickColor1 = System.Drawing.Color.White
        Me.Pt.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Pt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pt.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pt.HoverColor1 = System.Drawing.Color.White
        Me.Pt.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Pt.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Pt.Location = New System.Drawing.Point(269, 193)
        Me.Pt.Name = "Pt"
        Me.Pt.SelectedColor1 = System.Drawing.Color.White
        Me.Pt.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Pt.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Pt.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Pt.Size = New System.Drawing.Size(30, 30)
        Me.Pt.TabIndex = 347
        Me.Pt.Text = "Pt"
        Me.ToolTip1.SetToolTip(Me.Pt, "Platinum")
        '
        'Ir
        '
        Me.Ir.BackColor = System.Drawing.Color.Transparent
        Me.Ir.BackColor1 = System.Drawing.Color.Transparent
        Me.Ir.BackColor2 = System.Drawing.Color.Transparent
        Me.Ir.BorderHover = True
        Me.Ir.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ir.BorderNormal = True
        Me.Ir.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ir.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ir.ClickColor1 = System.Drawing.Color.White
        Me.Ir.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ir.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ir.HoverColor1 = System.Drawing.Color.White
        Me.Ir.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ir.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ir.Location = New System.Drawing.Point(240, 193)
        Me.Ir.Name = "Ir"
        Me.Ir.SelectedColor1 = System.Drawing.Color.White
        Me.Ir.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ir.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ir.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ir.Size = New System.Drawing.Size(30, 30)
        Me.Ir.TabIndex = 346
        Me.Ir.Text = "Ir"
        Me.ToolTip1.SetToolTip(Me.Ir, "Iridium")
        '
        'Os
        '
        Me.Os.BackColor = System.Drawing.Color.Transparent
        Me.Os.BackColor1 = System.Drawing.Color.Transparent
        Me.Os.BackColor2 = System.Drawing.Color.Transparent
        Me.Os.BorderHover = True
        Me.Os.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Os.BorderNormal = True
        Me.Os.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Os.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Os.ClickColor1 = System.Drawing.Color.White
        Me.Os.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Os.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Os.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Os.HoverColor1 = System.Drawing.Color.White
        Me.Os.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Os.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Os.Location = New System.Drawing.Point(211, 193)
        Me.Os.Name = "Os"
        Me.Os.SelectedColor1 = System.Drawing.Color.White
        Me.Os.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Os.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Os.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Os.Size = New System.Drawing.Size(30, 30)
        Me.Os.TabIndex = 345
        Me.Os.Text = "Os"
        Me.ToolTip1.SetToolTip(Me.Os, "Osmium")
        '
        'Re
        '
        Me.Re.BackColor = System.Drawing.Color.Transparent
        Me.Re.BackColor1 = System.Drawing.Color.Transparent
        Me.Re.BackColor2 = System.Drawing.Color.Transparent
        Me.Re.BorderHover = True
        Me.Re.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Re.BorderNormal = True
        Me.Re.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Re.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Re.ClickColor1 = System.Drawing.Color.White
        Me.Re.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Re.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Re.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Re.HoverColor1 = System.Drawing.Color.White
        Me.Re.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Re.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Re.Location = New System.Drawing.Point(182, 193)
        Me.Re.Name = "Re"
        Me.Re.SelectedColor1 = System.Drawing.Color.White
        Me.Re.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Re.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Re.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Re.Size = New System.Drawing.Size(30, 30)
        Me.Re.TabIndex = 344
        Me.Re.Text = "Re"
        Me.ToolTip1.SetToolTip(Me.Re, "Rhenium")
        '
        'W
        '
        Me.W.BackColor = System.Drawing.Color.Transparent
        Me.W.BackColor1 = System.Drawing.Color.Transparent
        Me.W.BackColor2 = System.Drawing.Color.Transparent
        Me.W.BorderHover = True
        Me.W.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.W.BorderNormal = True
        Me.W.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.W.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.W.ClickColor1 = System.Drawing.Color.White
        Me.W.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.W.Cursor = System.Windows.Forms.Cursors.Hand
        Me.W.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.W.HoverColor1 = System.Drawing.Color.White
        Me.W.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.W.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.W.Location = New System.Drawing.Point(153, 193)
        Me.W.Name = "W"
        Me.W.SelectedColor1 = System.Drawing.Color.White
        Me.W.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.W.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.W.SelectedHoverColor2 = System.Drawing.Color.White
        Me.W.Size = New System.Drawing.Size(30, 30)
        Me.W.TabIndex = 343
        Me.W.Text = "W"
        Me.ToolTip1.SetToolTip(Me.W, "Tungsten")
        '
        'Ta
        '
        Me.Ta.BackColor = System.Drawing.Color.Transparent
        Me.Ta.BackColor1 = System.Drawing.Color.Transparent
        Me.Ta.BackColor2 = System.Drawing.Color.Transparent
        Me.Ta.BorderHover = True
        Me.Ta.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ta.BorderNormal = True
        Me.Ta.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ta.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ta.ClickColor1 = System.Drawing.Color.White
        Me.Ta.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ta.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ta.HoverColor1 = System.Drawing.Color.White
        Me.Ta.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ta.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ta.Location = New System.Drawing.Point(124, 193)
        Me.Ta.Name = "Ta"
        Me.Ta.SelectedColor1 = System.Drawing.Color.White
        Me.Ta.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ta.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ta.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ta.Size = New System.Drawing.Size(30, 30)
        Me.Ta.TabIndex = 342
        Me.Ta.Text = "Ta"
        Me.ToolTip1.SetToolTip(Me.Ta, "Tantalum")
        '
        'Hf
        '
        Me.Hf.BackColor = System.Drawing.Color.Transparent
        Me.Hf.BackColor1 = System.Drawing.Color.Transparent
        Me.Hf.BackColor2 = System.Drawing.Color.Transparent
        Me.Hf.BorderHover = True
        Me.Hf.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hf.BorderNormal = True
        Me.Hf.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hf.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Hf.ClickColor1 = System.Drawing.Color.White
        Me.Hf.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Hf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Hf.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hf.HoverColor1 = System.Drawing.Color.White
        Me.Hf.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Hf.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Hf.Location = New System.Drawing.Point(95, 193)
        Me.Hf.Name = "Hf"
        Me.Hf.SelectedColor1 = System.Drawing.Color.White
        Me.Hf.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hf.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Hf.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Hf.Size = New System.Drawing.Size(30, 30)
        Me.Hf.TabIndex = 341
        Me.Hf.Text = "Hf"
        Me.ToolTip1.SetToolTip(Me.Hf, "Hafnium")
        '
        'Cd
        '
        Me.Cd.BackColor = System.Drawing.Color.Transparent
        Me.Cd.BackColor1 = System.Drawing.Color.Transparent
        Me.Cd.BackColor2 = System.Drawing.Color.Transparent
        Me.Cd.BorderHover = True
        Me.Cd.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cd.BorderNormal = True
        Me.Cd.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cd.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cd.ClickColor1 = System.Drawing.Color.White
        Me.Cd.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cd.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cd.HoverColor1 = System.Drawing.Color.White
        Me.Cd.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cd.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cd.Location = New System.Drawing.Point(327, 164)
        Me.Cd.Name = "Cd"
        Me.Cd.SelectedColor1 = System.Drawing.Color.White
        Me.Cd.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cd.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cd.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cd.Size = New System.Drawing.Size(30, 30)
        Me.Cd.TabIndex = 340
        Me.Cd.Text = "Cd"
        Me.ToolTip1.SetToolTip(Me.Cd, "Cadmium")
        '
        'Ag
        '
        Me.Ag.BackColor = System.Drawing.Color.Transparent
        Me.Ag.BackColor1 = System.Drawing.Color.Transparent
        Me.Ag.BackColor2 = System.Drawing.Color.Transparent
        Me.Ag.BorderHover = True
        Me.Ag.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ag.BorderNormal = True
        Me.Ag.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ag.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ag.ClickColor1 = System.Drawing.Color.White
        Me.Ag.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ag.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ag.HoverColor1 = System.Drawing.Color.White
        Me.Ag.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ag.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ag.Location = New System.Drawing.Point(298, 164)
        Me.Ag.Name = "Ag"
        Me.Ag.SelectedColor1 = System.Drawing.Color.White
        Me.Ag.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ag.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ag.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ag.Size = New System.Drawing.Size(30, 30)
        Me.Ag.TabIndex = 339
        Me.Ag.Text = "Ag"
        Me.ToolTip1.SetToolTip(Me.Ag, "Silver")
        '
        'Pd
        '
        Me.Pd.BackColor = System.Drawing.Color.Transparent
        Me.Pd.BackColor1 = System.Drawing.Color.Transparent
        Me.Pd.BackColor2 = System.Drawing.Color.Transparent
        Me.Pd.BorderHover = True
        Me.Pd.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Pd.BorderNormal = True
        Me.Pd.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Pd.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Pd.ClickColor1 = System.Drawing.Color.White
        Me.Pd.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Pd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pd.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pd.HoverColor1 = System.Drawing.Color.White
        Me.Pd.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Pd.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Pd.Location = New System.Drawing.Point(269, 164)
        Me.Pd.Name = "Pd"
        Me.Pd.SelectedColor1 = System.Drawing.Color.White
        Me.Pd.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Pd.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Pd.SelectedHoverColor2 = System.Drawing.Color.White
    End Sub

#End Region

End Class
