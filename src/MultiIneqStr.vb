''' <summary>
''' Holds a compound inequality "left REL1 center REL2 right", e.g. "-2&lt;x&lt;=5". For a simple
''' relation equal2 is "".
''' </summary>
Public Class MultiIneqStr : Inherits AlgStr

    Public ReadOnly Property leftside() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property center() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The first relation sign, "" when there is none.
    ''' </summary>
    Public ReadOnly Property equal1() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The second relation sign; "" means the text is not a compound inequality.
    ''' </summary>
    Public ReadOnly Property equal2() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' equal2 mirrored ("&lt;" and "&gt;" exchange).
    ''' </summary>
    Public Function flipEqual2() As String
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
