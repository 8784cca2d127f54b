''' <summary>
''' Holds a polynomial of trig terms. getExpr still gives ComplexExprStr terms (from
''' ComplexPolyStr); getExprAll gives the terms as TrigExprStr items.
''' </summary>
Public Class TrigPolyStr : Inherits ComplexPolyStr

    ''' <summary>
    ''' The terms as TrigExprStr items, each with its id.
    ''' </summary>
    Public Shadows Function getExprAll() As ArrayList
        Dim terms As New ArrayList
        For Each term As ComplexExprStr In getExprAllStr()
            Dim trigTerm As New TrigExprStr(term.str)
            trigTerm.id = term.id
            terms.Add(trigTerm)
        Next
        Return terms
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
