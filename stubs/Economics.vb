' Stand-in: the economics edition's engine (production tables, opportunity cost); not part of Algebra 2.

''' <summary>
''' A production-possibilities table: opportunity cost and marginal benefit.
''' </summary>
Public Class EconTable
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The opportunity cost of the selected move ("a to b" or "All").
    ''' </summary>
    Public Function oppCost(ByVal selection As String, ByVal options As ArrayList) As StepHolder
        Throw New NotSupportedException("Economics engine is not part of this edition")
    End Function

    Public Function marginalBenefit() As StepHolder
        Throw New NotSupportedException("Economics engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The rows of an economics data table typed by the user. This class of the root namespace is
''' meant, not System.Data.DataTable.
''' </summary>
Public Class DataTable
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The number of rows.
    ''' </summary>
    Public ReadOnly Property rows() As Integer
        Get
            Throw New NotSupportedException("Economics engine is not part of this edition")
        End Get
    End Property

    ''' <summary>
    ''' The X value of row i.
    ''' </summary>
    Public Function getX(ByVal i As Integer) As String
        Throw New NotSupportedException("Economics engine is not part of this edition")
    End Function
End Class
