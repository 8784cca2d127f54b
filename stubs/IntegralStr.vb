' Stand-in: calculus edition's integral text class; not part of Algebra 2.
''' <summary>
''' Integral holder: integration variable, limits, constant front term and integrand. The
''' calculus engine that parses and writes integrals is not part of this edition.
''' </summary>
Public Class IntegralStr

    Private _text As String = ""
    Private _integrand As ComplexPolyStr

    Public Property var() As String
    Public Property rangeLow() As ExprStr
    Public Property rangeHigh() As ExprStr
    Public Property frontTerm() As ExprStr

    Public ReadOnly Property str() As String
        Get
            Return _text
        End Get
    End Property

    ''' <summary>
    ''' The integrand as assigned; reading it from the integral text needs the calculus engine.
    ''' </summary>
    Public Property integrand() As ComplexPolyStr
        Get
            If _integrand Is Nothing Then Throw New NotSupportedException("Calculus engine is not part of this edition")
            Return _integrand
        End Get
        Set(ByVal value As ComplexPolyStr)
            _integrand = value
        End Set
    End Property

    ''' <summary>
    ''' The displayed integral of the given integrand with this holder's variable, limits and
    ''' front term.
    ''' </summary>
    Default Public ReadOnly Property form(ByVal integrand As String, Optional ByVal flag As Boolean = False) As String
        Get
            Throw New NotSupportedException("Calculus engine is not part of this edition")
        End Get
    End Property

    Public Function clone() As IntegralStr
        Return CType(Me.MemberwiseClone(), IntegralStr)
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
