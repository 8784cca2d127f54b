''' <summary>
''' Module imported by EquationOper.Quadratic.vb. Nothing in it is used.
''' </summary>
Public Module changeRational
End Module
