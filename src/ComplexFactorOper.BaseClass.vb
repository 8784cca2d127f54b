''' <summary>
''' Places ComplexFactorOper under OperBase, which supplies the IOperations members that ComplexFactorOper does not implement.
''' </summary>
Partial Public Class ComplexFactorOper
    Inherits OperBase
End Class
