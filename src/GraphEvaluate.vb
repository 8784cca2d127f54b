' Turns a marked-up equation string into a curve that can be evaluated and sampled for plotting.
' The string constructors and the graphString setter normalize the text and run setupGraphable.
' That step hides function calls behind placeholder letters, solves for y where it can, and stores
' an evaluable right side plus the y^2, y and constant coefficients of the left side. evaluate(x)
' substitutes x into that right side and solves the left side for y, using getPlus to pick a root.
' createPoints fills points and integerPoints for the parametric, polar and conic cases, flipping
' getPlus between passes; setup must come first, and Reset clears the shared state.
Imports LybraVb
Public Class GraphEvaluate
    ''' <summary>
    ''' Normalized equation text after plus signs are added and roots are rewritten; the graphString
    ''' setter and isNewGraphString compare new input against it to decide whether a rebuild is
    ''' needed.
    ''' </summary>
    Dim _graphString As String

    ''' <summary>
    ''' Selects which of two roots evaluate returns. It starts True here, but Reset sets it to
    ''' False.
    ''' </summary>
    Dim _getPlus As Boolean = True

    Dim _leftSide As String
    Dim _inputFormat As String

    Dim _multx As Boolean
    Dim _rightSide As String
    Dim _inEqual As String
    ''' <summary>
    ''' getQuadraticVal recomputes _negBOver2A as -B/(2A) on each call, using the coefficients for
    ''' the current x.
    ''' </summary>
    Dim _negBOver2A As Single, _sqrtB2minus4a As Single
    ''' <summary>
    ''' Coefficients of y^2, y and the constant on the left side after setup. evaluate solves A*y^2
    ''' + B*y + C = right-side value for y.
    ''' </summary>
    Dim _leftA As Double, _leftB As Double, _leftC As Double
    Dim leftVar As Boolean
    ''' <summary>
    ''' Holds half of whatever is assigned through defaultStepSize. findRoot uses it for its
    ''' stopping width.
    ''' </summary>
    Dim _defaultStepSize As Single
    Dim _lastValid As Boolean
    Dim _xMin, _xMax, _yMin, _yMax As Single

    Dim _nextXStep As Double
    Dim _lastM As Single
    Dim _first As Boolean

    ''' <summary>
    ''' Field initializers run before any setter, so this starts at 0. Only the defaultStepSize
    ''' setter gives it a real value.
    ''' </summary>
    Dim _maxStep As Double = _defaultStepSize
    Dim _nothingToGraph As Boolean
    Dim _isHyperbola As Boolean
    ''' <summary>
    ''' The marker 12345678 means "no second constant y solution". evaluate, Reset and the y-solving
    ''' branch of setupGraphable all compare against this same marker.
    ''' </summary>
    Dim _altYEqual As Single = 12345678
    Dim _isCircle As Boolean
    Dim _isEllipse As Boolean
    Dim isdy As Boolean

    ''' <summary>
    ''' Maps each placeholder letter made by removeSpecialCases to the function-call text it hides.
    ''' replaceSpecialCases later puts that text back into the right side.
    ''' </summary>
    Dim specialCases As New Hashtable

    Dim undefinedLeft As Double
    Dim undefinedRight As Double

    ''' <summary>
    ''' setupConic sets these vertex coordinates for a hyperbola; v2x and v2y also hold the vertex
    ''' of a sideways parabola.
    ''' </summary>
    Dim v1x As Single
    Dim v2x As Single
    Dim v1y As Single
    Dim v2y As Single
    ''' <summary>
    ''' Set by setupConic when y is squared, x appears only to the first power and there is no x^2,
    ''' so x is a function of y.
    ''' </summary>
    Dim _IsSpecialParab As Boolean
    Dim _centerX As Single
    Dim _centerY As Single
    ''' <summary>
    ''' Second real x solution of a y-free equation, stored as a number. Like _altYEqual, it uses
    ''' 12345678 as its "none" marker.
    ''' </summary>
    Dim _altXEqual As Single = 12345678
    Dim _majRadius As Single
    Dim _minRadius As Single
    ''' <summary>
    ''' Cleared by setupGraphable whenever it rejects the input or throws, and by the graphString
    ''' setter when it refuses a string.
    ''' </summary>
    Dim _validGraph As Boolean
    ''' <summary>
    ''' Samples filled by createPoints, createPointsPolar and doParametric, in drawing order.
    ''' </summary>
    Private _points As New ArrayList
    ''' <summary>
    ''' Points at whole-number coordinates. createPoints keeps only those where evaluate did not
    ''' flag nothingToGraph.
    ''' </summary>
    Private _intPoints As New ArrayList
    ''' <summary>
    ''' Sub-evaluator for the x-dependent coefficient of a left-side term in y times x. evaluate
    ''' adds its value to _leftB at every x.
    ''' </summary>
    Dim _hasXyTerm As Boolean, xyTerm As GraphEvaluate
    ''' <summary>
    ''' Same role as xyTerm, but for a term in y^2 times x. Its value is added to _leftA.
    ''' </summary>
    Dim xy2Term As GraphEvaluate
    Dim _hasXy2Term As Boolean
    ''' <summary>
    ''' Builds two ordinary evaluators from the pair of parametric equations. It renames t to x so
    ''' that each can be evaluated like y = f(x). It then samples the same t values for both
    ''' evaluators and pairs the results as (x, y) points.
    ''' </summary>
    Public Sub doParametric()
        Dim sysFound As String
        ' The "<C>,<c>" separator between the two equations becomes "?" so that a single Split can
        ' separate them.
        Dim EquationStr As String = Me.paramEquations.Replace("<C>,<c>", "?")
        Dim eq As New EquationSystemStr(EquationStr)
        Dim pe1, pe2 As String
        Dim i As Single
        Dim xEq As GraphEvaluate
        Dim var1, var2 As Double
        Dim yEq As GraphEvaluate
        Dim GraphStr As String
        Dim func As New FunctionStr(EquationStr.Split("?")(0))
        ' If the first equation's text contains an x, it supplies the horizontal coordinate;
        ' otherwise the second equation does.
        If func.str.IndexOf("x") >= 0 Then
            pe1 = EquationStr.Split("?")(0).Split("=")(1)
            pe2 = EquationStr.Split("?")(1).Split("=")(1)
        Else
            pe1 = EquationStr.Split("?")(1).Split("=")(1)
            pe2 = EquationStr.Split("?")(0).Split("=")(1)
        End If
        ' The lookarounds replace only a t that has no lowercase letter on either side, so names
        ' such as tan or sqrt keep their t.
        GraphStr = "y=" & System.Text.RegularExpressions.Regex.Replace(pe1, "(?<![a-z])t(?![a-z])", "x")
        xEq = New GraphEvaluate(GraphStr, _xMin, _xMax, False)
        GraphStr = "y=" & System.Text.RegularExpressions.Regex.Replace(pe2, "(?<![a-z])t(?![a-z])", "x")
        yEq = New GraphEvaluate(GraphStr, _yMin, _yMax, False)

        points.Clear()
        ' The loop variable i is a Single, so the loop takes roughly 2000 samples of t from -10 to
        ' 10.
        For i = -10 To 10 Step 0.01
            var1 = xEq.evaluate(i)
            var2 = yEq.evaluate(i)
            ' Any t at which either coordinate is undefined is dropped, so gaps in the curve stay
            ' as gaps.
            If Not xEq.nothingToGraph And Not yEq.nothingToGraph Then points.add(New GraphPoint(var1, var2))

        Next

    End Sub
    ''' <summary>
    ''' Fraction markup is bracketed so that numerator and denominator stay grouped. For example,
    ''' "&lt;F&gt;1/x+1&lt;f&gt;" becomes "&lt;F&gt;(1)/(x+1)&lt;f&gt;". Every "/" in the string is
    ''' changed, not only those inside the markup. If the equation contains a t, it is stored for
    ''' doParametric and no setup runs. In that case the bounds passed in are not stored.
    ''' </summary>
    Public Sub New(ByVal graphstring As String, ByVal xMin As Single, ByVal xMax As Single, Optional ByVal noSolveFormat As Boolean = False)
        If graphstring.IndexOf("<F>") >= 0 Then
            graphstring = graphstring.Replace("<F>", "<F>(").Replace("<f>", ")<f>").Replace("/", ")/(")
        End If
        _noSolverFormat = noSolveFormat
        Dim str As String

        ' The plus-sign form is used here only for the t test. The original string is what goes on
        ' to newSub or paramEquations.
        If noSolveFormat = False Then
            str = New Problem("").addInitialPlusSigns(graphstring)
        Else
            str = graphstring
        End If
        Dim eQ As New EquationStr(str)
        If eQ.hasVariable("t") Then
            Me.paramEquations = graphstring
        Else
            Me.newSub(graphstring)
            Me._xMin = xMin
            Me._xMax = xMax
        End If
    End Sub
    ''' <summary>
    ''' Sets up with the solver's plus-sign format, because _noSolverFormat stays False. xMin and
    ''' xMax are left at 0 until createPoints receives bounds.
    ''' </summary>
    Public Sub New(ByVal graphString As String)

        newSub(graphString)
    End Sub

    ''' <summary>
    ''' Accepts only strings without markup angle brackets and without x or y. It renames r to y and
    ''' T to x, so that r = f(T) runs through the Cartesian setup. createPointsPolar then reads each
    ''' evaluate result as a radius at that angle.
    ''' </summary>
    Sub setupPolar(ins As String)
        If InStr(ins, "<") > 0 Or InStr(ins, ">") > 0 Or InStr(ins, "y") > 0 Or InStr(ins, "x") Then
            _validGraph = False
            Exit Sub
        End If


        Dim graphS As String = ins.Replace("r", "y").Replace("T", "x")
        _IsPolar = True
        Me.setupGraphable(graphS)

    End Sub
    ''' <summary>
    ''' Normalizes the raw input before setup. Function notation f(x), g(x) and h(x) becomes y, and
    ''' exponent contents are bracketed. Inverse-trig exponents become arc names. It then either
    ''' hands off to setupPolar or renames f(T) and T for the Cartesian path.
    ''' </summary>
    Public Sub newSub(ByVal graphstring As String)

        Dim graphS As String = graphstring.Replace("<O>f,x<o>", "y").Replace("<O>g,x<o>", "y").Replace("<O>h,x<o>", "y").Replace("<Z>T<z>", "T")
        ' Bracketing comes first so that an inverse exponent always reads "<E>(-1)<e>"; the three
        ' patterns below rely on this, and they allow any number of parentheses around the -1.
        graphS = graphS.Replace("<E>", "<E>(").Replace("<e>", ")<e>")
        Dim regex As New System.Text.RegularExpressions.Regex("")
        graphS = System.Text.RegularExpressions.Regex.Replace(graphS, "sin\<E\>\(*-1\)*\<e\>", "arcsin")
        graphS = System.Text.RegularExpressions.Regex.Replace(graphS, "cos\<E\>\(*-1\)*\<e\>", "arccos")
        graphS = System.Text.RegularExpressions.Regex.Replace(graphS, "tan\<E\>\(*-1\)*\<e\>", "arctan")
        ' In the solver-format case, _graphString keeps the added plus signs. Either way, each
        ' "~...~" root is rewritten as a power.
        If (_noSolverFormat) Then
            _graphString = removeRoots(graphS)
        Else
            _graphString = removeRoots(New Problem(graphS).addInitialPlusSigns(graphS))
        End If
        ' Polar is chosen when f(T) notation is absent and either T appears, or an r appears
        ' outside "<r>" tags with no arc function present. In VB, And binds tighter than Or here,
        ' so the arc test applies only to the r test.
        If InStr(graphS, "<O>f,T<o>") <= 0 And (InStr(graphS.Replace("<r>", ""), "r") > 0 And graphS.IndexOf("arc") < 0 Or InStr(graphS, "T") > 0) Then
            Me.setupPolar(_graphString)
            Exit Sub
        End If

        ' With f(T) notation, T is only the name of the input variable, so the equation is graphed
        ' as an ordinary y = f(x).
        _graphString = _graphString.Replace("<O>f,T<o>", "y").Replace("T", "x")
        Me.setupGraphable(_graphString)
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Set only by setupPolar and cleared by Reset. It sends createPoints to createPointsPolar.
    ''' </summary>
    Dim _IsPolar As Boolean
    Public ReadOnly Property isPolarCoor As Boolean
        Get
            isPolarCoor = _IsPolar
        End Get
    End Property
    Private ReadOnly Property isHyperbola() As Boolean
        Get
            isHyperbola = _isHyperbola
        End Get
    End Property
    Private ReadOnly Property isCircle() As Boolean
        Get
            isCircle = Me._isCircle
        End Get
    End Property
    Private ReadOnly Property isEllipse() As Boolean
        Get
            Return Me._isEllipse
        End Get
    End Property
    Private ReadOnly Property vertexOneX() As Single
        Get
            Return Me.v1x
        End Get
    End Property
    Private ReadOnly Property vertexOneY() As Single
        Get
            Return Me.v1y
        End Get
    End Property
    Private ReadOnly Property vertexTwoX() As Single
        Get
            Return Me.v2x
        End Get
    End Property
    Private ReadOnly Property vertexTwoY() As Single
        Get
            Return Me.v1y
        End Get
    End Property
    Private ReadOnly Property majorRadius() As Single
        Get
            Return Me._majRadius
        End Get
    End Property
    Private ReadOnly Property minorRadius() As Single
        Get
            Return Me._minRadius
        End Get
    End Property
    Private ReadOnly Property centerX() As Single
        Get
            Return Me._centerX
        End Get
    End Property
    Private ReadOnly Property centerY() As Single
        Get
            Return Me._centerY
        End Get
    End Property
    Public Property defaultStepSize() As Single
        Get
            Return _defaultStepSize
        End Get
        Set(ByVal Value As Single)
            ' The stored step is half the assigned value, and the largest step is 20 times that.
            ' Assigning 0.2 stores 0.1, the getter returns 0.1, and _maxStep becomes 2.
            _defaultStepSize = Value / 2
            _maxStep = _defaultStepSize * 20
        End Set
    End Property

    Dim _isLine As Boolean
    Public ReadOnly Property hasSlope() As Boolean
        Get
            Return _isLine
        End Get
    End Property
    Dim _Rise, _Run As Single
    Public ReadOnly Property Rise() As Single
        Get
            Return _Rise
        End Get
    End Property
    Public ReadOnly Property Run() As Single
        Get
            Return _Run
        End Get
    End Property
    ''' <summary>
    ''' A whole-number slope gives just the Rise as text, such as "3". Otherwise the result is
    ''' fraction markup, such as "&lt;F&gt;3/4&lt;f&gt;" for Rise 3 and Run 4.
    ''' </summary>
    Public ReadOnly Property slopeText() As String
        Get
            Dim slope As String = "m="
            If Me.Run = 1 Then
                slope = Me.Rise
            Else
                slope = "<F>" & Me.Rise & "/" & Me.Run & "<f>"
            End If
            Return slope
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the equation is a straight line and, if so, stores its slope as Rise over
    ''' Run. It relies on EquationOper.findSlopeYIntercept and parses the text before the first
    ''' comma of the last step, taking the part after its "=". A fractional slope 3/4 gives Rise 3
    ''' and Run 4; a whole slope gives Run 1. Complex slopes and any answer that is empty or
    ''' contains "No slope", "Undefined" or "The" are treated as not a line.
    ''' </summary>
    Private Sub setupLine()
        Dim ans As StepHolder
        Dim prob As New ProblemInfo
        Dim eq As New EquationOper(_graphString, prob, "y", False, False, False, False, False, False)
        Dim eqstr As New EquationStr(_graphString)
        ' Logs, roots, imaginary parts, trig functions and x in a denominator on the right side
        ' each rule out a line before the solver is called.
        If eqstr.hasLog = True Or eqstr.hasRoot = True Or eqstr.hasImag = True Or eqstr.hasTrig = True Or eqstr.rightSide.hasVarInDenom("x") = True Then
            _isLine = False
            Exit Sub
        End If
        ans = eq.findSlopeYIntercept("", False, False)
        If InStr(ans.last, "No slope") > 0 Then
            _isLine = False
        ElseIf InStr(ans.last, "Undefined") > 0 Then
            _isLine = False
        ElseIf ans.last <> "" And ans.last.IndexOf("The") < 0 Then
            Dim a As ExprStr
            a = New ExprStr(Split(ans.last, ",")(0).Split("=")(1))
            If Not a.isComplex Then
                If (a.isFraction = True) Then
                    _Rise = a.numerator.value.ToSingle
                    _Run = a.denominator.value.ToSingle
                Else
                    _Rise = a.numerator.value.ToSingle
                    _Run = 1
                End If
                _isLine = True

            Else
                _isLine = False
            End If

        Else
            _isLine = False
        End If
    End Sub

    ''' <summary>
    ''' Fills points for a polar graph, with the angle in the x role and evaluate giving the radius.
    ''' An x = constant setup means a fixed angle, drawn as a ray. Any other curve is swept one 2*pi
    ''' window at a time until the curve repeats or leaves the view.
    ''' </summary>
    Private Sub createPointsPolar()
        Dim val As Double
        Dim lastRealVals As Boolean
        Dim i As Double = 0
        Dim j As Double = Math.PI * 2
        Dim count As Integer

        If isXeq() Then
            ' The stored right side is the fixed angle. When it equals pi/2 to 4 decimals, tan
            ' would blow up, so a vertical segment at x = 0 is drawn from 0 up to _yMax in steps
            ' of 0.1.
            If Math.Round(CDbl(_rightSide), 4) = Math.Round(Math.PI / 2, 4) Then
                For yVal As Double = 0 To _yMax Step 0.1
                    points.add(New GraphPoint(0, yVal))
                Next
            Else
                Dim angle As Double = CDbl(_rightSide)
                Dim startX, endX As Double
                ' The quadrant of the angle picks the half of the line to draw. Angles in [0,
                ' pi/2), 3*pi/2 and above, and negative angles use x from 0 to xMax; angles in
                ' [pi/2, 3*pi/2) use xMin to 0. For an angle of pi/4, this gives y = 1x for x from
                ' 0 to xMax.
                If angle >= 0 And angle < Math.PI / 2 Then
                    startX = 0
                    endX = xMax
                ElseIf angle >= Math.PI / 2 And angle < Math.PI Then
                    startX = xMin
                    endX = 0
                ElseIf angle >= Math.PI And angle < 3 * Math.PI / 2 Then
                    startX = xMin
                    endX = 0
                Else
                    startX = 0
                    endX = xMax
                End If
                ' The ray is drawn through a fresh evaluator for y = tan(angle) times x, which is
                ' built from its text.
                Dim lineEq As New GraphEvaluate("y=" & Math.Tan(CDbl(_rightSide)) & "x")
                For xVal As Double = startX To endX Step 0.1
                    points.add(New GraphPoint(xVal, lineEq.evaluate(xVal)))
                Next
            End If
        Else
            ' Each pass covers [i, j], one full turn of 2*pi. From the second pass on, the window
            ' moves forward by another turn.
            Do
                If count > 0 Then
                    i = i + Math.PI * 2
                    j = j + Math.PI * 2
                End If
                lastRealVals = False
                ' A step of 0.005 gives about 1257 samples per turn.
                For t As Double = i To j Step 0.005
                    val = evaluate(t)
                    Dim x As Double = convertToX(val, t)
                    Dim y As Double = convertToY(val, t)
                    ' Records whether any sample of this turn lands strictly inside the viewing
                    ' window.
                    If x > xMin And x < xMax And y > _yMin And y < _yMax Then lastRealVals = True
                    points.add(New GraphPoint(x, y))

                Next
                count = count + 1
                ' Stops once the radius at the window's start equals the radius at its end to 4
                ' decimals, once no sample of the last turn was in view, or after 41 turns. For r
                ' = 2cos(T), the radius repeats, so one turn suffices. A spiral keeps adding turns
                ' until it leaves the window.
                If Math.Round(evaluate(i), 4) = Math.Round(evaluate(j), 4) Or lastRealVals = False Or count > 40 Then
                    Exit Do
                End If
            Loop
            ' For curves with two roots, one extra turn from 0 to 2*pi is drawn with the minus
            ' root.
            If Me.hasMultipleYForX Then
                getPlus = False
                For i = 0 To Math.PI * 2 Step 0.005
                    val = evaluate(i)
                    Dim x As Double = convertToX(val, i)
                    Dim y As Double = convertToY(val, i)
                    points.add(New GraphPoint(x, y))

                Next
            End If
        End If


    End Sub
    Private Function convertToX(ByVal r As Double, ByVal t As Double) As Double
        convertToX = r * Math.Cos(t)
    End Function
    Private Function convertToY(ByVal r As Double, ByVal t As Double) As Double
        convertToY = r * Math.Sin(t)
    End Function
    Public Property xMax() As Single
        Get
            Return _xMax
        End Get
        Set(ByVal Value As Single)
            _xMax = Value
        End Set
    End Property
    Public Property xMin() As Single
        Get
            Return _xMin
        End Get
        Set(ByVal Value As Single)
            _xMin = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same halved step as the defaultStepSize getter, not the _nextXStep field.
    ''' </summary>
    Public ReadOnly Property nextXStep() As Single
        Get
            Return _defaultStepSize
        End Get
    End Property
    ''' <summary>
    ''' Applies the same f(x) renaming, plus signs and root rewriting as the graphString setter,
    ''' then compares the result with the stored string. An empty argument counts as not new.
    ''' </summary>
    Public Function isNewGraphString(ByVal newGraphString) As Boolean
        If newGraphString <> "" Then
            Dim tempString As String
            tempString = newGraphString.Replace("<O>f,x<o>", "y")
            tempString = removeRoots(New Problem(tempString).addInitialPlusSigns(tempString))
            Dim equ As New EquationStr(tempString)
            If tempString <> _graphString Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    Public Property graphString() As String
        Get
            Return _graphString
        End Get

        Set(ByVal Value As String)
            Dim tempString As String
            Dim eq As EquationStr
            ' f(x) notation is accepted only if nothing stands left of the "=" once the marker is
            ' removed and y does not appear. Other function notation, "<O>" markup or a comma,
            ' which would mean several equations, makes the graph invalid and resets the state.
            If InStr(Value, "<O>f,x<o>") > 0 Then
                Dim fun As New FunctionStr(Value.Replace("<O>f,x<o>", ""))
                If fun.leftSide.str <> "" Or fun.hasVariable("y") Then
                    _validGraph = False
                    Me.reset()
                    Exit Property
                End If
            Else
                If InStr(Value, "f(") > 0 Or InStr(Value, "<O>") > 0 Then
                    _validGraph = False
                    Me.reset()
                    Exit Property
                End If

                If InStr(Value, ",") > 0 Then
                    _validGraph = False
                    Me.reset()
                    Exit Property
                End If

            End If

            tempString = Value.Replace("<O>f,x<o>", "y")
            tempString = removeRoots(New Problem(tempString).addInitialPlusSigns(tempString))
            eq = New EquationStr(tempString)

            ' Assigning an equation that normalizes to the current string keeps all existing
            ' coefficients and points. Unlike newSub, this path skips exponent bracketing,
            ' inverse-trig renaming and polar detection, and goes straight to setupGraphable.
            If (tempString <> _graphString) And eq.equal <> "" Then
                Reset()
                _graphString = tempString
                Me.setupGraphable(_graphString)
            End If

        End Set
    End Property
    Private _noSolverFormat As Boolean
    Dim paramEquations As String
    Dim probInfo As New ProblemInfo
    ''' <summary>
    ''' getQuadraticVal takes the + root when this is True and the - root when it is False. For two
    ''' stored constant solutions, evaluate takes _rightSide when True and the alternate value when
    ''' False. createPoints flips it between passes to draw both branches.
    ''' </summary>
    Property getPlus() As Boolean
        Get
            Return _getPlus
        End Get
        Set(ByVal Value As Boolean)
            _getPlus = Value
        End Set
    End Property

    ''' <summary>
    ''' Set during setup when y has an even nonzero power, when a conic is found, or when several
    ''' solutions are stored. It makes createPointsPolar draw the second root.
    ''' </summary>
    Property hasMultipleYForX() As Boolean
        Get
            Return _multx
        End Get
        Set(ByVal Value As Boolean)
            _multx = Value
        End Set
    End Property
    ReadOnly Property checkValid() As Boolean
        Get
            Return _validGraph
        End Get
    End Property
    ReadOnly Property nothingToGraph() As Boolean
        Get
            Return _nothingToGraph
        End Get
    End Property

    ReadOnly Property inequality() As String
        Get
            Return _inEqual
        End Get
    End Property

    ''' <summary>
    ''' True when setupGraphable stored a second real x solution in _altXEqual.
    ''' </summary>
    ReadOnly Property altXEqual() As Boolean
        Get
            If Me._altXEqual <> 12345678 Then
                Return True
            End If
            Return False

        End Get
    End Property

    ''' <summary>
    ''' True when setup produced no y coefficients or xy terms and neither stored side mentions y.
    ''' In that case _rightSide holds a value of x rather than a value of y.
    ''' </summary>
    Private Function isXeq() As Boolean
        Return _leftA = 0 And _leftB = 0 And _leftC = 0 And Not Me._hasXyTerm And Not Me._hasXy2Term And Not New ExprStr(_rightSide).hasVariable("y") And Not New ExprStr(_leftSide).hasVariable("y")

    End Function
    ''' <summary>
    ''' Reports a vertical-line graph only for a valid Cartesian, non-parametric setup that was not
    ''' flagged as x-as-function-of-y.
    ''' </summary>
    ReadOnly Property isXEqual() As Boolean

        Get
            Dim rval As Boolean = True
            If isXeq() Then
                Return rval And _validGraph And Not _IsPolar And Not isdy And paramEquations = ""
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' True for the graph kinds whose points createPoints draws itself. A hyperbola counts only
    ''' when its two vertices have equal y.
    ''' </summary>
    ReadOnly Property hasPoints() As Boolean
        Get
            If isdy = True Or isPolarCoor = True Or isCircle = True Or (isHyperbola = True And v2y = v1y) Or Me.isEllipse = True Or _IsSpecialParab = True Or Me.paramEquations <> "" Then Return True Else Return False
        End Get
    End Property


    ''' <summary>
    ''' Puts the shared fields back to their starting values, including both 12345678 markers and
    ''' the placeholder table, so a new equation does not inherit old coefficients or flags.
    ''' _getPlus becomes False, unlike its initializer. integerPoints, the bounds, _validGraph and
    ''' paramEquations are not touched.
    ''' </summary>
    Private Sub Reset()
        _graphString = ""
        _getPlus = False
        _leftSide = ""
        _inputFormat = ""
        _multx = False
        _rightSide = ""
        _inEqual = ""
        _negBOver2A = 0
        _sqrtB2minus4a = 0
        _leftA = 0
        _leftB = 0
        _leftC = 0
        leftVar = False
        isdy = False
        _altYEqual = 12345678
        _hasXyTerm = False
        _hasXy2Term = False
        _IsPolar = False
        _IsSpecialParab = False
        _isHyperbola = False
        _isCircle = False
        _isEllipse = False
        _nothingToGraph = False
        specialCases.Clear()
        v1x = 0
        v2x = 0
        v1y = 0
        v2y = 0
        _centerX = 0
        _centerY = 0
        _altXEqual = 12345678
        _majRadius = 0
        _minRadius = 0
        _points.Clear()
    End Sub
    Public Function FormatEvalString(ByVal GetEvalString As String, ByVal GetX As Double) As String
        ' Every x is parenthesized before the number goes in, so negative inputs keep their sign.
        ' For example, "x^2" at x = -3 becomes "(-3)^2".
        GetEvalString = GetEvalString.Replace("x", "(x)")

        Dim str As String = GetEvalString
        GetEvalString = GetEvalString.Replace("x", GetX)
        ' A value such as 0.00001 prints as "1E-05". When an E appears past the first character,
        ' the value is substituted again in fixed notation with 32 decimals, so no exponent letter
        ' reaches the evaluator.
        If GetEvalString.IndexOf("E") > 0 Then
            GetEvalString = str.Replace("x", String.Format("{0:0.00000000000000000000000000000000}", GetX))
        End If
        GetEvalString = GetEvalString.Replace("{", "/")
        GetEvalString = GetEvalString.Replace("(+", "(").Replace("[+", "(")

        FormatEvalString = GetEvalString


    End Function

    Private Function evaluatePolar() As Double
        Dim theta As Double

    End Function

    ''' <summary>
    ''' Per-call copies of the y^2 and y coefficients that include any xy-term contributions at the
    ''' current x. getQuadraticVal reads these, not _leftA and _leftB.
    ''' </summary>
    Dim _tmpLeftA, _tmpLeftB As Double
    Public Function evaluate(ByVal x As Double) As Double

        Return evaluate(x, False)


    End Function
    ''' <summary>
    ''' Returns y for the given x. It checks stored constant solutions first, then rejects a
    ''' quadratic inequality, evaluates the right side, and finally solves the quadratic or linear
    ''' left side. Any undefined, non-finite or failing case returns 0 and sets _nothingToGraph, so
    ''' callers must read nothingToGraph instead of trusting a 0.
    ''' </summary>
    Public Function evaluate(ByVal x As Double, ByVal noRecursive As Boolean) As Double
        Dim total As Double
        Dim ans As Double
        Dim tempString As String = FormatEvalString(Me._rightSide, x)
        _nothingToGraph = False
        If tempString.IndexOf("E") > 0 Then
            tempString = tempString.Replace("x", String.Format("{0:0.00000000000000000000000000000000}", x))
        End If
        _tmpLeftA = _leftA
        _tmpLeftB = _leftB
        ' With a left side of x*y and _leftB at 0, the xy sub-evaluator gives x. So x*y = 6 at x =
        ' 2 has a y coefficient of 2, and the linear step below returns 6 / 2 = 3.
        If Me._hasXy2Term Then
            _tmpLeftA = _leftA + xy2Term.evaluate(x)
        End If
        If Me._hasXyTerm Then
            _tmpLeftB = _leftB + xyTerm.evaluate(x)
        End If
        Try
            ' Two constant y solutions were stored during setup. The right side holds the first
            ' and _altYEqual the second, and getPlus picks between them without evaluating
            ' anything.
            If _altYEqual <> 12345678 Then 'try to evaluate with the '+x' portion
                If getPlus Then
                    evaluate = _rightSide
                Else
                    evaluate = _altYEqual
                End If
                Exit Function
            End If
            If _altXEqual <> 12345678 Then 'try to evaluate with the '+x' portion
                If getPlus Then
                    evaluate = _rightSide
                Else
                    evaluate = _altXEqual
                End If
                Exit Function
            End If
            ' A y^2 term with an inequality has no single-valued curve here, so nothing is drawn.
            If _leftA <> 0 Then   'setup for quadratic
                If _inEqual <> "=" Then
                    _lastValid = False
                    _nothingToGraph = True
                    Return 0
                End If
            End If
            ' The substituted right side is computed numerically. Its value is the "right side"
            ' that the left-side coefficients are solved against.
            total = EvaluateExpression(tempString)
            If Double.IsNaN(total) Or Double.IsNegativeInfinity(total) Or Double.IsPositiveInfinity(total) Then
                _lastValid = False
                _nothingToGraph = True
                Return 0
            End If


            If Not _leftA = 0 And Not isdy Then
                If _inEqual <> "=" Then
                    _lastValid = False
                    _nextXStep = _defaultStepSize
                    _nothingToGraph = True
                    Return 0

                End If

                ' A real y exists only when B^2 >= 4A(C - R). With A = 1, B = 0, C = 0 and right
                ' side R = 4, 0 >= -16 holds and the roots are 2 and -2. With R = -1, 0 >= 4 fails
                ' and nothing is graphed.
                If (_tmpLeftB ^ 2 >= 4 * (_tmpLeftA) * (_leftC - total)) Then
                    ans = getQuadraticVal(total)
                    _first = False
                    Return ans

                Else
                    _nothingToGraph = True
                    Return 0
                End If

            End If
            ' For a linear left side the left constant is taken away and the value is divided by
            ' the y coefficient, so 2y = 4x + 6 at x = 1 gives 10 / 2 = 5.
            If _tmpLeftB <> 0 Then
                total = (total - _leftC) / _tmpLeftB
            Else
                ' With no y coefficient, as in an x = expression setup, the right side's value is
                ' returned unchanged.
                total = EvaluateExpression(tempString)

            End If
            If Double.IsNaN(total) Or Double.IsNegativeInfinity(total) Or Double.IsPositiveInfinity(total) Then
                _lastValid = False
                _nothingToGraph = True
                Return 0
            End If
            _lastValid = True
            _first = False
            Return total
        Catch ex As Exception
            _nothingToGraph = True
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Halves the interval between leftX and rightX. A nonzero evaluate value moves the right end
    ''' to the midpoint; a zero moves the left end. Because evaluate returns 0 where the curve is
    ''' undefined, this narrows in on where the value turns zero. It stops once the ends are closer
    ''' than a fifth of the stored step and the last value was nonzero, or after 51 halvings. It
    ''' returns that last function value, not an x.
    ''' </summary>
    Private Function findRoot(ByVal leftX As Single, ByVal rightX As Single) As Double
        Dim dblTolerance As Single = _defaultStepSize / 2
        Dim x0, x1, x2 As Single
        Dim fx0, fx1 As Single
        x0 = leftX
        x1 = rightX


        ' The first probe is at the right end, unless the value there is already 0, in which case
        ' it is at the left end.
        If evaluate(rightX, True) = 0 Then
            x2 = leftX

        Else
            x2 = rightX

        End If


        Dim count As Integer
        Do

            fx1 = evaluate(x2, True)
            If fx1 <> 0 Then
                x1 = x2
            Else
                x0 = x2
            End If
            x2 = (x0 + x1) / 2
            count = count + 1
            If Math.Abs(x0 - x1) < _defaultStepSize / 5 And fx1 <> 0 Or count > 50 Then Exit Do

        Loop

        Return fx1

    End Function
    ''' <summary>
    ''' Turns brackets into parentheses and writes out implied multiplication so the evaluator sees
    ''' explicit operators. For example, "2x(x+1)" becomes "2*x*(x+1)": first "x(" turns into "x*(",
    ''' and then the digit pass turns "2x" into "2*x".
    ''' </summary>
    Private Function PreFormatEvalString(ByVal GetEvalString As String) As String
        Dim tempStr As String = GetEvalString.Replace("[", "(").Replace("]", ")")
        tempStr = CleanExpression(tempStr)
        tempStr = tempStr.Replace("(+", "(")
        tempStr = tempStr.Replace("x(", "x*(")
        tempStr = tempStr.Replace(")x", ")*x")
        tempStr = tempStr.Replace("y(", "y*(")
        tempStr = tempStr.Replace(")y", ")*y")
        For i As Integer = 0 To 9
            tempStr = tempStr.Replace(i & "(", i & "*(")
            tempStr = tempStr.Replace(i & "y", i & "*y")
            tempStr = tempStr.Replace(i & "x", i & "*x")

        Next
        Return tempStr


    End Function
    ''' <summary>
    ''' Builds the quadratic formula as text and evaluates it: -B/(2A) plus or minus sqr(B^2 - 4A(C
    ''' - R))/(2A), with the sign chosen by getPlus. With A = 1, B = 0, C = 0 and R = 4, the result
    ''' is 0 + sqrt(16)/2 = 2 for the plus root and -2 for the minus root.
    ''' </summary>
    Private Function getQuadraticVal(ByVal cRight As Double) As Double
        Dim ans As Double
        Dim A As String

        _negBOver2A = EvaluateExpression("(-1*(" & _tmpLeftB & "))/(2*(" & _tmpLeftA & "))")


        If Me.getPlus Then
            A = _negBOver2A & "+(sqr((" & _tmpLeftB & ")^2-4*(" & _tmpLeftA & ")*(-1*(" & cRight & ")+" & _leftC & "))/(2*(" & _tmpLeftA & ")))"

            ans = EvaluateExpression(A)


        Else
            A = _negBOver2A & "-(sqr((" & _tmpLeftB & ")^2-4*(" & _tmpLeftA & ")*(-1*(" & cRight & ")+" & _leftC & "))/(2*(" & _tmpLeftA & ")))"
            ans = EvaluateExpression(A)

        End If
        ' A non-finite result comes back as 0. This path does not set _nothingToGraph.
        If Double.IsNaN(ans) Or Double.IsNegativeInfinity(ans) Or Double.IsPositiveInfinity(ans) Then
            Return 0
        End If
        Return ans

    End Function
    ''' <summary>
    ''' Runs an arbitrary expression through the same chain that setupGraphable uses on a right
    ''' side. The steps strip @ and &amp;, rewrite roots and pi, convert to input format, flatten
    ''' each term to numerator/(denominator), and insert explicit multiplication.
    ''' </summary>
    Public Function formatForEval(ByVal ins As String) As String
        Dim inFormat As String = ins
        inFormat = inFormat.Replace("@", "").Replace("&", "")
        inFormat = removeRoots(inFormat)
        inFormat = inFormat.Replace("`", "(" & Math.PI & ")")
        inFormat = changeToInputString(inFormat)
        inFormat = inFormat.Replace("S", "s").Replace("C", "c").Replace("T", "t").Replace("L", "l")
        Dim newPoly As New ComplexPolyStr(inFormat)
        inFormat = ""
        For Each exp As ComplexExprStr In newPoly.getExprAll
            inFormat = inFormat & exp.numerator.str
            If (exp.isFraction) Then
                inFormat = inFormat & "/(" & exp.denominator.str & ")"
            End If
        Next
        inFormat = CleanExpression(inFormat)
        inFormat = PreFormatEvalString(inFormat)
        formatForEval = inFormat


    End Function
    ''' <summary>
    ''' Analyzes an equation and fills the fields that evaluate and createPoints read. First it
    ''' normalizes logs, functions, e and pi, and rejects text with no relation sign or more than
    ''' one. It then measures the orders of x and y to flag x-as-function-of-y and invalid
    ''' inequalities. It builds the evaluable right side and reads the left-side coefficients, then
    ''' tests for a line or a conic. Where needed, it solves for x or y, storing extra
    ''' comma-separated solutions as alternates.
    ''' </summary>
    Private Sub setupGraphable(ByVal inTxt As String)
        Dim preLogRound As Integer
        Dim specialHasY As Boolean
        inTxt = New Problem("").addStar(inTxt)
        Dim varAlign, kkkk As String

        Try
            ' The global rounding setting is saved here, raised to 10 during setup, and restored
            ' after the Try. That restore is reached on success, on Exit Try and after the Catch.
            preLogRound = gRoundVar
            points.Clear()

            _validGraph = True
            Dim varAlign2 As String = inTxt

            Dim equ = New EquationStr(varAlign2)
            ' Log terms on each side are converted to natural logs separately. A side whose
            ' conversion returns empty text keeps its original form.
            If equ.hasLog Then
                If equ.rightSide.hasLog() Then
                    Dim ans As StepHolder = New LogPolyOper(equ.rightSide.str, probInfo).convertToLn()
                    If ans.last <> "" Then varAlign2 = equ.leftSide.str & equ.equal & ans.last
                End If
                equ = New EquationStr(varAlign2)
                If equ.leftSide.hasLog() Then
                    Dim ans As StepHolder = New LogPolyOper(equ.leftSide.str, probInfo).convertToLn()
                    If ans.last <> "" Then varAlign2 = ans.last & equ.equal & equ.rightSide.str
                End If


            End If
            varAlign2 = varAlign2.Replace("log" & ChrW(2) & "e" & ChrW(3), "ln")
            ' Each function call is hidden behind one placeholder letter, so the solver and the
            ' polynomial code treat something like sin(x) as a plain symbol. The calls come back
            ' through replaceSpecialCases when the right side is built.
            varAlign2 = removeSpecialCases(varAlign2)
            ' Writing e as a number also breaks any "sec" into "s(" + e + ")c". The second replace
            ' restores that text.
            varAlign2 = varAlign2.Replace("e", "(" & Math.E & ")").Replace("s(" & Math.E & ")c", "sec")
            varAlign2 = varAlign2.Replace("`", "(" & Math.PI & ")")
            gRoundVar = 10

            Dim sHolder As New StepHolder(Nothing)

            ' Input without "=" or an inequality sign is not a graph.
            If New EquationStr(varAlign2).equal = "" Then
                _validGraph = False
                Exit Try
            End If

            Dim mul As New MultiIneqStr(varAlign2)

            ' Compound inequalities and repeated "=" are rejected.
            If mul.equal2 <> "" Or mul.initStr.charCount("=") > 1 Then
                _validGraph = False
                Exit Try
            End If
            ' Records whether a hidden function's argument contains y. Meeting a placeholder whose
            ' argument has x but no y clears the flag and ends the scan, so the outcome depends on
            ' the order of the hashtable's keys.
            For Each kkkk In Me.specialCases.Keys
                If New ExprStr(specialCases(kkkk)).hasVariable("y") Then
                    specialHasY = True

                ElseIf New ExprStr(specialCases(kkkk)).hasVariable("x") Then
                    specialHasY = False
                    Exit For
                End If
            Next


            Dim eq As New EquationStr(varAlign2)
            ' An equation without y is simplified and then solved through EquationOper with "y" as
            ' the target. Either step falls back to the unsolved text when it returns empty.
            If eq.hasVariable("y") = False Then
                sHolder = New EquationOper(varAlign2, New ProblemInfo, "y", True, False, False, False, False, False).simplify(True, True)
                If sHolder.last <> "" Then
                    varAlign = sHolder.last
                Else
                    varAlign = varAlign2
                End If
                sHolder = New EquationOper(varAlign, New ProblemInfo, "y", True, False, False, False, False, False).solve(False, False, False, False, False, False)
                If sHolder.last <> "" Then
                    varAlign = sHolder.last
                Else
                    varAlign = varAlign2
                End If
            Else
                varAlign = varAlign2
            End If
            varAlign = removeRoots(varAlign)

            Dim varEquation As New EquationStr(varAlign)
            Dim newOrder, yOrder, xOrder As Single
            ' newOrder is the power of x on the right side; yOrder and xOrder are the powers of y
            ' and x on the left side.
            newOrder = CType(New PolyStr(varEquation.rightSide.str).order("x"), Single)
            yOrder = CType(New PolyStr(varEquation.leftSide.str).order("y"), Single)
            xOrder = CType(New PolyStr(varEquation.leftSide.str).order("x"), Single)

            ' An even power of y, such as y^2, has two roots, so both branches must be drawn.
            If ((yOrder Mod 2) = 0 And yOrder <> 0) Then
                _multx = True
            End If

            Dim numberOfVariables As Integer = varEquation.varListNoConstants.Count
            ' A squared y on the left and a right side linear in x, as in y^2 = x + 1, is graphed
            ' as x computed from y. A hidden function of y with a linear right side is treated the
            ' same way.
            If yOrder >= 2 And newOrder = 1 Then
                Me.isdy = True
            ElseIf specialHasY = True And newOrder = 1 Then
                Me.isdy = True
            ElseIf varEquation.equal <> "=" And (xOrder <> 1000 And newOrder <> 1000 And (yOrder >= 2 Or (numberOfVariables = 1 And (xOrder >= 2 Or newOrder >= 2)))) Then
                _validGraph = False
            ElseIf yOrder > 2 And numberOfVariables > 1 Then
                _validGraph = False

            End If


            ' The right side is rebuilt as evaluator text. The steps put back placeholder calls,
            ' expand pi, lowercase four function letters, flatten each term to numerator and
            ' denominator, convert to input format, clean, and make multiplication explicit. The
            ' result is what FormatEvalString substitutes x into.
            Dim rightSide2 As String = varEquation.rightSide.initStr.replaceFrontPlus()
            rightSide2 = Me.replaceSpecialCases(rightSide2)
            rightSide2 = rightSide2.Replace("`", "(" & Math.PI & ")")
            rightSide2 = rightSide2.Replace("S", "s").Replace("C", "c").Replace("T", "t").Replace("L", "l")
            Dim newPoly As New ComplexPolyStr(rightSide2)
            rightSide2 = ""

            For Each exp As ComplexExprStr In newPoly.getExprAll
                If exp.isMultiLevel And exp.checkMiddleDivision.isDivision Then
                    Dim exp2 As New ComplexExprStr(exp.denominator.str)
                    rightSide2 &= exp.numerator.oper & "(" & exp.numerator.removeFrontOper & "/" & exp2.numerator.str & ")/(" & exp2.denominator.str & ")"
                ElseIf exp.isMultiLevel Then
                    rightSide2 = rightSide2 & exp.str
                Else
                    rightSide2 = rightSide2 & exp.numerator.str
                    If (exp.isFraction) Then
                        rightSide2 = rightSide2 & "/(" & exp.denominator.str & ")"
                    End If
                End If
            Next
            rightSide2 = Me.changeToInputString(rightSide2)
            rightSide2 = CleanExpression(rightSide2)
            rightSide2 = PreFormatEvalString(rightSide2)

            _rightSide = rightSide2

            Dim newLeftString As New PolyStr(varEquation.leftSide.str)
            _leftSide = newLeftString.str
            Me.leftVar = newLeftString.hasVariable("x")

            ' Each left-side term containing x and y becomes its own evaluator of "y=" plus the
            ' term without y. Terms with y go to xyTerm and terms with y^2 to xy2Term. A later
            ' matching term replaces an earlier one.
            If newLeftString.hasVariable("x") Then
                For Each leftTerm As ExprStr In newLeftString.getExprAll

                    If leftTerm.hasVariable("x") Then
                        If CSng(leftTerm.numerator.getPower("y"c, 1).str) = 1 Then
                            _hasXyTerm = True
                            xyTerm = New GraphEvaluate("y=" & leftTerm.getExprExceptVar("y"))
                        ElseIf CSng(leftTerm.numerator.getPower("y"c, 1).str) = 2 Then
                            _hasXy2Term = True
                            xy2Term = New GraphEvaluate("y=" & leftTerm.getExprExceptVar("y"))

                        End If
                    End If
                Next

            End If
            ' Fractional left terms are rewritten as a decimal coefficient followed by their
            ' variables, so y/2 becomes coefficient 0.5 on y. A variable denominator stays as "/"
            ' plus its variables.
            If newLeftString.hasFraction Then

                _leftSide = ""
                For Each fracTerm As ExprStr In newLeftString.getExprAll
                    Dim num As Single = fracTerm.numerator.value.ToDouble / fracTerm.denominator.value.ToDouble

                    If fracTerm.denominator.hasVariable Then
                        _leftSide = _leftSide & (New MathString(num).addplus() & "/" & fracTerm.denominator.vars)
                    Else
                        _leftSide = _leftSide & (New MathString(num).addplus() & fracTerm.numerator.vars)
                    End If
                Next
                newLeftString = New PolyStr(_leftSide)
            End If
            If _leftA <> 0 Then 'setup for quadratic
                If _inEqual <> "=" Then
                    _validGraph = False

                End If
            End If


            ' For a left side quadratic in y, A comes from the first term when that term is the
            ' only one or is y^2. Otherwise, with exactly two terms, A comes from the second term.
            If newLeftString.order("y") = 2 Then 'setup for quadratic
                If newLeftString.numberOfTerms = 1 Or newLeftString.getExpr(0).numerator.getPower("y"c, 1).isSquared Then
                    _leftA = newLeftString.getExpr(0).numerator.value.ToDouble / newLeftString.getExpr(0).denominator.value.ToDouble

                ElseIf newLeftString.numberOfTerms = 2 Then
                    _leftA = newLeftString.getExpr(1).numerator.value.ToDouble / newLeftString.getExpr(1).denominator.value.ToDouble

                End If
                ' B and C come from the polynomial's b and c for y only when the second term has y
                ' and the first has no x. Otherwise B is 0 and only C is read.
                If newLeftString.getExpr(1).hasVariable("y") And Not newLeftString.getExpr(0).hasVariable("x") Then

                    _leftB = CDbl(newLeftString.b("y"))

                    _leftC = CDbl(newLeftString.c("y"))
                Else
                    _leftB = 0
                    _leftC = CDbl(newLeftString.c("y"))

                End If

            Else
                _leftA = 0
                ' A lone y coefficient is read only from a first term free of x. For a left side
                ' of 2y + 3, this gives B = 2 and, through the loop below, C = 3.
                If newLeftString.getExpr(0).hasVariable("y") And Not newLeftString.getExpr(0).hasVariable("x") Then

                    _leftB = newLeftString.getExpr(0).numerator.value.ToDouble / newLeftString.getExpr(0).denominator.value.ToDouble

                    ' c("y") reads a quadratic only, so the constant terms are added up here.
                    _leftC = 0
                    For Each leftTerm As ExprStr In newLeftString.getExprAll
                        If Not leftTerm.hasVariable Then _leftC += leftTerm.numerator.value.ToDouble / leftTerm.denominator.value.ToDouble
                    Next
                Else
                    _leftB = 0
                    _leftC = 0

                End If

            End If
            ' Slope detection runs only when the left side is linear in y and the right side has
            ' no exponent.
            If _leftA = 0 And Not varEquation.rightSide.initStr.hasExponent Then setupLine()
            Me.setupConic(varEquation.rightSide.str)
            ' evaluate divides by B, so a negative B reverses the inequality. For -2y < x, the
            ' stored relation is ">", matching y > -x/2.
            If _leftB < 0 Then
                _inEqual = varEquation.flipEqual
            Else
                _inEqual = varEquation.equal

            End If

            ' Circles, ellipses, equal-height hyperbolas, sideways parabolas and parametric graphs
            ' are drawn from the fields already set, so solving stops here. Polar and x-from-y
            ' graphs continue.
            If hasPoints = True And _IsPolar = False And Me.isdy = False Then Exit Try
            Dim newEqu As EquationStr
            Dim yEquation, xEquation As StepHolder
            ' The equation is solved for x. Coefficients 1, 0 and 0 make evaluate's linear step
            ' return the right side unchanged. createPoints later renames y to x inside that right
            ' side so that y samples can be fed in.
            If isdy = True Then
                yEquation = New EquationOper(varEquation.str, New ProblemInfo, "x", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                If yEquation.last <> "" Then
                    newEqu = New EquationStr(yEquation.last)
                    _rightSide = Me.formatItForEvaluate(newEqu.rightSide.initStr.replaceFrontPlus)
                    _leftSide = Me.formatItForEvaluate(newEqu.leftSide.initStr.replaceFrontPlus)
                    _leftB = 1
                    _leftA = 0
                    _leftC = 0

                End If

            ElseIf Not varEquation.hasVariable("y") Then
                xEquation = New EquationOper(varEquation.str, New ProblemInfo, "x", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                If xEquation.last <> "" Then
                    _rightSide = Me.formatItForEvaluate(New EquationStr(xEquation.last).rightSide.initStr.replaceFrontPlus)
                    If InStr(xEquation.last, ",") > 0 Then
                        Dim count As Integer = 0
                        For Each str As String In New EquationStr(xEquation.last).rightSide.initStr.replaceFrontPlus.Split(",")
                            str = Me.formatItForEvaluate(str).Replace("S", "s").Replace("C", "c").Replace("T", "t").Replace("L", "l")


                            ' Solutions whose text contains an i are skipped as non-real.
                            If InStr(str, "i") = False Then
                                If count = 0 Then
                                    _rightSide = EvaluateExpression(Me.formatItForEvaluate(str))
                                Else
                                    _altXEqual = EvaluateExpression(Me.formatItForEvaluate(str))
                                End If
                                count = count + 1
                            End If
                        Next
                        If count = 0 Then
                            _validGraph = False
                        Else
                            _multx = True
                        End If

                    End If

                End If

            ElseIf varEquation.varListNoConstants.Count = 1 Then
                Dim yEq As StepHolder = New EquationOper(varEquation.str, New ProblemInfo, "y", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                If yEq.last <> "" Then

                    _rightSide = Me.formatItForEvaluate(New EquationStr(yEq.last).rightSide.initStr.replaceFrontPlus)
                    _leftB = 1
                    _leftA = 0
                    _leftC = 0
                    If InStr(yEq.last, ",") > 0 Then
                        Dim count As Integer = 0
                        For Each str As String In New EquationStr(yEq.last).rightSide.initStr.replaceFrontPlus.Split(",")

                            str = Me.formatItForEvaluate(str).Replace("S", "s").Replace("C", "c").Replace("T", "t").Replace("L", "l")


                            If InStr(str, "i") = False Then
                                If count = 0 Then
                                    _rightSide = EvaluateExpression(str)
                                Else
                                    _altYEqual = EvaluateExpression(str)
                                End If
                                count = count + 1
                            End If
                        Next
                        _multx = True
                        If count = 0 Then
                            _validGraph = False
                        Else
                            _multx = True
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception during analysis leaves the graph invalid instead of passing the error
            ' on.
            _validGraph = False
        End Try

        gRoundVar = preLogRound


    End Sub

    ''' <summary>
    ''' Converts a solver answer into evaluator text. It rewrites roots, converts to input format,
    ''' expands placeholders, lowercases four function letters, cleans, and makes multiplication
    ''' explicit.
    ''' </summary>
    Private Function formatItForEvaluate(ByVal ins As String) As String
        Dim equ As New EquationStr(ins)
        Dim result As String

        result = changeToInputString(removeRoots(ins))
        result = replaceSpecialCases(result)
        result = result.Replace("S", "s").Replace("C", "c").Replace("T", "t").Replace("L", "l")
        result = CleanExpression(result)
        result = PreFormatEvalString(result)
        Return result


    End Function
    ''' <summary>
    ''' Classifies a conic from the left-side coefficients and the right-side polynomial in x, and
    ''' stores its center, radii or vertices. The equation is first rewritten as y2*Y^2 + x2*Y +
    ''' a*X^2 + x*X + y = 0 and then completed to squares.
    ''' </summary>
    Private Sub setupConic(ByVal intxt As String)
        Dim x2, x, y2, y, a, k As Single

        Dim ans As PolyStr = New PolyStr(intxt)
        ' Complex right sides, xy terms and x inside an exponent leave the graph unclassified.
        If ans.isComplex = True Or _hasXyTerm = True Or _hasXy2Term = True Or ans.hasVarInExp() Then Exit Sub

        ' y2 takes the y^2 coefficient, x2 the y coefficient, and y the left constant.
        y2 = _leftA
        x2 = _leftB
        y = _leftC

        ' On a right side quadratic in x, a is read from the first term and x from the second. Any
        ' leftover constant is subtracted from y.
        If ans.order("x") = 2 Then 'setup for direct conic

            a = ans.getExpr(0).numerator.value.ToDouble / ans.getExpr(0).denominator.value.ToDouble

            If ans.getExpr(1).hasVariable("x") Then
                x = ans.getExpr(1).numerator.value.ToDouble / ans.getExpr(1).denominator.value.ToDouble
                If ans.numberOfTerms > 2 Then
                    y = y - ans.getExpr(2).numerator.value.ToDouble / ans.getExpr(2).denominator.value.ToDouble
                End If

            Else
                x = 0
                y = y - CDbl(ans.c("x"))
            End If

        Else
            a = 0
            If ans.getExpr(0).hasVariable("x") Then
                x = ans.getExpr(0).numerator.value.ToDouble / ans.getExpr(0).denominator.value.ToDouble
                If ans.numberOfTerms > 1 Then
                    y = y - ans.getExpr(1).numerator.value.ToDouble / ans.getExpr(1).denominator.value.ToDouble
                End If
            Else
                x = 0
                y = y
            End If

        End If
        ' Negating a and x moves the right side's x terms to the left, so every coefficient now
        ' belongs to one side equal to 0.
        a = -(a)
        x = -(x)
        ' Multiplying everything by -1 keeps the constant at or below 0.
        If y > 0 Then
            a = -(a)
            x = -(x)
            x2 = -(x2)
            y2 = -(y2)
            y = -(y)

        End If
        ' If both squared coefficients are negative, everything is negated again so the ellipse
        ' test below sees positive values.
        If a < 0 And (y2 < 0) Then
            a = -(a)
            x = -(x)
            x2 = -(x2)
            y2 = -(y2)
            y = -(y)
        End If
        ' Completing both squares gives a(X + x/2a)^2 + y2(Y + x2/2y2)^2 = k. For a left side of
        ' y^2 and a right side of -x^2 + 9, a = 1, x = 0, y = -9 and y2 = 1. So k = 9, the center
        ' is (0, 0), and the circle's radius is sqrt(9/1) = 3.
        k = -(y) + (x ^ 2 / (4 * (a))) + (x2 ^ 2) / (4 * (y2))
        ' A negative k means no real points. It is clamped to 0, so the radii and vertex offsets
        ' become 0 rather than NaN.
        If k < 0 Then k = 0

        If (a * y2) <> 0 Then
            ' Opposite signs, with y^2 negative, give a hyperbola that opens left and right. Its
            ' vertices lie sqrt(k/a) either side of x = -x/(2a), at height -x2/(2y2).
            If y2 < 0 And a >= 0 And (a * y2) <> 0 Then

                _isHyperbola = True
                v1x = -(x / (2 * a)) + (k / (a)) ^ 0.5
                v1y = -(x2 / (2 * y2))
                v2x = -(x / (2 * a)) - (k / (a)) ^ 0.5
                v2y = -(x2 / (2 * y2))
                _multx = True

            ElseIf Not (a > 0 Xor y2 > 0) Then
                _centerX = -(x / (2 * a))
                _centerY = -(x2 / (2 * y2))

                If a = y2 Then
                    _isCircle = True

                    _majRadius = (k / (a)) ^ 0.5
                Else
                    _isEllipse = True
                    _majRadius = (k / (a)) ^ 0.5
                    _minRadius = (k / (y2)) ^ 0.5
                End If
                _multx = True

            End If
        Else

            ' Without x^2 but with y^2 and a linear x, the curve is a parabola opening sideways.
            ' Its vertex height is -x2/(2y2), and the vertex x comes from solving the rewritten
            ' equation for X at that height.
            If y2 <> 0 And a = 0 And x <> 0 Then
                _IsSpecialParab = True
                v2y = -(x2 / (2 * y2))
                v2x = (-1 * ((y2 * v2y ^ 2) + (x2 * v2y) + (y))) / (x)

                Exit Sub


            End If


        End If

    End Sub

    Private Function changeToInputString(ByVal ins As String) As String
        Dim ex As New Example
        changeToInputString = ex.changeToInputFormat(ins)

    End Function
    ''' <summary>
    ''' Undoes removeSpecialCases for evaluation. Placeholders return to their stored call text, the
    ''' one-letter function codes become evaluator names, and "|" pairs become abs( ... ).
    ''' </summary>
    Private Function replaceSpecialCases(ByVal ins As String) As String
        Dim ch As String
        Dim inString As String = ins
        For Each str As String In Me.specialCases.Keys
            inString = inString.Replace(str, specialCases(str))
        Next
        ' The order matters. Each letter is replaced only after every letter appearing in its
        ' output has been handled. For example, a becomes cosh after c has already become sinh, so
        ' the c of cosh stays intact.
        inString = inString.Replace("h", "sqr")
        inString = inString.Replace("b", "sin")
        inString = inString.Replace("c", "sinh")
        inString = inString.Replace("d", "cos")
        inString = inString.Replace("a", "cosh")
        inString = inString.Replace("f", "tan")
        inString = inString.Replace("g", "tanh")
        inString = inString.Replace("j", "log")
        inString = inString.Replace("k", "logtn")
        inString = inString.Replace("v", "cot")
        inString = inString.Replace("m", "csc")
        inString = inString.Replace("w", "cot")
        inString = inString.Replace("A", "asi")
        inString = inString.Replace("B", "aco")
        inString = inString.Replace("C", "ata")

        Dim ans As String
        Dim pastFirstAbs As Boolean
        ' Bars alternate between opening and closing, so "|x|+1" becomes "abs(x)+1". Nested bars
        ' cannot be told apart from consecutive ones.
        For i2 As Integer = 0 To inString.Length - 1
            ch = inString(i2)

            If ch = "|" Then
                If pastFirstAbs Then
                    ans = ans & ")"
                Else
                    ans = ans & "abs("
                End If
                If pastFirstAbs Then
                    pastFirstAbs = False
                Else
                    pastFirstAbs = True
                End If
            Else
                ans = ans & ch
            End If
        Next
        replaceSpecialCases = ans


    End Function
    ''' <summary>
    ''' Replaces each function call with a fresh placeholder letter and records the call in
    ''' specialCases. The scan first shortens function names to one-letter codes. For each code, it
    ''' copies a following ^...^ exponent onto the placeholder. It then collects the argument up to
    ''' a closing parenthesis or an operator outside any exponent. sec, csc and cot are stored as 1
    ''' over cos, sin and tan.
    ''' </summary>
    Private Function removeSpecialCases(ByVal ins As String) As String
        Dim mChar As MathChar
        Dim maxCount As Integer
        Dim newVal, ch As String
        Dim seriesOfLetters As String
        Dim insideExp As Boolean
        Dim grouping As Boolean
        Dim str As String
        Dim insParen As Integer
        Dim innerVal As String
        Dim ins2 As String = ins
        ins2 = ins2.Replace("@", "").Replace("&", "")
        ' Longer names are shortened first, so sinh is not split into sin followed by h. The same
        ' applies to cosh and tanh.
        ins2 = ins2.Replace("sinh", "c")
        ins2 = ins2.Replace("sin", "b")
        ins2 = ins2.Replace("cosh", "a")
        ins2 = ins2.Replace("cos", "d")
        ins2 = ins2.Replace("tanh", "g")
        ins2 = ins2.Replace("tan", "f")
        ins2 = ins2.Replace("sqr", "h")
        ins2 = ins2.Replace("log" & ChrW(2) & "e" & ChrW(3), "j")
        ins2 = ins2.Replace("ln", "j")
        ins2 = ins2.Replace("log", "k")
        ins2 = ins2.Replace("sec", "v")
        ins2 = ins2.Replace("csc", "m")
        ins2 = ins2.Replace("cot", "w")
        ins2 = ins2.Replace("asi", "A")
        ins2 = ins2.Replace("aco", "B")
        ins2 = ins2.Replace("ata", "C")

        specialCases.Clear()

        ' Any letter from a to k other than e and i, and v, m or w, is treated as a function code.
        ' A plain x or y is therefore copied unchanged.
        For i As Integer = 0 To ins2.Length - 1
            ch = ins2.Chars(i)
            If (ch >= "a" And ch <= "k" And ch <> "e" And ch <> "i") Or (ch = "v" Or ch = "m" Or ch = "w") Then
                ' Placeholders are letters counted up from m, one per call found in this string.
                newVal = Chr(109 + maxCount)
                seriesOfLetters = ch
                removeSpecialCases = removeSpecialCases + newVal
                ' The ^...^ exponent is copied onto the placeholder, which keeps powers such as
                ' sin^2 on the hidden call.
                If ins2.Chars(i + 1) = "^" Then
                    i = i + 1
                    Do
                        removeSpecialCases = removeSpecialCases & ins2.Chars(i)
                        i = i + 1
                    Loop While ins2.Chars(i) <> "^"
                    removeSpecialCases = removeSpecialCases & ins2.Chars(i)
                End If
                str = ch + "("
                insideExp = False
                innerVal = ""
                ' Collects the argument. Parentheses are counted, exponent markers toggle
                ' insideExp, and characters between the ChrW(2) and ChrW(3) grouping marks are
                ' left out of the argument text.
                Do
                    i = i + 1
                    ch = ins2.Chars(i)
                    mChar = New MathChar(ch)
                    If Not grouping And mChar.str <> ChrW(2) Then innerVal = innerVal & ch
                    If mChar.isExponent Then
                        If insideExp Then
                            insideExp = False
                        Else
                            insideExp = True
                        End If
                    ElseIf mChar.str = ChrW(2) Then
                        grouping = True
                    ElseIf mChar.str = ChrW(3) Then
                        grouping = False

                    ElseIf ch = "(" Then
                        insParen += 1
                    ElseIf ch = ")" Then
                        insParen -= 1
                    End If
                Loop Until (ch = ")" And insParen <= 0) Or (insParen = 0 And Not insideExp And (mChar.isOperator Or mChar.str = "/" Or mChar.isDivision Or mChar.isEqual)) Or i >= ins2.Length - 1
                ' When the argument ended at an operator, the index steps back so the outer loop
                ' copies that operator into the result.
                If (mChar.isOperator Or mChar.str = "/" Or mChar.isDivision Or mChar.isEqual) Then
                    i = i - 1
                End If
                ' An extra ")" belongs to an enclosing group. It is trimmed off the argument, and
                ' the index steps back so the outer loop copies it.
                If ch = ")" And insParen < 0 Then
                    innerVal = innerVal.TrimEnd(")")
                    i = i - 1

                End If

                ' A parenthesized argument is reduced to what lies inside its outer parentheses
                ' before its terms are flattened.
                Dim fact As New ComplexPolyStr(innerVal)
                If fact.hasParen = True Then
                    fact = New ComplexPolyStr(New FactorStr(innerVal).insideParen.str)
                End If
                For Each exp As ComplexExprStr In fact.getExprAll
                    str = str & exp.numerator.str
                    If (exp.isFraction) Then
                        str = str & "/(" & exp.denominator.str & ")"
                    End If
                Next
                str = str & ")"


                ' Reciprocal functions store their argument under the matching base code, so a
                ' secant call is stored as (1/d(...)), and replaceSpecialCases later turns d into
                ' cos.
                If seriesOfLetters = "v" Or seriesOfLetters = "m" Or seriesOfLetters = "w" Then

                    str = str.Replace("w", "f")
                    str = str.Replace("m", "b")
                    str = str.Replace("v", "d")
                    specialCases.Add(newVal, "(1/" & str & ")")
                Else
                    specialCases.Add(newVal, str)
                End If
                maxCount = maxCount + 1

            Else
                removeSpecialCases = removeSpecialCases + ch
            End If
        Next
        Return removeSpecialCases


    End Function
    ''' <summary>
    ''' Rewrites every "~...~" root span as a power. The closing "^" pairs with the one before the
    ''' index, forming a ^...^ exponent block of the kind removeSpecialCases reads. A root of index
    ''' 3 around x+1 becomes "(x+1)^(1/3)^".
    ''' </summary>
    Private Function removeRoots(ByVal ins As String) As String
        Dim ch As String
        Dim i As Integer
        Dim seriesOfLetters As String
        For i = 0 To ins.Length - 1
            ch = ins.Chars(i)
            If ch = "~" Then
                i = i + 1
                seriesOfLetters = ""
                Do
                    seriesOfLetters = seriesOfLetters & ch
                    ch = ins.Chars(i)
                    i = i + 1
                Loop Until ch = "~" Or i = ins.Length
                seriesOfLetters = seriesOfLetters & ch
                Dim r As New RootExprStr(seriesOfLetters)

                removeRoots = removeRoots & "(" & r.insideRootParen & ")^(1/" & r.index & ")^"
                ' Steps back one place so the For loop's increment lands on the character right
                ' after the closing "~".
                i = i - 1
            Else
                removeRoots = removeRoots & ch
            End If
        Next
        Return removeRoots
    End Function
    ''' <summary>
    ''' Stores the viewing window before drawing, because the polar, x-from-y and hyperbola loops
    ''' read these bounds.
    ''' </summary>
    Public Sub createPoints(ByVal xMin As Single, ByVal xMax As Single, ByVal yMin As Single, ByVal yMax As Single)
        _xMin = xMin
        _xMax = xMax
        _yMin = yMin
        _yMax = yMax
        createPoints()
    End Sub

    ''' <summary>
    ''' Parametric graphs always redraw. Other graphs are drawn here only when hasPoints is True and
    ''' the relation is "=". Otherwise points and integerPoints are left untouched.
    ''' </summary>
    Public Sub createPoints()
        If paramEquations <> "" Then
            _validGraph = True
            Me.doParametric()
            Exit Sub
        End If


        If hasPoints = True And _inEqual = "=" Then
            _points.Clear()
            _intPoints.Clear()
            Dim pPiX, pPiY As Single
            If isPolarCoor Then
                createPointsPolar()
                Exit Sub
            End If

            Dim newY, newX As Double
            Dim i, dist As Single, x2, y2, y3, y4 As Single
            ' For x as a function of y, y runs over the window in 1000 steps of width range/1000,
            ' so yMin -10 and yMax 10 give steps of 0.02. Each result is plotted as (x, y).
            If isdy Then
                Dim x3 As Integer
                dist = Math.Abs(_yMin - _yMax) / (1000)
                ' Renaming y to x in the stored right side lets evaluate substitute the y sample.
                ' Later calls find the text already renamed.
                _rightSide = _rightSide.Replace("y", "x")
                _leftSide = _leftSide.Replace("x", "y")
                For i = _yMin To _yMax - dist / 2 Step dist

                    newX = evaluate(i, True)
                    points.add(New GraphPoint(newX, i))

                Next
                ' Integer points use each whole y across the window and keep only defined results.
                For x3 = _yMin To _yMax

                    newY = evaluate(x3, True)
                    If _nothingToGraph = False Then _intPoints.Add(New GraphPoint(newY, x3))

                Next

            ElseIf isCircle Then
                ' Steps of 0.01 radians give about 629 points around the center.
                For i = 0 To 2 * Math.PI Step 0.01
                    pPiX = majorRadius * Math.Cos(i) + centerX
                    pPiY = majorRadius * Math.Sin(i) + centerY
                    points.add(New GraphPoint(pPiX, pPiY))

                Next
            ElseIf isEllipse Then
                Dim r As Single
                For i = 0 To 2 * Math.PI Step 0.01

                    ' The radius at angle i comes from the ellipse's polar form about its center,
                    ' 1/sqrt(cos^2/major^2 + sin^2/minor^2).
                    r = Math.Sqrt(1 / ((Math.Cos(i) ^ 2) / majorRadius ^ 2 + (Math.Sin(i) ^ 2) / (minorRadius ^ 2)))

                    pPiX = r * Math.Cos(i) + centerX
                    pPiY = r * Math.Sin(i) + centerY
                    points.add(New GraphPoint(pPiX, pPiY))

                Next
            ElseIf isHyperbola Then
                ' Vertices are sorted, so startX is the left branch's tip and endX the right
                ' branch's tip.
                Dim startX, endX As Single
                If vertexOneX < vertexTwoX Then
                    startX = vertexOneX
                    endX = vertexTwoX
                Else
                    startX = vertexTwoX
                    endX = vertexOneX
                End If
                dist = Math.Abs(xMin - xMax) / (1000)
                getPlus = False
                ' The left branch is traced with the minus root from xMin out to its vertex, then
                ' with the plus root back to xMin. That gives one continuous path around the tip.
                For x2 = _xMin To startX - dist / 2 Step dist

                    y3 = evaluate(x2, True)

                    points.add(New GraphPoint(x2, y3))
                Next
                getPlus = True

                For i = startX - dist / 2 To _xMin Step -dist

                    y4 = evaluate(i, True)
                    points.add(New GraphPoint(i, y4))
                Next
                ' The last point is repeated to separate the left branch from the right branch.
                If points.Count > 0 Then
                    points.add(points(points.count - 1))
                End If
                getPlus = False

                ' The right branch mirrors the left one. The minus root goes from xMax in to the
                ' vertex, then the plus root goes back out to xMax.
                For x2 = xMax To endX + dist / 2 Step -dist

                    y3 = evaluate(x2, True)
                    points.add(New GraphPoint(x2, y3))
                Next
                getPlus = True
                For i = endX + dist / 2 To _xMax Step dist

                    y4 = evaluate(i, True)
                    points.add(New GraphPoint(i, y4))

                Next

            ElseIf _IsSpecialParab Then
                ' The sign of _leftA decides which side of the vertex is swept. Both roots are
                ' drawn, and the first sweep starts from the minus root.
                getPlus = False
                Dim xd As Single = Math.Abs(xMin - xMax) / (1000)
                If _leftA > 0 Then
                    For x2 = _xMin To v2x - xd / 2 Step xd
                        y3 = evaluate(x2, True)
                        points.add(New GraphPoint(x2, y3))
                    Next
                    getPlus = True
                    For x2 = v2x - xd / 2 To _xMin Step -xd

                        y3 = evaluate(x2, True)
                        points.add(New GraphPoint(x2, y3))
                    Next

                Else
                    getPlus = True

                    For x2 = v2x To _xMax Step xd
                        y3 = evaluate(x2, True)
                        points.add(New GraphPoint(x2, y3))
                    Next
                    getPlus = False
                    For x2 = v2x To _xMax Step xd
                        y3 = evaluate(x2, True)
                        points.add(New GraphPoint(x2, y3))
                    Next

                End If
                getPlus = False

            End If

            ' Integer points are taken for each whole x in the window, once with each root. Only
            ' defined values are kept.
            If isdy = False Then
                Dim y5 As Integer
                For y5 = xMin To xMax
                    y2 = evaluate(y5)
                    If _nothingToGraph = False Then
                        _intPoints.Add(New GraphPoint(y5, y2))
                    End If
                Next
                ' This flip and the one after the integer pass cancel, so getPlus ends as the
                ' drawing loops left it. In the x-from-y case, only the final flip runs, so
                ' getPlus ends reversed.
                If getPlus Then
                    getPlus = False
                Else
                    getPlus = True

                End If
                For y5 = xMin To xMax
                    y2 = evaluate(y5)
                    If _nothingToGraph = False Then
                        _intPoints.Add(New GraphPoint(y5, y2))
                    End If
                Next
            End If
            If getPlus Then
                getPlus = False
            Else
                getPlus = True

            End If
            _validGraph = True

        End If

    End Sub
    ''' <summary>
    ''' Returns the list itself, so callers see later redraws and any changes they make affect this
    ''' object.
    ''' </summary>
    Public ReadOnly Property points() As ArrayList
        Get
            points = _points
        End Get
    End Property

    Public ReadOnly Property integerPoints() As ArrayList
        Get
            Return _intPoints
        End Get
    End Property

End Class
