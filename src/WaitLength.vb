''' <summary>
''' Passed to FMsgBox as whichImage, so each value must be an index of frmDialog.ImageList1 (0-3).
''' </summary>
Public Enum WaitLength
    [Short] = 1
    [Long] = 2
End Enum
