' Stand-in: the image-decoding and topic-ranking editions' neural-network engine (RBM and
' perceptrons); not part of Algebra 2.

''' <summary>
''' A restricted Boltzmann machine over ArrayList vectors, used to cluster word problems.
''' </summary>
Public Class RBM
    Public lambda As ArrayList
    Public RMSE As Double
    Public linearOut As Boolean

    Private _inputLayer As Integer
    Private _hiddenLayer As Integer
    Private _noWeight As Boolean
    Private _hiddenLayerSigmoid As Boolean
    Private _visibleLayerReal As Boolean

    Public Sub New(ByVal inputLayer As Integer, ByVal hiddenLayer As Integer, ByVal noweight As Boolean, ByVal hiddenLayerSigmoid As Boolean, ByVal visibleLayerReal As Boolean)
        _inputLayer = inputLayer
        _hiddenLayer = hiddenLayer
        _noWeight = noweight
        _hiddenLayerSigmoid = hiddenLayerSigmoid
        _visibleLayerReal = visibleLayerReal
    End Sub

    Public Function predict(ByVal input As ArrayList, Optional ByVal realOut As Boolean = False) As ArrayList
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Function

    Public Sub train(ByVal input As ArrayList, Optional ByVal realVal As Boolean = False)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub

    Public Sub updateWeights(ByVal trainingCount As Integer)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub

    Public Sub readWeights(ByVal file As String)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub

    Public Sub saveWeights(ByVal file As String)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub
End Class

''' <summary>
''' A one-vs-rest perceptron that scores a problem for one topic label.
''' </summary>
Public Class Perceptron
    ''' <summary>
    ''' Number of features (weights) of the perceptron.
    ''' </summary>
    Public fc As Integer
    Public weights As New ArrayList
    Public delimiter As String

    Private _learningRate As Single
    Private _threshold As Single

    Public Sub New(ByVal features As Integer, ByVal learningRate As Single, ByVal threshold As Single)
        fc = features
        _learningRate = learningRate
        _threshold = threshold
    End Sub

    Public Sub train(ByVal data As ArrayList)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub

    Public Function predict(ByVal probin As String) As Single
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Function

    Public Function predict(ByVal input As ArrayList) As Single
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A perceptron over several labels (the trigonometry edition's identity verifier picks its next
''' move with it). labels maps each label to its class index.
''' </summary>
Public Class MultiClassPerceptron
    Public labels As New MyHashTable

    Private _classes As Integer

    Public Sub New(ByVal classes As Integer)
        _classes = classes
    End Sub

    Public Sub readWeights(ByVal file As String)
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Sub

    ''' <summary>
    ''' Scores the problem text for every label.
    ''' </summary>
    Public Function predict(ByVal probin As String) As MyHashTable
        Throw New NotSupportedException("Neural-network engine is not part of this edition")
    End Function
End Class
