''' <summary>
''' Holds a single log term "front@log[base marks][^power^](inside)&amp;". The base stands between
''' the marks ChrW(2) and ChrW(3); ln is written as log with base e. The argument, power and
''' brackets come from TrigTermStr.
''' </summary>
Public Class LogTermStr : Inherits TrigTermStr

    ''' <summary>
    ''' The base between the marks; "" for a plain log (base 10), "e" for ln.
    ''' </summary>
    Public ReadOnly Property base() As String
        Get
            Dim marked As String = baseWithMarks
            If marked = "" Then Return ""
            Return marked.Substring(1, marked.Length - 2)
        End Get
    End Property

    ''' <summary>
    ''' ChrW(2) &amp; base &amp; ChrW(3), or "" when there is no base.
    ''' </summary>
    Public ReadOnly Property baseWithMarks() As String
        Get
            Dim pos As Integer = str.IndexOf("log" & ChrW(2))
            If pos < 0 Then Return ""
            Dim closeBase As Integer = str.IndexOf(ChrW(3), pos)
            If closeBase < 0 Then Return ""
            Return str.Substring(pos + 3, closeBase - pos - 2)
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
