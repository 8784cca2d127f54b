''' <summary>
''' Operations that every expression and polynomial operator offers. Each member returns the steps
''' of the operation; an empty StepHolder means there was nothing to do.
''' </summary>
Public Interface IOperations
    ''' <summary>
    ''' The steps of the operation come back as a StepHolder, which callers pass on, merge into
    ''' larger answers or check for emptiness.
    ''' </summary>
    Function factor() As StepHolder
    Function simplify() As StepHolder
    Function simplifyForLimit(ByVal var As String) As StepHolder
    Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
    ''' <summary>
    ''' The ImplicitInfo argument carries the implicit-differentiation settings, including the
    ''' letter that stands for dy/dx; IPolyOperations adds an overload of this member that also
    ''' takes a noFirstStep flag.
    ''' </summary>
    Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder
    Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder
    Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
    Function removeExtraParen() As StepHolder
    Function reduce() As StepHolder
    ''' <summary>
    ''' forceArrange defaults to False when a caller omits it, as do valOnly of getGCF and
    ''' dontTakeRoot of completeTheSquare.
    ''' </summary>
    Function simplifyInside(Optional ByVal forceArrange As Boolean = False) As StepHolder
    Function convertToExp() As StepHolder
    Function implicitDerivative(ByVal implicit As ImplicitInfo) As StepHolder
    Function simplifyPolyOper(ByVal noReorder As Boolean) As StepHolder
    ''' <summary>
    ''' The only property in this interface, read and written as a Boolean, while every other member
    ''' returns a StepHolder.
    ''' </summary>
    Property dontSimplifyTerms() As Boolean
    Function identifyDegree(ByVal var As String) As StepHolder
    Function getGCF(Optional ByVal valOnly As Boolean = False) As StepHolder
    Function checkIndeterminate(ByVal str As String) As StepHolder
    Function inverseLimit(ByVal lim As String, ByVal var As String) As StepHolder
    Function sumDifference() As StepHolder
    Function checkForPythagIdentity() As StepHolder
    Function multiplyOutExpr(ByVal numOnly As Boolean, ByVal denOnly As Boolean) As StepHolder
    Function subInPhy() As StepHolder
    Function synDiv() As StepHolder
    Function completeTheSquare(Optional ByVal dontTakeRoot As Boolean = False) As StepHolder
End Interface
