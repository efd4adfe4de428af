Imports Entity
Imports Bar
Imports BeamData
Imports Shape
Imports Maths.Utility
Public Class OutDonutLine
    Private OutLine As BeamData.OutLine
    Private Bars As Bar.Bars
    Public Sub New(OutLine As BeamData.OutLine, Bars As Bar.Bars)
        Me.OutLine = OutLine
        Me.Bars = Bars
    End Sub
    Public ReadOnly Property TopDonutCenterToEdge() As Double
        Get
            ' The Z-bar outer diameter is divided by 1000 and the first top X-bar's outer diameter
            ' by 2000 (half of it on the same scale), then both are added to the net cover and a
            ' small fixed amount is taken off. For example, cover 0.03, Z-bar 12 and X-bar 20 give
            ' 0.03 + 0.012 + 0.010 - 0.0001 = 0.0519. TopTopXBar must hold at least one bar, or
            ' the index (0) throws.
            Dim d As Double = Bars.BarSet.BeamNetCover + Bars.Zbar.TopTopZbarOutDiameter / 1000 + CType(Bars.XBar.TopTopXBar(0), Bar.Data).OutDiameter / 2000 - 0.0001
            Return d
        End Get
    End Property
    Public ReadOnly Property LowDonutCenterToEdge() As Double
        Get
            ' Same pattern as the top distance, built from the low-low Z-bar and the first
            ' LowLowXBar entry; GetOutLowTurnPoint uses it to offset the bottom edge.
            Dim d As Double = Bars.BarSet.BeamNetCover + Bars.Zbar.LowLowZbarOutDiameter / 1000 + CType(Bars.XBar.LowLowXBar(0), Bar.Data).OutDiameter / 2000 - 0.0001
            Return d
        End Get
    End Property
    Public ReadOnly Property WebSideDonutCenterToEdge() As Double
        Get
            ' Uses the hoop outer diameter and the first outer-web X-bar, and takes off a larger
            ' fixed amount than the top and low distances. Every web-arc, arm-low and
            ' bottom-corner method depends on this value, so changing it moves all of them
            ' together.
            Dim d As Double = Bars.BarSet.BeamNetCover + Bars.WebBar.HoopBarOutDiameter / 1000 + CType(Bars.XBar.OutWebXBar(0), Bar.Data).OutDiameter / 2000 - 0.0002
            Return d
        End Get
    End Property
    Public ReadOnly Property ArmSideDonutCenterToEdge() As Double
        Get
            ' Built from the top-low Z-bar and the first left-arm low X-bar; it is used for both
            ' arms, so the right arm also reads the left-arm X-bar list.
            Dim d As Double = Bars.BarSet.BeamNetCover + Bars.Zbar.TopLowZbarOutDiameter / 1000 + CType(Bars.XBar.LArmLowXBar(0), Bar.Data).OutDiameter / 2000 - 0.0002
            Return d
        End Get
    End Property

    Public Function GetTopTopDonutLine() As Pline
        ' The check comes before TopDonutCenterToEdge is read because that property dereferences
        ' Bars.
        If Bars Is Nothing Then Return Nothing
        Dim dis As Double = Me.TopDonutCenterToEdge
        ' The distance is negated before VOffset, so the top edge is moved by -dis rather than
        ' +dis.
        Dim line As Pline = VOffset(OutLine.TopLine, -dis)
        Return line

    End Function
    Public Function GetLeftWebLeftSideDonutLine() As Pline
        Dim lowOffset As Double = Bars.BarSet.BeamNetCover + Math.Max(Bars.Zbar.LArmLowZbarOutDiameter, Bars.WebBar.HoopBarOutDiameter) / 1000 + CType(Bars.XBar.LowLowXBar(0), Bar.Data).OutDiameter / 2000

        ' The whole bottom ring path comes from GetOutLowTurnPoint, so this method needs Bars as
        ' well as OutLine. The polyline is cut by the line from GetVLine(0) and kept on one side,
        ' then lengthened by 10 at both ends.
        Dim tP As Shape.Curve = Me.GetOutLowTurnPoint
        Dim tL As Pline = tP.GetPLine(0.1)
        Dim vL As Entity.Line = Entity.Line.GetVLine(0)
        Dim line = Entity.GetTrim.TrimRight(tL, vL)
        Dim line1 = line.Extend(10, 10)
        Return line1
    End Function
    Public Function GetRightWebRightSideDonutLine() As Pline
        Dim lowOffset As Double = Bars.BarSet.BeamNetCover + Math.Max(Bars.Zbar.LArmLowZbarOutDiameter, Bars.WebBar.HoopBarOutDiameter) / 1000 + CType(Bars.XBar.LowLowXBar(0), Bar.Data).OutDiameter / 2000

        Dim tP As Shape.Curve = Me.GetOutLowTurnPoint
        Dim tL As Pline = tP.GetPLine(0.1)
        Dim vL As Entity.Line = Entity.Line.GetVLine(0)
        ' Identical to the left-web version except that TrimLeft keeps the other side of the same
        ' cut.
        Dim line = Entity.GetTrim.TrimLeft(tL, vL)
        Dim line1 = line.Extend(10, 10)
        Return line1
    End Function

    Public Function GetLeftWebArcDonutLine() As Pline

        ' The full left side outline is cut between the top trim line (Nothing when LeftR1 is
        ' below 0.01) and the bottom-left corner line. The cut piece is then shifted left by the
        ' web distance to the ring-centre line.
        Dim pL As Pline = Me.GetLeftSideLine
        Dim tL As Entity.Line = Me.GetBottomLeftCornerTrimLine
        Dim hL As Entity.Line = Me.GetLeftTopTrimLine
        pL = Entity.GetTrim.Trim(pL, hL, tL)
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        pL = OffSet.OffsetAtLeft(pL, dis)
        Return pL

    End Function

    Public Function GetRightWebArcDonutLine() As Pline

        Dim pL As Pline = Me.GetRightSideLine
        Dim tL As Entity.Line = Me.GetBottomRightCornerTrimLine
        Dim hL As Entity.Line = Me.GetRightTopTrimLine
        ' The trim lines are passed in the order bottom then top here, while the left version
        ' passes top then bottom.
        pL = GetTrim.Trim(pL, tL, hL)
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        pL = Entity.OffSet.OffsetAtRight(pL, dis)
        Return pL

    End Function
    Public Function GetLeftArmLowDonutLine() As Pline

        Dim pL As Pline = Me.GetLeftSideLine
        ' This differs from the web-arc line only in the lower cutter: the vertical line inset
        ' from the arm end replaces the bottom corner line. The offset still uses the web
        ' distance, not the arm distance.
        Dim tL As Entity.Line = GetLeftArmCornerLine()
        Dim hL As Entity.Line = Me.GetLeftTopTrimLine
        pL = Entity.GetTrim.Trim(pL, tL, hL)
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        pL = Entity.OffSet.OffsetAtLeft(pL, dis)
        Return pL

    End Function
    Public Function GetRightArmLowDonutLine() As Pline

        Dim pL As Pline = Me.GetRightSideLine
        Dim hL As Entity.Line = Me.GetRightTopTrimLine
        Dim tL As Entity.Line = Me.GetRightArmCornerLine()
        ' The right arm passes the top trim line before the arm corner line, the reverse of the
        ' left arm.
        pL = Entity.GetTrim.Trim(pL, hL, tL)
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        pL = Entity.OffSet.OffsetAtRight(pL, dis)
        Return pL

    End Function


    Public Function GetLeftSideLine() As Pline
        ' The curve runs from the outer end of the left arm, through the arm midpoint, round the
        ' top corner (radius LeftR1) and the bottom-left corner (radius LeftR2), to the far end of
        ' the bottom line. Corners with radius 0 stay sharp, and GetPLine(0.1) turns the arcs into
        ' polyline segments. Every left trim method starts from this path.
        Dim c As New Shape.Curve
        Dim corner As New Shape.CornerPt
        corner.Pt = ForOutLine.GetLeftArmSide(Me.OutLine.OutSec).Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftTopCorner
        corner.Radius = OutLine.OutSec.LeftR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = OutLine.OutSec.LeftR2
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        Dim pl As Pline = c.GetPLine(0.1)
        Return pl
    End Function
    Public Function GetRightSideLine() As Pline
        ' Mirror of GetLeftSideLine: it runs from the right arm end to BottomLine.Pt2 with radius
        ' RightR2, and ends at BottomLine.Pt1.
        Dim c As New Shape.Curve
        Dim corner As New Shape.CornerPt
        corner.Pt = ForOutLine.GetRightArmSide(Me.OutLine.OutSec).Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightTopCorner
        corner.Radius = OutLine.OutSec.RightR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = OutLine.OutSec.RightR2
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        Dim pl As Pline = c.GetPLine(0.1)
        Return pl
    End Function

    Private Function GetLeftArmCornerLine() As Entity.Line
        Dim l As New Entity.Line
        Dim dis As Double = Me.ArmSideDonutCenterToEdge
        ' The cutter sits at x = -LeftL + dis; for example, LeftL 1.5 and dis 0.06 put it at x =
        ' -1.44. It spans y from -100 to 100 and is then lengthened by 10 at each end, which gives
        ' the trim a long cutting line.
        l.Pt1(0) = -OutLine.OutSec.LeftL + dis
        l.Pt1(1) = -100
        l.Pt2(0) = l.Pt1(0)
        l.Pt2(1) = 100
        l = l.Extend(10, 10)
        Return l

    End Function
    Private Function GetRightArmCornerLine() As Entity.Line
        Dim l As New Entity.Line
        Dim dis As Double = Me.ArmSideDonutCenterToEdge
        ' Mirror of the left cutter, inset from x = RightL toward the centre.
        l.Pt1(0) = OutLine.OutSec.RightL - dis
        l.Pt1(1) = -100
        l.Pt2(0) = l.Pt1(0)
        l.Pt2(1) = 100
        l = l.Extend(10, 10)
        Return l

    End Function


    Public Function GetBottomLeftCornerTrimLine() As Entity.Line
        Dim line As New Entity.Line
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        ' With a bottom-left fillet (LeftR2 above 0.01) the cutter runs from the bottom line start
        ' through the fillet centre. Otherwise it is a line inset by the web distance from the
        ' bottom line start. dis is only used in that second case, and only the fillet branch is
        ' extended.
        If OutLine.OutSec.LeftR2 > 0.01 Then
            line.Pt1 = OutLine.BottomLine.Pt1.Clone
            line.Pt2 = OutLine.LeftLowArcCenter.Clone
            line = line.Extend(10, 10)

        Else
            line.Pt1(0) = OutLine.BottomLine.Pt1(0) + dis
            line.Pt1(1) = -100
            line.Pt2(0) = line.Pt1(0)
            line.Pt2(1) = 100
        End If
        Return line
    End Function
    Public Function GetBottomRightCornerTrimLine() As Entity.Line
        Dim line As New Entity.Line
        Dim dis As Double = Me.WebSideDonutCenterToEdge
        ' Mirror of the left rule, measured from BottomLine.Pt2 and inset toward negative x.
        If OutLine.OutSec.RightR2 > 0.01 Then

            line.Pt1 = OutLine.BottomLine.Pt2.Clone
            line.Pt2 = OutLine.RightLowArcCenter.Clone

            line = line.Extend(10, 10)

        Else
            line.Pt1(0) = OutLine.BottomLine.Pt2(0) - dis
            line.Pt1(1) = -100
            line.Pt2(0) = line.Pt1(0)
            line.Pt2(1) = 100
        End If
        Return line
    End Function


    Public Function GetLeftTopArcCenter() As Double()
        ' The top arc is rebuilt here as a three-point curve: arm midpoint, top corner with
        ' LeftR1, bottom start. GetArcProrperty(0.1) fills in the arc data on the corners, and
        ' Corner(1) is the rounded top corner. The next five arc queries build this same curve
        ' again, so their results stay consistent with one another.
        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftTopCorner
        corner.Radius = OutLine.OutSec.LeftR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        ' The arc centre is only meaningful when LeftR1 is large enough for the arc to exist.
        Return c.Corner(1).Center
    End Function

    Public Function GetRightTopArcCenter() As Double()

        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightTopCorner
        corner.Radius = OutLine.OutSec.RightR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        Return c.Corner(1).Center
    End Function
    Public Function GetLeftTopArcMidPt() As Double()
        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftTopCorner
        corner.Radius = OutLine.OutSec.LeftR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        ' Returns the point halfway along the rounded top-left corner, not its centre.
        Return c.Corner(1).ArcMidPt

    End Function

    Public Function GetRightTopArcMidPt() As Double()


        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightTopCorner
        corner.Radius = OutLine.OutSec.RightR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        Return c.Corner(1).ArcMidPt

    End Function

    Public Function GetLeftArmLowArcTanPt() As Double()
        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftTopCorner
        corner.Radius = OutLine.OutSec.LeftR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        ' LeftTanPt is the tangent point on the arm side of the top corner. GetLeftTopTrimLine
        ' takes its x to place the upper cut.
        Return c.Corner(1).LeftTanPt

    End Function
    Public Function GetRightArmLowArcTanPt() As Double()

        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightTopCorner
        corner.Radius = OutLine.OutSec.RightR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        ' The right side also reads LeftTanPt, because its curve is built in the same order: arm
        ' first, then corner, then bottom.
        Return c.Corner(1).LeftTanPt

    End Function

    Public Function GetLeftWebSideArcTanPt() As Double()

        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.LeftTopCorner
        corner.Radius = OutLine.OutSec.LeftR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt1.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        ' RightTanPt is the tangent point on the web side of the same arc.
        Return c.Corner(1).RightTanPt

    End Function

    Public Function GetRightWebSideArcTanPt() As Double()

        Dim c As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightArmMidPt
        corner.Radius = 0
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.RightTopCorner
        corner.Radius = OutLine.OutSec.RightR1
        c.Corner.Add(corner)
        corner = New Shape.CornerPt
        corner.Pt = OutLine.BottomLine.Pt2.Clone
        corner.Radius = 0
        c.Corner.Add(corner)
        c.GetArcProrperty(0.1)
        Return c.Corner(1).RightTanPt

    End Function
    Private Function GetLeftTopTrimLine() As Entity.Line

        ' A top corner radius below 0.01 gives no cutter. The Nothing is passed straight on to
        ' GetTrim.Trim by the web-arc and arm-low methods.
        If OutLine.OutSec.LeftR1 < 0.01 Then Return Nothing
        Dim arctan() As Double = Me.GetLeftArmLowArcTanPt

        Dim line As New Entity.Line
        ' Only the x of the tangent point is kept; the cutter spans y from -100 to 100 and is not
        ' extended.
        line.Pt1(0) = arctan(0)
        line.Pt1(1) = -100
        line.Pt2(0) = line.Pt1(0)
        line.Pt2(1) = 100
        Return line
    End Function
    Private Function GetRightTopTrimLine() As Entity.Line

        If OutLine.OutSec.RightR1 < 0.01 Then Return Nothing
        Dim arctan() As Double = Me.GetRightArmLowArcTanPt

        Dim line As New Entity.Line
        line.Pt1(0) = arctan(0)
        line.Pt1(1) = -100
        line.Pt2(0) = line.Pt1(0)
        line.Pt2(1) = 100
        Return line
    End Function



    Public Function GetOutLowTurnPoint() As Shape.Curve
        ' Both offsets are read before the OutLine check, so Bars and its X-bar lists must be set
        ' even when Nothing is returned.
        Dim lowOffset As Double = Me.LowDonutCenterToEdge
        Dim webOffset As Double = Me.WebSideDonutCenterToEdge

        If OutLine Is Nothing Then Return Nothing
        Dim leftLine As New Entity.Line
        leftLine.Pt1 = OutLine.LeftLowCorner.Clone
        leftLine.Pt2 = OutLine.LeftTopCorner.Clone
        Dim rightLine As New Entity.Line
        rightLine.Pt1 = OutLine.RightLowCorner.Clone
        rightLine.Pt2 = OutLine.RightTopCorner.Clone

        Dim bottomLine As Pline = OutLine.BottomLine.Copy(False)
        ' The two side edges are moved inward by the web distance and the bottom edge by the low
        ' distance. Their intersections become the corners of the ring path.
        leftLine = Entity.OffSet.OffsetAtRight(leftLine, webOffset)
        rightLine = Entity.OffSet.OffsetAtLeft(rightLine, webOffset)
        bottomLine = Entity.OffSet.OffsetAtLeft(bottomLine, lowOffset)
        Dim rDis As Double = Math.Max(webOffset, lowOffset)
        ' Each bottom fillet shrinks by the larger of the two offsets and is clamped at 0. For
        ' example, LeftLowFilletR 0.1 with offsets 0.06 and 0.05 gives a radius of 0.04, while a
        ' fillet of 0.05 gives 0, a sharp corner.
        Dim lowLeftArcR As Double = Math.Max(0, OutLine.LeftLowFilletR - rDis)
        Dim lowRightArcR As Double = Math.Max(0, OutLine.RightLowFilletR - rDis)

        Dim curve As New Shape.Curve
        Dim corner As Shape.CornerPt
        corner = New Shape.CornerPt
        ' With no bottom-left fillet the path starts at the offset bottom line's start. Otherwise
        ' it starts at the top end of the offset left edge, so the path climbs the web.
        If OutLine.OutSec.LeftR2 < 0.001 Then
            corner.Pt = bottomLine.Pt1.Clone
        Else
            corner.Pt = leftLine.Pt2
        End If
        corner.Radius = 0
        curve.Corner.Add(corner)

        corner = New Shape.CornerPt
        corner.Pt = Cross.GetIntersection(leftLine, bottomLine)
        corner.Radius = lowLeftArcR
        curve.Corner.Add(corner)


        corner = New Shape.CornerPt
        ' A middle corner is placed at x = BottomDxI, with y taken from the offset bottom line at
        ' that x. Its radius is left at the CornerPt default.
        corner.Pt(0) = CDbl(OutLine.OutSec.BottomDxI)
        corner.Pt(1) = bottomLine.GetMidYFromX(corner.Pt(0))
        curve.Corner.Add(corner)

        corner = New Shape.CornerPt
        corner.Pt = Cross.GetIntersection(rightLine, bottomLine)
        corner.Radius = lowRightArcR
        curve.Corner.Add(corner)

        corner = New Shape.CornerPt
        If OutLine.OutSec.RightR2 < 0.001 Then
            corner.Pt = bottomLine.Pt2.Clone
        Else
            corner.Pt = rightLine.Pt2
        End If
        corner.Radius = lowRightArcR
        curve.Corner.Add(corner)
        ' The curve is returned unflattened; the web-side callers flatten it with GetPLine(0.1).
        Return curve
    End Function


End Class
