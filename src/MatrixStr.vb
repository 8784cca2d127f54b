''' <summary>
''' Holds a matrix: parsed from "MATRIX...ENDMATRIX" text, or created as an empty grid of rows by
''' columns (the synthetic-division layout fills it element by element). In the text, ","
''' separates the entries of a row and ":" the rows, as in the display tag "&lt;M&gt;1,2:3,4&lt;m&gt;".
''' </summary>
Public Class MatrixStr : Inherits AlgStr

    Private _rows As Integer
    Private _cols As Integer
    Private _flag As Boolean
    Private _cells(,) As ExprStr

    ''' <summary>
    ''' The grid written as display text for a step: entries without a leading "+", joined by ","
    ''' and rows by ":". The flag (all callers pass True) writes an empty entry as "X", which the
    ''' matrix renderer measures as a cell and prints blank.
    ''' </summary>
    Default Public ReadOnly Property display(ByVal flag As Boolean) As String
        Get
            Dim rows As New ArrayList
            For r As Integer = 0 To rowCount - 1
                Dim cells As New ArrayList
                For c As Integer = 0 To columnCount - 1
                    Dim cell As String = element(r, c).str
                    ' A bare sign stands for a coefficient of one.
                    If cell = "+" Or cell = "-" Then cell &= "1"
                    cell = New MathString(cell).replaceFrontPlus
                    If cell = "" And flag Then cell = "X"
                    cells.Add(cell)
                Next
                rows.Add(String.Join(",", CType(cells.ToArray(GetType(String)), String())))
            Next
            Return String.Join(":", CType(rows.ToArray(GetType(String)), String()))
        End Get
    End Property

    ''' <summary>
    ''' The entry in row, col (both counted from 0); an entry never set is empty.
    ''' </summary>
    Public Property element(ByVal row As Integer, ByVal col As Integer) As ExprStr
        Get
            If cells(row, col) Is Nothing Then Return New ExprStr("")
            Return cells(row, col)
        End Get
        Set(ByVal value As ExprStr)
            cells(row, col) = value
        End Set
    End Property

    Public ReadOnly Property rowCount() As Integer
        Get
            Return cells.GetLength(0)
        End Get
    End Property

    Public ReadOnly Property columnCount() As Integer
        Get
            Return cells.GetLength(1)
        End Get
    End Property

    ''' <summary>
    ''' The grid, read from the text on first use. A row shorter than the widest one is padded
    ''' with empty entries.
    ''' </summary>
    Private ReadOnly Property cells() As ExprStr(,)
        Get
            If _cells Is Nothing Then
                Dim txt As String = str.Replace("ENDMATRIX", "").Replace("MATRIX", "").Replace("<M>", "").Replace("<m>", "")
                Dim rows As ArrayList = splitTopLevel(txt, ":"c)
                Dim grid As New ArrayList
                For Each row As String In rows
                    Dim entries As ArrayList = splitTopLevel(row, ","c)
                    grid.Add(entries)
                    If entries.Count > _cols Then _cols = entries.Count
                Next
                _rows = grid.Count
                ReDim _cells(_rows - 1, _cols - 1)
                For r As Integer = 0 To _rows - 1
                    Dim entries As ArrayList = CType(grid(r), ArrayList)
                    For c As Integer = 0 To entries.Count - 1
                        _cells(r, c) = New ExprStr(CStr(entries(c)))
                    Next
                Next
            End If
            Return _cells
        End Get
    End Property

    ''' <summary>
    ''' The pieces of txt between the separators that stand outside brackets.
    ''' </summary>
    Private Shared Function splitTopLevel(ByVal txt As String, ByVal separator As Char) As ArrayList
        Dim pieces As New ArrayList
        Dim depth, start As Integer
        For i As Integer = 0 To txt.Length - 1
            Dim ch As New MathChar(txt.Chars(i))
            If ch.isOpenParen Then
                depth += 1
            ElseIf ch.isCloseParen Then
                depth -= 1
            ElseIf txt.Chars(i) = separator And depth = 0 Then
                pieces.Add(txt.Substring(start, i - start))
                start = i + 1
            End If
        Next
        pieces.Add(txt.Substring(start))
        Return pieces
    End Function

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
        ReDim _cells(rows - 1, cols - 1)
    End Sub

End Class
