<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSelect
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The name of the new notebook; empty keeps "My Notebook".
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProblemButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents GraphButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TestButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DocumentButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CancelButton1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ProblemButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.GraphButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.TestButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.DocumentButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.CancelButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GradientPanelXP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanelXP1.Controls.Add(Me.Label1)
        Me.GradientPanelXP1.Controls.Add(Me.TextBox1)
        Me.GradientPanelXP1.Controls.Add(Me.Label2)
        Me.GradientPanelXP1.Controls.Add(Me.Label3)
        Me.GradientPanelXP1.Controls.Add(Me.ProblemButton)
        Me.GradientPanelXP1.Controls.Add(Me.GraphButton)
        Me.GradientPanelXP1.Controls.Add(Me.TestButton)
        Me.GradientPanelXP1.Controls.Add(Me.DocumentButton)
        Me.GradientPanelXP1.Controls.Add(Me.CancelButton1)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(424, 186)
        Me.GradientPanelXP1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(16, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Notebook Name:"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(16, 30)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(392, 26)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(16, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Start the notebook with a:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(290, 30)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "The pages of the notebook that is open now will be closed."
        Me.Label3.Visible = False
        '
        'ProblemButton
        '
        Me.ProblemButton.BackColor = System.Drawing.Color.Transparent
        Me.ProblemButton.BackColor1 = System.Drawing.Color.White
        Me.ProblemButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ProblemButton.BorderHover = True
        Me.ProblemButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ProblemButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ProblemButton.ClickColor1 = System.Drawing.Color.White
        Me.ProblemButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ProblemButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProblemButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ProblemButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ProblemButton.HoverColor1 = System.Drawing.Color.White
        Me.ProblemButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ProblemButton.Location = New System.Drawing.Point(16, 88)
        Me.ProblemButton.Name = "ProblemButton"
        Me.ProblemButton.Size = New System.Drawing.Size(92, 44)
        Me.ProblemButton.TabIndex = 2
        Me.ProblemButton.Text = "Problem"
        Me.ProblemButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.ProblemButton, "Start the notebook with a problem page")
        '
        'GraphButton
        '
        Me.GraphButton.BackColor = System.Drawing.Color.Transparent
        Me.GraphButton.BackColor1 = System.Drawing.Color.White
        Me.GraphButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.GraphButton.BorderHover = True
        Me.GraphButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.GraphButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GraphButton.ClickColor1 = System.Drawing.Color.White
        Me.GraphButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.GraphButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GraphButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GraphButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.GraphButton.HoverColor1 = System.Drawing.Color.White
        Me.GraphButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GraphButton.Location = New System.Drawing.Point(116, 88)
        Me.GraphButton.Name = "GraphButton"
        Me.GraphButton.Size = New System.Drawing.Size(92, 44)
        Me.GraphButton.TabIndex = 3
        Me.GraphButton.Text = "Graph"
        Me.GraphButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.GraphButton, "Start the notebook with a graph")
        '
        'TestButton
        '
        Me.TestButton.BackColor = System.Drawing.Color.Transparent
        Me.TestButton.BackColor1 = System.Drawing.Color.White
        Me.TestButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TestButton.BorderHover = True
        Me.TestButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.TestButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.TestButton.ClickColor1 = System.Drawing.Color.White
        Me.TestButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.TestButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TestButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TestButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.TestButton.HoverColor1 = System.Drawing.Color.White
        Me.TestButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.TestButton.Location = New System.Drawing.Point(216, 88)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(92, 44)
        Me.TestButton.TabIndex = 4
        Me.TestButton.Text = "Test"
        Me.TestButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.TestButton, "Start the notebook with a practice test")
        '
        'DocumentButton
        '
        Me.DocumentButton.BackColor = System.Drawing.Color.Transparent
        Me.DocumentButton.BackColor1 = System.Drawing.Color.White
        Me.DocumentButton.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.DocumentButton.BorderHover = True
        Me.DocumentButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.DocumentButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DocumentButton.ClickColor1 = System.Drawing.Color.White
        Me.DocumentButton.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.DocumentButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DocumentButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.DocumentButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DocumentButton.HoverColor1 = System.Drawing.Color.White
        Me.DocumentButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.DocumentButton.Location = New System.Drawing.Point(316, 88)
        Me.DocumentButton.Name = "DocumentButton"
        Me.DocumentButton.Size = New System.Drawing.Size(92, 44)
        Me.DocumentButton.TabIndex = 5
        Me.DocumentButton.Text = "Document"
        Me.DocumentButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.DocumentButton, "Start the notebook with a document")
        '
        'CancelButton1
        '
        Me.CancelButton1.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton1.BackColor1 = System.Drawing.Color.White
        Me.CancelButton1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CancelButton1.BorderHover = True
        Me.CancelButton1.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CancelButton1.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CancelButton1.ClickColor1 = System.Drawing.Color.White
        Me.CancelButton1.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CancelButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CancelButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.CancelButton1.HoverColor1 = System.Drawing.Color.White
        Me.CancelButton1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton1.Location = New System.Drawing.Point(316, 148)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.Size = New System.Drawing.Size(92, 26)
        Me.CancelButton1.TabIndex = 6
        Me.CancelButton1.Text = "Cancel"
        Me.CancelButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.CancelButton1, "Keep the notebook that is open")
        '
        'frmSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 186)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Notebook"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.GradientPanelXP1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
