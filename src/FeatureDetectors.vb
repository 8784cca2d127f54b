''' <summary>
''' Turns a typed problem into a feature vector for the topic ranking. lastVector holds the vector
''' of the last problem looked at.
''' </summary>
Public Class FeatureDetectors
    Public lastVector As New ArrayList

    Private _features As Integer

    Public Sub New(ByVal features As Integer)
        _features = features
    End Sub
End Class
