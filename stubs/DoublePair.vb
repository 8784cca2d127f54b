' Stand-in: geometry edition's pair of congruent-angle pairs (triangle proofs); not part of Algebra 2.
''' <summary>
''' Two pairs of angle ids and the comma list of the proof steps that made them congruent.
''' </summary>
Public Class DoublePair
    Public Property id1_1() As String
    Public Property id1_2() As String
    Public Property id2_1() As String
    Public Property id2_2() As String
    Public Property uses() As String

    Public Sub New()
    End Sub
End Class
