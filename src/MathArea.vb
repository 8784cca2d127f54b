''' <summary>
''' Module imported by NormalDist.vb. Nothing in it is used.
''' </summary>
Public Module MathArea
End Module
