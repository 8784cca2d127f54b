''' <summary>
''' Information for implicit differentiation, passed along every derivative call.
''' </summary>
Public Class ImplicitInfo
    Public isImplicitProb As Boolean = False
    Public functionVar As String = ""
    Public respectToVar As String = ""
    ''' <summary>
    ''' The letter that stands for dy/dx.
    ''' </summary>
    Public subVar As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A member-wise copy that the caller can change without touching this one.
    ''' </summary>
    Public Function clone() As ImplicitInfo
        Return CType(MemberwiseClone(), ImplicitInfo)
    End Function
End Class
