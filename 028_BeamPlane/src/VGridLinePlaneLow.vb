Public Class VGridLinePlaneLow
    Inherits BeamPlane.VGridLinePlaneTop
    Sub New(ByVal Edge As BeamData.PlaneSide, ByVal MyGridOne As DataIO.DataGrid)
        MyBase.New(Edge, MyGridOne)
    End Sub
    Public Overrides ReadOnly Property LeftCornerX0 As Double
        Get
            ' This takes half the grid thickness plus the chamfer left of X0, clamped at 0: X0 10,
            ' thickness 20 and chamfer 5 give -5, so the result is 0.
            Return Math.Max(0, X0 - Grid.Thickness / 2 - CharmferDX)
        End Get
    End Property

    Public Overrides ReadOnly Property RightCornerX0 As Double
        Get
            ' The right corner is clamped to the segment length SumL in the same way.
            Return Math.Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2 + CharmferDX)
        End Get
    End Property
End Class
