' Stand-in for the outside library Lybra.Forms.Controls (Lybra controls assembly, not available here):
' the type LybraEnums with its nested enum TextRendering, the value type of HoverGradientButton.TextQuality;
' plus a Friend painting helper shared by the three stand-in controls.
Namespace Global.Lybra.Forms.Controls

    Public NotInheritable Class LybraEnums

        Private Sub New()
        End Sub

        ''' <summary>How a control renders its text (the values the designers write).</summary>
        Public Enum TextRendering
            AntiAlias
            AntiAliased
            ClearType
            ClearTypeGridFit
            HighQuality
        End Enum

    End Class

    ' Painting helpers shared by the Lybra stand-in controls (not part of the library's public surface).
    Friend NotInheritable Class LybraPaint

        Private Sub New()
        End Sub

        ''' <summary>The GDI+ text hint that draws text in the given quality.</summary>
        Friend Shared Function ToHint(ByVal quality As LybraEnums.TextRendering) As System.Drawing.Text.TextRenderingHint
            Select Case quality
                Case LybraEnums.TextRendering.AntiAlias, LybraEnums.TextRendering.AntiAliased
                    Return System.Drawing.Text.TextRenderingHint.AntiAlias
                Case LybraEnums.TextRendering.ClearType, LybraEnums.TextRendering.ClearTypeGridFit
                    Return System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
                Case Else
                    Return System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
            End Select
        End Function

        ''' <summary>A StringFormat that places text in a rectangle the way a ContentAlignment says.</summary>
        Friend Shared Function FormatFor(ByVal align As ContentAlignment) As StringFormat
            Dim sf As New StringFormat()
            Select Case align
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    sf.Alignment = StringAlignment.Near
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    sf.Alignment = StringAlignment.Center
                Case Else
                    sf.Alignment = StringAlignment.Far
            End Select
            Select Case align
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    sf.LineAlignment = StringAlignment.Near
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    sf.LineAlignment = StringAlignment.Center
                Case Else
                    sf.LineAlignment = StringAlignment.Far
            End Select
            Return sf
        End Function

        ''' <summary>Fills a rectangle with a linear gradient (nothing for an empty rectangle).</summary>
        Friend Shared Sub FillGradient(ByVal g As Graphics, ByVal r As Rectangle, ByVal c1 As Color, ByVal c2 As Color, ByVal mode As System.Drawing.Drawing2D.LinearGradientMode)
            If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
            Using br As New System.Drawing.Drawing2D.LinearGradientBrush(r, c1, c2, mode)
                g.FillRectangle(br, r)
            End Using
        End Sub

    End Class

End Namespace
