''' <summary>
''' Holds one tag token and tests it against fixed three-character markers, where an uppercase
''' letter opens and its lowercase twin closes: F for fractions, E for exponents, O for functions
''' and N for new lines. isTag checks only the &lt; letter &gt; shape, and addColor wraps any text
''' in &lt;C&gt; and &lt;c&gt;.
''' </summary>
Public Class TagStr
    Dim _intxt As String

    Public Sub New(ByVal inTxt As String)
        _intxt = inTxt
    End Sub
    Public Sub New()

    End Sub
    Public Function isOpenFrac() As Boolean
        If _intxt = "<F>" Then Return True
        Return False
    End Function
    Public Function isCloseFrac() As Boolean
        If _intxt = "<f>" Then Return True
        Return False
    End Function
    Public Function isOpenExp() As Boolean
        If _intxt = "<E>" Then Return True
        Return False
    End Function
    Public Function isOpenFunc() As Boolean
        If _intxt = "<O>" Then Return True
        Return False
    End Function
    Public Function isCloseFunc() As Boolean
        If _intxt = "<o>" Then Return True
        Return False
    End Function
    Public Function isCloseExp() As Boolean
        If _intxt = "<e>" Then Return True
        Return False
    End Function
    Public Function isNewLineClose() As Boolean
        If _intxt = "<n>" Then Return True
        Return False
    End Function
    Public Function isNewLineOpen() As Boolean
        If _intxt = "<N>" Then Return True
        Return False
    End Function
    Public Function isTag() As Boolean
        ' Null or too-short text fails before any character is indexed.
        If _intxt IsNot Nothing AndAlso _intxt.Length >= 3 AndAlso _intxt(0) = "<" AndAlso _intxt(2) = ">" Then Return True
        Return False
    End Function
    Public Function addColor(ByVal inTxt As String) As String
        Return "<C>" & inTxt & "<c>"
    End Function
End Class
