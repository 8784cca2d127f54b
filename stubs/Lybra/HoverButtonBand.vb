' Stand-in for the outside library Lybra.Forms.Controls (Lybra controls assembly, not available here):
' HoverButtonBand, a container panel with a gradient background, an optional border, and its Text
' drawn in it at TextAlign.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.Lybra.Forms.Controls

    Public Class HoverButtonBand
        Inherits Panel

        Private mBackColor1 As Color = Color.White
        Private mBackColor2 As Color = SystemColors.Control
        Private mGradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Private mBorder As Boolean
        Private mBorderNormalColor As Color = SystemColors.ControlDark
        Private mTextAlign As ContentAlignment = ContentAlignment.MiddleLeft

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                     Or ControlStyles.ResizeRedraw, True)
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
        Public Property GradientMode() As LinearGradientMode
            Get
                Return mGradientMode
            End Get
            Set(ByVal value As LinearGradientMode)
                mGradientMode = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Draw a one-pixel border in BorderNormalColor.</summary>
        Public Property Border() As Boolean
            Get
                Return mBorder
            End Get
            Set(ByVal value As Boolean)
                mBorder = value
                Invalidate()
            End Set
        End Property

        Public Property BorderNormalColor() As Color
            Get
                Return mBorderNormalColor
            End Get
            Set(ByVal value As Color)
                mBorderNormalColor = value
                Invalidate()
            End Set
        End Property

        Public Property TextAlign() As ContentAlignment
            Get
                Return mTextAlign
            End Get
            Set(ByVal value As ContentAlignment)
                mTextAlign = value
                Invalidate()
            End Set
        End Property

        ' Panel hides Text from the designer; the band shows it.
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If BackgroundImage Is Nothing Then
                LybraPaint.FillGradient(e.Graphics, ClientRectangle, mBackColor1, mBackColor2, mGradientMode)
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim r As Rectangle = ClientRectangle
            If Text IsNot Nothing AndAlso Text.Length > 0 Then
                Dim inner As Rectangle = Rectangle.Inflate(r, -3, -3)
                Using sf As StringFormat = LybraPaint.FormatFor(mTextAlign), br As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                    e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                    e.Graphics.DrawString(Text, Font, br, New RectangleF(inner.X, inner.Y, inner.Width, inner.Height), sf)
                End Using
            End If
            If mBorder AndAlso r.Width > 0 AndAlso r.Height > 0 Then
                Using p As New Pen(mBorderNormalColor)
                    e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
