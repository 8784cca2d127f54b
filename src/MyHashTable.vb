''' <summary>
''' A Hashtable that can list its keys ordered by their values.
''' </summary>
Public Class MyHashTable
    Inherits Hashtable

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The keys ordered by their values, highest value first when descending is True.
    ''' </summary>
    Public Function sortValues(ByVal descending As Boolean) As ArrayList
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The key that holds the value val.
    ''' </summary>
    Public Function getKeyForVal(ByVal val As Object) As String
        Throw New NotImplementedException()
    End Function

    Public Function getRandomKey() As String
        Throw New NotImplementedException()
    End Function
End Class
