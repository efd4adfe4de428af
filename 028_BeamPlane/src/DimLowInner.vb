Imports System.Math
Imports BeamData
Imports BeamVertical
Imports DataIO
Imports Maths

''' <summary>
''' Reuses DimTopInner's dimensioning unchanged and overrides only which sides of the plan are
''' dimensioned.
''' </summary>
Public Class DimLowInner : Inherits DimTopInner

    Public Sub New(ByVal PlaneTop As PlaneTop, ByVal Range As DrawingRangeP, ByVal List As Entity.List)
        MyBase.New(PlaneTop, Range, List)
    End Sub

    Public Overrides ReadOnly Property DimLeft() As Boolean
        Get
            ' The left side is dimensioned only for the right part or the whole drawing.
            If _range.DwgPRange = DrawingPlanePart.绘右侧一半 Or _range.DwgPRange = DrawingPlanePart.全绘 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DimRight() As Boolean
        Get
            ' The right side is dimensioned for every range except the right part.
            If _range.DwgPRange <> DrawingPlanePart.绘右侧一半 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
