' Stand-in: the image-decoding edition's character box (handwriting/image input); not part of Algebra 2.
''' <summary>
''' The bounding box of one character found in a scanned image, with its place in the expression
''' (row level, exponent, fraction parts) and the character it was read as.
''' </summary>
Public Class Coordinates
    Public x1 As Integer
    Public x2 As Integer
    Public y1 As Integer
    Public y2 As Integer
    Public w As Integer
    Public h As Integer
    Public center_x As Integer
    Public center_y As Integer
    Public id As Integer
    Public level As Integer
    ''' <summary>
    ''' Index of the box this one is the exponent of; -1 when none.
    ''' </summary>
    Public exponentId As Integer = -1
    ''' <summary>
    ''' Index of the box above this fraction bar; -1 when none.
    ''' </summary>
    Public topF As Integer = -1
    ''' <summary>
    ''' Index of the box below this fraction bar; -1 when none.
    ''' </summary>
    Public botF As Integer = -1
    Public isExponent As Boolean
    Public character As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Grows this box to also cover other.
    ''' </summary>
    Public Sub merge(ByVal other As Coordinates)
        Throw New NotSupportedException("Image-decoding engine is not part of this edition")
    End Sub
End Class
