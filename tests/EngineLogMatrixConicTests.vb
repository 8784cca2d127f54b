Imports algebra2Solved06

''' <summary>
''' The Algebra 2 engines of the chapters Logarithmic and Exponential Expressions (LogPolyOper),
''' Matrix Operations (MatrixPolyOper, MatrixOper) and Conic Sections (ConicOper), each run the
''' way the program runs it: a Problem of the topic, solved through its subject's solve method.
''' </summary>
Public Class EngineLogMatrixConicTests

    ''' <summary>
    ''' Solves the typed (tagged) problem as a problem of the subject id and returns the last
    ''' step as the paper shows it.
    ''' </summary>
    Private Shared Function Answer(ByVal id As String, ByVal typed As String) As String
        Dim saved As ProductName = basEffects.ProductInfo
        Dim pn As New ProductName(True) With {.isAlgebra2 = True}
        basEffects.ProductInfo = pn
        Try
            Dim subj As New Subject(id, False, pn)
            subj.productInfo = pn
            Dim p As New Problem(typed, 2, subj)
            p.solve()
            Assert.True(p.success, id & " " & typed)
            Return p.results.step(p.results.stepCount)
        Finally
            basEffects.ProductInfo = saved
        End Try
    End Function

    <Theory>
    <InlineData("1301", "<M>1,2:3,4<m>-<M>5,-6:7,8<m>", "<M>-4,8:-4,-4<m>")>
    <InlineData("1302", "<M>1,2:3,4<m>*<M>5,6:7,8<m>", "<M>19,22:43,50<m>")>
    <InlineData("1302", "<M>1,2,3:4,5,6<m>*<M>1,2:3,4<m>", "Undefined")>
    <InlineData("1312", "2<M>1,2:3,4<m>-<M>1,1:1,1<m>", "<M>1,3:5,7<m>")>
    Public Sub MatrixArithmetic(ByVal id As String, ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, Answer(id, typed))
    End Sub

    <Theory>
    <InlineData("1303", "<M>1,2:3,4<m>", "-2")>
    <InlineData("1303", "<M>2,0,1:1,3,2:1,1,1<m>", "0")>
    <InlineData("1303", "<M>1,2,3:4,5,6<m>", "Undefined")>
    <InlineData("1304", "<M>1,2:3,4<m>", "<M>-2,1:<F>3/2<f>,-<F>1/2<f><m>")>
    <InlineData("1304", "<M>2,4:1,2<m>", "No Inverse")>
    <InlineData("1304", "<M>1,2,3:0,1,4:5,6,0<m>", "<M>-24,18,5:20,-15,-4:-5,4,1<m>")>
    <InlineData("1308", "<M>0,2,4:1,1,1<m>", "<M>1,0,-1:0,1,2<m>")>
    <InlineData("1308", "<M>1,2,3:2,4,6<m>", "<M>1,2,3:0,0,0<m>")>
    <InlineData("1309", "<M>1,2,3:4,5,6<m>", "<M>1,4:2,5:3,6<m>")>
    Public Sub OneMatrix(ByVal id As String, ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, Answer(id, typed))
    End Sub

    <Theory>
    <InlineData("1001", "y=2x<E>2<e>-4x+5", "vertex (1,3), axis x=1, opens up, focus (1,<F>25/8<f>), directrix y=<F>23/8<f>")>
    <InlineData("1001", "x=y<E>2<e>-2y", "vertex (-1,1), axis y=1, opens right, focus (-<F>3/4<f>,1), directrix x=-<F>5/4<f>")>
    <InlineData("1003", "x<E>2<e>+y<E>2<e>-4x+6y-12=0", "center (2,-3), radius 5")>
    <InlineData("1002", "4x<E>2<e>+9y<E>2<e>=36", "center (0,0), vertices (-3,0) and (3,0), foci (-<R>5<r>,0) and (<R>5<r>,0)")>
    <InlineData("1004", "<F>x<E>2<e>/9<f>-<F>y<E>2<e>/16<f>=1", "center (0,0), vertices (-3,0) and (3,0), foci (-5,0) and (5,0), asymptotes y=<F>4x/3<f> and y=-<F>4x/3<f>")>
    <InlineData("1004", "x<E>2<e>-y<E>2<e>=0", "Two Lines")>
    <InlineData("1002", "x<E>2<e>+3y<E>2<e>=1", "center (0,0), vertices (-1,0) and (1,0), foci (-<F><R>6<r>/3<f>,0) and (<F><R>6<r>/3<f>,0)")>
    <InlineData("1002", "7(x-9)<E>2<e>+9(y-4)<E>2<e>=7", "center (9,4), vertices (8,4) and (10,4), foci (-<F><R>2<r>/3<f>+9,4) and (<F><R>2<r>/3<f>+9,4)")>
    Public Sub Conics(ByVal id As String, ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, Answer(id, typed))
    End Sub

    <Theory>
    <InlineData("log(x<E>2<e>y)", "2log(x)+log(y)")>
    <InlineData("2ln(<F>x<E>3<e>/y<E>2<e><f>)", "6ln(x)-4ln(y)")>
    <InlineData("log<S>2<s>(8x)", "3+log<S>2<s>(x)")>
    <InlineData("log(-5)", "Undefined")>
    Public Sub ExpandLogs(ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, Answer("1101", typed))
    End Sub

    ''' <summary>
    ''' A log group is one factor, never a variable: it is neither squared nor doubled.
    ''' </summary>
    <Theory>
    <InlineData("log<S>2<s>(8)", "3")>
    <InlineData("3log(x)+log(x)", "4log(x)")>
    <InlineData("-2log(3z<E>2<e>x)", "-2log(3xz<E>2<e>)")>
    <InlineData("3ln(3)+6ln(a)+4log<S>2<s>(b)-4log<S>2<s>(a)+3ln(a)", "3ln(3)+9ln(a)+4log<S>2<s>(b)-4log<S>2<s>(a)")>
    Public Sub SimplifyLogs(ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, Answer("1100", typed))
    End Sub

    ''' <summary>
    ''' A log equation is solved, not read as a function value (the g of log(3)), and a power of
    ''' 10 undoes a common log.
    ''' </summary>
    <Theory>
    <InlineData("1102", "log(3)=b", "b=log(3)")>
    <InlineData("1102", "log(x)+log(3)=4", "x=<F>10000/3<f>")>
    <InlineData("1106", "log(a)=2", "a=100")>
    <InlineData("1102", "log(4|a|)=3", "a=250,-250")>
    <InlineData("1102", "log(2|x<E>2<e>|)=5", "x=100<R>5<r>,-100<R>5<r>")>
    <InlineData("1102", "3log(2z<E>2<e>)=5", "z=<F><R><I>6<i>100000<r><R>2<r>/2<f>")>
    Public Sub LogEquations(ByVal id As String, ByVal typed As String, ByVal expected As String)
        Assert.StartsWith(expected, Answer(id, typed))
    End Sub

    ''' <summary>
    ''' The hardest examples of the ellipse and the hyperbola keep their right side when a
    ''' coefficient drawn there is 1 (Ax^2+y^2=A with A=1).
    ''' </summary>
    <Theory>
    <InlineData("1002")>
    <InlineData("1004")>
    Public Sub ConicExamplesHaveARightSide(ByVal id As String)
        For i As Integer = 1 To 30
            Dim ex As New Example(New Subject(id, False, New ProductName(True) With {.isAlgebra2 = True}))
            ex.complexity = 3
            Assert.Matches("=[^=]+$", ex.generate())
        Next
    End Sub
End Class
