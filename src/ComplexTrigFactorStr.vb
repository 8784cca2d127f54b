''' <summary>
''' Holds a product of factors of which some are trig factors; everything else comes from
''' ComplexFactorStr.
''' </summary>
Public Class ComplexTrigFactorStr : Inherits ComplexFactorStr

    ''' <summary>
    ''' The number of trig factors.
    ''' </summary>
    Public Function trigTermCount() As Integer
        Dim count As Integer
        For Each aFactor As FactorStr In getFactors()
            If aFactor.isTrigFactor Then count += 1
        Next
        Return count
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
