Imports System.Math
Imports Entity
Imports BeamData

''' <summary>
''' 横断面/立面 箍筋布置 上腋角 或 上腋角
''' </summary>
Public Class SpreadLowLow
    ''' <summary>
    ''' 截面上左右分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInWebXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        ' BoxNum comes from the first base point only, so every entry of BasePt is taken to
        ' have the same number of boxes, and an empty BasePt list throws here.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInWebXBar = New List(Of BarGroup)
        ' The loop runs 0 To BoxNum inclusive, which gives one group per web and BoxNum + 1
        ' groups in all. For example, BoxNum = 2 makes groups for webs 0, 1 and 2, so each web
        ' point list must hold at least BoxNum + 1 entries.
        For i = 0 To BoxNum
            ' PL1 collects the left point of web i and PL2 the right point, one each per base
            ' point along the span. Both lists keep BasePt's order, so index j pairs the two
            ' sides at the same station.
            Dim PL1, PL2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1
                Dim pt1 As New Point, pt2 As New Point

                ' The 水平并列 setting of TheDouble switches both sides to the ...Pt2 lists. Left
                ' and right then always come from the same family of points.
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt(j).WebLeftMaxPt2(i).Pt
                Else
                    pt1.Pt = BasePt(j).WebLeftMaxPt(i).Pt
                End If

                ' Mile is set from X0 so that each cross-section point carries its position
                ' along the span.
                pt1.Mile = BasePt(j).X0
                PL1.Add(pt1)

                pt2 = New Point
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt2.Pt = BasePt(j).WebRightMaxPt2(i).Pt
                Else
                    pt2.Pt = BasePt(j).WebRightMaxPt(i).Pt
                End If

                pt2.Mile = BasePt(j).X0
                PL2.Add(pt2)
            Next

            ' A fresh SpreadXBar is made for every web, so the settings and results of one web
            ' never carry into the next.
            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both end lines are included and the bars are averaged between them. No boundary
            ' lists are passed to GetPLines.
            GX.IncludeZi = True : GX.IncludeZj = True
            GX.AlignMode = Alignment.Average

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(PL1, PL2, Nothing, Nothing)
            ' CenterZ0 is read only after GetPLines has run, since AlignCenterBaseLineDZ is
            ' queried from the same spreader that produced Pline0.
            BarGroup.CenterZ0 = GX.AlignCenterBaseLineDZ
            GetInWebXBar.Add(BarGroup)
        Next
    End Function

    ''' <summary>
    ''' 左右倒角中间分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInBoxXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInBoxXBar = New List(Of BarGroup)
        ' One group is made per cell. Cell i spans from the right point of web i to the left
        ' point of web i + 1. For example, BoxNum = 2 gives cells 0 and 1, bounded by webs
        ' (0,1) and (1,2).
        For i = 0 To BoxNum - 1
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1
                Dim pt1 As New Point, pt2 As New Point
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt(j).WebLeftMaxPt(i + 1).Pt
                End If
                pt1.Mile = BasePt(j).X0
                pt2.Mile = BasePt(j).X0
                Pl1.Add(pt1)
                Pl2.Add(pt2)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both end lines are excluded, the bars are centred between them and MinSpace is
            ' set to 0.04. Pl1 and Pl2 are passed again as the two boundary lists.
            GX.IncludeZi = False : GX.IncludeZj = False
            GX.AlignMode = Alignment.Middle
            GX.MinSpace = 0.04

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Pl1, Pl2)
            BarGroup.CenterZ0 = GX.AlignCenterBaseLineDZ
            GetInBoxXBar.Add(BarGroup)
        Next
    End Function
End Class

Public Class SpreadLowTop
    ''' <summary>
    ''' 左右倒角(上腋角)中间分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInBoxXBar(ByVal BaseSpread As List(Of BarGroup), ByVal BasePt0 As List(Of BasePtXbar), ByVal BasePt As List(Of BasePtXbar), ByVal DataBar As Data, ByVal Cross As List(Of Line),
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInBoxXBar = New List(Of BarGroup)
        ' The choice of point family follows BaseSpread(0).Bar rather than DataBar, so the
        ' split lines match the group passed in as BaseSpread.
        Dim Bar As Data = BaseSpread(0).Bar
        ' The first loop builds, for each cell, a group running from the left chamfer to the
        ' cell's mid line. The second loop builds the mid line to right chamfer groups. The
        ' result therefore holds 2 × BoxNum groups: all left halves first, then all right
        ' halves.
        For i = 0 To BoxNum - 1 'i表箱室
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1 'j表节点
                Dim pt1 As New Point, pt2 As New Point
                If Bar.TheDouble = DoubleBarIndex.水平并列 Then
                    ' BasePt0 supplies the web points while BasePt supplies the mileage and
                    ' chamfer points. Both are indexed by the same j, so BasePt0 needs at
                    ' least as many entries as BasePt.
                    pt1.Pt = BasePt0(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt0(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt(i + 1).Pt
                End If
                Dim pt As New Point
                pt.Mile = BasePt(j).X0
                ' The mid line is the average of the two web points, then shifted in x by
                ' BaseSpread(i).CenterZ0. For example, x values 1.0 and 3.0 give 2.0, and with
                ' CenterZ0 = 0.05 the result is 2.05. BaseSpread must hold at least BoxNum
                ' groups.
                pt.Pt(0) = (pt1.Pt(0) + pt2.Pt(0)) / 2
                pt.Pt(1) = (pt1.Pt(1) + pt2.Pt(1)) / 2
                pt.Pt(0) = pt.Pt(0) + BaseSpread(i).CenterZ0

                Dim pt3 As New Point
                pt3.Mile = BasePt(j).X0
                ' The start line of the left half is the cell's LeftCharmferPt1 point at each
                ' station.
                pt3.Pt = BasePt(j).LeftCharmferPt1(i).Pt
                Pl1.Add(pt3)
                Pl2.Add(pt)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Zi at the chamfer is excluded and Zj at the shifted mid line is included. Bars
            ' align Right, with Pl1 as the only boundary. CenterZ0 is never set on these
            ' groups.
            GX.IncludeZi = False : GX.IncludeZj = True
            GX.MinSpace = 0.04
            GX.AlignMode = Alignment.Right

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Pl1, Nothing)
            GetInBoxXBar.Add(BarGroup)
        Next
        ' This loop mirrors the first one. The same shifted mid line now becomes the start
        ' list, and the end list is the cell's RightCharmferPt1.
        For i = 0 To BoxNum - 1 'i表箱室
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1 'j表节点
                Dim pt1 As New Point, pt2 As New Point
                If Bar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt0(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt0(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt(i + 1).Pt
                End If
                Dim pt As New Point
                pt.Mile = BasePt(j).X0
                pt.Pt(0) = (pt1.Pt(0) + pt2.Pt(0)) / 2
                pt.Pt(1) = (pt1.Pt(1) + pt2.Pt(1)) / 2
                pt.Pt(0) = pt.Pt(0) + BaseSpread(i).CenterZ0

                Dim pt3 As New Point
                pt3.Mile = BasePt(j).X0
                pt3.Pt = BasePt(j).RightCharmferPt1(i).Pt
                Pl1.Add(pt)
                Pl2.Add(pt3)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both ends are excluded here. The mid line is Zi of this group, while it was the
            ' included Zj of the matching left-half group. Bars align Left, with Pl2 as the
            ' only boundary.
            GX.IncludeZi = False : GX.IncludeZj = False
            GX.AlignMode = Alignment.Left
            GX.MinSpace = 0.04

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Nothing, Pl2)
            GetInBoxXBar.Add(BarGroup)
        Next
    End Function
End Class

Public Class SpreadTopLow
    ''' <summary>
    ''' 布置左右悬臂部分钢筋
    ''' </summary>
    Public Shared Function GetArmXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)
        ' BoxNum is used only to pick the last web for the right cantilever, because webs are
        ' numbered 0 To BoxNum.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        '左侧布置
        GetArmXBar = New List(Of BarGroup)

        ' The left arm runs from LeftArmSidePt at the outer edge to WebLeftPt1(0) on the first
        ' web, one pair per station.
        Dim PL1, PL2 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt1 As New Point, pt2 As New Point
            pt1.Pt = BasePt(j).LeftArmSidePt
            pt1.Mile = BasePt(j).X0
            PL1.Add(pt1)

            pt2.Pt = BasePt(j).WebLeftPt1(0).Pt
            pt2.Mile = BasePt(j).X0
            PL2.Add(pt2)
        Next

        Dim GX As New SpreadXBar(DataBar, Edge, Cross)
        GX.IncludeZi = False
        GX.IncludeZj = False
        GX.AlignMode = Alignment.Right

        Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
        ' After GetPLines, an extra pline built from GX.LeftBasePoints is appended. The group
        ' therefore holds one more pline than GetPLines returned, and LeftBasePoints must be
        ' read after GetPLines has run.
        BarGroup.Pline0 = GX.GetPLines(PL1, PL2, PL1, Nothing)
        Dim pline3 As Pline = GX.BuildPline(GX.LeftBasePoints)
        BarGroup.Pline0.Add(pline3)
        GetArmXBar.Add(BarGroup)

        '右侧布置
        Dim PL3, PL4 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt3 As New Point
            ' WebRightPt1(BoxNum) is the last web's point, so the right arm starts there and
            ' ends at RightArmSidePt.
            pt3.Pt = BasePt(j).WebRightPt1(BoxNum).Pt
            pt3.Mile = BasePt(j).X0
            PL3.Add(pt3)

            Dim pt4 As New Point
            pt4.Pt = BasePt(j).RightArmSidePt
            pt4.Mile = BasePt(j).X0
            PL4.Add(pt4)
        Next

        Dim GX1 As New SpreadXBar(DataBar, Edge, Cross)
        GX1.IncludeZi = False
        GX1.IncludeZj = False
        GX1.AlignMode = Alignment.Left
        Dim BarGroup1 As New BarGroup(DataBar, Edge.Datas.MySys)
        ' This mirrors the left arm: Left alignment, PL4 as the only boundary, and the extra
        ' pline taken from RightBasePoints.
        BarGroup1.Pline0 = GX1.GetPLines(PL3, PL4, Nothing, PL4)
        Dim pline4 As Pline = GX1.BuildPline(GX1.RightBasePoints)
        BarGroup1.Pline0.Add(pline4)
        GetArmXBar.Add(BarGroup1)
    End Function
End Class

Public Class SpreadTopTop
    ''' <summary>
    ''' 布置左右悬臂部分钢筋
    ''' </summary>
    Public Shared Function GetArmXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide, ByVal InWebBarDouble As Boolean) As List(Of BarGroup)
        ' Unlike SpreadTopLow, the inner end of each arm comes from the web Max points rather
        ' than WebLeftPt1 or WebRightPt1.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        '左侧布置
        GetArmXBar = New List(Of BarGroup)

        Dim PL1, PL2 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt1 As New Point, pt2 As New Point
            pt1.Pt = BasePt(j).LeftArmSidePt
            pt1.Mile = BasePt(j).X0
            PL1.Add(pt1)

            ' The caller's InWebBarDouble flag, not DataBar.TheDouble, picks between
            ' WebLeftMaxPt2 and WebLeftMaxPt.
            If InWebBarDouble Then
                pt2.Pt = BasePt(j).WebLeftMaxPt2(0).Pt
            Else
                pt2.Pt = BasePt(j).WebLeftMaxPt(0).Pt
            End If
            pt2.Mile = BasePt(j).X0
            PL2.Add(pt2)
        Next

        Dim GX As New SpreadXBar(DataBar, Edge, Cross)
        GX.IncludeZi = False
        GX.IncludeZj = False
        GX.AlignMode = Alignment.Right

        Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
        ' As with the left arm in SpreadTopLow, PL1 is the only boundary. The LeftBasePoints
        ' pline is appended only after GetPLines has filled those points.
        BarGroup.Pline0 = GX.GetPLines(PL1, PL2, PL1, Nothing)
        Dim pline3 As Pline = GX.BuildPline(GX.LeftBasePoints)
        BarGroup.Pline0.Add(pline3)
        GetArmXBar.Add(BarGroup)

        '右侧布置
        Dim PL3, PL4 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt3 As New Point

            ' The same flag chooses the right-side point of the last web, index BoxNum.
            If InWebBarDouble Then
                pt3.Pt = BasePt(j).WebRightMaxPt2(BoxNum).Pt
            Else
                pt3.Pt = BasePt(j).WebRightMaxPt(BoxNum).Pt
            End If

            pt3.Mile = BasePt(j).X0
            PL3.Add(pt3)

            Dim pt4 As New Point
            pt4.Pt = BasePt(j).RightArmSidePt
            pt4.Mile = BasePt(j).X0
            PL4.Add(pt4)
        Next

        Dim GX1 As New SpreadXBar(DataBar, Edge, Cross)
        GX1.IncludeZi = False
        GX1.IncludeZj = False
        GX1.AlignMode = Alignment.Left
        Dim BarGroup1 As New BarGroup(DataBar, Edge.Datas.MySys)
        BarGroup1.Pline0 = GX1.GetPLines(PL3, PL4, Nothing, PL4)

        ' The pline from RightBasePoints is added after GetPLines, so this group also holds
        ' one extra pline.
        Dim pline4 As Pline = GX1.BuildPline(GX1.RightBasePoints)
        BarGroup1.Pline0.Add(pline4)
        GetArmXBar.Add(BarGroup1)
    End Function
End Class
