''' <summary>
''' Holds a point "(x,y)". An empty text stands for "no point".
''' </summary>
Public Class PointStr : Inherits AlgStr

    ''' <summary>
    ''' The first coordinate.
    ''' </summary>
    Public ReadOnly Property x() As ExprStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The second coordinate.
    ''' </summary>
    Public ReadOnly Property y() As ExprStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
