Option Strict Off
Option Explicit On
Partial Public Class frmPencil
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

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pencilErase As System.Windows.Forms.PictureBox
    Friend WithEvents pencilDraw As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPencil))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pencilErase = New System.Windows.Forms.PictureBox
        Me.pencilDraw = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'pencilErase
        '
        Me.pencilErase.Image = CType(resources.GetObject("pencilErase.Image"), System.Drawing.Image)
        Me.pencilErase.Location = New System.Drawing.Point(-32, -16)
        Me.pencilErase.Name = "pencilErase"
        Me.pencilErase.Size = New System.Drawing.Size(144, 88)
        Me.pencilErase.TabIndex = 0
        Me.pencilErase.TabStop = False
        Me.pencilErase.Visible = False
        '
        'pencilDraw
        '
        Me.pencilDraw.Image = CType(resources.GetObject("pencilDraw.Image"), System.Drawing.Image)
        Me.pencilDraw.Location = New System.Drawing.Point(64, 40)
        Me.pencilDraw.Name = "pencilDraw"
        Me.pencilDraw.Size = New System.Drawing.Size(136, 80)
        Me.pencilDraw.TabIndex = 1
        Me.pencilDraw.TabStop = False
        Me.pencilDraw.Visible = False
        '
        'frmPencil
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(210, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.pencilDraw)
        Me.Controls.Add(Me.pencilErase)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximumSize = New System.Drawing.Size(210, 126)
        Me.MinimumSize = New System.Drawing.Size(210, 126)
        Me.Name = "frmPencil"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pencil"
        Me.TransparencyKey = System.Drawing.Color.Black
        Me.ResumeLayout(False)

    End Sub

End Class
