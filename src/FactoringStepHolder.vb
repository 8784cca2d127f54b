''' <summary>
''' The steps of taking a root of one term, together with what leaves the radical (outTerm, "+1"
''' when nothing comes out) and what stays under it (insidefactor).
''' </summary>
Public Class FactoringStepHolder
    Inherits StepHolder

    Public outTerm As String = ""
    Public insidefactor As String = ""

    Public Sub New()
        MyBase.New(Nothing)
    End Sub
End Class
