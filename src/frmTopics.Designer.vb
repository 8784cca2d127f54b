<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTopics
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    ''' <summary>
    ''' The heading; shows the caption the caller gives the dialog.
    ''' </summary>
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The chapter names of the product.
    ''' </summary>
    Friend WithEvents ChapterList As System.Windows.Forms.ListBox
    ''' <summary>
    ''' The Subject objects of the selected chapter, shown by title.
    ''' </summary>
    Friend WithEvents TopicList As System.Windows.Forms.ListBox
    Friend WithEvents DifficultyLevel As FlatComboBox.FlatComboBox
    Friend WithEvents OKButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CancelButton1 As Lybra.Forms.Controls.HoverGradientButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChapterList = New System.Windows.Forms.ListBox
        Me.TopicList = New System.Windows.Forms.ListBox
        Me.DifficultyLevel = New FlatComboBox.FlatComboBox()
        Me.OKButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CancelButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP1.Controls.Add(Me.TitleLabel)
        Me.GradientPanelXP1.Controls.Add(Me.Label1)
        Me.GradientPanelXP1.Controls.Add(Me.Label2)
        Me.GradientPanelXP1.Controls.Add(Me.Label3)
        Me.GradientPanelXP1.Controls.Add(Me.ChapterList)
        Me.GradientPanelXP1.Controls.Add(Me.TopicList)
        Me.GradientPanelXP1.Controls.Add(Me.DifficultyLevel)
        Me.GradientPanelXP1.Controls.Add(Me.OKButton)
        Me.GradientPanelXP1.Controls.Add(Me.CancelButton1)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(592, 344)
        Me.GradientPanelXP1.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(16, 10)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(200, 16)
        Me.TitleLabel.TabIndex = 10
        Me.TitleLabel.Text = "Select a Topic"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(16, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Chapter:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(264, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Topic:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 306)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Difficulty:"
        '
        'ChapterList
        '
        Me.ChapterList.BackColor = System.Drawing.Color.White
        Me.ChapterList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ChapterList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChapterList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ChapterList.IntegralHeight = False
        Me.ChapterList.Location = New System.Drawing.Point(16, 60)
        Me.ChapterList.Name = "ChapterList"
        Me.ChapterList.Size = New System.Drawing.Size(232, 232)
        Me.ChapterList.TabIndex = 0
        '
        'TopicList
        '
        Me.TopicList.BackColor = System.Drawing.Color.White
        Me.TopicList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopicList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopicList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TopicList.IntegralHeight = False
        Me.TopicList.Location = New System.Drawing.Point(264, 60)
        Me.TopicList.Name = "TopicList"
        Me.TopicList.Size = New System.Drawing.Size(312, 232)
        Me.TopicList.TabIndex = 1
        '
        'DifficultyLevel
        '
        Me.DifficultyLevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DifficultyLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DifficultyLevel.FlatComboStyle = FlatComboBox.FlatComboBox.styles.office2003
        Me.DifficultyLevel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.DifficultyLevel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DifficultyLevel.Items.AddRange(New Object() {"Beginner", "Intermediate", "Advanced"})
        Me.DifficultyLevel.Location = New System.Drawing.Point(88, 302)
        Me.DifficultyLevel.Name = "DifficultyLevel"
        Me.DifficultyLevel.Size = New System.Drawing.Size(160, 23)
        Me.DifficultyLevel.TabIndex = 2
        '
        'OKButton
        '
        Me.OKButton.BackColor1 = System.Drawing.Color.White
        Me.OKButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.OKButton.BorderHover = True
        Me.OKButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.OKButton.BorderNormal = True
        Me.OKButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.OKButton.ClickColor1 = System.Drawing.Color.White
        Me.OKButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.OKButton.HoverColor1 = System.Drawing.Color.White
        Me.OKButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.OKButton.Location = New System.Drawing.Point(376, 302)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(96, 24)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "OK"
        '
        'CancelButton1
        '
        Me.CancelButton1.BackColor1 = System.Drawing.Color.White
        Me.CancelButton1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CancelButton1.BorderHover = True
        Me.CancelButton1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CancelButton1.BorderNormal = True
        Me.CancelButton1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CancelButton1.ClickColor1 = System.Drawing.Color.White
        Me.CancelButton1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CancelButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CancelButton1.HoverColor1 = System.Drawing.Color.White
        Me.CancelButton1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton1.Location = New System.Drawing.Point(480, 302)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.Size = New System.Drawing.Size(96, 24)
        Me.CancelButton1.TabIndex = 4
        Me.CancelButton1.Text = "Cancel"
        '
        'frmTopics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 344)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTopics"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a Topic"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.GradientPanelXP1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
