''' <summary>
''' Places RootTermOper under OperBase, which supplies the IOperations members that RootTermOper does not implement.
''' </summary>
Partial Public Class RootTermOper
    Inherits OperBase
End Class
