Partial Class frmInsert
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsert))
        Me.InsertPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.Combination = New Lybra.Forms.Controls.HoverGradientButton
        Me.Permutation = New Lybra.Forms.Controls.HoverGradientButton
        Me.xbar = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sigmaxb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Muxb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sigma = New Lybra.Forms.Controls.HoverGradientButton
        Me.Mu = New Lybra.Forms.Controls.HoverGradientButton
        Me.Alpha = New Lybra.Forms.Controls.HoverGradientButton
        Me.DragInsertBox = New Lybra.Forms.Controls.HoverButtonBand
        Me.CloseWindow = New Lybra.Forms.Controls.HoverGradientButton
        Me.AutoHideButton = New Lybra.Forms.Controls.HoverGradientButton
        Me.PeriodicPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.ChemWordPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.Choice5x = New FlatComboBox.FlatComboBox
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu5 = New System.Windows.Forms.ContextMenu
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.Choice5 = New FlatComboBox.FlatComboBox
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Choice4x = New FlatComboBox.FlatComboBox
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Choice3x = New FlatComboBox.FlatComboBox
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Choice2x = New FlatComboBox.FlatComboBox
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Choice1x = New FlatComboBox.FlatComboBox
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.ChoiceSubject = New FlatComboBox.FlatComboBox
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu4 = New System.Windows.Forms.ContextMenu
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Choice4 = New FlatComboBox.FlatComboBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.InputWordProblem = New Lybra.Forms.Controls.HoverGradientButton
        Me.Choice3 = New FlatComboBox.FlatComboBox
        Me.Choice2 = New FlatComboBox.FlatComboBox
        Me.Choice1 = New FlatComboBox.FlatComboBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.ChemSymbolsPanel = New Lybra.Forms.Controls.HoverButtonBand
        Me.IonMinus = New Lybra.Forms.Controls.HoverGradientButton
        Me.IonPlus = New Lybra.Forms.Controls.HoverGradientButton
        Me.RootBaseValue2 = New System.Windows.Forms.TextBox
        Me.NthRoot2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Exponent2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Fraction2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.AbsoluteValue2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Brackets2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Parenthesis2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.SquareRoot2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DegreeSymbol2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.DivisionSymbol2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Arrow = New Lybra.Forms.Controls.HoverGradientButton
        Me.Avogadro = New Lybra.Forms.Controls.HoverGradientButton
        Me.SubValue2 = New System.Windows.Forms.TextBox
        Me.Subscript2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.GradientPanelXP1 = New Lybra.Forms.Controls.GradientPanelXP
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.WordTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.SymbolsTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.PeriodicTab = New Lybra.Forms.Controls.HoverGradientButton
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ElemInfo = New Lybra.Forms.Controls.HoverButtonBand
        Me.ElemNum = New System.Windows.Forms.Label
        Me.ElemName = New System.Windows.Forms.Label
        Me.ElemWeight = New System.Windows.Forms.Label
        Me.ElemAbbrev = New System.Windows.Forms.Label
        Me.Lu = New Lybra.Forms.Controls.HoverGradientButton
        Me.Lr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Bk = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cm = New Lybra.Forms.Controls.HoverGradientButton
        Me.Am = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cf = New Lybra.Forms.Controls.HoverGradientButton
        Me.Dy = New Lybra.Forms.Controls.HoverGradientButton
        Me.Yb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tm = New Lybra.Forms.Controls.HoverGradientButton
        Me.Er = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ho = New Lybra.Forms.Controls.HoverGradientButton
        Me.No = New Lybra.Forms.Controls.HoverGradientButton
        Me.Md = New Lybra.Forms.Controls.HoverGradientButton
        Me.Fm = New Lybra.Forms.Controls.HoverGradientButton
        Me.Es = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pu = New Lybra.Forms.Controls.HoverGradientButton
        Me.Np = New Lybra.Forms.Controls.HoverGradientButton
        Me.U = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pa = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Gd = New Lybra.Forms.Controls.HoverGradientButton
        Me.Eu = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sm = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pm = New Lybra.Forms.Controls.HoverGradientButton
        Me.Nd = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tl = New Lybra.Forms.Controls.HoverGradientButton
        Me.In2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Rn = New Lybra.Forms.Controls.HoverGradientButton
        Me.At = New Lybra.Forms.Controls.HoverGradientButton
        Me.Po = New Lybra.Forms.Controls.HoverGradientButton
        Me.Bi = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Kr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Br = New Lybra.Forms.Controls.HoverGradientButton
        Me.Se = New Lybra.Forms.Controls.HoverGradientButton
        Me.As2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ge = New Lybra.Forms.Controls.HoverGradientButton
        Me.Xe = New Lybra.Forms.Controls.HoverGradientButton
        Me.I = New Lybra.Forms.Controls.HoverGradientButton
        Me.Te = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sn = New Lybra.Forms.Controls.HoverGradientButton
        Me.He = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ne = New Lybra.Forms.Controls.HoverGradientButton
        Me.F = New Lybra.Forms.Controls.HoverGradientButton
        Me.O = New Lybra.Forms.Controls.HoverGradientButton
        Me.N = New Lybra.Forms.Controls.HoverGradientButton
        Me.C = New Lybra.Forms.Controls.HoverGradientButton
        Me.B = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ar = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cl = New Lybra.Forms.Controls.HoverGradientButton
        Me.S = New Lybra.Forms.Controls.HoverGradientButton
        Me.P = New Lybra.Forms.Controls.HoverGradientButton
        Me.Si = New Lybra.Forms.Controls.HoverGradientButton
        Me.Al = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ga = New Lybra.Forms.Controls.HoverGradientButton
        Me.Mt = New Lybra.Forms.Controls.HoverGradientButton
        Me.Hs = New Lybra.Forms.Controls.HoverGradientButton
        Me.Bh = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sg = New Lybra.Forms.Controls.HoverGradientButton
        Me.Hg = New Lybra.Forms.Controls.HoverGradientButton
        Me.Au = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pt = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ir = New Lybra.Forms.Controls.HoverGradientButton
        Me.Os = New Lybra.Forms.Controls.HoverGradientButton
        Me.Re = New Lybra.Forms.Controls.HoverGradientButton
        Me.W = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ta = New Lybra.Forms.Controls.HoverGradientButton
        Me.Hf = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cd = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ag = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pd = New Lybra.Forms.Controls.HoverGradientButton
        Me.Rh = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ru = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tc = New Lybra.Forms.Controls.HoverGradientButton
        Me.Mo = New Lybra.Forms.Controls.HoverGradientButton
        Me.Nb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Zr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Zn = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cu = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ni = New Lybra.Forms.Controls.HoverGradientButton
        Me.Co = New Lybra.Forms.Controls.HoverGradientButton
        Me.Fe = New Lybra.Forms.Controls.HoverGradientButton
        Me.Mn = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cr = New Lybra.Forms.Controls.HoverGradientButton
        Me.V = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ti = New Lybra.Forms.Controls.HoverGradientButton
        Me.La = New Lybra.Forms.Controls.HoverGradientButton
        Me.Y = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sc = New Lybra.Forms.Controls.HoverGradientButton
        Me.Th = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ce = New Lybra.Forms.Controls.HoverGradientButton
        Me.Db = New Lybra.Forms.Controls.HoverGradientButton
        Me.Rf = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ac = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ra = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ba = New Lybra.Forms.Controls.HoverGradientButton
        Me.Fr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cs = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sr = New Lybra.Forms.Controls.HoverGradientButton
        Me.Rb = New Lybra.Forms.Controls.HoverGradientButton
        Me.Ca = New Lybra.Forms.Controls.HoverGradientButton
        Me.K = New Lybra.Forms.Controls.HoverGradientButton
        Me.Mg = New Lybra.Forms.Controls.HoverGradientButton
        Me.Na = New Lybra.Forms.Controls.HoverGradientButton
        Me.Be = New Lybra.Forms.Controls.HoverGradientButton
        Me.Li = New Lybra.Forms.Controls.HoverGradientButton
        Me.H = New Lybra.Forms.Controls.HoverGradientButton
        Me.ISetNotation = New Lybra.Forms.Controls.HoverGradientButton
        Me.SetNotation = New Lybra.Forms.Controls.HoverGradientButton
        Me.SimilarSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.PerpendicularSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.ParallelSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.CircleSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.TriangleSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.MultiFraction = New Lybra.Forms.Controls.HoverGradientButton
        Me.NewLine = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tab = New Lybra.Forms.Controls.HoverGradientButton
        Me.PageBreak = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sphere = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pyramid = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cone = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cylinder = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cube = New Lybra.Forms.Controls.HoverGradientButton
        Me.Trapezoid = New Lybra.Forms.Controls.HoverGradientButton
        Me.Parallelogram = New Lybra.Forms.Controls.HoverGradientButton
        Me.Triangle = New Lybra.Forms.Controls.HoverGradientButton
        Me.Circle = New Lybra.Forms.Controls.HoverGradientButton
        Me.Rectangle = New Lybra.Forms.Controls.HoverGradientButton
        Me.RightTriangle = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cotangent = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cosecant = New Lybra.Forms.Controls.HoverGradientButton
        Me.Secant = New Lybra.Forms.Controls.HoverGradientButton
        Me.Tangent = New Lybra.Forms.Controls.HoverGradientButton
        Me.Cosine = New Lybra.Forms.Controls.HoverGradientButton
        Me.Sine = New Lybra.Forms.Controls.HoverGradientButton
        Me.IndefiniteIntegral = New Lybra.Forms.Controls.HoverGradientButton
        Me.DefiniteIntegral = New Lybra.Forms.Controls.HoverGradientButton
        Me.Summation = New Lybra.Forms.Controls.HoverGradientButton
        Me.Limit = New Lybra.Forms.Controls.HoverGradientButton
        Me.AngleSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.PlusMinus = New Lybra.Forms.Controls.HoverGradientButton
        Me.Congruent = New Lybra.Forms.Controls.HoverGradientButton
        Me.NotEquals = New Lybra.Forms.Controls.HoverGradientButton
        Me.DegreeSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.Theta = New Lybra.Forms.Controls.HoverGradientButton
        Me.Infinity = New Lybra.Forms.Controls.HoverGradientButton
        Me.ScientificNotation = New Lybra.Forms.Controls.HoverGradientButton
        Me.SubValue = New System.Windows.Forms.TextBox
        Me.Subscript = New Lybra.Forms.Controls.HoverGradientButton
        Me.LogBaseValue = New System.Windows.Forms.TextBox
        Me.BaseNLog = New Lybra.Forms.Controls.HoverGradientButton
        Me.Log = New Lybra.Forms.Controls.HoverGradientButton
        Me.NaturalLog = New Lybra.Forms.Controls.HoverGradientButton
        Me.PiecewiseFunction = New Lybra.Forms.Controls.HoverGradientButton
        Me.FXfunction = New Lybra.Forms.Controls.HoverGradientButton
        Me.Intersection = New Lybra.Forms.Controls.HoverGradientButton
        Me.Union = New Lybra.Forms.Controls.HoverGradientButton
        Me.ColumnValue = New System.Windows.Forms.TextBox
        Me.RowValue = New System.Windows.Forms.TextBox
        Me.Matrix = New Lybra.Forms.Controls.HoverGradientButton
        Me.SegmentSlope = New Lybra.Forms.Controls.HoverGradientButton
        Me.PointSlope = New Lybra.Forms.Controls.HoverGradientButton
        Me.Segment = New Lybra.Forms.Controls.HoverGradientButton
        Me.Point = New Lybra.Forms.Controls.HoverGradientButton
        Me.Pi = New Lybra.Forms.Controls.HoverGradientButton
        Me.DivisionSymbol = New Lybra.Forms.Controls.HoverGradientButton
        Me.LessEqual = New Lybra.Forms.Controls.HoverGradientButton
        Me.GreaterEqual = New Lybra.Forms.Controls.HoverGradientButton
        Me.RootBaseValue = New System.Windows.Forms.TextBox
        Me.NthRoot = New Lybra.Forms.Controls.HoverGradientButton
        Me.SquareRoot = New Lybra.Forms.Controls.HoverGradientButton
        Me.Exponent = New Lybra.Forms.Controls.HoverGradientButton
        Me.Fraction = New Lybra.Forms.Controls.HoverGradientButton
        Me.AbsoluteValue = New Lybra.Forms.Controls.HoverGradientButton
        Me.Brackets = New Lybra.Forms.Controls.HoverGradientButton
        Me.Parenthesis = New Lybra.Forms.Controls.HoverGradientButton
        Me.TableRowValue = New System.Windows.Forms.TextBox
        Me.Table = New Lybra.Forms.Controls.HoverGradientButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Table2 = New Lybra.Forms.Controls.HoverGradientButton
        Me.TableRowValue2 = New System.Windows.Forms.TextBox
        Me.InsertPanel.SuspendLayout()
        Me.DragInsertBox.SuspendLayout()
        Me.PeriodicPanel.SuspendLayout()
        Me.ChemWordPanel.SuspendLayout()
        Me.ChemSymbolsPanel.SuspendLayout()
        Me.GradientPanelXP1.SuspendLayout()
        Me.ElemInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'InsertPanel
        '
        Me.InsertPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsertPanel.BackColor1 = System.Drawing.Color.White
        Me.InsertPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.InsertPanel.Border = True
        Me.InsertPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.InsertPanel.Controls.Add(Me.TableRowValue2)
        Me.InsertPanel.Controls.Add(Me.Combination)
        Me.InsertPanel.Controls.Add(Me.Permutation)
        Me.InsertPanel.Controls.Add(Me.xbar)
        Me.InsertPanel.Controls.Add(Me.Sigmaxb)
        Me.InsertPanel.Controls.Add(Me.Muxb)
        Me.InsertPanel.Controls.Add(Me.Sigma)
        Me.InsertPanel.Controls.Add(Me.Mu)
        Me.InsertPanel.Controls.Add(Me.Alpha)
        Me.InsertPanel.Controls.Add(Me.DragInsertBox)
        Me.InsertPanel.Controls.Add(Me.PeriodicPanel)
        Me.InsertPanel.Controls.Add(Me.ISetNotation)
        Me.InsertPanel.Controls.Add(Me.SetNotation)
        Me.InsertPanel.Controls.Add(Me.SimilarSymbol)
        Me.InsertPanel.Controls.Add(Me.PerpendicularSymbol)
        Me.InsertPanel.Controls.Add(Me.ParallelSymbol)
        Me.InsertPanel.Controls.Add(Me.CircleSymbol)
        Me.InsertPanel.Controls.Add(Me.TriangleSymbol)
        Me.InsertPanel.Controls.Add(Me.MultiFraction)
        Me.InsertPanel.Controls.Add(Me.NewLine)
        Me.InsertPanel.Controls.Add(Me.Tab)
        Me.InsertPanel.Controls.Add(Me.PageBreak)
        Me.InsertPanel.Controls.Add(Me.Sphere)
        Me.InsertPanel.Controls.Add(Me.Pyramid)
        Me.InsertPanel.Controls.Add(Me.Cone)
        Me.InsertPanel.Controls.Add(Me.Cylinder)
        Me.InsertPanel.Controls.Add(Me.Cube)
        Me.InsertPanel.Controls.Add(Me.Trapezoid)
        Me.InsertPanel.Controls.Add(Me.Parallelogram)
        Me.InsertPanel.Controls.Add(Me.Triangle)
        Me.InsertPanel.Controls.Add(Me.Circle)
        Me.InsertPanel.Controls.Add(Me.Rectangle)
        Me.InsertPanel.Controls.Add(Me.RightTriangle)
        Me.InsertPanel.Controls.Add(Me.Cotangent)
        Me.InsertPanel.Controls.Add(Me.Cosecant)
        Me.InsertPanel.Controls.Add(Me.Secant)
        Me.InsertPanel.Controls.Add(Me.Tangent)
        Me.InsertPanel.Controls.Add(Me.Cosine)
        Me.InsertPanel.Controls.Add(Me.Sine)
        Me.InsertPanel.Controls.Add(Me.IndefiniteIntegral)
        Me.InsertPanel.Controls.Add(Me.DefiniteIntegral)
        Me.InsertPanel.Controls.Add(Me.Summation)
        Me.InsertPanel.Controls.Add(Me.Limit)
        Me.InsertPanel.Controls.Add(Me.AngleSymbol)
        Me.InsertPanel.Controls.Add(Me.PlusMinus)
        Me.InsertPanel.Controls.Add(Me.Congruent)
        Me.InsertPanel.Controls.Add(Me.NotEquals)
        Me.InsertPanel.Controls.Add(Me.DegreeSymbol)
        Me.InsertPanel.Controls.Add(Me.Theta)
        Me.InsertPanel.Controls.Add(Me.Infinity)
        Me.InsertPanel.Controls.Add(Me.ScientificNotation)
        Me.InsertPanel.Controls.Add(Me.SubValue)
        Me.InsertPanel.Controls.Add(Me.Subscript)
        Me.InsertPanel.Controls.Add(Me.LogBaseValue)
        Me.InsertPanel.Controls.Add(Me.BaseNLog)
        Me.InsertPanel.Controls.Add(Me.Log)
        Me.InsertPanel.Controls.Add(Me.NaturalLog)
        Me.InsertPanel.Controls.Add(Me.PiecewiseFunction)
        Me.InsertPanel.Controls.Add(Me.FXfunction)
        Me.InsertPanel.Controls.Add(Me.Intersection)
        Me.InsertPanel.Controls.Add(Me.Union)
        Me.InsertPanel.Controls.Add(Me.ColumnValue)
        Me.InsertPanel.Controls.Add(Me.RowValue)
        Me.InsertPanel.Controls.Add(Me.Matrix)
        Me.InsertPanel.Controls.Add(Me.SegmentSlope)
        Me.InsertPanel.Controls.Add(Me.PointSlope)
        Me.InsertPanel.Controls.Add(Me.Segment)
        Me.InsertPanel.Controls.Add(Me.Point)
        Me.InsertPanel.Controls.Add(Me.Pi)
        Me.InsertPanel.Controls.Add(Me.DivisionSymbol)
        Me.InsertPanel.Controls.Add(Me.LessEqual)
        Me.InsertPanel.Controls.Add(Me.GreaterEqual)
        Me.InsertPanel.Controls.Add(Me.RootBaseValue)
        Me.InsertPanel.Controls.Add(Me.NthRoot)
        Me.InsertPanel.Controls.Add(Me.SquareRoot)
        Me.InsertPanel.Controls.Add(Me.Exponent)
        Me.InsertPanel.Controls.Add(Me.Fraction)
        Me.InsertPanel.Controls.Add(Me.AbsoluteValue)
        Me.InsertPanel.Controls.Add(Me.Brackets)
        Me.InsertPanel.Controls.Add(Me.Parenthesis)
        Me.InsertPanel.Controls.Add(Me.TableRowValue)
        Me.InsertPanel.Controls.Add(Me.Table)
        Me.InsertPanel.Controls.Add(Me.Table2)
        Me.InsertPanel.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.InsertPanel.Location = New System.Drawing.Point(0, 0)
        Me.InsertPanel.Name = "InsertPanel"
        Me.InsertPanel.Size = New System.Drawing.Size(492, 424)
        Me.InsertPanel.TabIndex = 243
        '
        'Combination
        '
        Me.Combination.BackColor = System.Drawing.Color.Transparent
        Me.Combination.BackColor1 = System.Drawing.Color.Transparent
        Me.Combination.BackColor2 = System.Drawing.Color.Transparent
        Me.Combination.BorderHover = True
        Me.Combination.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Combination.BorderNormal = True
        Me.Combination.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Combination.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Combination.ClickColor1 = System.Drawing.Color.White
        Me.Combination.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Combination.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Combination.HoverColor1 = System.Drawing.Color.White
        Me.Combination.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Combination.Image = CType(resources.GetObject("Combination.Image"), System.Drawing.Image)
        Me.Combination.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Combination.Location = New System.Drawing.Point(408, 232)
        Me.Combination.Name = "Combination"
        Me.Combination.SelectedColor1 = System.Drawing.Color.White
        Me.Combination.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Combination.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Combination.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Combination.Size = New System.Drawing.Size(36, 36)
        Me.Combination.TabIndex = 339
        Me.ToolTip1.SetToolTip(Me.Combination, "Combination")
        Me.Combination.Visible = False
        '
        'Permutation
        '
        Me.Permutation.BackColor = System.Drawing.Color.Transparent
        Me.Permutation.BackColor1 = System.Drawing.Color.Transparent
        Me.Permutation.BackColor2 = System.Drawing.Color.Transparent
        Me.Permutation.BorderHover = True
        Me.Permutation.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Permutation.BorderNormal = True
        Me.Permutation.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Permutation.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Permutation.ClickColor1 = System.Drawing.Color.White
        Me.Permutation.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Permutation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Permutation.HoverColor1 = System.Drawing.Color.White
        Me.Permutation.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Permutation.Image = CType(resources.GetObject("Permutation.Image"), System.Drawing.Image)
        Me.Permutation.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Permutation.Location = New System.Drawing.Point(368, 232)
        Me.Permutation.Name = "Permutation"
        Me.Permutation.SelectedColor1 = System.Drawing.Color.White
        Me.Permutation.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Permutation.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Permutation.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Permutation.Size = New System.Drawing.Size(36, 36)
        Me.Permutation.TabIndex = 338
        Me.ToolTip1.SetToolTip(Me.Permutation, "Permutation")
        Me.Permutation.Visible = False
        '
        'xbar
        '
        Me.xbar.BackColor = System.Drawing.Color.Transparent
        Me.xbar.BackColor1 = System.Drawing.Color.Transparent
        Me.xbar.BackColor2 = System.Drawing.Color.Transparent
        Me.xbar.BorderHover = True
        Me.xbar.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.xbar.BorderNormal = True
        Me.xbar.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.xbar.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.xbar.ClickColor1 = System.Drawing.Color.White
        Me.xbar.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.xbar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.xbar.HoverColor1 = System.Drawing.Color.White
        Me.xbar.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.xbar.Image = CType(resources.GetObject("xbar.Image"), System.Drawing.Image)
        Me.xbar.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.xbar.Location = New System.Drawing.Point(328, 232)
        Me.xbar.Name = "xbar"
        Me.xbar.SelectedColor1 = System.Drawing.Color.White
        Me.xbar.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.xbar.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.xbar.SelectedHoverColor2 = System.Drawing.Color.White
        Me.xbar.Size = New System.Drawing.Size(36, 36)
        Me.xbar.TabIndex = 337
        Me.ToolTip1.SetToolTip(Me.xbar, "X-Bar")
        Me.xbar.Visible = False
        '
        'Sigmaxb
        '
        Me.Sigmaxb.BackColor = System.Drawing.Color.Transparent
        Me.Sigmaxb.BackColor1 = System.Drawing.Color.Transparent
        Me.Sigmaxb.BackColor2 = System.Drawing.Color.Transparent
        Me.Sigmaxb.BorderHover = True
        Me.Sigmaxb.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sigmaxb.BorderNormal = True
        Me.Sigmaxb.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sigmaxb.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sigmaxb.ClickColor1 = System.Drawing.Color.White
        Me.Sigmaxb.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sigmaxb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sigmaxb.HoverColor1 = System.Drawing.Color.White
        Me.Sigmaxb.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sigmaxb.Image = CType(resources.GetObject("Sigmaxb.Image"), System.Drawing.Image)
        Me.Sigmaxb.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sigmaxb.Location = New System.Drawing.Point(288, 232)
        Me.Sigmaxb.Name = "Sigmaxb"
        Me.Sigmaxb.SelectedColor1 = System.Drawing.Color.White
        Me.Sigmaxb.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sigmaxb.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sigmaxb.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sigmaxb.Size = New System.Drawing.Size(36, 36)
        Me.Sigmaxb.TabIndex = 336
        Me.ToolTip1.SetToolTip(Me.Sigmaxb, "Sigma X-Bar")
        Me.Sigmaxb.Visible = False
        '
        'Muxb
        '
        Me.Muxb.BackColor = System.Drawing.Color.Transparent
        Me.Muxb.BackColor1 = System.Drawing.Color.Transparent
        Me.Muxb.BackColor2 = System.Drawing.Color.Transparent
        Me.Muxb.BorderHover = True
        Me.Muxb.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Muxb.BorderNormal = True
        Me.Muxb.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Muxb.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Muxb.ClickColor1 = System.Drawing.Color.White
        Me.Muxb.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Muxb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Muxb.HoverColor1 = System.Drawing.Color.White
        Me.Muxb.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Muxb.Image = CType(resources.GetObject("Muxb.Image"), System.Drawing.Image)
        Me.Muxb.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Muxb.Location = New System.Drawing.Point(248, 232)
        Me.Muxb.Name = "Muxb"
        Me.Muxb.SelectedColor1 = System.Drawing.Color.White
        Me.Muxb.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Muxb.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Muxb.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Muxb.Size = New System.Drawing.Size(36, 36)
        Me.Muxb.TabIndex = 335
        Me.ToolTip1.SetToolTip(Me.Muxb, "Mu X-Bar")
        Me.Muxb.Visible = False
        '
        'Sigma
        '
        Me.Sigma.BackColor = System.Drawing.Color.Transparent
        Me.Sigma.BackColor1 = System.Drawing.Color.Transparent
        Me.Sigma.BackColor2 = System.Drawing.Color.Transparent
        Me.Sigma.BorderHover = True
        Me.Sigma.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sigma.BorderNormal = True
        Me.Sigma.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sigma.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Sigma.ClickColor1 = System.Drawing.Color.White
        Me.Sigma.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Sigma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sigma.HoverColor1 = System.Drawing.Color.White
        Me.Sigma.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Sigma.Image = CType(resources.GetObject("Sigma.Image"), System.Drawing.Image)
        Me.Sigma.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Sigma.Location = New System.Drawing.Point(328, 192)
        Me.Sigma.Name = "Sigma"
        Me.Sigma.SelectedColor1 = System.Drawing.Color.White
        Me.Sigma.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sigma.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Sigma.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Sigma.Size = New System.Drawing.Size(36, 36)
        Me.Sigma.TabIndex = 332
        Me.ToolTip1.SetToolTip(Me.Sigma, "Sigma")
        Me.Sigma.Visible = False
        '
        'Mu
        '
        Me.Mu.BackColor = System.Drawing.Color.Transparent
        Me.Mu.BackColor1 = System.Drawing.Color.Transparent
        Me.Mu.BackColor2 = System.Drawing.Color.Transparent
        Me.Mu.BorderHover = True
        Me.Mu.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mu.BorderNormal = True
        Me.Mu.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mu.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Mu.ClickColor1 = System.Drawing.Color.White
        Me.Mu.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Mu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mu.HoverColor1 = System.Drawing.Color.White
        Me.Mu.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Mu.Image = CType(resources.GetObject("Mu.Image"), System.Drawing.Image)
        Me.Mu.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Mu.Location = New System.Drawing.Point(288, 192)
        Me.Mu.Name = "Mu"
        Me.Mu.SelectedColor1 = System.Drawing.Color.White
        Me.Mu.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mu.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Mu.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Mu.Size = New System.Drawing.Size(36, 36)
        Me.Mu.TabIndex = 331
        Me.ToolTip1.SetToolTip(Me.Mu, "Mu")
        Me.Mu.Visible = False
        '
        'Alpha
        '
        Me.Alpha.BackColor = System.Drawing.Color.Transparent
        Me.Alpha.BackColor1 = System.Drawing.Color.Transparent
        Me.Alpha.BackColor2 = System.Drawing.Color.Transparent
        Me.Alpha.BorderHover = True
        Me.Alpha.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Alpha.BorderNormal = True
        Me.Alpha.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Alpha.BorderSelectedColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Alpha.ClickColor1 = System.Drawing.Color.White
        Me.Alpha.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.Alpha.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Alpha.HoverColor1 = System.Drawing.Color.White
        Me.Alpha.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Alpha.Image = CType(resources.GetObject("Alpha.Image"), System.Drawing.Image)
        Me.Alpha.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Alpha.Location = New System.Drawing.Point(248, 192)
        Me.Alpha.Name = "Alpha"
        Me.Alpha.SelectedColor1 = System.Drawing.Color.White
        Me.Alpha.SelectedColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Alpha.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Alpha.SelectedHoverColor2 = System.Drawing.Color.White
        Me.Alpha.Size = New System.Drawing.Size(36, 36)
        Me.Alpha.TabIndex = 330
        Me.ToolTip1.SetToolTip(Me.Alpha, "Alpha")
        Me.Alpha.Visible = False
        '
        'DragInsertBox
        '
        Me.DragInsertBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DragInsertBox.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DragInsertBox.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragInsertBox.Border = True
        Me.DragInsertBox.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.DragInsertBox.Controls.Add(Me.CloseWindow)
        Me.DragInsertBox.Controls.Add(Me.AutoHideButton)
        Me.DragInsertBox.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DragInsertBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragInsertBox.ForeColor = System.Drawing.Color.White
        Me.DragInsertBox.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.DragInsertBox.Location = New System.Drawing.Point(0, 0)
        Me.DragInsertBox.Name = "DragInsertBox"
        Me.DragInsertBox.Size = New System.Drawing.Size(492, 22)
        Me.DragInsertBox.TabIndex = 194
        Me.DragInsertBox.Text = " Quick Insert"
        Me.DragInsertBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CloseWindow
        '
        Me.CloseWindow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseWindow.BackColor = System.Drawing.Color.Transparent
        Me.CloseWindow.BackColor1 = System.Drawing.Color.Transparent
        Me.CloseWindow.BackColor2 = System.Drawing.Color.Transparent
        Me.CloseWindow.BorderHover = True
        Me.CloseWindow.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseWindow.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.CloseWindow.ClickColor1 = System.Drawing.Color.Transparent
        Me.CloseWindow.ClickColor2 = System.Drawing.Color.White
        Me.CloseWindow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseWindow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CloseWindow.ForeColor = System.Drawing.Color.White
        Me.CloseWindow.HoverColor1 = System.Drawing.Color.Transparent
        Me.CloseWindow.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.CloseWindow.Image = CType(resources.GetObject("CloseWindow.Image"), System.Drawing.Image)
        Me.CloseWindow.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CloseWindow.Location = New System.Drawing.Point(472, 3)
        Me.CloseWindow.Name = "CloseWindow"
        Me.CloseWindow.Size = New System.Drawing.Size(16, 16)
        Me.CloseWindow.TabIndex = 160
        Me.ToolTip1.SetToolTip(Me.CloseWindow, "Close Window")
        '
        'AutoHideButton
        '
        Me.AutoHideButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoHideButton.BackColor = System.Drawing.Color.Transparent
        Me.AutoHideButton.BackColor1 = System.Drawing.Color.Transparent
        Me.AutoHideButton.BackColor2 = System.Drawing.Color.Transparent
        Me.AutoHideButton.BorderHover = True
        Me.AutoHideButton.BorderHoverColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.AutoHideButton.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AutoHideButton.ClickColor1 = System.Drawing.Color.Transparent
        Me.AutoHideButton.ClickColor2 = System.Drawing.Color.White
        Me.AutoHideButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AutoHideButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AutoHideButton.ForeColor = System.Drawing.Color.White
        Me.AutoHideButton.HoverColor1 = System.Drawing.Color.Transparent
        Me.AutoHideButton.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.AutoHideButton.Image = CType(resources.GetObject("AutoHideButton.Image"), System.Drawing.Image)
        Me.AutoHideButton.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AutoHideButton.Location = New System.Drawing.Point(453, 3)
        Me.AutoHideButton.Name = "AutoHideButton"
        Me.AutoHideButton.Size = New System.Drawing.Size(16, 16)
        Me.AutoHideButton.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.AutoHideButton, "Hide Window")
        '
        'PeriodicPanel
        '
        Me.PeriodicPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PeriodicPanel.BackColor1 = System.Drawing.Color.White
        Me.PeriodicPanel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PeriodicPanel.Border = True
        Me.PeriodicPanel.BorderNormalColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.PeriodicPanel.Controls.Add(Me.ChemWordPanel)
        Me.PeriodicPanel.Controls.Add(Me.ChemSymbolsPanel)
        Me.PeriodicPanel.Controls.Add(Me.GradientPanelXP1)
        Me.PeriodicPanel.Controls.Add(Me.Label5)
        Me.PeriodicPanel.Controls.Add(Me.Panel6)
        Me.PeriodicPanel.Controls.Add(Me.Panel5)
        Me.PeriodicPanel.Controls.Add(Me.Label4)
        Me.PeriodicPanel.Controls.Add(Me.Label3)
        Me.PeriodicPanel.Controls.Add(Me.Label2)
        Me.PeriodicPanel.Controls.Add(Me.Label1)
        Me.PeriodicPanel.Controls.Add(Me.Panel4)
        Me.PeriodicPanel.Controls.Add(Me.Panel3)
        Me.PeriodicPanel.Controls.Add(Me.Panel2)
        Me.PeriodicPanel.Controls.Add(Me.Panel1)
        Me.PeriodicPanel.Controls.Add(Me.ElemInfo)
        Me.PeriodicPanel.Controls.Add(Me.Lu)
        Me.PeriodicPanel.Controls.Add(Me.Lr)
        Me.PeriodicPanel.Controls.Add(Me.Bk)
        Me.PeriodicPanel.Controls.Add(Me.Cm)
        Me.PeriodicPanel.Controls.Add(Me.Am)
        Me.PeriodicPanel.Controls.Add(Me.Cf)
        Me.PeriodicPanel.Controls.Add(Me.Dy)
        Me.PeriodicPanel.Controls.Add(Me.Yb)
        Me.PeriodicPanel.Controls.Add(Me.Tm)
        Me.PeriodicPanel.Controls.Add(Me.Er)
        Me.PeriodicPanel.Controls.Add(Me.Ho)
        Me.PeriodicPanel.Controls.Add(Me.No)
        Me.PeriodicPanel.Controls.Add(Me.Md)
        Me.PeriodicPanel.Controls.Add(Me.Fm)
        Me.PeriodicPanel.Controls.Add(Me.Es)
        Me.PeriodicPanel.Controls.Add(Me.Pu)
        Me.PeriodicPanel.Controls.Add(Me.Np)
        Me.PeriodicPanel.Controls.Add(Me.U)
        Me.PeriodicPanel.Controls.Add(Me.Pa)
        Me.PeriodicPanel.Controls.Add(Me.Tb)
        Me.PeriodicPanel.Controls.Add(Me.Gd)
        Me.PeriodicPanel.Controls.Add(Me.Eu)
        Me.PeriodicPanel.Controls.Add(Me.Sm)
        Me.PeriodicPanel.Controls.Add(Me.Pm)
        Me.PeriodicPanel.Controls.Add(Me.Nd)
        Me.PeriodicPanel.Controls.Add(Me.Pr)
        Me.PeriodicPanel.Controls.Add(Me.Tl)
        Me.PeriodicPanel.Controls.Add(Me.In2)
        Me.PeriodicPanel.Controls.Add(Me.Rn)
        Me.PeriodicPanel.Controls.Add(Me.At)
        Me.PeriodicPanel.Controls.Add(Me.Po)
        Me.PeriodicPanel.Controls.Add(Me.Bi)
        Me.PeriodicPanel.Controls.Add(Me.Pb)
        Me.PeriodicPanel.Controls.Add(Me.Kr)
        Me.PeriodicPanel.Controls.Add(Me.Br)
        Me.PeriodicPanel.Controls.Add(Me.Se)
        Me.PeriodicPanel.Controls.Add(Me.As2)
        Me.PeriodicPanel.Controls.Add(Me.Ge)
        Me.PeriodicPanel.Controls.Add(Me.Xe)
        Me.PeriodicPanel.Controls.Add(Me.I)
        Me.PeriodicPanel.Controls.Add(Me.Te)
        Me.PeriodicPanel.Controls.Add(Me.Sb)
        Me.PeriodicPanel.Controls.Add(Me.Sn)
        Me.PeriodicPanel.Controls.Add(Me.He)
        Me.PeriodicPanel.Controls.Add(Me.Ne)
        Me.PeriodicPanel.Controls.Add(Me.F)
        Me.PeriodicPanel.Controls.Add(Me.O)
        Me.PeriodicPanel.Controls.Add(Me.N)
        Me.PeriodicPanel.Controls.Add(Me.C)
        Me.PeriodicPanel.Controls.Add(Me.B)
        Me.PeriodicPanel.Controls.Add(Me.Ar)
        Me.PeriodicPanel.Controls.Add(Me.Cl)
        Me.PeriodicPanel.Controls.Add(Me.S)
        Me.PeriodicPanel.Controls.Add(Me.P)
        Me.PeriodicPanel.Controls.Add(Me.Si)
        Me.PeriodicPanel.Controls.Add(Me.Al)
        Me.PeriodicPanel.Controls.Add(Me.Ga)
        Me.PeriodicPanel.Controls.Add(Me.Mt)
        Me.PeriodicPanel.Controls.Add(Me.Hs)
        Me.PeriodicPanel.Controls.Add(Me.Bh)
        Me.PeriodicPanel.Controls.Add(Me.Sg)
        Me.PeriodicPanel.Controls.Add(Me.Hg)
        Me.PeriodicPanel.Controls.Add(Me.Au)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
        Me.InitializeComponentPart8()
        Me.InitializeComponentPart9()

        End Sub

End Class
