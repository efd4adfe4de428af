Public Class SymmetryFlag
    Dim CenterLine As Entity.Line
    Public LPline As Entity.Pline
    Public RPline As Entity.Pline
    ''' <summary>
    ''' Both halves are computed in the constructor, so LPline and RPline are ready as soon as New
    ''' returns.
    ''' </summary>
    Public Sub New(ByVal AxisLine As Entity.Line)
        Me.CenterLine = AxisLine
        GetPline()
    End Sub
    Private Sub GetPline()
        Dim Pt As Entity.Point
        Dim PT1(2) As Double
        Dim PT2(2) As Double
        Dim PT3(2) As Double
        Dim Pt31(3) As Double
        Dim Pt22(4) As Double
        ' Every offset is a fixed absolute length, not scaled. The five-vertex left half is built
        ' from PT1, which lies 2 units in from the axis's Pt2 end. RPline is its mirror across the
        ' axis, so the two marks are always symmetric.
        PT1 = Maths.Geometry.PointAtLine(2, CenterLine.Pt2, CenterLine.Pt1)
        PT3 = Maths.Geometry.RightPoint(PT1, CenterLine.Pt2, 2)
        PT2 = Maths.Geometry.PointAtLine(-2.828, PT1, PT3)
        Pt31 = Maths.Geometry.RightPoint(PT1, PT3, 2)
        Pt22 = Maths.Geometry.PointAtLine(1, PT3, PT1)
        LPline = New Entity.Pline
        Pt = New Entity.Point
        Pt.Pt = PT1.Clone()
        LPline.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt = PT2.Clone()
        LPline.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt = PT3.Clone()
        LPline.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt = Pt31.Clone()
        LPline.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt = Pt22.Clone()
        LPline.Pts.Add(Pt)
        RPline = LPline.Mirror(CenterLine)
    End Sub


End Class
