<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathWord
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents EditPanel As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem59 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem60 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem61 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem62 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem63 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem64 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem70 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem71 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem72 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem73 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem74 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem75 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem77 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem78 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem79 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem80 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem81 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem83 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem84 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WoodImage As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonAdd As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem65 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem66 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem67 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem68 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem76 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem82 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem85 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem86 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem87 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem88 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem89 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem90 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem91 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem92 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem93 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem94 As System.Windows.Forms.MenuItem
    Friend WithEvents InsertPanel As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents MenuItem95 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem96 As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMathWord))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.EditPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MenuItem59 = New System.Windows.Forms.MenuItem
        Me.MenuItem60 = New System.Windows.Forms.MenuItem
        Me.MenuItem57 = New System.Windows.Forms.MenuItem
        Me.MenuItem58 = New System.Windows.Forms.MenuItem
        Me.MenuItem79 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem61 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem72 = New System.Windows.Forms.MenuItem
        Me.MenuItem64 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem74 = New System.Windows.Forms.MenuItem
        Me.MenuItem75 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem65 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem62 = New System.Windows.Forms.MenuItem
        Me.MenuItem63 = New System.Windows.Forms.MenuItem
        Me.MenuItem70 = New System.Windows.Forms.MenuItem
        Me.MenuItem73 = New System.Windows.Forms.MenuItem
        Me.MenuItem71 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem77 = New System.Windows.Forms.MenuItem
        Me.MenuItem68 = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MenuItem76 = New System.Windows.Forms.MenuItem
        Me.MenuItem90 = New System.Windows.Forms.MenuItem
        Me.MenuItem82 = New System.Windows.Forms.MenuItem
        Me.MenuItem85 = New System.Windows.Forms.MenuItem
        Me.MenuItem86 = New System.Windows.Forms.MenuItem
        Me.MenuItem91 = New System.Windows.Forms.MenuItem
        Me.MenuItem87 = New System.Windows.Forms.MenuItem
        Me.MenuItem88 = New System.Windows.Forms.MenuItem
        Me.MenuItem89 = New System.Windows.Forms.MenuItem
        Me.MenuItem95 = New System.Windows.Forms.MenuItem
        Me.MenuItem92 = New System.Windows.Forms.MenuItem
        Me.MenuItem80 = New System.Windows.Forms.MenuItem
        Me.MenuItem94 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem93 = New System.Windows.Forms.MenuItem
        Me.MenuItem78 = New System.Windows.Forms.MenuItem
        Me.MenuItem67 = New System.Windows.Forms.MenuItem
        Me.MenuItem66 = New System.Windows.Forms.MenuItem
        Me.MenuItem81 = New System.Windows.Forms.MenuItem
        Me.MenuItem83 = New System.Windows.Forms.MenuItem
        Me.MenuItem84 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem54 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.ButtonAdd = New Lybra.Forms.Controls.HoverGradientButton
        Me.InsertPanel = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WoodImage = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MenuItem96 = New System.Windows.Forms.MenuItem
        Me.EditPanel.SuspendLayout()
        Me.GradientPanelXP1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorDialog1
        '
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.ContextMenu = Me.ContextMenu1
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(424, 256)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem24, Me.MenuItem7, Me.MenuItem8, Me.MenuItem16, Me.MenuItem20, Me.MenuItem13, Me.MenuItem28, Me.MenuItem23, Me.MenuItem27, Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 0
        Me.MenuItem24.Text = "Rename Document..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "View Mode"
        Me.MenuItem7.Visible = False
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "-"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 3
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem5})
        Me.MenuItem16.Text = "Font"
        '
        'MenuItem4
        '
        Me.MenuItem4.Checked = True
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Typed"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "Handwritten"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 4
        Me.MenuItem20.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12})
        Me.MenuItem20.Text = "Size"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "8"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "10"
        '
        'MenuItem10
        '
        Me.MenuItem10.Checked = True
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "12"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "14"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = "16"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 5
        Me.MenuItem13.Text = "Color"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 6
        Me.MenuItem28.Text = "-"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 7
        Me.MenuItem23.Text = "Copy Document to Clipboard"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 8
        Me.MenuItem27.Text = "Export Document Image..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 10
        Me.MenuItem2.Text = "Erase"
        '
        'PrintDocument1
        '
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Splitter1.Location = New System.Drawing.Point(0, 136)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(464, 5)
        Me.Splitter1.TabIndex = 165
        Me.Splitter1.TabStop = False
        Me.Splitter1.Visible = False
        '
        'EditPanel
        '
        Me.EditPanel.BackColor1 = System.Drawing.SystemColors.Info
        Me.EditPanel.BackColor2 = System.Drawing.SystemColors.Info
        Me.EditPanel.Controls.Add(Me.Splitter2)
        Me.EditPanel.Controls.Add(Me.GradientPanelXP1)
        Me.EditPanel.Controls.Add(Me.InsertPanel)
        Me.EditPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditPanel.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.EditPanel.Location = New System.Drawing.Point(0, 0)
        Me.EditPanel.Name = "EditPanel"
        Me.EditPanel.Size = New System.Drawing.Size(464, 136)
        Me.EditPanel.TabIndex = 166
        Me.EditPanel.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Splitter2.Location = New System.Drawing.Point(0, 16)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(464, 5)
        Me.Splitter2.TabIndex = 170
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = False
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.White
        Me.GradientPanelXP1.Controls.Add(Me.Panel2)
        Me.GradientPanelXP1.Controls.Add(Me.ButtonAdd)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 16)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(464, 120)
        Me.GradientPanelXP1.TabIndex = 167
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Location = New System.Drawing.Point(9, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(446, 86)
        Me.Panel2.TabIndex = 165
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.ContextMenu = Me.ContextMenu2
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox1.HideSelection = False
        Me.TextBox1.Location = New System.Drawing.Point(1, 1)
        Me.TextBox1.MaxLength = 99999999
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(444, 84)
        Me.TextBox1.TabIndex = 166
        Me.TextBox1.Text = ""
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem53, Me.MenuItem54, Me.MenuItem14, Me.MenuItem15, Me.MenuItem18, Me.MenuItem19, Me.MenuItem50, Me.MenuItem51, Me.MenuItem52, Me.MenuItem17})
        '
        'MenuItem53
        '
        Me.MenuItem53.Index = 0
        Me.MenuItem53.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem55, Me.MenuItem56, Me.MenuItem59, Me.MenuItem60, Me.MenuItem57, Me.MenuItem58, Me.MenuItem79, Me.MenuItem21, Me.MenuItem61, Me.MenuItem3, Me.MenuItem37, Me.MenuItem35, Me.MenuItem62, Me.MenuItem63, Me.MenuItem70, Me.MenuItem73, Me.MenuItem71, Me.MenuItem36, Me.MenuItem77, Me.MenuItem95, Me.MenuItem96, Me.MenuItem92, Me.MenuItem80, Me.MenuItem94, Me.MenuItem78, Me.MenuItem67, Me.MenuItem66, Me.MenuItem81, Me.MenuItem83, Me.MenuItem84, Me.MenuItem29, Me.MenuItem30})
        Me.MenuItem53.Text = "Insert"
        '
        'MenuItem55
        '
        Me.MenuItem55.Index = 0
        Me.MenuItem55.Text = "Quick Insert..."
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 1
        Me.MenuItem56.Text = "-"
        '
        'MenuItem59
        '
        Me.MenuItem59.Index = 2
        Me.MenuItem59.Text = "Square Root"
        '
        'MenuItem60
        '
        Me.MenuItem60.Index = 3
        Me.MenuItem60.Text = "Nth Root"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 4
        Me.MenuItem57.Text = "Fraction"
        '
        'MenuItem58
        '
        Me.MenuItem58.Index = 5
        Me.MenuItem58.Text = "Exponent"
        '
        'MenuItem79
        '
        Me.MenuItem79.Index = 6
        Me.MenuItem79.Text = "Subscript"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 7
        Me.MenuItem21.Text = "Absolute Value"
        '
        'MenuItem61
        '
        Me.MenuItem61.Index = 8
        Me.MenuItem61.Text = "-"
        Me.MenuItem61.Visible = False
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 9
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem72, Me.MenuItem64, Me.MenuItem22, Me.MenuItem25, Me.MenuItem26, Me.MenuItem32, Me.MenuItem33, Me.MenuItem34, Me.MenuItem74, Me.MenuItem75})
        Me.MenuItem3.Text = "Symbols"
        Me.MenuItem3.Visible = False
        '
        'MenuItem72
        '
        Me.MenuItem72.Index = 0
        Me.MenuItem72.Text = "Division"
        '
        'MenuItem64
        '
        Me.MenuItem64.Index = 1
        Me.MenuItem64.Text = "Pi"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 2
        Me.MenuItem22.Text = "Theta"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 3
        Me.MenuItem25.Text = "Infinity"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 4
        Me.MenuItem26.Text = "-"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 5
        Me.MenuItem32.Text = "Union"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 6
        Me.MenuItem33.Text = "Intersection"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 7
        Me.MenuItem34.Text = "-"
        '
        'MenuItem74
        '
        Me.MenuItem74.Index = 8
        Me.MenuItem74.Text = "Degree"
        '
        'MenuItem75
        '
        Me.MenuItem75.Index = 9
        Me.MenuItem75.Text = "Angle"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 10
        Me.MenuItem37.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem38, Me.MenuItem39, Me.MenuItem40, Me.MenuItem41, Me.MenuItem42, Me.MenuItem44, Me.MenuItem43, Me.MenuItem45, Me.MenuItem46, Me.MenuItem47, Me.MenuItem48})
        Me.MenuItem37.Text = "Shapes"
        Me.MenuItem37.Visible = False
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 0
        Me.MenuItem38.Text = "Square/Rectangle"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 1
        Me.MenuItem39.Text = "Circle"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 2
        Me.MenuItem40.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem49, Me.MenuItem65})
        Me.MenuItem40.Text = "Triangle"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 0
        Me.MenuItem49.Text = "Basic"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 1
        Me.MenuItem65.Text = "Adjustable"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 3
        Me.MenuItem41.Text = "Parallelogram"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 4
        Me.MenuItem42.Text = "Trapezoid"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 5
        Me.MenuItem44.Text = "-"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 6
        Me.MenuItem43.Text = "Cube/Box"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 7
        Me.MenuItem45.Text = "Cylinder"
        '
        'MenuItem46
        '
        Me.MenuItem46.Index = 8
        Me.MenuItem46.Text = "Cone"
        '
        'MenuItem47
        '
        Me.MenuItem47.Index = 9
        Me.MenuItem47.Text = "Pyramid"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 10
        Me.MenuItem48.Text = "Sphere"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 11
        Me.MenuItem35.Text = "-"
        '
        'MenuItem62
        '
        Me.MenuItem62.Index = 12
        Me.MenuItem62.Text = "Greater Than or Equal To"
        '
        'MenuItem63
        '
        Me.MenuItem63.Index = 13
        Me.MenuItem63.Text = "Less Than or Equal To"
        '
        'MenuItem70
        '
        Me.MenuItem70.Index = 14
        Me.MenuItem70.Text = "Not Equals"
        '
        'MenuItem73
        '
        Me.MenuItem73.Index = 15
        Me.MenuItem73.Text = "Congruent"
        '
        'MenuItem71
        '
        Me.MenuItem71.Index = 16
        Me.MenuItem71.Text = "Plus or Minus"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 17
        Me.MenuItem36.Text = "-"
        '
        'MenuItem77
        '
        Me.MenuItem77.Index = 18
        Me.MenuItem77.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem68, Me.MenuItem69, Me.MenuItem76, Me.MenuItem90, Me.MenuItem82, Me.MenuItem85, Me.MenuItem86, Me.MenuItem91, Me.MenuItem87, Me.MenuItem88, Me.MenuItem89})
        Me.MenuItem77.Text = "Color"
        '
        'MenuItem68
        '
        Me.MenuItem68.Index = 0
        Me.MenuItem68.Text = "Red"
        '
        'MenuItem69
        '
        Me.MenuItem69.Index = 1
        Me.MenuItem69.Text = "Green"
        '
        'MenuItem76
        '
        Me.MenuItem76.Index = 2
        Me.MenuItem76.Text = "Blue"
        '
        'MenuItem90
        '
        Me.MenuItem90.Index = 3
        Me.MenuItem90.Text = "-"
        '
        'MenuItem82
        '
        Me.MenuItem82.Index = 4
        Me.MenuItem82.Text = "Purple"
        '
        'MenuItem85
        '
        Me.MenuItem85.Index = 5
        Me.MenuItem85.Text = "Yellow"
        '
        'MenuItem86
        '
        Me.MenuItem86.Index = 6
        Me.MenuItem86.Text = "Orange"
        '
        'MenuItem91
        '
        Me.MenuItem91.Index = 7
        Me.MenuItem91.Text = "-"
        '
        'MenuItem87
        '
        Me.MenuItem87.Index = 8
        Me.MenuItem87.Text = "Brown"
        '
        'MenuItem88
        '
        Me.MenuItem88.Index = 9
        Me.MenuItem88.Text = "Black"
        '
        'MenuItem89
        '
        Me.MenuItem89.Index = 10
        Me.MenuItem89.Text = "Gray"
        '
        'MenuItem95
        '
        Me.MenuItem95.Index = 19
        Me.MenuItem95.Text = "Bold"
        '
        'MenuItem92
        '
        Me.MenuItem92.Index = 21
        Me.MenuItem92.Text = "-"
        '
        'MenuItem80
        '
        Me.MenuItem80.Index = 22
        Me.MenuItem80.Text = "Underline"
        '
        'MenuItem94
        '
        Me.MenuItem94.Index = 23
        Me.MenuItem94.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem31, Me.MenuItem93})
        Me.MenuItem94.Text = "Overline"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 0
        Me.MenuItem31.Text = "Straight"
        '
        'MenuItem93
        '
        Me.MenuItem93.Index = 1
        Me.MenuItem93.Text = "Arc"
        '
        'MenuItem78
        '
        Me.MenuItem78.Index = 24
        Me.MenuItem78.Text = "Cross Out"
        '
        'MenuItem67
        '
        Me.MenuItem67.Index = 25
        Me.MenuItem67.Text = "-"
        '
        'MenuItem66
        '
        Me.MenuItem66.Index = 26
        Me.MenuItem66.Text = "Fixed Width"
        '
        'MenuItem81
        '
        Me.MenuItem81.Index = 27
        Me.MenuItem81.Text = "-"
        '
        'MenuItem83
        '
        Me.MenuItem83.Index = 28
        Me.MenuItem83.Text = "Tab"
        '
        'MenuItem84
        '
        Me.MenuItem84.Index = 29
        Me.MenuItem84.Text = "Page Break"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 30
        Me.MenuItem29.Text = "-"
        Me.MenuItem29.Visible = False
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 31
        Me.MenuItem30.Text = "Text"
        Me.MenuItem30.Visible = False
        '
        'MenuItem54
        '
        Me.MenuItem54.Index = 1
        Me.MenuItem54.Text = "-"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.Text = "Undo"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 3
        Me.MenuItem15.Text = "Redo"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 4
        Me.MenuItem18.Text = "-"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 5
        Me.MenuItem19.Text = "Cut"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 6
        Me.MenuItem50.Text = "Copy"
        '
        'MenuItem51
        '
        Me.MenuItem51.Index = 7
        Me.MenuItem51.Text = "Paste"
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 8
        Me.MenuItem52.Text = "-"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 9
        Me.MenuItem17.Text = "Select All"
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonAdd.BackColor = System.Drawing.Color.Transparent
        Me.ButtonAdd.BackColor1 = System.Drawing.Color.Transparent
        Me.ButtonAdd.BackColor2 = System.Drawing.Color.Transparent
        Me.ButtonAdd.BorderHover = True
        Me.ButtonAdd.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonAdd.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonAdd.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonAdd.ClickColor1 = System.Drawing.Color.White
        Me.ButtonAdd.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonAdd.HoverColor1 = System.Drawing.Color.White
        Me.ButtonAdd.HoverColor2 = System.Drawing.Color.White
        Me.ButtonAdd.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ButtonAdd.Image = CType(resources.GetObject("ButtonAdd.Image"), System.Drawing.Image)
        Me.ButtonAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonAdd.Location = New System.Drawing.Point(204, 101)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(56, 16)
        Me.ButtonAdd.TabIndex = 162
        Me.ButtonAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonAdd.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAliased
        Me.ToolTip1.SetToolTip(Me.ButtonAdd, "Insert Text into Math Document")
        '
        'InsertPanel
        '
        Me.InsertPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InsertPanel.Location = New System.Drawing.Point(0, 0)
        Me.InsertPanel.Name = "InsertPanel"
        Me.InsertPanel.Size = New System.Drawing.Size(464, 16)
        Me.InsertPanel.TabIndex = 168
        Me.InsertPanel.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 40)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 32)
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.WoodImage)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 141)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(464, 241)
        Me.Panel1.TabIndex = 167
        '
        'WoodImage
        '
        Me.WoodImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WoodImage.Location = New System.Drawing.Point(0, 0)
        Me.WoodImage.Name = "WoodImage"
        Me.WoodImage.Size = New System.Drawing.Size(447, 272)
        Me.WoodImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WoodImage.TabIndex = 24
        Me.WoodImage.TabStop = False
        '
        'MenuItem96
        '
        Me.MenuItem96.Index = 20
        Me.MenuItem96.Text = "Italic"
        '
        'frmMathWord
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 382)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.EditPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMathWord"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Document"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.EditPanel.ResumeLayout(False)
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
