''' <summary>
''' Holds several entries (equations, inequalities, expressions) separated by top-level commas or
''' line breaks, e.g. "(x^2=0.075),(x=5)". A point "(1,2)" stays one entry.
''' </summary>
Public Class EquationSystemStr : Inherits AlgStr

    ''' <summary>
    ''' The i-th entry.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal i As Integer) As EquationStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Same as the default member.
    ''' </summary>
    Public Function at(ByVal i As Integer) As EquationStr
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' All entries as EquationStr items.
    ''' </summary>
    Public ReadOnly Property getAllEq() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The distinct variables over all entries.
    ''' </summary>
    Public ReadOnly Property uniqueVariables() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The colour-open marker used in the system text.
    ''' </summary>
    Public ReadOnly Property frontColor() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The colour-close marker matching frontColor.
    ''' </summary>
    Public ReadOnly Property endColor() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
