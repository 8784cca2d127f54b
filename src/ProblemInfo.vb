''' <summary>
''' State shared by every operator of one solve. Some operators change the flags while they work;
''' clone gives a nested solve its own copy.
''' </summary>
Public Class ProblemInfo
    ''' <summary>
    ''' The product; callers read it without checking for Nothing.
    ''' </summary>
    Public pName As basEffects.ProductName = ProductInfo
    Public isStepByStepTest As Boolean = False
    Public canConvertNumberToRadical As Boolean = False
    Public originalIntegral As String = ""
    Public replacedDoubleAngle As Boolean = False
    Public insertedDoubleAngle As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A member-wise copy. With keepTestMode False the copy is not in step-by-step test mode.
    ''' </summary>
    Public Function clone(ByVal keepTestMode As Boolean) As ProblemInfo
        Throw New NotImplementedException()
    End Function
End Class
