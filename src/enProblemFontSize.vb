''' <summary>
''' Values of gProblemFontSize, the index in frmOptions.PaperFontSizeCombo ("Normal", "Large").
''' Large gives the 14 point GalmevexFont, Normal 12 point.
''' </summary>
Public Enum enProblemFontSize
    Normal = 0
    Large = 1
End Enum
