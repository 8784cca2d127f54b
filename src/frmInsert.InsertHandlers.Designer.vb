Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ' The code-behind that no piece holds: tab switching, button layout, the Hide* groups and
    ' DoInsert, which hands an inserted symbol to the host window.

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

    ''' <summary>
    ''' Marks getTab as the selected tab and resets the others (compare frmOptions.ChangePanel).
    ''' </summary>
    Private Sub ChangePanel(ByVal getTab As Lybra.Forms.Controls.HoverGradientButton)
        PeriodicTab.Selected = False
        PeriodicTab.Height = 23
        SymbolsTab.Selected = False
        SymbolsTab.Height = 23
        WordTab.Selected = False
        WordTab.Height = 23

        getTab.Selected = True
        getTab.Height = 24

        PeriodicTab.Refresh()
        SymbolsTab.Refresh()
        WordTab.Refresh()
    End Sub

    ''' <summary>
    ''' Places btn in the palette grid at column col and row row.
    ''' </summary>
    Private Sub MoveButton(ByVal btn As Control, ByVal col As Integer, ByVal row As Integer)
        ' The grid of the designer layout: the first cell at (8, 32), cells 40 apart.
        btn.Left = 8 + col * 40
        btn.Top = 32 + row * 40
    End Sub

    Private Sub HideShapes()
        Rectangle.Visible = False
        Circle.Visible = False
        Triangle.Visible = False
        Parallelogram.Visible = False
        Trapezoid.Visible = False
        Cube.Visible = False
        Cylinder.Visible = False
        Cone.Visible = False
        Pyramid.Visible = False
        Sphere.Visible = False
    End Sub

    Private Sub HideDocSymbols()
        ' The symbols that only the document screen places (SetupButtons, WhichScreen = 3), and its
        ' Tab and Page Break keys. New Line is hidden by the callers that need it hidden.
        Tab.Visible = False
        PageBreak.Visible = False
        NotEquals.Visible = False
        Congruent.Visible = False
        PlusMinus.Visible = False
        AngleSymbol.Visible = False
        TriangleSymbol.Visible = False
        CircleSymbol.Visible = False
        ParallelSymbol.Visible = False
        PerpendicularSymbol.Visible = False
        SimilarSymbol.Visible = False
    End Sub

    Private Sub HideTrig()
        Sine.Visible = False
        Cosine.Visible = False
        Tangent.Visible = False
        Secant.Visible = False
        Cosecant.Visible = False
        Cotangent.Visible = False
        Theta.Visible = False
    End Sub

    Private Sub HideCalcPrecalc()
        Limit.Visible = False
        Summation.Visible = False
        DefiniteIntegral.Visible = False
        IndefiniteIntegral.Visible = False
    End Sub

    Private Sub HideUnionIntersection()
        Union.Visible = False
        Intersection.Visible = False
    End Sub

    Private Sub HideFunctionsLogs()
        FXfunction.Visible = False
        PiecewiseFunction.Visible = False
        NaturalLog.Visible = False
        Log.Visible = False
        BaseNLog.Visible = False
        LogBaseValue.Visible = False
    End Sub

    ''' <summary>
    ''' Hands insertText to the host window (frmPaper, frmGraph or frmMathWord, whichever holds
    ''' this palette) through its QIClick: the host inserts it at the caret and moves the caret
    ''' caretOffset characters on. eraseFirst tells the host, through DoErase, to erase the
    ''' current problem first; description names the object for the host's checks ("subscript").
    ''' </summary>
    Private Sub DoInsert(ByVal insertText As String, ByVal caretOffset As Integer, ByVal eraseFirst As Boolean, ByVal description As String)
        DoErase = eraseFirst
        ' Late bound (Option Strict Off): every host has a Public QIClick of this form.
        Dim host As Object = ParentForm
        host.QIClick(insertText, caretOffset, description)
    End Sub

    ''' <summary>
    ''' The symbol buttons. A problem or graph input takes the keyboard notation (FixInput turns it
    ''' into render tags); a document (WhichScreen 3) takes the document notation that
    ''' frmMathWord.BuildPage reads, as its own Insert menu does.
    ''' </summary>
    Private Sub InsertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parenthesis.Click, Brackets.Click, AbsoluteValue.Click, Fraction.Click, Exponent.Click, Subscript.Click, SquareRoot.Click, NthRoot.Click, Log.Click, NaturalLog.Click, BaseNLog.Click, Pi.Click, Theta.Click, Infinity.Click, GreaterEqual.Click, LessEqual.Click, NotEquals.Click, DivisionSymbol.Click, PlusMinus.Click, Union.Click, Intersection.Click, SetNotation.Click, ISetNotation.Click, DegreeSymbol.Click, Point.Click, PointSlope.Click, Segment.Click, SegmentSlope.Click, FXfunction.Click, PiecewiseFunction.Click, ScientificNotation.Click, MultiFraction.Click, Limit.Click, Summation.Click, DefiniteIntegral.Click, IndefiniteIntegral.Click, Sine.Click, Cosine.Click, Tangent.Click, Secant.Click, Cosecant.Click, Cotangent.Click, Congruent.Click, AngleSymbol.Click, TriangleSymbol.Click, CircleSymbol.Click, ParallelSymbol.Click, PerpendicularSymbol.Click, SimilarSymbol.Click, RightTriangle.Click, Rectangle.Click, Circle.Click, Triangle.Click, Parallelogram.Click, Trapezoid.Click, Cube.Click, Cylinder.Click, Cone.Click, Pyramid.Click, Sphere.Click, NewLine.Click, Tab.Click, PageBreak.Click, Alpha.Click, Mu.Click, Sigma.Click
        Dim isDoc As Boolean = (WhichScreen = 3)
        Select Case CType(sender, Control).Name
            Case "Parenthesis" : DoInsert("()", 1, False, "")
            Case "Brackets" : DoInsert("[]", 1, False, "")
            Case "AbsoluteValue" : DoInsert("||", 1, False, "")
            Case "Fraction" : DoInsert("()/()", 1, False, "")
            Case "Exponent" : DoInsert("^", 1, False, "")
            Case "Subscript" : DoInsert("[" & SubValue.Text & "]", SubValue.Text.Length + 2, False, "subscript")
            Case "SquareRoot"
                If isDoc Then DoInsert("Root[?]", 5, False, "") Else DoInsert("~()", 2, False, "")
            Case "NthRoot"
                ' The index is taken from the box on the button: "~3:(x)" is the cube root of x.
                If isDoc Then
                    DoInsert("Root:" & RootBaseValue.Text & ":[?]", RootBaseValue.Text.Length + 7, False, "")
                Else
                    DoInsert("~" & RootBaseValue.Text & ":()", RootBaseValue.Text.Length + 3, False, "")
                End If
            Case "Log" : DoInsert("log()", 4, False, "")
            Case "NaturalLog" : DoInsert("ln()", 3, False, "")
            Case "BaseNLog" : DoInsert("log^" & LogBaseValue.Text & "()", LogBaseValue.Text.Length + 5, False, "")
            Case "Pi"
                If isDoc Then DoInsert("<Pi>", 4, False, "") Else DoInsert("pi", 2, False, "")
            Case "Theta"
                If isDoc Then DoInsert("<Theta>", 7, False, "") Else DoInsert("T", 1, False, "")
            Case "Infinity"
                If isDoc Then DoInsert("<Infinity>", 10, False, "") Else DoInsert("I", 1, False, "")
            Case "GreaterEqual" : DoInsert(">=", 2, False, "")
            Case "LessEqual" : DoInsert("<=", 2, False, "")
            Case "NotEquals"
                If isDoc Then DoInsert("<>", 2, False, "") Else DoInsert("$", 1, False, "")
            Case "DivisionSymbol"
                If isDoc Then DoInsert("÷", 1, False, "") Else DoInsert("{", 1, False, "")
            Case "PlusMinus"
                If isDoc Then DoInsert("+/-", 3, False, "") Else DoInsert("\", 1, False, "")
            Case "Union"
                If isDoc Then DoInsert("<Union>", 7, False, "") Else DoInsert("U", 1, False, "")
            Case "Intersection"
                If isDoc Then DoInsert("<Intersection>", 14, False, "") Else DoInsert("O", 1, False, "")
            Case "SetNotation" : DoInsert("B[]", 2, False, "")
            Case "ISetNotation" : DoInsert("C[]", 2, False, "")
            Case "DegreeSymbol"
                If isDoc Then DoInsert("<Degree>", 8, False, "") Else DoInsert("^o", 2, False, "")
            Case "Point" : DoInsert("(,)", 1, False, "")
            Case "PointSlope" : DoInsert("(,),m=", 1, False, "")
            Case "Segment" : DoInsert("R[]", 2, False, "")
            Case "SegmentSlope" : DoInsert("(,),(,)", 1, False, "")
            Case "FXfunction" : DoInsert("f(x)=", 5, False, "")
            Case "PiecewiseFunction"
                ' A problem input drops "or" (it becomes union), so its pieces are "value,condition".
                If isDoc Then DoInsert("P[for_for]", 2, False, "") Else DoInsert("P[,_,]", 2, False, "")
            Case "ScientificNotation" : DoInsert("*10^", 4, False, "")
            Case "MultiFraction" : DoInsert("(()/())/(()/())", 2, False, "")
            Case "Limit"
                If isDoc Then DoInsert("Limit[?:?,?]", 6, False, "") Else DoInsert("L[:,]", 2, False, "")
            Case "Summation"
                If isDoc Then DoInsert("Sum[?,?,?]", 4, False, "") Else DoInsert("S[,,]", 2, False, "")
            Case "DefiniteIntegral"
                If isDoc Then DoInsert("Integral[?,?,?,x]", 9, False, "") Else DoInsert("I[,,,x]", 2, False, "")
            Case "IndefiniteIntegral"
                If isDoc Then DoInsert("Integral[?]", 9, False, "") Else DoInsert("I[]", 2, False, "")
            Case "Sine" : DoInsert("sin()", 4, False, "")
            Case "Cosine" : DoInsert("cos()", 4, False, "")
            Case "Tangent" : DoInsert("tan()", 4, False, "")
            Case "Secant" : DoInsert("sec()", 4, False, "")
            Case "Cosecant" : DoInsert("csc()", 4, False, "")
            Case "Cotangent" : DoInsert("cot()", 4, False, "")
            Case "Congruent" : DoInsert("<Congruent>", 11, False, "")
            Case "AngleSymbol" : DoInsert("<Angle>", 7, False, "")
            Case "TriangleSymbol" : DoInsert("<Triangle>", 10, False, "")
            Case "CircleSymbol" : DoInsert("<Circle>", 8, False, "")
            Case "ParallelSymbol" : DoInsert("<Parallel>", 10, False, "")
            Case "PerpendicularSymbol" : DoInsert("<Perpendicular>", 15, False, "")
            Case "SimilarSymbol" : DoInsert("<Similar>", 9, False, "")
            Case "RightTriangle"
                If isDoc Then DoInsert("Triangle[,,]", 9, False, "") Else DoInsert("T[,,]", 2, False, "")
            Case "Rectangle" : InsertShape("Area[Rectangle,", "A[R,", 2)
            Case "Circle" : InsertShape("Area[Circle,", "A[C,", 1)
            Case "Triangle" : InsertShape("Area[Triangle,", "A[T,", 2)
            Case "Parallelogram" : InsertShape("Area[Parallelogram,", "A[P,", 2)
            Case "Trapezoid" : InsertShape("Area[Trapezoid,", "A[Z,", 3)
            Case "Cube" : InsertShape("Volume[Box,", "V[B,", 3)
            Case "Cylinder" : InsertShape("Volume[Cylinder,", "V[C,", 2)
            Case "Cone" : InsertShape("Volume[Cone,", "V[O,", 2)
            Case "Pyramid" : InsertShape("Volume[Pyramid,", "V[P,", 3)
            Case "Sphere" : InsertShape("Volume[Sphere,", "V[S,", 1)
            Case "NewLine" : DoInsert("_", 1, False, "")
            Case "Tab" : DoInsert("<TAB>", 5, False, "")
            Case "PageBreak" : DoInsert("<PAGE>", 6, False, "")
            Case "Alpha" : DoInsert("alpha", 5, False, "")
            Case "Mu" : DoInsert("mu", 2, False, "")
            Case "Sigma" : DoInsert("sigma", 5, False, "")
        End Select
    End Sub

    ''' <summary>
    ''' An area or volume with fieldCount empty measures, e.g. "A[R,,]" (a document reads
    ''' "Area[Rectangle,,]"); the caret goes to the first measure.
    ''' </summary>
    Private Sub InsertShape(ByVal docStart As String, ByVal inputStart As String, ByVal fieldCount As Integer)
        Dim startStr As String = inputStart
        If WhichScreen = 3 Then startStr = docStart
        DoInsert(startStr & New String(","c, fieldCount - 1) & "]", startStr.Length, False, "")
    End Sub

    ''' <summary>
    ''' A matrix of RowValue rows and ColumnValue columns: cells are split by "," and rows by "_",
    ''' so 2 by 3 inserts "M[,,_,,]". The caret goes to the first cell.
    ''' </summary>
    Private Sub Matrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Matrix.Click
        Dim temp As String = ""

        Dim rows, columns As Integer
        If Char.IsNumber(CChar(RowValue.Text)) = True And Char.IsNumber(CChar(ColumnValue.Text)) = True AndAlso Integer.TryParse(RowValue.Text, rows) AndAlso Integer.TryParse(ColumnValue.Text, columns) Then
            If CInt(RowValue.Text) > 0 And CInt(ColumnValue.Text) > 0 Then
                For i As Integer = 1 To CInt(RowValue.Text)
                    If i > 1 Then temp &= "_"
                    temp &= New String(","c, CInt(ColumnValue.Text) - 1)
                Next

                If WhichScreen = 3 Then
                    DoInsert("Matrix[" & temp & "]", 7, False, "")
                Else
                    DoInsert("M[" & temp & "]", 2, False, "")
                End If
            Else
                basEffects.FMsgBox("Please enter a number greater than 0.", MsgBoxStyle.OkOnly, "Insert Matrix", 1, False)
            End If
        Else
            basEffects.FMsgBox("Please enter a whole number.", MsgBoxStyle.OkOnly, "Insert Matrix", 1, False)
        End If
    End Sub

    ''' <summary>
    ''' The chemistry symbols tab (ChemSymbolsPanel), in the chemistry input notation.
    ''' </summary>
    Private Sub ChemSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parenthesis2.Click, Brackets2.Click, AbsoluteValue2.Click, Fraction2.Click, Exponent2.Click, SquareRoot2.Click, NthRoot2.Click, DegreeSymbol2.Click, DivisionSymbol2.Click, IonPlus.Click, IonMinus.Click, Arrow.Click, Avogadro.Click, Subscript2.Click
        Select Case CType(sender, Control).Name
            Case "Parenthesis2" : DoInsert("()", 1, False, "")
            Case "Brackets2" : DoInsert("[]", 1, False, "")
            Case "AbsoluteValue2" : DoInsert("||", 1, False, "")
            Case "Fraction2" : DoInsert("()/()", 1, False, "")
            Case "Exponent2" : DoInsert("^", 1, False, "")
            Case "SquareRoot2" : DoInsert("~()", 2, False, "")
            Case "NthRoot2" : DoInsert("~" & RootBaseValue2.Text & ":()", RootBaseValue2.Text.Length + 3, False, "")
            Case "DegreeSymbol2" : DoInsert("^o", 2, False, "")
            Case "DivisionSymbol2" : DoInsert("{", 1, False, "")
            Case "IonPlus" : DoInsert("^(+)", 2, False, "") ' an ion's charge is an exponent: "Fe^(3+)"
            Case "IonMinus" : DoInsert("^(-)", 2, False, "")
            Case "Arrow" : DoInsert("=>", 2, False, "")
            Case "Avogadro" : DoInsert("6.022*10^23", 11, False, "")
            Case "Subscript2" : DoInsert("[" & SubValue2.Text & "]", SubValue2.Text.Length + 2, False, "subscript2")
        End Select
    End Sub

    ' The elements in order of atomic number, and their atomic weights.
    Private Shared ReadOnly ElemSymbols() As String = ("H He Li Be B C N O F Ne Na Mg Al Si P S Cl Ar K Ca Sc Ti V Cr Mn Fe Co Ni Cu Zn Ga Ge As Se Br Kr Rb Sr Y Zr Nb Mo Tc Ru Rh Pd Ag Cd In Sn Sb Te I Xe Cs Ba La Ce Pr Nd Pm Sm Eu Gd Tb Dy Ho Er Tm Yb Lu Hf Ta W Re Os Ir Pt Au Hg Tl Pb Bi Po At Rn Fr Ra Ac Th Pa U Np Pu Am Cm Bk Cf Es Fm Md No Lr Rf Db Sg Bh Hs Mt").Split(" "c)
    Private Shared ReadOnly ElemWeights() As String = ("1.01 4.00 6.94 9.01 10.81 12.01 14.01 16.00 19.00 20.18 22.99 24.31 26.98 28.09 30.97 32.07 35.45 39.95 39.10 40.08 44.96 47.87 50.94 52.00 54.94 55.85 58.93 58.69 63.55 65.39 69.72 72.64 74.92 78.96 79.90 83.80 85.47 87.62 88.91 91.22 92.91 95.94 (98) 101.07 102.91 106.42 107.87 112.41 114.82 118.71 121.76 127.60 126.90 131.29 132.91 137.33 138.91 140.12 140.91 144.24 (145) 150.36 151.96 157.25 158.93 162.50 164.93 167.26 168.93 173.04 174.97 178.49 180.95 183.84 186.21 190.23 192.22 195.08 196.97 200.59 204.38 207.20 208.98 (209) (210) (222) (223) (226) (227) 232.04 231.04 238.03 (237) (244) (243) (247) (247) (251) (252) (257) (258) (259) (262) (261) (262) (266) (264) (277) (268)").Split(" "c)

    ''' <summary>
    ''' A periodic-table button inserts its element symbol (As2 and In2 read "As" and "In").
    ''' </summary>
    Private Sub Element_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H.Click, He.Click, Li.Click, Be.Click, B.Click, C.Click, N.Click, O.Click, F.Click, Ne.Click, Na.Click, Mg.Click, Al.Click, Si.Click, P.Click, S.Click, Cl.Click, Ar.Click, K.Click, Ca.Click, Sc.Click, Ti.Click, V.Click, Cr.Click, Mn.Click, Fe.Click, Co.Click, Ni.Click, Cu.Click, Zn.Click, Ga.Click, Ge.Click, As2.Click, Se.Click, Br.Click, Kr.Click, Rb.Click, Sr.Click, Y.Click, Zr.Click, Nb.Click, Mo.Click, Tc.Click, Ru.Click, Rh.Click, Pd.Click, Ag.Click, Cd.Click, In2.Click, Sn.Click, Sb.Click, Te.Click, I.Click, Xe.Click, Cs.Click, Ba.Click, La.Click, Ce.Click, Pr.Click, Nd.Click, Pm.Click, Sm.Click, Eu.Click, Gd.Click, Tb.Click, Dy.Click, Ho.Click, Er.Click, Tm.Click, Yb.Click, Lu.Click, Hf.Click, Ta.Click, W.Click, Re.Click, Os.Click, Ir.Click, Pt.Click, Au.Click, Hg.Click, Tl.Click, Pb.Click, Bi.Click, Po.Click, At.Click, Rn.Click, Fr.Click, Ra.Click, Ac.Click, Th.Click, Pa.Click, U.Click, Np.Click, Am.Click, Cm.Click, Bk.Click, Cf.Click, Md.Click, No.Click, Lr.Click, Rf.Click, Db.Click, Sg.Click, Bh.Click, Hs.Click, Mt.Click
        Dim symbol As String = CType(sender, Control).Text
        DoInsert(symbol, symbol.Length, False, "")
    End Sub

    ''' <summary>
    ''' Pointing at an element shows its number, symbol, name and weight in ElemInfo, as
    ''' SetupButtons does for H.
    ''' </summary>
    Private Sub Element_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H.MouseEnter, He.MouseEnter, Li.MouseEnter, Be.MouseEnter, B.MouseEnter, C.MouseEnter, N.MouseEnter, O.MouseEnter, F.MouseEnter, Ne.MouseEnter, Na.MouseEnter, Mg.MouseEnter, Al.MouseEnter, Si.MouseEnter, P.MouseEnter, S.MouseEnter, Cl.MouseEnter, Ar.MouseEnter, K.MouseEnter, Ca.MouseEnter, Sc.MouseEnter, Ti.MouseEnter, V.MouseEnter, Cr.MouseEnter, Mn.MouseEnter, Fe.MouseEnter, Co.MouseEnter, Ni.MouseEnter, Cu.MouseEnter, Zn.MouseEnter, Ga.MouseEnter, Ge.MouseEnter, As2.MouseEnter, Se.MouseEnter, Br.MouseEnter, Kr.MouseEnter, Rb.MouseEnter, Sr.MouseEnter, Y.MouseEnter, Zr.MouseEnter, Nb.MouseEnter, Mo.MouseEnter, Tc.MouseEnter, Ru.MouseEnter, Rh.MouseEnter, Pd.MouseEnter, Ag.MouseEnter, Cd.MouseEnter, In2.MouseEnter, Sn.MouseEnter, Sb.MouseEnter, Te.MouseEnter, I.MouseEnter, Xe.MouseEnter, Cs.MouseEnter, Ba.MouseEnter, La.MouseEnter, Ce.MouseEnter, Pr.MouseEnter, Nd.MouseEnter, Pm.MouseEnter, Sm.MouseEnter, Eu.MouseEnter, Gd.MouseEnter, Tb.MouseEnter, Dy.MouseEnter, Ho.MouseEnter, Er.MouseEnter, Tm.MouseEnter, Yb.MouseEnter, Lu.MouseEnter, Hf.MouseEnter, Ta.MouseEnter, W.MouseEnter, Re.MouseEnter, Os.MouseEnter, Ir.MouseEnter, Pt.MouseEnter, Au.MouseEnter, Hg.MouseEnter, Tl.MouseEnter, Pb.MouseEnter, Bi.MouseEnter, Po.MouseEnter, At.MouseEnter, Rn.MouseEnter, Fr.MouseEnter, Ra.MouseEnter, Ac.MouseEnter, Th.MouseEnter, Pa.MouseEnter, U.MouseEnter, Np.MouseEnter, Am.MouseEnter, Cm.MouseEnter, Bk.MouseEnter, Cf.MouseEnter, Md.MouseEnter, No.MouseEnter, Lr.MouseEnter, Rf.MouseEnter, Db.MouseEnter, Sg.MouseEnter, Bh.MouseEnter, Hs.MouseEnter, Mt.MouseEnter
        Dim index As Integer = Array.IndexOf(ElemSymbols, CType(sender, Control).Text)
        ElemNum.Text = CStr(index + 1)
        ElemAbbrev.Text = ElemSymbols(index)
        ElemName.Text = ToolTip1.GetToolTip(CType(sender, Control))
        ElemWeight.Text = ElemWeights(index)
    End Sub

    ''' <summary>
    ''' Auto-hide parks the palette at the bottom of the host window with only its title bar
    ''' showing, and a second click brings it back (the host's QIAutoHide).
    ''' </summary>
    Private Sub AutoHideButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoHideButton.Click
        QIHidden = Not QIHidden
        Dim host As Object = ParentForm
        host.QIAutoHide(QIHidden)
    End Sub

    ''' <summary>
    ''' Close hides the palette through the host's QuickInsert, which also clears its Quick Insert
    ''' menu check.
    ''' </summary>
    Private Sub CloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseWindow.Click
        Dim host As Object = ParentForm
        host.QuickInsert()
    End Sub

    ' Cut, Copy and Paste of the fifth word-problem value box (ContextMenu5).
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        RichTextBox5.Cut()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        RichTextBox5.Copy()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        RichTextBox5.Paste()
    End Sub

    ''' <summary>
    ''' The fifth Gas Law row gets the units of its variable, as rows 2 and 3 do.
    ''' </summary>
    Private Sub Choice5_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Choice5.SelectedIndexChanged
        If ChoiceSubject.Text = "Gas Law" Then
            If Choice5.Text = "P1=" Or Choice5.Text = "P2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("atm")
                Choice5x.Items.Add("mmHg")
            ElseIf Choice5.Text = "V1=" Or Choice5.Text = "V2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("L")
                Choice5x.Items.Add("mL")
                Choice5x.Items.Add("cm^3")
            ElseIf Choice5.Text = "T1=" Or Choice5.Text = "T2=" Then
                Choice5x.Items.Clear()
                Choice5x.Items.Add("ºC")
                Choice5x.Items.Add("ºF")
            End If
            Choice5x.SelectedIndex = 0
        End If
    End Sub

End Class
