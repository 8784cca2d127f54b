''' <summary>
''' Operations on a whole polynomial (a sum of expressions). The members shared with single
''' expressions come from IOperations.
''' </summary>
Public Interface IPolyOperations
    Inherits IOperations
    Function multiply() As StepHolder
    Overloads Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder
    Function derivativeEach(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder
    Function nthDerivative(ByVal n As Integer, ByVal var As String, ByVal usedName As ArrayList, ByVal implicit As ImplicitInfo, ByVal noFirstStep As Boolean) As StepHolder
    Function combineToSingle() As StepHolder
    Function findLCM() As StepHolder
    Function findDegree(ByVal var As String) As StepHolder
    Function integrateEach(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
    Function createComposite() As StepHolder
    Function multiplyOutEach() As StepHolder
End Interface
