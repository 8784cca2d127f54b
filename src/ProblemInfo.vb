''' <summary>
''' State shared by every operator of one solve. Some operators change the flags while they work;
''' clone gives a nested solve its own copy.
''' </summary>
Public Class ProblemInfo
    Private _pName As basEffects.ProductName = ProductInfo
    Public isStepByStepTest As Boolean = False
    Public canConvertNumberToRadical As Boolean = False
    Public originalIntegral As String = ""
    Public replacedDoubleAngle As Boolean = False
    Public insertedDoubleAngle As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The product; callers read it without checking for Nothing, so Nothing (a Subject made
    ''' without product, Problem.New) stands for the running product.
    ''' </summary>
    Public Property pName() As basEffects.ProductName
        Get
            Return _pName
        End Get
        Set(ByVal Value As basEffects.ProductName)
            If Value Is Nothing Then _pName = ProductInfo Else _pName = Value
        End Set
    End Property

    ''' <summary>
    ''' A member-wise copy. With keepTestMode False the copy is not in step-by-step test mode.
    ''' </summary>
    Public Function clone(ByVal keepTestMode As Boolean) As ProblemInfo
        Dim newInfo As ProblemInfo = CType(MemberwiseClone(), ProblemInfo)
        If Not keepTestMode Then newInfo.isStepByStepTest = False
        Return newInfo
    End Function
End Class
