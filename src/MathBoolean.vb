''' <summary>
''' A toggle flag for paired marks (^...^, |...|, ~...~) in the text scanners. Starts False.
''' </summary>
Public Class MathBoolean

    Private _val As Boolean

    Public Property val() As Boolean
        Get
            Return _val
        End Get
        Set(ByVal value As Boolean)
            _val = value
        End Set
    End Property

    ''' <summary>
    ''' Toggles val.
    ''' </summary>
    Public Sub reverseBoolean()
        _val = Not _val
    End Sub

    Public Sub New()
    End Sub

End Class
