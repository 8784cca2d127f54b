''' <summary>
''' Numeric roots of a polynomial equation in one variable.
''' </summary>
Public Class PolyRootFinder
    Private _equation As String

    Public Sub New(ByVal equation As String)
        _equation = equation
    End Sub

    ''' <summary>
    ''' All roots by the Durand-Kerner iteration, as an ArrayList of ComplexNumber.
    ''' </summary>
    Public Function durandKerner() As ArrayList
        Throw New NotImplementedException()
    End Function
End Class
