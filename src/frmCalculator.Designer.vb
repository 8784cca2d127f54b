Partial Class frmCalculator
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents CalcTan As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcReciprocal As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcEqual As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcClear As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcBack As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcCos As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcSqr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcDivide As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcDecimal As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcZero As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcSin As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcExponent As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcMultiply As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcThree As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcTwo As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcOne As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcRightParen As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcMinus As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcSix As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcFive As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcFour As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcAbs As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcLeftParen As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcPlus As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcNine As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcEight As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcSeven As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label1 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents CalcLN As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcLog As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcSec As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcCsc As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CalcCot As Lybra.Forms.Controls.HoverGradientButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCalculator))
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP()
        Me.CalcCot = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcCsc = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcSec = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcLog = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcTan = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcReciprocal = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcEqual = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcClear = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcBack = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcCos = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcSqr = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcDivide = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcDecimal = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcZero = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcSin = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcExponent = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcMultiply = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcThree = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcTwo = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcOne = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcLN = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcRightParen = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcMinus = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcSix = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcFive = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcFour = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcAbs = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcLeftParen = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcPlus = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcNine = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcEight = New Lybra.Forms.Controls.HoverGradientButton()
        Me.CalcSeven = New Lybra.Forms.Controls.HoverGradientButton()
        Me.Label1 = New Lybra.Forms.Controls.HoverButtonBand()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem49 = New System.Windows.Forms.MenuItem()
        Me.MenuItem50 = New System.Windows.Forms.MenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GradientPanelXP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanelXP1
        '
        Me.GradientPanelXP1.BackColor1 = System.Drawing.Color.White
        Me.GradientPanelXP1.BackColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.GradientPanelXP1.Controls.Add(Me.CalcCot)
        Me.GradientPanelXP1.Controls.Add(Me.CalcCsc)
        Me.GradientPanelXP1.Controls.Add(Me.CalcSec)
        Me.GradientPanelXP1.Controls.Add(Me.CalcLog)
        Me.GradientPanelXP1.Controls.Add(Me.CalcTan)
        Me.GradientPanelXP1.Controls.Add(Me.CalcReciprocal)
        Me.GradientPanelXP1.Controls.Add(Me.CalcEqual)
        Me.GradientPanelXP1.Controls.Add(Me.CalcClear)
        Me.GradientPanelXP1.Controls.Add(Me.CalcBack)
        Me.GradientPanelXP1.Controls.Add(Me.CalcCos)
        Me.GradientPanelXP1.Controls.Add(Me.CalcSqr)
        Me.GradientPanelXP1.Controls.Add(Me.CalcDivide)
        Me.GradientPanelXP1.Controls.Add(Me.CalcDecimal)
        Me.GradientPanelXP1.Controls.Add(Me.CalcZero)
        Me.GradientPanelXP1.Controls.Add(Me.CalcSin)
        Me.GradientPanelXP1.Controls.Add(Me.CalcExponent)
        Me.GradientPanelXP1.Controls.Add(Me.CalcMultiply)
        Me.GradientPanelXP1.Controls.Add(Me.CalcThree)
        Me.GradientPanelXP1.Controls.Add(Me.CalcTwo)
        Me.GradientPanelXP1.Controls.Add(Me.CalcOne)
        Me.GradientPanelXP1.Controls.Add(Me.CalcLN)
        Me.GradientPanelXP1.Controls.Add(Me.CalcRightParen)
        Me.GradientPanelXP1.Controls.Add(Me.CalcMinus)
        Me.GradientPanelXP1.Controls.Add(Me.CalcSix)
        Me.GradientPanelXP1.Controls.Add(Me.CalcFive)
        Me.GradientPanelXP1.Controls.Add(Me.CalcFour)
        Me.GradientPanelXP1.Controls.Add(Me.CalcAbs)
        Me.GradientPanelXP1.Controls.Add(Me.CalcLeftParen)
        Me.GradientPanelXP1.Controls.Add(Me.CalcPlus)
        Me.GradientPanelXP1.Controls.Add(Me.CalcNine)
        Me.GradientPanelXP1.Controls.Add(Me.CalcEight)
        Me.GradientPanelXP1.Controls.Add(Me.CalcSeven)
        Me.GradientPanelXP1.Controls.Add(Me.Label1)
        Me.GradientPanelXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanelXP1.Gradient = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanelXP1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanelXP1.Name = "GradientPanelXP1"
        Me.GradientPanelXP1.Size = New System.Drawing.Size(344, 208)
        Me.GradientPanelXP1.TabIndex = 26
        '
        'CalcCot
        '
        Me.CalcCot.BackColor1 = System.Drawing.Color.White
        Me.CalcCot.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcCot.BorderHover = True
        Me.CalcCot.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCot.BorderNormal = True
        Me.CalcCot.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCot.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcCot.ClickColor1 = System.Drawing.Color.White
        Me.CalcCot.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcCot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcCot.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcCot.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcCot.HoverColor1 = System.Drawing.Color.White
        Me.CalcCot.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcCot.Location = New System.Drawing.Point(296, 176)
        Me.CalcCot.Name = "CalcCot"
        Me.CalcCot.Size = New System.Drawing.Size(40, 24)
        Me.CalcCot.TabIndex = 192
        Me.CalcCot.Text = "cot"
        Me.ToolTip1.SetToolTip(Me.CalcCot, "Cotangent")
        '
        'CalcCsc
        '
        Me.CalcCsc.BackColor1 = System.Drawing.Color.White
        Me.CalcCsc.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcCsc.BorderHover = True
        Me.CalcCsc.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCsc.BorderNormal = True
        Me.CalcCsc.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCsc.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcCsc.ClickColor1 = System.Drawing.Color.White
        Me.CalcCsc.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcCsc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcCsc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcCsc.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcCsc.HoverColor1 = System.Drawing.Color.White
        Me.CalcCsc.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcCsc.Location = New System.Drawing.Point(296, 144)
        Me.CalcCsc.Name = "CalcCsc"
        Me.CalcCsc.Size = New System.Drawing.Size(40, 24)
        Me.CalcCsc.TabIndex = 191
        Me.CalcCsc.Text = "csc"
        Me.ToolTip1.SetToolTip(Me.CalcCsc, "Cosecant")
        '
        'CalcSec
        '
        Me.CalcSec.BackColor1 = System.Drawing.Color.White
        Me.CalcSec.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcSec.BorderHover = True
        Me.CalcSec.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSec.BorderNormal = True
        Me.CalcSec.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSec.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcSec.ClickColor1 = System.Drawing.Color.White
        Me.CalcSec.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcSec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcSec.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcSec.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcSec.HoverColor1 = System.Drawing.Color.White
        Me.CalcSec.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcSec.Location = New System.Drawing.Point(296, 112)
        Me.CalcSec.Name = "CalcSec"
        Me.CalcSec.Size = New System.Drawing.Size(40, 24)
        Me.CalcSec.TabIndex = 190
        Me.CalcSec.Text = "sec"
        Me.ToolTip1.SetToolTip(Me.CalcSec, "Secant")
        '
        'CalcLog
        '
        Me.CalcLog.BackColor1 = System.Drawing.Color.White
        Me.CalcLog.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcLog.BorderHover = True
        Me.CalcLog.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLog.BorderNormal = True
        Me.CalcLog.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLog.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcLog.ClickColor1 = System.Drawing.Color.White
        Me.CalcLog.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcLog.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcLog.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcLog.HoverColor1 = System.Drawing.Color.White
        Me.CalcLog.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcLog.Location = New System.Drawing.Point(296, 48)
        Me.CalcLog.Name = "CalcLog"
        Me.CalcLog.Size = New System.Drawing.Size(40, 24)
        Me.CalcLog.TabIndex = 189
        Me.CalcLog.Text = "log"
        Me.ToolTip1.SetToolTip(Me.CalcLog, "Base 10 Logarithm")
        '
        'CalcTan
        '
        Me.CalcTan.BackColor1 = System.Drawing.Color.White
        Me.CalcTan.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcTan.BorderHover = True
        Me.CalcTan.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTan.BorderNormal = True
        Me.CalcTan.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTan.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcTan.ClickColor1 = System.Drawing.Color.White
        Me.CalcTan.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcTan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcTan.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcTan.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcTan.HoverColor1 = System.Drawing.Color.White
        Me.CalcTan.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcTan.Location = New System.Drawing.Point(248, 176)
        Me.CalcTan.Name = "CalcTan"
        Me.CalcTan.Size = New System.Drawing.Size(40, 24)
        Me.CalcTan.TabIndex = 188
        Me.CalcTan.Text = "tan"
        Me.ToolTip1.SetToolTip(Me.CalcTan, "Tangent")
        '
        'CalcReciprocal
        '
        Me.CalcReciprocal.BackColor1 = System.Drawing.Color.White
        Me.CalcReciprocal.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcReciprocal.BorderHover = True
        Me.CalcReciprocal.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcReciprocal.BorderNormal = True
        Me.CalcReciprocal.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcReciprocal.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcReciprocal.ClickColor1 = System.Drawing.Color.White
        Me.CalcReciprocal.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcReciprocal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcReciprocal.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcReciprocal.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcReciprocal.HoverColor1 = System.Drawing.Color.White
        Me.CalcReciprocal.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcReciprocal.Location = New System.Drawing.Point(200, 144)
        Me.CalcReciprocal.Name = "CalcReciprocal"
        Me.CalcReciprocal.Size = New System.Drawing.Size(40, 24)
        Me.CalcReciprocal.TabIndex = 187
        Me.CalcReciprocal.Text = "1/x"
        Me.ToolTip1.SetToolTip(Me.CalcReciprocal, "Reciprocal")
        '
        'CalcEqual
        '
        Me.CalcEqual.BackColor1 = System.Drawing.Color.White
        Me.CalcEqual.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcEqual.BorderHover = True
        Me.CalcEqual.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEqual.BorderNormal = True
        Me.CalcEqual.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEqual.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcEqual.ClickColor1 = System.Drawing.Color.White
        Me.CalcEqual.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcEqual.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcEqual.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcEqual.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcEqual.HoverColor1 = System.Drawing.Color.White
        Me.CalcEqual.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcEqual.Location = New System.Drawing.Point(152, 176)
        Me.CalcEqual.Name = "CalcEqual"
        Me.CalcEqual.Size = New System.Drawing.Size(88, 24)
        Me.CalcEqual.TabIndex = 186
        Me.CalcEqual.Text = "="
        Me.ToolTip1.SetToolTip(Me.CalcEqual, "Calculate")
        '
        'CalcClear
        '
        Me.CalcClear.BackColor1 = System.Drawing.Color.White
        Me.CalcClear.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcClear.BorderHover = True
        Me.CalcClear.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcClear.BorderNormal = True
        Me.CalcClear.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcClear.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcClear.ClickColor1 = System.Drawing.Color.White
        Me.CalcClear.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcClear.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcClear.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcClear.HoverColor1 = System.Drawing.Color.White
        Me.CalcClear.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcClear.Location = New System.Drawing.Point(56, 176)
        Me.CalcClear.Name = "CalcClear"
        Me.CalcClear.Size = New System.Drawing.Size(88, 24)
        Me.CalcClear.TabIndex = 185
        Me.CalcClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.CalcClear, "Clear")
        '
        'CalcBack
        '
        Me.CalcBack.BackColor1 = System.Drawing.Color.White
        Me.CalcBack.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcBack.BorderHover = True
        Me.CalcBack.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcBack.BorderNormal = True
        Me.CalcBack.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcBack.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcBack.ClickColor1 = System.Drawing.Color.White
        Me.CalcBack.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcBack.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcBack.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcBack.HoverColor1 = System.Drawing.Color.White
        Me.CalcBack.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcBack.Location = New System.Drawing.Point(8, 176)
        Me.CalcBack.Name = "CalcBack"
        Me.CalcBack.Size = New System.Drawing.Size(40, 24)
        Me.CalcBack.TabIndex = 184
        Me.CalcBack.Text = "<"
        Me.ToolTip1.SetToolTip(Me.CalcBack, "Backspace")
        '
        'CalcCos
        '
        Me.CalcCos.BackColor1 = System.Drawing.Color.White
        Me.CalcCos.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcCos.BorderHover = True
        Me.CalcCos.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCos.BorderNormal = True
        Me.CalcCos.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcCos.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcCos.ClickColor1 = System.Drawing.Color.White
        Me.CalcCos.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcCos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcCos.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcCos.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcCos.HoverColor1 = System.Drawing.Color.White
        Me.CalcCos.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcCos.Location = New System.Drawing.Point(248, 144)
        Me.CalcCos.Name = "CalcCos"
        Me.CalcCos.Size = New System.Drawing.Size(40, 24)
        Me.CalcCos.TabIndex = 183
        Me.CalcCos.Text = "cos"
        Me.ToolTip1.SetToolTip(Me.CalcCos, "Cosine")
        '
        'CalcSqr
        '
        Me.CalcSqr.BackColor1 = System.Drawing.Color.White
        Me.CalcSqr.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcSqr.BorderHover = True
        Me.CalcSqr.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSqr.BorderNormal = True
        Me.CalcSqr.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSqr.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcSqr.ClickColor1 = System.Drawing.Color.White
        Me.CalcSqr.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcSqr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcSqr.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcSqr.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcSqr.HoverColor1 = System.Drawing.Color.White
        Me.CalcSqr.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcSqr.Location = New System.Drawing.Point(248, 80)
        Me.CalcSqr.Name = "CalcSqr"
        Me.CalcSqr.Size = New System.Drawing.Size(40, 24)
        Me.CalcSqr.TabIndex = 182
        Me.CalcSqr.Text = "sqr"
        Me.ToolTip1.SetToolTip(Me.CalcSqr, "Square Root")
        '
        'CalcDivide
        '
        Me.CalcDivide.BackColor1 = System.Drawing.Color.White
        Me.CalcDivide.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcDivide.BorderHover = True
        Me.CalcDivide.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDivide.BorderNormal = True
        Me.CalcDivide.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDivide.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcDivide.ClickColor1 = System.Drawing.Color.White
        Me.CalcDivide.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcDivide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcDivide.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcDivide.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcDivide.HoverColor1 = System.Drawing.Color.White
        Me.CalcDivide.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcDivide.Location = New System.Drawing.Point(152, 48)
        Me.CalcDivide.Name = "CalcDivide"
        Me.CalcDivide.Size = New System.Drawing.Size(40, 24)
        Me.CalcDivide.TabIndex = 181
        Me.CalcDivide.Text = "/"
        Me.ToolTip1.SetToolTip(Me.CalcDivide, "Divide")
        '
        'CalcDecimal
        '
        Me.CalcDecimal.BackColor1 = System.Drawing.Color.White
        Me.CalcDecimal.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcDecimal.BorderHover = True
        Me.CalcDecimal.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDecimal.BorderNormal = True
        Me.CalcDecimal.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDecimal.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDecimal.ClickColor1 = System.Drawing.Color.White
        Me.CalcDecimal.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcDecimal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcDecimal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcDecimal.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcDecimal.HoverColor1 = System.Drawing.Color.White
        Me.CalcDecimal.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcDecimal.Location = New System.Drawing.Point(104, 144)
        Me.CalcDecimal.Name = "CalcDecimal"
        Me.CalcDecimal.Size = New System.Drawing.Size(40, 24)
        Me.CalcDecimal.TabIndex = 180
        Me.CalcDecimal.Text = "."
        Me.ToolTip1.SetToolTip(Me.CalcDecimal, "Decimal Point")
        '
        'CalcZero
        '
        Me.CalcZero.BackColor1 = System.Drawing.Color.White
        Me.CalcZero.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcZero.BorderHover = True
        Me.CalcZero.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcZero.BorderNormal = True
        Me.CalcZero.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcZero.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcZero.ClickColor1 = System.Drawing.Color.White
        Me.CalcZero.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcZero.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcZero.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcZero.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcZero.HoverColor1 = System.Drawing.Color.White
        Me.CalcZero.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcZero.Location = New System.Drawing.Point(8, 144)
        Me.CalcZero.Name = "CalcZero"
        Me.CalcZero.Size = New System.Drawing.Size(88, 24)
        Me.CalcZero.TabIndex = 179
        Me.CalcZero.Text = "0"
        '
        'CalcSin
        '
        Me.CalcSin.BackColor1 = System.Drawing.Color.White
        Me.CalcSin.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcSin.BorderHover = True
        Me.CalcSin.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSin.BorderNormal = True
        Me.CalcSin.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSin.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcSin.ClickColor1 = System.Drawing.Color.White
        Me.CalcSin.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcSin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcSin.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcSin.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcSin.HoverColor1 = System.Drawing.Color.White
        Me.CalcSin.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcSin.Location = New System.Drawing.Point(248, 112)
        Me.CalcSin.Name = "CalcSin"
        Me.CalcSin.Size = New System.Drawing.Size(40, 24)
        Me.CalcSin.TabIndex = 178
        Me.CalcSin.Text = "sin"
        Me.ToolTip1.SetToolTip(Me.CalcSin, "Sine")
        '
        'CalcExponent
        '
        Me.CalcExponent.BackColor1 = System.Drawing.Color.White
        Me.CalcExponent.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcExponent.BorderHover = True
        Me.CalcExponent.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcExponent.BorderNormal = True
        Me.CalcExponent.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcExponent.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcExponent.ClickColor1 = System.Drawing.Color.White
        Me.CalcExponent.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcExponent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcExponent.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcExponent.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcExponent.HoverColor1 = System.Drawing.Color.White
        Me.CalcExponent.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcExponent.Location = New System.Drawing.Point(200, 112)
        Me.CalcExponent.Name = "CalcExponent"
        Me.CalcExponent.Size = New System.Drawing.Size(40, 24)
        Me.CalcExponent.TabIndex = 177
        Me.CalcExponent.Text = "^"
        Me.ToolTip1.SetToolTip(Me.CalcExponent, "Exponent")
        '
        'CalcMultiply
        '
        Me.CalcMultiply.BackColor1 = System.Drawing.Color.White
        Me.CalcMultiply.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcMultiply.BorderHover = True
        Me.CalcMultiply.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcMultiply.BorderNormal = True
        Me.CalcMultiply.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcMultiply.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcMultiply.ClickColor1 = System.Drawing.Color.White
        Me.CalcMultiply.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcMultiply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcMultiply.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcMultiply.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcMultiply.HoverColor1 = System.Drawing.Color.White
        Me.CalcMultiply.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcMultiply.Location = New System.Drawing.Point(152, 80)
        Me.CalcMultiply.Name = "CalcMultiply"
        Me.CalcMultiply.Size = New System.Drawing.Size(40, 24)
        Me.CalcMultiply.TabIndex = 176
        Me.CalcMultiply.Text = "*"
        Me.ToolTip1.SetToolTip(Me.CalcMultiply, "Multiply")
        '
        'CalcThree
        '
        Me.CalcThree.BackColor1 = System.Drawing.Color.White
        Me.CalcThree.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcThree.BorderHover = True
        Me.CalcThree.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcThree.BorderNormal = True
        Me.CalcThree.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcThree.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcThree.ClickColor1 = System.Drawing.Color.White
        Me.CalcThree.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcThree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcThree.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcThree.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcThree.HoverColor1 = System.Drawing.Color.White
        Me.CalcThree.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcThree.Location = New System.Drawing.Point(104, 112)
        Me.CalcThree.Name = "CalcThree"
        Me.CalcThree.Size = New System.Drawing.Size(40, 24)
        Me.CalcThree.TabIndex = 175
        Me.CalcThree.Text = "3"
        '
        'CalcTwo
        '
        Me.CalcTwo.BackColor1 = System.Drawing.Color.White
        Me.CalcTwo.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcTwo.BorderHover = True
        Me.CalcTwo.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTwo.BorderNormal = True
        Me.CalcTwo.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTwo.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTwo.ClickColor1 = System.Drawing.Color.White
        Me.CalcTwo.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcTwo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcTwo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcTwo.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcTwo.HoverColor1 = System.Drawing.Color.White
        Me.CalcTwo.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcTwo.Location = New System.Drawing.Point(56, 112)
        Me.CalcTwo.Name = "CalcTwo"
        Me.CalcTwo.Size = New System.Drawing.Size(40, 24)
        Me.CalcTwo.TabIndex = 174
        Me.CalcTwo.Text = "2"
        '
        'CalcOne
        '
        Me.CalcOne.BackColor1 = System.Drawing.Color.White
        Me.CalcOne.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcOne.BorderHover = True
        Me.CalcOne.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcOne.BorderNormal = True
        Me.CalcOne.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcOne.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcOne.ClickColor1 = System.Drawing.Color.White
        Me.CalcOne.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcOne.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcOne.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcOne.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcOne.HoverColor1 = System.Drawing.Color.White
        Me.CalcOne.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcOne.Location = New System.Drawing.Point(8, 112)
        Me.CalcOne.Name = "CalcOne"
        Me.CalcOne.Size = New System.Drawing.Size(40, 24)
        Me.CalcOne.TabIndex = 173
        Me.CalcOne.Text = "1"
        '
        'CalcLN
        '
        Me.CalcLN.BackColor1 = System.Drawing.Color.White
        Me.CalcLN.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcLN.BorderHover = True
        Me.CalcLN.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLN.BorderNormal = True
        Me.CalcLN.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLN.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcLN.ClickColor1 = System.Drawing.Color.White
        Me.CalcLN.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcLN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcLN.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcLN.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcLN.HoverColor1 = System.Drawing.Color.White
        Me.CalcLN.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcLN.Location = New System.Drawing.Point(296, 80)
        Me.CalcLN.Name = "CalcLN"
        Me.CalcLN.Size = New System.Drawing.Size(40, 24)
        Me.CalcLN.TabIndex = 172
        Me.CalcLN.Text = "ln"
        Me.ToolTip1.SetToolTip(Me.CalcLN, "Natural (base e) Logarithm")
        '
        'CalcRightParen
        '
        Me.CalcRightParen.BackColor1 = System.Drawing.Color.White
        Me.CalcRightParen.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcRightParen.BorderHover = True
        Me.CalcRightParen.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcRightParen.BorderNormal = True
        Me.CalcRightParen.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcRightParen.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcRightParen.ClickColor1 = System.Drawing.Color.White
        Me.CalcRightParen.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcRightParen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcRightParen.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcRightParen.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcRightParen.HoverColor1 = System.Drawing.Color.White
        Me.CalcRightParen.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcRightParen.Location = New System.Drawing.Point(200, 80)
        Me.CalcRightParen.Name = "CalcRightParen"
        Me.CalcRightParen.Size = New System.Drawing.Size(40, 24)
        Me.CalcRightParen.TabIndex = 171
        Me.CalcRightParen.Text = ")"
        Me.ToolTip1.SetToolTip(Me.CalcRightParen, "Right Parenthesis")
        '
        'CalcMinus
        '
        Me.CalcMinus.BackColor1 = System.Drawing.Color.White
        Me.CalcMinus.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcMinus.BorderHover = True
        Me.CalcMinus.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcMinus.BorderNormal = True
        Me.CalcMinus.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcMinus.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcMinus.ClickColor1 = System.Drawing.Color.White
        Me.CalcMinus.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcMinus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcMinus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcMinus.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcMinus.HoverColor1 = System.Drawing.Color.White
        Me.CalcMinus.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcMinus.Location = New System.Drawing.Point(152, 112)
        Me.CalcMinus.Name = "CalcMinus"
        Me.CalcMinus.Size = New System.Drawing.Size(40, 24)
        Me.CalcMinus.TabIndex = 170
        Me.CalcMinus.Text = "-"
        Me.ToolTip1.SetToolTip(Me.CalcMinus, "Subtract")
        '
        'CalcSix
        '
        Me.CalcSix.BackColor1 = System.Drawing.Color.White
        Me.CalcSix.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcSix.BorderHover = True
        Me.CalcSix.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSix.BorderNormal = True
        Me.CalcSix.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSix.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSix.ClickColor1 = System.Drawing.Color.White
        Me.CalcSix.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcSix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcSix.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcSix.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSix.HoverColor1 = System.Drawing.Color.White
        Me.CalcSix.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcSix.Location = New System.Drawing.Point(104, 80)
        Me.CalcSix.Name = "CalcSix"
        Me.CalcSix.Size = New System.Drawing.Size(40, 24)
        Me.CalcSix.TabIndex = 169
        Me.CalcSix.Text = "6"
        '
        'CalcFive
        '
        Me.CalcFive.BackColor1 = System.Drawing.Color.White
        Me.CalcFive.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcFive.BorderHover = True
        Me.CalcFive.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFive.BorderNormal = True
        Me.CalcFive.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFive.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFive.ClickColor1 = System.Drawing.Color.White
        Me.CalcFive.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcFive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcFive.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcFive.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFive.HoverColor1 = System.Drawing.Color.White
        Me.CalcFive.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcFive.Location = New System.Drawing.Point(56, 80)
        Me.CalcFive.Name = "CalcFive"
        Me.CalcFive.Size = New System.Drawing.Size(40, 24)
        Me.CalcFive.TabIndex = 168
        Me.CalcFive.Text = "5"
        '
        'CalcFour
        '
        Me.CalcFour.BackColor1 = System.Drawing.Color.White
        Me.CalcFour.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcFour.BorderHover = True
        Me.CalcFour.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFour.BorderNormal = True
        Me.CalcFour.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFour.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFour.ClickColor1 = System.Drawing.Color.White
        Me.CalcFour.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcFour.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcFour.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcFour.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcFour.HoverColor1 = System.Drawing.Color.White
        Me.CalcFour.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcFour.Location = New System.Drawing.Point(8, 80)
        Me.CalcFour.Name = "CalcFour"
        Me.CalcFour.Size = New System.Drawing.Size(40, 24)
        Me.CalcFour.TabIndex = 167
        Me.CalcFour.Text = "4"
        '
        'CalcAbs
        '
        Me.CalcAbs.BackColor1 = System.Drawing.Color.White
        Me.CalcAbs.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcAbs.BorderHover = True
        Me.CalcAbs.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcAbs.BorderNormal = True
        Me.CalcAbs.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcAbs.BorderSelectedColor = System.Drawing.Color.ForestGreen
        Me.CalcAbs.ClickColor1 = System.Drawing.Color.White
        Me.CalcAbs.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcAbs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcAbs.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcAbs.ForeColor = System.Drawing.Color.ForestGreen
        Me.CalcAbs.HoverColor1 = System.Drawing.Color.White
        Me.CalcAbs.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcAbs.Location = New System.Drawing.Point(248, 48)
        Me.CalcAbs.Name = "CalcAbs"
        Me.CalcAbs.Size = New System.Drawing.Size(40, 24)
        Me.CalcAbs.TabIndex = 166
        Me.CalcAbs.Text = "abs"
        Me.ToolTip1.SetToolTip(Me.CalcAbs, "Absolute Value")
        '
        'CalcLeftParen
        '
        Me.CalcLeftParen.BackColor1 = System.Drawing.Color.White
        Me.CalcLeftParen.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcLeftParen.BorderHover = True
        Me.CalcLeftParen.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLeftParen.BorderNormal = True
        Me.CalcLeftParen.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcLeftParen.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcLeftParen.ClickColor1 = System.Drawing.Color.White
        Me.CalcLeftParen.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcLeftParen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcLeftParen.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcLeftParen.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcLeftParen.HoverColor1 = System.Drawing.Color.White
        Me.CalcLeftParen.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcLeftParen.Location = New System.Drawing.Point(200, 48)
        Me.CalcLeftParen.Name = "CalcLeftParen"
        Me.CalcLeftParen.Size = New System.Drawing.Size(40, 24)
        Me.CalcLeftParen.TabIndex = 165
        Me.CalcLeftParen.Text = "("
        Me.ToolTip1.SetToolTip(Me.CalcLeftParen, "Left Parenthesis")
        '
        'CalcPlus
        '
        Me.CalcPlus.BackColor1 = System.Drawing.Color.White
        Me.CalcPlus.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcPlus.BorderHover = True
        Me.CalcPlus.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcPlus.BorderNormal = True
        Me.CalcPlus.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcPlus.BorderSelectedColor = System.Drawing.Color.IndianRed
        Me.CalcPlus.ClickColor1 = System.Drawing.Color.White
        Me.CalcPlus.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcPlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcPlus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcPlus.ForeColor = System.Drawing.Color.IndianRed
        Me.CalcPlus.HoverColor1 = System.Drawing.Color.White
        Me.CalcPlus.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcPlus.Location = New System.Drawing.Point(152, 144)
        Me.CalcPlus.Name = "CalcPlus"
        Me.CalcPlus.Size = New System.Drawing.Size(40, 24)
        Me.CalcPlus.TabIndex = 164
        Me.CalcPlus.Text = "+"
        Me.ToolTip1.SetToolTip(Me.CalcPlus, "Add")
        '
        'CalcNine
        '
        Me.CalcNine.BackColor1 = System.Drawing.Color.White
        Me.CalcNine.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcNine.BorderHover = True
        Me.CalcNine.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcNine.BorderNormal = True
        Me.CalcNine.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcNine.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcNine.ClickColor1 = System.Drawing.Color.White
        Me.CalcNine.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcNine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcNine.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcNine.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcNine.HoverColor1 = System.Drawing.Color.White
        Me.CalcNine.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcNine.Location = New System.Drawing.Point(104, 48)
        Me.CalcNine.Name = "CalcNine"
        Me.CalcNine.Size = New System.Drawing.Size(40, 24)
        Me.CalcNine.TabIndex = 163
        Me.CalcNine.Text = "9"
        '
        'CalcEight
        '
        Me.CalcEight.BackColor1 = System.Drawing.Color.White
        Me.CalcEight.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcEight.BorderHover = True
        Me.CalcEight.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEight.BorderNormal = True
        Me.CalcEight.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEight.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEight.ClickColor1 = System.Drawing.Color.White
        Me.CalcEight.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcEight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcEight.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcEight.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcEight.HoverColor1 = System.Drawing.Color.White
        Me.CalcEight.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcEight.Location = New System.Drawing.Point(56, 48)
        Me.CalcEight.Name = "CalcEight"
        Me.CalcEight.Size = New System.Drawing.Size(40, 24)
        Me.CalcEight.TabIndex = 162
        Me.CalcEight.Text = "8"
        '
        'CalcSeven
        '
        Me.CalcSeven.BackColor1 = System.Drawing.Color.White
        Me.CalcSeven.BackColor2 = System.Drawing.Color.FromArgb(CType(152, Byte), CType(181, Byte), CType(226, Byte))
        Me.CalcSeven.BorderHover = True
        Me.CalcSeven.BorderHoverColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSeven.BorderNormal = True
        Me.CalcSeven.BorderNormalColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSeven.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSeven.ClickColor1 = System.Drawing.Color.White
        Me.CalcSeven.ClickColor2 = System.Drawing.Color.FromArgb(CType(122, Byte), CType(161, Byte), CType(230, Byte))
        Me.CalcSeven.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CalcSeven.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcSeven.ForeColor = System.Drawing.Color.FromArgb(CType(33, Byte), CType(93, Byte), CType(198, Byte))
        Me.CalcSeven.HoverColor1 = System.Drawing.Color.White
        Me.CalcSeven.HoverColor2 = System.Drawing.Color.FromArgb(CType(193, Byte), CType(210, Byte), CType(238, Byte))
        Me.CalcSeven.Location = New System.Drawing.Point(8, 48)
        Me.CalcSeven.Name = "CalcSeven"
        Me.CalcSeven.Size = New System.Drawing.Size(40, 24)
        Me.CalcSeven.TabIndex = 161
        Me.CalcSeven.Text = "7"
        '
        'Label1
        '
        Me.Label1.BackColor1 = System.Drawing.Color.White
        Me.Label1.BackColor2 = System.Drawing.Color.FromArgb(CType(132, Byte), CType(239, Byte), CType(132, Byte))
        Me.Label1.Border = True
        Me.Label1.BorderNormalColor = System.Drawing.Color.ForestGreen
        Me.Label1.ContextMenu = Me.ContextMenu1
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 32)
        Me.Label1.TabIndex = 26
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem49, Me.MenuItem50})
        Me.ContextMenu1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 0
        Me.MenuItem49.Text = "Copy"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 1
        Me.MenuItem50.Text = "Paste"
        '
        'frmCalculator
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 208)
        Me.Controls.Add(Me.GradientPanelXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCalculator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Galmevex Calculator"
        Me.GradientPanelXP1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
