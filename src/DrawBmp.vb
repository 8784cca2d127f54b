''' <summary>
''' Holds the term node types; termnodetype.noType is passed as a step detail level
''' (PolyOper.derivative).
''' </summary>
Public Class DrawBmp
    Public Enum termnodetype
        noType = 0
    End Enum
End Class
