Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainSolved))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem59 = New System.Windows.Forms.MenuItem
        Me.MenuItem58 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem54 = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem60 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MenuItem72 = New System.Windows.Forms.MenuItem
        Me.MenuItem71 = New System.Windows.Forms.MenuItem
        Me.MenuItem79 = New System.Windows.Forms.MenuItem
        Me.MenuItem80 = New System.Windows.Forms.MenuItem
        Me.MenuItem85 = New System.Windows.Forms.MenuItem
        Me.MenuItem81 = New System.Windows.Forms.MenuItem
        Me.MenuItem83 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelAll = New System.Windows.Forms.Panel
        Me.PanelGlossary = New System.Windows.Forms.Panel
        Me.GradientPanelXP2 = New Lybra.Forms.Controls.GradientPanelXP
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GradientPanelXP6 = New Lybra.Forms.Controls.GradientPanelXP
        Me.CloseGlossary = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.PanelHelp = New System.Windows.Forms.Panel
        Me.GradientPanelXP4 = New Lybra.Forms.Controls.GradientPanelXP
        Me.TreeView3 = New System.Windows.Forms.TreeView
        Me.GradientPanelXP5 = New Lybra.Forms.Controls.GradientPanelXP
        Me.CloseHelpTopics = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PanelNotebook = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.GradientPanelXP3 = New Lybra.Forms.Controls.GradientPanelXP
        Me.CloseNotebook = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Splitter6 = New System.Windows.Forms.Splitter
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.EraseButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.StepButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.AnswerButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.GraphButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DocPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP20 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP19 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP18 = New Lybra.Forms.Controls.GradientPanelXP
        Me.EraseButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP17 = New Lybra.Forms.Controls.GradientPanelXP
        Me.RedoButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.UndoButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ColorButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.FlatComboBox3 = New FlatComboBox.FlatComboBox
        Me.FlatComboBox2 = New FlatComboBox.FlatComboBox
        Me.InsertButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.EditButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ToolbarPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.PictureSignIn = New System.Windows.Forms.PictureBox
        Me.LabelSignIn = New System.Windows.Forms.LinkLabel
        Me.GraphButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP11 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP10 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP9 = New Lybra.Forms.Controls.GradientPanelXP
        Me.WebButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.LoginButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.DataButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.PrintButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.SaveButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.OpenButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.DocumentButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.TestButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ProblemButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.NotebookButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP8 = New Lybra.Forms.Controls.GradientPanelXP
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.GraphPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.ExampleButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.InsertButton3 = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP22 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP21 = New Lybra.Forms.Controls.GradientPanelXP
        Me.ResetButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.EraseButton4 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ZoomoutButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.ZoominButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.RefreshButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.TestPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP7 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.PrintTestButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.MultipleChoiceButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.SubjectButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.EraseButton3 = New Lybra.Forms.Controls.HoverGradientButton
        Me.CreateTestButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.PaperPanel = New Lybra.Forms.Controls.GradientPanelXP
        Me.RedoButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.UndoButton2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.UserChoice1 = New FlatComboBox.FlatComboBox
        Me.GradientPanelXP16 = New Lybra.Forms.Controls.GradientPanelXP
        Me.ExampleButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP14 = New Lybra.Forms.Controls.GradientPanelXP
        Me.GradientPanelXP15 = New Lybra.Forms.Controls.GradientPanelXP
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PanelSeparator = New System.Windows.Forms.Panel
        Me.GradientPanelXP12 = New Lybra.Forms.Controls.GradientPanelXP
        Me.WoodImage = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PanelAll.SuspendLayout()
        Me.PanelGlossary.SuspendLayout()
        Me.GradientPanelXP2.SuspendLayout()
        Me.GradientPanelXP6.SuspendLayout()
        Me.PanelHelp.SuspendLayout()
        Me.GradientPanelXP4.SuspendLayout()
        Me.GradientPanelXP5.SuspendLayout()
        Me.PanelNotebook.SuspendLayout()
        Me.GradientPanelXP3.SuspendLayout()
        Me.DocPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.GraphPanel.SuspendLayout()
        Me.TestPanel.SuspendLayout()
        Me.PaperPanel.SuspendLayout()
        Me.PanelSeparator.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem16, Me.MenuItem4, Me.MenuItem3, Me.MenuItem6, Me.MenuItem33})
        Me.MainMenu1.RightToLeft = CType(resources.GetObject("MainMenu1.RightToLeft"), System.Windows.Forms.RightToLeft)
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = CType(resources.GetObject("MenuItem1.Enabled"), Boolean)
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17, Me.MenuItem7, Me.MenuItem54, Me.MenuItem45, Me.MenuItem8, Me.MenuItem60, Me.MenuItem36, Me.MenuItem24, Me.MenuItem43, Me.MenuItem26, Me.MenuItem42, Me.MenuItem25})
        Me.MenuItem1.Shortcut = CType(resources.GetObject("MenuItem1.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem1.ShowShortcut = CType(resources.GetObject("MenuItem1.ShowShortcut"), Boolean)
        Me.MenuItem1.Text = resources.GetString("MenuItem1.Text")
        Me.MenuItem1.Visible = CType(resources.GetObject("MenuItem1.Visible"), Boolean)
        '
        'MenuItem17
        '
        Me.MenuItem17.Enabled = CType(resources.GetObject("MenuItem17.Enabled"), Boolean)
        Me.MenuItem17.Index = 0
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem59, Me.MenuItem58, Me.MenuItem21, Me.MenuItem19, Me.MenuItem55, Me.MenuItem56})
        Me.MenuItem17.Shortcut = CType(resources.GetObject("MenuItem17.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem17.ShowShortcut = CType(resources.GetObject("MenuItem17.ShowShortcut"), Boolean)
        Me.MenuItem17.Text = resources.GetString("MenuItem17.Text")
        Me.MenuItem17.Visible = CType(resources.GetObject("MenuItem17.Visible"), Boolean)
        '
        'MenuItem59
        '
        Me.MenuItem59.Enabled = CType(resources.GetObject("MenuItem59.Enabled"), Boolean)
        Me.MenuItem59.Index = 0
        Me.MenuItem59.Shortcut = CType(resources.GetObject("MenuItem59.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem59.ShowShortcut = CType(resources.GetObject("MenuItem59.ShowShortcut"), Boolean)
        Me.MenuItem59.Text = resources.GetString("MenuItem59.Text")
        Me.MenuItem59.Visible = CType(resources.GetObject("MenuItem59.Visible"), Boolean)
        '
        'MenuItem58
        '
        Me.MenuItem58.Enabled = CType(resources.GetObject("MenuItem58.Enabled"), Boolean)
        Me.MenuItem58.Index = 1
        Me.MenuItem58.Shortcut = CType(resources.GetObject("MenuItem58.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem58.ShowShortcut = CType(resources.GetObject("MenuItem58.ShowShortcut"), Boolean)
        Me.MenuItem58.Text = resources.GetString("MenuItem58.Text")
        Me.MenuItem58.Visible = CType(resources.GetObject("MenuItem58.Visible"), Boolean)
        '
        'MenuItem21
        '
        Me.MenuItem21.Enabled = CType(resources.GetObject("MenuItem21.Enabled"), Boolean)
        Me.MenuItem21.Index = 2
        Me.MenuItem21.Shortcut = CType(resources.GetObject("MenuItem21.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem21.ShowShortcut = CType(resources.GetObject("MenuItem21.ShowShortcut"), Boolean)
        Me.MenuItem21.Text = resources.GetString("MenuItem21.Text")
        Me.MenuItem21.Visible = CType(resources.GetObject("MenuItem21.Visible"), Boolean)
        '
        'MenuItem19
        '
        Me.MenuItem19.Enabled = CType(resources.GetObject("MenuItem19.Enabled"), Boolean)
        Me.MenuItem19.Index = 3
        Me.MenuItem19.Shortcut = CType(resources.GetObject("MenuItem19.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem19.ShowShortcut = CType(resources.GetObject("MenuItem19.ShowShortcut"), Boolean)
        Me.MenuItem19.Text = resources.GetString("MenuItem19.Text")
        Me.MenuItem19.Visible = CType(resources.GetObject("MenuItem19.Visible"), Boolean)
        '
        'MenuItem55
        '
        Me.MenuItem55.Enabled = CType(resources.GetObject("MenuItem55.Enabled"), Boolean)
        Me.MenuItem55.Index = 4
        Me.MenuItem55.Shortcut = CType(resources.GetObject("MenuItem55.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem55.ShowShortcut = CType(resources.GetObject("MenuItem55.ShowShortcut"), Boolean)
        Me.MenuItem55.Text = resources.GetString("MenuItem55.Text")
        Me.MenuItem55.Visible = CType(resources.GetObject("MenuItem55.Visible"), Boolean)
        '
        'MenuItem56
        '
        Me.MenuItem56.Enabled = CType(resources.GetObject("MenuItem56.Enabled"), Boolean)
        Me.MenuItem56.Index = 5
        Me.MenuItem56.Shortcut = CType(resources.GetObject("MenuItem56.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem56.ShowShortcut = CType(resources.GetObject("MenuItem56.ShowShortcut"), Boolean)
        Me.MenuItem56.Text = resources.GetString("MenuItem56.Text")
        Me.MenuItem56.Visible = CType(resources.GetObject("MenuItem56.Visible"), Boolean)
        '
        'MenuItem7
        '
        Me.MenuItem7.Enabled = CType(resources.GetObject("MenuItem7.Enabled"), Boolean)
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Shortcut = CType(resources.GetObject("MenuItem7.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem7.ShowShortcut = CType(resources.GetObject("MenuItem7.ShowShortcut"), Boolean)
        Me.MenuItem7.Text = resources.GetString("MenuItem7.Text")
        Me.MenuItem7.Visible = CType(resources.GetObject("MenuItem7.Visible"), Boolean)
        '
        'MenuItem54
        '
        Me.MenuItem54.Enabled = CType(resources.GetObject("MenuItem54.Enabled"), Boolean)
        Me.MenuItem54.Index = 2
        Me.MenuItem54.Shortcut = CType(resources.GetObject("MenuItem54.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem54.ShowShortcut = CType(resources.GetObject("MenuItem54.ShowShortcut"), Boolean)
        Me.MenuItem54.Text = resources.GetString("MenuItem54.Text")
        Me.MenuItem54.Visible = CType(resources.GetObject("MenuItem54.Visible"), Boolean)
        '
        'MenuItem45
        '
        Me.MenuItem45.Enabled = CType(resources.GetObject("MenuItem45.Enabled"), Boolean)
        Me.MenuItem45.Index = 3
        Me.MenuItem45.Shortcut = CType(resources.GetObject("MenuItem45.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem45.ShowShortcut = CType(resources.GetObject("MenuItem45.ShowShortcut"), Boolean)
        Me.MenuItem45.Text = resources.GetString("MenuItem45.Text")
        Me.MenuItem45.Visible = CType(resources.GetObject("MenuItem45.Visible"), Boolean)
        '
        'MenuItem8
        '
        Me.MenuItem8.Enabled = CType(resources.GetObject("MenuItem8.Enabled"), Boolean)
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Shortcut = CType(resources.GetObject("MenuItem8.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem8.ShowShortcut = CType(resources.GetObject("MenuItem8.ShowShortcut"), Boolean)
        Me.MenuItem8.Text = resources.GetString("MenuItem8.Text")
        Me.MenuItem8.Visible = CType(resources.GetObject("MenuItem8.Visible"), Boolean)
        '
        'MenuItem60
        '
        Me.MenuItem60.Enabled = CType(resources.GetObject("MenuItem60.Enabled"), Boolean)
        Me.MenuItem60.Index = 5
        Me.MenuItem60.Shortcut = CType(resources.GetObject("MenuItem60.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem60.ShowShortcut = CType(resources.GetObject("MenuItem60.ShowShortcut"), Boolean)
        Me.MenuItem60.Text = resources.GetString("MenuItem60.Text")
        Me.MenuItem60.Visible = CType(resources.GetObject("MenuItem60.Visible"), Boolean)
        '
        'MenuItem36
        '
        Me.MenuItem36.Enabled = CType(resources.GetObject("MenuItem36.Enabled"), Boolean)
        Me.MenuItem36.Index = 6
        Me.MenuItem36.Shortcut = CType(resources.GetObject("MenuItem36.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem36.ShowShortcut = CType(resources.GetObject("MenuItem36.ShowShortcut"), Boolean)
        Me.MenuItem36.Text = resources.GetString("MenuItem36.Text")
        Me.MenuItem36.Visible = CType(resources.GetObject("MenuItem36.Visible"), Boolean)
        '
        'MenuItem24
        '
        Me.MenuItem24.Enabled = CType(resources.GetObject("MenuItem24.Enabled"), Boolean)
        Me.MenuItem24.Index = 7
        Me.MenuItem24.Shortcut = CType(resources.GetObject("MenuItem24.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem24.ShowShortcut = CType(resources.GetObject("MenuItem24.ShowShortcut"), Boolean)
        Me.MenuItem24.Text = resources.GetString("MenuItem24.Text")
        Me.MenuItem24.Visible = CType(resources.GetObject("MenuItem24.Visible"), Boolean)
        '
        'MenuItem43
        '
        Me.MenuItem43.Enabled = CType(resources.GetObject("MenuItem43.Enabled"), Boolean)
        Me.MenuItem43.Index = 8
        Me.MenuItem43.Shortcut = CType(resources.GetObject("MenuItem43.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem43.ShowShortcut = CType(resources.GetObject("MenuItem43.ShowShortcut"), Boolean)
        Me.MenuItem43.Text = resources.GetString("MenuItem43.Text")
        Me.MenuItem43.Visible = CType(resources.GetObject("MenuItem43.Visible"), Boolean)
        '
        'MenuItem26
        '
        Me.MenuItem26.Enabled = CType(resources.GetObject("MenuItem26.Enabled"), Boolean)
        Me.MenuItem26.Index = 9
        Me.MenuItem26.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem40, Me.MenuItem41})
        Me.MenuItem26.Shortcut = CType(resources.GetObject("MenuItem26.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem26.ShowShortcut = CType(resources.GetObject("MenuItem26.ShowShortcut"), Boolean)
        Me.MenuItem26.Text = resources.GetString("MenuItem26.Text")
        Me.MenuItem26.Visible = CType(resources.GetObject("MenuItem26.Visible"), Boolean)
        '
        'MenuItem40
        '
        Me.MenuItem40.Enabled = CType(resources.GetObject("MenuItem40.Enabled"), Boolean)
        Me.MenuItem40.Index = 0
        Me.MenuItem40.Shortcut = CType(resources.GetObject("MenuItem40.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem40.ShowShortcut = CType(resources.GetObject("MenuItem40.ShowShortcut"), Boolean)
        Me.MenuItem40.Text = resources.GetString("MenuItem40.Text")
        Me.MenuItem40.Visible = CType(resources.GetObject("MenuItem40.Visible"), Boolean)
        '
        'MenuItem41
        '
        Me.MenuItem41.Enabled = CType(resources.GetObject("MenuItem41.Enabled"), Boolean)
        Me.MenuItem41.Index = 1
        Me.MenuItem41.Shortcut = CType(resources.GetObject("MenuItem41.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem41.ShowShortcut = CType(resources.GetObject("MenuItem41.ShowShortcut"), Boolean)
        Me.MenuItem41.Text = resources.GetString("MenuItem41.Text")
        Me.MenuItem41.Visible = CType(resources.GetObject("MenuItem41.Visible"), Boolean)
        '
        'MenuItem42
        '
        Me.MenuItem42.Enabled = CType(resources.GetObject("MenuItem42.Enabled"), Boolean)
        Me.MenuItem42.Index = 10
        Me.MenuItem42.Shortcut = CType(resources.GetObject("MenuItem42.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem42.ShowShortcut = CType(resources.GetObject("MenuItem42.ShowShortcut"), Boolean)
        Me.MenuItem42.Text = resources.GetString("MenuItem42.Text")
        Me.MenuItem42.Visible = CType(resources.GetObject("MenuItem42.Visible"), Boolean)
        '
        'MenuItem25
        '
        Me.MenuItem25.Enabled = CType(resources.GetObject("MenuItem25.Enabled"), Boolean)
        Me.MenuItem25.Index = 11
        Me.MenuItem25.Shortcut = CType(resources.GetObject("MenuItem25.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem25.ShowShortcut = CType(resources.GetObject("MenuItem25.ShowShortcut"), Boolean)
        Me.MenuItem25.Text = resources.GetString("MenuItem25.Text")
        Me.MenuItem25.Visible = CType(resources.GetObject("MenuItem25.Visible"), Boolean)
        '
        'MenuItem16
        '
        Me.MenuItem16.Enabled = CType(resources.GetObject("MenuItem16.Enabled"), Boolean)
        Me.MenuItem16.Index = 1
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem22, Me.MenuItem28, Me.MenuItem29, Me.MenuItem35, Me.MenuItem44})
        Me.MenuItem16.Shortcut = CType(resources.GetObject("MenuItem16.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem16.ShowShortcut = CType(resources.GetObject("MenuItem16.ShowShortcut"), Boolean)
        Me.MenuItem16.Text = resources.GetString("MenuItem16.Text")
        Me.MenuItem16.Visible = CType(resources.GetObject("MenuItem16.Visible"), Boolean)
        '
        'MenuItem22
        '
        Me.MenuItem22.Enabled = CType(resources.GetObject("MenuItem22.Enabled"), Boolean)
        Me.MenuItem22.Index = 0
        Me.MenuItem22.Shortcut = CType(resources.GetObject("MenuItem22.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem22.ShowShortcut = CType(resources.GetObject("MenuItem22.ShowShortcut"), Boolean)
        Me.MenuItem22.Text = resources.GetString("MenuItem22.Text")
        Me.MenuItem22.Visible = CType(resources.GetObject("MenuItem22.Visible"), Boolean)
        '
        'MenuItem28
        '
        Me.MenuItem28.Enabled = CType(resources.GetObject("MenuItem28.Enabled"), Boolean)
        Me.MenuItem28.Index = 1
        Me.MenuItem28.Shortcut = CType(resources.GetObject("MenuItem28.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem28.ShowShortcut = CType(resources.GetObject("MenuItem28.ShowShortcut"), Boolean)
        Me.MenuItem28.Text = resources.GetString("MenuItem28.Text")
        Me.MenuItem28.Visible = CType(resources.GetObject("MenuItem28.Visible"), Boolean)
        '
        'MenuItem29
        '
        Me.MenuItem29.Enabled = CType(resources.GetObject("MenuItem29.Enabled"), Boolean)
        Me.MenuItem29.Index = 2
        Me.MenuItem29.Shortcut = CType(resources.GetObject("MenuItem29.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem29.ShowShortcut = CType(resources.GetObject("MenuItem29.ShowShortcut"), Boolean)
        Me.MenuItem29.Text = resources.GetString("MenuItem29.Text")
        Me.MenuItem29.Visible = CType(resources.GetObject("MenuItem29.Visible"), Boolean)
        '
        'MenuItem35
        '
        Me.MenuItem35.Enabled = CType(resources.GetObject("MenuItem35.Enabled"), Boolean)
        Me.MenuItem35.Index = 3
        Me.MenuItem35.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem30, Me.MenuItem46, Me.MenuItem49, Me.MenuItem50})
        Me.MenuItem35.Shortcut = CType(resources.GetObject("MenuItem35.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem35.ShowShortcut = CType(resources.GetObject("MenuItem35.ShowShortcut"), Boolean)
        Me.MenuItem35.Text = resources.GetString("MenuItem35.Text")
        Me.MenuItem35.Visible = CType(resources.GetObject("MenuItem35.Visible"), Boolean)
        '
        'MenuItem30
        '
        Me.MenuItem30.Enabled = CType(resources.GetObject("MenuItem30.Enabled"), Boolean)
        Me.MenuItem30.Index = 0
        Me.MenuItem30.Shortcut = CType(resources.GetObject("MenuItem30.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem30.ShowShortcut = CType(resources.GetObject("MenuItem30.ShowShortcut"), Boolean)
        Me.MenuItem30.Text = resources.GetString("MenuItem30.Text")
        Me.MenuItem30.Visible = CType(resources.GetObject("MenuItem30.Visible"), Boolean)
        '
        'MenuItem46
        '
        Me.MenuItem46.Enabled = CType(resources.GetObject("MenuItem46.Enabled"), Boolean)
        Me.MenuItem46.Index = 1
        Me.MenuItem46.Shortcut = CType(resources.GetObject("MenuItem46.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem46.ShowShortcut = CType(resources.GetObject("MenuItem46.ShowShortcut"), Boolean)
        Me.MenuItem46.Text = resources.GetString("MenuItem46.Text")
        Me.MenuItem46.Visible = CType(resources.GetObject("MenuItem46.Visible"), Boolean)
        '
        'MenuItem49
        '
        Me.MenuItem49.Enabled = CType(resources.GetObject("MenuItem49.Enabled"), Boolean)
        Me.MenuItem49.Index = 2
        Me.MenuItem49.Shortcut = CType(resources.GetObject("MenuItem49.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem49.ShowShortcut = CType(resources.GetObject("MenuItem49.ShowShortcut"), Boolean)
        Me.MenuItem49.Text = resources.GetString("MenuItem49.Text")
        Me.MenuItem49.Visible = CType(resources.GetObject("MenuItem49.Visible"), Boolean)
        '
        'MenuItem50
        '
        Me.MenuItem50.Enabled = CType(resources.GetObject("MenuItem50.Enabled"), Boolean)
        Me.MenuItem50.Index = 3
        Me.MenuItem50.Shortcut = CType(resources.GetObject("MenuItem50.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem50.ShowShortcut = CType(resources.GetObject("MenuItem50.ShowShortcut"), Boolean)
        Me.MenuItem50.Text = resources.GetString("MenuItem50.Text")
        Me.MenuItem50.Visible = CType(resources.GetObject("MenuItem50.Visible"), Boolean)
        '
        'MenuItem44
        '
        Me.MenuItem44.Enabled = CType(resources.GetObject("MenuItem44.Enabled"), Boolean)
        Me.MenuItem44.Index = 4
        Me.MenuItem44.Shortcut = CType(resources.GetObject("MenuItem44.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem44.ShowShortcut = CType(resources.GetObject("MenuItem44.ShowShortcut"), Boolean)
        Me.MenuItem44.Text = resources.GetString("MenuItem44.Text")
        Me.MenuItem44.Visible = CType(resources.GetObject("MenuItem44.Visible"), Boolean)
        '
        'MenuItem4
        '
        Me.MenuItem4.Enabled = CType(resources.GetObject("MenuItem4.Enabled"), Boolean)
        Me.MenuItem4.Index = 2
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem32, Me.MenuItem51, Me.MenuItem39, Me.MenuItem37, Me.MenuItem31, Me.MenuItem38, Me.MenuItem20, Me.MenuItem23})
        Me.MenuItem4.Shortcut = CType(resources.GetObject("MenuItem4.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem4.ShowShortcut = CType(resources.GetObject("MenuItem4.ShowShortcut"), Boolean)
        Me.MenuItem4.Text = resources.GetString("MenuItem4.Text")
        Me.MenuItem4.Visible = CType(resources.GetObject("MenuItem4.Visible"), Boolean)
        '
        'MenuItem5
        '
        Me.MenuItem5.Checked = True
        Me.MenuItem5.Enabled = CType(resources.GetObject("MenuItem5.Enabled"), Boolean)
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Shortcut = CType(resources.GetObject("MenuItem5.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem5.ShowShortcut = CType(resources.GetObject("MenuItem5.ShowShortcut"), Boolean)
        Me.MenuItem5.Text = resources.GetString("MenuItem5.Text")
        Me.MenuItem5.Visible = CType(resources.GetObject("MenuItem5.Visible"), Boolean)
        '
        'MenuItem32
        '
        Me.MenuItem32.Checked = True
        Me.MenuItem32.Enabled = CType(resources.GetObject("MenuItem32.Enabled"), Boolean)
        Me.MenuItem32.Index = 1
        Me.MenuItem32.Shortcut = CType(resources.GetObject("MenuItem32.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem32.ShowShortcut = CType(resources.GetObject("MenuItem32.ShowShortcut"), Boolean)
        Me.MenuItem32.Text = resources.GetString("MenuItem32.Text")
        Me.MenuItem32.Visible = CType(resources.GetObject("MenuItem32.Visible"), Boolean)
        '
        'MenuItem51
        '
        Me.MenuItem51.Enabled = CType(resources.GetObject("MenuItem51.Enabled"), Boolean)
        Me.MenuItem51.Index = 2
        Me.MenuItem51.Shortcut = CType(resources.GetObject("MenuItem51.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem51.ShowShortcut = CType(resources.GetObject("MenuItem51.ShowShortcut"), Boolean)
        Me.MenuItem51.Text = resources.GetString("MenuItem51.Text")
        Me.MenuItem51.Visible = CType(resources.GetObject("MenuItem51.Visible"), Boolean)
        '
        'MenuItem39
        '
        Me.MenuItem39.Enabled = CType(resources.GetObject("MenuItem39.Enabled"), Boolean)
        Me.MenuItem39.Index = 3
        Me.MenuItem39.Shortcut = CType(resources.GetObject("MenuItem39.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem39.ShowShortcut = CType(resources.GetObject("MenuItem39.ShowShortcut"), Boolean)
        Me.MenuItem39.Text = resources.GetString("MenuItem39.Text")
        Me.MenuItem39.Visible = CType(resources.GetObject("MenuItem39.Visible"), Boolean)
        '
        'MenuItem37
        '
        Me.MenuItem37.Enabled = CType(resources.GetObject("MenuItem37.Enabled"), Boolean)
        Me.MenuItem37.Index = 4
        Me.MenuItem37.Shortcut = CType(resources.GetObject("MenuItem37.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem37.ShowShortcut = CType(resources.GetObject("MenuItem37.ShowShortcut"), Boolean)
        Me.MenuItem37.Text = resources.GetString("MenuItem37.Text")
        Me.MenuItem37.Visible = CType(resources.GetObject("MenuItem37.Visible"), Boolean)
        '
        'MenuItem31
        '
        Me.MenuItem31.Checked = True
        Me.MenuItem31.Enabled = CType(resources.GetObject("MenuItem31.Enabled"), Boolean)
        Me.MenuItem31.Index = 5
        Me.MenuItem31.Shortcut = CType(resources.GetObject("MenuItem31.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem31.ShowShortcut = CType(resources.GetObject("MenuItem31.ShowShortcut"), Boolean)
        Me.MenuItem31.Text = resources.GetString("MenuItem31.Text")
        Me.MenuItem31.Visible = CType(resources.GetObject("MenuItem31.Visible"), Boolean)
        '
        'MenuItem38
        '
        Me.MenuItem38.Checked = True
        Me.MenuItem38.Enabled = CType(resources.GetObject("MenuItem38.Enabled"), Boolean)
        Me.MenuItem38.Index = 6
        Me.MenuItem38.Shortcut = CType(resources.GetObject("MenuItem38.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem38.ShowShortcut = CType(resources.GetObject("MenuItem38.ShowShortcut"), Boolean)
        Me.MenuItem38.Text = resources.GetString("MenuItem38.Text")
        Me.MenuItem38.Visible = CType(resources.GetObject("MenuItem38.Visible"), Boolean)
        '
        'MenuItem20
        '
        Me.MenuItem20.Enabled = CType(resources.GetObject("MenuItem20.Enabled"), Boolean)
        Me.MenuItem20.Index = 7
        Me.MenuItem20.Shortcut = CType(resources.GetObject("MenuItem20.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem20.ShowShortcut = CType(resources.GetObject("MenuItem20.ShowShortcut"), Boolean)
        Me.MenuItem20.Text = resources.GetString("MenuItem20.Text")
        Me.MenuItem20.Visible = CType(resources.GetObject("MenuItem20.Visible"), Boolean)
        '
        'MenuItem23
        '
        Me.MenuItem23.Enabled = CType(resources.GetObject("MenuItem23.Enabled"), Boolean)
        Me.MenuItem23.Index = 8
        Me.MenuItem23.Shortcut = CType(resources.GetObject("MenuItem23.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem23.ShowShortcut = CType(resources.GetObject("MenuItem23.ShowShortcut"), Boolean)
        Me.MenuItem23.Text = resources.GetString("MenuItem23.Text")
        Me.MenuItem23.Visible = CType(resources.GetObject("MenuItem23.Visible"), Boolean)
        '
        'MenuItem3
        '
        Me.MenuItem3.Enabled = CType(resources.GetObject("MenuItem3.Enabled"), Boolean)
        Me.MenuItem3.Index = 3
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem52, Me.MenuItem53, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem18})
        Me.MenuItem3.Shortcut = CType(resources.GetObject("MenuItem3.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem3.ShowShortcut = CType(resources.GetObject("MenuItem3.ShowShortcut"), Boolean)
        Me.MenuItem3.Text = resources.GetString("MenuItem3.Text")
        Me.MenuItem3.Visible = CType(resources.GetObject("MenuItem3.Visible"), Boolean)
        '
        'MenuItem52
        '
        Me.MenuItem52.Enabled = CType(resources.GetObject("MenuItem52.Enabled"), Boolean)
        Me.MenuItem52.Index = 0
        Me.MenuItem52.Shortcut = CType(resources.GetObject("MenuItem52.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem52.ShowShortcut = CType(resources.GetObject("MenuItem52.ShowShortcut"), Boolean)
        Me.MenuItem52.Text = resources.GetString("MenuItem52.Text")
        Me.MenuItem52.Visible = CType(resources.GetObject("MenuItem52.Visible"), Boolean)
        '
        'MenuItem53
        '
        Me.MenuItem53.Enabled = CType(resources.GetObject("MenuItem53.Enabled"), Boolean)
        Me.MenuItem53.Index = 1
        Me.MenuItem53.Shortcut = CType(resources.GetObject("MenuItem53.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem53.ShowShortcut = CType(resources.GetObject("MenuItem53.ShowShortcut"), Boolean)
        Me.MenuItem53.Text = resources.GetString("MenuItem53.Text")
        Me.MenuItem53.Visible = CType(resources.GetObject("MenuItem53.Visible"), Boolean)
        '
        'MenuItem11
        '
        Me.MenuItem11.Enabled = CType(resources.GetObject("MenuItem11.Enabled"), Boolean)
        Me.MenuItem11.Index = 2
        Me.MenuItem11.Shortcut = CType(resources.GetObject("MenuItem11.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem11.ShowShortcut = CType(resources.GetObject("MenuItem11.ShowShortcut"), Boolean)
        Me.MenuItem11.Text = resources.GetString("MenuItem11.Text")
        Me.MenuItem11.Visible = CType(resources.GetObject("MenuItem11.Visible"), Boolean)
        '
        'MenuItem12
        '
        Me.MenuItem12.Enabled = CType(resources.GetObject("MenuItem12.Enabled"), Boolean)
        Me.MenuItem12.Index = 3
        Me.MenuItem12.Shortcut = CType(resources.GetObject("MenuItem12.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem12.ShowShortcut = CType(resources.GetObject("MenuItem12.ShowShortcut"), Boolean)
        Me.MenuItem12.Text = resources.GetString("MenuItem12.Text")
        Me.MenuItem12.Visible = CType(resources.GetObject("MenuItem12.Visible"), Boolean)
        '
        'MenuItem13
        '
        Me.MenuItem13.Enabled = CType(resources.GetObject("MenuItem13.Enabled"), Boolean)
        Me.MenuItem13.Index = 4
        Me.MenuItem13.Shortcut = CType(resources.GetObject("MenuItem13.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem13.ShowShortcut = CType(resources.GetObject("MenuItem13.ShowShortcut"), Boolean)
        Me.MenuItem13.Text = resources.GetString("MenuItem13.Text")
        Me.MenuItem13.Visible = CType(resources.GetObject("MenuItem13.Visible"), Boolean)
        '
        'MenuItem14
        '
        Me.MenuItem14.Enabled = CType(resources.GetObject("MenuItem14.Enabled"), Boolean)
        Me.MenuItem14.Index = 5
        Me.MenuItem14.Shortcut = CType(resources.GetObject("MenuItem14.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem14.ShowShortcut = CType(resources.GetObject("MenuItem14.ShowShortcut"), Boolean)
        Me.MenuItem14.Text = resources.GetString("MenuItem14.Text")
        Me.MenuItem14.Visible = CType(resources.GetObject("MenuItem14.Visible"), Boolean)
        '
        'MenuItem18
        '
        Me.MenuItem18.Enabled = CType(resources.GetObject("MenuItem18.Enabled"), Boolean)
        Me.MenuItem18.Index = 6
        Me.MenuItem18.Shortcut = CType(resources.GetObject("MenuItem18.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem18.ShowShortcut = CType(resources.GetObject("MenuItem18.ShowShortcut"), Boolean)
        Me.MenuItem18.Text = resources.GetString("MenuItem18.Text")
        Me.MenuItem18.Visible = CType(resources.GetObject("MenuItem18.Visible"), Boolean)
        '
        'MenuItem6
        '
        Me.MenuItem6.Enabled = CType(resources.GetObject("MenuItem6.Enabled"), Boolean)
        Me.MenuItem6.Index = 4
        Me.MenuItem6.MdiList = True
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem9, Me.MenuItem15, Me.MenuItem2, Me.MenuItem27, Me.MenuItem10})
        Me.MenuItem6.Shortcut = CType(resources.GetObject("MenuItem6.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem6.ShowShortcut = CType(resources.GetObject("MenuItem6.ShowShortcut"), Boolean)
        Me.MenuItem6.Text = resources.GetString("MenuItem6.Text")
        Me.MenuItem6.Visible = CType(resources.GetObject("MenuItem6.Visible"), Boolean)
        '
        'MenuItem9
        '
        Me.MenuItem9.Enabled = CType(resources.GetObject("MenuItem9.Enabled"), Boolean)
        Me.MenuItem9.Index = 0
        Me.MenuItem9.Shortcut = CType(resources.GetObject("MenuItem9.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem9.ShowShortcut = CType(resources.GetObject("MenuItem9.ShowShortcut"), Boolean)
        Me.MenuItem9.Text = resources.GetString("MenuItem9.Text")
        Me.MenuItem9.Visible = CType(resources.GetObject("MenuItem9.Visible"), Boolean)
        '
        'MenuItem15
        '
        Me.MenuItem15.Enabled = CType(resources.GetObject("MenuItem15.Enabled"), Boolean)
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Shortcut = CType(resources.GetObject("MenuItem15.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem15.ShowShortcut = CType(resources.GetObject("MenuItem15.ShowShortcut"), Boolean)
        Me.MenuItem15.Text = resources.GetString("MenuItem15.Text")
        Me.MenuItem15.Visible = CType(resources.GetObject("MenuItem15.Visible"), Boolean)
        '
        'MenuItem2
        '
        Me.MenuItem2.Enabled = CType(resources.GetObject("MenuItem2.Enabled"), Boolean)
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Shortcut = CType(resources.GetObject("MenuItem2.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem2.ShowShortcut = CType(resources.GetObject("MenuItem2.ShowShortcut"), Boolean)
        Me.MenuItem2.Text = resources.GetString("MenuItem2.Text")
        Me.MenuItem2.Visible = CType(resources.GetObject("MenuItem2.Visible"), Boolean)
        '
        'MenuItem27
        '
        Me.MenuItem27.Enabled = CType(resources.GetObject("MenuItem27.Enabled"), Boolean)
        Me.MenuItem27.Index = 3
        Me.MenuItem27.Shortcut = CType(resources.GetObject("MenuItem27.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem27.ShowShortcut = CType(resources.GetObject("MenuItem27.ShowShortcut"), Boolean)
        Me.MenuItem27.Text = resources.GetString("MenuItem27.Text")
        Me.MenuItem27.Visible = CType(resources.GetObject("MenuItem27.Visible"), Boolean)
        '
        'MenuItem10
        '
        Me.MenuItem10.Enabled = CType(resources.GetObject("MenuItem10.Enabled"), Boolean)
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Shortcut = CType(resources.GetObject("MenuItem10.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem10.ShowShortcut = CType(resources.GetObject("MenuItem10.ShowShortcut"), Boolean)
        Me.MenuItem10.Text = resources.GetString("MenuItem10.Text")
        Me.MenuItem10.Visible = CType(resources.GetObject("MenuItem10.Visible"), Boolean)
        '
        'MenuItem33
        '
        Me.MenuItem33.Enabled = CType(resources.GetObject("MenuItem33.Enabled"), Boolean)
        Me.MenuItem33.Index = 5
        Me.MenuItem33.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem34, Me.MenuItem69, Me.MenuItem72, Me.MenuItem71, Me.MenuItem47, Me.MenuItem48})
        Me.MenuItem33.Shortcut = CType(resources.GetObject("MenuItem33.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem33.ShowShortcut = CType(resources.GetObject("MenuItem33.ShowShortcut"), Boolean)
        Me.MenuItem33.Text = resources.GetString("MenuItem33.Text")
        Me.MenuItem33.Visible = CType(resources.GetObject("MenuItem33.Visible"), Boolean)
        '
        'MenuItem34
        '
        Me.MenuItem34.Checked = True
        Me.MenuItem34.Enabled = CType(resources.GetObject("MenuItem34.Enabled"), Boolean)
        Me.MenuItem34.Index = 0
        Me.MenuItem34.Shortcut = CType(resources.GetObject("MenuItem34.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem34.ShowShortcut = CType(resources.GetObject("MenuItem34.ShowShortcut"), Boolean)
        Me.MenuItem34.Text = resources.GetString("MenuItem34.Text")
        Me.MenuItem34.Visible = CType(resources.GetObject("MenuItem34.Visible"), Boolean)
        '
        'MenuItem69
        '
        Me.MenuItem69.Enabled = CType(resources.GetObject("MenuItem69.Enabled"), Boolean)
        Me.MenuItem69.Index = 1
        Me.MenuItem69.Shortcut = CType(resources.GetObject("MenuItem69.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem69.ShowShortcut = CType(resources.GetObject("MenuItem69.ShowShortcut"), Boolean)
        Me.MenuItem69.Text = resources.GetString("MenuItem69.Text")
        Me.MenuItem69.Visible = CType(resources.GetObject("MenuItem69.Visible"), Boolean)
        '
        'MenuItem72
        '
        Me.MenuItem72.Enabled = CType(resources.GetObject("MenuItem72.Enabled"), Boolean)
        Me.MenuItem72.Index = 2
        Me.MenuItem72.Shortcut = CType(resources.GetObject("MenuItem72.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem72.ShowShortcut = CType(resources.GetObject("MenuItem72.ShowShortcut"), Boolean)
        Me.MenuItem72.Text = resources.GetString("MenuItem72.Text")
        Me.MenuItem72.Visible = CType(resources.GetObject("MenuItem72.Visible"), Boolean)
        '
        'MenuItem71
        '
        Me.MenuItem71.Enabled = CType(resources.GetObject("MenuItem71.Enabled"), Boolean)
        Me.MenuItem71.Index = 3
        Me.MenuItem71.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem79, Me.MenuItem80, Me.MenuItem85, Me.MenuItem81, Me.MenuItem83})
        Me.MenuItem71.Shortcut = CType(resources.GetObject("MenuItem71.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem71.ShowShortcut = CType(resources.GetObject("MenuItem71.ShowShortcut"), Boolean)
        Me.MenuItem71.Text = resources.GetString("MenuItem71.Text")
        Me.MenuItem71.Visible = CType(resources.GetObject("MenuItem71.Visible"), Boolean)
        '
        'MenuItem79
        '
        Me.MenuItem79.Enabled = CType(resources.GetObject("MenuItem79.Enabled"), Boolean)
        Me.MenuItem79.Index = 0
        Me.MenuItem79.Shortcut = CType(resources.GetObject("MenuItem79.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem79.ShowShortcut = CType(resources.GetObject("MenuItem79.ShowShortcut"), Boolean)
        Me.MenuItem79.Text = resources.GetString("MenuItem79.Text")
        Me.MenuItem79.Visible = CType(resources.GetObject("MenuItem79.Visible"), Boolean)
        '
        'MenuItem80
        '
        Me.MenuItem80.Enabled = CType(resources.GetObject("MenuItem80.Enabled"), Boolean)
        Me.MenuItem80.Index = 1
        Me.MenuItem80.Shortcut = CType(resources.GetObject("MenuItem80.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem80.ShowShortcut = CType(resources.GetObject("MenuItem80.ShowShortcut"), Boolean)
        Me.MenuItem80.Text = resources.GetString("MenuItem80.Text")
        Me.MenuItem80.Visible = CType(resources.GetObject("MenuItem80.Visible"), Boolean)
        '
        'MenuItem85
        '
        Me.MenuItem85.Enabled = CType(resources.GetObject("MenuItem85.Enabled"), Boolean)
        Me.MenuItem85.Index = 2
        Me.MenuItem85.Shortcut = CType(resources.GetObject("MenuItem85.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem85.ShowShortcut = CType(resources.GetObject("MenuItem85.ShowShortcut"), Boolean)
        Me.MenuItem85.Text = resources.GetString("MenuItem85.Text")
        Me.MenuItem85.Visible = CType(resources.GetObject("MenuItem85.Visible"), Boolean)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()

    End Sub

#End Region

End Class
