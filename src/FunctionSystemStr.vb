''' <summary>
''' Holds several function definitions.
''' </summary>
Public Class FunctionSystemStr : Inherits AlgStr

    ''' <summary>
    ''' The definition text of the named function.
    ''' </summary>
    Public Function getFunction(ByVal name As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when every entry is a function definition.
    ''' </summary>
    Public Function validInput() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
