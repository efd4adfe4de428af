Imports System.Math
Imports Entity
Imports Shape
Public Class GridLine
    ''' <summary>
    ''' Source of the outer box geometry: the mid lines, chamfer lines, web sides and corner points
    ''' of each box, the box count and the outer section.
    ''' </summary>
    Private GP As InLine
    Private Webpaths() As Pline
    ''' <summary>
    ''' Settings that drive the inner outline: the flange offsets tDy and bDy, the web offset wDy,
    ''' the CharmferOff switch and the list of web holes.
    ''' </summary>
    Public Grid As DataIO.DataGrid

    ''' <summary>
    ''' One closed inner outline per box, indexed like the boxes; an entry is Nothing when no point
    ''' was collected for that box.
    ''' </summary>
    Public ChamferLines() As Pline
    ''' <summary>
    ''' Short lines joining each outer corner or chamfer end to its inner counterpart, packed from
    ''' index 0 and trimmed to the count actually made, or Nothing if none.
    ''' </summary>
    Public CornerLine() As Line
    ''' <summary>
    ''' One polyline per entry of Grid.Holes, in the same order; left unassigned when there are no
    ''' holes.
    ''' </summary>
    Public HoleLines() As Pline

    ''' <summary>
    ''' Builds the inner outlines and the holes of the grid in the boxes of InSec.
    ''' </summary>
    Public Sub New(ByVal InSec As InLine, ByVal Grid As DataIO.DataGrid)
        GP = InSec
        Me.Grid = Grid
        Webpaths = InSec.InPLines
        MakeChamferLines()
        MakeHoleLines()
    End Sub

    ''' <summary>
    ''' For each box, offsets its outer lines inward, lets the two SetChamfer routines trim or
    ''' collapse the offset chamfers against the mid lines and webs, then walks the trimmed lines
    ''' into a closed outline and adds the joining corner lines.
    ''' </summary>
    Private Sub MakeChamferLines()
        ReDim ChamferLines(UBound(Webpaths))
        '計算頂角線
        ReDim ChamferLines(GP.BoxNum - 1)

        ' Fixed capacity of 201 entries; each box adds at most eight corner lines (two per
        ' chamfered corner), and the array is cut down after the loop.
        ReDim CornerLine(200)
        Dim CIdx As Integer = 0
        For i As Integer = 0 To GP.BoxNum - 1
            Dim _tLinr As Line
            Dim _bLinr As Line

            ' Offsets of 0.01 or less are treated as none, and the outer line is used as it is.
            If Grid.tDy > 0.01 Then
                ' The top mid line is moved to its right and the bottom one to its left, so both
                ' land inside the box; each chamfer and web below is offset to the side that
                ' matches its own direction.
                _tLinr = OffSet.OffsetAtRight(GP.BoxTopMidLine(i), Grid.tDy)
            Else
                _tLinr = GP.BoxTopMidLine(i)
            End If

            If Grid.bDy > 0.01 Then
                _bLinr = OffSet.OffsetAtLeft(GP.BoxLowMidLine(i), Grid.bDy)
            Else
                _bLinr = GP.BoxLowMidLine(i)
            End If

            Dim _tLoff As Line
            Dim _tRoff As Line
            Dim _bLoff As Line
            Dim _bRoff As Line

            ' Chamfers are offset by the flange distances tDy and bDy, not by CharmferOff, which
            ' only switches the offset on or off.
            If Grid.CharmferOff > 0.01 Then
                _tLoff = OffSet.OffsetAtRight(GP.LeftTopCharmferLine(i), Grid.tDy)
                _tRoff = OffSet.OffsetAtLeft(GP.RightTopCharmferLine(i), Grid.tDy)
                _bLoff = OffSet.OffsetAtLeft(GP.LeftLowCharmferLine(i), Grid.bDy)
                _bRoff = OffSet.OffsetAtRight(GP.RightLowCharmferLine(i), Grid.bDy)
            Else
                _tLoff = GP.LeftTopCharmferLine(i)
                _tRoff = GP.RightTopCharmferLine(i)
                _bLoff = GP.LeftLowCharmferLine(i)
                _bRoff = GP.RightLowCharmferLine(i)
            End If

            Dim _LOff As Line
            Dim _ROff As Line

            If Grid.wDy > 0.01 Then
                _LOff = OffSet.OffsetAtRight(GP.BoxLeftWebSide(i), Grid.wDy)
                _ROff = OffSet.OffsetAtLeft(GP.BoxRightWebSide(i), Grid.wDy)
            Else
                _LOff = GP.BoxLeftWebSide(i)
                _ROff = GP.BoxRightWebSide(i)
            End If

            ChamferLines(i) = New Pline
            ' Both calls take the lines ByRef and may replace a chamfer with a zero-length line at
            ' the mid line and web crossing, moving the mid line end onto it; the point collection
            ' below must run after them.
            SetTopChamferOfGridBoxLine(_tLoff, _tLinr, _tRoff, _LOff, _ROff)
            SetLowChamferOfGridBoxLine(_bLoff, _bLinr, _bRoff, _LOff, _ROff)

            ' Points are gathered clockwise-style around the box: top-left chamfer, top mid line,
            ' top-right chamfer reversed, bottom-right chamfer, bottom mid line reversed,
            ' bottom-left chamfer reversed; chamfers of length 0.001 or less are skipped because
            ' their point is already the mid line end.
            If Not _tLoff Is Nothing AndAlso _tLoff.Length > 0.001 Then
                Dim _Pt As New Point
                _Pt.Pt = _tLoff.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _tLoff.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            If Not _tLinr Is Nothing Then
                Dim _Pt As New Point
                _Pt.Pt = _tLinr.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _tLinr.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            If Not _tRoff Is Nothing AndAlso _tRoff.Length > 0.001 Then
                Dim _Pt As New Point
                ' Read from Pt2 to Pt1 so the walk continues from the end of the top mid line.
                _Pt.Pt = _tRoff.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _tRoff.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            If Not _bRoff Is Nothing AndAlso _bRoff.Length > 0.001 Then
                Dim _Pt As New Point
                _Pt.Pt = _bRoff.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _bRoff.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            If Not _bLinr Is Nothing Then
                Dim _Pt As New Point
                ' The bottom mid line is read backwards, right end first, so the walk goes from
                ' the bottom-right chamfer toward the bottom-left one.
                _Pt.Pt = _bLinr.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _bLinr.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            If Not _bLoff Is Nothing AndAlso _bLoff.Length > 0.001 Then
                Dim _Pt As New Point
                _Pt.Pt = _bLoff.Pt2.Clone
                ChamferLines(i).Pts.Add(_Pt)
                _Pt = New Point
                _Pt.Pt = _bLoff.Pt1.Clone
                ChamferLines(i).Pts.Add(_Pt)
            End If

            ' Repeating the first point closes the outline; a box that collected no point gets
            ' Nothing instead of an empty polyline.
            If Not ChamferLines(i).Pts Is Nothing AndAlso ChamferLines(i).Pts.Count > 0 Then
                ChamferLines(i).Pts.Add(ChamferLines(i).Pts(0))
            Else
                ChamferLines(i) = Nothing
            End If

            ' A corner with a real outer chamfer gets two lines, one from each outer chamfer end
            ' to the matching inner chamfer end; if the inner chamfer collapsed to a point, both
            ' lines meet at that point.
            If Not GP.LeftTopCharmferLine(i) Is Nothing AndAlso GP.LeftTopCharmferLine(i).Length > 0.001 Then
                If Not _tLoff Is Nothing AndAlso Not _tLoff.Pt1 Is Nothing AndAlso Not _tLoff.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.LeftTopCharmferLine(i).Pt1.Clone
                    CornerLine(CIdx).Pt2 = _tLoff.Pt1.Clone
                    CIdx = CIdx + 1
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.LeftTopCharmferLine(i).Pt2.Clone
                    CornerLine(CIdx).Pt2 = _tLoff.Pt2.Clone
                    CIdx = CIdx + 1
                End If

            Else
                ' Without an outer chamfer, one line joins the inner mid line end to the outer box
                ' corner point.
                If Not _tLinr Is Nothing AndAlso Not _tLinr.Pt1 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = _tLinr.Pt1.Clone
                    CornerLine(CIdx).Pt2 = GP.BoxTopLeftCorner(i).Pt
                    CIdx = CIdx + 1
                End If

            End If
            If Not GP.RightTopCharmferLine(i) Is Nothing AndAlso GP.RightTopCharmferLine(i).Length > 0.001 Then
                If Not _tRoff Is Nothing AndAlso Not _tRoff.Pt1 Is Nothing AndAlso Not _tRoff.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.RightTopCharmferLine(i).Pt1.Clone
                    CornerLine(CIdx).Pt2 = _tRoff.Pt1.Clone
                    CIdx = CIdx + 1
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.RightTopCharmferLine(i).Pt2.Clone
                    CornerLine(CIdx).Pt2 = _tRoff.Pt2.Clone
                    CIdx = CIdx + 1
                End If

            Else
                If Not _tLinr Is Nothing AndAlso Not _tLinr.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = _tLinr.Pt2.Clone
                    CornerLine(CIdx).Pt2 = GP.BoxTopRightCorner(i).Pt
                    CIdx = CIdx + 1
                End If

            End If
            If Not GP.LeftLowCharmferLine(i) Is Nothing AndAlso GP.LeftLowCharmferLine(i).Length > 0.001 Then
                If Not _bLoff Is Nothing AndAlso Not _bLoff.Pt1 Is Nothing AndAlso Not _bLoff.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.LeftLowCharmferLine(i).Pt1.Clone
                    CornerLine(CIdx).Pt2 = _bLoff.Pt1.Clone
                    CIdx = CIdx + 1
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.LeftLowCharmferLine(i).Pt2.Clone
                    CornerLine(CIdx).Pt2 = _bLoff.Pt2.Clone
                    CIdx = CIdx + 1
                End If

            Else
                If Not _bLinr Is Nothing AndAlso Not _bLinr.Pt1 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = _bLinr.Pt1.Clone
                    CornerLine(CIdx).Pt2 = GP.BoxLowLeftCorner(i).Pt
                    CIdx = CIdx + 1
                End If

            End If
            If Not GP.RightLowCharmferLine(i) Is Nothing AndAlso GP.RightLowCharmferLine(i).Length > 0.001 Then
                If Not _bRoff Is Nothing AndAlso Not _bRoff.Pt1 Is Nothing AndAlso Not _bRoff.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.RightLowCharmferLine(i).Pt1.Clone
                    CornerLine(CIdx).Pt2 = _bRoff.Pt1.Clone
                    CIdx = CIdx + 1
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = GP.RightLowCharmferLine(i).Pt2.Clone
                    CornerLine(CIdx).Pt2 = _bRoff.Pt2.Clone
                    CIdx = CIdx + 1
                End If

            Else
                If Not _bLinr Is Nothing AndAlso Not _bLinr.Pt2 Is Nothing Then
                    CornerLine(CIdx) = New Line
                    CornerLine(CIdx).Pt1 = _bLinr.Pt2.Clone
                    CornerLine(CIdx).Pt2 = GP.BoxLowRightCorner(i).Pt
                    CIdx = CIdx + 1
                End If

            End If
        Next

        ' Shrinks the array to the CIdx entries filled, so callers can iterate the whole array
        ' without meeting empty slots.
        If CIdx > 0 Then
            ReDim Preserve CornerLine(CIdx - 1)
        Else
            CornerLine = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Fits the inner top line set together: InT is the left chamfer, InM the mid line and InB the
    ''' right chamfer, with InLs and InRs the inner web sides; every trim is done against copies
    ''' lengthened by Extend(10, 10) so that slightly short lines still meet.
    ''' </summary>
    Private Sub SetTopChamferOfGridBoxLine(ByRef InT As Line, ByRef InM As Line, ByRef InB As Line, ByVal InLs As Line, ByVal InRs As Line)
        Dim _NLine As Line = Nothing
        ' _NLine stays Nothing when there is no mid line.
        If Not InM Is Nothing Then _NLine = InM.Extend(10, 10)

        Dim IsFarfar As Boolean
        ' Point where the mid line meets the left web, used as the sharp corner when the chamfer
        ' is missing or has been passed by the offset.
        Dim _FarInt() As Double = Cross.GetIntersection(_NLine, InLs.Extend(10, 10))
        If InT Is Nothing OrElse InT.Length < 0.001 Then '必須用長度，有些分割返回的線0.0001，非RAYToLine返回的線是0.0
            InT = New Line
            InT.Pt1 = _FarInt.Clone
            InT.Pt2 = _FarInt.Clone
            If Not InM Is Nothing Then
                InM.Pt1 = _FarInt.Clone
            End If
        Else
            ' If the sharp corner lies right of the offset chamfer, the chamfer no longer fits
            ' inside the box, so it is collapsed onto that point like a missing chamfer.
            IsFarfar = PointDir.AtRight(_FarInt, InT)
            If IsFarfar = True Then
                InT = New Line
                InT.Pt1 = _FarInt.Clone
                InT.Pt2 = _FarInt.Clone
                If Not InM Is Nothing Then
                    InM.Pt1 = _FarInt.Clone
                End If
            Else
                ' Order matters: the mid line is cut by the still-untrimmed chamfer first, then
                ' the chamfer is cut back to the mid line and finally to the web side.
                InM = GetTrim.TrimLeft(InM, InT.Extend(10, 10), False)
                InT = GetTrim.TrimLeft(InT, _NLine, False)
                InT = GetTrim.TrimLeft(InT, InLs.Extend(10, 10), False)
            End If
        End If

        Dim IsNear As Boolean
        ' The right side repeats the left-side logic with the right web, testing AtLeft and
        ' trimming the mid line from its right end.
        Dim _NearInt() As Double = Cross.GetIntersection(_NLine, InRs.Extend(10, 10))
        If InB Is Nothing OrElse InB.Length < 0.001 Then
            InB = New Line
            InB.Pt1 = _NearInt.Clone
            InB.Pt2 = _NearInt.Clone
            If Not InM Is Nothing Then InM.Pt2 = _NearInt.Clone
        Else
            IsNear = PointDir.AtLeft(_NearInt, InB)
            If IsNear = True Then
                InB = New Line
                InB.Pt1 = _NearInt.Clone
                InB.Pt2 = _NearInt.Clone
                If Not InM Is Nothing Then InM.Pt2 = _NearInt.Clone
            Else
                InM = GetTrim.TrimRight(InM, InB.Extend(10, 10), False)
                InB = GetTrim.TrimLeft(InB, _NLine, False)
                InB = GetTrim.TrimRight(InB, InRs.Extend(10, 10), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the top routine for the lower lines; every side test and trim direction is swapped
    ''' because MakeChamferLines offset the lower mid line and chamfers to the opposite sides.
    ''' </summary>
    Private Sub SetLowChamferOfGridBoxLine(ByRef InT As Line, ByRef InM As Line, ByRef InB As Line, ByVal InLs As Line, ByVal InRs As Line)
        Dim _NLine As Line = Nothing
        If Not InM Is Nothing Then _NLine = InM.Extend(10, 10)

        Dim IsFarfar As Boolean
        Dim _FarInt() As Double = Cross.GetIntersection(_NLine, InLs.Extend(10, 10))
        If InT Is Nothing OrElse InT.Length < 0.001 Then '必須用長度，有些分割返回的線0.0001，非RAYToLine返回的線是0.0
            InT = New Line
            InT.Pt1 = _FarInt.Clone
            InT.Pt2 = _FarInt.Clone
            If Not InM Is Nothing Then
                InM.Pt1 = _FarInt.Clone()
            End If
        Else
            ' Here a sharp corner left of the left chamfer means the offset chamfer has been
            ' passed.
            IsFarfar = PointDir.AtLeft(_FarInt, InT)
            If IsFarfar = True Then
                InT = New Line
                InT.Pt1 = _FarInt.Clone
                InT.Pt2 = _FarInt.Clone
                If Not InM Is Nothing Then
                    InM.Pt1 = _FarInt.Clone
                End If
            Else
                InM = GetTrim.TrimRight(InM, InT.Extend(10, 10), False)
                InT = GetTrim.TrimRight(InT, _NLine, False)
                InT = GetTrim.TrimLeft(InT, InLs.Extend(10, 10), False)
            End If
        End If

        Dim IsNear As Boolean
        Dim _NearInt() As Double = Cross.GetIntersection(_NLine, InRs.Extend(10, 10))
        If InB Is Nothing OrElse InB.Length < 0.001 Then
            InB = New Line
            InB.Pt1 = _NearInt.Clone
            InB.Pt2 = _NearInt.Clone
            If Not InM Is Nothing Then InM.Pt2 = _NearInt.Clone
        Else
            ' For the right side the passed case is tested with AtRight.
            IsNear = PointDir.AtRight(_NearInt, InB)
            If IsNear = True Then
                InB = New Line
                InB.Pt1 = _NearInt.Clone
                InB.Pt2 = _NearInt.Clone
                If Not InM Is Nothing Then InM.Pt2 = _NearInt.Clone
            Else
                InM = GetTrim.TrimLeft(InM, InB.Extend(10, 10), False)
                InB = GetTrim.TrimRight(InB, _NLine, False)
                InB = GetTrim.TrimRight(InB, InRs.Extend(10, 10), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds each hole as a list of corner points, top edge left to right and then bottom edge
    ''' right to left, closes it and turns it into a polyline.
    ''' </summary>
    Private Sub MakeHoleLines()
        If Grid.Holes Is Nothing OrElse Grid.Holes.Length = 0 Then Return
        ReDim HoleLines(UBound(Grid.Holes))
        Dim MyBeamSteel = GP.BeamH
        Dim MyCurve As New Shape.Curve
        Dim tOutsec As OutLine = Nothing
        If Grid.Holes Is Nothing Then Return
        tOutsec = GP.OutSec
        For Idx As Integer = 0 To UBound(Grid.Holes)
            MyCurve = New Curve
            Dim GH As DataIO.GridHole = Grid.Holes(Idx)
            Dim MyCP As Shape.CornerPt
            ' The base height is read from the outer bottom line at the hole centre only; for
            ' example, a bottom Y of -2000 at HoleCenterX 1000 with HoleLowHy 300 gives a base of
            ' -1700, and HoleHeight 500 puts the top edge at -1200.
            Dim _HoleBaseY As Double = tOutsec.BottomLine.GetMidYFromX(Grid.Holes(Idx).HoleCenterX) + GH.HoleLowHy

            ' Each top corner case needs HoleTopDy above 0.001; a HoleTopDx with no HoleTopDy
            ' matches no branch and adds no top corners.
            If Math.Abs(GH.HoleTopDx) < 0.001 And GH.HoleTopDy > 0.001 Then
                MyCP = New Shape.CornerPt
                ' With HoleTopDx at 0, the two top corners sit at the full width and carry
                ' HoleTopDy as their radius.
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCP.Radius = GH.HoleTopDy
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCP.Radius = GH.HoleTopDy
                MyCurve.Corner.Add(MyCP)
            ElseIf Math.Abs(GH.HoleTopDx) > 0.001 And GH.HoleTopDy > 0.001 Then
                ' Cut corners: with width 400 at centre 1000, HoleTopDx 50 and HoleTopDy 40 on the
                ' heights above, the points are (800, -1240), (850, -1200), (1150, -1200) and
                ' (1200, -1240).
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight - GH.HoleTopDy
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2 + GH.HoleTopDx
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2 - GH.HoleTopDx
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight - GH.HoleTopDy
                MyCurve.Corner.Add(MyCP)
            ElseIf Math.Abs(GH.HoleTopDx) < 0.001 And GH.HoleTopDy < 0.001 Then
                ' Plain square top corners with radius 0.
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCP.Radius = 0
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleHeight
                MyCP.Radius = 0
                MyCurve.Corner.Add(MyCP)
            End If
            ' The bottom edge is walked right to left so the corners continue the loop started
            ' along the top.
            If Math.Abs(GH.HoleLowDx) < 0.001 And GH.HoleLowDy > 0.001 Then
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY
                MyCP.Radius = GH.HoleLowDy
                MyCurve.Corner.Add(MyCP)


                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY
                MyCP.Radius = GH.HoleLowDy
                MyCurve.Corner.Add(MyCP)


            ElseIf Math.Abs(GH.HoleLowDx) > 0.001 And GH.HoleLowDy > 0.001 Then
                ' In this branch the bottom corners are cut by HoleLowDx horizontally and
                ' HoleLowDy vertically, starting on the right side.
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleLowDy
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2 - GH.HoleLowDx
                MyCP.Pt(1) = _HoleBaseY
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2 + GH.HoleLowDx
                MyCP.Pt(1) = _HoleBaseY
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY + GH.HoleLowDy
                MyCurve.Corner.Add(MyCP)

            ElseIf Math.Abs(GH.HoleLowDx) < 0.001 And GH.HoleLowDy < 0.001 Then
                ' Plain square bottom corners with radius 0, right one first.
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX + GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY
                MyCP.Radius = 0
                MyCurve.Corner.Add(MyCP)
                MyCP = New Shape.CornerPt
                MyCP.Pt(0) = GH.HoleCenterX - GH.HoleWidth / 2
                MyCP.Pt(1) = _HoleBaseY
                MyCP.Radius = 0
                MyCurve.Corner.Add(MyCP)
            End If

            GH = Nothing

            ' Appending the first corner again and setting Closed makes the loop end where it
            ' began.
            MyCurve.Corner.Add(MyCurve.Corner(0))
            MyCurve.Closed = True
            ' The 0.1 passed to GetPLine is the value the curve uses when it is turned into the
            ' polyline stored for this hole.
            HoleLines(Idx) = MyCurve.GetPLine(0.1)

        Next

    End Sub


End Class
