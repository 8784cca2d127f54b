' Represents a pentagon whose first five name characters are its vertices in order. init relies on
' gd, which both constructors set beforehand, to look up the five vertex angles and five edges.
' The angle at each vertex and the side leaving it share the same list index.
Imports System.math
Imports SHDocVw

Public Class PentagonStr
    Inherits GeomOperBase
    Private _str As String
    Private _name As String
    Private _con As New Hashtable
    Private _angles As New ArrayList
    Private _pGramStep As String
    Private _diagStep As New Hashtable
    Public topLevel As DrawingStr
    Public gd As DrawingData
    Public _id, _end1, _end2, _end3, _end4, _end5 As String
    Public _dia As New ArrayList
    Public _sides As New ArrayList
    Public originalStep As Integer
    Public _area As String
    Public _areaStep As Integer = -1
    Public mesEquations As New ArrayList
    Public _perim As String
    Public _perimStep As Integer = -1

    ''' <summary>
    ''' gd has to be in place before init runs, since init queries it straight away.
    ''' </summary>
    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        gd = gData
        topLevel = topDraw
        _name = name
        init(name)
    End Sub

    ''' <summary>
    ''' This overload leaves topLevel unset.
    ''' </summary>
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        _name = name
        gd = gData
        init(name)
    End Sub
    Public Sub init(ByVal ins As String)
        _str = ins
        ' A name shorter than five characters throws IndexOutOfRangeException at Chars, and only
        ' the first five characters form _name.
        _end1 = _str.Chars(0)
        _end2 = _str.Chars(1)
        _end3 = _str.Chars(2)
        _end4 = _str.Chars(3)
        _end5 = _str.Chars(4)
        _name = _end1 & _end2 & _end3 & _end4 & _end5
        Dim uses, m As String
        Dim pgramstep As Integer
        _pGramStep = pgramstep
        ' For ABCDE the angle keys are <ANGLE>EAB, <ANGLE>ABC, <ANGLE>BCD, <ANGLE>CDE and
        ' <ANGLE>DEA, wrapping at both ends.
        _angles.Add(gd.getAngleId("<ANGLE>" & _end5 & _end1 & _end2))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end1 & _end2 & _end3))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end2 & _end3 & _end4))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end3 & _end4 & _end5))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end4 & _end5 & _end1))
        ' The closing side _EA_ links the last vertex back to the first.
        _sides.Add(gd.getSegmentId("_" & _end1 & _end2 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end2 & _end3 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end3 & _end4 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end4 & _end5 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end5 & _end1 & "_"))

    End Sub

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property
    Public ReadOnly Property name() As String
        Get
            Return _name
        End Get
    End Property
    Public ReadOnly Property angles() As ArrayList
        Get
            Return _angles
        End Get
    End Property
    Public ReadOnly Property sides() As ArrayList
        Get
            Return _sides
        End Get
    End Property
End Class
