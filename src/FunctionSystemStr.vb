''' <summary>
''' Holds several function definitions ("&lt;O&gt;f,x&lt;o&gt;=...") and operations on them, such as
''' "(f+g)(x)" or "f(g(x))", separated as in EquationSystemStr.
''' </summary>
Public Class FunctionSystemStr : Inherits AlgStr

    ''' <summary>
    ''' The definition text of the named function, "" when it is not defined.
    ''' </summary>
    Public Function getFunction(ByVal name As String) As String
        For Each eq As EquationStr In New EquationSystemStr(str).getAllEq
            If isDefinition(eq) AndAlso New FunctionStr(eq.str).funcName = name Then Return eq.str
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True when every entry is a function definition or an operation on the defined functions:
    ''' an entry that uses only their names and variables, with at least one of each, as in
    ''' "(f+g)(x)". A function applied to a value, "f(3)", is not an operation on functions.
    ''' </summary>
    Public Function validInput() As Boolean
        Dim names As New ArrayList, vars As New ArrayList, others As New ArrayList
        For Each eq As EquationStr In New EquationSystemStr(str).getAllEq
            If isDefinition(eq) Then
                Dim func As New FunctionStr(eq.str)
                names.Add(func.funcName)
                vars.Add(func.var)
            Else
                others.Add(eq)
            End If
        Next
        If names.Count = 0 Then Return False
        For Each eq As EquationStr In others
            Dim usesName, usesVar As Boolean
            For Each letter As String In eq.varList
                If names.Contains(letter) Then
                    usesName = True
                ElseIf vars.Contains(letter) Then
                    usesVar = True
                Else
                    Return False
                End If
            Next
            If Not (usesName And usesVar) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when the entry defines a function: "&lt;O&gt;name,variable&lt;o&gt;=expression".
    ''' </summary>
    Private Shared Function isDefinition(ByVal eq As EquationStr) As Boolean
        If eq.equal <> "=" Then Return False
        Dim left As String = eq.leftSide.initStr.replaceFrontPlus
        If Not left.StartsWith("<O>") Or Not left.EndsWith("<o>") Then Return False
        Return New MathChar(New FunctionStr(eq.str).var).isVariable
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
