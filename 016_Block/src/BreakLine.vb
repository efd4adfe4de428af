Imports Maths

''' <summary>
''' Builds a zig-zag break symbol between two points. The result lives in the public PLine field.
''' </summary>
Public Class BreakLine

    Public PLine As Entity.Pline

    Private p1() As Double
    Private p2() As Double
    Private h As Double

    ''' <summary>
    ''' D sets the zig-zag size and defaults to 3. PLine is built once here, and nothing in the
    ''' class rebuilds it later.
    ''' </summary>
    Public Sub New(ByVal Pt1() As Double, ByVal Pt2() As Double, Optional ByVal D As Double = 3)
        p1 = Pt1
        p2 = Pt2
        h = D
        ComputePLine()
    End Sub

    Private Sub ComputePLine()

        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Sub

        Dim v1(2) As Double
        Dim v2(2) As Double
        Dim v3(2) As Double
        Dim v4(2) As Double
        Dim v5(2) As Double
        Dim v6(2) As Double

        Dim w As Entity.Point
        Dim cp(2) As Double
        cp(0) = (Me.p1(0) + p2(0)) / 2
        cp(1) = (Me.p1(1) + p2(1)) / 2


        ' The end vertices use a fixed distance of 3 from p1 and p2, which does not scale with D.
        v1 = Geometry.PointAtLine(-3, p1, p2)
        v6 = Geometry.PointAtLine(-3, p2, p1)

        ' v2 and v5 are D/2 from the midpoint toward each end; e.g. with D 3 they are 1.5 away. v3
        ' and v4 start D/4 (0.75) from the midpoint and are then pushed sideways by D with
        ' LeftPoint to form the peak.
        v2 = Geometry.PointAtLine(h / 2, cp, p1)
        v5 = Geometry.PointAtLine(h / 2, cp, p2)

        v3 = Geometry.PointAtLine(h / 4, cp, p1)
        v3 = Geometry.LeftPoint(cp, v3, h)

        v4 = Geometry.PointAtLine(h / 4, cp, p2)
        v4 = Geometry.LeftPoint(cp, v4, h)

        ' The vertices are added in order v1 to v6. Each is cloned so that no Point shares an
        ' array with another.
        PLine = New Entity.Pline
        w = New Entity.Point
        w.Pt = CType(v1.Clone, Double())
        Me.PLine.Pts.Add(w)
        w = New Entity.Point
        w.Pt = CType(v2.Clone, Double())
        Me.PLine.Pts.Add(w)
        w = New Entity.Point
        w.Pt = CType(v3.Clone, Double())
        Me.PLine.Pts.Add(w)
        w = New Entity.Point
        w.Pt = CType(v4.Clone, Double())
        Me.PLine.Pts.Add(w)
        w = New Entity.Point
        w.Pt = CType(v5.Clone, Double())
        Me.PLine.Pts.Add(w)
        w = New Entity.Point
        w.Pt = CType(v6.Clone, Double())
        Me.PLine.Pts.Add(w)

    End Sub


End Class
