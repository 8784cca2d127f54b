' Simplifies an expression holding one pair of absolute-value bars. The constructor parses it into
' the text before the bars, the text inside them and the text after them. simplify first
' simplifies the inside on its own through PolyOper. It then re-parses the result into cAbsTxt and
' passes the updated pieces to the inherited removeAbs. simplifyForLimit reuses simplify, while
' factor, evaluateLimit, derivative and checkConvergent return a new empty StepHolder.
Partial Public Class AbsExprOper
    Inherits AbsOperBase
    Implements IOperations
    Private cAbsTxt As AbsExprStr
    Private probInfo As ProblemInfo

    Public Function factor() As StepHolder Implements IOperations.factor
        Dim aStep As StepHolder = New StepHolder(Nothing)
        Return aStep
    End Function
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim aStep As StepHolder = New StepHolder(Nothing)

        ' simplifyInside replaces cAbsTxt, so the arguments read on the next line are the
        ' simplified pieces rather than the ones parsed by the constructor.
        aStep.merge(simplifyInside())
        aStep.merge(removeAbs(cAbsTxt.insideAbs, cAbsTxt.beforeAbs, cAbsTxt.afterAbs))

        Return aStep

    End Function
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep
    End Function
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As System.Collections.ArrayList) As StepHolder Implements IOperations.derivative
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep
    End Function

    Public Function simplifyInside() As StepHolder
        Dim aStep As StepHolder = New StepHolder(Nothing)
        Dim result As String

        Dim simplifiedInside As StepHolder = New StepHolder(Nothing)
        ' The prefix ends with the opening bar and the suffix starts with the closing bar, so
        ' together they rebuild the full expression around the inside text.
        result = cAbsTxt.beforeAbs & "|"
        aStep.startPoly = result
        aStep.endPoly = "|" & cAbsTxt.afterAbs

        Dim op As PolyOper = New PolyOper(cAbsTxt.insideAbs.str, probInfo)

        simplifiedInside = op.simplify

        aStep.merge(simplifiedInside)

        ' An empty last step means the inner simplification recorded nothing, so the parsed pieces
        ' are kept as they were.
        If aStep.last = "" Then

        Else
            cAbsTxt = New AbsExprStr(aStep.last)
        End If

        Return aStep
    End Function
    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo)
        probInfo = pInfo

        cAbsTxt = New AbsExprStr(initStr)
        ' The raw input is stored as the initial string after parsing.
        cAbsTxt.initStr.str = initStr
    End Sub
    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep
    End Function

    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate

    End Function
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim aStep As StepHolder = New StepHolder(Nothing)

        aStep.merge(simplify)

        Return aStep
    End Function

End Class
