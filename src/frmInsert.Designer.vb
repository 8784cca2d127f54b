Imports Lybra
Imports Lybra.Forms.Controls

Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Mo As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents W As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sg As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Mn As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Tc As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Re As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Bh As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Fe As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ru As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Os As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Hs As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Co As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Rh As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ir As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Mt As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Zn As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cu As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ni As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Hg As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Au As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pt As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cd As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ag As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pd As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents He As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ne As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents F As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents O As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents N As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents C As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents B As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ar As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cl As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents S As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents P As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Si As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Al As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents As2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ge As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ga As Lybra.Forms.Controls.HoverGradientButton

End Class
