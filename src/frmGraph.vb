''' <summary>
''' The graph window: an MDI child of frmMainSolved, opened by LoadNewGraph and by
''' frmPaper.GraphProblem. Each graph entry has its own input picture (NewPic) and flags.
''' </summary>
Partial Public Class frmGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True when the window was filled from a solved problem (frmPaper.GraphProblem).
    ''' </summary>
    Public CalledFromSolved As Boolean = False

    ''' <summary>
    ''' One input picture per graph entry; its Text is the entry's input string (saved in notebooks).
    ''' </summary>
    Public NewPic() As PictureBox
    ''' <summary>
    ''' Number of graph entries and the index of the entry being edited.
    ''' </summary>
    Public ProbCount As Integer = 0
    Public CurrentProb As Integer = 0
    ''' <summary>
    ''' Per entry: show the intersection points, show the slope.
    ''' </summary>
    Public ShowIntPoints() As Boolean
    Public DisplaySlope() As Boolean
    ''' <summary>
    ''' The solved problem whose area between curves is shaded (set only when gShowAreaBetweenCurve).
    ''' </summary>
    Public AreaProb As Problem

    ''' <summary>
    ''' Print options, set by frmPrint ("Graph" and "Grid").
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintLegend As Boolean = True
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True
    Public PrintGridDimensions As Integer = 15
    Public PrintGridColor As Color

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Takes getString as the input of the current entry and redraws its input picture.
    ''' </summary>
    Public Sub UpdateInput(ByVal getString As String, ByVal fromLoad As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub CreateGraph(ByVal zoomOnly As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub EraseGraph()
        Throw New NotImplementedException()
    End Sub

    Public Sub ResetGraph()
        Throw New NotImplementedException()
    End Sub

    Public Sub QuickInsert()
        Throw New NotImplementedException()
    End Sub

    Public Sub ZoomIn()
        Throw New NotImplementedException()
    End Sub

    Public Sub ZoomOut(ByVal resetZoom As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub ExampleProblem()
        Throw New NotImplementedException()
    End Sub

    Public Sub CenterPage()
        Throw New NotImplementedException()
    End Sub

    Public Sub PrintIt()
        Throw New NotImplementedException()
    End Sub

    Public Sub DoPrint()
        Throw New NotImplementedException()
    End Sub

    Public Sub PrintPreview()
        Throw New NotImplementedException()
    End Sub

    Public Sub PageSetup()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Grid paper printing (frmPrint "Grid"): PrintGridDimensions and PrintGridColor.
    ''' </summary>
    Public Sub DoPrint2()
        Throw New NotImplementedException()
    End Sub

    Public Sub PrintPreview2()
        Throw New NotImplementedException()
    End Sub

    Public Sub PageSetup2()
        Throw New NotImplementedException()
    End Sub

End Class
