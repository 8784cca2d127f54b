Imports algebra2Solved06

''' <summary>
''' The math-text classes of equations, systems, inequalities, functions, matrices, points and
''' function terms: the topic finder reads typed problems through them, and the engines and the
''' input converter read the internal notation through them.
''' </summary>
Public Class EquationStrTests

    ''' <summary>
    ''' The internal notation wraps a log's base between these two control characters.
    ''' LogTermReadsBaseAndArgument uses them to rebuild the baseWithMarks it expects.
    ''' </summary>
    Private Shared ReadOnly OPENBASE As String = ChrW(2)
    Private Shared ReadOnly CLOSEBASE As String = ChrW(3)

    ''' <summary>
    ''' One typed problem per Algebra 2 chapter, as the problem page hands it to the topic finder
    ''' (frmPaper.FixInput output: tags and all).
    ''' </summary>
    <Theory>
    <InlineData("2x+3=7", "equation,xyequation,linear")>
    <InlineData("y=2x+1", "equation,yequals,xyequation,linear")>
    <InlineData("|x-2|=5", "equation,xyequation,linear")>
    <InlineData("<R>x+1<r>=3", "equation,xyequation,linear")>
    <InlineData("<F>1/x<f>+<F>1/(x+1)<f>=1", "equation,xyequation,linear")>
    <InlineData("x+y=5<N>x-y=1<n>", ",systems,systems_graph,systems_variation")>
    <InlineData("p+q=5<N>p-q=1<n>", ",systems,systems_graph,systems_variation")>
    <InlineData("x<E>2<e>-5x+6=0", "equation,xyequation,quadratic")>
    <InlineData("2x-3>5", "inequality")>
    <InlineData("-2<x<=5", "multi_ineq")>
    <InlineData("<O>f,x<o>=x<E>2<e>+1", "function,function_quadratic")>
    <InlineData("<O>f,x<o>=x+1,<O>g,x<o>=x<E>2<e>,(f+g)(x)", "func_oper")>
    <InlineData("<O>f,x<o>=2x+1,f(3)", "evaluate_function")>
    <InlineData("(2+3i)(1-i)", "polynomial,complex_number,constant,single_expr")>
    <InlineData("log<S>2<s>(8)=x", "log_equation,equation")>
    <InlineData("<M>1,2:3,4<m>*<M>5,6:7,8<m>", "matrix_oper")>
    <InlineData("2<M>1,2,3:4,5,6<m>", "matrix_oper")>
    <InlineData("<M>1,2:3,4<m>", "sq_matrix,matrix")>
    <InlineData("(1,2),(3,4)", "two_points")>
    <InlineData("<F>x<E>2<e>/9<f>+<F>y<E>2<e>/4<f>=1", "equation,yequals,xyequation,conic")>
    Public Sub TopicFinderGivesTheChapterCategory(typed As String, category As String)
        ' The expected categories are those given for an Algebra 2 product, so the ProductName is
        ' flagged isAlgebra2 before the menu is built.
        Dim menu As New ChapterMenu(New ProductName(True) With {.isAlgebra2 = True}, False)
        menu.probIn = typed
        ' getCategory reads probIn, so probIn must be set first. The result is comma-joined, and
        ' for the systems cases its first entry is empty, so the leading comma is part of what
        ' must match.
        Assert.Equal(category, menu.getCategory)
    End Sub

    ''' <summary>
    ''' The input converter finds every function name through TrigTermStr.type, log and ln included.
    ''' </summary>
    <Theory>
    <InlineData("log<S>2<s>(8)=x", "+@log" & ChrW(2) & "2" & ChrW(3) & "(+8)&=+x")>
    <InlineData("ln(x)=2", "+@log" & ChrW(2) & "e" & ChrW(3) & "(+x)&=+2")>
    <InlineData("arcsin(x)+sinh(x)", "+@asi(+x)&+@sih(+x)&")>
    Public Sub InputConverterTagsFunctionNames(typed As String, internal As String)
        ' The expected text shows every term given a leading sign and every function name turned
        ' into @, three letters and a closing &. For example, ln(x) becomes a log whose base
        ' between the marks is e.
        Assert.Equal(internal, New Problem(typed).addInitialPlusSigns(typed))
    End Sub

    ''' <summary>
    ''' The last case puts the relation inside a bracket, so it is not top-level. The left side and
    ''' relation come back empty and the whole text is the right side.
    ''' </summary>
    <Theory>
    <InlineData("+2x+3=+7", "+2x+3", "=", "+7")>
    <InlineData("+x>=+3", "+x", ">=", "+3")>
    <InlineData("<O>f,x<o>=x^2^+1", "<O>f,x<o>", "=", "x^2^+1")>
    <InlineData("+(+x=+1)+2", "", "", "+(+x=+1)+2")>
    Public Sub EquationSplitsAtTheTopLevelRelation(text As String, left As String, relation As String, right As String)
        Dim eq As New EquationStr(text)
        Assert.Equal(New String() {left, relation, right}, New String() {eq.leftSide.str, eq.equal, eq.rightSide.str})
    End Sub

    <Theory>
    <InlineData("+x=+3", "x", True)>
    <InlineData("+x=+3+x", "x", False)>
    <InlineData("+2x=+3", "x", False)>
    <InlineData("+y=+2x", "x", False)>
    Public Sub EquationIsSolvedForAVariableAloneOnTheLeft(text As String, var As String, solved As Boolean)
        Dim eq As New EquationStr(text)
        ' eq(var) is True only when var stands alone on the left and is absent from the right. So
        ' +x=+3+x fails because x is on the right, +2x=+3 fails because of its coefficient, and
        ' +y=+2x fails because y is on the left.
        Assert.Equal(solved, eq(var))
    End Sub

    <Theory>
    <InlineData("+x<=+3", ">=", "inequality")>
    <InlineData("+x=+3", "=", "equation")>
    Public Sub RelationIsMirroredAndNamed(text As String, flipped As String, word As String)
        Dim eq As New EquationStr(text)
        ' flipEqual mirrors the relation as read from the other side: <= becomes >= and = stays =.
        Assert.Equal(flipped & " " & word, eq.flipEqual & " " & eq.equationType)
    End Sub

    ''' <summary>
    ''' The third case has order 1 on the left and 3 on the right and expects 3, so either side can
    ''' set the order. Only an order of 2 counts as quadratic.
    ''' </summary>
    <Theory>
    <InlineData("+x^+2^-5x+6=+0", 2, True)>
    <InlineData("+2x+3=+7", 1, False)>
    <InlineData("+x=+x^+3^", 3, False)>
    Public Sub EquationOrderIsTheHighestPowerOnEitherSide(text As String, order As Integer, quadratic As Boolean)
        Dim eq As New EquationStr(text)
        Assert.Equal(order, eq.order("x"))
        Assert.Equal(quadratic, eq.isQuadratic("x"))
    End Sub

    ''' <summary>
    ''' "x&lt;5" has a single relation, so the center and both second relations are empty and 5
    ''' lands on the right. flipEqual2 mirrors equal2: &lt;= gives &gt;=.
    ''' </summary>
    <Theory>
    <InlineData("-2<x<=5", "-2|x|5", "<|<=|>=")>
    <InlineData("x<5", "x||5", "<||")>
    <InlineData("x=3=4", "x|3|4", "=|=|=")>
    Public Sub CompoundInequalityHasTwoRelations(text As String, parts As String, relations As String)
        Dim m As New MultiIneqStr(text)
        Assert.Equal(parts, m.leftside.str & "|" & m.center.str & "|" & m.rightSide.str)
        Assert.Equal(relations, m.equal1 & "|" & m.equal2 & "|" & m.flipEqual2)
    End Sub

    ''' <summary>
    ''' Entries split at commas outside brackets and at line-break tags. A point's inner comma is
    ''' inside parentheses, and the matrix's commas lie between MATRIX and ENDMATRIX, so those stay
    ''' whole.
    ''' </summary>
    <Theory>
    <InlineData("x+y=5,x-y=1", "x+y=5|x-y=1")>
    <InlineData("(x^2=0.075),(x=5)", "x^2=0.075|x=5")>
    <InlineData("(1,2),(3,4)", "(1,2)|(3,4)")>
    <InlineData("<O>f,x<o>=x+1<N>f(2)<n>", "<O>f,x<o>=x+1|f(2)")>
    <InlineData("MATRIX1,2:3,4ENDMATRIX*MATRIX5,6ENDMATRIX", "MATRIX1,2:3,4ENDMATRIX*MATRIX5,6ENDMATRIX")>
    Public Sub SystemSplitsAtTopLevelCommasAndLineBreaks(text As String, entries As String)
        Dim found As New List(Of String)
        For Each eq As EquationStr In New EquationSystemStr(text).getAllEq
            found.Add(eq.str)
        Next
        Assert.Equal(entries, String.Join("|", found))
    End Sub

    <Fact>
    Public Sub SystemVariablesAreDistinctAndLeaveOutConstants()
        ' Variables come in order of first appearance, y before x, each once. The e of e^x^ is
        ' left out as a constant.
        Assert.Equal(New Object() {"y", "x"}, New EquationSystemStr("y=e^x^+x,2x-y=1").uniqueVariables.ToArray)
    End Sub

    ''' <summary>
    ''' The second case shows a leading + before the function name dropped from funcName but kept on
    ''' the definition.
    ''' </summary>
    <Theory>
    <InlineData("<O>f,x<o>=x^2^+1", "f", "x", "x^2^+1")>
    <InlineData("<O>+g,t<o>=+2t", "g", "t", "+2t")>
    Public Sub FunctionReadsNameVariableAndDefinition(text As String, name As String, var As String, definition As String)
        Dim f As New FunctionStr(text)
        Assert.Equal(New String() {name, var, definition}, New String() {f.funcName, f.var, f.rightSide.str})
    End Sub

    ''' <summary>
    ''' Empty text gives empty coordinates. A bracketed coordinate keeps its bracket because only
    ''' the top-level comma splits.
    ''' </summary>
    <Theory>
    <InlineData("(+1,-2)", "+1", "-2")>
    <InlineData("(+(1+2),3)", "+(1+2)", "3")>
    <InlineData("", "", "")>
    Public Sub PointSplitsItsCoordinates(text As String, x As String, y As String)
        Dim p As New PointStr(text)
        Assert.Equal(x & ";" & y, p.x.str & ";" & p.y.str)
    End Sub

    <Fact>
    Public Sub MatrixReadsRowsAndColumns()
        Dim m As New MatrixStr("MATRIX1,2,3:4,5,6ENDMATRIX")
        ' Rows split at ":" and columns at ",". element is zero-based, so (1, 2) is the second
        ' row, third column: 6.
        Assert.Equal("2x3 6", m.rowCount & "x" & m.columnCount & " " & m.element(1, 2).str)
    End Sub

    ''' <summary>
    ''' The synthetic-division layout: blank cells keep their place, a bare sign is a coefficient 1.
    ''' </summary>
    <Fact>
    Public Sub MatrixGridIsWrittenForTheSyntheticDivisionLayout()
        ' Cells never set are written as X. A bare "+" is written as 1, a leading "+" is dropped,
        ' and a "-" is kept.
        Dim m As New MatrixStr(3, 3, False)
        m.element(0, 0) = New ExprStr("-2")
        m.element(0, 1) = New ExprStr("+")
        m.element(0, 2) = New ExprStr("+5")
        m.element(2, 1) = New ExprStr("+1")
        Assert.Equal("-2,1,5:X,X,X:X,1,X", m(True))
    End Sub

    ''' <summary>
    ''' A term sits between @ and &amp;. Its power defaults to +1 when none is written.
    ''' insideWithParen keeps the round or square bracket, and inside drops it. Text without @, as
    ''' in "x+s", has no type and is all front term.
    ''' </summary>
    <Theory>
    <InlineData("+3@cos^+2^(x+1)&", "cos|+3|+2|(x+1)|x+1")>
    <InlineData("@ata[x]&", "ata||+1|[x]|x")>
    <InlineData("sin", "sin||+1||")>
    <InlineData("x+s", "|x+s|+1||")>
    Public Sub FunctionTermReadsItsParts(text As String, parts As String)
        Dim t As New TrigTermStr(text)
        Assert.Equal(parts, t.type & "|" & t.frontTerm.str & "|" & t.power.str & "|" & t.insideWithParen & "|" & t.inside.str)
    End Sub

    ''' <summary>
    ''' sec becomes 1 over cos and csc becomes 1 over sin. A written coefficient stays as the
    ''' numerator, a bare "-" becomes -1, and the power moves onto the reciprocal function.
    ''' </summary>
    <Theory>
    <InlineData("+2@sec(x)&", "+2/@cos(x)&")>
    <InlineData("-@csc^+2^(x)&", "-1/@sin^+2^(x)&")>
    Public Sub FunctionTermInvertsToItsReciprocal(text As String, inverted As String)
        Assert.Equal(inverted, New TrigTermStr(text).invert())
    End Sub

    <Theory>
    <InlineData("+@log" & ChrW(2) & "2" & ChrW(3) & "(8)&", "2", "8")>
    <InlineData("-3@log" & ChrW(2) & "e" & ChrW(3) & "^+2^(x+1)&", "e", "x+1")>
    <InlineData("+@log(x)&", "", "x")>
    Public Sub LogTermReadsBaseAndArgument(text As String, base As String, argument As String)
        Dim l As New LogTermStr(text)
        ' "+@log(x)&" has no base marks, so its base and baseWithMarks are both empty. That is why
        ' the expected marks are added only for a non-empty base.
        Assert.Equal(base & "|" & argument & "|" & If(base = "", "", OPENBASE & base & CLOSEBASE), l.base & "|" & l.inside.str & "|" & l.baseWithMarks)
    End Sub

    <Fact>
    Public Sub TrigPolynomialTermsAreTrigExpressions()
        ' The text is split into terms at the signs between them. Term 0 is sin over cos, and term
        ' 1 is -2 sin times cos.
        Dim terms As ArrayList = New TrigPolyStr("+@sin(x)&/@cos(x)&-2@sin(x)&@cos(x)&").getExprAll
        Dim second As TrigExprStr = CType(terms(1), TrigExprStr)
        ' The second term reports id 1 and holds two function terms in its numerator. The first
        ' term's denominator is @cos(x)&.
        Assert.Equal("1 @cos(x)& 2", second.id & " " & CType(terms(0), TrigExprStr).denominator.str & " " & second.numerator.trigTermCount)
    End Sub

End Class
