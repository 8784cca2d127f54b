Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ' Part 6 of the designer code: the end of Pd, the element buttons from Rh to Ca, and the start
    ' of K (Part 7 goes on from K.SelectedHoverColor2).
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Me.Pd.Size = New System.Drawing.Size(30, 30)
        Me.Pd.TabIndex = 338
        Me.Pd.Text = "Pd"
        Me.ToolTip1.SetToolTip(Me.Pd, "Palladium")
        '
        'Rh
        '
        Me.Rh.BackColor = System.Drawing.Color.Transparent
        Me.Rh.BackColor1 = System.Drawing.Color.Transparent
        Me.Rh.BackColor2 = System.Drawing.Color.Transparent
        Me.Rh.BorderHover = True
        Me.Rh.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rh.BorderNormal = True
        Me.Rh.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rh.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rh.ClickColor1 = System.Drawing.Color.White
        Me.Rh.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Rh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Rh.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rh.HoverColor1 = System.Drawing.Color.White
        Me.Rh.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rh.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rh.Location = New System.Drawing.Point(240, 164)
        Me.Rh.Name = "Rh"
        Me.Rh.SelectedColor1 = System.Drawing.Color.White
        Me.Rh.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rh.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rh.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Rh.Size = New System.Drawing.Size(30, 30)
        Me.Rh.TabIndex = 337
        Me.Rh.Text = "Rh"
        Me.ToolTip1.SetToolTip(Me.Rh, "Rhodium")
        '
        'Ru
        '
        Me.Ru.BackColor = System.Drawing.Color.Transparent
        Me.Ru.BackColor1 = System.Drawing.Color.Transparent
        Me.Ru.BackColor2 = System.Drawing.Color.Transparent
        Me.Ru.BorderHover = True
        Me.Ru.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ru.BorderNormal = True
        Me.Ru.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ru.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ru.ClickColor1 = System.Drawing.Color.White
        Me.Ru.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ru.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ru.HoverColor1 = System.Drawing.Color.White
        Me.Ru.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ru.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ru.Location = New System.Drawing.Point(211, 164)
        Me.Ru.Name = "Ru"
        Me.Ru.SelectedColor1 = System.Drawing.Color.White
        Me.Ru.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ru.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ru.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ru.Size = New System.Drawing.Size(30, 30)
        Me.Ru.TabIndex = 336
        Me.Ru.Text = "Ru"
        Me.ToolTip1.SetToolTip(Me.Ru, "Ruthenium")
        '
        'Tc
        '
        Me.Tc.BackColor = System.Drawing.Color.Transparent
        Me.Tc.BackColor1 = System.Drawing.Color.Transparent
        Me.Tc.BackColor2 = System.Drawing.Color.Transparent
        Me.Tc.BorderHover = True
        Me.Tc.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Tc.BorderNormal = True
        Me.Tc.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Tc.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Tc.ClickColor1 = System.Drawing.Color.White
        Me.Tc.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Tc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tc.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tc.HoverColor1 = System.Drawing.Color.White
        Me.Tc.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Tc.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Tc.Location = New System.Drawing.Point(182, 164)
        Me.Tc.Name = "Tc"
        Me.Tc.SelectedColor1 = System.Drawing.Color.White
        Me.Tc.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Tc.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Tc.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Tc.Size = New System.Drawing.Size(30, 30)
        Me.Tc.TabIndex = 335
        Me.Tc.Text = "Tc"
        Me.ToolTip1.SetToolTip(Me.Tc, "Technetium")
        '
        'Mo
        '
        Me.Mo.BackColor = System.Drawing.Color.Transparent
        Me.Mo.BackColor1 = System.Drawing.Color.Transparent
        Me.Mo.BackColor2 = System.Drawing.Color.Transparent
        Me.Mo.BorderHover = True
        Me.Mo.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mo.BorderNormal = True
        Me.Mo.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mo.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mo.ClickColor1 = System.Drawing.Color.White
        Me.Mo.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Mo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mo.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mo.HoverColor1 = System.Drawing.Color.White
        Me.Mo.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mo.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Mo.Location = New System.Drawing.Point(153, 164)
        Me.Mo.Name = "Mo"
        Me.Mo.SelectedColor1 = System.Drawing.Color.White
        Me.Mo.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mo.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mo.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Mo.Size = New System.Drawing.Size(30, 30)
        Me.Mo.TabIndex = 334
        Me.Mo.Text = "Mo"
        Me.ToolTip1.SetToolTip(Me.Mo, "Molybdenum")
        '
        'Nb
        '
        Me.Nb.BackColor = System.Drawing.Color.Transparent
        Me.Nb.BackColor1 = System.Drawing.Color.Transparent
        Me.Nb.BackColor2 = System.Drawing.Color.Transparent
        Me.Nb.BorderHover = True
        Me.Nb.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Nb.BorderNormal = True
        Me.Nb.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Nb.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Nb.ClickColor1 = System.Drawing.Color.White
        Me.Nb.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Nb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Nb.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nb.HoverColor1 = System.Drawing.Color.White
        Me.Nb.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Nb.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Nb.Location = New System.Drawing.Point(124, 164)
        Me.Nb.Name = "Nb"
        Me.Nb.SelectedColor1 = System.Drawing.Color.White
        Me.Nb.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Nb.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Nb.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Nb.Size = New System.Drawing.Size(30, 30)
        Me.Nb.TabIndex = 333
        Me.Nb.Text = "Nb"
        Me.ToolTip1.SetToolTip(Me.Nb, "Niobium")
        '
        'Zr
        '
        Me.Zr.BackColor = System.Drawing.Color.Transparent
        Me.Zr.BackColor1 = System.Drawing.Color.Transparent
        Me.Zr.BackColor2 = System.Drawing.Color.Transparent
        Me.Zr.BorderHover = True
        Me.Zr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Zr.BorderNormal = True
        Me.Zr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Zr.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Zr.ClickColor1 = System.Drawing.Color.White
        Me.Zr.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Zr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Zr.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zr.HoverColor1 = System.Drawing.Color.White
        Me.Zr.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Zr.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Zr.Location = New System.Drawing.Point(95, 164)
        Me.Zr.Name = "Zr"
        Me.Zr.SelectedColor1 = System.Drawing.Color.White
        Me.Zr.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Zr.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Zr.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Zr.Size = New System.Drawing.Size(30, 30)
        Me.Zr.TabIndex = 332
        Me.Zr.Text = "Zr"
        Me.ToolTip1.SetToolTip(Me.Zr, "Zirconium")
        '
        'Zn
        '
        Me.Zn.BackColor = System.Drawing.Color.Transparent
        Me.Zn.BackColor1 = System.Drawing.Color.Transparent
        Me.Zn.BackColor2 = System.Drawing.Color.Transparent
        Me.Zn.BorderHover = True
        Me.Zn.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Zn.BorderNormal = True
        Me.Zn.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Zn.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Zn.ClickColor1 = System.Drawing.Color.White
        Me.Zn.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Zn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Zn.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zn.HoverColor1 = System.Drawing.Color.White
        Me.Zn.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Zn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Zn.Location = New System.Drawing.Point(327, 135)
        Me.Zn.Name = "Zn"
        Me.Zn.SelectedColor1 = System.Drawing.Color.White
        Me.Zn.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Zn.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Zn.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Zn.Size = New System.Drawing.Size(30, 30)
        Me.Zn.TabIndex = 331
        Me.Zn.Text = "Zn"
        Me.ToolTip1.SetToolTip(Me.Zn, "Zinc")
        '
        'Cu
        '
        Me.Cu.BackColor = System.Drawing.Color.Transparent
        Me.Cu.BackColor1 = System.Drawing.Color.Transparent
        Me.Cu.BackColor2 = System.Drawing.Color.Transparent
        Me.Cu.BorderHover = True
        Me.Cu.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cu.BorderNormal = True
        Me.Cu.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cu.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cu.ClickColor1 = System.Drawing.Color.White
        Me.Cu.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cu.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cu.HoverColor1 = System.Drawing.Color.White
        Me.Cu.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cu.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cu.Location = New System.Drawing.Point(298, 135)
        Me.Cu.Name = "Cu"
        Me.Cu.SelectedColor1 = System.Drawing.Color.White
        Me.Cu.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cu.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cu.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cu.Size = New System.Drawing.Size(30, 30)
        Me.Cu.TabIndex = 330
        Me.Cu.Text = "Cu"
        Me.ToolTip1.SetToolTip(Me.Cu, "Copper")
        '
        'Ni
        '
        Me.Ni.BackColor = System.Drawing.Color.Transparent
        Me.Ni.BackColor1 = System.Drawing.Color.Transparent
        Me.Ni.BackColor2 = System.Drawing.Color.Transparent
        Me.Ni.BorderHover = True
        Me.Ni.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ni.BorderNormal = True
        Me.Ni.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ni.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ni.ClickColor1 = System.Drawing.Color.White
        Me.Ni.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ni.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ni.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ni.HoverColor1 = System.Drawing.Color.White
        Me.Ni.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ni.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ni.Location = New System.Drawing.Point(269, 135)
        Me.Ni.Name = "Ni"
        Me.Ni.SelectedColor1 = System.Drawing.Color.White
        Me.Ni.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ni.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ni.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ni.Size = New System.Drawing.Size(30, 30)
        Me.Ni.TabIndex = 329
        Me.Ni.Text = "Ni"
        Me.ToolTip1.SetToolTip(Me.Ni, "Nickel")
        '
        'Co
        '
        Me.Co.BackColor = System.Drawing.Color.Transparent
        Me.Co.BackColor1 = System.Drawing.Color.Transparent
        Me.Co.BackColor2 = System.Drawing.Color.Transparent
        Me.Co.BorderHover = True
        Me.Co.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Co.BorderNormal = True
        Me.Co.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Co.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Co.ClickColor1 = System.Drawing.Color.White
        Me.Co.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Co.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Co.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Co.HoverColor1 = System.Drawing.Color.White
        Me.Co.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Co.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Co.Location = New System.Drawing.Point(240, 135)
        Me.Co.Name = "Co"
        Me.Co.SelectedColor1 = System.Drawing.Color.White
        Me.Co.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Co.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Co.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Co.Size = New System.Drawing.Size(30, 30)
        Me.Co.TabIndex = 328
        Me.Co.Text = "Co"
        Me.ToolTip1.SetToolTip(Me.Co, "Cobalt")
        '
        'Fe
        '
        Me.Fe.BackColor = System.Drawing.Color.Transparent
        Me.Fe.BackColor1 = System.Drawing.Color.Transparent
        Me.Fe.BackColor2 = System.Drawing.Color.Transparent
        Me.Fe.BorderHover = True
        Me.Fe.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Fe.BorderNormal = True
        Me.Fe.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Fe.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Fe.ClickColor1 = System.Drawing.Color.White
        Me.Fe.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Fe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Fe.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fe.HoverColor1 = System.Drawing.Color.White
        Me.Fe.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Fe.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Fe.Location = New System.Drawing.Point(211, 135)
        Me.Fe.Name = "Fe"
        Me.Fe.SelectedColor1 = System.Drawing.Color.White
        Me.Fe.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Fe.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Fe.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Fe.Size = New System.Drawing.Size(30, 30)
        Me.Fe.TabIndex = 327
        Me.Fe.Text = "Fe"
        Me.ToolTip1.SetToolTip(Me.Fe, "Iron")
        '
        'Mn
        '
        Me.Mn.BackColor = System.Drawing.Color.Transparent
        Me.Mn.BackColor1 = System.Drawing.Color.Transparent
        Me.Mn.BackColor2 = System.Drawing.Color.Transparent
        Me.Mn.BorderHover = True
        Me.Mn.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mn.BorderNormal = True
        Me.Mn.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mn.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mn.ClickColor1 = System.Drawing.Color.White
        Me.Mn.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Mn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mn.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mn.HoverColor1 = System.Drawing.Color.White
        Me.Mn.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Mn.Location = New System.Drawing.Point(182, 135)
        Me.Mn.Name = "Mn"
        Me.Mn.SelectedColor1 = System.Drawing.Color.White
        Me.Mn.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mn.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mn.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Mn.Size = New System.Drawing.Size(30, 30)
        Me.Mn.TabIndex = 326
        Me.Mn.Text = "Mn"
        Me.ToolTip1.SetToolTip(Me.Mn, "Manganese")
        '
        'Cr
        '
        Me.Cr.BackColor = System.Drawing.Color.Transparent
        Me.Cr.BackColor1 = System.Drawing.Color.Transparent
        Me.Cr.BackColor2 = System.Drawing.Color.Transparent
        Me.Cr.BorderHover = True
        Me.Cr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cr.BorderNormal = True
        Me.Cr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cr.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cr.ClickColor1 = System.Drawing.Color.White
        Me.Cr.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cr.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cr.HoverColor1 = System.Drawing.Color.White
        Me.Cr.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cr.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cr.Location = New System.Drawing.Point(153, 135)
        Me.Cr.Name = "Cr"
        Me.Cr.SelectedColor1 = System.Drawing.Color.White
        Me.Cr.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cr.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cr.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cr.Size = New System.Drawing.Size(30, 30)
        Me.Cr.TabIndex = 325
        Me.Cr.Text = "Cr"
        Me.ToolTip1.SetToolTip(Me.Cr, "Chromium")
        '
        'V
        '
        Me.V.BackColor = System.Drawing.Color.Transparent
        Me.V.BackColor1 = System.Drawing.Color.Transparent
        Me.V.BackColor2 = System.Drawing.Color.Transparent
        Me.V.BorderHover = True
        Me.V.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.V.BorderNormal = True
        Me.V.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.V.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.V.ClickColor1 = System.Drawing.Color.White
        Me.V.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.V.Cursor = System.Windows.Forms.Cursors.Hand
        Me.V.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V.HoverColor1 = System.Drawing.Color.White
        Me.V.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.V.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V.Location = New System.Drawing.Point(124, 135)
        Me.V.Name = "V"
        Me.V.SelectedColor1 = System.Drawing.Color.White
        Me.V.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.V.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.V.SelectedHoverColor2 = System.Drawing.Color.White
        Me.V.Size = New System.Drawing.Size(30, 30)
        Me.V.TabIndex = 324
        Me.V.Text = "V"
        Me.ToolTip1.SetToolTip(Me.V, "Vanadium")
        '
        'Ti
        '
        Me.Ti.BackColor = System.Drawing.Color.Transparent
        Me.Ti.BackColor1 = System.Drawing.Color.Transparent
        Me.Ti.BackColor2 = System.Drawing.Color.Transparent
        Me.Ti.BorderHover = True
        Me.Ti.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ti.BorderNormal = True
        Me.Ti.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ti.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ti.ClickColor1 = System.Drawing.Color.White
        Me.Ti.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ti.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ti.HoverColor1 = System.Drawing.Color.White
        Me.Ti.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ti.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ti.Location = New System.Drawing.Point(95, 135)
        Me.Ti.Name = "Ti"
        Me.Ti.SelectedColor1 = System.Drawing.Color.White
        Me.Ti.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ti.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ti.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ti.Size = New System.Drawing.Size(30, 30)
        Me.Ti.TabIndex = 323
        Me.Ti.Text = "Ti"
        Me.ToolTip1.SetToolTip(Me.Ti, "Titanium")
        '
        'La
        '
        Me.La.BackColor = System.Drawing.Color.Transparent
        Me.La.BackColor1 = System.Drawing.Color.Transparent
        Me.La.BackColor2 = System.Drawing.Color.Transparent
        Me.La.BorderHover = True
        Me.La.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.La.BorderNormal = True
        Me.La.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.La.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.La.ClickColor1 = System.Drawing.Color.White
        Me.La.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.La.Cursor = System.Windows.Forms.Cursors.Hand
        Me.La.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.La.HoverColor1 = System.Drawing.Color.White
        Me.La.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.La.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.La.Location = New System.Drawing.Point(66, 193)
        Me.La.Name = "La"
        Me.La.SelectedColor1 = System.Drawing.Color.White
        Me.La.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.La.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.La.SelectedHoverColor2 = System.Drawing.Color.White
        Me.La.Size = New System.Drawing.Size(30, 30)
        Me.La.TabIndex = 322
        Me.La.Text = "La"
        Me.ToolTip1.SetToolTip(Me.La, "Lanthanum")
        '
        'Y
        '
        Me.Y.BackColor = System.Drawing.Color.Transparent
        Me.Y.BackColor1 = System.Drawing.Color.Transparent
        Me.Y.BackColor2 = System.Drawing.Color.Transparent
        Me.Y.BorderHover = True
        Me.Y.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Y.BorderNormal = True
        Me.Y.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Y.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Y.ClickColor1 = System.Drawing.Color.White
        Me.Y.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Y.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Y.HoverColor1 = System.Drawing.Color.White
        Me.Y.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Y.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Y.Location = New System.Drawing.Point(66, 164)
        Me.Y.Name = "Y"
        Me.Y.SelectedColor1 = System.Drawing.Color.White
        Me.Y.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Y.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Y.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Y.Size = New System.Drawing.Size(30, 30)
        Me.Y.TabIndex = 321
        Me.Y.Text = "Y"
        Me.ToolTip1.SetToolTip(Me.Y, "Yttrium")
        '
        'Sc
        '
        Me.Sc.BackColor = System.Drawing.Color.Transparent
        Me.Sc.BackColor1 = System.Drawing.Color.Transparent
        Me.Sc.BackColor2 = System.Drawing.Color.Transparent
        Me.Sc.BorderHover = True
        Me.Sc.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sc.BorderNormal = True
        Me.Sc.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sc.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sc.ClickColor1 = System.Drawing.Color.White
        Me.Sc.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sc.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc.HoverColor1 = System.Drawing.Color.White
        Me.Sc.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sc.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sc.Location = New System.Drawing.Point(66, 135)
        Me.Sc.Name = "Sc"
        Me.Sc.SelectedColor1 = System.Drawing.Color.White
        Me.Sc.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sc.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sc.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sc.Size = New System.Drawing.Size(30, 30)
        Me.Sc.TabIndex = 320
        Me.Sc.Text = "Sc"
        Me.ToolTip1.SetToolTip(Me.Sc, "Scandium")
        '
        'Th
        '
        Me.Th.BackColor = System.Drawing.Color.Transparent
        Me.Th.BackColor1 = System.Drawing.Color.Transparent
        Me.Th.BackColor2 = System.Drawing.Color.Transparent
        Me.Th.BorderHover = True
        Me.Th.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Th.BorderNormal = True
        Me.Th.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Th.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Th.ClickColor1 = System.Drawing.Color.White
        Me.Th.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Th.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Th.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Th.HoverColor1 = System.Drawing.Color.White
        Me.Th.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Th.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Th.Location = New System.Drawing.Point(124, 285)
        Me.Th.Name = "Th"
        Me.Th.SelectedColor1 = System.Drawing.Color.White
        Me.Th.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Th.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Th.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Th.Size = New System.Drawing.Size(30, 30)
        Me.Th.TabIndex = 319
        Me.Th.Text = "Th"
        Me.ToolTip1.SetToolTip(Me.Th, "Thorium")
        '
        'Ce
        '
        Me.Ce.BackColor = System.Drawing.Color.Transparent
        Me.Ce.BackColor1 = System.Drawing.Color.Transparent
        Me.Ce.BackColor2 = System.Drawing.Color.Transparent
        Me.Ce.BorderHover = True
        Me.Ce.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ce.BorderNormal = True
        Me.Ce.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ce.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ce.ClickColor1 = System.Drawing.Color.White
        Me.Ce.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ce.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ce.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ce.HoverColor1 = System.Drawing.Color.White
        Me.Ce.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ce.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ce.Location = New System.Drawing.Point(124, 256)
        Me.Ce.Name = "Ce"
        Me.Ce.SelectedColor1 = System.Drawing.Color.White
        Me.Ce.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ce.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ce.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ce.Size = New System.Drawing.Size(30, 30)
        Me.Ce.TabIndex = 318
        Me.Ce.Text = "Ce"
        Me.ToolTip1.SetToolTip(Me.Ce, "Cerium")
        '
        'Db
        '
        Me.Db.BackColor = System.Drawing.Color.Transparent
        Me.Db.BackColor1 = System.Drawing.Color.Transparent
        Me.Db.BackColor2 = System.Drawing.Color.Transparent
        Me.Db.BorderHover = True
        Me.Db.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Db.BorderNormal = True
        Me.Db.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Db.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Db.ClickColor1 = System.Drawing.Color.White
        Me.Db.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Db.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Db.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Db.HoverColor1 = System.Drawing.Color.White
        Me.Db.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Db.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Db.Location = New System.Drawing.Point(124, 222)
        Me.Db.Name = "Db"
        Me.Db.SelectedColor1 = System.Drawing.Color.White
        Me.Db.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Db.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Db.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Db.Size = New System.Drawing.Size(30, 30)
        Me.Db.TabIndex = 317
        Me.Db.Text = "Db"
        Me.ToolTip1.SetToolTip(Me.Db, "Dubnium")
        '
        'Rf
        '
        Me.Rf.BackColor = System.Drawing.Color.Transparent
        Me.Rf.BackColor1 = System.Drawing.Color.Transparent
        Me.Rf.BackColor2 = System.Drawing.Color.Transparent
        Me.Rf.BorderHover = True
        Me.Rf.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rf.BorderNormal = True
        Me.Rf.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rf.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rf.ClickColor1 = System.Drawing.Color.White
        Me.Rf.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Rf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Rf.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rf.HoverColor1 = System.Drawing.Color.White
        Me.Rf.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rf.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rf.Location = New System.Drawing.Point(95, 222)
        Me.Rf.Name = "Rf"
        Me.Rf.SelectedColor1 = System.Drawing.Color.White
        Me.Rf.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rf.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rf.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Rf.Size = New System.Drawing.Size(30, 30)
        Me.Rf.TabIndex = 316
        Me.Rf.Text = "Rf"
        Me.ToolTip1.SetToolTip(Me.Rf, "Rutherfordium")
        '
        'Ac
        '
        Me.Ac.BackColor = System.Drawing.Color.Transparent
        Me.Ac.BackColor1 = System.Drawing.Color.Transparent
        Me.Ac.BackColor2 = System.Drawing.Color.Transparent
        Me.Ac.BorderHover = True
        Me.Ac.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ac.BorderNormal = True
        Me.Ac.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ac.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ac.ClickColor1 = System.Drawing.Color.White
        Me.Ac.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ac.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ac.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ac.HoverColor1 = System.Drawing.Color.White
        Me.Ac.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ac.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ac.Location = New System.Drawing.Point(66, 222)
        Me.Ac.Name = "Ac"
        Me.Ac.SelectedColor1 = System.Drawing.Color.White
        Me.Ac.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ac.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ac.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ac.Size = New System.Drawing.Size(30, 30)
        Me.Ac.TabIndex = 315
        Me.Ac.Text = "Ac"
        Me.ToolTip1.SetToolTip(Me.Ac, "Actinium")
        '
        'Ra
        '
        Me.Ra.BackColor = System.Drawing.Color.Transparent
        Me.Ra.BackColor1 = System.Drawing.Color.Transparent
        Me.Ra.BackColor2 = System.Drawing.Color.Transparent
        Me.Ra.BorderHover = True
        Me.Ra.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ra.BorderNormal = True
        Me.Ra.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ra.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ra.ClickColor1 = System.Drawing.Color.White
        Me.Ra.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ra.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ra.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ra.HoverColor1 = System.Drawing.Color.White
        Me.Ra.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ra.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ra.Location = New System.Drawing.Point(37, 222)
        Me.Ra.Name = "Ra"
        Me.Ra.SelectedColor1 = System.Drawing.Color.White
        Me.Ra.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ra.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ra.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ra.Size = New System.Drawing.Size(30, 30)
        Me.Ra.TabIndex = 314
        Me.Ra.Text = "Ra"
        Me.ToolTip1.SetToolTip(Me.Ra, "Radium")
        '
        'Ba
        '
        Me.Ba.BackColor = System.Drawing.Color.Transparent
        Me.Ba.BackColor1 = System.Drawing.Color.Transparent
        Me.Ba.BackColor2 = System.Drawing.Color.Transparent
        Me.Ba.BorderHover = True
        Me.Ba.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ba.BorderNormal = True
        Me.Ba.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ba.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ba.ClickColor1 = System.Drawing.Color.White
        Me.Ba.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ba.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ba.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ba.HoverColor1 = System.Drawing.Color.White
        Me.Ba.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ba.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ba.Location = New System.Drawing.Point(37, 193)
        Me.Ba.Name = "Ba"
        Me.Ba.SelectedColor1 = System.Drawing.Color.White
        Me.Ba.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ba.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ba.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ba.Size = New System.Drawing.Size(30, 30)
        Me.Ba.TabIndex = 313
        Me.Ba.Text = "Ba"
        Me.ToolTip1.SetToolTip(Me.Ba, "Barium")
        '
        'Fr
        '
        Me.Fr.BackColor = System.Drawing.Color.Transparent
        Me.Fr.BackColor1 = System.Drawing.Color.Transparent
        Me.Fr.BackColor2 = System.Drawing.Color.Transparent
        Me.Fr.BorderHover = True
        Me.Fr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Fr.BorderNormal = True
        Me.Fr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Fr.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Fr.ClickColor1 = System.Drawing.Color.White
        Me.Fr.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Fr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Fr.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fr.HoverColor1 = System.Drawing.Color.White
        Me.Fr.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Fr.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Fr.Location = New System.Drawing.Point(8, 222)
        Me.Fr.Name = "Fr"
        Me.Fr.SelectedColor1 = System.Drawing.Color.White
        Me.Fr.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Fr.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Fr.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Fr.Size = New System.Drawing.Size(30, 30)
        Me.Fr.TabIndex = 312
        Me.Fr.Text = "Fr"
        Me.ToolTip1.SetToolTip(Me.Fr, "Francium")
        '
        'Cs
        '
        Me.Cs.BackColor = System.Drawing.Color.Transparent
        Me.Cs.BackColor1 = System.Drawing.Color.Transparent
        Me.Cs.BackColor2 = System.Drawing.Color.Transparent
        Me.Cs.BorderHover = True
        Me.Cs.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cs.BorderNormal = True
        Me.Cs.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cs.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Cs.ClickColor1 = System.Drawing.Color.White
        Me.Cs.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Cs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cs.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cs.HoverColor1 = System.Drawing.Color.White
        Me.Cs.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Cs.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cs.Location = New System.Drawing.Point(8, 193)
        Me.Cs.Name = "Cs"
        Me.Cs.SelectedColor1 = System.Drawing.Color.White
        Me.Cs.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cs.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Cs.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Cs.Size = New System.Drawing.Size(30, 30)
        Me.Cs.TabIndex = 311
        Me.Cs.Text = "Cs"
        Me.ToolTip1.SetToolTip(Me.Cs, "Cesium")
        '
        'Sr
        '
        Me.Sr.BackColor = System.Drawing.Color.Transparent
        Me.Sr.BackColor1 = System.Drawing.Color.Transparent
        Me.Sr.BackColor2 = System.Drawing.Color.Transparent
        Me.Sr.BorderHover = True
        Me.Sr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sr.BorderNormal = True
        Me.Sr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sr.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sr.ClickColor1 = System.Drawing.Color.White
        Me.Sr.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sr.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sr.HoverColor1 = System.Drawing.Color.White
        Me.Sr.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sr.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sr.Location = New System.Drawing.Point(37, 164)
        Me.Sr.Name = "Sr"
        Me.Sr.SelectedColor1 = System.Drawing.Color.White
        Me.Sr.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sr.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sr.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sr.Size = New System.Drawing.Size(30, 30)
        Me.Sr.TabIndex = 310
        Me.Sr.Text = "Sr"
        Me.ToolTip1.SetToolTip(Me.Sr, "Strontium")
        '
        'Rb
        '
        Me.Rb.BackColor = System.Drawing.Color.Transparent
        Me.Rb.BackColor1 = System.Drawing.Color.Transparent
        Me.Rb.BackColor2 = System.Drawing.Color.Transparent
        Me.Rb.BorderHover = True
        Me.Rb.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rb.BorderNormal = True
        Me.Rb.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rb.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Rb.ClickColor1 = System.Drawing.Color.White
        Me.Rb.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Rb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Rb.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rb.HoverColor1 = System.Drawing.Color.White
        Me.Rb.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Rb.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rb.Location = New System.Drawing.Point(8, 164)
        Me.Rb.Name = "Rb"
        Me.Rb.SelectedColor1 = System.Drawing.Color.White
        Me.Rb.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rb.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Rb.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Rb.Size = New System.Drawing.Size(30, 30)
        Me.Rb.TabIndex = 309
        Me.Rb.Text = "Rb"
        Me.ToolTip1.SetToolTip(Me.Rb, "Rubidium")
        '
        'Ca
        '
        Me.Ca.BackColor = System.Drawing.Color.Transparent
        Me.Ca.BackColor1 = System.Drawing.Color.Transparent
        Me.Ca.BackColor2 = System.Drawing.Color.Transparent
        Me.Ca.BorderHover = True
        Me.Ca.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ca.BorderNormal = True
        Me.Ca.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ca.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Ca.ClickColor1 = System.Drawing.Color.White
        Me.Ca.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Ca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ca.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ca.HoverColor1 = System.Drawing.Color.White
        Me.Ca.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Ca.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ca.Location = New System.Drawing.Point(37, 135)
        Me.Ca.Name = "Ca"
        Me.Ca.SelectedColor1 = System.Drawing.Color.White
        Me.Ca.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ca.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Ca.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Ca.Size = New System.Drawing.Size(30, 30)
        Me.Ca.TabIndex = 308
        Me.Ca.Text = "Ca"
        Me.ToolTip1.SetToolTip(Me.Ca, "Calcium")
        '
        'K
        '
        Me.K.BackColor = System.Drawing.Color.Transparent
        Me.K.BackColor1 = System.Drawing.Color.Transparent
        Me.K.BackColor2 = System.Drawing.Color.Transparent
        Me.K.BorderHover = True
        Me.K.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.K.BorderNormal = True
        Me.K.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.K.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.K.ClickColor1 = System.Drawing.Color.White
        Me.K.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.K.Cursor = System.Windows.Forms.Cursors.Hand
        Me.K.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.K.HoverColor1 = System.Drawing.Color.White
        Me.K.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.K.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.K.Location = New System.Drawing.Point(8, 135)
        Me.K.Name = "K"
        Me.K.SelectedColor1 = System.Drawing.Color.White
        Me.K.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.K.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
    End Sub

End Class
