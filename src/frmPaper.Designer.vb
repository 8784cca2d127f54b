Partial Class frmPaper
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPaper))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckImage = New System.Windows.Forms.PictureBox
        Me.ParallelButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CircleButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.LineButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.PointButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CloseButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CloseButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.TriangleButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.RectangleButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.TrapezoidButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.InsertGivenButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.InsertProveButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CloseButton3 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DrawButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DrawButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.PaperImage = New System.Windows.Forms.PictureBox
        Me.WoodImage = New System.Windows.Forms.PictureBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.LoadingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.CompImage = New System.Windows.Forms.PictureBox
        Me.CompImageScroll = New System.Windows.Forms.PictureBox
        Me.BufferPic2 = New System.Windows.Forms.PictureBox
        Me.BufferPic = New System.Windows.Forms.PictureBox
        Me.DrawSurface = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBox15 = New System.Windows.Forms.ListBox
        Me.ListBox14 = New System.Windows.Forms.ListBox
        Me.ListBox13 = New System.Windows.Forms.ListBox
        Me.ListBox12 = New System.Windows.Forms.ListBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.ListBox11 = New System.Windows.Forms.ListBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ListBox10 = New System.Windows.Forms.ListBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ListBox9 = New System.Windows.Forms.ListBox
        Me.ListBox8 = New System.Windows.Forms.ListBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ListBox7 = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ListBox6 = New System.Windows.Forms.ListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ListBox5 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ClearButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.UndoButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.RedoButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.GivenList = New System.Windows.Forms.ListBox
        Me.GivenCommaList = New System.Windows.Forms.ListBox
        Me.Choice5 = New FlatComboBox.FlatComboBox
        Me.Choice4 = New FlatComboBox.FlatComboBox
        Me.Choice3 = New FlatComboBox.FlatComboBox
        Me.Choice2 = New FlatComboBox.FlatComboBox
        Me.Choice1 = New FlatComboBox.FlatComboBox
        Me.GivenPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.ProveCommaList = New System.Windows.Forms.ListBox
        Me.DragGivenBox = New Lybra.Forms.Controls.HoverButtonBand
        Me.ProveList = New System.Windows.Forms.ListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.DrawPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.RhombusButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.SquareButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.DragDrawBox = New Lybra.Forms.Controls.HoverButtonBand
        Me.BackPanel1 = New Lybra.Forms.Controls.HoverButtonBand
        Me.DrawButton = New Lybra.Forms.Controls.HoverButtonBand
        Me.DragModeBox = New Lybra.Forms.Controls.HoverButtonBand
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GivenPanel.SuspendLayout()
        Me.DragGivenBox.SuspendLayout()
        Me.DrawPanel.SuspendLayout()
        Me.DragDrawBox.SuspendLayout()
        Me.DrawButton.SuspendLayout()
        Me.DragModeBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'CheckImage
        '
        Me.CheckImage.BackColor = System.Drawing.Color.Transparent
        Me.CheckImage.Image = CType(resources.GetObject("CheckImage.Image"), System.Drawing.Image)
        Me.CheckImage.Location = New System.Drawing.Point(416, 8)
        Me.CheckImage.Name = "CheckImage"
        Me.CheckImage.Size = New System.Drawing.Size(23, 19)
        Me.CheckImage.TabIndex = 22
        Me.CheckImage.TabStop = False
        Me.CheckImage.Visible = False
        '
        'ParallelButton
        '
        Me.ParallelButton.BackColor = System.Drawing.Color.Transparent
        Me.ParallelButton.BackColor1 = System.Drawing.Color.Transparent
        Me.ParallelButton.BackColor2 = System.Drawing.Color.Transparent
        Me.ParallelButton.BorderHover = True
        Me.ParallelButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ParallelButton.BorderNormal = True
        Me.ParallelButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ParallelButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ParallelButton.ClickColor1 = System.Drawing.Color.White
        Me.ParallelButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ParallelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ParallelButton.HoverColor1 = System.Drawing.Color.White
        Me.ParallelButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ParallelButton.Image = CType(resources.GetObject("ParallelButton.Image"), System.Drawing.Image)
        Me.ParallelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ParallelButton.Location = New System.Drawing.Point(285, 26)
        Me.ParallelButton.Name = "ParallelButton"
        Me.ParallelButton.SelectedColor1 = System.Drawing.Color.White
        Me.ParallelButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ParallelButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ParallelButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.ParallelButton.Size = New System.Drawing.Size(36, 36)
        Me.ParallelButton.TabIndex = 217
        Me.ToolTip1.SetToolTip(Me.ParallelButton, "Parallelogram")
        '
        'CircleButton
        '
        Me.CircleButton.BackColor = System.Drawing.Color.Transparent
        Me.CircleButton.BackColor1 = System.Drawing.Color.Transparent
        Me.CircleButton.BackColor2 = System.Drawing.Color.Transparent
        Me.CircleButton.BorderHover = True
        Me.CircleButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CircleButton.BorderNormal = True
        Me.CircleButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CircleButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CircleButton.ClickColor1 = System.Drawing.Color.White
        Me.CircleButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CircleButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CircleButton.HoverColor1 = System.Drawing.Color.White
        Me.CircleButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CircleButton.Image = CType(resources.GetObject("CircleButton.Image"), System.Drawing.Image)
        Me.CircleButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CircleButton.Location = New System.Drawing.Point(85, 26)
        Me.CircleButton.Name = "CircleButton"
        Me.CircleButton.SelectedColor1 = System.Drawing.Color.White
        Me.CircleButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CircleButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CircleButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.CircleButton.Size = New System.Drawing.Size(36, 36)
        Me.CircleButton.TabIndex = 216
        Me.ToolTip1.SetToolTip(Me.CircleButton, "Circle")
        '
        'LineButton
        '
        Me.LineButton.BackColor = System.Drawing.Color.Transparent
        Me.LineButton.BackColor1 = System.Drawing.Color.Transparent
        Me.LineButton.BackColor2 = System.Drawing.Color.Transparent
        Me.LineButton.BorderHover = True
        Me.LineButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LineButton.BorderNormal = True
        Me.LineButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LineButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LineButton.ClickColor1 = System.Drawing.Color.White
        Me.LineButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.LineButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LineButton.HoverColor1 = System.Drawing.Color.White
        Me.LineButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LineButton.Image = CType(resources.GetObject("LineButton.Image"), System.Drawing.Image)
        Me.LineButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LineButton.Location = New System.Drawing.Point(45, 26)
        Me.LineButton.Name = "LineButton"
        Me.LineButton.SelectedColor1 = System.Drawing.Color.White
        Me.LineButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.LineButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.LineButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.LineButton.Size = New System.Drawing.Size(36, 36)
        Me.LineButton.TabIndex = 215
        Me.ToolTip1.SetToolTip(Me.LineButton, "Segment")
        '
        'PointButton
        '
        Me.PointButton.BackColor = System.Drawing.Color.Transparent
        Me.PointButton.BackColor1 = System.Drawing.Color.Transparent
        Me.PointButton.BackColor2 = System.Drawing.Color.Transparent
        Me.PointButton.BorderHover = True
        Me.PointButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PointButton.BorderNormal = True
        Me.PointButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PointButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PointButton.ClickColor1 = System.Drawing.Color.White
        Me.PointButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.PointButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PointButton.HoverColor1 = System.Drawing.Color.White
        Me.PointButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PointButton.Image = CType(resources.GetObject("PointButton.Image"), System.Drawing.Image)
        Me.PointButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PointButton.Location = New System.Drawing.Point(5, 26)
        Me.PointButton.Name = "PointButton"
        Me.PointButton.SelectedColor1 = System.Drawing.Color.White
        Me.PointButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PointButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PointButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.PointButton.Size = New System.Drawing.Size(36, 36)
        Me.PointButton.TabIndex = 214
        Me.ToolTip1.SetToolTip(Me.PointButton, "Point")
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.BackColor1 = System.Drawing.Color.Transparent
        Me.CloseButton.BackColor2 = System.Drawing.Color.Transparent
        Me.CloseButton.BorderHover = True
        Me.CloseButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseButton.ClickColor1 = System.Drawing.Color.Transparent
        Me.CloseButton.ClickColor2 = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.Color.White
        Me.CloseButton.HoverColor1 = System.Drawing.Color.Transparent
        Me.CloseButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CloseButton.Location = New System.Drawing.Point(588, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(16, 16)
        Me.CloseButton.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.CloseButton, "Close Window")
        Me.CloseButton.Visible = False
        '
        'CloseButton2
        '
        Me.CloseButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton2.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton2.BackColor1 = System.Drawing.Color.Transparent
        Me.CloseButton2.BackColor2 = System.Drawing.Color.Transparent
        Me.CloseButton2.BorderHover = True
        Me.CloseButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseButton2.ClickColor1 = System.Drawing.Color.Transparent
        Me.CloseButton2.ClickColor2 = System.Drawing.Color.White
        Me.CloseButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseButton2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CloseButton2.ForeColor = System.Drawing.Color.White
        Me.CloseButton2.HoverColor1 = System.Drawing.Color.Transparent
        Me.CloseButton2.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton2.Image = CType(resources.GetObject("CloseButton2.Image"), System.Drawing.Image)
        Me.CloseButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CloseButton2.Location = New System.Drawing.Point(346, 3)
        Me.CloseButton2.Name = "CloseButton2"
        Me.CloseButton2.Size = New System.Drawing.Size(16, 16)
        Me.CloseButton2.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.CloseButton2, "Close Window")
        Me.CloseButton2.Visible = False
        '
        'TriangleButton
        '
        Me.TriangleButton.BackColor = System.Drawing.Color.Transparent
        Me.TriangleButton.BackColor1 = System.Drawing.Color.Transparent
        Me.TriangleButton.BackColor2 = System.Drawing.Color.Transparent
        Me.TriangleButton.BorderHover = True
        Me.TriangleButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TriangleButton.BorderNormal = True
        Me.TriangleButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TriangleButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TriangleButton.ClickColor1 = System.Drawing.Color.White
        Me.TriangleButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.TriangleButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TriangleButton.HoverColor1 = System.Drawing.Color.White
        Me.TriangleButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TriangleButton.Image = CType(resources.GetObject("TriangleButton.Image"), System.Drawing.Image)
        Me.TriangleButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TriangleButton.Location = New System.Drawing.Point(125, 26)
        Me.TriangleButton.Name = "TriangleButton"
        Me.TriangleButton.SelectedColor1 = System.Drawing.Color.White
        Me.TriangleButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TriangleButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TriangleButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.TriangleButton.Size = New System.Drawing.Size(36, 36)
        Me.TriangleButton.TabIndex = 218
        Me.ToolTip1.SetToolTip(Me.TriangleButton, "Right Triangle")
        '
        'RectangleButton
        '
        Me.RectangleButton.BackColor = System.Drawing.Color.Transparent
        Me.RectangleButton.BackColor1 = System.Drawing.Color.Transparent
        Me.RectangleButton.BackColor2 = System.Drawing.Color.Transparent
        Me.RectangleButton.BorderHover = True
        Me.RectangleButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RectangleButton.BorderNormal = True
        Me.RectangleButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RectangleButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RectangleButton.ClickColor1 = System.Drawing.Color.White
        Me.RectangleButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RectangleButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RectangleButton.HoverColor1 = System.Drawing.Color.White
        Me.RectangleButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RectangleButton.Image = CType(resources.GetObject("RectangleButton.Image"), System.Drawing.Image)
        Me.RectangleButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RectangleButton.Location = New System.Drawing.Point(205, 26)
        Me.RectangleButton.Name = "RectangleButton"
        Me.RectangleButton.SelectedColor1 = System.Drawing.Color.White
        Me.RectangleButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.RectangleButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.RectangleButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.RectangleButton.Size = New System.Drawing.Size(36, 36)
        Me.RectangleButton.TabIndex = 219
        Me.ToolTip1.SetToolTip(Me.RectangleButton, "Rectangle")
        '
        'TrapezoidButton
        '
        Me.TrapezoidButton.BackColor = System.Drawing.Color.Transparent
        Me.TrapezoidButton.BackColor1 = System.Drawing.Color.Transparent
        Me.TrapezoidButton.BackColor2 = System.Drawing.Color.Transparent
        Me.TrapezoidButton.BorderHover = True
        Me.TrapezoidButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TrapezoidButton.BorderNormal = True
        Me.TrapezoidButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TrapezoidButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TrapezoidButton.ClickColor1 = System.Drawing.Color.White
        Me.TrapezoidButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.TrapezoidButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrapezoidButton.HoverColor1 = System.Drawing.Color.White
        Me.TrapezoidButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TrapezoidButton.Image = CType(resources.GetObject("TrapezoidButton.Image"), System.Drawing.Image)
        Me.TrapezoidButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TrapezoidButton.Location = New System.Drawing.Point(325, 26)
        Me.TrapezoidButton.Name = "TrapezoidButton"
        Me.TrapezoidButton.SelectedColor1 = System.Drawing.Color.White
        Me.TrapezoidButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TrapezoidButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TrapezoidButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.TrapezoidButton.Size = New System.Drawing.Size(36, 36)
        Me.TrapezoidButton.TabIndex = 220
        Me.ToolTip1.SetToolTip(Me.TrapezoidButton, "Trapezoid")
        '
        'InsertGivenButton
        '
        Me.InsertGivenButton.BackColor = System.Drawing.Color.Transparent
        Me.InsertGivenButton.BackColor1 = System.Drawing.Color.Transparent
        Me.InsertGivenButton.BackColor2 = System.Drawing.Color.Transparent
        Me.InsertGivenButton.BorderHover = True
        Me.InsertGivenButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.InsertGivenButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.InsertGivenButton.ClickColor1 = System.Drawing.Color.White
        Me.InsertGivenButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.InsertGivenButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InsertGivenButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertGivenButton.HoverColor1 = System.Drawing.Color.White
        Me.InsertGivenButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.InsertGivenButton.Image = CType(resources.GetObject("InsertGivenButton.Image"), System.Drawing.Image)
        Me.InsertGivenButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsertGivenButton.Location = New System.Drawing.Point(8, 65)
        Me.InsertGivenButton.Name = "InsertGivenButton"
        Me.InsertGivenButton.Size = New System.Drawing.Size(40, 40)
        Me.InsertGivenButton.TabIndex = 246
        Me.InsertGivenButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.InsertGivenButton, "Add Given Statement")
        '
        'InsertProveButton
        '
        Me.InsertProveButton.BackColor = System.Drawing.Color.Transparent
        Me.InsertProveButton.BackColor1 = System.Drawing.Color.Transparent
        Me.InsertProveButton.BackColor2 = System.Drawing.Color.Transparent
        Me.InsertProveButton.BorderHover = True
        Me.InsertProveButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.InsertProveButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.InsertProveButton.ClickColor1 = System.Drawing.Color.White
        Me.InsertProveButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.InsertProveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InsertProveButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertProveButton.HoverColor1 = System.Drawing.Color.White
        Me.InsertProveButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.InsertProveButton.Image = CType(resources.GetObject("InsertProveButton.Image"), System.Drawing.Image)
        Me.InsertProveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsertProveButton.Location = New System.Drawing.Point(8, 146)
        Me.InsertProveButton.Name = "InsertProveButton"
        Me.InsertProveButton.Size = New System.Drawing.Size(40, 40)
        Me.InsertProveButton.TabIndex = 247
        Me.InsertProveButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.InsertProveButton, "Add Prove Statement")
        '
        'CloseButton3
        '
        Me.CloseButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton3.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton3.BackColor1 = System.Drawing.Color.Transparent
        Me.CloseButton3.BackColor2 = System.Drawing.Color.Transparent
        Me.CloseButton3.BorderHover = True
        Me.CloseButton3.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton3.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseButton3.ClickColor1 = System.Drawing.Color.Transparent
        Me.CloseButton3.ClickColor2 = System.Drawing.Color.White
        Me.CloseButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseButton3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CloseButton3.ForeColor = System.Drawing.Color.White
        Me.CloseButton3.HoverColor1 = System.Drawing.Color.Transparent
        Me.CloseButton3.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseButton3.Image = CType(resources.GetObject("CloseButton3.Image"), System.Drawing.Image)
        Me.CloseButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CloseButton3.Location = New System.Drawing.Point(114, 3)
        Me.CloseButton3.Name = "CloseButton3"
        Me.CloseButton3.Size = New System.Drawing.Size(16, 16)
        Me.CloseButton3.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.CloseButton3, "Close Window")
        Me.CloseButton3.Visible = False
        '
        'DrawButton1
        '
        Me.DrawButton1.BackColor = System.Drawing.Color.Transparent
        Me.DrawButton1.BackColor1 = System.Drawing.Color.Transparent
        Me.DrawButton1.BackColor2 = System.Drawing.Color.Transparent
        Me.DrawButton1.BorderHover = True
        Me.DrawButton1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DrawButton1.BorderNormal = True
        Me.DrawButton1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DrawButton1.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DrawButton1.ClickColor1 = System.Drawing.Color.White
        Me.DrawButton1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DrawButton1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton1.HoverColor2 = System.Drawing.Color.White
        Me.DrawButton1.Image = CType(resources.GetObject("DrawButton1.Image"), System.Drawing.Image)
        Me.DrawButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DrawButton1.Location = New System.Drawing.Point(69, 26)
        Me.DrawButton1.Name = "DrawButton1"
        Me.DrawButton1.SelectedColor1 = System.Drawing.Color.White
        Me.DrawButton1.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton1.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton1.SelectedHoverColor2 = System.Drawing.Color.White
        Me.DrawButton1.Size = New System.Drawing.Size(60, 51)
        Me.DrawButton1.TabIndex = 247
        Me.DrawButton1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.DrawButton1, "Draw Mode")
        '
        'DrawButton2
        '
        Me.DrawButton2.BackColor = System.Drawing.Color.Transparent
        Me.DrawButton2.BackColor1 = System.Drawing.Color.Transparent
        Me.DrawButton2.BackColor2 = System.Drawing.Color.Transparent
        Me.DrawButton2.BorderHover = True
        Me.DrawButton2.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DrawButton2.BorderNormal = True
        Me.DrawButton2.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DrawButton2.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DrawButton2.ClickColor1 = System.Drawing.Color.White
        Me.DrawButton2.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DrawButton2.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton2.HoverColor2 = System.Drawing.Color.White
        Me.DrawButton2.Image = CType(resources.GetObject("DrawButton2.Image"), System.Drawing.Image)
        Me.DrawButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DrawButton2.Location = New System.Drawing.Point(5, 26)
        Me.DrawButton2.Name = "DrawButton2"
        Me.DrawButton2.Selected = True
        Me.DrawButton2.SelectedColor1 = System.Drawing.Color.White
        Me.DrawButton2.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton2.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton2.SelectedHoverColor2 = System.Drawing.Color.White
        Me.DrawButton2.Size = New System.Drawing.Size(60, 51)
        Me.DrawButton2.TabIndex = 248
        Me.DrawButton2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.DrawButton2, "Write Mode")
        '
        'PaperImage
        '
        Me.PaperImage.Image = CType(resources.GetObject("PaperImage.Image"), System.Drawing.Image)
        Me.PaperImage.Location = New System.Drawing.Point(584, 16)
        Me.PaperImage.Name = "PaperImage"
        Me.PaperImage.Size = New System.Drawing.Size(107, 90)
        Me.PaperImage.TabIndex = 24
        Me.PaperImage.TabStop = False
        Me.PaperImage.Visible = False
        '
        'WoodImage
        '
        Me.WoodImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WoodImage.Location = New System.Drawing.Point(0, 0)
        Me.WoodImage.Name = "WoodImage"
        Me.WoodImage.Size = New System.Drawing.Size(720, 574)
        Me.WoodImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WoodImage.TabIndex = 23
        Me.WoodImage.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.MenuItem5, Me.MenuItem7, Me.MenuItem6, Me.MenuItem38, Me.MenuItem25, Me.MenuItem51, Me.MenuItem1, Me.MenuItem49, Me.MenuItem50, Me.MenuItem36, Me.MenuItem37})
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 0
        Me.MenuItem16.Text = "Rename Problem..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem29, Me.MenuItem30, Me.MenuItem32, Me.MenuItem31})
        Me.MenuItem7.Text = "Copy"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 0
        Me.MenuItem29.Text = "Problem"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 1
        Me.MenuItem30.Text = "Answer"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 2
        Me.MenuItem32.Text = "-"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 3
        Me.MenuItem31.Text = "All"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "Paste"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 4
        Me.MenuItem38.Text = "-"
        '
        'MenuItem25
        '
        Me.MenuItem25.Checked = True
        Me.MenuItem25.Index = 5
        Me.MenuItem25.Text = "Quick Insert..."
        '
        'MenuItem51
        '
        Me.MenuItem51.Index = 6
        Me.MenuItem51.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 7
        Me.MenuItem1.Text = "Arrange Pages"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 8
        Me.MenuItem49.Text = "Copy Page to Clipboard"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 9
        Me.MenuItem50.Text = "Export Page Image..."
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 10
        Me.MenuItem36.Text = "-"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 11
        Me.MenuItem37.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem48, Me.MenuItem52, Me.MenuItem39, Me.MenuItem40, Me.MenuItem47, Me.MenuItem42, Me.MenuItem41})
        Me.MenuItem37.Text = "Options"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 0
        Me.MenuItem48.Text = "Automatic Point Label"
        Me.MenuItem48.Visible = False
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 1
        Me.MenuItem52.Text = "-"
        Me.MenuItem52.Visible = False
        '
        'MenuItem39
        '
        Me.MenuItem39.Checked = True
        Me.MenuItem39.Index = 2
        Me.MenuItem39.Text = "Show Step-by-Step"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 3
        Me.MenuItem40.Text = "Show Explanations"
        '
        'MenuItem47
        '
        Me.MenuItem47.Checked = True
        Me.MenuItem47.Index = 4
        Me.MenuItem47.Text = "Show Pencil"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 5
        Me.MenuItem42.Text = "-"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 6
        Me.MenuItem41.Text = "All Options..."
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 600
        '
        'LoadingTimer
        '
        Me.LoadingTimer.Interval = 250
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 32)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "Add to Auto-Test"
        Me.Button1.Visible = False
        '
        'CompImage
        '
        Me.CompImage.Image = CType(resources.GetObject("CompImage.Image"), System.Drawing.Image)
        Me.CompImage.Location = New System.Drawing.Point(456, 16)
        Me.CompImage.Name = "CompImage"
        Me.CompImage.Size = New System.Drawing.Size(107, 90)
        Me.CompImage.TabIndex = 27
        Me.CompImage.TabStop = False
        Me.CompImage.Visible = False
        '
        'CompImageScroll
        '
        Me.CompImageScroll.Image = CType(resources.GetObject("CompImageScroll.Image"), System.Drawing.Image)
        Me.CompImageScroll.Location = New System.Drawing.Point(360, 24)
        Me.CompImageScroll.Name = "CompImageScroll"
        Me.CompImageScroll.Size = New System.Drawing.Size(88, 48)
        Me.CompImageScroll.TabIndex = 28
        Me.CompImageScroll.TabStop = False
        Me.CompImageScroll.Visible = False
        '
        'BufferPic2
        '
        Me.BufferPic2.Cursor = System.Windows.Forms.Cursors.Default
        Me.BufferPic2.Location = New System.Drawing.Point(32, 200)
        Me.BufferPic2.Name = "BufferPic2"
        Me.BufferPic2.Size = New System.Drawing.Size(128, 56)
        Me.BufferPic2.TabIndex = 220
        Me.BufferPic2.TabStop = False
        Me.BufferPic2.Visible = False
        '
        'BufferPic
        '
        Me.BufferPic.BackgroundImage = CType(resources.GetObject("BufferPic.BackgroundImage"), System.Drawing.Image)
        Me.BufferPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.BufferPic.Location = New System.Drawing.Point(104, 48)
        Me.BufferPic.Name = "BufferPic"
        Me.BufferPic.Size = New System.Drawing.Size(128, 56)
        Me.BufferPic.TabIndex = 219
        Me.BufferPic.TabStop = False
        Me.BufferPic.Visible = False
        '
        'DrawSurface
        '
        Me.DrawSurface.BackgroundImage = CType(resources.GetObject("DrawSurface.BackgroundImage"), System.Drawing.Image)
        Me.DrawSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.DrawSurface.Location = New System.Drawing.Point(24, 112)
        Me.DrawSurface.Name = "DrawSurface"
        Me.DrawSurface.Size = New System.Drawing.Size(352, 264)
        Me.DrawSurface.TabIndex = 218
        Me.DrawSurface.TabStop = False
        Me.DrawSurface.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.ListBox15)
        Me.Panel1.Controls.Add(Me.ListBox14)
        Me.Panel1.Controls.Add(Me.ListBox13)
        Me.Panel1.Controls.Add(Me.ListBox12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.ListBox11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.ListBox10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.ListBox3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.ListBox9)
        Me.Panel1.Controls.Add(Me.ListBox8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.ListBox7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.ListBox6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ListBox5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ListBox2)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.ClearButton)
        Me.Panel1.Controls.Add(Me.UndoButton)
        Me.Panel1.Controls.Add(Me.RedoButton)
        Me.Panel1.Location = New System.Drawing.Point(120, 72)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 256)
        Me.Panel1.TabIndex = 221
        Me.Panel1.Visible = False
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(432, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 266
        Me.Label16.Text = "Octagons"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(432, 144)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 16)
        Me.Label15.TabIndex = 265
        Me.Label15.Text = "Heptagons"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(432, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 264
        Me.Label14.Text = "Hexagons"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(432, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 263
        Me.Label4.Text = "Pentagons"
        '
        'ListBox15
        '
        Me.ListBox15.IntegralHeight = False
        Me.ListBox15.Location = New System.Drawing.Point(432, 208)
        Me.ListBox15.Name = "ListBox15"
        Me.ListBox15.Size = New System.Drawing.Size(96, 32)
        Me.ListBox15.Sorted = True
        Me.ListBox15.TabIndex = 262
        '
        'ListBox14
        '
        Me.ListBox14.IntegralHeight = False
        Me.ListBox14.Location = New System.Drawing.Point(432, 160)
        Me.ListBox14.Name = "ListBox14"
        Me.ListBox14.Size = New System.Drawing.Size(96, 24)
        Me.ListBox14.Sorted = True
        Me.ListBox14.TabIndex = 261
        '
        'ListBox13
        '
        Me.ListBox13.IntegralHeight = False
        Me.ListBox13.Location = New System.Drawing.Point(432, 104)
        Me.ListBox13.Name = "ListBox13"
        Me.ListBox13.Size = New System.Drawing.Size(96, 32)
        Me.ListBox13.Sorted = True
        Me.ListBox13.TabIndex = 260
        '
        'ListBox12
        '
        Me.ListBox12.IntegralHeight = False
        Me.ListBox12.Location = New System.Drawing.Point(432, 48)
        Me.ListBox12.Name = "ListBox12"
        Me.ListBox12.Size = New System.Drawing.Size(96, 32)
        Me.ListBox12.Sorted = True
        Me.ListBox12.TabIndex = 259
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(328, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.TabIndex = 257
        Me.Label13.Text = "Quadrilaterals"
        '
        'ListBox11
        '
        Me.ListBox11.IntegralHeight = False
        Me.ListBox11.Location = New System.Drawing.Point(328, 104)
        Me.ListBox11.Name = "ListBox11"
        Me.ListBox11.Size = New System.Drawing.Size(96, 136)
        Me.ListBox11.Sorted = True
        Me.ListBox11.TabIndex = 256
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Location = New System.Drawing.Point(248, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 247
        Me.Label12.Text = "Arcs"
        '
        'ListBox10
        '
        Me.ListBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox10.IntegralHeight = False
        Me.ListBox10.Location = New System.Drawing.Point(248, 48)
        Me.ListBox10.Name = "ListBox10"
        Me.ListBox10.Size = New System.Drawing.Size(72, 40)
        Me.ListBox10.Sorted = True
        Me.ListBox10.TabIndex = 246
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(328, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 215
        Me.Label11.Text = "Triangles"
        '
        'ListBox3
        '
        Me.ListBox3.IntegralHeight = False
        Me.ListBox3.Location = New System.Drawing.Point(328, 48)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(96, 32)
        Me.ListBox3.Sorted = True
        Me.ListBox3.TabIndex = 214
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(248, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 208
        Me.Label9.Text = "Points on Circle"
        '
        'ListBox9
        '
        Me.ListBox9.IntegralHeight = False
        Me.ListBox9.Location = New System.Drawing.Point(248, 192)
        Me.ListBox9.Name = "ListBox9"
        Me.ListBox9.Size = New System.Drawing.Size(72, 48)
        Me.ListBox9.Sorted = True
        Me.ListBox9.TabIndex = 207
        '
        'ListBox8
        '
        Me.ListBox8.IntegralHeight = False
        Me.ListBox8.Location = New System.Drawing.Point(88, 168)
        Me.ListBox8.Name = "ListBox8"
        Me.ListBox8.Size = New System.Drawing.Size(72, 72)
        Me.ListBox8.Sorted = True
        Me.ListBox8.TabIndex = 205
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(248, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 204
        Me.Label7.Text = "Circles"
        '
        'ListBox7
        '
        Me.ListBox7.IntegralHeight = False
        Me.ListBox7.Location = New System.Drawing.Point(248, 112)
        Me.ListBox7.Name = "ListBox7"
        Me.ListBox7.Size = New System.Drawing.Size(72, 56)
        Me.ListBox7.Sorted = True
        Me.ListBox7.TabIndex = 203
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(88, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 202
        Me.Label6.Text = "Points"
        '
        'ListBox6
        '
        Me.ListBox6.IntegralHeight = False
        Me.ListBox6.Location = New System.Drawing.Point(88, 48)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(72, 96)
        Me.ListBox6.Sorted = True
        Me.ListBox6.TabIndex = 201
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 200
        Me.Label5.Text = "seg within seg"
        '
        'ListBox5
        '
        Me.ListBox5.IntegralHeight = False
        Me.ListBox5.Location = New System.Drawing.Point(168, 48)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(72, 96)
        Me.ListBox5.Sorted = True
        Me.ListBox5.TabIndex = 199
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 198
        Me.Label2.Text = "Angles"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 197
        Me.Label1.Text = "Segments"
        '
        'ListBox2
        '
        Me.ListBox2.IntegralHeight = False
        Me.ListBox2.Location = New System.Drawing.Point(168, 168)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(72, 72)
        Me.ListBox2.Sorted = True
        Me.ListBox2.TabIndex = 196
        '
        'ListBox1
        '
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(8, 48)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(72, 192)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 195
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(88, 152)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 206
        Me.Label8.Text = "Available"
        '
        'ClearButton
        '
        Me.ClearButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.ClearButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.ClearButton.BorderHover = True
        Me.ClearButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ClearButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ClearButton.ClickColor1 = System.Drawing.Color.White
        Me.ClearButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClearButton.HoverColor1 = System.Drawing.Color.White
        Me.ClearButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClearButton.Location = New System.Drawing.Point(328, 8)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(48, 16)
        Me.ClearButton.TabIndex = 211
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.HighQuality
        '
        'UndoButton
        '
        Me.UndoButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.UndoButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.UndoButton.BorderHover = True
        Me.UndoButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.UndoButton.ClickColor1 = System.Drawing.Color.White
        Me.UndoButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UndoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UndoButton.Enabled = False
        Me.UndoButton.HoverColor1 = System.Drawing.Color.White
        Me.UndoButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.UndoButton.Location = New System.Drawing.Point(384, 8)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(56, 16)
        Me.UndoButton.TabIndex = 212
        Me.UndoButton.Text = "Undo"
        Me.UndoButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.HighQuality
        '
        'RedoButton
        '
        Me.RedoButton.BackColor1 = System.Drawing.SystemColors.Control
        Me.RedoButton.BackColor2 = System.Drawing.SystemColors.ControlLightLight
        Me.RedoButton.BorderHover = True
        Me.RedoButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RedoButton.ClickColor1 = System.Drawing.Color.White
        Me.RedoButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RedoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RedoButton.Enabled = False
        Me.RedoButton.HoverColor1 = System.Drawing.Color.White
        Me.RedoButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RedoButton.Location = New System.Drawing.Point(448, 8)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(48, 16)
        Me.RedoButton.TabIndex = 213
        Me.RedoButton.Text = "Redo"
        Me.RedoButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.HighQuality
        '
        'GivenList
        '
        Me.GivenList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.GivenList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GivenList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GivenList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GivenList.HorizontalScrollbar = True
        Me.GivenList.IntegralHeight = False
        Me.GivenList.ItemHeight = 16
        Me.GivenList.Location = New System.Drawing.Point(56, 84)
        Me.GivenList.Name = "GivenList"
        Me.GivenList.Size = New System.Drawing.Size(544, 52)
        Me.GivenList.TabIndex = 218
        '
        'GivenCommaList
        '
        Me.GivenCommaList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GivenCommaList.IntegralHeight = False
        Me.GivenCommaList.Location = New System.Drawing.Point(296, 136)
        Me.GivenCommaList.Name = "GivenCommaList"
        Me.GivenCommaList.Size = New System.Drawing.Size(136, 24)
        Me.GivenCommaList.TabIndex = 233
        Me.GivenCommaList.Visible = False
        '
        'Choice5
        '
        Me.Choice5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice5.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Semiflat
        Me.Choice5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choice5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Choice5.ItemHeight = 14
        Me.Choice5.Location = New System.Drawing.Point(520, 34)
        Me.Choice5.Name = "Choice5"
        Me.Choice5.Size = New System.Drawing.Size(80, 22)
        Me.Choice5.TabIndex = 225
        '
        'Choice4
        '
        Me.Choice4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice4.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Semiflat
        Me.Choice4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choice4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Choice4.ItemHeight = 14
        Me.Choice4.Location = New System.Drawing.Point(400, 34)
        Me.Choice4.Name = "Choice4"
        Me.Choice4.Size = New System.Drawing.Size(112, 22)
        Me.Choice4.TabIndex = 224
        '
        'Choice3
        '
        Me.Choice3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice3.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Semiflat
        Me.Choice3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choice3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Choice3.ItemHeight = 14
        Me.Choice3.Location = New System.Drawing.Point(200, 34)
        Me.Choice3.Name = "Choice3"
        Me.Choice3.Size = New System.Drawing.Size(192, 22)
        Me.Choice3.TabIndex = 223
        '
        'Choice2
        '
        Me.Choice2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice2.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Semiflat
        Me.Choice2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choice2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Choice2.ItemHeight = 14
        Me.Choice2.Location = New System.Drawing.Point(128, 34)
        Me.Choice2.Name = "Choice2"
        Me.Choice2.Size = New System.Drawing.Size(64, 22)
        Me.Choice2.TabIndex = 222
        '
        'Choice1
        '
        Me.Choice1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Choice1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choice1.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Semiflat
        Me.Choice1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choice1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Choice1.ItemHeight = 14
        Me.Choice1.Location = New System.Drawing.Point(8, 34)
        Me.Choice1.Name = "Choice1"
        Me.Choice1.Size = New System.Drawing.Size(112, 22)
        Me.Choice1.TabIndex = 221
        '
        'GivenPanel
        '
        Me.GivenPanel.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.GivenPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.GivenPanel.Border = True
        Me.GivenPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GivenPanel.Controls.Add(Me.InsertProveButton)
        Me.GivenPanel.Controls.Add(Me.InsertGivenButton)
        Me.GivenPanel.Controls.Add(Me.ProveCommaList)
        Me.GivenPanel.Controls.Add(Me.GivenCommaList)
        Me.GivenPanel.Controls.Add(Me.DragGivenBox)
        Me.GivenPanel.Controls.Add(Me.Choice5)
        Me.GivenPanel.Controls.Add(Me.Choice4)
        Me.GivenPanel.Controls.Add(Me.Choice3)
        Me.GivenPanel.Controls.Add(Me.Choice2)
        Me.GivenPanel.Controls.Add(Me.Choice1)
        Me.GivenPanel.Controls.Add(Me.GivenList)
        Me.GivenPanel.Controls.Add(Me.ProveList)
        Me.GivenPanel.Controls.Add(Me.Panel2)
        Me.GivenPanel.Controls.Add(Me.Panel3)
        Me.GivenPanel.Controls.Add(Me.Panel4)
        Me.GivenPanel.Controls.Add(Me.Panel5)
        Me.GivenPanel.Controls.Add(Me.Panel6)
        Me.GivenPanel.Controls.Add(Me.Panel7)
        Me.GivenPanel.Controls.Add(Me.Panel8)
        Me.GivenPanel.Controls.Add(Me.Label3)
        Me.GivenPanel.Controls.Add(Me.Label10)
        Me.GivenPanel.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GivenPanel.Location = New System.Drawing.Point(56, 328)
        Me.GivenPanel.Name = "GivenPanel"
        Me.GivenPanel.Size = New System.Drawing.Size(608, 212)
        Me.GivenPanel.TabIndex = 239
        Me.GivenPanel.Visible = False
        '
        'ProveCommaList
        '
        Me.ProveCommaList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProveCommaList.IntegralHeight = False
        Me.ProveCommaList.Location = New System.Drawing.Point(448, 136)
        Me.ProveCommaList.Name = "ProveCommaList"
        Me.ProveCommaList.Size = New System.Drawing.Size(136, 24)
        Me.ProveCommaList.TabIndex = 238
        Me.ProveCommaList.Visible = False
        '
        'DragGivenBox
        '
        Me.DragGivenBox.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DragGivenBox.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragGivenBox.Border = True
        Me.DragGivenBox.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragGivenBox.Controls.Add(Me.CloseButton)
        Me.DragGivenBox.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DragGivenBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.DragGivenBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragGivenBox.ForeColor = System.Drawing.Color.White
        Me.DragGivenBox.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DragGivenBox.Location = New System.Drawing.Point(0, 0)
        Me.DragGivenBox.Name = "DragGivenBox"
        Me.DragGivenBox.Size = New System.Drawing.Size(608, 22)
        Me.DragGivenBox.TabIndex = 194
        Me.DragGivenBox.Text = " Drawing Info"
        Me.DragGivenBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProveList
        '
        Me.ProveList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.ProveList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ProveList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProveList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ProveList.HorizontalScrollbar = True
        Me.ProveList.IntegralHeight = False
        Me.ProveList.ItemHeight = 16
        Me.ProveList.Location = New System.Drawing.Point(56, 165)
        Me.ProveList.Name = "ProveList"
        Me.ProveList.Size = New System.Drawing.Size(544, 35)
        Me.ProveList.TabIndex = 235
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel2.Location = New System.Drawing.Point(7, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(114, 24)
        Me.Panel2.TabIndex = 239
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel3.Location = New System.Drawing.Point(399, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(114, 24)
        Me.Panel3.TabIndex = 240
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(127, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(66, 24)
        Me.Panel4.TabIndex = 241
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel5.Location = New System.Drawing.Point(519, 33)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(82, 24)
        Me.Panel5.TabIndex = 242
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel6.Location = New System.Drawing.Point(199, 33)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(194, 24)
        Me.Panel6.TabIndex = 243
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel7.Location = New System.Drawing.Point(55, 83)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(546, 54)
        Me.Panel7.TabIndex = 244
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel8.Location = New System.Drawing.Point(55, 164)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(546, 37)
        Me.Panel8.TabIndex = 245
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(54, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 22)
        Me.Label3.TabIndex = 248
        Me.Label3.Text = "Given"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(54, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 22)
        Me.Label10.TabIndex = 249
        Me.Label10.Text = "Prove"
        '
        'DrawPanel
        '
        Me.DrawPanel.BackColor1 = System.Drawing.Color.White
        Me.DrawPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawPanel.Border = True
        Me.DrawPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DrawPanel.Controls.Add(Me.RhombusButton)
        Me.DrawPanel.Controls.Add(Me.SquareButton)
        Me.DrawPanel.Controls.Add(Me.TrapezoidButton)
        Me.DrawPanel.Controls.Add(Me.RectangleButton)
        Me.DrawPanel.Controls.Add(Me.TriangleButton)
        Me.DrawPanel.Controls.Add(Me.DragDrawBox)
        Me.DrawPanel.Controls.Add(Me.PointButton)
        Me.DrawPanel.Controls.Add(Me.LineButton)
        Me.DrawPanel.Controls.Add(Me.CircleButton)
        Me.DrawPanel.Controls.Add(Me.ParallelButton)
        Me.DrawPanel.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DrawPanel.Location = New System.Drawing.Point(8, 8)
        Me.DrawPanel.Name = "DrawPanel"
        Me.DrawPanel.Size = New System.Drawing.Size(366, 67)
        Me.DrawPanel.TabIndex = 240
        Me.DrawPanel.Visible = False
        '
        'RhombusButton
        '
        Me.RhombusButton.BackColor = System.Drawing.Color.Transparent
        Me.RhombusButton.BackColor1 = System.Drawing.Color.Transparent
        Me.RhombusButton.BackColor2 = System.Drawing.Color.Transparent
        Me.RhombusButton.BorderHover = True
        Me.RhombusButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RhombusButton.BorderNormal = True
        Me.RhombusButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RhombusButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.RhombusButton.ClickColor1 = System.Drawing.Color.White
        Me.RhombusButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.RhombusButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RhombusButton.HoverColor1 = System.Drawing.Color.White
        Me.RhombusButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.RhombusButton.Image = CType(resources.GetObject("RhombusButton.Image"), System.Drawing.Image)
        Me.RhombusButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RhombusButton.Location = New System.Drawing.Point(245, 26)
        Me.RhombusButton.Name = "RhombusButton"
        Me.RhombusButton.SelectedColor1 = System.Drawing.Color.White
        Me.RhombusButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.RhombusButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.RhombusButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.RhombusButton.Size = New System.Drawing.Size(36, 36)
        Me.RhombusButton.TabIndex = 222
        Me.ToolTip1.SetToolTip(Me.RhombusButton, "Rhombus")
        '
        'SquareButton
        '
        Me.SquareButton.BackColor = System.Drawing.Color.Transparent
        Me.SquareButton.BackColor1 = System.Drawing.Color.Transparent
        Me.SquareButton.BackColor2 = System.Drawing.Color.Transparent
        Me.SquareButton.BorderHover = True
        Me.SquareButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SquareButton.BorderNormal = True
        Me.SquareButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SquareButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SquareButton.ClickColor1 = System.Drawing.Color.White
        Me.SquareButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.SquareButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SquareButton.HoverColor1 = System.Drawing.Color.White
        Me.SquareButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SquareButton.Image = CType(resources.GetObject("SquareButton.Image"), System.Drawing.Image)
        Me.SquareButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SquareButton.Location = New System.Drawing.Point(165, 26)
        Me.SquareButton.Name = "SquareButton"
        Me.SquareButton.SelectedColor1 = System.Drawing.Color.White
        Me.SquareButton.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.SquareButton.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.SquareButton.SelectedHoverColor2 = System.Drawing.Color.White
        Me.SquareButton.Size = New System.Drawing.Size(36, 36)
        Me.SquareButton.TabIndex = 221
        Me.ToolTip1.SetToolTip(Me.SquareButton, "Square")
        '
        'DragDrawBox
        '
        Me.DragDrawBox.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DragDrawBox.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragDrawBox.Border = True
        Me.DragDrawBox.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragDrawBox.Controls.Add(Me.CloseButton2)
        Me.DragDrawBox.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DragDrawBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.DragDrawBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragDrawBox.ForeColor = System.Drawing.Color.White
        Me.DragDrawBox.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DragDrawBox.Location = New System.Drawing.Point(0, 0)
        Me.DragDrawBox.Name = "DragDrawBox"
        Me.DragDrawBox.Size = New System.Drawing.Size(366, 22)
        Me.DragDrawBox.TabIndex = 194
        Me.DragDrawBox.Text = " Draw"
        Me.DragDrawBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackPanel1
        '
        Me.BackPanel1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.BackPanel1.BackColor2 = System.Drawing.Color.White
        Me.BackPanel1.Border = True
        Me.BackPanel1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BackPanel1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BackPanel1.Location = New System.Drawing.Point(208, 33)
        Me.BackPanel1.Name = "BackPanel1"
        Me.BackPanel1.Size = New System.Drawing.Size(192, 142)
        Me.BackPanel1.TabIndex = 239
        Me.BackPanel1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'DrawButton
        '
        Me.DrawButton.BackColor1 = System.Drawing.Color.White
        Me.DrawButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DrawButton.Border = True
        Me.DrawButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DrawButton.Controls.Add(Me.DrawButton2)
        Me.DrawButton.Controls.Add(Me.DrawButton1)
        Me.DrawButton.Controls.Add(Me.DragModeBox)
        Me.DrawButton.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DrawButton.Location = New System.Drawing.Point(568, 8)
        Me.DrawButton.Name = "DrawButton"
        Me.DrawButton.Size = New System.Drawing.Size(134, 82)
        Me.DrawButton.TabIndex = 241
        Me.DrawButton.Visible = False
        '
        'DragModeBox
        '
        Me.DragModeBox.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DragModeBox.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragModeBox.Border = True
        Me.DragModeBox.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragModeBox.Controls.Add(Me.CloseButton3)
        Me.DragModeBox.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DragModeBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.DragModeBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragModeBox.ForeColor = System.Drawing.Color.White
        Me.DragModeBox.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DragModeBox.Location = New System.Drawing.Point(0, 0)
        Me.DragModeBox.Name = "DragModeBox"
        Me.DragModeBox.Size = New System.Drawing.Size(134, 22)
        Me.DragModeBox.TabIndex = 194
        Me.DragModeBox.Text = " Input Mode"
        Me.DragModeBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmPaper
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(720, 574)
        Me.Controls.Add(Me.DrawButton)
        Me.Controls.Add(Me.DrawPanel)
        Me.Controls.Add(Me.GivenPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BufferPic2)
        Me.Controls.Add(Me.BufferPic)
        Me.Controls.Add(Me.DrawSurface)
        Me.Controls.Add(Me.CompImageScroll)
        Me.Controls.Add(Me.CompImage)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PaperImage)
        Me.Controls.Add(Me.CheckImage)
        Me.Controls.Add(Me.WoodImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPaper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Problem"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.GivenPanel.ResumeLayout(False)
        Me.DragGivenBox.ResumeLayout(False)
        Me.DrawPanel.ResumeLayout(False)
        Me.DragDrawBox.ResumeLayout(False)
        Me.DrawButton.ResumeLayout(False)
        Me.DragModeBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
