' Declares a Windows Forms UserControl whose fields hold its child controls: HoverGradientButton
' and HoverButtonBand instances, panels, labels, text boxes, FlatComboBox lists, rich text boxes,
' legacy context menus with their menu items, an image list and a tooltip, followed by five public
' state fields. Every control field is declared WithEvents, so any handler bound with a Handles
' clause attaches when the field is assigned an instance and moves to the new instance whenever
' the field is reassigned. Until a field is assigned it is Nothing, so its events cannot reach any
' handler and reading its members throws.
Partial Public Class frmInsert
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly read these fields, and also replace them, not only
    ''' frmInsert itself. Because of WithEvents, assigning a new button here detaches Handles-bound
    ''' handlers from the old button and attaches them to the new one. The old button still stays in
    ''' whatever Controls collection it was added to.
    ''' </summary>
    Friend WithEvents Infinity As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents K As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Nb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TriangleSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ta As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MultiFraction As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents AutoHideButton As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents NewLine As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Tab As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' Panel fields like this one are plain containers. A control placed inside a panel is
    ''' positioned relative to that panel, not to frmInsert, so moving or hiding a panel moves or
    ''' hides everything inside it as well.
    ''' </summary>
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PageBreak As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sphere As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pyramid As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Db As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Matrix As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Rb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Rectangle As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' System.Windows.Forms.MenuItem belongs to the older ContextMenu and MainMenu API rather than
    ''' ContextMenuStrip. An item appears only after it is added to a menu's MenuItems collection,
    ''' and its Click event is what a Handles clause on this field would receive.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Mg As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' An ImageList scales all of its images to one shared ImageSize, and controls that use it
    ''' refer to images by index or key. Reordering or removing images can therefore change what
    ''' every referencing control shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Na As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Be As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Cr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cotangent As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cosecant As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Li As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GradientPanelXP1 As Lybra.Forms.Controls.GradientPanelXP
    Friend WithEvents H As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' PeriodicPanel shares the HoverButtonBand type with InsertPanel, DragInsertBox,
    ''' ChemWordPanel, ChemSymbolsPanel and ElemInfo. That type is distinct from
    ''' HoverGradientButton, so code written against one of the two types cannot accept the other
    ''' without a conversion.
    ''' </summary>
    Friend WithEvents PeriodicPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents Secant As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Circle As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Triangle As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents V As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ISetNotation As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SetNotation As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Parallelogram As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Tangent As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cs As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cosine As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents CloseWindow As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents SimilarSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PerpendicularSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Fr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ParallelSymbol As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' FlatComboBox comes from its own FlatComboBox namespace, separate from the
    ''' Lybra.Forms.Controls types used by the buttons. The Choice fields and their x-suffixed
    ''' counterparts all use this same type.
    ''' </summary>
    Friend WithEvents Choice1 As FlatComboBox.FlatComboBox
    Friend WithEvents CircleSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ca As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ba As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ra As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sc As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Choice2 As FlatComboBox.FlatComboBox
    Friend WithEvents Choice3 As FlatComboBox.FlatComboBox
    Friend WithEvents La As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' A ContextMenu shows only for a control whose ContextMenu property points to it, or when its
    ''' Show method is called explicitly. Several controls may share one menu, and SourceControl
    ''' then reports which control opened it.
    ''' </summary>
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Sine As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents AngleSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Choice4 As FlatComboBox.FlatComboBox
    Friend WithEvents PlusMinus As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Congruent As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents NotEquals As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Choice5 As FlatComboBox.FlatComboBox
    Friend WithEvents Ac As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' TextBox.Text is always a String holding whatever was typed. Any number taken from SubValue,
    ''' LogBaseValue, ColumnValue, RowValue, RootBaseValue or the TableRowValue boxes has to be
    ''' converted, and the conversion can fail on empty or non-numeric input.
    ''' </summary>
    Friend WithEvents SubValue As System.Windows.Forms.TextBox
    Friend WithEvents LogBaseValue As System.Windows.Forms.TextBox
    Friend WithEvents ColumnValue As System.Windows.Forms.TextBox
    Friend WithEvents RowValue As System.Windows.Forms.TextBox
    Friend WithEvents Trapezoid As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Cube As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents RootBaseValue As System.Windows.Forms.TextBox
    Friend WithEvents DragInsertBox As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents Fm As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Hf As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Parenthesis As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Brackets As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents AbsoluteValue As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Ti As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DegreeSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Theta As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Fraction As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents InsertPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents Exponent As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Subscript As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Point As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Intersection As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Segment As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cone As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Cylinder As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents TableRowValue2 As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Table2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Combination As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Permutation As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents xbar As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PointSlope As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SegmentSlope As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ScientificNotation As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SquareRoot As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sigmaxb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Muxb As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TableRowValue As System.Windows.Forms.TextBox
    Friend WithEvents Table As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Sigma As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Mu As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Alpha As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents IonMinus As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents IonPlus As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents RootBaseValue2 As System.Windows.Forms.TextBox
    Friend WithEvents Zr As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents NthRoot2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents AbsoluteValue2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Fraction2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Exponent2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Parenthesis2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Brackets2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents NthRoot As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SquareRoot2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents FXfunction As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Es As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Pu As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DivisionSymbol2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DegreeSymbol2 As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' Label fields such as ElemNum, ElemName, ElemWeight and ElemAbbrev only display their Text. A
    ''' numeric value has to be turned into a String before it is assigned.
    ''' </summary>
    Friend WithEvents ElemNum As System.Windows.Forms.Label
    Friend WithEvents PiecewiseFunction As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents NaturalLog As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ContextMenu5 As System.Windows.Forms.ContextMenu
    Friend WithEvents Choice5x As FlatComboBox.FlatComboBox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Log As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents BaseNLog As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Limit As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Summation As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Y As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents DefiniteIntegral As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' RichTextBox exposes both Text and Rtf. Assigning Text discards existing formatting, while
    ''' Rtf must be well-formed rich text or the assignment throws ArgumentException.
    ''' </summary>
    Friend WithEvents RichTextBox5 As System.Windows.Forms.RichTextBox
    Friend WithEvents IndefiniteIntegral As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Union As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Choice4x As FlatComboBox.FlatComboBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Choice3x As FlatComboBox.FlatComboBox
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Choice2x As FlatComboBox.FlatComboBox
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Choice1x As FlatComboBox.FlatComboBox
    Friend WithEvents Arrow As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' A single ToolTip component holds hint text for any number of controls, set per control
    ''' through SetToolTip. Replacing this field does not move hints already registered on the old
    ''' instance.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RightTriangle As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Rf As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Avogadro As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents ChoiceSubject As FlatComboBox.FlatComboBox
    Friend WithEvents ContextMenu4 As System.Windows.Forms.ContextMenu
    Friend WithEvents Pi As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents DivisionSymbol As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents InputWordProblem As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents SubValue2 As System.Windows.Forms.TextBox
    Friend WithEvents Subscript2 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ChemWordPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ChemSymbolsPanel As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ElemName As System.Windows.Forms.Label
    Friend WithEvents GreaterEqual As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ElemWeight As System.Windows.Forms.Label
    Friend WithEvents LessEqual As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents PeriodicTab As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents SymbolsTab As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents WordTab As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents ElemInfo As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents ElemAbbrev As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu

#End Region

    ''' <summary>
    ''' Public field with no range check, so any Integer can be stored in it. It starts at 0 on
    ''' every new instance until some code assigns it.
    ''' </summary>
    Public WhichScreen As Integer
    ''' <summary>
    ''' Starts as Nothing, so calling an instance member such as Length on it before it is assigned
    ''' throws NullReferenceException.
    ''' </summary>
    Public StartText As String
    ''' <summary>
    ''' Starts as False on each new instance. Because it is a public field rather than a property,
    ''' writes to it raise no event and run no code.
    ''' </summary>
    Public DoErase As Boolean
    ''' <summary>
    ''' Defaults to False. Like the other public fields, it can be written by any code holding a
    ''' reference to the control, without notification.
    ''' </summary>
    Public QIHidden As Boolean
    ''' <summary>
    ''' A separate field from the control's own Height property. It is not updated when the control
    ''' resizes, holds 0 until assigned, and can drift from the real height unless code keeps the
    ''' two in step.
    ''' </summary>
    Public CurrentHeight As Integer

End Class
