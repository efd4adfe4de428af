Imports Shape
Imports Entity
''' <summary>
''' Holds one pier body: the front and lateral profiles, the section table, and the Shape.Solid
''' stacked from per-interval units. It also has the drawing helpers that copy outlines to every
''' pier position in SecData.Zi. All public queries read Solid, Solids or the four profile
''' polylines, so they depend on the constructor having run SetSolid first.
''' </summary>
Public Class PierSolid
    Public Solid As Shape.Solid
    ''' <summary>
    ''' Units are kept in the order GetBodyDataPs builds them: section by section, and inside each
    ''' section from the highest interval down, so Solids(0) is the top slice of SecData.SecY(0).
    ''' </summary>
    Public Solids As List(Of Shape.SolidUnit)
    '绘图数据
    Public SecData As PierPlane
    Public Front As PierFront
    Public Lateral As PierLateral
    Public TopSlopeYi As Double
    Public DataMain As PierMain
    ''' <summary>
    ''' The four profile polylines are kept after SetSolid because GetCurve, the four corner
    ''' builders and GetDivideZi read each profile's x at any height through GetMidXFromY.
    ''' </summary>
    Public FrontLeftPline As Entity.Pline
    Public FrontRightPline As Entity.Pline
    Public LateralLeftPline As Entity.Pline
    Public LateralRightPline As Entity.Pline
    ''' <summary>
    ''' Order matters: Front and Lateral must compute their geometry, and SecData must load its
    ''' section ranges, before SetSolid reads all three.
    ''' </summary>
    Sub New(DataMain As PierMain)
        '创建墩身视图数据
        Me.DataMain = DataMain

        '创建正面
        Front = New PierFront(DataMain)
        Front.GetGeometry()

        '创建侧面
        Lateral = New PierLateral(DataMain)
        Lateral.GetGeometry()

        'Solid的数据
        SecData = New PierPlane(DataMain)
        ' Input loads the section data, and GetSecCorner turns it into the height ranges that
        ' SetSolid, GetCurve and GetMidSection walk; SecY(0).Yi is treated as the highest height
        ' and the last entry's Yj as the lowest.
        SecData.Input()
        SecData.SecY = SecData.GetSecCorner()


        '创建墩身模型
        SetSolid()

    End Sub
    Public Property TopCenterY As Double '中桩顶高度
    ''' <summary>
    ''' TopLeftY and TopRightY are not set in this class. While both stay at their default 0, the
    ''' difference tests in CreateLine and GeFrontLines fail and no step line is made.
    ''' </summary>
    Public Property TopLeftY As Double '左桩顶高度（右侧高度-左侧高度）
    Public Property TopRightY As Double '右桩顶高度（右侧高度-左侧高度）
    '左半幅高差 (取负）
    Public Property LeftHalfGap As Double
    ''' <summary>
    ''' CreateLine places the left step at x = -LeftHalfGap and the right step at x = RightHalfGap.
    ''' </summary>
    Public Property RightHalfGap As Double


    '创建墩身
    Private Sub SetSolid()
        ' SetSolid flattens the four profiles and makes sure at least one section range exists. It
        ' then splits every range into slices at the profile break heights and stacks the slices
        ' into Solid.
        Dim SolidLevel As Double
        Dim DivideYj As Double
        Dim DivideYi As Double


        ' The solid division height comes from the user's stored settings, keyed by
        ' DataMain.UserID.
        Dim SectionSetDivide As SystemData.SetDivide
        SectionSetDivide = New SystemData.SetDivide(DataMain.UserID)
        SectionSetDivide.Input()

        ' Each profile is flattened to a polyline with 0.1 passed to GetPLine and run through
        ' Opposite before any height is read from it.
        FrontLeftPline = Front.LeftData.GetPLine(0.1).Opposite
        FrontRightPline = Front.RightData.GetPLine(0.1).Opposite
        LateralLeftPline = Lateral.LeftData.GetPLine(0.1).Opposite
        LateralRightPline = Lateral.RightData.GetPLine(0.1).Opposite

        ' DivideYj becomes the highest Pt2 height and DivideYi the lowest Pt1 height among the
        ' four profiles, giving a vertical span that covers all of them.
        DivideYj = Math.Max(FrontLeftPline.Pt2(1), FrontRightPline.Pt2(1))
        DivideYj = Math.Max(DivideYj, LateralLeftPline.Pt2(1))
        DivideYj = Math.Max(DivideYj, LateralRightPline.Pt2(1))

        DivideYi = Math.Min(FrontLeftPline.Pt1(1), FrontRightPline.Pt1(1))
        DivideYi = Math.Min(DivideYi, LateralLeftPline.Pt1(1))
        DivideYi = Math.Min(DivideYi, LateralRightPline.Pt1(1))


        ' With no section table, one range spanning the whole profile height is made. The highest
        ' value goes into Yi and the lowest into Yj, matching the top-first order GetMidSection
        ' expects.
        If SecData.SecY Is Nothing OrElse SecData.SecY.Count = 0 Then
            SecData.SecY = New List(Of SecCorner)
            Dim FirstSec As New SecCorner
            FirstSec.Yi = DivideYj
            FirstSec.Yj = DivideYi
            SecData.SecY.Add(FirstSec)
        End If


        SolidLevel = SectionSetDivide.SolidDivide
        ' GetDivideZi uses the division height as the minimum spacing between slice heights. The
        ' floor of 0.002 keeps it above the 0.00005 merge tolerance used there.
        If SolidLevel < 0.002 Then SolidLevel = 0.002

        Solids = GetBodyDataPs(SolidLevel)
        If Solids Is Nothing Then
            Return
        End If


        Solid = New Shape.Solid(Solids)


    End Sub

#Region "墩身中桩号横截面"

    ''' <summary>
    ''' 获取墩帽顶部边线
    ''' </summary>
    ''' <param name="PLs"></param>
    ''' <param name="Lis"></param>
    ''' <remarks></remarks>
    Public Sub GetPierTopPline(ByRef PLs As List(Of Entity.Pline)(), ByRef Lis As List(Of Entity.Line)(), Optional ByRef MinPt As Double() = Nothing, Optional ByRef MaxPt As Double() = Nothing)
        ' For every pier position this copies the top slice's two end outlines, offset by Zi along
        ' y and mirrored about y = Zi where Mirror is set. When the two outlines differ, it adds
        ' edge lines joining their matching vertices, and it returns per-position lists plus
        ' bounding extents. Nothing is filled when CountZ is 0, so the ByRef arguments come back
        ' as passed.
        If SecData.CountZ = 0 Then Exit Sub
        ' ReDim Preserve trims or pads Zi and Mirror to exactly CountZ entries, so the loop never
        ' runs past either array; padded entries read as 0 and False.
        ReDim Preserve SecData.Zi(SecData.CountZ - 1)
        ReDim Preserve SecData.Mirror(SecData.CountZ - 1)
        ReDim Lis(SecData.CountZ - 1)
        ReDim PLs(SecData.CountZ - 1)

        Dim lp1 As Entity.Pline
        Dim lp2 As Entity.Pline

        lp1 = Solids(0).PLineI
        lp2 = Solids(0).PLineJ


        Dim Vec As Double()
        ReDim Vec(2)

        MinPt = New Double() {Double.MaxValue, Double.MaxValue, Double.MaxValue}
        MaxPt = New Double() {Double.MinValue, Double.MinValue, Double.MinValue}

        For i = 0 To SecData.CountZ - 1

            Dim minP As Double()
            Dim maxP As Double()
            Dim minP1 As Double()
            Dim maxP1 As Double()

            minP = Nothing
            maxP = Nothing
            minP1 = Nothing
            maxP1 = Nothing

            Dim np1 As New List(Of Entity.Pline)
            Dim np2 As New List(Of Entity.Pline)

            Vec(0) = 0
            ' Only y is shifted, because this plan lays the pier copies out along y at the offsets
            ' in Zi; for example, Zi = {0, 6.5} gives two copies 6.5 apart.
            Vec(1) = SecData.Zi(i)

            Dim lineMirror As Entity.Line = Nothing
            If SecData.Mirror(i) Then
                ' A mirrored pier is flipped about the horizontal line through its own offset, so
                ' it keeps its position but faces the other way.
                lineMirror = Entity.Line.GetHLine(SecData.Zi(i))
            End If

            Dim pline1 As Entity.Pline
            pline1 = lp1.Move(Nothing, Vec)
            If SecData.Mirror(i) Then
                pline1 = pline1.Mirror(lineMirror)
            End If
            pline1.GetBoundingBox(minP, maxP)
            np1.Add(pline1)

            Dim pline2 As Entity.Pline
            pline2 = lp2.Move(Nothing, Vec)
            If SecData.Mirror(i) Then
                pline2 = pline2.Mirror(lineMirror)
            End If
            pline2.GetBoundingBox(minP1, maxP1)
            np2.Add(pline2)


            Lis(i) = Nothing
            ' When the two outlines lie on each other, only pline1 is kept and Lis(i) stays
            ' Nothing. Otherwise one line per vertex joins the two outlines.
            If Not Entity.Pline.CoinSide(lp1, lp2) Then
                Lis(i) = New List(Of Entity.Line)
                Dim cnt As Integer = Math.Min(lp1.Pts.Count, lp2.Pts.Count)
                Dim m As Integer
                For m = 0 To np1.Count - 1
                    Dim n As Integer
                    ' Vertex n of pline1 is paired with vertex n of pline2, so pline2 must have at
                    ' least as many points as pline1.
                    For n = 0 To np1(m).Pts.Count - 1
                        Dim ln As New Entity.Line
                        ln.Pt1 = np1(m).Pts(n).Pt.Clone
                        ln.Pt2 = np2(m).Pts(n).Pt.Clone
                        Lis(i).Add(ln)
                    Next
                Next


                ' pline2 is appended to np1, so PLs(i) ends up holding both outlines.
                For m = 0 To np2.Count - 1
                    If Not np2(m) Is Nothing Then
                        np1.Add(np2(m))
                    End If
                Next

            End If

            PLs(i) = np1
            ' ReDim Preserve guarantees three entries even if GetBoundingBox left an array Nothing
            ' or shorter; any missing coordinate reads as 0.
            ReDim Preserve minP(2)
            ReDim Preserve minP1(2)
            ReDim Preserve maxP(2)
            ReDim Preserve maxP1(2)

            ' MinPt and MaxPt grow to the smaller and larger corner of the two outlines' boxes
            ' over all positions.
            MinPt(0) = Math.Min(MinPt(0), Math.Min(minP(0), minP1(0)))
            MinPt(1) = Math.Min(MinPt(1), Math.Min(minP(1), minP1(1)))
            MinPt(2) = Math.Min(MinPt(2), Math.Min(minP(2), minP1(2)))
            MaxPt(0) = Math.Max(MaxPt(0), Math.Max(maxP(0), maxP1(0)))
            MaxPt(1) = Math.Max(MaxPt(1), Math.Max(maxP(1), maxP1(1)))
            MaxPt(2) = Math.Max(MaxPt(2), Math.Max(maxP(2), maxP1(2)))

        Next


    End Sub
    ''' <summary>
    ''' For the lateral drawing, the solid's lateral horizontal lines and vertical polylines are
    ''' copied to each pier position by shifting x by Zi and mirroring about the vertical line x =
    ''' Zi. GetFinalLines then filters them and cuts them to PierHeight.
    ''' </summary>
    Public Sub GeLateralLines(PierHeight As Double, ByRef Lines As List(Of Entity.Line)(), ByRef PLines As List(Of Entity.Pline)())
        If SecData.CountZ = 0 Then Exit Sub
        ReDim Preserve SecData.Zi(SecData.CountZ - 1)
        ReDim Preserve SecData.Mirror(SecData.CountZ - 1)
        ReDim Lines(SecData.CountZ - 1)
        ReDim PLines(SecData.CountZ - 1)

        Dim Vec As Double()
        ReDim Vec(2)

        ' GetLateralLine must run before LateralXLine and LateralVLine are read.
        Solid.GetLateralLine(True)
        Dim ls As Entity.Line() = Solid.LateralXLine
        Dim Pls As Entity.Pline() = Solid.LateralVLine

        Dim NewLs As New List(Of Entity.Line)
        Dim NewPLs As New List(Of Entity.Pline)


        For i = 0 To SecData.CountZ - 1

            Dim lineMirror As Entity.Line = Nothing
            If SecData.Mirror(i) Then
                lineMirror = Entity.Line.GetVLine(SecData.Zi(i))
            End If

            Lines(i) = New List(Of Entity.Line)
            PLines(i) = New List(Of Entity.Pline)
            NewLs.Clear()
            NewPLs.Clear()
            ' The lateral drawing lays the piers out along x, so Vec shifts x by Zi and the mirror
            ' line is vertical, unlike the plan view that shifts y.
            Vec(0) = SecData.Zi(i)
            Vec(1) = 0


            For j = 0 To UBound(ls)
                Dim l As Entity.Line
                l = ls(j).Move(Nothing, Vec)
                If SecData.Mirror(i) Then
                    l = l.Mirror(lineMirror)
                End If
                NewLs.Add(l)
            Next

            For j = 0 To UBound(Pls)
                Dim pl As Entity.Pline
                pl = Pls(j).Move(Nothing, Vec)
                If SecData.Mirror(i) Then
                    pl = pl.Mirror(lineMirror)
                End If
                NewPLs.Add(pl)
            Next

            ' The front profiles are passed because a horizontal line survives only at the height
            ' of a sharp corner of the front left or right profile.
            GetFinalLines(Front.LeftData, Front.RightData, PierHeight, _
                          NewLs, NewPLs, Lines(i), PLines(i))

        Next
    End Sub
    ''' <summary>
    ''' 获取正面墩帽边线，alignXAxis 向量共线 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GeFrontLines(PierHeight As Double, ByRef Lines As List(Of Entity.Line), ByRef PLines As List(Of Entity.Pline))
        ' This builds the front drawing for a single pier. When the left and right tops differ,
        ' the step polyline from CreateLine cuts the solid's front lines, and the step itself is
        ' added as an edge when both tops are above 0.01. GetFinalLines then keeps the matching
        ' horizontal lines and cuts everything at PierHeight.
        Lines = New List(Of Entity.Line)
        PLines = New List(Of Entity.Pline)

        ' GetFrontLine must run before FrontXLine and FrontVLine are read.
        Solid.GetFrontLine()

        Dim ls As Entity.Line() = Solid.FrontXLine
        Dim Pls As Entity.Pline() = Solid.FrontVLine

        Dim NewLs As New List(Of Entity.Line)
        Dim NewPLs As New List(Of Entity.Pline)

        Dim PLine_ As Entity.Pline = CreateLine()

        Dim newPl As Entity.Pline
        For n = 0 To UBound(Pls)
            ' With no step line (tops within 0.01 of each other), the vertical polylines pass
            ' through uncut; a trim that returns Nothing drops that polyline.
            If Not PLine_ Is Nothing Then
                newPl = Entity.GetTrim.TrimLeft(Pls(n), PLine_)
                If Not newPl Is Nothing Then NewPLs.Add(newPl)
            Else
                NewPLs.Add(Pls(n))
            End If
        Next

        ' Both tops must exceed 0.01 and differ by more than 0.01. The first horizontal line is
        ' then set to Nothing, which GetFinalLines skips, and the step line cut between the
        ' outermost vertical polylines takes its place.
        If TopLeftY > 0.01 And TopRightY > 0.01 Then
            If Math.Abs(TopLeftY - TopRightY) > 0.01 Then
                ls(0) = Nothing
                ' Extending the outer polylines by 10 at both ends makes sure they reach the step
                ' line, so the two trims can meet it.
                Dim linel As Entity.Pline = Pls(0).Extend(10, 10)
                Dim liner As Entity.Pline = Pls(UBound(Pls)).Extend(10, 10)
                PLine_ = Entity.GetTrim.TrimRight(PLine_, linel)
                PLine_ = Entity.GetTrim.TrimLeft(PLine_, liner)
                If Not PLine_ Is Nothing Then
                    PLine_.Layer = GetSystemSetLayer(1512)
                    NewPLs.Add(PLine_)
                End If

            End If
        End If


        Dim L As Entity.Line
        For n = 0 To UBound(ls)
            ' Horizontal lines are cut by the step line as well, and a line whose trim returns
            ' Nothing is dropped.
            If Not PLine_ Is Nothing Then
                L = Entity.GetTrim.TrimLeft(ls(n), PLine_)
                If Not L Is Nothing Then
                    L.Layer = GetSystemSetLayer(1532)
                    NewLs.Add(L)
                End If

            Else
                NewLs.Add(ls(n))
            End If
        Next

        GetFinalLines(Front.LeftData, Front.RightData, PierHeight, _
                      NewLs, NewPLs, Lines, PLines)


    End Sub

    ''' <summary>
    ''' This builds a four-point step line from x = -100 to 100 at the pier top. The higher side
    ''' sits at y = 0 and the lower at y = -|TopLeftY - TopRightY|, with the jump at x =
    ''' -LeftHalfGap (left higher) or x = RightHalfGap (right higher). Example: TopLeftY 1.2,
    ''' TopRightY 0.5 and LeftHalfGap 3 give (-100,0), (-3,0), (-3,-0.7), (100,-0.7). If the tops
    ''' are within 0.01, it returns Nothing.
    ''' </summary>
    Private Function CreateLine()
        Dim Pline_ As Entity.Pline = Nothing
        If TopLeftY - TopRightY > 0.01 Then
            Pline_ = New Entity.Pline
            Dim Pt As New Entity.Point
            Pt.Pt(0) = -100
            Pt.Pt(1) = 0
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = -LeftHalfGap
            Pt.Pt(1) = 0
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = -LeftHalfGap
            Pt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = 100
            Pt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            Pline_.Pts.Add(Pt)

        ElseIf TopRightY - TopLeftY > 0.01 Then
            Pline_ = New Entity.Pline
            Dim Pt As New Entity.Point
            Pt.Pt(0) = -100
            Pt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = RightHalfGap
            Pt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = RightHalfGap
            Pt.Pt(1) = 0
            Pline_.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = 100
            Pt.Pt(1) = 0
            Pline_.Pts.Add(Pt)
        End If
        Return Pline_
    End Function


    ''' <summary>
    ''' 获取正立面切除后的部分
    ''' </summary>
    ''' <param name="Shaper"></param>
    ''' <param name="RightshaPer"></param>
    ''' <param name="PierHeight"></param>
    ''' <param name="LineX"></param>
    ''' <param name="LineY"></param>
    ''' <param name="Lines"></param>
    ''' <param name="PLines"></param>
    ''' <remarks></remarks>
    Private Sub GetFinalLines(Shaper As Curve, RightshaPer As Curve, PierHeight As Double, _
                              LineX As List(Of Entity.Line), LineY As List(Of Entity.Pline), _
                              ByRef Lines As List(Of Entity.Line), ByRef PLines As List(Of Entity.Pline))
        ' The cut line lies at y = -|PierHeight|, so heights here run downward from 0 at the top,
        ' and every kept line and polyline is trimmed against it.
        Dim Line1 As Entity.Line = CreateHeitLine(PierHeight)

        Dim i As Integer
        Dim j As Integer


        Dim nL As Entity.Line
        Dim H2 As Double
        Dim CR As CornerPt


        ' A horizontal line is kept only if its mid height is within 0.001 of a sharp corner
        ' (radius under 0.001) of the left or right profile, so rounded corners never keep a line.
        ' Enabled is written onto the caller's line objects.
        For i = 0 To LineX.Count - 1
            If Not LineX(i) Is Nothing Then
                LineX(i).Enabled = False
                ' Example: a line from (-3, -4.0005) to (3, -3.9995) has H2 = -4 and matches a
                ' sharp corner at height -4.
                H2 = (LineX(i).Pt1(1) + LineX(i).Pt2(1)) / 2
                For j = 0 To Shaper.Corner.Count - 1
                    Dim H1 As Double = Shaper.Corner(j).Pt(1)
                    CR = Shaper.Corner(j)
                    If CR.Radius < 0.001 Then
                        If Math.Abs(H2 - H1) < 0.001 Then
                            LineX(i).Enabled = True
                            LineX(i).Layer = GetSystemSetLayer(1552)
                            Exit For
                        End If
                    End If
                Next

                ' The right profile is checked after the left, so a height matching both ends up
                ' on the right profile's layer.
                For j = 0 To RightshaPer.Corner.Count - 1
                    Dim H1 As Double = RightshaPer.Corner(j).Pt(1)
                    CR = RightshaPer.Corner(j)
                    If CR.Radius < 0.001 Then
                        If Math.Abs(H2 - H1) < 0.001 Then
                            LineX(i).Enabled = True
                            LineX(i).Layer = GetSystemSetLayer(1576)

                            Exit For
                        End If
                    End If
                Next
            End If
        Next



        ' Only enabled lines survive, while the polylines below are all trimmed without the corner
        ' test.
        For i = 0 To LineX.Count - 1
            If Not LineX(i) Is Nothing AndAlso LineX(i).Enabled Then
                nL = Entity.GetTrim.TrimRight(LineX(i), Line1)
                If Not nL Is Nothing Then Lines.Add(nL)
            End If
        Next
        Dim npl As Entity.Pline
        For i = 0 To LineY.Count - 1

            npl = Entity.GetTrim.TrimRight(LineY(i), Line1)
            If Not npl Is Nothing Then PLines.Add(npl)

        Next
    End Sub
    ''' <summary>
    ''' This returns a horizontal line from x -100 to 100 at y = -|Heig|; the sign of the height is
    ''' ignored, so 12 and -12 give the same line.
    ''' </summary>
    Private Function CreateHeitLine(Heig As Double) As Entity.Line
        Dim Line1 As New Entity.Line
        Line1.Pt1(0) = -100
        Line1.Pt1(1) = -Math.Abs(Heig)
        Line1.Pt2(0) = 100
        Line1.Pt2(1) = -Math.Abs(Heig)
        Return Line1
    End Function


    ''' <summary>
    ''' 获取墩柱某高度处的CAD视图角度
    ''' </summary>
    ''' <param name="Yi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMidSection(Yi As Double) As List(Of Entity.Pline)
        ' This returns the cross-section outline at height Yi for every pier position. The height
        ' is clamped into the table's range, and the range containing it supplies the curve from
        ' GetCurve. The flattened outline is then shifted along y by each Zi and mirrored about y
        ' = Zi where Mirror is set.
        Dim Curve As Shape.Curve = Nothing

        ' The clamp lands 0.0000001 inside the table's range so the range test below finds a match
        ' at the extremes; for example, with the top at 0, Yi = 0.5 becomes -0.0000001.
        If Yi > SecData.SecY(0).Yi Then
            Yi = SecData.SecY(0).Yi - 0.0000001
        ElseIf Yi < SecData.SecY(SecData.SecY.Count - 1).Yj Then
            Yi = SecData.SecY(SecData.SecY.Count - 1).Yj + 0.0000001
        End If

        Dim i As Integer
        For i = 0 To SecData.SecY.Count - 1
            ' Ranges are tested in table order, so a height on a shared boundary takes the upper
            ' range.
            If Yi >= SecData.SecY(i).Yj And Yi <= SecData.SecY(i).Yi Then
                Curve = GetCurve(Yi, SecData.SecY(i))
                Exit For
            End If
        Next

        Dim MainMid As New List(Of Entity.Pline)


        Dim Insert As Double()
        Dim Vec(0 To 2) As Double
        Dim pl As Entity.Pline

        ' Insert is three zeros and serves as the base point for Move, while Vec carries the
        ' displacement.
        ReDim Insert(2)
        pl = Curve.GetPLine(0.1)

        Dim j As Integer

        Dim lineMirror As Entity.Line
        Dim Pline1 As Entity.Pline

        For j = 0 To SecData.CountZ - 1
            Vec(0) = 0
            Vec(1) = SecData.Zi(j)

            Pline1 = pl.Move(Insert, Vec)
            If SecData.Mirror(j) Then
                lineMirror = Entity.Line.GetHLine(SecData.Zi(j))
                Pline1 = Pline1.Mirror(lineMirror)
            End If


            MainMid.Add(Pline1)

        Next

        Return MainMid

    End Function



    ''' <summary>
    ''' 获取墩顶边界
    ''' </summary>
    ''' <param name="MinPt"></param>
    ''' <param name="MaxPt"></param>
    ''' <remarks></remarks>
    Public Sub GetPierTopBoundBox(ByRef MinPt As Double(), ByRef MaxPt As Double())
        ' This computes the bounding box of the highest slice's two end outlines. x and y are the
        ' extremes of both outlines, and each z is derived from y along the top slope of SecY(0).
        ' Example: SecY(0).Yi 0, SlopeI 0.02 and min y -2 give MinPt(2) = -0.04.
        Dim max3dY As Double()
        Dim min3dY As Double()
        Dim Ymin As Double()
        Dim Ymax As Double()

        Dim frontLeftYBottom As Entity.Pline = Solids(0).PLineI
        Dim frontRightYTop As Entity.Pline = Solids(0).PLineJ

        Ymin = frontLeftYBottom.GetMinPt.Pt
        Ymax = frontRightYTop.GetMinPt.Pt

        max3dY = frontLeftYBottom.GetMaxPt.Pt
        min3dY = frontRightYTop.GetMaxPt.Pt

        ReDim MinPt(2)
        ReDim MaxPt(2)

        MinPt(0) = Math.Min(Ymin(0), Ymax(0))
        MinPt(1) = Math.Min(Ymin(1), Ymax(1))
        ' Both z values use only the first section's top height and SlopeI.
        MinPt(2) = SecData.SecY(0).Yi + MinPt(1) * SecData.SecY(0).SlopeI

        MaxPt(0) = Math.Max(max3dY(0), min3dY(0))
        MaxPt(1) = Math.Max(max3dY(1), min3dY(1))
        MaxPt(2) = SecData.SecY(0).Yi + MaxPt(1) * SecData.SecY(0).SlopeI


    End Sub

    Public Function GetLateralTopLine() As Entity.Line
        ' This projects the top box into the lateral drawing, where plan y becomes the drawing x
        ' and the derived z becomes the drawing y. The line therefore runs from the low-y corner
        ' to the high-y corner along the top slope.
        Dim min3dX As Double() = Nothing
        Dim max3dX As Double() = Nothing
        GetPierTopBoundBox(min3dX, max3dX)
        Dim L As New Entity.Line
        L.Pt1(0) = min3dX(1)
        L.Pt1(1) = min3dX(2)
        L.Pt2(0) = max3dX(1)
        L.Pt2(1) = max3dX(2)
        Return L
    End Function

    ''' <summary>
    ''' 获取墩柱某处纵横边界
    ''' </summary>
    ''' <param name="Yi"></param>
    ''' <param name="MinPts"></param>
    ''' <param name="MaxPts"></param>
    ''' <remarks></remarks>
    Public Sub GetPierBottomBoundBox(Yi As Double, ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        ' This gives one min/max point pair per pier position, in the order of SecData.Zi, taken
        ' from the outlines that GetMidSection returns at height Yi.
        Dim PLs As List(Of Entity.Pline) = GetMidSection(Yi)
        MinPts = New List(Of Entity.Point)
        MaxPts = New List(Of Entity.Point)
        Dim i As Integer
        For i = 0 To PLs.Count - 1

            Dim MinP As Entity.Point = PLs(i).GetMinPt
            Dim MaxP As Entity.Point = PLs(i).GetMaxPt

            MinPts.Add(MinP)
            MaxPts.Add(MaxP)

        Next
    End Sub


#End Region


#Region "墩身实体绘制"
    ''' <summary>
    ''' 根据分段高度，获取墩柱上所有的特征点
    ''' </summary>
    ''' <param name="DivideHeight"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBodyDataPs(DivideHeight As Double) As List(Of Shape.SolidUnit)
        ' This concatenates the slices of every section range in table order; the list is never
        ' Nothing, but it is empty when SecY is empty.
        Dim i As Integer
        Dim j As Integer
        Dim NewSU As List(Of Shape.SolidUnit)
        GetBodyDataPs = New List(Of Shape.SolidUnit)

        For j = 0 To SecData.SecY.Count - 1
            NewSU = GetDivideSolid(SecData.SecY(j), DivideHeight)
            For i = 0 To NewSU.Count - 1
                GetBodyDataPs.Add(NewSU(i))
            Next
        Next

    End Function
    ''' <summary>
    ''' 按分段高度生成截面段的实体单元
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="DivideHeight"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDivideSolid(Sec As SecCorner, ByVal DivideHeight As Double) As List(Of Shape.SolidUnit)
        ' ZList comes back sorted high to low, so slice i runs from ZList(i) down to ZList(i + 1);
        ' a range that yields a single height produces no slice.
        Dim ZList As Double()
        Dim pl0 As Entity.Pline
        Dim pl1 As Entity.Pline

        ZList = GetDivideZi(FrontLeftPline, FrontRightPline, LateralLeftPline, LateralRightPline, _
                            SecData.FrontU, SecData.LateralU, SecData.SecY, DivideHeight, Sec.Yi, Sec.Yj)

        Dim sc As Shape.Curve
        Dim ec As Shape.Curve

        Dim newSolidUnit As Shape.SolidUnit

        GetDivideSolid = New List(Of Shape.SolidUnit)

        Dim i As Integer
        For i = 0 To UBound(ZList) - 1
            ' Each end curve is sampled 0.00001 inside the slice, so a break height where a
            ' profile changes direction is evaluated on this slice's side; Get3dPLine then places
            ' the outline at the exact break height.
            sc = GetCurve(ZList(i) - 0.00001, Sec)
            ec = GetCurve(ZList(i + 1) + 0.00001, Sec)

            ' Both ends get the same arc division of 8, so their outlines are built with matching
            ' settings.
            sc.NumberDivideArc = True
            sc.DivideNum = 8

            ec.NumberDivideArc = True
            ec.DivideNum = 8

            pl0 = sc.Get3dPLine(ZList(i))
            pl1 = ec.Get3dPLine(ZList(i + 1))

            ' The end slopes come from GetDivideSlope, interpolated along the section range.
            newSolidUnit = New Shape.SolidUnit(pl0, pl1, ZList(i), ZList(i + 1), _
                                               GetDivideSlope(ZList(i), Sec), GetDivideSlope(ZList(i + 1), Sec))
            GetDivideSolid.Add(newSolidUnit)
        Next

    End Function
    ''' <summary>
    ''' This interpolates linearly from SlopeI at height Sec.Yi to SlopeJ at Sec.Yj. Example: Yi 10,
    ''' Yj 0, SlopeI 0.02, SlopeJ 0.04 and Zi 5 give 0.02 + (5 - 10) * 0.02 / (0 - 10) = 0.03.
    ''' </summary>
    Private Function GetDivideSlope(ByVal Zi As Double, Sec As SecCorner)
        Return Sec.SlopeI + (Zi - Sec.Yi) * (Sec.SlopeJ - Sec.SlopeI) / (Sec.Yj - Sec.Yi)
    End Function

    ''' <summary>
    ''' This builds the closed cross-section at height Yi inside range Sec. The chamfer sizes are
    ''' interpolated for this height, and the corners are computed from the four profiles. The
    ''' U-shaped edge parts are inserted between the corners while walking once around the section.
    ''' </summary>
    Private Function GetCurve(Yi As Double, Sec As SecCorner) As Shape.Curve
        Dim fsi As Double
        Dim fsj As Double
        Dim fsq As Double

        ' If only one end of the range has a chamfer, the zero end is raised to 0.001. Every
        ' height inside the range then takes the two-point form in the corner builders, so the
        ' corner count stays the same along the range.
        If Sec.DXi > 0.0001 And Sec.DXj < 0.0001 Then
            Sec.DXj = 0.001
        End If
        If Sec.DZi > 0.0001 And Sec.DZj < 0.0001 Then
            Sec.DZj = 0.001
        End If
        If Sec.DXj > 0.0001 And Sec.DXi < 0.0001 Then
            Sec.DXi = 0.001
        End If
        If Sec.DZj > 0.0001 And Sec.DZi < 0.0001 Then
            Sec.DZi = 0.001
        End If

        ' AlignAxis picks the parameter the chamfer is interpolated over: the front right
        ' profile's x (XAxis), the height itself (YAxis) or the lateral right profile's x (ZAxis).
        Select Case SecData.AlignAxis
            Case enumAxis.XAxis
                fsi = FrontRightPline.GetMidXFromY(Sec.Yi)
                fsj = FrontRightPline.GetMidXFromY(Sec.Yj)
                fsq = FrontRightPline.GetMidXFromY(Yi)
            Case enumAxis.YAxis
                fsi = Sec.Yi
                fsj = Sec.Yj
                fsq = Yi
            Case enumAxis.ZAxis
                fsi = LateralRightPline.GetMidXFromY(Sec.Yi)
                fsj = LateralRightPline.GetMidXFromY(Sec.Yj)
                fsq = LateralRightPline.GetMidXFromY(Yi)
        End Select

        Dim fdXq As Double
        Dim fdZq As Double

        If Math.Abs(fsj - fsi) < 0.000000001 Then
            fdXq = Sec.DXi * fsq / fsi
            fdZq = Sec.DZi * fsq / fsi
        Else
            fdXq = Sec.DXi + (fsq - fsi) * (Sec.DXj - Sec.DXi) / (fsj - fsi)
            fdZq = Sec.DZi + (fsq - fsi) * (Sec.DZj - Sec.DZi) / (fsj - fsi)
        End If


        '创建各项
        Dim dtxsI As List(Of Shape.CornerPt) = GetCornerEdge(Yi, fdXq, fdZq)
        ' The four corners sit at the meeting points of the profiles. dtxsI joins front-left and
        ' lateral-left, dtxsS front-right and lateral-left, dtxsXY front-right and lateral-right,
        ' and dtxsY front-left and lateral-right.
        Dim dtxsY As List(Of Shape.CornerPt) = GetCornerEdgeY(Yi, fdXq, fdZq)
        Dim dtxsS As List(Of Shape.CornerPt) = GetCornerEdgeX(Yi, fdXq, fdZq)
        Dim dtxsXY As List(Of Shape.CornerPt) = GetCornerEdgeXY(Yi, fdXq, fdZq)

        Dim LowU As List(Of Shape.CornerPt)
        Dim LeftU As List(Of Shape.CornerPt)
        Dim RightU As List(Of Shape.CornerPt)
        Dim I1 As List(Of Shape.CornerPt)
        '上侧边坡
        Dim UpUU As Shape.ShapeU()
        ' The U-shaped parts active at this height come from FrontU and LateralU, and each is
        ' fitted to the profile edge it sits on.
        UpUU = Shape.ShapeU.GetMidShapeU(Yi, SecData.FrontU)
        I1 = Shape.ShapeU.GetTopUCorner(Yi, LateralLeftPline, UpUU)
        LowU = Shape.ShapeU.GetLowUCorner(Yi, LateralRightPline, UpUU)
        '下侧边坡
        Dim LowUU As Shape.ShapeU()
        LowUU = Shape.ShapeU.GetMidShapeU(Yi, SecData.LateralU)
        LeftU = Shape.ShapeU.GetLeftUCorner(Yi, FrontLeftPline, LowUU)
        RightU = Shape.ShapeU.GetRightUCorner(Yi, FrontRightPline, LowUU)


        ' Corners are added in walking order: a corner, the lateral-left edge parts, a corner, the
        ' front-right parts, a corner, the lateral-right parts, a corner, then the front-left
        ' parts. Lists looped with Step -1 are reversed so each follows that direction.
        Dim CurveM As New Shape.Curve

        CurveM.Corner = New List(Of Shape.CornerPt)
        If Not dtxsI Is Nothing Then
            For i = 0 To dtxsI.Count - 1
                CurveM.Corner.Add(dtxsI(i))
            Next
        End If


        If Not I1 Is Nothing Then
            For i = 0 To I1.Count - 1
                CurveM.Corner.Add(I1(i))
            Next
        End If
        If Not dtxsS Is Nothing Then
            For i = dtxsS.Count - 1 To 0 Step -1
                CurveM.Corner.Add(dtxsS(i))
            Next
        End If
        If Not RightU Is Nothing Then
            For i = 0 To RightU.Count - 1
                CurveM.Corner.Add(RightU(i))
            Next
        End If
        If Not dtxsXY Is Nothing Then
            For i = 0 To dtxsXY.Count - 1
                CurveM.Corner.Add(dtxsXY(i))
            Next
        End If
        If Not LowU Is Nothing Then
            For i = LowU.Count - 1 To 0 Step -1
                CurveM.Corner.Add(LowU(i))
            Next
        End If
        If Not dtxsY Is Nothing Then
            For i = dtxsY.Count - 1 To 0 Step -1
                CurveM.Corner.Add(dtxsY(i))
            Next
        End If
        If Not LeftU Is Nothing Then
            For i = LeftU.Count - 1 To 0 Step -1
                CurveM.Corner.Add(LeftU(i))
            Next
        End If
        CurveM.Closed = True

        Return CurveM
    End Function

    ''' <summary>
    ''' 获取前侧边坡的修正角点
    ''' </summary>
    ''' <param name="Heig"></param>
    ''' <param name="fdXq"></param>
    ''' <param name="fdZq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCornerEdge(Heig As Double, fdXq As Double, fdZq As Double) As List(Of Shape.CornerPt)
        ' This builds the corner where the front-left and lateral-left profiles meet at height
        ' Heig. With both chamfer sizes non-zero it returns two sharp points, cut back by |fdZq|
        ' along y and |fdXq| along x. Otherwise it returns one point rounded by |fdZq|, which is
        ' sharp when that is 0. Example: x -2, y -1.5, fdXq 0.3 and fdZq 0.2 give (-2, -1.3) and
        ' (-1.7, -1.5).
        Dim CP As CornerPt
        Dim AF As List(Of CornerPt)
        Dim exR As Double

        AF = New List(Of CornerPt)
        Dim dqqc As Double
        Dim dqfh As Double

        dqqc = FrontLeftPline.GetMidXFromY(Heig)
        dqfh = LateralLeftPline.GetMidXFromY(Heig)

        If Math.Abs(fdXq) > 0.000001 And Math.Abs(fdZq) > 0.000001 Then
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh + Math.Abs(fdZq)
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc + Math.Abs(fdXq)
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
        Else
            exR = Math.Abs(fdZq)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = exR
            AF.Add(CP)
        End If

        Return AF

    End Function


    ''' <summary>
    ''' This works like GetCornerEdge at the front-right and lateral-left profiles, but the x cut
    ''' goes toward smaller x, giving (x, y + |fdZq|) and (x - |fdXq|, y).
    ''' </summary>
    Private Function GetCornerEdgeX(Heig As Double, fdXq As Double, fdZq As Double) As List(Of Shape.CornerPt)
        Dim CP As CornerPt
        Dim AF As List(Of CornerPt)
        Dim exR As Double

        AF = New List(Of CornerPt)
        Dim dqqc As Double
        Dim dqfh As Double

        dqqc = FrontRightPline.GetMidXFromY(Heig)
        dqfh = LateralLeftPline.GetMidXFromY(Heig)

        If Math.Abs(fdXq) > 0.000001 And Math.Abs(fdZq) > 0.000001 Then
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh + Math.Abs(fdZq)
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc - Math.Abs(fdXq)
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
        Else
            exR = Math.Abs(fdZq)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = exR
            AF.Add(CP)
        End If

        Return AF
    End Function
    ''' <summary>
    ''' This builds the front-left and lateral-right corner, where the y cut goes toward smaller y,
    ''' giving (x, y - |fdZq|) and (x + |fdXq|, y).
    ''' </summary>
    Private Function GetCornerEdgeY(Heig As Double, fdXq As Double, fdZq As Double) As List(Of Shape.CornerPt)
        Dim CP As CornerPt
        Dim AF As List(Of CornerPt)
        Dim exR As Double

        AF = New List(Of CornerPt)
        Dim dqqc As Double
        Dim dqfh As Double

        dqqc = FrontLeftPline.GetMidXFromY(Heig)
        dqfh = LateralRightPline.GetMidXFromY(Heig)

        If Math.Abs(fdXq) > 0.000001 And Math.Abs(fdZq) > 0.000001 Then
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh - Math.Abs(fdZq)
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc + Math.Abs(fdXq)
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
        Else
            exR = Math.Abs(fdZq)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = exR
            AF.Add(CP)
        End If

        Return AF

    End Function

    ''' <summary>
    ''' This builds the front-right and lateral-right corner, where both cuts go toward smaller
    ''' values, giving (x, y - |fdZq|) and (x - |fdXq|, y).
    ''' </summary>
    Private Function GetCornerEdgeXY(Heig As Double, fdXq As Double, fdZq As Double) As List(Of Shape.CornerPt)
        Dim CP As CornerPt

        Dim AF As List(Of CornerPt)
        Dim exR As Double

        AF = New List(Of CornerPt)
        Dim dqqc As Double
        Dim dqfh As Double

        dqqc = FrontRightPline.GetMidXFromY(Heig)
        dqfh = LateralRightPline.GetMidXFromY(Heig)

        If Math.Abs(fdXq) > 0.000001 And Math.Abs(fdZq) > 0.000001 Then
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh - Math.Abs(fdZq)
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc - Math.Abs(fdXq)
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = 0
            AF.Add(CP)
        Else
            exR = Math.Abs(fdZq)
            CP = New CornerPt
            CP.Pt = New Double(2) {}
            CP.Pt(0) = dqqc
            CP.Pt(1) = dqfh
            CP.Pt(2) = Heig
            CP.Radius = exR
            AF.Add(CP)
        End If

        Return AF

    End Function


    ''' <summary>
    ''' This blends two sections corner by corner at fraction Q of Yq between their insert heights,
    ''' so dtxsJ must have at least as many corners as dtxsI. The 1e-20 added to the denominator
    ''' keeps the division finite when both heights are equal. Example: heights 0 and -10 with Yq -4
    ''' give Q = 0.4.
    ''' </summary>
    Private Function LineMid(dtxsI As Shape.Curve, dtxsJ As Shape.Curve, ByVal Yq As Double) As Shape.Curve
        Dim FiMid As Shape.Curve

        FiMid = New Shape.Curve


        FiMid.Corner = New List(Of Shape.CornerPt)


        Dim d1 As Double = dtxsI.InsertPt(2)
        Dim d2 As Double = dtxsJ.InsertPt(2)
        Dim Q As Double = (Yq - d1) / (d2 - d1 + 0.00000000000000000001)
        Dim i As Integer
        Dim CP As Shape.CornerPt

        For i = 0 To dtxsI.Corner.Count - 1
            CP = New Shape.CornerPt
            CP.Pt(0) = dtxsI.Corner(i).Pt(0) + (dtxsJ.Corner(i).Pt(0) - dtxsI.Corner(i).Pt(0)) * Q
            CP.Pt(1) = dtxsI.Corner(i).Pt(1) + (dtxsJ.Corner(i).Pt(1) - dtxsI.Corner(i).Pt(1)) * Q
            CP.Pt(2) = dtxsI.Corner(i).Pt(2) + (dtxsJ.Corner(i).Pt(2) - dtxsI.Corner(i).Pt(2)) * Q
            CP.Radius = dtxsI.Corner(i).Radius + (dtxsJ.Corner(i).Radius - dtxsI.Corner(i).Radius) * Q
            FiMid.Corner.Add(CP)
        Next

        FiMid.InsertPt(0) = dtxsI.InsertPt(0) + (dtxsJ.InsertPt(0) - dtxsI.InsertPt(0)) * Q
        FiMid.InsertPt(1) = dtxsI.InsertPt(1) + (dtxsJ.InsertPt(1) - dtxsI.InsertPt(1)) * Q
        FiMid.InsertPt(2) = Yq


        Return FiMid
    End Function

    ''' <summary>
    ''' This collects the candidate slice heights between Zi and Zj: the y of every profile vertex
    ''' (front profiles may be Nothing, lateral ones may not), each FrontU and LateralU start
    ''' height, and each section's Yn. Duplicates within 0.00005 are merged, and only heights
    ''' strictly inside the range are kept. The range ends are added, small gaps are widened to
    ''' DivideHeight, and the result is returned high to low.
    ''' </summary>
    Public Shared Function GetDivideZi(LeftFrontPLine As Entity.Pline, RightFrontPLine As Entity.Pline, _
                                       LeftLateralPLine As Entity.Pline, RightLateralPLine As Entity.Pline, _
                                       FrontU As List(Of ShapeU), LateralU As List(Of ShapeU), SecY As List(Of SecCorner), _
                                       DivideHeight As Double, Zi As Double, Zj As Double) As Double()


        Dim ZList As Double()
        Dim Index As Integer
        Dim i As Integer
        ReDim ZList(10000)
        If Not LeftFrontPLine Is Nothing Then
            For i = 0 To LeftFrontPLine.PtNum - 1
                ZList(Index) = LeftFrontPLine.Pts(i).Pt(1)
                Index = Index + 1
            Next
        End If
        If Not RightFrontPLine Is Nothing Then
            For i = 0 To RightFrontPLine.PtNum - 1
                ZList(Index) = RightFrontPLine.Pts(i).Pt(1)
                Index = Index + 1
            Next
        End If
        For i = 0 To LeftLateralPLine.PtNum - 1
            ZList(Index) = LeftLateralPLine.Pts(i).Pt(1)
            Index = Index + 1
        Next
        For i = 0 To RightLateralPLine.PtNum - 1
            ZList(Index) = RightLateralPLine.Pts(i).Pt(1)
            Index = Index + 1
        Next
        If Not FrontU Is Nothing Then
            For i = 0 To FrontU.Count - 1
                ZList(Index) = FrontU(i).Yi
                Index = Index + 1
            Next
        End If
        If Not LateralU Is Nothing Then
            For i = 0 To LateralU.Count - 1
                ZList(Index) = LateralU(i).Yi
                Index = Index + 1
            Next
        End If
        If Not SecY Is Nothing Then
            For i = 0 To SecY.Count - 1
                ZList(Index) = SecY(i).Yn
                Index = Index + 1

            Next
        End If

        ReDim Preserve ZList(Index - 1)
        ' Zi and Zj may come in either order, and ZMin and ZMax sort them.
        Dim ZMax As Double = Math.Max(Zi, Zj)
        Dim ZMin As Double = Math.Min(Zi, Zj)

        ZList = Maths.Array.RejectSame(ZList, 0.00005)
        Maths.Array.MintoMax(ZList)

        Dim GetZList As Double()
        ' Two extra slots leave room for ZMin and ZMax even if every candidate lies inside the
        ' range.
        ReDim GetZList(UBound(ZList) + 2)
        Index = 0
        GetZList(Index) = ZMin
        Index = Index + 1

        For i = 0 To UBound(ZList)
            ' The strict comparison keeps candidates equal to an end from duplicating the ends
            ' added around them.
            If ZList(i) > ZMin And ZList(i) < ZMax Then
                GetZList(Index) = ZList(i)
                Index = Index + 1
            End If
        Next

        GetZList(Index) = ZMax
        Index = Index + 1
        ReDim Preserve GetZList(Index - 1)

        ZList = GetZList.Clone

        ' A gap shorter than DivideHeight pushes the upper height to exactly DivideHeight above
        ' the lower one. A height that then falls below its pushed neighbour is set equal to it,
        ' and the next RejectSame merges the two. Example with DivideHeight 0.002: 0, 0.5, 0.501,
        ' 3 becomes 0, 0.5, 0.502, 3, returned as 3, 0.502, 0.5, 0.
        For i = 1 To UBound(ZList)
            If ZList(i) - ZList(i - 1) > 0 And ZList(i) - ZList(i - 1) < DivideHeight Then
                ZList(i) = ZList(i - 1) + DivideHeight
            ElseIf ZList(i) - ZList(i - 1) < 0 Then
                ZList(i) = ZList(i - 1)
            End If
        Next

        ZList = Maths.Array.RejectSame(ZList, 0.00005)
        ' The list is sorted high to low so GetDivideSolid walks the slices from the top down.
        Maths.Array.MaxtoMin(ZList)

        Return ZList


    End Function


#End Region


End Class
