' Stand-in for the outside library Lybra.Forms.Controls (Lybra controls assembly, not available here):
' HoverGradientButton, an owner-drawn button that paints a vertical gradient, a border, its image and
' its text, with separate colours for normal, hover, pressed and selected states.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.Lybra.Forms.Controls

    Public Class HoverGradientButton
        Inherits UserControl

        Private mHover As Boolean
        Private mPressed As Boolean

        Private mSelected As Boolean
        Private mBackColor1 As Color = Color.White
        Private mBackColor2 As Color = SystemColors.Control
        Private mHoverColor1 As Color = Color.White
        Private mHoverColor2 As Color = SystemColors.ControlLight
        Private mClickColor1 As Color = SystemColors.ControlLight
        Private mClickColor2 As Color = Color.White
        Private mSelectedColor1 As Color = Color.White
        Private mSelectedColor2 As Color = SystemColors.ControlDark
        Private mSelectedHoverColor1 As Color = SystemColors.ControlDark
        Private mSelectedHoverColor2 As Color = Color.White
        Private mBorderNormal As Boolean
        Private mBorderHover As Boolean
        Private mBorderNormalColor As Color = SystemColors.ControlDark
        Private mBorderHoverColor As Color = SystemColors.Highlight
        Private mBorderSelectedColor As Color = SystemColors.Highlight
        Private mHoverForeColor As Color = Color.Empty
        Private mTextQuality As LybraEnums.TextRendering = LybraEnums.TextRendering.AntiAlias
        Private mImage As Image
        Private mImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
        Private mTextAlign As ContentAlignment = ContentAlignment.MiddleCenter

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                     Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        ''' <summary>A button clicked twice quickly is clicked twice, as a Button is.</summary>
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            OnClick(e)
            MyBase.OnDoubleClick(e)
        End Sub

        Private Sub Store(Of T)(ByRef field As T, ByVal value As T)
            field = value
            Invalidate()
        End Sub

        ''' <summary>Selected state (a tab or tool that is switched on); drawn with the Selected* colours.</summary>
        Public Property Selected() As Boolean
            Get
                Return mSelected
            End Get
            Set(ByVal value As Boolean)
                Store(mSelected, value)
            End Set
        End Property

        Public Property BackColor1() As Color
            Get
                Return mBackColor1
            End Get
            Set(ByVal value As Color)
                Store(mBackColor1, value)
            End Set
        End Property

        Public Property BackColor2() As Color
            Get
                Return mBackColor2
            End Get
            Set(ByVal value As Color)
                Store(mBackColor2, value)
            End Set
        End Property

        Public Property HoverColor1() As Color
            Get
                Return mHoverColor1
            End Get
            Set(ByVal value As Color)
                Store(mHoverColor1, value)
            End Set
        End Property

        Public Property HoverColor2() As Color
            Get
                Return mHoverColor2
            End Get
            Set(ByVal value As Color)
                Store(mHoverColor2, value)
            End Set
        End Property

        Public Property ClickColor1() As Color
            Get
                Return mClickColor1
            End Get
            Set(ByVal value As Color)
                Store(mClickColor1, value)
            End Set
        End Property

        Public Property ClickColor2() As Color
            Get
                Return mClickColor2
            End Get
            Set(ByVal value As Color)
                Store(mClickColor2, value)
            End Set
        End Property

        Public Property SelectedColor1() As Color
            Get
                Return mSelectedColor1
            End Get
            Set(ByVal value As Color)
                Store(mSelectedColor1, value)
            End Set
        End Property

        Public Property SelectedColor2() As Color
            Get
                Return mSelectedColor2
            End Get
            Set(ByVal value As Color)
                Store(mSelectedColor2, value)
            End Set
        End Property

        Public Property SelectedHoverColor1() As Color
            Get
                Return mSelectedHoverColor1
            End Get
            Set(ByVal value As Color)
                Store(mSelectedHoverColor1, value)
            End Set
        End Property

        Public Property SelectedHoverColor2() As Color
            Get
                Return mSelectedHoverColor2
            End Get
            Set(ByVal value As Color)
                Store(mSelectedHoverColor2, value)
            End Set
        End Property

        ''' <summary>Draw the border when the mouse is not over the button.</summary>
        Public Property BorderNormal() As Boolean
            Get
                Return mBorderNormal
            End Get
            Set(ByVal value As Boolean)
                Store(mBorderNormal, value)
            End Set
        End Property

        ''' <summary>Draw the border while the mouse is over the button.</summary>
        Public Property BorderHover() As Boolean
            Get
                Return mBorderHover
            End Get
            Set(ByVal value As Boolean)
                Store(mBorderHover, value)
            End Set
        End Property

        Public Property BorderNormalColor() As Color
            Get
                Return mBorderNormalColor
            End Get
            Set(ByVal value As Color)
                Store(mBorderNormalColor, value)
            End Set
        End Property

        Public Property BorderHoverColor() As Color
            Get
                Return mBorderHoverColor
            End Get
            Set(ByVal value As Color)
                Store(mBorderHoverColor, value)
            End Set
        End Property

        Public Property BorderSelectedColor() As Color
            Get
                Return mBorderSelectedColor
            End Get
            Set(ByVal value As Color)
                Store(mBorderSelectedColor, value)
            End Set
        End Property

        ''' <summary>Text colour while the mouse is over the button (Color.Empty: ForeColor).</summary>
        Public Property HoverForeColor() As Color
            Get
                Return mHoverForeColor
            End Get
            Set(ByVal value As Color)
                Store(mHoverForeColor, value)
            End Set
        End Property

        Public Property TextQuality() As LybraEnums.TextRendering
            Get
                Return mTextQuality
            End Get
            Set(ByVal value As LybraEnums.TextRendering)
                Store(mTextQuality, value)
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return mImage
            End Get
            Set(ByVal value As Image)
                Store(mImage, value)
            End Set
        End Property

        Public Property ImageAlign() As ContentAlignment
            Get
                Return mImageAlign
            End Get
            Set(ByVal value As ContentAlignment)
                Store(mImageAlign, value)
            End Set
        End Property

        Public Property TextAlign() As ContentAlignment
            Get
                Return mTextAlign
            End Get
            Set(ByVal value As ContentAlignment)
                Store(mTextAlign, value)
            End Set
        End Property

        ' UserControl hides Text from the designer; the button shows it.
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

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            mHover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            mHover = False
            mPressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                mPressed = True
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If mPressed Then
                mPressed = False
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            If Not Enabled Then
                mHover = False
                mPressed = False
            End If
            Invalidate()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = ClientRectangle
            Dim hot As Boolean = mHover AndAlso Enabled

            ' Background: the colour pair of the current state, top to bottom.
            Dim c1, c2 As Color
            If mPressed AndAlso hot Then
                c1 = mClickColor1 : c2 = mClickColor2
            ElseIf mSelected AndAlso hot Then
                c1 = mSelectedHoverColor1 : c2 = mSelectedHoverColor2
            ElseIf mSelected Then
                c1 = mSelectedColor1 : c2 = mSelectedColor2
            ElseIf hot Then
                c1 = mHoverColor1 : c2 = mHoverColor2
            Else
                c1 = mBackColor1 : c2 = mBackColor2
            End If
            LybraPaint.FillGradient(g, r, c1, c2, LinearGradientMode.Vertical)

            ' Image, then text, each placed by its own alignment.
            Dim inner As Rectangle = Rectangle.Inflate(r, -3, -3)
            If mImage IsNot Nothing Then
                Dim sz As Size = mImage.Size
                Dim x As Integer, y As Integer
                Select Case mImageAlign
                    Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                        x = inner.Left
                    Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                        x = inner.Left + (inner.Width - sz.Width) \ 2
                    Case Else
                        x = inner.Right - sz.Width
                End Select
                Select Case mImageAlign
                    Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                        y = inner.Top
                    Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                        y = inner.Top + (inner.Height - sz.Height) \ 2
                    Case Else
                        y = inner.Bottom - sz.Height
                End Select
                If Enabled Then
                    g.DrawImage(mImage, x, y, sz.Width, sz.Height)
                Else
                    ControlPaint.DrawImageDisabled(g, mImage, x, y, Color.Transparent)
                End If
            End If

            If Text IsNot Nothing AndAlso Text.Length > 0 Then
                Dim fore As Color = ForeColor
                If Not Enabled Then
                    fore = SystemColors.GrayText
                ElseIf hot AndAlso Not mHoverForeColor.IsEmpty Then
                    fore = mHoverForeColor
                End If
                g.TextRenderingHint = LybraPaint.ToHint(mTextQuality)
                Using sf As StringFormat = LybraPaint.FormatFor(mTextAlign), br As New SolidBrush(fore)
                    sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                    g.DrawString(Text, Font, br, New RectangleF(inner.X, inner.Y, inner.Width, inner.Height), sf)
                End Using
            End If

            ' Border: selected colour, hover colour or normal colour, as switched on.
            Dim border As Color = Color.Empty
            If mSelected Then
                border = mBorderSelectedColor
            ElseIf hot AndAlso mBorderHover Then
                border = mBorderHoverColor
            ElseIf Not hot AndAlso mBorderNormal Then
                border = mBorderNormalColor
            End If
            If Not border.IsEmpty AndAlso r.Width > 0 AndAlso r.Height > 0 Then
                Using p As New Pen(border)
                    g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
            End If

            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
