''' <summary>
''' Module imported by EquationOper.PlusMinus.vb. Nothing in it is used.
''' </summary>
Public Module Constants
End Module
