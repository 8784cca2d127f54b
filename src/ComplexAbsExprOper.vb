' Simplifies one absolute value whose inside may hold complex terms. simplify first simplifies the
' inside with PolyOper and re-parses the result into cAbsTxt. It then takes one of two paths. When
' the inside has an imaginary part, modulus rewrites the bars as the square root of real part
' squared plus imaginary part squared. Otherwise removeNeg and the inherited removeAbs strip the
' bars. Either way, the last step text goes through a final ComplexExprOper simplification.
Partial Public Class ComplexAbsExprOper
    Inherits AbsOperBase
    Implements IOperations
    Private cAbsTxt As ComplexAbsExprStr
    Private probInfo As ProblemInfo
    Public Function factor() As StepHolder Implements IOperations.factor
        Dim aStep As StepHolder = New StepHolder(Nothing)
        Return aStep
    End Function
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep
    End Function
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim aStep As StepHolder = New StepHolder(Nothing)

        aStep.merge(simplifyInside())

        ' This test runs after simplifyInside, so it sees the simplified inside.
        If cAbsTxt.insideAbs.hasImag And cAbsTxt.insideAbs.numberOfTerms Then
            aStep.merge(modulus())
        Else
            aStep.merge(removeNeg())
            aStep.merge(removeAbs(cAbsTxt.insideAbs, cAbsTxt.beforeAbs, cAbsTxt.afterAbs))
        End If

        ' The last step is simplified again whichever branch ran, with every one of the eleven
        ' flags passed as False.
        aStep.merge(New ComplexExprOper(aStep.last, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplify)

        Return aStep

    End Function
    ''' <summary>
    ''' Adds a step only when the inside is a single negative term, showing that term's absolute
    ''' value between the bars. cAbsTxt is not updated here, so the removeAbs call that follows
    ''' still receives the inside as it was before this step.
    ''' </summary>
    Function removeNeg() As StepHolder
        Dim aStep As StepHolder = New StepHolder(Nothing)
        If cAbsTxt.insideAbs.numberOfTerms = 1 Then
            If cAbsTxt.insideAbs.getExpr(0).isNegative Then
                Dim newDisplay As String = cAbsTxt.beforeAbs & "|" & cAbsTxt.insideAbs.getExpr(0).abs & "|" & cAbsTxt.afterAbs
                aStep.add(newDisplay, "Remove the factor of #-1# from the single term inside the absolute value.", 2, "", "", False, False, False)
            End If
        End If
        Return aStep

    End Function
    ''' <summary>
    ''' Splits the inside terms into a real sum and an imaginary coefficient sum, then builds the
    ''' root text between the ~( and )~ markers, squares each part with ^+2^, and simplifies the
    ''' result with PolyOper.
    ''' </summary>
    Function modulus() As StepHolder
        Dim imagPart As String
        Dim realPart As String
        Dim rPart As PolyStr
        Dim iPart As PolyStr
        Dim aStep As StepHolder = New StepHolder(Nothing)

        For Each term As ComplexExprStr In cAbsTxt.insideAbs.getExprAll
            Dim eTemp As ExprStr = New ExprStr(term.str)
            If eTemp.hasImag Then
                ' For a term containing i, only what remains after removing the i is added, so the
                ' imaginary part is collected as a coefficient sum.
                imagPart += eTemp.getExprExceptVar(CStr("i"))
            Else
                realPart += eTemp.str
            End If
        Next
        ' A part that is only a sign stands for a coefficient of 1, for example "-" becomes "-1"
        ' so that it can be squared.
        If imagPart = "+" Then imagPart = "+1"
        If imagPart = "-" Then imagPart = "-1"
        If realPart = "+" Then realPart = "+1"
        If realPart = "-" Then realPart = "-1"
        ' A purely imaginary number has a real part of 0.
        If realPart = "" Then realPart = "+0"
        rPart = New PolyStr(realPart)
        iPart = New PolyStr(imagPart)
        Dim result As String = "~("

        ' A part with several terms, a fraction, a root or a leading negative is put in
        ' parentheses before squaring. For example, real "-2" and imaginary "-1" give
        ' "~(+(-2)^+2^+(-1)^+2^)~".
        If rPart.numberOfTerms > 1 Or rPart.hasFraction Or rPart.hasRoot Or (rPart.getExpr(0).isNegative) Then
            result += "+(" & realPart & ")^+2^"
        Else
            result += New ExprStr(realPart & "^+2^").addplus
        End If
        If imagPart = "+" Then imagPart = "+1"

        If iPart.numberOfTerms > 1 Or iPart.hasFraction Or iPart.hasRoot Or (iPart.getExpr(0).isNegative) Then
            result += "+(" & imagPart & ")^+2^"
        Else
            result += New ExprStr(imagPart & "^+2^").addplus
        End If

        result += ")~"
        ' When text follows the bars, the root is wrapped in parentheses so that the trailing text
        ' applies to the whole modulus.
        If cAbsTxt.afterAbs <> "" Then
            result = "(" & result & ")" & cAbsTxt.afterAbs
        End If
        result = cAbsTxt.beforeAbs & result
        aStep.add(result, "The modulus of a complex number is the square root of the sum of the real portion squared plus the imaginary portion squared.", 2, "", "", False, False, False)
        Dim op As PolyOper = New PolyOper(result, probInfo)
        Dim simp As StepHolder = op.simplify
        ' The inner simplification steps are pushed down to detail level 3. The final step is then
        ' relabelled "Simplify the modulus." at levels 2 and 1, so that coarser views show only
        ' the result.
        simp.changeDetailLevel(3, False)
        simp.changeDetailLevelLastStep(2, "Simplify the modulus.")
        simp.changeDetailLevelLastStep(1, "Simplify the modulus.")
        aStep.merge(simp)
        ' The simplified modulus becomes the current expression for anything that reads cAbsTxt
        ' afterwards.
        cAbsTxt = New ComplexAbsExprStr(aStep.last)
        Return aStep
    End Function


    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep
    End Function
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As System.Collections.ArrayList) As StepHolder Implements IOperations.derivative
        Dim aStep As StepHolder = New StepHolder(Nothing)
        ' The whole expression is differentiated, the bars and the text around them included.
        Dim op As PolyOper = New PolyOper(cAbsTxt.str, probInfo)

        aStep.merge(op.derivative(var, implicit, usedName))

        Return aStep
    End Function
   
    Public Function simplifyInside() As StepHolder
        Dim aStep As StepHolder = New StepHolder(Nothing)
        Dim result As String

        Dim simplifiedInside As StepHolder = New StepHolder(Nothing)
        result = cAbsTxt.beforeAbs & "|"
        aStep.startPoly = result
        aStep.endPoly = "|" & cAbsTxt.afterAbs

        Dim op As PolyOper = New PolyOper(cAbsTxt.insideAbs.str, probInfo)

        simplifiedInside = op.simplify

        aStep.merge(simplifiedInside)

        If aStep.last = "" Then

        Else
            cAbsTxt = New ComplexAbsExprStr(aStep.last)
        End If

        Return aStep
    End Function
    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo)
        probInfo = pInfo

        cAbsTxt = New ComplexAbsExprStr(initStr)
        cAbsTxt.initStr.str = initStr
    End Sub
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate

    End Function

    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim aStep As StepHolder = New StepHolder(Nothing)

        Return aStep

    End Function
End Class
