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
        Dim keyList As New ArrayList(Keys)
        Dim valueList As New ArrayList(Values)
        Dim valueArr() As Object = valueList.ToArray
        Dim keyArr() As Object = keyList.ToArray
        Array.Sort(valueArr, keyArr)
        If descending Then Array.Reverse(keyArr)
        Return New ArrayList(keyArr)
    End Function

    ''' <summary>
    ''' The key that holds the value val.
    ''' </summary>
    Public Function getKeyForVal(ByVal val As Object) As String
        For Each key As Object In Keys
            If CStr(Item(key)) = CStr(val) Then Return CStr(key)
        Next
        Return ""
    End Function

    Public Function getRandomKey() As String
        Dim keyList As New ArrayList(Keys)
        If keyList.Count = 0 Then Return ""
        Return CStr(keyList(New Random().Next(keyList.Count)))
    End Function
End Class
