''' <summary>
''' Module imported by EquationOper.11.vb. Nothing in it is used.
''' </summary>
Public Module LybraDebug
End Module
