''' <summary>
''' Values of gProblemMode (frmOptions: RadioButton1 "Multi-Page" = 1, RadioButton2 "Scrolling Page" = 2).
''' </summary>
Public Enum enProblemMode
    Paper = 1
    Scrolling = 2
End Enum
