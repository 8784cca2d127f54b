''' <summary>
''' Places SimplePolyOper under OperBase, which supplies the IOperations members that
''' SimplePolyOper does not implement.
''' </summary>
Partial Public Class SimplePolyOper
    Inherits OperBase
End Class
