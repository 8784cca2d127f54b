' Builds randomized exercise text for finance and chemistry problems: each public function returns
' either a full question sentence or a comma-separated list of name=value givens. The values are
' drawn from the shared Random field r, and most ranges widen with the complexity level, which is
' kept between 1 and 3. Several generators build on others: dalton wraps gases, pvt assembles
' pieces from p, v and t, molecWeight draws from getMolecule, and molesOfSolute calls
' massOfSolute. Create the object through a constructor before calling any generator, because the
' constructor creates r; set complexity afterwards if a level other than 1 is wanted.
Partial Public Class Example
    Private vars As New ArrayList
    Private _group As String
    Private _numberOfVars As Integer
    Private _maxVarsPerTerm As Integer
    Private _maxPower As Integer
    Private _allowNegExp As Single
    Private _minTerms As Integer
    Private _complexity As Integer
    Private _maxTerms As Integer
    Private _varInDenom As Boolean
    Private _fracProb As Single
    Private _equation As Boolean
    Private _exprType As String
    Private _complexProb As Single
    Private _allowedTypes As New ArrayList
    Private _maxFactors As String
    Private _subj As Subject
    Private _minOrder As String
    Private _constProb As Single
    Private _maxCoef As Object
    Private _abs As Boolean
    Private _factorable As Boolean
    Private _radical As Boolean
    Private _noNegatives As Boolean
    Private _maxForAllowedTypes As New ArrayList
    Private usedTypes As New ArrayList
    Private _bIsNegative As Boolean
    Private formats As New ArrayList
    Private _noFrontPlus As Boolean
    Private _exampleProb As String = ""
    Private _hasB As Boolean

    ''' <summary>
    ''' Shared random source for almost every generator; stoich creates its own local Random
    ''' instead, so seeding this one does not make stoich repeatable.
    ''' </summary>
    Private r As Random
    Private _ptProb As Boolean
    Private _graphExample As Boolean
    ''' <summary>
    ''' True only when the subject id lies in 4000 to 4999; the parameterless constructor leaves it
    ''' at its default False.
    ''' </summary>
    Private drawType As Boolean

    Private probInfo As New ProblemInfo

    'Constructor
    'If you pass in the subject, complexity defaults to 1
    Public Sub New(ByVal subj As Subject)
        _subj = subj
        
        _complexity = 1
        ' Both bounds are checked, so an id of 4000 sets the flag but an id of 5000 does not.
        If (subj.id >= 4000 And subj.id < 5000) Then
            drawType = True
        Else
            drawType = False
        End If
        setupFormats()
        r = New Random
    End Sub

    'Constructor
    'if you pass in the subject and a seed, complexity defaults to 1
    Public Sub New(ByVal subj As Subject, ByVal seed As Integer)
        ' A fixed seed makes every generator that reads r return the same sequence of problems for
        ' the same sequence of calls.
        r = New Random(seed)
        _subj = subj
        If (subj.id >= 4000 And subj.id < 5000) Then
            drawType = True
        Else
            drawType = False
        End If
        _complexity = 1

        setupFormats()
    End Sub

    'Constructor
    'when you don't pass in the subject
    Public Sub New()
        ' No subject is stored here, so _subj stays Nothing and drawType stays False.
        _complexity = 1
        setupFormats()
        r = New Random
    End Sub

    Public Property complexity() As Integer
        Get
            Return _complexity
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values are clamped rather than rejected, so 5 becomes 3 and 0 becomes
            ' 1; pv and prt rely on this because they only assign their string for levels 1 to 3.
            If Value > 3 Then
                Value = 3
            End If
            If Value < 1 Then
                Value = 1
            End If
            _complexity = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns "f=…,r=…%,t=…" for a finance problem, with the amount, the rate and the term all
    ''' growing with complexity.
    ''' </summary>
    Public Function pv() As String
        Dim str As String

        If complexity = 1 Then
            ' The draw is multiplied by 1000, so at levels 1 and 2 the amount is always a multiple
            ' of 1000; level 3 multiplies by 10 and gives finer amounts.
            str = "f=" + CStr(getRand(1, 10) * 1000)
        ElseIf complexity = 2 Then
            str = "f=" + CStr(getRand(1, 100) * 1000)
        ElseIf complexity = 3 Then
            str = "f=" + CStr(getRand(1, 10000) * 10)
        End If

        str &= ","

        If complexity = 1 Then
            str &= "r=" + CStr(getRand(1, 10)) + "%"
        ElseIf complexity = 2 Then
            ' The rate is built from two separate draws joined by a dot, so drawing 7 and then 5
            ' gives "7.5%"; level 3 allows a two-digit fractional part.
            str &= "r=" + CStr(getRand(1, 10)) + "." + CStr(getRand(1, 9)) + "%"
        ElseIf complexity = 3 Then
            str &= "r=" + CStr(getRand(1, 10)) + "." + CStr(getRand(1, 99)) + "%"
        End If

        ' The term uses a single-argument getRand whose argument scales with level: 5 at level 1
        ' and 15 at level 3.
        str = str + ",t=" + CStr(getRand(5 * complexity))

        Return str
    End Function

    ''' <summary>
    ''' Same structure as pv but labels the amount "p" instead of "f".
    ''' </summary>
    Public Function prt() As String
        Dim str As String

        If complexity = 1 Then
            str = "p=" + CStr(getRand(1, 10) * 1000)
        ElseIf complexity = 2 Then
            str = "p=" + CStr(getRand(1, 100) * 1000)
        ElseIf complexity = 3 Then
            str = "p=" + CStr(getRand(1, 10000) * 10)
        End If

        str &= ","

        If complexity = 1 Then
            str &= "r=" + CStr(getRand(1, 10)) + "%"
        ElseIf complexity = 2 Then
            str &= "r=" + CStr(getRand(1, 10)) + "." + CStr(getRand(1, 9)) + "%"
        ElseIf complexity = 3 Then
            str &= "r=" + CStr(getRand(1, 10)) + "." + CStr(getRand(1, 99)) + "%"
        End If

        str = str + ",t=" + CStr(getRand(5 * complexity))

        Return str
    End Function

    'findMass: the problem asks for the mass
    'givenMass: the question gives you the mass
    Public Function stoich(ByVal findMass As Boolean, ByVal givenMass As Boolean) As String

        ' The upper-case words are placeholders that the Replace calls at the end swap for the
        ' chosen values.
        Dim str As String = "Using the formula EQUATION find the OPER " & _
        "of FM given the GIVEN of_GIVMOL is GIVUNIT"

        Dim r As New Random
        Dim count As Integer
        Dim eq, molecFind, molecGiv, unit As String
        Dim givenType As String
        Dim op As String

        ' Retries until one of the branches has set molecGiv, with a limit of 40 passes; an
        ' unassigned String is Nothing, and in VB Nothing compares equal to "", so the loop keeps
        ' going until a branch assigns a value.
        Do
            ' num is 1 to 4 and picks the equation; num2 is 1 or 2 and picks between the variants
            ' inside a branch.
            Dim num As Integer = r.Next(1, 5)
            Dim num2 As Integer = r.Next(1, 3)
            'Random equation creating for the question
            'N2 + 3H2
            'N2 and H2 is given.  Find mass of H2
            If (findMass = False) And (givenMass = False) Then
                eq = "N2+3H2=>2NH3"
                If num2 = 1 Then
                    molecGiv = "H2"
                    molecFind = "NH3"
                ElseIf num2 = 2 Then
                    molecGiv = "N2"
                    molecFind = "NH3"
                ElseIf num2 = 3 Then
                    molecFind = "N2"
                    molecGiv = "NH3"
                Else
                    molecFind = "N2"
                    molecGiv = "NH3"
                End If
            ElseIf num = 1 Then
                eq = "2H2+O2=>2H2O"
                'Molecular weight of H2
                If (num2 = 1) And (findMass = True) And (givenMass = False) Then
                    molecGiv = "H2"
                    molecFind = "H2O"
                    'Molecular weight of O2
                ElseIf (findMass = True) And (givenMass = False) Then
                    molecGiv = "O2"
                    molecFind = "H2O"
                ElseIf (num2 = 1) And (findMass = True) And (givenMass = False) Then
                    molecGiv = "H2O"
                    molecFind = "O2"
                    'Mass of H2
                ElseIf (findMass = True) And (givenMass = False) Then
                    molecGiv = "H2O"
                    molecFind = "H2"
                End If
            ElseIf num = 2 Then
                eq = "2NaClO3=>2NaCl+3O2"
                'Molecular weight of O2
                If (num2 = 1) And (findMass = True) And (givenMass = True) Then
                    molecGiv = "NaCl"
                    molecFind = "NaClO3"
                ElseIf (findMass = True) And (givenMass = True) Then
                    molecGiv = "NaClO3"
                    molecFind = "NaCl"
                ElseIf (findMass = False) And (givenMass = True) Then
                    molecGiv = "NaClO3"
                    molecFind = "O2"
                ElseIf (findMass = True) And (givenMass = False) Then
                    molecGiv = "O2"
                    molecFind = "2NaClO3"
                End If
            ElseIf num = 3 Then
                eq = "2KClO3=>2KCl+3O2"
                ' Both flags True gives KClO3 to KCl, findMass False with givenMass True gives
                ' KClO3 to O2, and findMass True with givenMass False gives O2 to KClO3.
                If (findMass = True) And (givenMass = True) Then
                    molecGiv = "KClO3"
                    molecFind = "KCl"
                ElseIf (findMass = False) And (givenMass = True) Then
                    molecGiv = "KClO3"
                    molecFind = "O2"
                ElseIf (findMass = False) And (givenMass = True) Then
                    molecFind = "KClO3"
                    molecGiv = "KCl"
                ElseIf (findMass = True) And (givenMass = False) Then
                    molecFind = "KClO3"
                    molecGiv = "O2"
                End If
            Else
                eq = "CaCO3+2HCl=>CaCl2+H2O+CO2"
                ' Only the first condition can match, so this equation is used only when both
                ' flags are True, giving CaCO3 to H2O; other combinations loop again.
                If (findMass = True) And (givenMass = True) Then
                    molecGiv = "CaCO3"
                    molecFind = "H2O"
                ElseIf (findMass = True) And (givenMass = True) Then
                    molecGiv = "HCL"
                    molecFind = "O2"
                ElseIf (findMass = True) And (givenMass = True) Then
                    molecFind = "KClO3"
                    molecGiv = "KCl"
                ElseIf (findMass = True) And (givenMass = True) Then
                    molecFind = "KClO3"
                    molecGiv = "O2"
                End If
            End If
            count += 1
        Loop Until molecGiv <> "" Or count = 40

        'Determines if the problem asks for mass or volume
        If findMass Then
            op = "mass"
        Else
            op = "volume"
        End If

        'Determines if the problem gives you the mass or volume
        If givenMass Then
            ' The upper bound scales with complexity, so level 1 gives 10 to 59 grams and level 3
            ' gives 10 to 179 grams.
            unit = r.Next(10, 60 * complexity) & "g"
            givenType = "mass"
        Else
            unit = r.Next(10, 60 * complexity) & "L"
            givenType = "volume"
        End If

        'Sets all the variables
        str = str.Replace("EQUATION", eq)
        str = str.Replace("OPER", op)
        str = str.Replace("GIVUNIT", unit)
        str = str.Replace("GIVMOL", molecGiv)
        str = str.Replace("FM", molecFind)
        str = str.Replace("GIVEN", givenType)

        Return str

    End Function

    'If poly is true then just polyatomic ions are used
    Public Function getMolecule(ByVal poly As Boolean) As String
        Dim index As Integer
        Dim molecules As New ArrayList
        Dim mol As String

        If poly = False Then
            molecules.Add("H2O")
            molecules.Add("O2")
        End If
        molecules.Add("NaCl") 'Sodium Chloride
        molecules.Add("CaO") 'Calcium Oxide
        molecules.Add("MgO") 'Magnesium Oxide
        ' CuSO4, CaO and MgO each appear twice in this list, so with poly True each has a 2 in 37
        ' chance against 1 in 37 for the others.
        molecules.Add("CuSO4") 'Copper(II) Sulfate
        molecules.Add("BaSO4") 'Barium Sulfate 
        molecules.Add("NaClO3") 'Sodium Chlorate
        molecules.Add("NH4SO4") 'Ammonium Sulfate
        molecules.Add("K2Cr2O7") 'Potassium Dichromate
        molecules.Add("NH3") 'Ammonia
        molecules.Add("CuSO4") 'Copper(II) Sulfate
        molecules.Add("KO2") 'Postassium Superoxide
        molecules.Add("Na2O") 'Sodium Oxide
        molecules.Add("K2O") 'Potassium Oxide
        molecules.Add("CaO") 'Calcium Oxide
        molecules.Add("MgO") 'Magnesium Oxide
        molecules.Add("AlO") 'Aluminum Oxide
        molecules.Add("ZnO") 'Zinc Oxide
        molecules.Add("FeO") 'Iron(II) Oxide
        molecules.Add("Fe2O3") 'Iron(III) Oxide
        molecules.Add("PbO") 'Lead(II) Oxide
        molecules.Add("PbO2") 'Lead(IV) Oxide 
        molecules.Add("CuO") 'Copper(II) Oxide
        molecules.Add("HgO") 'Mercury Oxide
        molecules.Add("Na2CO3") 'Sodiium Carbonate
        molecules.Add("NaHCO3") 'Sodium Hydrogen Carbonate
        molecules.Add("K2CO3") 'Potassium Carbonate
        molecules.Add("KHCO3") 'Potassium Hydrogen Carbonate
        molecules.Add("CaCO3") 'Calcium Carbonate
        molecules.Add("Ca(HCO3)2") ' Calcium Hydrogen Carbonate
        molecules.Add("MgCO3") 'Magnesium Carbonate
        molecules.Add("Mg(HCO3)2") 'Magnesium Hydrogen Carbonate
        molecules.Add("Al2(CO3)2") 'Aluminum Carbonate
        molecules.Add("ZnCO3") 'Zinc Carbonate
        molecules.Add("FeCO3") 'Iron(II) Carbonate
        molecules.Add("PbCO3") 'Lead(II) Carbonate
        molecules.Add("SnCO3") 'Tin(II) Carbonate
        molecules.Add("CuCO3") 'Copper(II Carbonate)

        ' The upper bound of Next is exclusive, so every index from 0 to Count-1 can be drawn.
        index = r.Next(0, molecules.Count)
        mol = molecules(index)

        Return mol
    End Function

    ''' <summary>
    ''' Picks one element symbol uniformly from a fixed list of 29 entries; Mg and Zn each appear
    ''' twice and so are twice as likely as the other symbols.
    ''' </summary>
    Public Function getElement() As String
        Dim index As Integer
        Dim list As New ArrayList
        Dim e As String

        '=====METALS==========
        list.Add("Cu") 'copper
        list.Add("Sn") 'Tin
        list.Add("Pb") 'Lead
        list.Add("Zn") 'Zinc
        list.Add("Mg") 'Magnesium
        list.Add("Hg") 'Mercury

        list.Add("H") 'Hydrogen
        list.Add("He") 'Helium
        list.Add("Li") 'Lithium
        list.Add("Be") 'Beryllium
        list.Add("B") 'Boron
        list.Add("C") 'Carbon
        list.Add("N") 'Nitrogen
        list.Add("O") 'Oxygen

        list.Add("F") 'Fluorine
        list.Add("Ne") 'Neon

        list.Add("Ba") 'Barium
        list.Add("Mg") 'Magnesium
        list.Add("Al") 'Aluminum
        list.Add("Si") 'Silicon
        list.Add("P") 'Phosuphorous

        '=====NONMETALS======
        list.Add("S") 'Sulfur
        list.Add("Cl") 'Chlorine

        '=====METALS=========
        list.Add("K") 'Potassiom
        list.Add("Ca") 'Calcium
        list.Add("Fe") 'Iron
        list.Add("Au") 'Gold
        list.Add("Zn") 'Zinc

        list.Add("Br") 'Bromine

        index = r.Next(0, list.Count)
        e = list(index)

        Return e
    End Function

    Public Function warmWater() As String
        ' temp1 is a multiple of 5 from 10 to 45, and temp2 adds 10, 15 or 20 more, so temp2 is
        ' always warmer; for example, draws of 4 and 3 give 20 and 35.
        Dim temp1 As Integer = r.Next(2, 10) * 5
        Dim temp2 As Integer = temp1 + r.Next(2, 5) * 5
        Dim str As String

        ' The mass bound scales with complexity, so level 1 gives 20 to 49 g.
        str = "How much heat is needed to warm " + CStr(r.Next(20, 50 * complexity)) _
        + "g of water from " + CStr(temp1) + "^o^C to " + CStr(temp2) + "^o^C"

        Return str

    End Function

    'Acid Base Redox
    'Double Replacement:
    'AB + CD => AD + CB -- exchange between two ions 
    'one anion replazces another anion in a compound 

    'Redox reaction: Oxidation and Reduction 

    'Half Replacement Reaction: 
    'Single replacement, one element replaces another element 
    'A + BC => AC + B 

    'Decompositiion Reactions: 
    'Reverse of synthesis -- a compound breaks down into two smaller parts
    'AB => A + B

    Public Function chemEquation() As String
        Dim eqList As New ArrayList

        eqList.Add("N2+H2=>NH3")
        eqList.Add("AgNO3+CaCl2=>AgCl+Ca(NO3)2")
        eqList.Add("NaHCO3=>Na2CO3+H2O+CO2")
        eqList.Add("KI+Cl2=>KCl+I2")

        ' Next with Count as its upper bound can return any of the four equations.
        Dim index As Integer = r.Next(0, eqList.Count)
        Return eqList.Item(index)
    End Function

    Public Function chemEquationWater() As String
        Dim eqList As New ArrayList

        eqList.Add("H2(SO4)+K(OH)=>K2(SO4)+H(OH)")
        eqList.Add("H3PO4+Ca(OH)2=>H2O+Ca3(PO4)2")

        Dim index As Integer = r.Next(0, eqList.Count)
        Return eqList.Item(index)
    End Function

    Public Function chemEquationBurn() As String
        Dim eqList As New ArrayList

        eqList.Add("CH4+O2=>H2O+CO2")

        ' With one entry, Count-1 is 0 and Next(0, 0) returns 0, so the methane equation is always
        ' returned.
        Dim index As Integer = r.Next(0, eqList.Count - 1)
        Return eqList.Item(index)
    End Function

    Public Function chemEquationDecomp() As String
        Dim eqList As New ArrayList

        eqList.Add("KClO3=>KCl+O2")
        eqList.Add("NaHCO3=>Na2CO3+H2O+CO2")

        Dim index As Integer = r.Next(0, eqList.Count)
        Return eqList.Item(index)
    End Function

    Public Function molecWeight() As String
        Dim str As String

        ' Produces text such as "7g NaCl"; at level 1 the mass is 4 to 9 g, and the formula may be
        ' H2O or O2 because poly is False.
        str = CStr(r.Next(4, 10 * complexity)) & "g " & getMolecule(False)

        Return str
    End Function

    ''' <summary>
    ''' Uses the same temperature scheme as warmWater; the heat is a multiple of 5 from 50 to 495
    ''' cal.
    ''' </summary>
    Public Function specificHeat() As String
        Dim temp1 As Integer = r.Next(2, 10) * 5
        Dim temp2 As Integer = temp1 + r.Next(2, 5) * 5
        Dim str As String

        str = "What is the specific heat of a substance if " + _
        CStr(r.Next(10, 100) * 5) + _
        "cal increases_the temperature of " + CStr(r.Next(20, 90)) + _
        "g from " + CStr(temp1) + "^o^C to " + CStr(temp2) + "^o^C"

        Return str

    End Function

    Public Function massReqHeat() As String
        Dim temp1 As Integer = r.Next(2, 10) * 5
        Dim temp2 As Integer = temp1 + r.Next(2, 5) * 5
        Dim str As String

        ' The mass is drawn from 20 to 89 g and does not depend on complexity.
        str = _
        "What mass of live steam at 100C is needed to heat " + _
        CStr(r.Next(20, 90)) + _
        "g_of water from " + CStr(temp1) + "^o^C to " + CStr(temp2) + "^o^C"

        Return str

    End Function

    Public Function concentration() As String
        Dim eqList As New ArrayList
        Dim m As Integer
        Dim mass, volume, str As String

        eqList.Add("KCl")
        eqList.Add("NaCl")
        eqList.Add("KMnO4 ")

        ' The mass is 2 to 19 g and the volume is 3 to 49 L, both drawn independently of
        ' complexity.
        mass = CStr(r.Next(2, 20)) + "g"
        volume = CStr(r.Next(3, 50)) + "L"

        m = r.Next(0, eqList.Count)

        str = "Find the concentration of " + mass + " of " & _
        eqList.Item(m) & " in " & volume & " of solution"

        Return str
    End Function

    ''' <summary>
    ''' Builds either a moles question or a mass question about one solute in a solution with a
    ''' random volume and molarity.
    ''' </summary>
    Public Function massOfSolute(ByVal moles As Boolean) As String
        Dim chem As New ArrayList
        Dim str As String
        Dim ran As Integer

        chem.Add("NaCl")
        chem.Add("C12H23O12")
        chem.Add("KMnO4")
        chem.Add("KCl")
        chem.Add("Cl2")

        'Determines if the solution is in moles or grams 
        'And generetes a corresponding line of text
        If moles = True Then
            ' The molarity is written as the integer 1 to 4, then a dot, then the raw draw from 2
            ' to 98, so draws of 3 and 7 give "3.7M" and draws of 3 and 45 give "3.45M".
            str = "How many moles of " & _
            chem.Item(r.Next(0, chem.Count)) & _
            " are in " & r.Next(5, 25) & "L of a " & _
            r.Next(1, 5) & "." & _
            r.Next(2, 99) & "M solution"
        Else
            str = "Find the mass of " & _
              chem.Item(r.Next(0, chem.Count)) & _
              " that is in " & r.Next(5, 25) & "L of a " & _
              r.Next(1, 5) & "." & _
              r.Next(2, 99) & "M solution"
        End If

        Return str
    End Function

    ''' <summary>
    ''' Delegates to massOfSolute with moles set to True.
    ''' </summary>
    Public Function molesOfSolute() As String
        Dim text As String

        text = massOfSolute(True)

        Return text

    End Function

    ''' <summary>
    ''' Lists three gases, each with its own percentage from 50 to 98; the percentages are drawn
    ''' independently.
    ''' </summary>
    Public Function gases() As String
        Dim chem As New ArrayList

        chem.Add("N2")
        chem.Add("O2")
        chem.Add("CO2")
        chem.Add("Cl2")
        chem.Add("H2")
        chem.Add("Ne")
        chem.Add("Ar")
        chem.Add("He")

        ' index ranges from 2 to 4 among the eight gases; r.Next(1, 2) always returns 1, so the
        ' second and third gases are the neighbors at index-1 and index+1, which for index 3 (Cl2)
        ' gives CO2 and H2.
        Dim index As Integer = r.Next(2, chem.Count - 3)

        Return CStr(r.Next(50, 99)) + "% " & chem.Item(index) & "," & _
        r.Next(50, 99) & "% " & chem.Item(index - r.Next(1, 2)) _
        & "," & r.Next(50, 99) & "% " & chem.Item(index + r.Next(1, 2))

    End Function

    Public Function dalton() As String
        Dim text As String

        ' Prefixes a total pressure of 600 to 899 mm to the gas list, separated by a comma.
        text = CStr(r.Next(600, 900)) + "mm," + gases()

        Return text
    End Function

    Public Function acidEx(ByVal strong As Boolean, ByVal acid As Boolean) As String
        Dim ran As Integer
        Dim text As String

        ' The acid and base tables come from an AcidBases instance built with a fixed solution
        ' string and a new ProblemInfo.
        Dim acids As New AcidBases("0.323M H(C2H3O2) solution", New ProblemInfo)

        If strong = True And acid = True Then
            'STRONG
            'An acid
            text = acids.sacid.Item(r.Next(0, acids.sacid.Count - 1))
        ElseIf strong = False And acid = True Then 'Acid Weak
            ' The weak-acid and weak-base lists hold objects whose str member carries the display
            ' name, whereas the strong lists hold the text directly.
            Dim a As Acid
            a = acids.acids.Item(r.Next(0, acids.sacid.Count - 1))
            text = a.str
        ElseIf strong = True And acid = False Then 'Base Strong
            text = acids.sbases.Item(r.Next(0, acids.sacid.Count - 1))
        ElseIf strong = False And acid = False Then 'Base Weak
            Dim b As Bases
            b = acids.bases.Item(r.Next(0, acids.sacid.Count - 1))
            text = b.str
        End If

        'Adds the concentration to the acid
        text = _
        "0." + CStr(r.Next(1, 100)) + "M " + text + " solution"

        Return text

    End Function

    Public Function p(ByVal num As String) As String
        Dim str As String

        ' r.Next(0, 1) always returns 0, so the pressure is written as 0.100 to 0.998 atm; num
        ' supplies the subscript, as in "P1=".
        str = _
        "P" + num + "=" + CStr(r.Next(0, 1)) + "." + CStr(r.Next(100, 999)) _
        + "atm,"

        Return str
    End Function

    Public Function v(ByVal num As String) As String
        Dim str As String

        ' The volume's whole part is 0 to 7, so values range from 0.100 to 7.998 L.
        str = _
        "V" + num + "=" + CStr(r.Next(0, 8)) + "." + CStr(r.Next(100, 999)) _
        + "L,"

        Return str
    End Function

    Public Function t(ByVal num As String) As String
        Dim str As String

        ' The temperature is a whole number from 1 to 98.
        str = _
        "T" + num + "=" + CStr(r.Next(1, 99)) + "^o^C,"

        Return str
    End Function

    ''' <summary>
    ''' Returns five of the six state values P1, V1, T1, P2, V2 and T2, leaving one out for the
    ''' student to solve.
    ''' </summary>
    Public Function pvt() As String
        ' num is 1 to 6; cases 1 to 6 leave out T2, V2, P2, T1, V1 and P1 respectively.
        Dim num As Integer = r.Next(1, 7)
        Dim str As String

        If num = 1 Then
            ' Replace binds only to the last call, so only the final value loses its trailing
            ' comma and the joined list has no comma at the end.
            str = p("1") + v("1") + t("1") + p("2") + v("2").Replace(",", "")
        ElseIf num = 2 Then
            str = p("1") + v("1") + t("1") + p("2") + t("2").Replace(",", "")
        ElseIf num = 3 Then
            str = p("1") + v("1") + t("1") + v("2") + t("2").Replace(",", "")
        ElseIf num = 4 Then
            str = p("1") + v("1") + t("2") + p("2") + v("2").Replace(",", "")
        ElseIf num = 5 Then
            str = p("1") + t("1") + t("2") + p("2") + v("2").Replace(",", "")
        ElseIf num = 6 Then
            str = v("1") + t("1") + t("2") + p("2") + v("2").Replace(",", "")
        End If

        Return str
    End Function

    Public Function ion() As String
        Dim ran As Integer
        Dim list As New ArrayList

        list.Add("H^(1+)^")
        list.Add("Na^(1+)^")
        list.Add("K^(1+)^")
        list.Add("Ca^(2+)^")
        list.Add("Be^(2+)^")

        'Negetive charge ions
        list.Add("F^(1-)^")
        list.Add("S^(2-)^")
        list.Add("Se^(2-)^")
        list.Add("N^(2-)^")
        list.Add("P^(2-)^")

        list.Add("ClO3^(1-)^")
        list.Add("PO3^(3-)^")
        list.Add("SO3^(2-)^")
        list.Add("HSO4^(1-)^")
        list.Add("CrO4^(2-)^")

        list.Add("NH4^(1+)")

        list.Add("NH4^(1+)")

        ' Using Count-1 as the exclusive bound limits picks to indexes 0 to 15, so of the two NH4
        ' entries only the first can be drawn.
        ran = r.Next(0, list.Count - 1)

        Return list.Item(ran)
    End Function

    Public Function massPercentage() As String
        Dim str As String

        Return str

    End Function

    ''' <summary>
    ''' Returns one of five ready-made mass-percent breakdowns, each summing the listed elements'
    ''' shares of one compound.
    ''' </summary>
    Public Function massPercent() As String
        Dim list As New ArrayList

        'Caffine: C,8H,10N,4O,2
        '=> C=49.5%, H=5.2%, N=28.8%, O=16.5%
        list.Add("C=49.5%,H=5.2%,N=28.8%,O=16.5%")

        'Barium Sulfate: Ba,1S,1O,4 => =(137,32,64)/233
        list.Add("Ba=58.81%,S=13.73%,O=27.46%")

        'Butane => C,H
        list.Add("H=18.18%,C=81.82%")
        'Chromium(III) Oxide Cr2O3
        list.Add("Cr=68.42%,O=31.58%")
        'Iron(III) Oxide
        list.Add("Fe=69.94%,O=30.06%")

        Return list.Item(r.Next(0, list.Count))

    End Function

End Class
