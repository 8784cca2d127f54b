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
            If value Is Nothing Then value = ""
            _str = value
        End Set
    End Property

    ''' <summary>
    ''' Number of non-overlapping occurrences of s in the text.
    ''' </summary>
    Public Function charCount(ByVal s As String) As Integer
        If s = "" Or _str = "" Then Return 0
        Dim count As Integer
        Dim pos As Integer = _str.IndexOf(s, StringComparison.Ordinal)
        Do While pos >= 0
            count += 1
            pos = _str.IndexOf(s, pos + s.Length, StringComparison.Ordinal)
        Loop
        Return count
    End Function

    ''' <summary>
    ''' True when the character is the absolute-value bar "|".
    ''' </summary>
    Public Function isAbs() As Boolean
        Return _str = "|"
    End Function

    ''' <summary>
    ''' True when the character is ")" or "]".
    ''' </summary>
    Public Function isCloseParen() As Boolean
        Return _str = ")" Or _str = "]"
    End Function

    ''' <summary>
    ''' True when the character is "&amp;" (closes a function group).
    ''' </summary>
    Public Function isCloseSpecial() As Boolean
        Return _str = "&"
    End Function

    ''' <summary>
    ''' True when the character is the division sign "{".
    ''' </summary>
    Public Function isDivision() As Boolean
        Return _str = "{"
    End Function

    ''' <summary>
    ''' True when the character is a relation sign ("=", "&lt;", "&gt;").
    ''' </summary>
    Public Function isEqual() As Boolean
        Return _str = "=" Or _str = "<" Or _str = ">"
    End Function

    ''' <summary>
    ''' True when the character is "^".
    ''' </summary>
    Public Function isExponent() As Boolean
        Return _str = "^"
    End Function

    ''' <summary>
    ''' True when the character is a digit or a decimal point (for a MathString: the whole text is a number).
    ''' </summary>
    Public Function IsNumeric() As Boolean
        ' A single character is a digit or the decimal point; a longer text must read as a number.
        If _str.Length = 1 Then Return Char.IsDigit(_str.Chars(0)) Or _str = "."
        Return _str <> "" AndAlso Microsoft.VisualBasic.IsNumeric(_str)
    End Function

    ''' <summary>
    ''' True when the character is "(" or "[".
    ''' </summary>
    Public Function isOpenParen() As Boolean
        Return _str = "(" Or _str = "["
    End Function

    ''' <summary>
    ''' True when the character is "@" (opens a function group such as "@sin(x)&amp;").
    ''' </summary>
    Public Function isOpenSpecial() As Boolean
        Return _str = "@"
    End Function

    ''' <summary>
    ''' True when the character is a term operator: "+", "-" or "*".
    ''' </summary>
    Public Function isOperator() As Boolean
        Return _str = "+" Or _str = "-" Or _str = "*"
    End Function

    ''' <summary>
    ''' True when the character is "+" or "-".
    ''' </summary>
    Public Function ispm() As Boolean
        Return _str = "+" Or _str = "-"
    End Function

    ''' <summary>
    ''' True when the character is the root mark "~".
    ''' </summary>
    Public Function isRoot() As Boolean
        Return _str = "~"
    End Function

    ''' <summary>
    ''' True when the character is the scientific-notation marker "E".
    ''' </summary>
    Public Function isScientifc() As Boolean
        Return _str = "E"
    End Function

    ''' <summary>
    ''' True when the character is a variable letter.
    ''' </summary>
    Public Function isVariable() As Boolean
        ' Letters, the pi sign "`", theta (ChrW(7)) and the StepReplacer placeholders stand for variables.
        If _str.Length <> 1 Then Return False
        Return Char.IsLetter(_str.Chars(0)) Or _str = "`" Or _str = ChrW(7) _
            Or (StepReplacer.TRIG_SUB_VARS & StepReplacer.ROOT_SUB_VARS & StepReplacer.OTHER_SUB_VARS).IndexOf(_str.Chars(0)) >= 0
    End Function

    Public Sub New(ByVal ch As String)
        If ch Is Nothing Then ch = ""
        _str = ch
    End Sub

    Public Sub New()
    End Sub

End Class
