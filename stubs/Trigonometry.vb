' Stand-in: the trigonometry edition's engine (trigonometric functions, identities, angle conversion); not part of Algebra 2.

''' <summary>
''' The sine function: identities and exact values.
''' </summary>
Public Class SinOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Expands the function of a sum or difference of angles.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the double-angle identity.
    ''' </summary>
    Public Function doubleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the triple-angle identity.
    ''' </summary>
    Public Function tripleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the half-angle identity.
    ''' </summary>
    Public Function halfAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The cosine function: identities and exact values.
''' </summary>
Public Class CosOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Expands the function of a sum or difference of angles.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the double-angle identity.
    ''' </summary>
    Public Function doubleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the triple-angle identity.
    ''' </summary>
    Public Function tripleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the half-angle identity.
    ''' </summary>
    Public Function halfAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The tangent function: identities and exact values.
''' </summary>
Public Class TanOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Expands the function of a sum or difference of angles.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse tangent of imaginaryPart over realPart.
    ''' </summary>
    Public Function inverse(ByVal imaginaryPart As String, ByVal realPart As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the double-angle identity.
    ''' </summary>
    Public Function doubleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the triple-angle identity.
    ''' </summary>
    Public Function tripleAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the half-angle identity.
    ''' </summary>
    Public Function halfAngle(ByVal angle As String) As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The cosecant function: identities and exact values.
''' </summary>
Public Class CscOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Applies the double-angle identity.
    ''' </summary>
    Public Function doubleAngle() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The secant function: identities and exact values.
''' </summary>
Public Class SecOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Expands the function of a sum or difference of angles.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The cotangent function: identities and exact values.
''' </summary>
Public Class CotOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Expands the function of a sum or difference of angles.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Evaluates the inverse function.
    ''' </summary>
    Public Function inverse() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The cis (cos + i sin) function: identities and exact values.
''' </summary>
Public Class CisOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Evaluates or simplifies the function at its angle.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Converts angles between degrees and radians and finds related angles.
''' </summary>
Public Class ConversionOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Converts the angle from degrees to radians.
    ''' </summary>
    Public Function degreeToRadians() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Converts the angle from radians to degrees.
    ''' </summary>
    Public Function radiansToDegrees() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Finds the reference angle.
    ''' </summary>
    Public Function referenceAngle() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Finds the supplementary angle.
    ''' </summary>
    Public Function supplement() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Finds the complementary angle.
    ''' </summary>
    Public Function complement() As StepHolder
        Throw New NotSupportedException("Trigonometry engine is not part of this edition")
    End Function
End Class
