''' <summary>
''' One radical term "coef~;index;(radicand)~rest" (RootBase supplies the index and radicand
''' queries).
''' </summary>
Public Class RootTermStr
    Inherits RootBase

    ''' <summary>
    ''' The coefficient text before the first top-level "~".
    ''' </summary>
    Public ReadOnly Property beforeRoot() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The text after the closing "~".
    ''' </summary>
    Public ReadOnly Property afterRoot() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The radicand.
    ''' </summary>
    Public ReadOnly Property insideRoot() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
