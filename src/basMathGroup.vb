''' <summary>
''' Imported by MathGroup.vb; nothing in it is used yet.
''' </summary>
Public Module basMathGroup
End Module
