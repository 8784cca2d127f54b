''' <summary>
''' Splits an expression string into its top-level terms and caches the list together with the term
''' count. getExprAllStr scans the text one character at a time, tracking paren depth, exponent
''' carets, bars, roots and mixed-number markers. It starts a new term at an operator or equals sign
''' only when none of these is open. The operator is kept at the front of the new term, and each
''' term gets its position as its id. numberOfTerms runs the same split once through a new
''' ComplexPolyStr and keeps the count.
''' </summary>
Public MustInherit Class PolyBase
    Inherits AlgStr
    Private _numberOfTerms As Integer = -1

    Private _getExprAllStr As New ArrayList

    Public ReadOnly Property numberOfTerms() As Integer
        Get
            ' -1 marks a count not yet computed.
            If _numberOfTerms = -1 Then
                _numberOfTerms = New ComplexPolyStr(str).getExprAll().Count
            End If
            Return _numberOfTerms
        End Get
    End Property

    Public Function getExprAllStr() As ArrayList

        ' The cache is trusted whenever it is non-empty. A later call returns the stored shallow
        ' clone, not the list built the first time.
        If _getExprAllStr.Count > 0 Then
            Return _getExprAllStr
        End If

        Dim curChar As New MathChar
        Dim hasEqual As New MathBoolean

        Dim insideKExpr As New MathBoolean

        Dim curTerm As ComplexExprStr


        Dim allExprs As New ArrayList
        Dim curStr As String = ""


        Dim insideRoot As New MathBoolean
        Dim txt As String = str

        ' Mixed-number markers are shrunk to single letters so their letters are not scanned as
        ' separate characters. Each term gets them back before it is built.
        If hasMixedNumber() Then
            txt = txt.Replace("ENDMIXED", "Q")
            txt = txt.Replace("MIXED", "G")
        End If

        Dim j, mixedTest As Integer
        Dim parenCounter, specialDepth As Integer
        Dim insideKSpecial As Boolean
        Dim exprsInMixed As Boolean
        For j = 0 To txt.Length - 1
            Dim curVal As String = curChar.str
            Dim prevChar As New MathChar(curVal)
            curChar.str = txt.Chars(j)

            Dim curTestStr As New TagStr(If(j < txt.Length - 4, initStr.subString(j, 3), ""))


            ' Carets toggle exponent mode, so "x^2^+3" splits into "x^2^" and "+3". A caret inside
            ' a special bracket opened within an exponent does not toggle.
            If curChar.str = "^" And Not insideKSpecial Then
                insideKExpr.reverseBoolean()
            ElseIf curChar.str = "G" And hasMixedNumber() Then
                exprsInMixed = True
            ElseIf curChar.str = "Q" And hasMixedNumber() Then
                exprsInMixed = False

            ElseIf curChar.isOpenSpecial() Then
                specialDepth += 1
                If insideKExpr.val Then
                    insideKSpecial = True
                End If
            ElseIf curChar.isCloseSpecial() Then
                specialDepth -= 1
                insideKSpecial = False

            ElseIf curChar.isOpenParen Then
                parenCounter += 1

            ElseIf curChar.str = "|" And Not insideRoot.val Then
                hasEqual.reverseBoolean()

            ElseIf curChar.isCloseParen Then
                parenCounter -= 1
            ElseIf curChar.isRoot And parenCounter = 0 Then
                insideRoot.reverseBoolean()
            ElseIf (curChar.isOperator() Or curChar.isEqual) And Not prevChar.isScientifc() And Not insideKExpr.val And parenCounter = 0 And Not (curChar.ispm And (curVal = "*" Or curVal = "/")) And Not hasEqual.val And Not curStr = "" And mixedTest = 0 And Not insideRoot.val And Not exprsInMixed Then
                If hasMixedNumber() Then
                    curStr = curStr.Replace("Q", "ENDMIXED")
                    curStr = curStr.Replace("G", "MIXED")
                End If
                Dim asdf As New ComplexExprStr(curStr)
                asdf.id = allExprs.Count
                allExprs.Add(asdf)
                curStr = ""

            End If
            ' The operator is added after the reset, so it starts the new term.
            curStr += curChar.str
        Next
        If hasMixedNumber() Then
            curStr = curStr.Replace("Q", "ENDMIXED")
            curStr = curStr.Replace("G", "MIXED")
        End If
        Dim lastExpr As New ComplexExprStr(curStr)
        lastExpr.id = allExprs.Count
        allExprs.Add(lastExpr)

        _getExprAllStr = allExprs.Clone
        Return allExprs
    End Function

    Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Sub New()
        MyBase.New()
    End Sub

End Class
