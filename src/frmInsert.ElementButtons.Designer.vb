Partial Class frmInsert
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Kr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Br As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Se As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents In2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Xe As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents I As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Te As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sn As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Tl As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Rn As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents At As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Po As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Bi As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Eu As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sm As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pm As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Nd As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ce As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Lu As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Dy As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Yb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Tm As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Er As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ho As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Tb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Gd As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Th As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pa As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Np As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents U As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Lr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Bk As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cm As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Am As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cf As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents No As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Md As Lybra.Forms.Controls.HoverGradientButton
End Class
