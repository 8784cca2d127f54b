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
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' ChrW(2) &amp; base &amp; ChrW(3), or "" when there is no base.
    ''' </summary>
    Public ReadOnly Property baseWithMarks() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
