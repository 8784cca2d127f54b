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
            ' The same reading as RootExprStr.beforeRoot.
            Return New RootExprStr(str).beforeRoot
        End Get
    End Property

    ''' <summary>
    ''' The text after the closing "~".
    ''' </summary>
    Public ReadOnly Property afterRoot() As String
        Get
            ' The same reading as RootExprStr.afterRoot.
            Return New RootExprStr(str).afterRoot
        End Get
    End Property

    ''' <summary>
    ''' The radicand.
    ''' </summary>
    Public ReadOnly Property insideRoot() As ComplexPolyStr
        Get
            ' The radicand without its brackets, as RootExprStr.insideRoot reads it.
            Return New ComplexPolyStr(insideRootParen)
        End Get
    End Property

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
