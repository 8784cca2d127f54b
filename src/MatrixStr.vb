''' <summary>
''' Holds a matrix: parsed from "MATRIX...ENDMATRIX" text, or created as an empty grid of rows by
''' columns (the synthetic-division layout fills it element by element).
''' </summary>
Public Class MatrixStr : Inherits AlgStr

    Private _rows As Integer
    Private _cols As Integer
    Private _flag As Boolean

    ''' <summary>
    ''' The grid written as display text for a step. The meaning of the flag is not visible from
    ''' the callers (all of them pass True).
    ''' </summary>
    Default Public ReadOnly Property display(ByVal flag As Boolean) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The entry in row, col (both counted from 0).
    ''' </summary>
    Public Property element(ByVal row As Integer, ByVal col As Integer) As ExprStr
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As ExprStr)
            Throw New NotImplementedException()
        End Set
    End Property

    Public ReadOnly Property rowCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property columnCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    ''' <summary>
    ''' An empty grid of rows by cols. The flag is stored; its meaning is not visible from the
    ''' only caller, which passes False.
    ''' </summary>
    Public Sub New(ByVal rows As Integer, ByVal cols As Integer, ByVal flag As Boolean)
        MyBase.New()
        _rows = rows
        _cols = cols
        _flag = flag
    End Sub

End Class
