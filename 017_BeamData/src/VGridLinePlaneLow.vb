''' <summary>
''' A bottom-plane grid line whose corner positions are X0 plus or minus half the grid thickness
''' plus CharmferDX, clamped to between 0 and SumL. Example: X0 = 0.1, thickness 0.3 and
''' CharmferDX 0.05 give a left corner of Max(0, -0.1) = 0.
''' </summary>
Public Class VGridLinePlaneLow
    Inherits VGridLinePlaneTop

    Public Sub New(ByVal Edge As PlaneSide, ByVal MyGridOne As DataIO.DataGrid)
        MyBase.New(Edge, MyGridOne)
    End Sub
    '注意:梁对正确定基本线的值是不一样的
    Public Overrides ReadOnly Property LeftCornerX0 As Double
        Get
            Return System.Math.Max(0, X0 - Grid.Thickness / 2 - CharmferDX)
        End Get
    End Property
    Public Overrides ReadOnly Property RightCornerX0 As Double
        Get
            Return System.Math.Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2 + CharmferDX)
        End Get
    End Property

End Class
