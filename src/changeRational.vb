''' <summary>
''' Module imported by EquationOper.14.vb. Nothing in it is used.
''' </summary>
Public Module changeRational
End Module
