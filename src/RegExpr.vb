''' <summary>
''' Module imported by PolyOper.vb. Nothing in it is used.
''' </summary>
Public Module RegExpr
End Module
