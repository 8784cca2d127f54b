' Windows Forms window that holds designer-created controls and the shared state for a paper and
' drawing workspace. The constructor builds the controls, and Dispose releases the designer's
' component container before the base form cleans up. The fields hold the state the form works
' with: print options, a paper bitmap and paper position, undo and redo counters, mouse and snap
' state for drawing, and arrays of point data and labels. Several helper objects are built when
' the form itself is constructed: two other forms, a bitmap and a font.
Imports Microsoft.VisualBasic.Compatibility
Imports Lybra.Forms.Controls
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Drawing2D


Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Visual Basic runs the field initializers after MyBase.New and before InitializeComponent. So
	''' frmInsert, frmDialog, the 770 by 749 bitmap and the font already exist when the controls are
	''' created. Code that touches any designer control must still come after InitializeComponent.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Only an explicit Dispose call passes True. On the finalizer path, disposing is False, so
		' managed members such as the container are left alone and only the base cleanup runs.
		If disposing Then
			' components stays Nothing when the designer registered nothing in a container, so
			' this check prevents a NullReferenceException.
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		' The base call sits outside both If blocks, so the form's window handle and child
		' controls are released whether disposing is True or False.
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, methods declared with Handles bind to these fields. Assigning another
    ''' control to one of them moves the handler to the new instance and detaches it from the old
    ''' one.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PaperImage As System.Windows.Forms.PictureBox
    Friend WithEvents CheckImage As System.Windows.Forms.PictureBox
    Friend WithEvents WoodImage As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents LoadingTimer As System.Windows.Forms.Timer
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem

    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents UndoButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBox9 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox8 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox7 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ClearButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ParallelButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CircleButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents LineButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PointButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents BackPanel1 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents Choice1 As FlatComboBox.FlatComboBox
    Friend WithEvents Choice2 As FlatComboBox.FlatComboBox
    Friend WithEvents Choice3 As FlatComboBox.FlatComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Choice4 As FlatComboBox.FlatComboBox
    Friend WithEvents ListBox15 As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ListBox14 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents Choice5 As FlatComboBox.FlatComboBox
    Friend WithEvents ListBox13 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox12 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox11 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents GivenList As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents GivenCommaList As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents RhombusButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents SquareButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents DrawButton As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ListBox10 As System.Windows.Forms.ListBox
    Friend WithEvents CloseButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DrawButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DrawButton1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CloseButton3 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents DragModeBox As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GivenPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents CompImage As System.Windows.Forms.PictureBox
    Friend WithEvents DragGivenBox As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents DrawPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents InsertProveButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents InsertGivenButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents CloseButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents ProveList As System.Windows.Forms.ListBox
    Friend WithEvents DragDrawBox As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ProveCommaList As System.Windows.Forms.ListBox
    Friend WithEvents CompImageScroll As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BufferPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents BufferPic As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents TrapezoidButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RectangleButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DrawSurface As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents RedoButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TriangleButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel

#End Region

    ''' <summary>
    ''' These print settings are public, so code outside the form can change them before printing.
    ''' By default the header is empty, the footer is on, the header is limited to the first page,
    ''' and explanations are off.
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintExplanations As Boolean = False
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True

#Region "Variables"
    ''' <summary>
    ''' A Hashtable returns Nothing for a missing key instead of throwing, so lookups must test the
    ''' result.
    ''' </summary>
    Private BuildStrHash As New Hashtable
    Dim tmpPnt As New Point
    Private tmpfPrint As New clsFprint
#End Region

    Dim BuildStrCpy As String
    Public BuildStr As String
    Public ClickedSolve As Boolean = False
    Public newfPrint As New clsFprint
    Public PointerLocation As Integer
    Public DropDownIndex As Integer = 0
    Public DrawingInfo As DrawData
    ''' <summary>
    ''' At 4 bytes per pixel this bitmap takes 770 × 749 × 4 = 2,306,920 bytes, allocated once per
    ''' form instance at construction.
    ''' </summary>
    Dim PaperBitmap As New Bitmap(770, 749, Imaging.PixelFormat.Format32bppRgb) ' 32 bpp: Mono draws no 24 bpp background image
    ''' <summary>
    ''' A 1 by 1 bitmap means the field starts as a real object rather than Nothing until a properly
    ''' sized bitmap is assigned.
    ''' </summary>
    Dim TempBitmap As New Bitmap(1, 1, Imaging.PixelFormat.Format24bppRgb)
    Dim IsReadOnly As Boolean = False
    Dim IsSolveEnabled As Boolean = True
    Dim IsStepEnabled As Boolean = False
    Dim IsGraphEnabled As Boolean = False
    Dim BlinkerStr As String = "<P>|<p>"
    Dim pencilMoveCount As Integer
    Dim currentPage As Integer
    Dim paperX As Single
    Dim paperY As Single
    ''' <summary>
    ''' An array declared without bounds is Nothing until it is ReDim'd or assigned, so reading
    ''' newPic.Length before that throws.
    ''' </summary>
    Public newPic() As PictureBox
    Private NewProb As Problem
    Private currentStep As Integer
    Dim WordArrayList As New ArrayList
    Dim PointerArrayList As New ArrayList
    ''' <summary>
    ''' UndoRedoLoc and UndoCount both start at zero, and AllObjectsState and LastObjectState start
    ''' as empty lists.
    ''' </summary>
    Dim UndoRedoLoc As Integer = 0
    Dim LoadScreen As New frmDialog
    ''' <summary>
    ''' probThread remains Nothing until a thread is assigned, so any Join or state check must first
    ''' test for Nothing.
    ''' </summary>
    Dim probThread As System.Threading.Thread
    Dim LastWizText As String = ""
    Dim LastWizHelp As String = ""
    Dim LastWizExtraSteps As String = ""
    Dim LoadTimerCount As Integer = 0
    ''' <summary>
    ''' PaperMode starts as True, and the draw-region fields below begin empty or at zero.
    ''' </summary>
    Public PaperMode As Boolean = True
    'Draw Region Variables
    Public AllObjects As New ArrayList
    ''' <summary>
    ''' objPoint, objPointLabel and objOnCircle are declared without bounds, like newPic. Each is
    ''' Nothing until ReDim'd, so every access must follow a ReDim.
    ''' </summary>
    Dim objPoint() As Point
    Dim objPointLabel() As String
    Dim objOnCircle() As String
    Dim OnCircle As String = ""
    Dim CurrentLoc As Integer = 0
    Dim PointCount As Integer = 0
    ''' <summary>
    ''' Both mouse-button flags start as False. MouseDownX, MouseDownY, LastMouseX and LastMouseY
    ''' start at zero because they are Integer fields.
    ''' </summary>
    Dim MouseIsDown As Boolean = False
    Dim MouseRightIsDown As Boolean = False
    Dim MouseDownX As Integer
    Dim MouseDownY As Integer
    Dim LastMouseX As Integer
    Dim LastMouseY As Integer
    ''' <summary>
    ''' DrawAreaBitmap, DrawBitmap and gr are Nothing until assigned, so drawing through gr before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Dim DrawAreaBitmap As Bitmap
    Dim DrawBitmap As Bitmap
    Dim gr As Graphics
    ''' <summary>
    ''' One font object is created per form instance and shared by every use of geomFont, rather
    ''' than being created for each draw.
    ''' </summary>
    Dim geomFont As New Font("Microsoft Sans Serif", 8)
    Dim DrawWhat As String = ""
    Dim DrawShape As String = ""
    Dim AllObjectsState As New ArrayList
    Dim UndoCount As Integer = 0
    Dim LastObjectState As New ArrayList
    Dim CurrentRadius As Integer = 0
    ''' <summary>
    ''' LastSnapLocation and SaveSnapLocation are Integer fields, so they start at zero even without
    ''' an initializer.
    ''' </summary>
    Private LastSnapLocation As Integer
    Private SaveSnapLocation As Integer
    Private PreDrawWizText As String = ""
    Dim AreaX As Integer
    Dim AreaY As Integer

    ''' <summary>
    ''' QI is constructed together with this form, so frmInsert's constructor and designer setup run
    ''' even if it is never shown.
    ''' </summary>
    Dim QI As New frmInsert

End Class
