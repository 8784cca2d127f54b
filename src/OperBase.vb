''' <summary>
''' Base of every operator that is used through IOperations or IPolyOperations. It implements
''' every interface member privately, so that a subclass implements only the members it has and
''' restates Implements IOperations for them; the others fall back to the defaults here.
''' </summary>
Public MustInherit Class OperBase
    Implements IPolyOperations

    Private _dontSimplifyTerms As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Substitutes val for the variable var in str. The last step is the substituted expression,
    ''' not yet simplified.
    ''' </summary>
    Public Function evaluate(ByVal str As MathString, ByVal var As String, ByVal val As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    Private Property IOperations_dontSimplifyTerms() As Boolean Implements IOperations.dontSimplifyTerms
        Get
            Return _dontSimplifyTerms
        End Get
        Set(ByVal Value As Boolean)
            _dontSimplifyTerms = Value
        End Set
    End Property

    Private Function IOperations_factor() As StepHolder Implements IOperations.factor
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_simplify() As StepHolder Implements IOperations.simplify
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_removeExtraParen() As StepHolder Implements IOperations.removeExtraParen
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_reduce() As StepHolder Implements IOperations.reduce
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_simplifyInside(Optional ByVal forceArrange As Boolean = False) As StepHolder Implements IOperations.simplifyInside
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_convertToExp() As StepHolder Implements IOperations.convertToExp
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_implicitDerivative(ByVal implicit As ImplicitInfo) As StepHolder Implements IOperations.implicitDerivative
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_simplifyPolyOper(ByVal noReorder As Boolean) As StepHolder Implements IOperations.simplifyPolyOper
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_identifyDegree(ByVal var As String) As StepHolder Implements IOperations.identifyDegree
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_getGCF(Optional ByVal valOnly As Boolean = False) As StepHolder Implements IOperations.getGCF
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_checkIndeterminate(ByVal str As String) As StepHolder Implements IOperations.checkIndeterminate
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_inverseLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.inverseLimit
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_sumDifference() As StepHolder Implements IOperations.sumDifference
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_checkForPythagIdentity() As StepHolder Implements IOperations.checkForPythagIdentity
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_multiplyOutExpr(ByVal numOnly As Boolean, ByVal denOnly As Boolean) As StepHolder Implements IOperations.multiplyOutExpr
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_subInPhy() As StepHolder Implements IOperations.subInPhy
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_synDiv() As StepHolder Implements IOperations.synDiv
        Throw New NotImplementedException()
    End Function

    Private Function IOperations_completeTheSquare(Optional ByVal dontTakeRoot As Boolean = False) As StepHolder Implements IOperations.completeTheSquare
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_multiply() As StepHolder Implements IPolyOperations.multiply
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.derivative
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_derivativeEach(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.derivativeEach
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_nthDerivative(ByVal n As Integer, ByVal var As String, ByVal usedName As ArrayList, ByVal implicit As ImplicitInfo, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.nthDerivative
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_combineToSingle() As StepHolder Implements IPolyOperations.combineToSingle
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_findLCM() As StepHolder Implements IPolyOperations.findLCM
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_findDegree(ByVal var As String) As StepHolder Implements IPolyOperations.findDegree
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_integrateEach(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IPolyOperations.integrateEach
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_createComposite() As StepHolder Implements IPolyOperations.createComposite
        Throw New NotImplementedException()
    End Function

    Private Function IPolyOperations_multiplyOutEach() As StepHolder Implements IPolyOperations.multiplyOutEach
        Throw New NotImplementedException()
    End Function

End Class
