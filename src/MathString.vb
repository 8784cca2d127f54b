''' <summary>
''' A whole math text in the internal notation, with the text queries the scanners and the string
''' classes need (numerator/denominator split, leading sign, safe substring ...). It derives from
''' MathChar, so str is the whole text and the character tests apply to it too.
''' </summary>
Public Class MathString
    Inherits MathChar

    ''' <summary>
    ''' The text with a "+" in front unless it already starts with "+", "-" or "*".
    ''' </summary>
    Public Function addplus() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The text without one leading "+" ("+3x" gives "3x").
    ''' </summary>
    Public Function replaceFrontPlus() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The text before the first top-level "/" or "{", sign kept, fraction marks removed.
    ''' </summary>
    Public Function getNumerator() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The text after the first top-level "/" or "{"; "" when the text is not a fraction.
    ''' </summary>
    Public Function getDenominator() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a decimal point.
    ''' </summary>
    Public Function hasDecimal() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains "=".
    ''' </summary>
    Public Function hasEqual() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains an exponent "^".
    ''' </summary>
    Public Function hasExponent() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains the imaginary unit i.
    ''' </summary>
    Public Function hasImag() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a root mark "~".
    ''' </summary>
    Public Function hasRoot() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains any variable, or the variable var (as AlgStr.hasVariable).
    ''' </summary>
    Public Function hasVariable(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' hasVariable that ignores the named constants.
    ''' </summary>
    Public Function hasVariableNoConst() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text is an equation or inequality (a relation sign at top level).
    ''' </summary>
    Public Function isEquation() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text starts with "-".
    ''' </summary>
    Public Function isNegative() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Substring that does not throw when start or length run past the end of the text.
    ''' </summary>
    Public Function subString(ByVal start As Integer, ByVal length As Integer) As String
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
