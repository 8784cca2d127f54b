''' <summary>
''' Swaps sub-expressions (absolute values, radicals, function applications, powered groups) for
''' fresh one-letter placeholders, so that a simpler operator can work on the text. The caller
''' puts each placeholder back into its steps with replaceVarWithValue(name, replacer(name)).
''' </summary>
Public Class StepReplacer
    ''' <summary>
    ''' The placeholder names, in the order they were created.
    ''' </summary>
    Private _used As New ArrayList
    ''' <summary>
    ''' The original text of each placeholder, keyed by its name.
    ''' </summary>
    Private _values As New Hashtable
    ' The meanings of the constructor flags are not visible from the callers. p2 is True in trig
    ' contexts, p4 where trig placeholders are mapped back later, p1 for a second pass whose
    ' current text is p3.
    Private _p1 As Boolean
    Private _p2 As Boolean
    Private _p3 As String
    Private _p4 As Boolean
    Private _p5 As Boolean
    ''' <summary>
    ''' When set, trig functions are replaced without listing the replacement as a step.
    ''' </summary>
    Public noTrigSubVars As Boolean = False

    Public Sub New(Optional ByVal p1 As Boolean = False, Optional ByVal p2 As Boolean = False, Optional ByVal p3 As String = "", Optional ByVal p4 As Boolean = False, Optional ByVal p5 As Boolean = False)
        _p1 = p1
        _p2 = p2
        _p3 = p3
        _p4 = p4
        _p5 = p5
    End Sub

    Public ReadOnly Property used() As ArrayList
        Get
            Return _used
        End Get
    End Property

    Public Function getUsed() As ArrayList
        Return _used
    End Function

    ''' <summary>
    ''' The original text that the placeholder name stands for.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal name As String) As String
        Get
            Return CStr(_values(name))
        End Get
    End Property

    Public Function expression(ByVal name As String) As String
        Return item(name)
    End Function

    Public Function getValue(ByVal name As String) As String
        Return item(name)
    End Function

    ''' <summary>
    ''' The text of expr (any expression string class) with its special parts replaced by
    ''' placeholders; exactly expr.str when nothing is replaced.
    ''' </summary>
    Public Function replaceOutExpr(ByVal expr As Object) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The whole equation text with its special parts replaced by placeholders.
    ''' </summary>
    Public Function replaceOutEq(ByVal eq As EquationStr) As String
        Throw New NotImplementedException()
    End Function

    Public Function replaceOutFactor(ByVal fact As ComplexFactorStr, ByVal flag As Boolean) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The first placeholder whose original text is a radical holding var.
    ''' </summary>
    Public Function getFirstRootval(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function
End Class
