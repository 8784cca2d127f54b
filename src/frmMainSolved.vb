' Declares the state of a main window form: its menu items, buttons, panels, tree views, file
' dialogs, a print document, a timer and a tooltip held as WithEvents fields, plus an assistant
' form, a chapter menu, the selected subject and an editing flag. Constructing the form runs the
' field initializers first, which create the assistant form and the chapter menu, and then calls
' InitializeComponent. Disposal releases the components container only on an explicit dispose, and
' the base Form is disposed on both paths. Because the controls are declared WithEvents, any
' Handles clause in the class binds to whatever instance is currently stored in the field.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each control field is declared WithEvents, so storing a new instance in one detaches its
    ''' Handles-bound handlers from the old object and attaches them to the new one. Each field
    ''' holds Nothing until it is assigned, so code that touches these controls has to run after
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents ZoominButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents RefreshButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomoutButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents EraseButton4 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents GraphButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents GraphButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents UserChoice1 As FlatComboBox.FlatComboBox
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    Friend WithEvents ResetButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem59 As System.Windows.Forms.MenuItem
    Friend WithEvents SubjectButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MultipleChoiceButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PrintTestButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents GradientPanelXP7 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents GradientPanelXP21 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents GradientPanelXP22 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents InsertButton3 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents LabelSignIn As System.Windows.Forms.LinkLabel
    Friend WithEvents ExampleButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents UndoButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents RedoButton2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem71 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem72 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem60 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem79 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem80 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem81 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem83 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem85 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents GradientPanelXP4 As Lybra.Forms.Controls.GradientPanelXP
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so Tick handlers can read and change the
    ''' controls on this form directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GradientPanelXP2 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents PanelGlossary As System.Windows.Forms.Panel
    Friend WithEvents PanelHelp As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents PanelNotebook As System.Windows.Forms.Panel
    Friend WithEvents PanelAll As System.Windows.Forms.Panel
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' This container owns the components registered with it. It stays Nothing unless it is
    ''' assigned, which is why Dispose tests it before disposing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The field initializer creates this form when the main form is constructed, before
    ''' InitializeComponent runs. Each main form instance therefore holds its own assistant form for
    ''' its whole lifetime.
    ''' </summary>
    Private childAssistant As New frmAssistant
    ''' <summary>
    ''' Dim at class level declares a Private field. Because this is a field initializer,
    ''' ProductInfo is read at construction time, before InitializeComponent, so it must already be
    ''' usable then. An exception thrown by the ChapterMenu constructor makes constructing this form
    ''' fail.
    ''' </summary>
    Dim ChapMenu As New ChapterMenu(ProductInfo, False)

    ''' <summary>
    ''' Public, so code outside the form can read or replace the selection. It starts as Nothing, so
    ''' any reader must handle the case where no subject is selected.
    ''' </summary>
    Public SelectedSubject As Subject
    ''' <summary>
    ''' Public flag that is False for every new form and changes only when some code sets it.
    ''' </summary>
    Public IsEditing As Boolean = False
    ''' <summary>
    ''' Private and Nothing until assigned, so any reader must handle a missing category.
    ''' </summary>
    Private saveCategory As String

    ''' <summary>
    ''' VB runs the base Form constructor, then the field initializers above, then this body.
    ''' InitializeComponent must run here before any control field is used, because until then each
    ''' of those fields is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Follows the standard dispose pattern. disposing is True for an explicit Dispose call and
    ''' False when called from the finalizer, where other managed objects may already be finalized
    ''' and must not be touched.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                ' Releases every component the container owns, in one call.
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base Form frees its window handle and its own resources
        ' whether or not the managed cleanup above ran.
        MyBase.Dispose(disposing)
    End Sub

End Class
