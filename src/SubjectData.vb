' Loads one subject's data at a time into this object's fields, keyed by a numeric string id, and
' builds shared lists that the rest of the program searches. The first instance scans ids 0 to
' 8200 once, filling globalSubjIds and globalSubjIdsHash. Later methods walk globalSubjIds and
' call setSubjectData for each id, so calling them replaces whatever subject was loaded before.
' The read-only properties expose the fields of the subject loaded most recently.
Imports System.Collections.Specialized.ListDictionary
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class SubjectData

    Private _category As String
    Private _user_screen As String
    Private _user_screen2 As String
    Private _solve_method As String
    Private _practice_test As String = "" 'formally known as example.
    Private _example As String
    Private _progName As String
    Private _forceChoice As String
    Private _keyword As String = ""
    Private _graphExample As String
    Private _subjRequirement As String
    Private _isGraphSubjects As Boolean
    Public prob As String
    Public _alternateTitle As New ArrayList
    Public _default As Boolean
    Public _minimum As String = ""
    Public _mustHave As String = ""
    Public _eliminate As String
    Public _priority As Integer
    Public _importantKeys As String

    ''' <summary>
    ''' The list is built only on the first call, while gKeywordList is empty, and later calls
    ''' return the cached list. Building it loads every subject, so this instance is left holding
    ''' the last id in globalSubjIds.
    ''' </summary>
    Public Function getAllKeywords() As ArrayList
        'sets up a global list of keywords so the menu keyword search can find keywords quickly

        If gKeywordList.Count = 0 Then
            For Each subj As String In globalSubjIds
                setSubjectData(subj)
                If _importantKeys <> "" Then
                    ' _importantKeys is split on ";" and then on ",", so "a,b;c" adds a, b and c.
                    ' Pieces are not trimmed, so " b" and "b" count as different keywords.
                    For Each s As String In _importantKeys.Split(";")
                        For Each k As String In s.Split(",")
                            If Not gKeywordList.Contains(k) Then
                                gKeywordList.Add(k)
                            End If
                        Next
                    Next
                End If
            Next
        Else
            Return gKeywordList
        End If
        Return gKeywordList

    End Function

    Public Sub New(Optional ByVal isGraphSubjects As Boolean = False)

        _isGraphSubjects = isGraphSubjects

        ' The scan runs only while globalSubjIds is empty, so later instances reuse the lists.
        ' Each valid id from "0" to "8200" is appended in ascending order and also filed under its
        ' category in globalSubjIdsHash, whose values are ArrayLists of ids.
        If globalSubjIds.Count = 0 Then
            For i As Integer = 0 To 8200
                If getSubjectData(CStr(i)) Then 'a valid subject
                    If globalSubjIdsHash.Contains(_category) Then
                        Dim hIdList As ArrayList = CType(globalSubjIdsHash(_category), ArrayList)
                        hIdList.Add(CStr(i))
                    Else
                        Dim hIdList As New ArrayList
                        hIdList.Add(CStr(i))
                        globalSubjIdsHash.Add(_category, hIdList)
                    End If
                    globalSubjIds.Add(CStr(i))
                End If
            Next
        End If
    End Sub

    Public ReadOnly Property defaultTopic() As Boolean
        Get
            Return _default
        End Get
    End Property

    Public ReadOnly Property progName() As String
        Get
            Return _progName
        End Get
    End Property
    Public ReadOnly Property category() As String
        Get
            Return _category
        End Get
    End Property
    Public ReadOnly Property userScreen() As String
        Get
            Return _user_screen
        End Get
    End Property
    Public ReadOnly Property userScreen2() As String
        Get
            Return _user_screen2
        End Get
    End Property
    Public ReadOnly Property solveMethod() As String
        Get
            Return _solve_method
        End Get
    End Property
    Public ReadOnly Property minimum() As String
        Get
            Return _minimum
        End Get
    End Property

    Public ReadOnly Property mustHave() As String
        Get
            Return _mustHave
        End Get
    End Property

    Public ReadOnly Property practiceTest() As String 'should be renamed subjectText but more important to pick name before handoff
        Get
            Return _practice_test
        End Get
    End Property
    Public ReadOnly Property alternateTitle() As ArrayList
        Get
            Return _alternateTitle
        End Get
    End Property
    Public ReadOnly Property subjRequirement() As String
        Get
            Return _subjRequirement
        End Get
    End Property
    Public ReadOnly Property keyword() As String
        Get
            Return _keyword
        End Get
    End Property
    Public ReadOnly Property forceChoice() As String
        Get
            Return _forceChoice
        End Get
    End Property
    Public ReadOnly Property example()
        Get
            Return _example
        End Get
    End Property

    ''' <summary>
    ''' This is a linear scan that loads each subject in turn. On a match this instance keeps that
    ''' subject; otherwise it holds the last one scanned and "-1" is returned.
    ''' </summary>
    Public Function getSubjectIdForUserScreen(ByVal inUser As String) As String
        For Each subj As String In globalSubjIds
            setSubjectData(subj)
            If userScreen = inUser Then Return subj
        Next
        Return "-1"
    End Function

    Public Sub setSubjectDataByTopicText(ByVal text As String)

    End Sub

    ''' <summary>
    ''' Clears the per-subject fields so values do not carry over from the previous subject. A
    ''' Nothing id returns right after this clearing.
    ''' </summary>
    Public Function setSubjectData(ByVal id As String) As String
        _user_screen = ""
        _user_screen2 = ""
        _solve_method = ""
        _example = ""
        _category = ""
        _subjRequirement = ""
        _forceChoice = ""
        _graphExample = ""
        _importantKeys = ""

        If id Is Nothing Then
            Return ""
        End If

        ' A parent id is loaded first. A four-character id uses its first two characters ("1203"
        ' loads "12"), and any other id longer than one character uses its first character ("57"
        ' loads "5"). One-character ids have no parent.
        If id.Length > 1 Then
            _subjRequirement = ""
            If id.Length = 4 Then

                getSubjectData(id.Substring(0, 2))
            Else
                getSubjectData(id.Substring(0, 1))
            End If
        End If


        ' These two are reset so the id's own load decides them rather than inheriting the
        ' parent's values. Other fields the parent set may remain.
        _forceChoice = ""
        _importantKeys = ""
        getSubjectData(id)
        ' For graph subjects, a non-empty graph example replaces the text exposed by practiceTest.
        If _isGraphSubjects And _graphExample <> "" Then 'graph get example from graph field
            _practice_test = _graphExample
        End If


    End Function

End Class
