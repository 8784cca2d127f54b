' Stand-in for the outside library FlatComboBox (assembly FlatComboBox.dll, not available here):
' FlatComboBox.FlatComboBox, a ComboBox that draws a flat one-pixel border in a colour chosen by
' FlatComboStyle (Default/Standard keep the normal look).
Namespace Global.FlatComboBox

    Public Class FlatComboBox
        Inherits System.Windows.Forms.ComboBox

        ''' <summary>Looks the combo box can take.</summary>
        Public Enum styles
            [Default]
            Standard
            Flat
            Semiflat
            Simple
            Always
            Style1
            XP
            office2003
            iOS
        End Enum

        Private Const WM_PAINT As Integer = &HF

        Private mStyle As styles = styles.Default

        Public Property FlatComboStyle() As styles
            Get
                Return mStyle
            End Get
            Set(ByVal value As styles)
                mStyle = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            Invalidate()
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg = WM_PAINT AndAlso mStyle <> styles.Default AndAlso mStyle <> styles.Standard AndAlso IsHandleCreated Then
                ' Paint a flat frame over the 3-D edge of the standard control.
                Dim edge As Color
                Select Case mStyle
                    Case styles.XP
                        edge = Color.FromArgb(127, 157, 185)
                    Case styles.office2003
                        edge = Color.FromArgb(0, 45, 150)
                    Case styles.iOS
                        edge = Color.FromArgb(170, 170, 170)
                    Case Else
                        edge = If(Focused OrElse ClientRectangle.Contains(PointToClient(Control.MousePosition)), _
                                  SystemColors.Highlight, SystemColors.ControlDark)
                End Select
                Dim r As Rectangle = ClientRectangle
                If r.Width < 2 OrElse r.Height < 2 Then Exit Sub
                Using g As Graphics = Graphics.FromHwnd(Handle), p As New Pen(edge), inside As New Pen(BackColor)
                    g.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1)
                    g.DrawRectangle(inside, 1, 1, r.Width - 3, r.Height - 3)
                End Using
            End If
        End Sub

    End Class

End Namespace
