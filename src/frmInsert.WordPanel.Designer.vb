Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsert))
        Me.PeriodicPanel.Controls.Add(Me.Pt)
        Me.PeriodicPanel.Controls.Add(Me.Ir)
        Me.PeriodicPanel.Controls.Add(Me.Os)
        Me.PeriodicPanel.Controls.Add(Me.Re)
        Me.PeriodicPanel.Controls.Add(Me.W)
        Me.PeriodicPanel.Controls.Add(Me.Ta)
        Me.PeriodicPanel.Controls.Add(Me.Hf)
        Me.PeriodicPanel.Controls.Add(Me.Cd)
        Me.PeriodicPanel.Controls.Add(Me.Ag)
        Me.PeriodicPanel.Controls.Add(Me.Pd)
        Me.PeriodicPanel.Controls.Add(Me.Rh)
        Me.PeriodicPanel.Controls.Add(Me.Ru)
        Me.PeriodicPanel.Controls.Add(Me.Tc)
        Me.PeriodicPanel.Controls.Add(Me.Mo)
        Me.PeriodicPanel.Controls.Add(Me.Nb)
        Me.PeriodicPanel.Controls.Add(Me.Zr)
        Me.PeriodicPanel.Controls.Add(Me.Zn)
        Me.PeriodicPanel.Controls.Add(Me.Cu)
        Me.PeriodicPanel.Controls.Add(Me.Ni)
        Me.PeriodicPanel.Controls.Add(Me.Co)
        Me.PeriodicPanel.Controls.Add(Me.Fe)
        Me.PeriodicPanel.Controls.Add(Me.Mn)
        Me.PeriodicPanel.Controls.Add(Me.Cr)
        Me.PeriodicPanel.Controls.Add(Me.V)
        Me.PeriodicPanel.Controls.Add(Me.Ti)
        Me.PeriodicPanel.Controls.Add(Me.La)
        Me.PeriodicPanel.Controls.Add(Me.Y)
        Me.PeriodicPanel.Controls.Add(Me.Sc)
        Me.PeriodicPanel.Controls.Add(Me.Th)
        Me.PeriodicPanel.Controls.Add(Me.Ce)
        Me.PeriodicPanel.Controls.Add(Me.Db)
        Me.PeriodicPanel.Controls.Add(Me.Rf)
        Me.PeriodicPanel.Controls.Add(Me.Ac)
        Me.PeriodicPanel.Controls.Add(Me.Ra)
        Me.PeriodicPanel.Controls.Add(Me.Ba)
        Me.PeriodicPanel.Controls.Add(Me.Fr)
        Me.PeriodicPanel.Controls.Add(Me.Cs)
        Me.PeriodicPanel.Controls.Add(Me.Sr)
        Me.PeriodicPanel.Controls.Add(Me.Rb)
        Me.PeriodicPanel.Controls.Add(Me.Ca)
        Me.PeriodicPanel.Controls.Add(Me.K)
        Me.PeriodicPanel.Controls.Add(Me.Mg)
        Me.PeriodicPanel.Controls.Add(Me.Na)
        Me.PeriodicPanel.Controls.Add(Me.Be)
        Me.PeriodicPanel.Controls.Add(Me.Li)
        Me.PeriodicPanel.Controls.Add(Me.H)
        Me.PeriodicPanel.Location = New System.Drawing.Point(0, 21)
        Me.PeriodicPanel.Name = "PeriodicPanel"
        Me.PeriodicPanel.Size = New System.Drawing.Size(492, 403)
        Me.PeriodicPanel.TabIndex = 329
        Me.PeriodicPanel.Visible = false
        Me.ChemWordPanel.BackColor1 = System.Drawing.Color.White
        Me.ChemWordPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.ChemWordPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.ChemWordPanel.Controls.Add(Me.Choice5x)
        Me.ChemWordPanel.Controls.Add(Me.Panel28)
        Me.ChemWordPanel.Controls.Add(Me.RichTextBox5)
        Me.ChemWordPanel.Controls.Add(Me.Panel27)
        Me.ChemWordPanel.Controls.Add(Me.Choice5)
        Me.ChemWordPanel.Controls.Add(Me.Panel26)
        Me.ChemWordPanel.Controls.Add(Me.Choice4x)
        Me.ChemWordPanel.Controls.Add(Me.Panel25)
        Me.ChemWordPanel.Controls.Add(Me.Choice3x)
        Me.ChemWordPanel.Controls.Add(Me.Panel24)
        Me.ChemWordPanel.Controls.Add(Me.Choice2x)
        Me.ChemWordPanel.Controls.Add(Me.Panel23)
        Me.ChemWordPanel.Controls.Add(Me.Choice1x)
        Me.ChemWordPanel.Controls.Add(Me.Panel22)
        Me.ChemWordPanel.Controls.Add(Me.ChoiceSubject)
        Me.ChemWordPanel.Controls.Add(Me.Panel21)
        Me.ChemWordPanel.Controls.Add(Me.RichTextBox4)
        Me.ChemWordPanel.Controls.Add(Me.Panel16)
        Me.ChemWordPanel.Controls.Add(Me.Choice4)
        Me.ChemWordPanel.Controls.Add(Me.Panel14)
        Me.ChemWordPanel.Controls.Add(Me.RichTextBox3)
        Me.ChemWordPanel.Controls.Add(Me.Panel20)
        Me.ChemWordPanel.Controls.Add(Me.RichTextBox2)
        Me.ChemWordPanel.Controls.Add(Me.Panel19)
        Me.ChemWordPanel.Controls.Add(Me.RichTextBox1)
        Me.ChemWordPanel.Controls.Add(Me.Panel18)
        Me.ChemWordPanel.Controls.Add(Me.InputWordProblem)
        Me.ChemWordPanel.Controls.Add(Me.Choice3)
        Me.ChemWordPanel.Controls.Add(Me.Choice2)
        Me.ChemWordPanel.Controls.Add(Me.Choice1)
        Me.ChemWordPanel.Controls.Add(Me.Panel9)
        Me.ChemWordPanel.Controls.Add(Me.Panel15)
        Me.ChemWordPanel.Controls.Add(Me.Panel17)
        Me.ChemWordPanel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ChemWordPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChemWordPanel.Location = New System.Drawing.Point(8, 224)
        Me.ChemWordPanel.Name = "ChemWordPanel"
        Me.ChemWordPanel.Size = New System.Drawing.Size(568, 280)
        Me.ChemWordPanel.TabIndex = 444
        Me.ChemWordPanel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChemWordPanel.Visible = false
        Me.Choice5x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice5x.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice5x.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice5x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice5x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice5x.ItemHeight = 14
        Me.Choice5x.Location = New System.Drawing.Point(469, 205)
        Me.Choice5x.Name = "Choice5x"
        Me.Choice5x.Size = New System.Drawing.Size(55, 22)
        Me.Choice5x.TabIndex = 327
        Me.Panel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel28.Location = New System.Drawing.Point(468, 204)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(57, 24)
        Me.Panel28.TabIndex = 328
        Me.RichTextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox5.ContextMenu = Me.ContextMenu5
        Me.RichTextBox5.DetectUrls = false
        Me.RichTextBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.RichTextBox5.Location = New System.Drawing.Point(305, 205)
        Me.RichTextBox5.MaxLength = 50
        Me.RichTextBox5.Multiline = false
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.Size = New System.Drawing.Size(154, 22)
        Me.RichTextBox5.TabIndex = 325
        Me.RichTextBox5.Text = ""
        Me.ContextMenu5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem15})
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "Cut"
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "Copy"
        Me.MenuItem15.Index = 2
        Me.MenuItem15.Text = "Paste"
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel27.Location = New System.Drawing.Point(304, 204)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(156, 24)
        Me.Panel27.TabIndex = 326
        Me.Choice5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice5.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice5.ItemHeight = 14
        Me.Choice5.Location = New System.Drawing.Point(12, 205)
        Me.Choice5.Name = "Choice5"
        Me.Choice5.Size = New System.Drawing.Size(282, 22)
        Me.Choice5.TabIndex = 323
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel26.Location = New System.Drawing.Point(11, 204)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(284, 24)
        Me.Panel26.TabIndex = 324
        Me.Choice4x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice4x.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice4x.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice4x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice4x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice4x.ItemHeight = 14
        Me.Choice4x.Location = New System.Drawing.Point(469, 169)
        Me.Choice4x.Name = "Choice4x"
        Me.Choice4x.Size = New System.Drawing.Size(55, 22)
        Me.Choice4x.TabIndex = 321
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel25.Location = New System.Drawing.Point(468, 168)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(57, 24)
        Me.Panel25.TabIndex = 322
        Me.Choice3x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice3x.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice3x.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice3x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice3x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice3x.ItemHeight = 14
        Me.Choice3x.Location = New System.Drawing.Point(469, 133)
        Me.Choice3x.Name = "Choice3x"
        Me.Choice3x.Size = New System.Drawing.Size(55, 22)
        Me.Choice3x.TabIndex = 319
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel24.Location = New System.Drawing.Point(468, 132)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(57, 24)
        Me.Panel24.TabIndex = 320
        Me.Choice2x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice2x.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice2x.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice2x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice2x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice2x.ItemHeight = 14
        Me.Choice2x.Location = New System.Drawing.Point(469, 97)
        Me.Choice2x.Name = "Choice2x"
        Me.Choice2x.Size = New System.Drawing.Size(55, 22)
        Me.Choice2x.TabIndex = 317
        Me.Panel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel23.Location = New System.Drawing.Point(468, 96)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(57, 24)
        Me.Panel23.TabIndex = 318
        Me.Choice1x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice1x.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice1x.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice1x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice1x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice1x.ItemHeight = 14
        Me.Choice1x.Location = New System.Drawing.Point(469, 60)
        Me.Choice1x.Name = "Choice1x"
        Me.Choice1x.Size = New System.Drawing.Size(55, 22)
        Me.Choice1x.TabIndex = 315
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel22.Location = New System.Drawing.Point(468, 59)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(57, 24)
        Me.Panel22.TabIndex = 316
        Me.ChoiceSubject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChoiceSubject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChoiceSubject.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.ChoiceSubject.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ChoiceSubject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChoiceSubject.ItemHeight = 19
        Me.ChoiceSubject.Location = New System.Drawing.Point(136, 16)
        Me.ChoiceSubject.Name = "ChoiceSubject"
        Me.ChoiceSubject.Size = New System.Drawing.Size(265, 27)
        Me.ChoiceSubject.TabIndex = 313
        Me.Panel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel21.Location = New System.Drawing.Point(135, 15)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(267, 29)
        Me.Panel21.TabIndex = 314
        Me.RichTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox4.ContextMenu = Me.ContextMenu4
        Me.RichTextBox4.DetectUrls = false
        Me.RichTextBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.RichTextBox4.Location = New System.Drawing.Point(305, 169)
        Me.RichTextBox4.MaxLength = 50
        Me.RichTextBox4.Multiline = false
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(154, 22)
        Me.RichTextBox4.TabIndex = 311
        Me.RichTextBox4.Text = ""
        Me.ContextMenu4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.MenuItem11, Me.MenuItem12})
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "Cut"
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "Copy"
        Me.MenuItem12.Index = 2
        Me.MenuItem12.Text = "Paste"
        Me.Panel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel16.Location = New System.Drawing.Point(304, 168)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(156, 24)
        Me.Panel16.TabIndex = 312
        Me.Choice4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice4.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice4.ItemHeight = 14
        Me.Choice4.Location = New System.Drawing.Point(13, 169)
        Me.Choice4.Name = "Choice4"
        Me.Choice4.Size = New System.Drawing.Size(282, 22)
        Me.Choice4.TabIndex = 309
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel14.Location = New System.Drawing.Point(12, 168)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(284, 24)
        Me.Panel14.TabIndex = 310
        Me.RichTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox3.ContextMenu = Me.ContextMenu3
        Me.RichTextBox3.DetectUrls = false
        Me.RichTextBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.RichTextBox3.Location = New System.Drawing.Point(305, 133)
        Me.RichTextBox3.MaxLength = 50
        Me.RichTextBox3.Multiline = false
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(154, 22)
        Me.RichTextBox3.TabIndex = 307
        Me.RichTextBox3.Text = ""
        Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9})
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Cut"
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "Copy"
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "Paste"
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel20.Location = New System.Drawing.Point(304, 132)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(156, 24)
        Me.Panel20.TabIndex = 308
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.ContextMenu = Me.ContextMenu2
        Me.RichTextBox2.DetectUrls = false
        Me.RichTextBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.RichTextBox2.Location = New System.Drawing.Point(305, 97)
        Me.RichTextBox2.MaxLength = 50
        Me.RichTextBox2.Multiline = false
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(154, 22)
        Me.RichTextBox2.TabIndex = 305
        Me.RichTextBox2.Text = ""
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem5, Me.MenuItem6})
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Cut"
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "Copy"
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "Paste"
        Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel19.Location = New System.Drawing.Point(304, 96)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(156, 24)
        Me.Panel19.TabIndex = 306
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.ContextMenu = Me.ContextMenu1
        Me.RichTextBox1.DetectUrls = false
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.RichTextBox1.Location = New System.Drawing.Point(305, 61)
        Me.RichTextBox1.MaxLength = 50
        Me.RichTextBox1.Multiline = false
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(154, 22)
        Me.RichTextBox1.TabIndex = 254
        Me.RichTextBox1.Text = ""
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3})
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Cut"
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Copy"
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Paste"
        Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel18.Location = New System.Drawing.Point(304, 60)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(156, 24)
        Me.Panel18.TabIndex = 304
        Me.InputWordProblem.BackColor = System.Drawing.SystemColors.Control
        Me.InputWordProblem.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.InputWordProblem.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.InputWordProblem.BorderHover = true
        Me.InputWordProblem.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.InputWordProblem.BorderNormal = true
        Me.InputWordProblem.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.InputWordProblem.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.InputWordProblem.ClickColor1 = System.Drawing.Color.White
        Me.InputWordProblem.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.InputWordProblem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InputWordProblem.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.InputWordProblem.HoverColor1 = System.Drawing.Color.White
        Me.InputWordProblem.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.InputWordProblem.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InputWordProblem.Location = New System.Drawing.Point(200, 243)
        Me.InputWordProblem.Name = "InputWordProblem"
        Me.InputWordProblem.SelectedColor1 = System.Drawing.Color.White
        Me.InputWordProblem.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.InputWordProblem.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.InputWordProblem.SelectedHoverColor2 = System.Drawing.Color.White
        Me.InputWordProblem.Size = New System.Drawing.Size(137, 32)
        Me.InputWordProblem.TabIndex = 303
        Me.InputWordProblem.Text = "Enter Problem"
        Me.ToolTip1.SetToolTip(Me.InputWordProblem, "Insert Word Problem")
        Me.Choice3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice3.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice3.ItemHeight = 14
        Me.Choice3.Location = New System.Drawing.Point(13, 133)
        Me.Choice3.Name = "Choice3"
        Me.Choice3.Size = New System.Drawing.Size(282, 22)
        Me.Choice3.TabIndex = 246
        Me.Choice2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice2.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice2.ItemHeight = 14
        Me.Choice2.Location = New System.Drawing.Point(13, 97)
        Me.Choice2.Name = "Choice2"
        Me.Choice2.Size = New System.Drawing.Size(282, 22)
        Me.Choice2.TabIndex = 245
        Me.Choice1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice1.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Style1
        Me.Choice1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Choice1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.Choice1.ItemHeight = 14
        Me.Choice1.Location = New System.Drawing.Point(13, 61)
        Me.Choice1.Name = "Choice1"
        Me.Choice1.Size = New System.Drawing.Size(282, 22)
        Me.Choice1.TabIndex = 244
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel9.Location = New System.Drawing.Point(12, 60)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(284, 24)
        Me.Panel9.TabIndex = 249
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel15.Location = New System.Drawing.Point(12, 96)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(284, 24)
        Me.Panel15.TabIndex = 251
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.Panel17.Location = New System.Drawing.Point(12, 132)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(284, 24)
        Me.Panel17.TabIndex = 253
        Me.ChemSymbolsPanel.BackColor1 = System.Drawing.Color.White
        Me.ChemSymbolsPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.ChemSymbolsPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.ChemSymbolsPanel.Controls.Add(Me.IonMinus)
        Me.ChemSymbolsPanel.Controls.Add(Me.IonPlus)
        Me.ChemSymbolsPanel.Controls.Add(Me.RootBaseValue2)
        Me.ChemSymbolsPanel.Controls.Add(Me.NthRoot2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Exponent2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Fraction2)
        Me.ChemSymbolsPanel.Controls.Add(Me.AbsoluteValue2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Brackets2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Parenthesis2)
        Me.ChemSymbolsPanel.Controls.Add(Me.SquareRoot2)
        Me.ChemSymbolsPanel.Controls.Add(Me.DegreeSymbol2)
        Me.ChemSymbolsPanel.Controls.Add(Me.DivisionSymbol2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Arrow)
        Me.ChemSymbolsPanel.Controls.Add(Me.Avogadro)
        Me.ChemSymbolsPanel.Controls.Add(Me.SubValue2)
        Me.ChemSymbolsPanel.Controls.Add(Me.Subscript2)
        Me.ChemSymbolsPanel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ChemSymbolsPanel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33,Byte),Integer), CType(CType(93,Byte),Integer), CType(CType(198,Byte),Integer))
        Me.ChemSymbolsPanel.Location = New System.Drawing.Point(8, 72)
        Me.ChemSymbolsPanel.Name = "ChemSymbolsPanel"
        Me.ChemSymbolsPanel.Size = New System.Drawing.Size(480, 136)
        Me.ChemSymbolsPanel.TabIndex = 443
        Me.ChemSymbolsPanel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChemSymbolsPanel.Visible = false
        Me.IonMinus.BackColor = System.Drawing.Color.Transparent
        Me.IonMinus.BackColor1 = System.Drawing.Color.Transparent
        Me.IonMinus.BackColor2 = System.Drawing.Color.Transparent
        Me.IonMinus.BorderHover = true
        Me.IonMinus.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.IonMinus.BorderNormal = true
        Me.IonMinus.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.IonMinus.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.IonMinus.ClickColor1 = System.Drawing.Color.White
        Me.IonMinus.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.IonMinus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IonMinus.HoverColor1 = System.Drawing.Color.White
        Me.IonMinus.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.IonMinus.Image = CType(resources.GetObject("IonMinus.Image"),System.Drawing.Image)
        Me.IonMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IonMinus.Location = New System.Drawing.Point(318, 24)
        Me.IonMinus.Name = "IonMinus"
        Me.IonMinus.SelectedColor1 = System.Drawing.Color.White
        Me.IonMinus.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.IonMinus.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.IonMinus.SelectedHoverColor2 = System.Drawing.Color.White
        Me.IonMinus.Size = New System.Drawing.Size(36, 36)
        Me.IonMinus.TabIndex = 306
        Me.ToolTip1.SetToolTip(Me.IonMinus, "Ion -")
        Me.IonPlus.BackColor = System.Drawing.Color.Transparent
        Me.IonPlus.BackColor1 = System.Drawing.Color.Transparent
        Me.IonPlus.BackColor2 = System.Drawing.Color.Transparent
        Me.IonPlus.BorderHover = true
        Me.IonPlus.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.IonPlus.BorderNormal = true
        Me.IonPlus.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.IonPlus.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.IonPlus.ClickColor1 = System.Drawing.Color.White
        Me.IonPlus.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.IonPlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IonPlus.HoverColor1 = System.Drawing.Color.White
        Me.IonPlus.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.IonPlus.Image = CType(resources.GetObject("IonPlus.Image"),System.Drawing.Image)
        Me.IonPlus.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IonPlus.Location = New System.Drawing.Point(270, 24)
        Me.IonPlus.Name = "IonPlus"
        Me.IonPlus.SelectedColor1 = System.Drawing.Color.White
        Me.IonPlus.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.IonPlus.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.IonPlus.SelectedHoverColor2 = System.Drawing.Color.White
        Me.IonPlus.Size = New System.Drawing.Size(36, 36)
        Me.IonPlus.TabIndex = 305
        Me.ToolTip1.SetToolTip(Me.IonPlus, "Ion +")
        Me.RootBaseValue2.BackColor = System.Drawing.Color.FromArgb(CType(CType(122,Byte),Integer), CType(CType(161,Byte),Integer), CType(CType(230,Byte),Integer))
        Me.RootBaseValue2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RootBaseValue2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RootBaseValue2.ForeColor = System.Drawing.Color.White
        Me.RootBaseValue2.Location = New System.Drawing.Point(143, 78)
        Me.RootBaseValue2.MaxLength = 2
        Me.RootBaseValue2.Name = "RootBaseValue2"
        Me.RootBaseValue2.Size = New System.Drawing.Size(21, 13)
        Me.RootBaseValue2.TabIndex = 304
        Me.RootBaseValue2.Text = "3"
        Me.RootBaseValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.RootBaseValue2, "Enter a numeric value")
        Me.NthRoot2.BackColor = System.Drawing.Color.Transparent
        Me.NthRoot2.BackColor1 = System.Drawing.Color.Transparent
        Me.NthRoot2.BackColor2 = System.Drawing.Color.Transparent
        Me.NthRoot2.BorderHover = true
        Me.NthRoot2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.NthRoot2.BorderNormal = true
        Me.NthRoot2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.NthRoot2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.NthRoot2.ClickColor1 = System.Drawing.Color.White
        Me.NthRoot2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.NthRoot2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NthRoot2.HoverColor1 = System.Drawing.Color.White
        Me.NthRoot2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.NthRoot2.Image = CType(resources.GetObject("NthRoot2.Image"),System.Drawing.Image)
        Me.NthRoot2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NthRoot2.Location = New System.Drawing.Point(134, 72)
        Me.NthRoot2.Name = "NthRoot2"
        Me.NthRoot2.SelectedColor1 = System.Drawing.Color.White
        Me.NthRoot2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.NthRoot2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.NthRoot2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.NthRoot2.Size = New System.Drawing.Size(76, 36)
        Me.NthRoot2.TabIndex = 303
        Me.ToolTip1.SetToolTip(Me.NthRoot2, "Nth Root")
        Me.Exponent2.BackColor = System.Drawing.Color.Transparent
        Me.Exponent2.BackColor1 = System.Drawing.Color.Transparent
        Me.Exponent2.BackColor2 = System.Drawing.Color.Transparent
        Me.Exponent2.BorderHover = true
        Me.Exponent2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Exponent2.BorderNormal = true
        Me.Exponent2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Exponent2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Exponent2.ClickColor1 = System.Drawing.Color.White
        Me.Exponent2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.Exponent2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Exponent2.HoverColor1 = System.Drawing.Color.White
        Me.Exponent2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Exponent2.Image = CType(resources.GetObject("Exponent2.Image"),System.Drawing.Image)
        Me.Exponent2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Exponent2.Location = New System.Drawing.Point(414, 72)
        Me.Exponent2.Name = "Exponent2"
        Me.Exponent2.SelectedColor1 = System.Drawing.Color.White
        Me.Exponent2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Exponent2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Exponent2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Exponent2.Size = New System.Drawing.Size(36, 36)
        Me.Exponent2.TabIndex = 302
        Me.ToolTip1.SetToolTip(Me.Exponent2, "Exponent")
        Me.Fraction2.BackColor = System.Drawing.Color.Transparent
        Me.Fraction2.BackColor1 = System.Drawing.Color.Transparent
        Me.Fraction2.BackColor2 = System.Drawing.Color.Transparent
        Me.Fraction2.BorderHover = true
        Me.Fraction2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Fraction2.BorderNormal = true
        Me.Fraction2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Fraction2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Fraction2.ClickColor1 = System.Drawing.Color.White
        Me.Fraction2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.Fraction2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Fraction2.HoverColor1 = System.Drawing.Color.White
        Me.Fraction2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Fraction2.Image = CType(resources.GetObject("Fraction2.Image"),System.Drawing.Image)
        Me.Fraction2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Fraction2.Location = New System.Drawing.Point(366, 72)
        Me.Fraction2.Name = "Fraction2"
        Me.Fraction2.SelectedColor1 = System.Drawing.Color.White
        Me.Fraction2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Fraction2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Fraction2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Fraction2.Size = New System.Drawing.Size(36, 36)
        Me.Fraction2.TabIndex = 301
        Me.ToolTip1.SetToolTip(Me.Fraction2, "Fraction")
        Me.AbsoluteValue2.BackColor = System.Drawing.Color.Transparent
        Me.AbsoluteValue2.BackColor1 = System.Drawing.Color.Transparent
        Me.AbsoluteValue2.BackColor2 = System.Drawing.Color.Transparent
        Me.AbsoluteValue2.BorderHover = true
        Me.AbsoluteValue2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.AbsoluteValue2.BorderNormal = true
        Me.AbsoluteValue2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.AbsoluteValue2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.AbsoluteValue2.ClickColor1 = System.Drawing.Color.White
        Me.AbsoluteValue2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.AbsoluteValue2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AbsoluteValue2.HoverColor1 = System.Drawing.Color.White
        Me.AbsoluteValue2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.AbsoluteValue2.Image = CType(resources.GetObject("AbsoluteValue2.Image"),System.Drawing.Image)
        Me.AbsoluteValue2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AbsoluteValue2.Location = New System.Drawing.Point(318, 72)
        Me.AbsoluteValue2.Name = "AbsoluteValue2"
        Me.AbsoluteValue2.SelectedColor1 = System.Drawing.Color.White
        Me.AbsoluteValue2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.AbsoluteValue2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.AbsoluteValue2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.AbsoluteValue2.Size = New System.Drawing.Size(36, 36)
        Me.AbsoluteValue2.TabIndex = 300
        Me.ToolTip1.SetToolTip(Me.AbsoluteValue2, "Absolute Value")
        Me.Brackets2.BackColor = System.Drawing.Color.Transparent
        Me.Brackets2.BackColor1 = System.Drawing.Color.Transparent
        Me.Brackets2.BackColor2 = System.Drawing.Color.Transparent
        Me.Brackets2.BorderHover = true
        Me.Brackets2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Brackets2.BorderNormal = true
        Me.Brackets2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Brackets2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49,Byte),Integer), CType(CType(106,Byte),Integer), CType(CType(197,Byte),Integer))
        Me.Brackets2.ClickColor1 = System.Drawing.Color.White
        Me.Brackets2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152,Byte),Integer), CType(CType(181,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.Brackets2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Brackets2.HoverColor1 = System.Drawing.Color.White
        Me.Brackets2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.Brackets2.Image = CType(resources.GetObject("Brackets2.Image"),System.Drawing.Image)
        Me.Brackets2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Brackets2.Location = New System.Drawing.Point(270, 72)
        Me.Brackets2.Name = "Brackets2"
        Me.Brackets2.SelectedColor1 = System.Drawing.Color.White
        Me.Brackets2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Brackets2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(223,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.Brackets2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Brackets2.Size = New System.Drawing.Size(36, 36)
        Me.Brackets2.TabIndex = 299
        Me.ToolTip1.SetToolTip(Me.Brackets2, "Brackets")
        Me.Parenthesis2.BackColor = System.Drawing.Color.Transparent
        Me.Parenthesis2.BackColor1 = System.Drawing.Color.Transparent
        Me.Parenthesis2.BackColor2 = System.Drawing.Color.Transparent
        Me.Parenthesis2.BorderHover = true
    End Sub
End Class
