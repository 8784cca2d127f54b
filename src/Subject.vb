' Wraps one subject's catalogue record, which SubjectData loads by numeric id, and exposes its
' fields mostly as read-only pass-through properties. It also holds per-problem state that callers
' set, such as actualProblem, magicWord and toFind. The parameterized constructor must run first:
' it creates and loads subjData, copies its userScreen, and builds the ChapterMenu that chapter
' uses to turn the id into a chapter key. curriculumExamples hands this object to Example, so
' generated examples follow this subject's data.
Option Strict Off

Public Class Subject
    ''' <summary>
    ''' Only the parameterized constructor creates and loads this; every pass-through property reads
    ''' it.
    ''' </summary>
    Private subjData As SubjectData
    Private cm As ChapterMenu
    Private _prodInfo As ProductName
    Private _subjectID As Integer
    Private _extraInput As String
    Private _toFind As String
    Private _userScreen As String
    Private isGraphSubj As Boolean
    ''' <summary>
    ''' _actProb backs actualProblem and _magicWord backs magicWord, but both are also public, so
    ''' callers may bypass the properties.
    ''' </summary>
    Public prob, _actProb, _magicWord As String
    ''' <summary>
    ''' When True, curriculumExamples returns the stored ex1..ex3 instead of generating new
    ''' examples.
    ''' </summary>
    Public _hasSetExample As Boolean
    Private ex1, ex2, ex3 As String

    Public ReadOnly Property title() As String
        Get
            Return subjData.practiceTest
        End Get
    End Property
    Public ReadOnly Property altTitle() As ArrayList
        Get
            Return subjData.alternateTitle
        End Get
    End Property
    Public ReadOnly Property exampleStyle() As String
        Get
            Return subjData.example
        End Get
    End Property
    Public ReadOnly Property solveMethod() As String
        Get
            Return subjData.solveMethod
        End Get
    End Property
    Property actualProblem() As String
        Get
            Return _actProb
        End Get
        Set(ByVal value As String)
            _actProb = value
        End Set
    End Property
    Property productInfo() As ProductName
        Get
            Return _prodInfo
        End Get
        Set(ByVal value As ProductName)
            _prodInfo = value
        End Set
    End Property
    Property userScreen() As String
        Get
            Return _userScreen
        End Get
        Set(ByVal value As String)
            ' Assigning the current value does nothing. Any other value reloads subjData for the
            ' current id, and _userScreen is then overwritten with the reloaded record's
            ' userScreen, so the assigned text does not persist.
            If value = _userScreen Then
            Else
                _userScreen = value
                _subjectID = id
                subjData.setSubjectData(id)
                _userScreen = subjData.userScreen
            End If
        End Set
    End Property
    Property magicWord() As String
        Get
            Return _magicWord
        End Get
        Set(ByVal value As String)
            _magicWord = value
        End Set
    End Property
    ''' <summary>
    ''' Always returns exactly three entries, either the stored trio or three separate
    ''' Example.generate results.
    ''' </summary>
    Function curriculumExamples() As String()
        Dim ex As Example = New Example(Me)
        Dim retArr(2), s As String
        If _hasSetExample Then
            retArr(0) = ex1
            retArr(1) = ex2
            retArr(2) = ex3
        Else
            For i = 0 To 2
                s = ex.generate
                retArr(i) = s
            Next
        End If
        Return retArr
    End Function
    ReadOnly Property importantKeys() As String
        Get
            Return subjData._importantKeys
        End Get
    End Property
    Public ReadOnly Property userScreen2() As String
        Get
            Return subjData.userScreen2
        End Get
    End Property
    Public ReadOnly Property subjRequirement() As String
        Get
            Return subjData.subjRequirement
        End Get
    End Property
    ReadOnly Property chapter() As String
        Get
            ' Reverse lookup: gets this id's subject name, then returns the first chapters key
            ' whose value equals it. For example, if chapters maps "Ch2" to that name, the result
            ' is "Ch2"; with no match it returns "".
            Dim subjName As String = cm.subjects(id)
            For Each key As String In cm.chapters.Keys
                If cm.chapters(key) = subjName Then
                    Return key
                End If
            Next
            Return ""
        End Get
    End Property
    ReadOnly Property progName() As String
        Get
            Return subjData.progName
        End Get
    End Property
    Property id() As Integer
        Get
            Return _subjectID
        End Get
        Set(ByVal value As Integer)
            _subjectID = value
        End Set
    End Property
    Public Property defaultTopic() As Boolean
        Get
            Return subjData.defaultTopic
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
    ReadOnly Property minimum() As String
        Get
            Return subjData.minimum
        End Get
    End Property
    ReadOnly Property mustHave() As String
        Get
            Return subjData.mustHave
        End Get
    End Property
    ReadOnly Property keyword() As String
        Get
            Return subjData.keyword
        End Get
    End Property
    ReadOnly Property isEvaluate() As Boolean
        Get
            ' Under Option Strict Off the integer id is compared with these string literals by
            ' implicit conversion, so only ids 25, 202, 222, 402 and 404 count as evaluate
            ' subjects.
            If id = "25" Or id = "202" Or id = "222" Or id = "402" Or id = "404" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ReadOnly Property isSolveEquation() As Boolean
        Get
            ' True only for an exact "solve"; any other or empty solveMethod gives False.
            If solveMethod = "solve" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ReadOnly Property needsNthTerm() As Boolean
        Get
            ' Exactly these four solve methods, covering finding or summing first-nth terms with
            ' or without "given", need an nth-term value.
            If solveMethod = "find_first_nth" Or solveMethod = "sum_first_nth" _
            Or solveMethod = "find_first_nth_given" Or solveMethod = "sum_first_nth_given" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ReadOnly Property forceChoice() As String
        Get
            Return subjData.forceChoice
        End Get
    End Property
    Function definition(ByVal word As String) As ArrayList
        Dim retArr As ArrayList = New ArrayList
        retArr.Add(word)
        ' The word itself is always the first element. Only "domain" adds descriptive phrases, so
        ' any other word returns a one-element list.
        Select Case word
            Case "domain"
                retArr.Add("values that make denominator zero")
                retArr.Add("values that make undefined")
            Case Else

        End Select
        Return retArr
    End Function
    Property toFind() As String
        Get
            Return _toFind
        End Get
        Set(ByVal value As String)
            _toFind = value
        End Set
    End Property

    ''' <summary>
    ''' The string id is stored into the Integer field by implicit conversion. subjData must exist
    ''' before setSubjectData, and _userScreen is read only after loading.
    ''' </summary>
    Public Sub New(ByVal id As String, Optional ByVal isGraph As Boolean = False, Optional ByVal productInfo As ProductName = Nothing)
        _subjectID = id
        subjData = New SubjectData(isGraph)
        subjData.setSubjectData(id)
        _userScreen = subjData.userScreen
        isGraphSubj = isGraph
        _prodInfo = productInfo
        ' Built from the same product and graph flag, because chapter looks up this subject's name
        ' and chapter keys through it.
        cm = New ChapterMenu(productInfo, isGraph)
    End Sub
    ''' <summary>
    ''' Leaves subjData and cm unset, so the data-backed properties and chapter depend on the other
    ''' constructor.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
