''' <summary>
''' Solves a polar equation string for r and then tries to name the curve it describes. Before
''' solving, a term written as "r^+2^" is swapped for a single variable "n", and StepReplacer pulls
''' parts out of the text. After solving, both are restored in every step. The solved right side is
''' then split into terms to find a trig coefficient, a constant and a multiplier, which pick
''' limacon, cardioid, rose or circle. If a name is found, a step with its description and a
''' graphable form of the equation is added.
''' </summary>
Public Class PolarOper
    Private cEqTxt As EquationStr
    Private probInfo As New ProblemInfo
    Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
        cEqTxt = New EquationStr(ins)
        probInfo = pInfo
    End Sub
    Public Function identify() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim sr As New StepReplacer(False, True)
        Dim var As String 'temp string to store var to replace
        Dim cEqTxtOut As String 'string to replace cEqTxt with
        'check format and replace if 'nth supscript
        If InStr(cEqTxt.str, "r^+2^") > 0 Then
            Dim subs As String = cEqTxt.str.Replace("r^+2^", "n")
            cEqTxtOut = sr.replaceOutEq(New EquationStr(subs))
            sh.merge(New EquationOper(cEqTxtOut, probInfo, "n").solve)
            sh.replaceVarWithValue("n", "r^+2^")
        Else
            cEqTxtOut = sr.replaceOutEq(cEqTxt)
            sh.merge(New EquationOper(cEqTxtOut, probInfo, "r").solve)
        End If
        ' Each part that replaceOutEq took out is written back into every step, so the shown steps
        ' hold the original text.
        For Each var In sr.used
            sh.replaceVarWithValue(var, sr(var))
        Next
        ' If solving produced no step, the original equation is classified unchanged.
        If sh.last <> "" Then cEqTxt = New EquationStr(sh.last)
        'identify eq
        If cEqTxt("r") Then
            Dim cTerm As String, cCons As String, cCalc As Boolean, [cType] As String, cTType As String, cEq As String
            Dim ttz As New TrigTermStr
            Dim cpz As New ComplexPolyStr(cEqTxt.rightSide.str)
            ' Only the first trig term's front coefficient is kept as cTerm. A second trig term,
            ' or a coefficient holding a variable, sets cCalc and stops classification. A
            ' variable-free term becomes cCons, and a later one overwrites it.
            For Each ce As ComplexExprStr In cpz.getExprAll
                If ce.hasTrig Then
                    If cTerm <> "" Then
                        cCalc = True
                    Else
                        ttz = New TrigTermStr(ce.str)
                        If ttz.frontTerm.hasVariable Then
                            cCalc = True
                        Else
                            cTerm = ttz.frontTerm.str
                        End If
                    End If
                Else
                    If ce.hasVariable("T") Then
                        cTType = ce.getExprExceptVar("T").str
                    Else
                        If Not ce.hasVariable Then cCons = ce.str
                    End If
                End If
            Next
            'do theta first
            If ttz.str <> "" Then
                If ttz.inside.numberOfTerms = 1 Then
                    ' For a single term inside the trig call, the factor other than Chr(7) becomes
                    ' cTType, so an inside of 3 times Chr(7) gives "3".
                    Dim ne As New ExprStr(ttz.inside.getExpr(0).getExprExceptVar(Chr(7)).str)
                    If ne.hasVariable Then cCalc = True Else cTType = ne.str
                Else
                    cCalc = True
                End If
            End If

            If Not cCalc Then
                If cTerm = "+" Then
                    cTerm = "+1"
                ElseIf cTerm = "-" Then
                    cTerm = "-1"
                End If
                If cCons = "+" Then
                    cCons = "+1"
                ElseIf cCons = "-" Then
                    cCons = "-1"
                End If
                If cTerm <> "" Then
                    If cCons <> "" Then
                        ' The check compares text, so cCons "+2" with cTerm "+3" gives a limacon,
                        ' while "+2" with "+2" gives a cardioid.
                        If cCons <> cTerm Then
                            cEq = "Limacon: a=" & cCons & ", b=" & cTerm
                            [cType] = "A limacon is a curve with the equation #r=a+bsin(" & Chr(7) & ")# , where #a$0,b$0#."
                        Else
                            cEq = "Cardioid: a=" & cCons & ", b=" & cTerm
                            [cType] = "A cardioid is a special type of limacon where #a=b#. A limacon is a curve with the equation #r=a+bsin(" & Chr(7) & ")# , where #a$0,b$0#."
                        End If
                    ElseIf cTType <> "" Then
                        cEq = "Rose: a=" & cTerm & "<N>n=" & cTType & "<n>"
                        [cType] = "A rose is a curve with the equation #r=asin(n" & Chr(7) & ")# or #r=acos(n" & Chr(7) & ")#, where #n# is an integer. Each loop in a rose curve is called a petal. The number of petals in a given curve is #n# if #n# is odd, and #2n# if #n# is even. The length of each petal is #a#."
                    Else
                        cEq = "Circle: a=" & cTerm
                        [cType] = "A circle is a curve with the equation #r=asin(" & Chr(7) & ")# or #r=acos(n" & Chr(7) & ")#, where #r# is the diameter. If it is #sin# based, the circle is symmetric about #`/2# radians and if its #cos# based, its symmetric about #0# radians."
                    End If
                ElseIf cTType = "" Then
                    cEq = "Circle: c=" & cCons
                    [cType] = "The equation is that of a circle centered at the origin, where c is the radius."
                End If
                If cEq <> "" Then
                    sh.add(cEq, [cType])
                    ' The graph form maps Chr(7) to "T" and drops every "@" and "&".
                    sh.graphInput = cEqTxt.str.Replace(Chr(7), "T").Replace("@", "").Replace("&", "")
                End If
            End If
        End If
        ' When cCalc is set, the holder has only the solving steps, with no classification step.
        Return sh
    End Function
End Class
