''' <summary>
''' Holds several entries (equations, inequalities, expressions) separated by top-level commas or
''' line breaks, e.g. "(x^2=0.075),(x=5)". A point "(1,2)" stays one entry, and so do the commas
''' inside display tags ("&lt;O&gt;f,x&lt;o&gt;") and matrices (MATRIX...ENDMATRIX).
''' </summary>
Public Class EquationSystemStr : Inherits AlgStr

    ''' <summary>
    ''' The i-th entry.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal i As Integer) As EquationStr
        Get
            Return CType(getAllEq(i), EquationStr)
        End Get
    End Property

    ''' <summary>
    ''' Same as the default member.
    ''' </summary>
    Public Function at(ByVal i As Integer) As EquationStr
        Return item(i)
    End Function

    ''' <summary>
    ''' All entries as EquationStr items. An entry written in one pair of brackets around a
    ''' relation, "(x=5)", is taken without the brackets; empty entries are skipped.
    ''' </summary>
    Public ReadOnly Property getAllEq() As ArrayList
        Get
            Dim entries As New ArrayList
            Dim txt As String = str
            Dim depth, tagDepth, matrixDepth As Integer
            Dim start As Integer
            Dim i As Integer
            Do While i < txt.Length
                Dim sepLength As Integer = 0
                Dim ch As New MathChar(txt.Chars(i))
                If i + 2 < txt.Length AndAlso txt.Chars(i) = "<"c AndAlso Char.IsLetter(txt.Chars(i + 1)) AndAlso txt.Chars(i + 2) = ">"c Then
                    ' A line break "<N>...<n>" separates entries; any other tag pair is opaque.
                    Dim tagLetter As Char = txt.Chars(i + 1)
                    If tagLetter = "N"c Or tagLetter = "n"c Then
                        sepLength = 3
                    ElseIf Char.IsUpper(tagLetter) Then
                        tagDepth += 1
                    ElseIf tagDepth > 0 Then
                        tagDepth -= 1
                    End If
                    If sepLength = 0 Then
                        i += 3
                        Continue Do
                    End If
                ElseIf String.CompareOrdinal(txt, i, "ENDMATRIX", 0, 9) = 0 Then
                    If matrixDepth > 0 Then matrixDepth -= 1
                    i += 9
                    Continue Do
                ElseIf String.CompareOrdinal(txt, i, "MATRIX", 0, 6) = 0 Then
                    matrixDepth += 1
                    i += 6
                    Continue Do
                ElseIf ch.isOpenParen Then
                    depth += 1
                ElseIf ch.isCloseParen Then
                    depth -= 1
                ElseIf ch.str = "," And depth <= 0 And tagDepth = 0 And matrixDepth = 0 Then
                    sepLength = 1
                End If
                If sepLength > 0 Then
                    addEntry(entries, txt.Substring(start, i - start))
                    i += sepLength
                    start = i
                Else
                    i += 1
                End If
            Loop
            addEntry(entries, txt.Substring(start))
            Return entries
        End Get
    End Property

    ''' <summary>
    ''' The distinct variables over all entries (named constants left out), in order of first
    ''' appearance.
    ''' </summary>
    Public ReadOnly Property uniqueVariables() As ArrayList
        Get
            Dim vars As New ArrayList
            For Each eq As EquationStr In getAllEq
                For Each letter As String In eq.varListNoConstants
                    If Not vars.Contains(letter) Then vars.Add(letter)
                Next
            Next
            Return vars
        End Get
    End Property

    ''' <summary>
    ''' The colour-open marker used in the system text (StepHolder.cleanIt shows it as "&lt;C&gt;").
    ''' </summary>
    Public ReadOnly Property frontColor() As String
        Get
            Return "COLOR"
        End Get
    End Property

    ''' <summary>
    ''' The colour-close marker matching frontColor.
    ''' </summary>
    Public ReadOnly Property endColor() As String
        Get
            Return "ENDCOLOR"
        End Get
    End Property

    ''' <summary>
    ''' Adds one entry text, without surrounding brackets that only wrap a relation.
    ''' </summary>
    Private Shared Sub addEntry(ByVal entries As ArrayList, ByVal entry As String)
        If entry = "" Then Return
        Dim relLength As Integer
        If entry.Length > 2 AndAlso New MathChar(entry.Chars(0)).isOpenParen AndAlso New MathChar(entry.Chars(entry.Length - 1)).isCloseParen _
            AndAlso EquationStr.findRelation(entry, 0, relLength) < 0 Then
            Dim inside As String = entry.Substring(1, entry.Length - 2)
            ' The brackets must be one pair: the inside never closes more than it opens.
            Dim depth As Integer
            For Each c As Char In inside
                If New MathChar(c).isOpenParen Then
                    depth += 1
                ElseIf New MathChar(c).isCloseParen Then
                    depth -= 1
                    If depth < 0 Then Exit For
                End If
            Next
            If depth = 0 And EquationStr.findRelation(inside, 0, relLength) >= 0 Then entry = inside
        End If
        entries.Add(New EquationStr(entry))
    End Sub

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
