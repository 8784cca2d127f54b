Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

    ' The code-behind that no piece holds: tab switching, button layout, the Hide* groups and
    ' DoInsert, which hands an inserted symbol to the host window.

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Marks getTab as the selected tab and resets the others (compare frmOptions.ChangePanel).
    ''' </summary>
    Private Sub ChangePanel(ByVal getTab As Lybra.Forms.Controls.HoverGradientButton)
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Places btn in the palette grid at column col and row row.
    ''' </summary>
    Private Sub MoveButton(ByVal btn As Control, ByVal col As Integer, ByVal row As Integer)
        Throw New NotImplementedException()
    End Sub

    Private Sub HideShapes()
        Throw New NotImplementedException()
    End Sub

    Private Sub HideDocSymbols()
        Throw New NotImplementedException()
    End Sub

    Private Sub HideTrig()
        Throw New NotImplementedException()
    End Sub

    Private Sub HideCalcPrecalc()
        Throw New NotImplementedException()
    End Sub

    Private Sub HideUnionIntersection()
        Throw New NotImplementedException()
    End Sub

    Private Sub HideFunctionsLogs()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Inserts insertText into the host's input; caretOffset is where the caret lands inside the
    ''' inserted text and description is shown to the user.
    ''' </summary>
    Private Sub DoInsert(ByVal insertText As String, ByVal caretOffset As Integer, ByVal isTable As Boolean, ByVal description As String)
        Throw New NotImplementedException()
    End Sub

End Class
