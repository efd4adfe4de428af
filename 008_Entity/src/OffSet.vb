Option Strict Off
Option Explicit On
Imports Maths
''' <summary>
''' All members are Shared and no state is kept between calls, so each result depends only on the
''' arguments passed in.
''' </summary>
Public Class OffSet

    ''' <summary>
    ''' Strategy for placing one offset point: callers pass a segment's two ends and a distance, and
    ''' use the returned coordinates as the point set beside the second end, so the direction comes
    ''' from Pt1 toward Pt2.
    ''' </summary>
    Public Delegate Function GetEndSidePt(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal D As Double) As Double()

    Public Shared Function YDirOffset(ByVal PLine As Pline, ByVal DY As Double) As Pline
        Dim NewPline As Pline
        Dim I As Integer

        ' The loop walks PLine's point count but writes through NewPline's list, so the copy must
        ' have the same number of points as the source.
        NewPline = PLine.Copy(False)

        For I = 0 To PLine.Pts.Count - 1
            ' Only the Y coordinate (index 1) moves; X and everything else from the copy are left
            ' as they were.
            NewPline.Pts(I).Pt(1) = NewPline.Pts(I).Pt(1) + DY
        Next I
        YDirOffset = NewPline
    End Function

    Public Shared Function XDirOffset(ByVal Pline1 As Pline, ByVal DX As Double) As Pline
        Dim I As Integer
        Dim NewPline As Pline
        Dim rPt As Point

        ' A new Pline is built point by point, so only the two coordinates are carried over; other
        ' point data such as Mile stays at its default.
        NewPline = New Pline
        For I = 0 To Pline1.PtNum - 1
            rPt = New Point
            rPt.Pt(0) = Pline1.Pts(I).Pt(0) + DX
            rPt.Pt(1) = Pline1.Pts(I).Pt(1)
            NewPline.Pts.Add(rPt)
        Next I
        XDirOffset = NewPline

    End Function

    Public Shared Function HOffsetPt(ByVal Line1 As Pline, ByVal xk As Double) As Double()
        Dim Cline As Line
        Dim NewPt() As Double

        ' The cut line is the segment at x = xk running from y = -1000 to y = 1000; the crossing
        ' with Line1 is whatever Cross.GetIntersection returns for that pair.
        Cline = New Line
        Cline.Pt1(0) = xk
        Cline.Pt1(1) = -1000
        Cline.Pt2(0) = xk
        Cline.Pt2(1) = 1000
        NewPt = Cross.GetIntersection(Line1, Cline)

        Return NewPt

    End Function

    Public Shared Function HOffsetPt(ByVal Line1 As Line, ByVal xk As Double) As Double()
        Dim Cline As Line
        Dim NewPt() As Double

        Cline = New Line
        Cline.Pt1(0) = xk
        Cline.Pt1(1) = -1000
        Cline.Pt2(0) = xk
        Cline.Pt2(1) = 1000
        NewPt = Cross.GetIntersection(Line1, Cline)

        Return NewPt

    End Function

    Public Shared Function VOffsetPt(ByVal Line1 As Pline, ByVal Yk As Double) As Double()
        Dim Cline As Line
        Dim NewPt() As Double

        ' The cut line comes from Line.GetHLine(Yk); the result is passed back from
        ' Cross.GetIntersection unchanged.
        Cline = Line.GetHLine(Yk)
        NewPt = Cross.GetIntersection(Line1, Cline)
        Return NewPt

    End Function

    Public Shared Function VOffsetPt(ByVal Line1 As Line, ByVal Yk As Double) As Double()
        Dim Cline As Line
        Dim NewPt() As Double

        Cline = Line.GetHLine(Yk)
        NewPt = Cross.GetIntersection(Line1, Cline)
        Return NewPt

    End Function

#Region "基于中桩偏移点的偏移"

    Public Shared Function OffsetAtLeft(ByVal Pline1 As Pline, ByVal D As Double) As Pline

        ' Passing Geometry.LeftPoint as the strategy makes the shared Offset routine place every
        ' corner on that side of the base line.
        Dim P As GetEndSidePt = AddressOf Geometry.LeftPoint
        OffsetAtLeft = Offset(Pline1, D, P)
    End Function

    Public Shared Function OffsetAtRight(ByVal Pline1 As Pline, ByVal D As Double) As Pline

        Dim P As GetEndSidePt = AddressOf Geometry.RightPoint
        OffsetAtRight = Offset(Pline1, D, P)
    End Function

    Public Shared Function Offset(ByVal Pline1 As Pline, ByVal D As Double) As Pline

        Dim P As GetEndSidePt = AddressOf Geometry.SidePoint
        Offset = Offset(Pline1, D, P)
    End Function

#End Region

#Region "基于变化的桩距的偏移"


    Public Shared Function OffsetAtLeft(ByVal BasePLine As Pline, ByVal Mile() As Double, ByVal DM() As Double) As Pline
        Dim Pline1 As Pline
        Dim Di() As Double

        ' The base is cleared first, then AddPlineMidPoint resamples it at the merged stations and
        ' fills Di with one offset per new vertex, so Di lines up with Pline1's points.
        If BasePLine Is Nothing Then Return Nothing
        BasePLine = BasePLine.ClearPt
        Pline1 = New Pline
        Di = Nothing
        AddPlineMidPoint(BasePLine, Mile, DM, Pline1, Di)
        Dim P As GetEndSidePt = AddressOf Geometry.LeftPoint
        OffsetAtLeft = Offset(Pline1, Di, P)

    End Function

    Public Shared Function OffsetAtRight(ByVal Pline1 As Pline, ByVal Mile() As Double, ByVal DM() As Double) As Pline
        Dim NewPline As Pline
        Dim Di() As Double

        If Pline1 Is Nothing Then Return Nothing
        NewPline = New Pline
        Di = Nothing
        AddPlineMidPoint(Pline1, Mile, DM, NewPline, Di)
        Dim P As GetEndSidePt = AddressOf Geometry.RightPoint
        OffsetAtRight = Offset(NewPline, Di, P)
    End Function

    Public Shared Function Offset(ByVal Pline1 As Pline, ByVal Mile() As Double, ByVal DM() As Double) As Pline
        Dim NewPline As Pline
        Dim Di() As Double

        If Pline1 Is Nothing Then Return Nothing
        NewPline = Nothing
        Di = Nothing
        ' NewPline starts as Nothing; if AddPlineMidPoint exits early because the arrays are
        ' missing or of unequal length, it stays Nothing and the Offset call below returns
        ' Nothing.
        AddPlineMidPoint(Pline1, Mile, DM, NewPline, Di)
        Dim P As GetEndSidePt = AddressOf Geometry.SidePoint
        Offset = Offset(NewPline, Di, P)
    End Function

#End Region

    Public Shared Function Offset(ByVal BasePLine As Pline, ByVal D As Double, ByVal SidePt As GetEndSidePt) As Pline
        ' At least two points are needed to form a start and end segment; anything less gives
        ' Nothing.
        If BasePLine Is Nothing OrElse BasePLine.Pts Is Nothing OrElse BasePLine.Pts.Count < 2 Then Return Nothing
        Dim p0, p1, p2, p3 As Double()
        Dim A, a1, A2 As Double
        Dim I As Integer
        Dim SL As Double

        ' OrderPts runs on the caller's object itself, before ClearPt produces the working copy.
        BasePLine.OrderPts()
        BasePLine = BasePLine.ClearPt
        Dim PL As New Pline
        Dim SP As Line
        Dim SPt As Point

        SP = BasePLine.GetStartLine
        ' A point on the start line's extension at parameter -100 stands in for a vertex before
        ' the first, so SidePt gets a direction that ends at the first vertex.
        p1 = Maths.Geometry.PointAtLine(-100, SP.Pt1, SP.Pt2)
        SPt = New Point
        SPt.Pt = SidePt(p1, SP.Pt1, D)
        PL.Pts.Add(SPt)
        For I = 1 To BasePLine.Pts.Count - 2
            p0 = BasePLine.Pts.Item(I - 1).Pt.Clone
            p2 = BasePLine.Pts.Item(I).Pt.Clone
            p1 = BasePLine.Pts.Item(I + 1).Pt.Clone
            ' p3 is the current vertex p2 shifted by D beside the incoming segment p0 to p2; the
            ' offset line through it keeps that segment's slope SL.
            p3 = SidePt(p0, p2, D)
            With BasePLine
                A = Geometry.Angle(p0, p2)
                a1 = Geometry.Angle(p2, p1)
                A2 = (A + a1) / 2
                SL = System.Math.Tan(A)
            End With
            ' The corner is where the incoming offset line meets the line through p2 perpendicular
            ' to the mean direction A2. The 1e-20 keeps the division finite when tan(A2) is zero.
            ' Example: p0 (0,0), p2 (10,0), next (10,10) gives A = 0, a1 = π/2, A2 = π/4, so SLMP
            ' = -1. If SidePt puts p3 at (10,1), the line y = 1 meets y = -(x - 10) at (9,1).
            Dim SLMP As Double = -1 / (System.Math.Tan(A2) + 10 ^ -20)
            Dim MP As Point
            MP = New Point
            MP.Pt = Cross.GetIntersection(p3, SL, p2, SLMP)
            PL.Pts.Add(MP)
        Next

        SP = BasePLine.GetEndLine
        If SP Is Nothing Then Return Nothing
        SPt = New Point
        ' The last vertex is offset from the end segment's own direction, so no corner
        ' intersection is needed there.
        SPt.Pt = SidePt(SP.Pt1, SP.Pt2, D)
        PL.Pts.Add(SPt)
        PL = PL.ClearPt
        PL.OrderPts()
        Offset = PL

    End Function

    ''' <summary>
    ''' DI holds one offset per vertex of the cleared base line. DI(0) is used for the start and the
    ''' last entry of DI for the end.
    ''' </summary>
    Public Shared Function Offset(ByVal BasePLine As Pline, ByVal DI() As Double, ByVal SidePt As GetEndSidePt) As Pline
        Dim p1, p2 As Double()
        Dim A, a1, A2 As Double
        Dim I As Integer
        Dim D1(), D2(), D3 As Double

        If BasePLine Is Nothing OrElse BasePLine.Pts Is Nothing OrElse BasePLine.Pts.Count < 2 Then Return Nothing
        BasePLine.OrderPts()
        BasePLine = BasePLine.ClearPt
        Dim PL As New Pline
        Dim SP As Line
        Dim SPt As Point
        Dim B1 As Double

        SP = BasePLine.GetStartLine
        D1 = Maths.Geometry.PointAtLine(-100, SP.Pt1, SP.Pt2)
        SPt = New Point
        SPt.Pt = SidePt(D1, SP.Pt1, DI(0))
        PL.Pts.Add(SPt)
        For I = 1 To BasePLine.Pts.Count - 2
            B1 = DI(I - 1)
            A2 = DI(I)
            D3 = DI(I)
            p1 = BasePLine.Pts.Item(I - 1).Pt
            p2 = BasePLine.Pts.Item(I).Pt
            D1 = BasePLine.Pts.Item(I + 1).Pt
            ' D2 is the current vertex shifted by DI(I) beside the incoming segment; A2 only holds
            ' the distance here before it is reused for the mean angle.
            D2 = SidePt(p1, p2, A2)
            With BasePLine
                A = Geometry.Angle(p1, p2)
                a1 = Geometry.Angle(p2, D1)
                A2 = (A + a1) / 2
            End With
            ' The next vertex is shifted beside the outgoing segment by the same DI(I), and the
            ' slope B1 is the incoming segment's slope, as in the fixed-offset version.
            D1 = SidePt(p2, D1, D3)
            With BasePLine
                B1 = System.Math.Tan(A)
            End With
            Dim SLMP As Double = -1 / (System.Math.Tan(A2) + 10 ^ -20)
            Dim MP As Point
            MP = New Point
            MP.Pt = Cross.GetIntersection(D2, B1, p2, SLMP)
            PL.Pts.Add(MP)
        Next

        SP = BasePLine.GetEndLine
        ' Unlike the fixed-distance version, a missing end line keeps the corners built so far,
        ' and the result is not reordered.
        If SP IsNot Nothing Then
            SPt = New Point
            SPt.Pt = SidePt(SP.Pt1, SP.Pt2, DI(UBound(DI)))
            PL.Pts.Add(SPt)
            PL = PL.ClearPt
        End If
        Offset = PL

    End Function

#Region "直线偏移"

    Public Shared Function OffsetAtLeft(ByVal line1 As Line, ByVal D As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        ' Reversing a segment swaps left and right, so RightPoint taken from Pt2 toward Pt1 lands
        ' on the same side as LeftPoint taken from Pt1 toward Pt2; both ends move D to one side.
        NewLine.Pt1 = Geometry.RightPoint(line1.Pt2, line1.Pt1, D)
        NewLine.Pt2 = Geometry.LeftPoint(line1.Pt1, line1.Pt2, D)
        NewLine.Enabled = line1.Enabled

        Return NewLine

    End Function

    Public Shared Function OffsetAtRight(ByVal line1 As Line, ByVal D As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        NewLine.Pt1 = Geometry.LeftPoint(line1.Pt2, line1.Pt1, D)
        NewLine.Pt2 = Geometry.RightPoint(line1.Pt1, line1.Pt2, D)
        NewLine.Enabled = line1.Enabled

        Return NewLine

    End Function
    Public Shared Function Offset(ByVal line1 As Line, ByVal D As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        ' The sign picks the side. A negative D uses the same pair of calls as OffsetAtLeft with
        ' |D|, while zero or positive uses the pair from OffsetAtRight.
        If D < 0 Then
            NewLine.Pt1 = Geometry.RightPoint(line1.Pt2, line1.Pt1, System.Math.Abs(D))
            NewLine.Pt2 = Geometry.LeftPoint(line1.Pt1, line1.Pt2, System.Math.Abs(D))
        Else
            NewLine.Pt1 = Geometry.LeftPoint(line1.Pt2, line1.Pt1, D)
            NewLine.Pt2 = Geometry.RightPoint(line1.Pt1, line1.Pt2, D)
        End If

        Return NewLine

    End Function

#End Region

    ''' <summary>
    ''' D1 moves Pt1 and D2 moves Pt2, so the new line can taper; both ends stay on one side.
    ''' </summary>
    Public Shared Function OffsetAtLeft(ByVal line1 As Line, ByVal D1 As Double, ByVal D2 As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        NewLine.Pt1 = Geometry.RightPoint(line1.Pt2, line1.Pt1, D1)
        NewLine.Pt2 = Geometry.LeftPoint(line1.Pt1, line1.Pt2, D2)
        NewLine.Enabled = line1.Enabled

        Return NewLine

    End Function

    Public Shared Function OffsetAtRight(ByVal line1 As Line, ByVal D1 As Double, ByVal D2 As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        NewLine.Pt1 = Geometry.LeftPoint(line1.Pt2, line1.Pt1, D1)
        NewLine.Pt2 = Geometry.RightPoint(line1.Pt1, line1.Pt2, D2)
        NewLine.Enabled = line1.Enabled

        Return NewLine

    End Function

    Public Shared Function Offset(ByVal line1 As Line, ByVal D1 As Double, ByVal D2 As Double) As Line
        Dim NewLine As Line

        If line1 Is Nothing Then Return Nothing
        NewLine = New Line
        ' Each end picks its side from its own sign, negative matching OffsetAtLeft and positive
        ' matching OffsetAtRight. Example: D1 = -2, D2 = 3 moves Pt1 2 to one side and Pt2 3 to
        ' the other, so the new line crosses the original.
        If D1 < 0 Then
            NewLine.Pt1 = Geometry.RightPoint(line1.Pt2, line1.Pt1, System.Math.Abs(D1))
        Else
            NewLine.Pt1 = Geometry.LeftPoint(line1.Pt2, line1.Pt1, D1)
        End If
        If D2 < 0 Then
            NewLine.Pt2 = Geometry.LeftPoint(line1.Pt1, line1.Pt2, System.Math.Abs(D2))
        Else
            NewLine.Pt2 = Geometry.RightPoint(line1.Pt1, line1.Pt2, D2)
        End If

        Return NewLine

    End Function


    ''' <summary>
    ''' Mile and DM are parallel station and offset arrays, taken in ascending order, since only the
    ''' first and last entries bound the range. PL and Di are filled only when both are present and
    ''' of equal length.
    ''' </summary>
    Public Shared Sub AddPlineMidPoint(ByVal Pline1 As Pline, ByVal Mile() As Double, ByVal DM() As Double, ByRef PL As Pline, ByRef Di() As Double)
        Dim D1, D2 As Double
        Dim I, J, K As Integer
        Dim MI1, MI2 As Double

        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Mile Is Nothing OrElse DM Is Nothing Then Exit Sub
        If UBound(Mile) <> UBound(DM) Then Exit Sub

        ' The buffer has room for every station plus every vertex mile; ReDim Preserve below trims
        ' it to the K entries actually written.
        Dim MiTemp(UBound(Mile) + Pline1.Pts.Count + 2) As Double
        Dim MDI() As Double
        Dim MP As Point


        K = 0
        For I = 0 To UBound(Mile)
            MiTemp(K) = Mile(I)
            K = K + 1
        Next

        For I = 0 To Pline1.PtNum - 1
            ' Vertex miles enter only when strictly inside the first and last stations, so every
            ' merged station falls within some station pair.
            If Pline1.Pts(I).Mile > Mile(0) And Pline1.Pts(I).Mile < Mile(UBound(Mile)) Then
                MiTemp(K) = Pline1.Pts(I).Mile
                K = K + 1
            End If
        Next I

        ReDim Preserve MiTemp(K - 1)
        ' The merged list goes through RejectSame with tolerance 0.01 and then MintoMax before any
        ' point is sampled.
        MiTemp = Maths.Array.RejectSame(MiTemp, 0.01)
        Maths.Array.MintoMax(MiTemp)

        ReDim MDI(UBound(MiTemp))
        J = 0
        PL = New Pline
        For I = 0 To UBound(MiTemp)
            MI2 = MiTemp(I)
            MP = New Point
            MP.Pt = Pline1.GetMidPoint(MI2)
            MP.Mile = MI2
            PL.Pts.Add(MP)
            For K = 1 To UBound(Mile)
                MI1 = Mile(K - 1)
                D1 = DM(K - 1)
                MI2 = Mile(K)
                D2 = DM(K)
                If MiTemp(I) >= MI1 And MiTemp(I) <= MI2 Then
                    ' Linear interpolation between the bracketing stations; the 1e-10 avoids
                    ' division by zero when two stations are equal. Example: Mile {0, 100}, DM {2,
                    ' 6}, station 25 gives 2 + 4/100 × 25 = 3.
                    MDI(I) = D1 + (D2 - D1) / (MI2 - MI1 + 10 ^ -10) * (MiTemp(I) - MI1)
                    Exit For
                End If
            Next K
        Next I

        Mile = MiTemp.Clone
        Di = MDI.Clone

        Erase MiTemp, MDI

    End Sub

    Public Shared Sub AddPlineMidPoint(ByVal Pline1 As Pline, ByRef Mile() As Double, ByRef OffsetD() As Double)
        Dim MPk() As Double

        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 Then Exit Sub
        MPk = Pline1.GetMiles
        ' Trimming to Pts.Count makes the mile array one entry per vertex before the merge.
        ReDim Preserve MPk(Pline1.Pts.Count - 1)
        AddPlineMidPoint(MPk, Mile, OffsetD)

    End Sub

    Public Shared Sub AddPlineMidPoint(ByVal PLMile() As Double, ByRef Mile() As Double, ByRef OffsetD() As Double)
        Dim NewMile(), NewOffset() As Double
        Dim I, J As Integer
        Dim MP As Double
        Dim MP1 As Double

        If PLMile Is Nothing OrElse PLMile.Length = 0 Then Exit Sub
        ' The working range is the overlap of the two spans: the later start and the earlier end.
        ' Example: PLMile {0, 50, 120} with Mile {10, 100} gives 10 to 100, and the merged
        ' stations become {10, 50, 100}.
        MP = System.Math.Max(PLMile(0), Mile(0))
        MP1 = System.Math.Min(PLMile(UBound(PLMile)), Mile(UBound(Mile)))

        ReDim NewMile(UBound(PLMile) + UBound(Mile) + 1)
        I = 0
        NewMile(I) = MP
        I = I + 1
        For J = 0 To UBound(Mile)
            If Mile(J) > MP And Mile(J) < MP1 Then
                NewMile(I) = Mile(J)
                I = I + 1
            End If
        Next J
        For J = 0 To UBound(PLMile)
            If PLMile(J) > MP And PLMile(J) < MP1 Then
                NewMile(I) = PLMile(J)
                I = I + 1
            End If
        Next J
        NewMile(I) = MP1
        I = I + 1
        ReDim Preserve NewMile(I - 1)

        NewMile = Maths.Array.RejectSame(NewMile, 10 ^ -3)
        Maths.Array.MintoMax(NewMile)

        ReDim NewOffset(UBound(NewMile))
        For I = 0 To UBound(NewMile)
            For J = 1 To UBound(Mile)
                If NewMile(I) >= Mile(J - 1) And NewMile(I) <= Mile(J) Then
                    ' Each merged station takes its offset from Geometry.MidValue between the
                    ' bracketing pair. OffsetD must have at least as many entries as Mile, and any
                    ' station with no bracketing pair is left at 0.
                    NewOffset(I) = Geometry.MidValue(Mile(J - 1), OffsetD(J - 1), Mile(J), OffsetD(J), NewMile(I))
                    Exit For
                End If
            Next J
        Next I

        ' Both ByRef arrays are replaced, so the caller's Mile and OffsetD now hold the merged
        ' stations and their offsets.
        Mile = NewMile.Clone
        OffsetD = NewOffset.Clone

    End Sub
End Class
