' Stand-in for the outside library Lybra.Forms.Controls (Lybra controls assembly, not available here):
' GradientPanelXP, a container panel whose background is a linear gradient BackColor1 -> BackColor2.
Imports System.Drawing.Drawing2D

Namespace Global.Lybra.Forms.Controls

    Public Class GradientPanelXP
        Inherits Panel

        Private mBackColor1 As Color = SystemColors.Control
        Private mBackColor2 As Color = SystemColors.ControlLightLight
        Private mGradient As LinearGradientMode = LinearGradientMode.Vertical

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property BackColor1() As Color
            Get
                Return mBackColor1
            End Get
            Set(ByVal value As Color)
                mBackColor1 = value
                Invalidate()
            End Set
        End Property

        Public Property BackColor2() As Color
            Get
                Return mBackColor2
            End Get
            Set(ByVal value As Color)
                mBackColor2 = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Direction of the background gradient.</summary>
        Public Property Gradient() As LinearGradientMode
            Get
                Return mGradient
            End Get
            Set(ByVal value As LinearGradientMode)
                mGradient = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            ' A background image, when there is one, covers the gradient as in a plain Panel.
            If BackgroundImage Is Nothing Then
                LybraPaint.FillGradient(e.Graphics, ClientRectangle, mBackColor1, mBackColor2, mGradient)
            End If
        End Sub

    End Class

End Namespace
