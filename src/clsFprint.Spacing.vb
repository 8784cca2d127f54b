Partial Public Class clsFprint

    ''' <summary>
    ''' Adds one line of input-checking explanation.
    ''' </summary>
    Public Sub AddExplanation(ByVal getText As String)
        ' Each line starts with " - "; the lines are separated by the <VBCRLF> token that the
        ' wizard bubble breaks on. startFprint clears Explanation.
        If Explanation <> "" Then Explanation = Explanation & " <VBCRLF> "
        Explanation = Explanation & getText
    End Sub

    ''' <summary>
    ''' Rewrites the parentheses or brackets that sit between openStr and closeStr in getString.
    ''' </summary>
    Public Function FixParenBrack(ByVal getString As String, ByVal openStr As String, ByVal closeStr As String) As String
        'removes the bracket that ends openStr and the one that starts closeStr when they are a
        'matching pair: <E>(x+1)<e> -> <E>x+1<e>, but <E>(x)+(y)<e> stays
        Dim OpenChar As Char = openStr.Chars(openStr.Length - 1)
        Dim CloseChar As Char = closeStr.Chars(0)
        Dim a As Integer = getString.IndexOf(openStr)
        Dim b As Integer
        Dim p As Integer
        Dim Depth As Integer

        Do While a > -1
            p = a + openStr.Length - 1
            Depth = 0
            For b = p To getString.Length - 1
                If getString.Chars(b) = OpenChar Then
                    Depth += 1
                ElseIf getString.Chars(b) = CloseChar Then
                    Depth -= 1
                    If Depth = 0 Then Exit For
                End If
            Next
            If Depth = 0 AndAlso getString.Substring(b).StartsWith(closeStr, StringComparison.Ordinal) Then
                getString = getString.Remove(b, 1).Remove(p, 1)
            End If
            a = getString.IndexOf(openStr, a + 1)
        Loop

        Return getString
    End Function

    ''' <summary>
    ''' Spaces out a step's text before it is word-wrapped and printed.
    ''' </summary>
    Public Function ProblemSpacer(ByVal getString As String) As String
        'a single space marks where a line may break (before +, - and = outside tags, and after =);
        'a real space is doubled so that it survives the caller's split and rejoin
        Dim Spaced As New System.Text.StringBuilder
        Dim TagDepth As Integer = 0
        Dim i As Integer = 0
        Dim c As Char

        Do While i < getString.Length
            c = getString.Chars(i)
            If IsTagAt(getString, i) Then
                If Char.IsUpper(getString.Chars(i + 1)) Then
                    TagDepth += 1
                ElseIf TagDepth > 0 Then
                    TagDepth -= 1
                End If
                Spaced.Append(getString, i, 3)
                i += 3
                Continue Do
            End If
            If c = " "c Then
                Spaced.Append("  ")
            ElseIf TagDepth = 0 AndAlso i > 0 AndAlso (c = "+"c Or c = "-"c) AndAlso (" =+-*/(^<>,".IndexOf(getString.Chars(i - 1)) = -1 Or AfterTag(getString, i)) Then
                Spaced.Append(" "c).Append(c)
            ElseIf TagDepth = 0 AndAlso c = "="c AndAlso i > 0 AndAlso (" <>".IndexOf(getString.Chars(i - 1)) = -1 Or AfterTag(getString, i)) AndAlso Not getString.Substring(i).StartsWith("=>") Then
                Spaced.Append(" = ")
            Else
                Spaced.Append(c)
            End If
            i += 1
        Loop

        Return Spaced.ToString
    End Function

    ''' <summary>
    ''' Replaces the spaces inside tags so that a tagged drawing string stays in one piece.
    ''' </summary>
    Public Function InTagSpaceReplace(ByVal getString As String) As String
        'the caller splits on spaces and puts [SPACE] back as a space afterwards
        Dim Replaced As New System.Text.StringBuilder
        Dim TagDepth As Integer = 0
        Dim i As Integer = 0

        Do While i < getString.Length
            If IsTagAt(getString, i) Then
                If Char.IsUpper(getString.Chars(i + 1)) Then
                    TagDepth += 1
                ElseIf TagDepth > 0 Then
                    TagDepth -= 1
                End If
                Replaced.Append(getString, i, 3)
                i += 3
            Else
                If getString.Chars(i) = " "c And TagDepth > 0 Then Replaced.Append("[SPACE]") Else Replaced.Append(getString.Chars(i))
                i += 1
            End If
        Loop

        Return Replaced.ToString
    End Function

    ' True when a tag such as <E> or <e> ends just before index i.
    Private Function AfterTag(ByVal getString As String, ByVal i As Integer) As Boolean
        Return i >= 3 AndAlso IsTagAt(getString, i - 3)
    End Function

    ' True when a tag such as <E> or <e> starts at index i.
    Private Function IsTagAt(ByVal getString As String, ByVal i As Integer) As Boolean
        Return getString.Chars(i) = "<"c AndAlso i + 2 < getString.Length AndAlso getString.Chars(i + 2) = ">"c AndAlso Char.IsLetter(getString.Chars(i + 1))
    End Function

End Class
