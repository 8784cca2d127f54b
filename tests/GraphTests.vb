Imports algebra2Solved06
Imports Xunit.Abstractions

Public Class GraphTests
    Private ReadOnly out As ITestOutputHelper
    Public Sub New(ByVal o As ITestOutputHelper)
        out = o
    End Sub

    <Fact>
    Public Sub ProbeSys()
        Dim pn As New ProductName(True) With {.isAlgebra2 = True}
        basEffects.ProductInfo = pn
        Dim paper As New frmPaper()
        For Each pr As String In {"700 ## y=2x+1,y=x^2-4", "701 ## x+y=3,x-y=1", "700 ## y=2x+1,y=-x+4"}
            Dim parts() As String = pr.Split(New String() {" ## "}, StringSplitOptions.None)
            Dim subj As New Subject(parts(0), False, pn)
            subj.productInfo = pn
            Try
                Dim typed As String = paper.FixInput(parts(1), True, False)
                Dim p As New Problem(typed, 2, subj)
                p.solve()
                out.WriteLine(pr & " typed=" & typed & " success=" & p.success & " graphInput=" & p.results.graphInput & " int=" & p.results.showIntersections & " expl=" & p.results.graphExpl & " n=" & p.results.stepCount & " final=" & p.results(p.results.stepCount))
            Catch ex As Exception
                out.WriteLine(pr & " EXC " & ex.ToString)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub Probe()
        Dim f As New clsFprint
        f.AllowedBegin = ""
        f.AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!'$"
        f.AllowedPhrases = ""
        f.Explanation = ""
        For Each s As String In {"y=2x+1", "y=x^2-4", "x^2+y^2=9", "y=(x+1)/2", "y=x^2^-4", "(3,4)", "f(x)=x^2", "y>2x", "x^2/9+y^2/4=1", "y=sin(x)", "x=3", "y=1/x", "y=sqrt(x)", "y^2=x"}
            Dim fx As String = ""
            Try
                fx = f.InsertCTags(f.InsertMTags(f.InsertETags(f.InsertRTags(f.FTagRemoveOutsideParenBrack(f.InsertJTags(f.InsertFTags(f.InsertQMarks(f.InsertAbs(s)), True, True))), True), True)))
                fx = f.AbsCleanup(f.InsertNTags(f.InsertSTags(f.InsertOTags(fx, True))))
            Catch ex As Exception
                fx = "EXC " & ex.Message
            End Try
            out.WriteLine(s & " -> " & fx)
            For Each inp As String In {s, fx}
                Try
                    Dim g As New GraphEvaluate(inp, -10, 10)
                    g.createPoints(-10, 10, -10, 10)
                    out.WriteLine("   GE(" & inp & "): valid=" & g.checkValid & " pts=" & g.points.Count & " ints=" & g.integerPoints.Count & " ev(1)=" & g.evaluate(1) & " slope=" & g.hasSlope & " ineq=" & g.inequality & " isXEq=" & g.isXEqual & " multi=" & g.hasMultipleYForX & " hasPoints=" & g.hasPoints)
                Catch ex As Exception
                    out.WriteLine("   GE(" & inp & ") EXC " & ex.GetType.Name & " " & ex.Message & " " & ex.StackTrace.Split(vbLf)(0))
                End Try
            Next
        Next
    End Sub
End Class
