Imports Entity

Public Class Region
    Inherits Curve

    Sub New()
        MyBase.New()
        Me.Closed = True
    End Sub

    ''' <summary>
    ''' Indexing a region by a height returns the polyline from the base class's Get3dPLine for that
    ''' Zi.
    ''' </summary>
    Default Public ReadOnly Property PLine3D(ByVal Zi As Double) As Pline
        Get
            PLine3D = Me.Get3dPLine(Zi)
        End Get
    End Property

    Public Shared Function GetMidRegion(ByVal RegionI As Region, ByVal RegionJ As Region, ByVal Zk As Double) As Region

        ' Corners are paired by index, so RegionJ must have at least as many corners as RegionI;
        ' the result always has RegionI's corner count.
        GetMidRegion = New Region

        Dim Zi As Double = RegionI.InsertPt(2)
        Dim Zj As Double = RegionJ.InsertPt(2)
        ' Ratio places Zk linearly between the two heights, and the 1.0E-20 keeps Zj = Zi from
        ' dividing by zero. For example, Zi = 0, Zj = 10 and Zk = 4 give 0.4, so an X going from 2
        ' to 7 becomes 4.
        Dim Ratio As Double = (Zk - Zi) / (Zj - Zi + 1.0E-20)

        Dim Ci As Integer
        For Ci = 0 To RegionI.Corner.Count - 1
            Dim Cp As New CornerPt
            Cp.Pt(0) = RegionI.Corner(Ci).Pt(0) + (RegionJ.Corner(Ci).Pt(0) - RegionI.Corner(Ci).Pt(0)) * Ratio
            Cp.Pt(1) = RegionI.Corner(Ci).Pt(1) + (RegionJ.Corner(Ci).Pt(1) - RegionI.Corner(Ci).Pt(1)) * Ratio
            Cp.Pt(2) = RegionI.Corner(Ci).Pt(2) + (RegionJ.Corner(Ci).Pt(2) - RegionI.Corner(Ci).Pt(2)) * Ratio
            Cp.Radius = RegionI.Corner(Ci).Radius + (RegionJ.Corner(Ci).Radius - RegionI.Corner(Ci).Radius) * Ratio
            GetMidRegion.Corner.Add(Cp)
        Next

        GetMidRegion.InsertPt(0) = RegionI.InsertPt(0) + (RegionJ.InsertPt(0) - RegionI.InsertPt(0)) * Ratio
        GetMidRegion.InsertPt(1) = RegionI.InsertPt(1) + (RegionJ.InsertPt(1) - RegionI.InsertPt(1)) * Ratio
        ' Z is set to Zk exactly rather than interpolated, so rounding in Ratio cannot move the
        ' outline off the requested height.
        GetMidRegion.InsertPt(2) = Zk

    End Function

    Public Shared Function GetArea(ByVal PlineA As Entity.Pline) As Double
        'Zero-Coordinate Interpolation
        If PlineA Is Nothing Then Return 0
        ' Points are first inserted where the outline crosses X = 0, and the trapezoids are then
        ' summed over the augmented polyline.
        Dim Pline As Entity.Pline = AddPtAtX0(PlineA)
        GetArea = 0
        Dim X0, X1, Y0, Y1, Sum As Double
        Dim i As Integer
        For i = 1 To Pline.PtNum - 1
            X0 = Pline.Pts(i - 1).Pt(0) : Y0 = Pline.Pts(i - 1).Pt(1)
            X1 = Pline.Pts(i).Pt(0) : Y1 = Pline.Pts(i).Pt(1)
            Sum = (Y1 - Y0)
            ' Each segment adds (X0 + X1)(Y1 - Y0)/2, the trapezoid between the segment and the Y
            ' axis. Only consecutive stored points are paired.
            GetArea += (X0 + X1) * Sum / 2
        Next
        ' The absolute value makes the result independent of whether the points run clockwise or
        ' counterclockwise.
        GetArea = Math.Abs(GetArea)
    End Function

    Public Shared Function GetArea(ByVal PLines() As Entity.Pline) As Double
        If PLines Is Nothing Then Return 0
        Dim I As Integer
        For I = 0 To UBound(PLines)
            ' The total is the plain sum of each outline's area, and a Nothing entry adds 0.
            GetArea += GetArea(PLines(I))
        Next
    End Function

    Public Function GetX0(ByVal Pline As Entity.Pline) As Double
        Dim Ai, Bi, dAi, Yi, Yj, Ymid As Double
        Dim Y, Area As Double
        For i = 1 To Pline.PtNum - 1
            Yi = Pline.Pts(i - 1).Pt(1)
            Yj = Pline.Pts(i).Pt(1)
            Bi = Pline.Pts(i - 1).Pt(0)
            Ai = Pline.Pts(i).Pt(0)
            dAi = Ai - Bi
            ' Segments where Bi + Ai is near zero are skipped, which keeps the Ymid division from
            ' blowing up. If every segment is skipped, Area stays 0 and the result is NaN.
            If Math.Abs(Bi + Ai) <= 0.00000001 Then Continue For
            Area += (Bi + Ai) * (Yj - Yi) / 2
            Ymid = (Bi + 2 * Ai) / 3 / (Bi + Ai) * (Yj - Yi)
            Y += (Bi + Ai) * (Yj - Yi) / 2 * (Yi + Ymid)
        Next
        GetX0 = Y / Area
    End Function

    Public Shared Function AddPtAtX0(ByVal PLA As Entity.Pline) As Entity.Pline
        Dim i As Integer
        Dim Ai, Aj, Pi As Double()
        AddPtAtX0 = New Entity.Pline
        ReDim Ai(2), Aj(2), Pi(2)
        For i = 0 To PLA.PtNum - 2
            Ai = PLA.Pts(i).Pt.Clone
            Aj = PLA.Pts(i + 1).Pt.Clone
            AddPtAtX0.Pts.Add(PLA.Pts(i))
            ' Only a strict sign change triggers an insert, so a point lying exactly on X = 0 adds
            ' nothing. For example, (-2, 0) to (2, 4) inserts (0, 2).
            If Ai(0) > 0 And Aj(0) < 0 Or Ai(0) < 0 And Aj(0) > 0 Then
                Pi(0) = 0
                Pi(1) = Ai(1) + ((Aj(1) - Ai(1)) / (Aj(0) - Ai(0) + 1.0E-120)) * -Ai(0)
                Dim newPt As New Entity.Point
                ' Pi is reused on every iteration, so it is cloned; otherwise all inserted points
                ' would share one array.
                newPt.Pt = Pi.Clone
                AddPtAtX0.Pts.Add(newPt)
            End If
        Next
        ' The loop stops one point early, so the last point is appended here.
        AddPtAtX0.Pts.Add(PLA.Pts(PLA.PtNum - 1))
    End Function

    Public Function Copy() As Region
        Copy = New Region
        If Me.Corner IsNot Nothing Then
            Dim i As Integer
            For i = 0 To Me.Corner.Count - 1
                Copy.Corner.Add(Me.Corner(i))
            Next
        End If

        ' Cloning gives the copy its own InsertPt array, so moving one region does not move the
        ' other.
        Copy.InsertPt = Me.InsertPt.Clone
        Copy.Closed = Me.Closed
    End Function


    Public Function GetY0(ByVal Pline As Entity.Pline) As Double
        Dim Ai, Bi, dAi, Xi, Xj, Xmid As Double
        Dim X, Area As Double
        For i = 1 To Pline.PtNum - 1
            Xi = Pline.Pts(i - 1).Pt(0)
            Xj = Pline.Pts(i).Pt(0)
            Bi = Pline.Pts(i - 1).Pt(1)
            Ai = Pline.Pts(i).Pt(1)
            dAi = Ai - Bi
            ' The guard here tests Xi + Xj, mirroring the guard in GetX0 with the axes swapped.
            If Math.Abs(Xi + Xj) <= 0.00000001 Then Continue For
            Area += (Xi + Xj) * dAi / 2
            Xmid = (Xi + 2 * Xj) / 3 / (Xi + Xj) * (Ai - Bi)
            X += (Xi + Xj) * dAi / 2 * (Bi + Xmid)
        Next
        GetY0 = X / Area
    End Function

End Class
