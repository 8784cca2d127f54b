''' <summary>
''' One character of math text with tests for its role (operator, bracket, root mark, exponent
''' caret ...). An empty MathChar holds "" and every test is False. MathString derives from it, so
''' the same tests can be asked of a whole text.
''' </summary>
Public Class MathChar

    Protected _str As String = ""

    ''' <summary>
    ''' The wrapped character (for a MathString the whole text).
    ''' </summary>
    Public Property str() As String
        Get
            Return _str
        End Get
        Set(ByVal value As String)
            _str = value
        End Set
    End Property

    ''' <summary>
    ''' Number of non-overlapping occurrences of s in the text.
    ''' </summary>
    Public Function charCount(ByVal s As String) As Integer
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is the absolute-value bar "|".
    ''' </summary>
    Public Function isAbs() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is ")" or "]".
    ''' </summary>
    Public Function isCloseParen() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is "&amp;" (closes a function group).
    ''' </summary>
    Public Function isCloseSpecial() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is the division sign "{".
    ''' </summary>
    Public Function isDivision() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is a relation sign ("=", "&lt;", "&gt;").
    ''' </summary>
    Public Function isEqual() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is "^".
    ''' </summary>
    Public Function isExponent() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is a digit or a decimal point (for a MathString: the whole text is a number).
    ''' </summary>
    Public Function IsNumeric() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is "(" or "[".
    ''' </summary>
    Public Function isOpenParen() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is "@" (opens a function group such as "@sin(x)&amp;").
    ''' </summary>
    Public Function isOpenSpecial() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is a term operator: "+", "-" or "*".
    ''' </summary>
    Public Function isOperator() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is "+" or "-".
    ''' </summary>
    Public Function ispm() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is the root mark "~".
    ''' </summary>
    Public Function isRoot() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is the scientific-notation marker "E".
    ''' </summary>
    Public Function isScientifc() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the character is a variable letter.
    ''' </summary>
    Public Function isVariable() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal ch As String)
        If ch Is Nothing Then ch = ""
        _str = ch
    End Sub

    Public Sub New()
    End Sub

End Class
