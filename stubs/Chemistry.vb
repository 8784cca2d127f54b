' Stand-in: the chemistry edition's engine; not part of Algebra 2.

''' <summary>
''' Stoichiometry of a balanced reaction.
''' </summary>
Public Class StoichiometryOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function findMass() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function findVolume() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Properties of one molecule.
''' </summary>
Public Class MoleculeOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function oxidationNumber() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function densitySTP() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function moleMass() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function massPercent() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Classifies an ion.
''' </summary>
Public Class IonOper
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function typeOfIon() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Properties of one element.
''' </summary>
Public Class ElementOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function numberOfProtons() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function numberOfElectrons() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function numberOfNeutrons() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function massOfSingleAtom() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function electronConfig() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Balances a chemical equation.
''' </summary>
Public Class ChemEquationOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function balance() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The ideal gas law: finds the missing one of pressure, volume and temperature.
''' </summary>
Public Class PVTOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function findMissing() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Dalton's law of partial pressures.
''' </summary>
Public Class DaltonsLaw
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function findPartialPressures() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Heating curve of water and specific heat.
''' </summary>
Public Class HeatCurve
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function warmWater() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function specificHeat() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function massReq() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Number of molecules in a mass of a substance.
''' </summary>
Public Class MoleculeWeight
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function numberOfMolecules() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' pH of acid and base solutions, and the tables of known acids and bases.
''' </summary>
Public Class AcidBases
    Private _problem As String
    Private probInfo As ProblemInfo
    ''' <summary>
    ''' Names of the strong acids.
    ''' </summary>
    Public sacid As New ArrayList
    ''' <summary>
    ''' The weak acids (Acid).
    ''' </summary>
    Public acids As New ArrayList
    ''' <summary>
    ''' Names of the strong bases.
    ''' </summary>
    Public sbases As New ArrayList
    ''' <summary>
    ''' The weak bases (Bases).
    ''' </summary>
    Public bases As New ArrayList

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function ph() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Concentration of solutions.
''' </summary>
Public Class Solutions
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function massOfSolute() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function molesOfSolute() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function concentration() As StepHolder
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A weak acid: its formula.
''' </summary>
Public Class Acid
    Public str As String
End Class

''' <summary>
''' A weak base: its formula.
''' </summary>
Public Class Bases
    Public str As String
End Class

''' <summary>
''' A chemical formula: whether it is a single atom or a valid molecule.
''' </summary>
Public Class Molecule
    Private _formula As String

    Public Sub New(ByVal formula As String)
        _formula = formula
    End Sub

    Public Function isSingleAtom() As Boolean
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function

    Public Function isValid() As Boolean
        Throw New NotSupportedException("Chemistry engine is not part of this edition")
    End Function
End Class
