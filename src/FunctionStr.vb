''' <summary>
''' Holds a function definition "f(x)=expr" (internally with the function tag "&lt;O&gt;f,x&lt;o&gt;").
''' </summary>
Public Class FunctionStr : Inherits AlgStr

    ''' <summary>
    ''' The function name, e.g. "f".
    ''' </summary>
    Public ReadOnly Property funcName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The independent variable, e.g. "x".
    ''' </summary>
    Public ReadOnly Property var() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The "f(x)" side.
    ''' </summary>
    Public ReadOnly Property leftSide() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The defining expression.
    ''' </summary>
    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
