Partial Public Class Example
    ''' <summary>
    ''' Resets the generator settings to their defaults before a problem is generated.
    ''' </summary>
    Private Sub defaults()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Sets up the problem formats of the subject.
    ''' </summary>
    Private Sub setupFormats()
        Throw New NotImplementedException()
    End Sub
End Class
