' Stand-in: calculus edition's series (sigma notation) text class; not part of Algebra 2.
''' <summary>
''' Series holder: index variable, bounds and general term. The calculus engine that parses
''' series text is not part of this edition.
''' </summary>
Public Class SeriesStr

    Private _text As String = ""
    Private _poly As ComplexPolyStr

    Public ReadOnly Property str() As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property var() As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property lower() As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property upper() As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    ''' <summary>
    ''' The general term as assigned; reading it from the series text needs the calculus engine.
    ''' </summary>
    Public Property poly() As ComplexPolyStr
        Get
            If _poly Is Nothing Then Throw New NotSupportedException("Calculus engine is not part of this edition")
            Return _poly
        End Get
        Set(ByVal value As ComplexPolyStr)
            _poly = value
        End Set
    End Property

    Public Function evaluate(ByVal indexValue As String) As String
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    Public Function seriesSym(ByVal inner As String) As String
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
