''' <summary>
''' Common base of the math text classes (ExprBase, PolyBase, ComplexFactorStr, RootBase, AbsBase,
''' ValueStr, TermStr, FactorStr, PowStr, EquationStr ...). It wraps the text in a MathString that
''' subclasses and callers read and rewrite in place, and it answers the text queries (variables,
''' roots, logs, trig ...) that every string class shares.
''' </summary>
Public Class AlgStr

    ''' <summary>
    ''' The wrapped text. Subclasses rewrite it in place (_initStr.str = ...), so it is always the
    ''' same object that initStr hands out.
    ''' </summary>
    Protected _initStr As MathString

    ''' <summary>
    ''' Position tag set by the splitters: the term index in PolyBase.getExprAllStr, the factor
    ''' index in ComplexFactorStr.getFactors. 0 by default.
    ''' </summary>
    Public id As Integer

    Private _probInfo As ProblemInfo

    ''' <summary>
    ''' Problem settings handed to the operation classes that subclasses create. Never Nothing:
    ''' a fresh ProblemInfo is made on first use.
    ''' </summary>
    Friend ReadOnly Property probInfo() As ProblemInfo
        Get
            If _probInfo Is Nothing Then _probInfo = New ProblemInfo
            Return _probInfo
        End Get
    End Property

    ''' <summary>
    ''' The current text (the text of initStr).
    ''' </summary>
    Public ReadOnly Property str() As String
        Get
            Return _initStr.str
        End Get
    End Property

    ''' <summary>
    ''' The live MathString that holds the text; callers change the text through initStr.str.
    ''' </summary>
    Public ReadOnly Property initStr() As MathString
        Get
            Return _initStr
        End Get
    End Property

    ''' <summary>
    ''' True when this text and other are the same coefficient (both texts without a leading "+"
    ''' are equal), as ExprStr.isEquivalentTo.
    ''' </summary>
    Default Public ReadOnly Property isEquivalentText(ByVal other As AlgStr) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The text with a "+" in front unless it already starts with "+", "-" or "*".
    ''' </summary>
    Public Function addplus() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The text without its leading operator ("+", "-" or "*").
    ''' </summary>
    Public Function removeFrontOper() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The named constants in the text (e, i ...) in order of first appearance.
    ''' </summary>
    Public ReadOnly Property constantList() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Distinct variable letters in order of first appearance, constants included.
    ''' </summary>
    Public ReadOnly Property varList() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' varList without the named constants.
    ''' </summary>
    Public ReadOnly Property varListNoConstants() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The index-th entry of varList, "" when there is none.
    ''' </summary>
    Public Function getVar(ByVal index As Integer) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Maximum bracket nesting depth of the text (0 = no brackets).
    ''' </summary>
    Public ReadOnly Property parenDepth() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The text with every occurrence of var replaced by value (bracketed as needed). The meaning
    ''' of the flag (True only in ProofTop) is not known yet.
    ''' </summary>
    Public Function evaluate(ByVal var As String, ByVal value As String, Optional ByVal flag As Boolean = False) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Numeric value of the (constant) text as a decimal string, after simplifying.
    ''' </summary>
    Public Function makeDecimalAndSimplify(Optional ByVal flag As Boolean = False) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Number of absolute-value groups that contain var.
    ''' </summary>
    Public Function varInABSCount(ByVal var As String) As Integer
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains an absolute-value bar "|".
    ''' </summary>
    Public Function hasABS() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a named constant (e, pi ...).
    ''' </summary>
    Public Function hasConstant() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasCos() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasSin() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasTan() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a co-function (sec, csc or cot).
    ''' </summary>
    Public Function hasCoTrig() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains the division sign "{".
    ''' </summary>
    Public Function hasDivision() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a factorial "!".
    ''' </summary>
    Public Function hasFactorial() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains the imaginary unit i.
    ''' </summary>
    Public Function hasImag() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains INFINITY.
    ''' </summary>
    Public Function hasInfinity() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains -INFINITY.
    ''' </summary>
    Public Function hasNegInfinity() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a log factor ("@log...&amp;").
    ''' </summary>
    Public Function hasLog() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains "log" or "ln" (raw input).
    ''' </summary>
    Public Function hasLogOrLn() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a mixed number MIXED...ENDMIXED.
    ''' </summary>
    Public Function hasMixedNumber() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains an opening bracket "(" or "[".
    ''' </summary>
    Public Function hasParen() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a percent sign "%".
    ''' </summary>
    Public Function hasPercent() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a root mark "~".
    ''' </summary>
    Public Function hasRoot() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains placeholder letters that stand for roots.
    ''' </summary>
    Public Function hasRootSubVars() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains placeholder letters that stand for trig sub-expressions.
    ''' </summary>
    Public Function hasTrigSubVars() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains the Spanish spelling "sen" of sine.
    ''' </summary>
    Public Function hasSen() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a function group opened by "@".
    ''' </summary>
    Public Function hasSpecial() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains any trig function, or the trig function named by type.
    ''' </summary>
    Public Function hasTrig(Optional ByVal type As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains any variable, or the variable var. Letters of function names,
    ''' markers and tags do not count.
    ''' </summary>
    Public Function hasVariable(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' hasVariable that ignores the named constants.
    ''' </summary>
    Public Function hasVariableNoConst(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text has a variable other than the imaginary unit i.
    ''' </summary>
    Public Function hasVariableNoImag() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands inside |...|.
    ''' </summary>
    Public Function hasVarInABS(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands inside an exponent ^...^.
    ''' </summary>
    Public Function hasVarInExp(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands under a root.
    ''' </summary>
    Public Function hasVarInRoot(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains function notation (f(x)=...).
    ''' </summary>
    Public Function isFunction() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text is of degree 1 in its variable.
    ''' </summary>
    Public Function isLinear() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text contains a matrix.
    ''' </summary>
    Public Function isMatrix() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text is a root term.
    ''' </summary>
    Public Function isRoot() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when this front expression is the same as other.
    ''' </summary>
    Public Function isSameAs(ByVal other As FrontExprStr) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the text already is a solution (answer) form.
    ''' </summary>
    Public Function isSolution() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        If inTxt Is Nothing Then inTxt = ""
        _initStr = New MathString(inTxt)
    End Sub

    Public Sub New()
        _initStr = New MathString("")
    End Sub

End Class
