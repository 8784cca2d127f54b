''' <summary>
''' Holds a function definition "f(x)=expr" (internally with the function tag "&lt;O&gt;f,x&lt;o&gt;").
''' The sides are split at the relation sign as in EquationStr.
''' </summary>
Public Class FunctionStr : Inherits AlgStr

    ''' <summary>
    ''' The function name, e.g. "f".
    ''' </summary>
    Public ReadOnly Property funcName() As String
        Get
            Dim tag As Integer = str.IndexOf("<O>")
            If tag >= 0 Then
                Dim comma As Integer = str.IndexOf(",", tag)
                If comma > tag Then Return str.Substring(tag + 3, comma - tag - 3).Replace("+", "")
            End If
            ' Without the tag the left side is the name, as in "f(x)" or "y".
            Dim left As String = leftSide.initStr.replaceFrontPlus
            If left.IndexOf("(") > 0 Then Return left.Substring(0, left.IndexOf("("))
            Return left
        End Get
    End Property

    ''' <summary>
    ''' The independent variable, e.g. "x".
    ''' </summary>
    Public ReadOnly Property var() As String
        Get
            Dim tag As Integer = str.IndexOf("<O>")
            If tag >= 0 Then
                Dim comma As Integer = str.IndexOf(",", tag)
                ' The argument runs to the "<o>" that closes this tag; a nested tag such as
                ' "<O>f,<O>g,x<o><o>" is kept whole.
                Dim depth As Integer = 1
                Dim i As Integer = comma + 1
                Do While comma > tag And i + 2 < str.Length
                    If String.CompareOrdinal(str, i, "<O>", 0, 3) = 0 Then
                        depth += 1
                    ElseIf String.CompareOrdinal(str, i, "<o>", 0, 3) = 0 Then
                        depth -= 1
                        If depth = 0 Then Return str.Substring(comma + 1, i - comma - 1).Replace("+", "")
                    End If
                    i += 1
                Loop
            End If
            Dim left As String = leftSide.initStr.replaceFrontPlus
            If left.IndexOf("(") > 0 And left.EndsWith(")") Then
                Return left.Substring(left.IndexOf("(") + 1, left.Length - left.IndexOf("(") - 2).Replace("+", "")
            End If
            Dim vars As ArrayList = rightSide.varListNoConstants
            If vars.Count > 0 Then Return CStr(vars(0))
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The "f(x)" side.
    ''' </summary>
    Public ReadOnly Property leftSide() As ComplexPolyStr
        Get
            Return New EquationStr(str).leftSide
        End Get
    End Property

    ''' <summary>
    ''' The defining expression.
    ''' </summary>
    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            Return New EquationStr(str).rightSide
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
