' Stand-in: finance edition's finance-input text class; not part of Algebra 2.
''' <summary>
''' Finance input with its quantities (rate, time, principal, present and future value). The
''' finance engine that reads them is not part of this edition.
''' </summary>
Public Class FinanceStr

    ''' <summary>
    ''' One quantity of the input; val is "" when the quantity is not given.
    ''' </summary>
    Public Class FinanceValue
        Public val As String = ""
    End Class

    Private _text As String = ""

    Public Function valid() As Boolean
        Return False ' no finance input is valid in this edition
    End Function

    Public ReadOnly Property rate() As FinanceValue
        Get
            Throw New NotSupportedException("Finance engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property time() As FinanceValue
        Get
            Throw New NotSupportedException("Finance engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property principal() As FinanceValue
        Get
            Throw New NotSupportedException("Finance engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property presentValue() As FinanceValue
        Get
            Throw New NotSupportedException("Finance engine is not part of this edition")
        End Get
    End Property

    Public ReadOnly Property futureValue() As FinanceValue
        Get
            Throw New NotSupportedException("Finance engine is not part of this edition")
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        If inTxt IsNot Nothing Then _text = inTxt
    End Sub

End Class
