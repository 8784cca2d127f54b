''' <summary>
''' One step of a StepHolder: the step text, the detail level it belongs to, one explanation and
''' one tutorial link per detail level, alternate steps and the flags that StepHolder sets.
''' </summary>
Public Class probStep
    Private _stepText As String = ""
    Private _detail As Integer
    ''' <summary>
    ''' Explanations by detail level (0 to 5).
    ''' </summary>
    Private _expl(5) As String
    ''' <summary>
    ''' Tutorial links by detail level (0 to 5).
    ''' </summary>
    Private _tutorial(5) As String
    Private _altStep As New ArrayList
    Private _hintStep As New ArrayList
    ''' <summary>
    ''' Text shown before the step; read and written through prestepText as well.
    ''' </summary>
    Public _localPreStep As String = ""
    ''' <summary>
    ''' The squeeze theorem flag; squeezeTh is the same flag under another name.
    ''' </summary>
    Public squeezeThereomStep As Boolean = False
    Public stepName As String = ""
    Public stepTypeId As Integer
    Public stepTypeGroup As String = ""
    ''' <summary>
    ''' -1 marks a fill-in-the-blank step; read back with CBool.
    ''' </summary>
    Public fillInBlank As Integer = 0
    Public dontFormat As Boolean = False
    Public completeTheSquareStep As Boolean = False
    Public textOnly As Boolean = False
    Public testStep As Boolean = False

    Public Sub New(ByVal stepText As String, ByVal expl As String, ByVal detail As Integer)
        ' Levels without an explanation or tutorial read as "": merge passes every level through
        ' StepHolder.cleanExpl, which cannot take Nothing.
        For level As Integer = 0 To 5
            _expl(level) = ""
            _tutorial(level) = ""
        Next
        _stepText = stepText
        _detail = detail
        _expl(detail) = expl
    End Sub

    Public Property stepText() As String
        Get
            Return _stepText
        End Get
        Set(ByVal Value As String)
            _stepText = Value
        End Set
    End Property

    Public Property detail() As Integer
        Get
            Return _detail
        End Get
        Set(ByVal Value As Integer)
            _detail = Value
        End Set
    End Property

    Public Property prestepText() As String
        Get
            Return _localPreStep
        End Get
        Set(ByVal Value As String)
            _localPreStep = Value
        End Set
    End Property

    Public Property squeezeTh() As Boolean
        Get
            Return squeezeThereomStep
        End Get
        Set(ByVal Value As Boolean)
            squeezeThereomStep = Value
        End Set
    End Property

    Public Property tutorial(ByVal level As Integer) As String
        Get
            Return _tutorial(level)
        End Get
        Set(ByVal Value As String)
            _tutorial(level) = Value
        End Set
    End Property

    Public ReadOnly Property altStep() As ArrayList
        Get
            Return _altStep
        End Get
    End Property

    ''' <summary>
    ''' The explanation at detail level level. A level without one of its own shows the nearest
    ''' lower level's, so a step keeps its explanation on a paper of higher detail (StepResults
    ''' reads the level of the paper, and merge carries only levels 1 to 3); "" below the first.
    ''' </summary>
    Public Function getExpl(ByVal level As Integer) As String
        For l As Integer = level To 0 Step -1
            If _expl(l) <> "" Then Return _expl(l)
        Next
        Return ""
    End Function

    Public Sub setExpl(ByVal expl As String, ByVal level As Integer)
        _expl(level) = expl
    End Sub

    Public Sub addAltStep(ByVal altStepStr As String)
        _altStep.Add(altStepStr)
    End Sub

    Public Sub clearAltStep()
        _altStep.Clear()
    End Sub

    Public Sub addHintStep(ByVal hintStr As String)
        _hintStep.Add(hintStr)
    End Sub

    ''' <summary>
    ''' Removes the operator in front of the step text.
    ''' </summary>
    Public Sub removeFrontOper()
        _stepText = New ExprStr(_stepText).removeFrontOper
    End Sub

    ''' <summary>
    ''' Replaces a leading plus of the step text.
    ''' </summary>
    Public Sub replaceFrontPlus()
        _stepText = New MathString(_stepText).replaceFrontPlus
    End Sub
End Class
