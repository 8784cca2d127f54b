Imports System.Runtime.CompilerServices

''' <summary>
''' clsFprint.Symbols.vb and clsFprint.Matrix.vb, which import this, draw its symbols with Single and Double arithmetic mixed, such as
''' Y + Height / 1.35. These take such Double coordinates to the Single overloads of Graphics.
''' </summary>
Namespace FprintDrawing

    Public Module basDrawing

        <Extension()> Public Sub DrawLine(ByVal gr As Graphics, ByVal pn As Pen, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            gr.DrawLine(pn, CSng(x1), CSng(y1), CSng(x2), CSng(y2))
        End Sub

        <Extension()> Public Sub DrawEllipse(ByVal gr As Graphics, ByVal pn As Pen, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
            gr.DrawEllipse(pn, CSng(x), CSng(y), CSng(width), CSng(height))
        End Sub

        <Extension()> Public Sub DrawArc(ByVal gr As Graphics, ByVal pn As Pen, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double, ByVal startAngle As Double, ByVal sweepAngle As Double)
            gr.DrawArc(pn, CSng(x), CSng(y), CSng(width), CSng(height), CSng(startAngle), CSng(sweepAngle))
        End Sub

    End Module

End Namespace
