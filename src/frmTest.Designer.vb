<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTest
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PrintButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SeparatePanel As System.Windows.Forms.Panel
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.PrintButton = New Lybra.Forms.Controls.HoverGradientButton()
        Me.SeparatePanel = New System.Windows.Forms.Panel()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.GradientPanelXP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.Controls.Add(Me.Label1)
        Me.GradientPanelXP1.Controls.Add(Me.Label2)
        Me.GradientPanelXP1.Controls.Add(Me.CheckButton)
        Me.GradientPanelXP1.Controls.Add(Me.PrintButton)
        Me.GradientPanelXP1.Controls.Add(Me.SeparatePanel)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        '
        'CheckButton
        '
        Me.CheckButton.Name = "CheckButton"
        '
        'PrintButton
        '
        Me.PrintButton.Name = "PrintButton"
        '
        'SeparatePanel
        '
        Me.SeparatePanel.Name = "SeparatePanel"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem1.Index = 0
        Me.MenuItem2.Index = 1
        Me.MenuItem3.Index = 2
        Me.MenuItem4.Index = 3
        Me.MenuItem5.Index = 4
        Me.MenuItem6.Index = 5
        Me.MenuItem7.Index = 6
        '
        'frmTest
        '
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.Name = "frmTest"
        Me.Text = "Test"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
