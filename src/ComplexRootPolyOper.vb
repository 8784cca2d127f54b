''' <summary>
''' Multiplies expressions containing radicals. Ordinary factors are kept apart, and roots with the
''' same index are combined under one radical.
''' </summary>
Public Class ComplexRootPolyOper
    Inherits ExprOperBase

    Private cPolyTxt As ComplexPolyStr


    Public Sub New()
        MyBase.New()


    End Sub

    'multiply two expressions together that contain roots
    'Cases: Root(4)*5*Root(6)*3  Root(4)*Root(6)  5*Root(4)*3*Root(5)  Root(4)*something
    'split each up and multiply numbers/variables together then roots together
    Public Function multiplyRootExpr(ByVal expr1 As ComplexExprStr, ByVal expr2 As ComplexExprStr) As StepHolder

        Dim newStep As New algebra2Solved06.StepHolder(Nothing)

        'container to hold intermediate roots between steps so they dont mess up
        Dim tempComb As String

        'split each expression up into it appropriate factors
        Dim nonRootMult1 As String = expr1.numerator.frontTerm.str
        Dim fac As FactorStr
        Dim fac2 As FactorStr
        For Each fac In expr1.numerator.getFactors()
            'factor is a root
            If fac.isRootFactor() Then
                ' An unset String equals "" in VB, so the first root goes in without a leading
                ' "*".
                If tempComb = "" Then
                    tempComb &= fac.str
                Else
                    tempComb &= "*" & fac.str
                End If

                'factor is not a root
            Else
                ' Non-root factors are joined with no operator between them. Each factor's own
                ' string has to carry its operator.
                nonRootMult1 &= fac.str
            End If
        Next
        'add the denominator
        If expr1.isFraction Then
            nonRootMult1 &= "/" & expr1.denominator.str
        End If


        Dim nonRootMult2 As String = expr2.numerator.frontTerm.str
        For Each fac2 In expr2.numerator.getFactors()
            'factor is a root
            If fac2.isRootFactor() Then
                If tempComb = "" Then
                    tempComb &= fac2.str
                Else
                    tempComb &= "*" & fac2.str
                End If

                'factor is not a root
            Else
                nonRootMult2 &= fac2.str
            End If
        Next
        'add the denominator
        If expr2.isFraction Then
            nonRootMult2 &= "/" & expr2.denominator.str
        End If

        'expressions might be just a negative without a 1 (-Root(3)) ----> -1*Root(3)
        If nonRootMult1 = "-" Then
            nonRootMult1 = "-1"
        End If
        If nonRootMult2 = "-" Then
            nonRootMult2 = "-1"
        End If

        Dim ce1 As New ComplexExprStr(nonRootMult1)
        Dim ce2 As New ComplexExprStr(nonRootMult2)

        'complex numbers, can't order them
        'add the numbers seperately to the lists without order
        'bug 983, 6.4.4, complex brackets not showing up with parentheses
        If Not ce1.isComplex And Not ce2.isComplex Then
            ' A factor of 1 is left out of the step.
            If Not ce1.isOne Then
                If ce1.oper <> "*" Then
                    newStep.startPoly &= ce1.str & "*"
                Else
                    ' The leading "*" is removed because the trailing "*" already separates this
                    ' factor from the roots.
                    newStep.startPoly &= ce1.removeFrontOper & "*"
                End If
            End If
            If Not ce2.isOne Then
                If ce2.oper <> "*" Then
                    newStep.startPoly &= ce2.str & "*"
                Else
                    newStep.startPoly &= ce2.removeFrontOper & "*"
                End If
            End If
        Else
            ' Complex factors go after the roots with a leading "*" so their order is kept.
            If Not ce1.isOne Then
                If ce1.oper <> "*" Then
                    newStep.endPoly &= "*" & ce1.str
                Else
                    newStep.endPoly &= ce1.str
                End If
            End If
            If Not ce2.isOne Then
                If ce2.oper <> "*" Then
                    newStep.endPoly &= "*" & ce2.str
                Else
                    newStep.endPoly &= ce2.str
                End If
            End If
        End If

        'add operators to start, replace any "-*" with "-1*"
        newStep.startPoly = newStep.startPoly.Replace("-*", "-1*")
        newStep.startPoly = newStep.startPoly.Replace("*/", "/")

        ' A lone "/d" at the end is written as "1/d" so the "*" still has a left operand.
        newStep.endPoly = newStep.endPoly.Replace("*/", "*1/")

        'now for combining the roots
        newStep.merge(multiplyInsideRoots(tempComb))

        'return the new step after
        Return newStep

    End Function

    'complicated function
    'handles "Root(4)*Root(6)" or "Root(12)*Root(4)*Root(8)"
    '2 roots, etc.
    '2*Root(4)*Root(6)   ------2 "2*"
    '7*3*Root(4)*Root(6)^3   ----- once factorout is in StepHolder, "7*3*" i.e. non root factors

    Public Function multiplyInsideRoots(ByVal rootMult As String) As StepHolder


        'return holder for this step
        Dim sh As New StepHolder(Nothing)

        'number of square roots with negative numbers inside
        Dim negCount As Integer
        Dim complexMult As New ComplexPolyStr(rootMult)
        Dim rootStr As RootExprStr

        'container to hold indices/insideroot, i.e. 
        '"Root(3,12)*Root(3,16)" = Dictionary[3]="(12)(16)"
        'Dictionary[index] = value
        Dim numTable As New Hashtable

        'Dictionary[index] = root parsed with that index
        Dim rootByIndex As New Hashtable

        'Dictionary[index] = number of roots with that index
        Dim negRoot As New Hashtable
        ' Indices 2 to 10 start at zero so the += below has a number to add to.
        For h As Double = 2 To 10
            negRoot(h) = 0
        Next

        Dim rppo As StepHolder
        Dim stp As String
        Dim exprList As ComplexExprStr
        Dim stR As String
        Dim matched As Boolean
        Dim multTxt As String

        ' A single root needs nothing combined, so it comes back as an empty step.
        If complexMult.numberOfTerms > 1 Then
            For Each exprList In complexMult.getExprAll()
                rootStr = New RootExprStr(exprList.str)
                ' Counts the roots for each index. A multiply step is recorded only when an index
                ' has more than one root.
                negRoot(CType(rootStr.index, Double)) += 1
                rootByIndex(CType(rootStr.index, Double)) = rootStr

                'check if index is in the hashtable
                If numTable(rootStr.index) Is Nothing Then

                    'check if insideroot is a negative number
                    If rootStr.insideRoot.numberOfTerms = 1 And rootStr.insideRoot.getExpr(0).isNegative Then
                        ' The radicand keeps its sign. Only square roots are counted in negCount,
                        ' as two negatives under them multiply to a negative, not a positive.
                        If rootStr.index = 2 Then negCount += 1
                        numTable.Add(rootStr.index, "(" & rootStr.insideRoot.getExpr(0).str & ")")

                        'not a negative number
                    Else
                        numTable.Add(rootStr.index, rootStr.insideRootStr)
                    End If

                    'index already in the hashtable
                Else

                    'change for negative roots multiply properly
                    If rootStr.insideRoot.numberOfTerms = 1 And rootStr.insideRoot.getExpr(0).isNegative Then
                        If rootStr.index = 2 Then negCount += 1
                        numTable(rootStr.index) = CStr(numTable(rootStr.index)) & "(" & rootStr.insideRoot.getExpr(0).str & ")"
                    Else
                        numTable(rootStr.index) = CStr(numTable(rootStr.index)) & "(" & rootStr.insideRoot.str & ")"
                    End If

                End If

            Next

            rppo = New StepHolder(Nothing)
            'multiply together under the root, then factor out
            For Each index As Double In numTable.Keys

                'multiply together stuff under the root
                'include the indice and insideroot for the simplify
                stR = "~;" & CStr(index) & ";(" & CStr(numTable(index)) & ")~"

                'multiply negatives under the square roots: each pair is i*i, so -1; one left over
                'keeps its sign under the root
                If index = 2 And negCount Mod 4 >= 2 Then
                    stR = "-" & stR
                End If

                rppo = New RootExprOper(stR, probInfo, False, False, False).simplify()

                'change detail levels
                rppo.changeDetailLevel(3, False)
                rppo.changeDetailLevelLastStep(2, "Multiply out the expressions under the radical.")
                rppo.changeDetailLevelLastStep(1, "Multiply out the expressions under the radical.")

                'only do the actual step of multiplying if there is more than one insideroot
                If negRoot(index) > 1 Then
                    'now need to throw the recommended insideroot since the expression might
                    'have two roots with the same indice but differnt insideroots (one negative
                    'and one not), etc.  Dont want to add the already factored insideroots in again.
                    'Just grab the others
                    multTxt = ""
                    matched = False
                    ' Only keys that come after the current index in Keys order go into multTxt.
                    ' These roots have not been multiplied yet and are shown after the step.
                    For Each i2 As Double In numTable.Keys

                        'if already been matched then add it to the end since it hasent already been multiplied in
                        If matched Then
                            multTxt &= "~;" & CStr(i2) & ";(" & CStr(numTable(i2)) & ")~"
                        End If

                        'found an insideroot that equals one in the step
                        If i2 = index Then
                            matched = True
                        End If
                    Next
                    ' stp holds the results from indices already handled, so they appear before
                    ' the current step.
                    sh.startPoly = stp
                    sh.endPoly = multTxt
                    'This avoids the infinite loop where this class calls FactorOut to factor out
                    'a number from a root with a negative and FactorOut calls this multiplication class
                    'to multiply outside roots together, calling FactorOut again with a negative, etc.
                    'If they are equal, then that means no multiplication step was factored out
                    rootStr = CType(rootByIndex(index), RootExprStr)
                    If CType(rootStr.insideRootParen, String) = CType(rppo.last, String) Then

                        'merge steps
                        sh.add(CStr(rppo.last), "#" & rootStr.removeFrontOper() & "# squared equals #" & CStr(rppo.last) & "#.", 1, "", "", False, False, False)


                        'wasn't a negative factored out just two roots multiplied and then negatives
                        'combined or something
                    Else
                        ' Shows the combined radicand before the simplify steps are merged in.
                        sh.add(stR, "Multiply the expressions under the radical.", 1, "", "", False, False, False)
                        sh.merge(rppo)
                    End If
                End If

                'add to the total string to multiply remaining numbers with
                If CType(rppo.last, String) = "" Then
                    ' If simplify gave no final result, the unsimplified marker string is carried
                    ' forward.
                    stp &= stR
                Else
                    stp &= CStr(rppo.last)
                End If

            Next
        End If

        Return sh

    End Function


End Class
