''' <summary>
''' Imported by ExprStr.vb and MathGroup.vb; nothing in it is used yet.
''' </summary>
Public Module basFactorEnums
End Module
