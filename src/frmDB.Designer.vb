Partial Class frmDB
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents BarGraph As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents GradientPanelXP2 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents Splitter6 As System.Windows.Forms.Splitter
    Friend WithEvents PanelChart As System.Windows.Forms.Panel
    Friend WithEvents FlatComboBox1 As FlatComboBox.FlatComboBox
    Friend WithEvents PanelMain2 As System.Windows.Forms.Panel
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GradientPanelXP3 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents GradientPanelXP4 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents DataGrid3 As System.Windows.Forms.DataGrid
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PanelLeft As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents ClassAverageLabel As System.Windows.Forms.Label
    Friend WithEvents AverageLabel As System.Windows.Forms.Label
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents FlatComboBox4 As FlatComboBox.FlatComboBox
    Friend WithEvents UpdateButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents AdminButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DifficultyLevel As FlatComboBox.FlatComboBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents HelpMeButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDB))
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelChart = New System.Windows.Forms.Panel()
        Me.PanelMain2 = New System.Windows.Forms.Panel()
        Me.GradientPanelXP4 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.UpdateButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.GradientPanelXP3 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DataGrid3 = New System.Windows.Forms.DataGrid()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GradientPanelXP2 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGrid2 = New System.Windows.Forms.DataGrid()
        Me.BarGraph = New System.Windows.Forms.PictureBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.FlatComboBox1 = New FlatComboBox.FlatComboBox()
        Me.DifficultyLevel = New FlatComboBox.FlatComboBox()
        Me.HelpMeButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.FlatComboBox4 = New FlatComboBox.FlatComboBox()
        Me.AverageLabel = New System.Windows.Forms.Label()
        Me.ClassAverageLabel = New System.Windows.Forms.Label()
        Me.PrintButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.AdminButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.Splitter6 = New System.Windows.Forms.Splitter()
        Me.PanelLeft = New Lybra.Forms.Controls.GradientPanelXP()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PanelMain.SuspendLayout()
        Me.PanelChart.SuspendLayout()
        Me.PanelMain2.SuspendLayout()
        Me.GradientPanelXP4.SuspendLayout()
        Me.GradientPanelXP3.SuspendLayout()
        CType(Me.DataGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanelXP2.SuspendLayout()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanelXP1.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.PanelChart)
        Me.PanelMain.Controls.Add(Me.GradientPanelXP1)
        Me.PanelMain.Controls.Add(Me.Splitter6)
        Me.PanelMain.Controls.Add(Me.PanelLeft)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(888, 494)
        Me.PanelMain.TabIndex = 155
        '
        'PanelChart
        '
        Me.PanelChart.Controls.Add(Me.PanelMain2)
        Me.PanelChart.Controls.Add(Me.BarGraph)
        Me.PanelChart.Controls.Add(Me.Splitter2)
        Me.PanelChart.Controls.Add(Me.Splitter4)
        Me.PanelChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelChart.Location = New System.Drawing.Point(197, 34)
        Me.PanelChart.Name = "PanelChart"
        Me.PanelChart.Size = New System.Drawing.Size(691, 460)
        Me.PanelChart.TabIndex = 4
        '
        'PanelMain2
        '
        Me.PanelMain2.Controls.Add(Me.GradientPanelXP4)
        Me.PanelMain2.Controls.Add(Me.Splitter3)
        Me.PanelMain2.Controls.Add(Me.GradientPanelXP3)
        Me.PanelMain2.Controls.Add(Me.Splitter1)
        Me.PanelMain2.Controls.Add(Me.GradientPanelXP2)
        Me.PanelMain2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain2.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain2.Name = "PanelMain2"
        Me.PanelMain2.Size = New System.Drawing.Size(686, 455)
        Me.PanelMain2.TabIndex = 156
        Me.PanelMain2.Visible = False
        '
        'GradientPanelXP4
        '
        Me.GradientPanelXP4.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP4.Controls.Add(Me.UpdateButton)
        Me.GradientPanelXP4.Controls.Add(Me.Label13)
        Me.GradientPanelXP4.Controls.Add(Me.TextBox2)
        Me.GradientPanelXP4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP4.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP4.Location = New System.Drawing.Point(580, 0)
        Me.GradientPanelXP4.Name = "GradientPanelXP4"
        Me.GradientPanelXP4.Size = New System.Drawing.Size(106, 455)
        Me.GradientPanelXP4.TabIndex = 4
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.BackColor1 = System.Drawing.Color.White
        Me.UpdateButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UpdateButton.BorderHover = True
        Me.UpdateButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.UpdateButton.BorderNormal = True
        Me.UpdateButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.UpdateButton.ClickColor1 = System.Drawing.Color.White
        Me.UpdateButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UpdateButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpdateButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdateButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.UpdateButton.HoverColor1 = System.Drawing.Color.White
        Me.UpdateButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.UpdateButton.Image = CType(resources.GetObject("UpdateButton.Image"), System.Drawing.Image)
        Me.UpdateButton.Location = New System.Drawing.Point(8, 421)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(136, 24)
        Me.UpdateButton.TabIndex = 173
        Me.UpdateButton.Text = "Update"
        Me.ToolTip1.SetToolTip(Me.UpdateButton, "Update Student Comments")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 22)
        Me.Label13.TabIndex = 112
        Me.Label13.Text = "Comments"
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox2.Location = New System.Drawing.Point(8, 32)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(85, 377)
        Me.TextBox2.TabIndex = 107
        Me.TextBox2.Text = "TextBox2"
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Splitter3.Location = New System.Drawing.Point(575, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(5, 455)
        Me.Splitter3.TabIndex = 3
        Me.Splitter3.TabStop = False
        '
        'GradientPanelXP3
        '
        Me.GradientPanelXP3.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP3.Controls.Add(Me.Label8)
        Me.GradientPanelXP3.Controls.Add(Me.DataGrid3)
        Me.GradientPanelXP3.Dock = System.Windows.Forms.DockStyle.Left
        Me.GradientPanelXP3.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP3.Location = New System.Drawing.Point(295, 0)
        Me.GradientPanelXP3.Name = "GradientPanelXP3"
        Me.GradientPanelXP3.Size = New System.Drawing.Size(280, 455)
        Me.GradientPanelXP3.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(186, 22)
        Me.Label8.TabIndex = 111
        Me.Label8.Text = "Strengths/Weaknesses"
        '
        'DataGrid3
        '
        Me.DataGrid3.AllowSorting = False
        Me.DataGrid3.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid3.BackColor = System.Drawing.Color.White
        Me.DataGrid3.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid3.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DataGrid3.CaptionForeColor = System.Drawing.Color.White
        Me.DataGrid3.CaptionVisible = False
        Me.DataGrid3.DataMember = ""
        Me.DataGrid3.FlatMode = True
        Me.DataGrid3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid3.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid3.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid3.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid3.HeaderForeColor = System.Drawing.Color.White
        Me.DataGrid3.LinkColor = System.Drawing.SystemColors.InactiveCaption
        Me.DataGrid3.Location = New System.Drawing.Point(8, 31)
        Me.DataGrid3.Name = "DataGrid3"
        Me.DataGrid3.ParentRowsBackColor = System.Drawing.Color.MistyRose
        Me.DataGrid3.ParentRowsForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid3.PreferredColumnWidth = 124
        Me.DataGrid3.ReadOnly = True
        Me.DataGrid3.RowHeaderWidth = 16
        Me.DataGrid3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid3.SelectionForeColor = System.Drawing.Color.White
        Me.DataGrid3.Size = New System.Drawing.Size(264, 414)
        Me.DataGrid3.TabIndex = 99
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Splitter1.Location = New System.Drawing.Point(290, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(5, 455)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'GradientPanelXP2
        '
        Me.GradientPanelXP2.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP2.Controls.Add(Me.Label9)
        Me.GradientPanelXP2.Controls.Add(Me.DataGrid2)
        Me.GradientPanelXP2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GradientPanelXP2.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP2.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP2.Name = "GradientPanelXP2"
        Me.GradientPanelXP2.Size = New System.Drawing.Size(290, 455)
        Me.GradientPanelXP2.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 22)
        Me.Label9.TabIndex = 112
        Me.Label9.Text = "Class Rank"
        '
        'DataGrid2
        '
        Me.DataGrid2.AllowSorting = False
        Me.DataGrid2.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid2.BackColor = System.Drawing.Color.White
        Me.DataGrid2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid2.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DataGrid2.CaptionForeColor = System.Drawing.Color.White
        Me.DataGrid2.CaptionVisible = False
        Me.DataGrid2.DataMember = ""
        Me.DataGrid2.FlatMode = True
        Me.DataGrid2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid2.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid2.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid2.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid2.HeaderForeColor = System.Drawing.Color.White
        Me.DataGrid2.LinkColor = System.Drawing.SystemColors.InactiveCaption
        Me.DataGrid2.Location = New System.Drawing.Point(8, 31)
        Me.DataGrid2.Name = "DataGrid2"
        Me.DataGrid2.ParentRowsBackColor = System.Drawing.Color.MistyRose
        Me.DataGrid2.ParentRowsForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid2.PreferredColumnWidth = 86
        Me.DataGrid2.ReadOnly = True
        Me.DataGrid2.RowHeaderWidth = 16
        Me.DataGrid2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid2.SelectionForeColor = System.Drawing.Color.White
        Me.DataGrid2.Size = New System.Drawing.Size(274, 414)
        Me.DataGrid2.TabIndex = 84
        '
        'BarGraph
        '
        Me.BarGraph.BackColor = System.Drawing.Color.White
        Me.BarGraph.ContextMenu = Me.ContextMenu1
        Me.BarGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BarGraph.Location = New System.Drawing.Point(0, 0)
        Me.BarGraph.Name = "BarGraph"
        Me.BarGraph.Size = New System.Drawing.Size(686, 455)
        Me.BarGraph.TabIndex = 7
        Me.BarGraph.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem6, Me.MenuItem7, Me.MenuItem9, Me.MenuItem10, Me.MenuItem5})
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem15, Me.MenuItem16})
        Me.MenuItem11.Text = "Data Mode"
        '
        'MenuItem13
        '
        Me.MenuItem13.Checked = True
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "Bar Graph"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "Plot Points"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 2
        Me.MenuItem15.Text = "Points && Lines"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 3
        Me.MenuItem16.Text = "Points && Curve"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Checked = True
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "Show Regression"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "Show Average"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "Show Grid"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "Show Scale"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 6
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Text = "Page Setup..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "Print..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 10
        Me.MenuItem5.Text = "All Options..."
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 455)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(686, 5)
        Me.Splitter2.TabIndex = 157
        Me.Splitter2.TabStop = False
        '
        'Splitter4
        '
        Me.Splitter4.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter4.Location = New System.Drawing.Point(686, 0)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(5, 460)
        Me.Splitter4.TabIndex = 158
        Me.Splitter4.TabStop = False
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GradientPanelXP1.Controls.Add(Me.FlatComboBox1)
        Me.GradientPanelXP1.Controls.Add(Me.DifficultyLevel)
        Me.GradientPanelXP1.Controls.Add(Me.HelpMeButton)
        Me.GradientPanelXP1.Controls.Add(Me.FlatComboBox4)
        Me.GradientPanelXP1.Controls.Add(Me.AverageLabel)
        Me.GradientPanelXP1.Controls.Add(Me.ClassAverageLabel)
        Me.GradientPanelXP1.Controls.Add(Me.PrintButton)
        Me.GradientPanelXP1.Controls.Add(Me.AdminButton)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(197, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(691, 34)
        Me.GradientPanelXP1.TabIndex = 2
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox1.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Simple
        Me.FlatComboBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlatComboBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox1.ItemHeight = 16
        Me.FlatComboBox1.Location = New System.Drawing.Point(176, 5)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(264, 24)
        Me.FlatComboBox1.TabIndex = 176
        '
        'DifficultyLevel
        '
        Me.DifficultyLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DifficultyLevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DifficultyLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DifficultyLevel.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Simple
        Me.DifficultyLevel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DifficultyLevel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DifficultyLevel.ItemHeight = 16
        Me.DifficultyLevel.Items.AddRange(New Object() {"All Difficulties", "Beginner", "Intermediate", "Advanced"})
        Me.DifficultyLevel.Location = New System.Drawing.Point(448, 5)
        Me.DifficultyLevel.Name = "DifficultyLevel"
        Me.DifficultyLevel.Size = New System.Drawing.Size(120, 24)
        Me.DifficultyLevel.TabIndex = 174
        '
        'HelpMeButton
        '
        Me.HelpMeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpMeButton.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.BorderHover = True
        Me.HelpMeButton.BorderHoverColor = System.Drawing.Color.Black
        Me.HelpMeButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.HelpMeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpMeButton.ForeColor = System.Drawing.Color.White
        Me.HelpMeButton.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HelpMeButton.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.HelpMeButton.Image = CType(resources.GetObject("HelpMeButton.Image"), System.Drawing.Image)
        Me.HelpMeButton.Location = New System.Drawing.Point(630, 4)
        Me.HelpMeButton.Name = "HelpMeButton"
        Me.HelpMeButton.Size = New System.Drawing.Size(56, 26)
        Me.HelpMeButton.TabIndex = 173
        Me.HelpMeButton.Text = "Help"
        Me.HelpMeButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpMeButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.HelpMeButton, "Help")
        '
        'FlatComboBox4
        '
        Me.FlatComboBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlatComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox4.FlatComboStyle = FlatComboBox.FlatComboBox.styles.Simple
        Me.FlatComboBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlatComboBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.FlatComboBox4.ItemHeight = 16
        Me.FlatComboBox4.Location = New System.Drawing.Point(0, 5)
        Me.FlatComboBox4.Name = "FlatComboBox4"
        Me.FlatComboBox4.Size = New System.Drawing.Size(171, 24)
        Me.FlatComboBox4.TabIndex = 170
        Me.ToolTip1.SetToolTip(Me.FlatComboBox4, "Select Student")
        Me.FlatComboBox4.Visible = False
        '
        'AverageLabel
        '
        Me.AverageLabel.AutoSize = True
        Me.AverageLabel.BackColor = System.Drawing.Color.Transparent
        Me.AverageLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AverageLabel.ForeColor = System.Drawing.Color.White
        Me.AverageLabel.Location = New System.Drawing.Point(173, 7)
        Me.AverageLabel.Name = "AverageLabel"
        Me.AverageLabel.Size = New System.Drawing.Size(81, 22)
        Me.AverageLabel.TabIndex = 99
        Me.AverageLabel.Text = "Average: "
        '
        'ClassAverageLabel
        '
        Me.ClassAverageLabel.AutoSize = True
        Me.ClassAverageLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClassAverageLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClassAverageLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClassAverageLabel.Location = New System.Drawing.Point(312, 7)
        Me.ClassAverageLabel.Name = "ClassAverageLabel"
        Me.ClassAverageLabel.Size = New System.Drawing.Size(135, 22)
        Me.ClassAverageLabel.TabIndex = 98
        Me.ClassAverageLabel.Text = "- Class Average:"
        Me.ClassAverageLabel.Visible = False
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.BorderHover = True
        Me.PrintButton.BorderHoverColor = System.Drawing.Color.Black
        Me.PrintButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.ForeColor = System.Drawing.Color.White
        Me.PrintButton.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.PrintButton.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PrintButton.Image = CType(resources.GetObject("PrintButton.Image"), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(573, 4)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(56, 26)
        Me.PrintButton.TabIndex = 172
        Me.PrintButton.Text = "Print"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.PrintButton, "Print Student Data")
        '
        'AdminButton
        '
        Me.AdminButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdminButton.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.BorderHover = True
        Me.AdminButton.BorderHoverColor = System.Drawing.Color.Black
        Me.AdminButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.AdminButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AdminButton.ForeColor = System.Drawing.Color.White
        Me.AdminButton.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.AdminButton.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.AdminButton.Image = CType(resources.GetObject("AdminButton.Image"), System.Drawing.Image)
        Me.AdminButton.Location = New System.Drawing.Point(508, 3)
        Me.AdminButton.Name = "AdminButton"
        Me.AdminButton.Size = New System.Drawing.Size(64, 26)
        Me.AdminButton.TabIndex = 171
        Me.AdminButton.Text = "Admin"
        Me.AdminButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AdminButton.TextQuality = Lybra.Forms.Controls.LybraEnums.TextRendering.AntiAlias
        Me.ToolTip1.SetToolTip(Me.AdminButton, "Data Administrator")
        Me.AdminButton.Visible = False
        '
        'Splitter6
        '
        Me.Splitter6.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Splitter6.Location = New System.Drawing.Point(192, 0)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(5, 494)
        Me.Splitter6.TabIndex = 1
        Me.Splitter6.TabStop = False
        '
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.PanelLeft.BackColor1 = System.Drawing.Color.White
        Me.PanelLeft.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.PanelLeft.Controls.Add(Me.DataGrid1)
        Me.PanelLeft.Controls.Add(Me.Label17)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(192, 494)
        Me.PanelLeft.TabIndex = 70
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.BackColor = System.Drawing.Color.White
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DataGrid1.CaptionForeColor = System.Drawing.Color.White
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.FlatMode = True
        Me.DataGrid1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid1.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid1.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid1.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid1.HeaderForeColor = System.Drawing.Color.White
        Me.DataGrid1.LinkColor = System.Drawing.SystemColors.InactiveCaption
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ParentRowsBackColor = System.Drawing.Color.MistyRose
        Me.DataGrid1.ParentRowsForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid1.PreferredColumnWidth = 80
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowHeaderWidth = 16
        Me.DataGrid1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DataGrid1.SelectionForeColor = System.Drawing.Color.White
        Me.DataGrid1.Size = New System.Drawing.Size(176, 464)
        Me.DataGrid1.TabIndex = 68
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(8, 476)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(84, 16)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = "Total: 0 scores"
        '
        'PrintDocument1
        '
        '
        'frmDB
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(888, 494)
        Me.Controls.Add(Me.PanelMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmDB"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data"
        Me.PanelMain.ResumeLayout(False)
        Me.PanelChart.ResumeLayout(False)
        Me.PanelMain2.ResumeLayout(False)
        Me.GradientPanelXP4.ResumeLayout(False)
        Me.GradientPanelXP3.ResumeLayout(False)
        CType(Me.DataGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanelXP2.ResumeLayout(False)
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.PanelLeft.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
