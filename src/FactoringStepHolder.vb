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

    ''' <summary>
    ''' Merges the steps as StepHolder does and takes over what leaves and what stays under the
    ''' radical, where newsteps has them.
    ''' </summary>
    Public Overloads Function merge(ByVal newsteps As FactoringStepHolder) As Boolean
        If newsteps.outTerm <> "" Then outTerm = newsteps.outTerm
        If newsteps.insidefactor <> "" Then insidefactor = newsteps.insidefactor
        Return MyBase.merge(CType(newsteps, StepHolder))
    End Function
End Class
