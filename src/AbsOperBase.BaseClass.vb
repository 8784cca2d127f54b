''' <summary>
''' Places AbsOperBase under OperBase, which supplies the IOperations members that AbsOperBase does not implement.
''' </summary>
Partial Public Class AbsOperBase
    Inherits OperBase
End Class
