''' <summary>
''' ValueStr holds values such as 3, -2, a, etc. i.e.
''' it holds terms or factors that are not divisible and 
''' don't have the exponent parts. Only numeric values
''' </summary>
Public Class ValueStr
    Inherits AlgStr

    Public Overrides Function ToString() As String
        ' Returns the raw stored text, sign included.
        Return str
    End Function

    ''' <summary>
    ''' if only a single number or sign, return number. otherwise remove a leading 1.
    ''' </summary>
    ''' <returns></returns>
    Public Function ToValueRemoveOne() As ValueStr
        ' A value with an exponent is returned unchanged. Otherwise 1 becomes "+" and -1 becomes
        ' "-", so "+1" yields "+". Other values are copied as they are.
        If New ExprStr(str).initStr.hasExponent Then ' This is for the true/false yes/no exponent and not actually replacing the number 3^2!
            Return New ValueStr(str)
        ElseIf Me.ToDouble = 1 Then
            Return New ValueStr("+")
        ElseIf Me.ToDouble = -1 Then
            Return New ValueStr("-")
        Else
            Return New ValueStr(str)
        End If
    End Function

    Public Function power() As PowStr
        Dim aMath As MathChar
        Dim inPower As Boolean
        Dim insidePower As String
        Dim parenDepth As Integer

        ' Collects the text after the first top-level caret. The second top-level caret turns
        ' inPower off before it can be appended, so for "3^2^" the result is "2".
        For Each tmpChar As String In str
            aMath = New MathChar(tmpChar)
            If aMath.isOpenParen Then : parenDepth += 1
            ElseIf aMath.isCloseParen Then : parenDepth -= 1
            End If
            If aMath.isExponent And parenDepth = 0 Then ' handle ^ stuff
                If inPower Then : inPower = False
                Else : inPower = True
                End If
            End If
            If inPower Then
                ' Skips only the opening caret. insidePower starts as Nothing, which VB compares
                ' equal to "".
                If Not (insidePower = "" And tmpChar = "^") Then insidePower += tmpChar
            End If
        Next
        Return New PowStr(insidePower)
    End Function

    Public Function divisibleBy(ByVal num As Single) As String
        Dim aValue As String = ""
        ' Compares the Single quotient with its CInt rounding. For numOnly "12", a num of 4 gives
        ' "3", while 5 gives 2.4 against 2 and returns "".
        If CSng(numOnly() / num) = CInt(numOnly() / num) Then aValue = CInt(numOnly() / num)
        Return aValue
    End Function

    Public Function numOnlyNoOne() As String
        Dim aValue As String = numOnly()
        ' Turns the implied coefficient 1 into an empty string.
        If aValue = "1" Then aValue = ""
        Return aValue
    End Function

    Public Function numOnly() As String 'bad name
        Dim aValue As String = ""
        ' Keeps everything before the first "^" or "/". For "4x^2" this is "4x". An empty result
        ' becomes "1" before the front plus is handled by TermStr.
        For Each tmpChar As String In str
            If tmpChar = "^" Or tmpChar = "/" Then Exit For
            aValue &= tmpChar
        Next
        aValue = aValue.Replace("\", "") ' don't need the anti \
        If aValue = "" Then aValue = "1"
        Return New TermStr(aValue).initStr.replaceFrontPlus
    End Function


    Public Function ToDouble() As Double
        ' A bare sign stands for ±1. "!" is stripped, or else "+" is stripped, before CDbl
        ' converts the text.
        If str = "+" Then 'rename to numonly?
            Return 1
        ElseIf str = "-" Then
            Return -1
        ElseIf str.IndexOf("!") >= 0 Then
            Return CDbl(str.Replace("!", ""))
        Else
            Return CDbl(str.Replace("+", ""))
        End If
    End Function

    Public Function ToSingle() As Single
        Return CSng(str.Replace("+", ""))
    End Function

    Public ReadOnly Property isOne() As Boolean
        Get
            ' Counts "", bare "+" and any value whose part before "^" is 1 with no "/". For
            ' instance, "1^x" counts as one.
            If str = "+" Or str = "+1" Or str = "1" Or str = "" Or (numOnly() = "1" And InStr(str, "/") = 0) Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property isNegOne() As Boolean
        Get
            ' Only the literal texts "-" and "-1" count. A value such as "-1^2" does not.
            If str = "-" Or str = "-1" Then Return True
            Return False
        End Get
    End Property

    Public Function hasExp() As Boolean ' rename, there is a hasExponent somewhere
        ' InStr returns the position, and any nonzero position converts to True.
        If InStr(str, "^") Then Return True
        Return False
    End Function
    Public ReadOnly Property hasFracExp() As Boolean 'there should be a general has exponent that does the general checking...
        Get
            ' Reads the exponent through power and checks its parenthesised contents for a
            ' fraction.
            Return power.insideParen.hasFraction
        End Get
    End Property

    Public Function abs() As String
        ' A bare sign has no magnitude text, so an empty string is returned. A leading "-" is
        ' dropped with "!" kept. Otherwise only "!" is removed.
        If str = "+" Then : Return ""
        ElseIf str = "-" Then : Return ""
        ElseIf Left(str, 1) = "-" Then
            Return Right(str, str.Length - 1)
        Else
            Return str.Replace("!", "")
        End If
    End Function

    Public ReadOnly Property isZero() As Boolean
        Get
            If str = "+0" Or str = "0" Or str = "-0" Then Return True
            Return False
        End Get
    End Property

    Public Function absNoSign() As String 'rename!
        Dim aMath As New MathChar(Left(str, 1))
        ' Drops the first character only when MathChar treats it as an operator.
        If aMath.isOperator Then
            Return Right(str, str.Length - 1)
        End If
        Return str
    End Function

    Public Function isDecimal() As Boolean
        If InStr(str, ".") > 0 Then Return True
        Return False
    End Function

    Public Function ToTermStr() As TermStr
        Return New TermStr(str)
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub
    Public Sub New(ByVal val As Double)
        ' CStr formats the Double with the current culture's number format.
        MyBase.New(CStr(val))
    End Sub

End Class
