''' <summary>
''' Base of EquationOper (see EquationOper.SlopeIntercept.vb). It places EquationOper under OperBase, so that an
''' EquationOper can be used through IOperations (SimplePolyOper.checkBounds calls
''' completeTheSquare that way).
''' </summary>
Public MustInherit Class RightTriangle
    Inherits OperBase

    Public Sub New()
    End Sub
End Class
