Imports BeamData
Imports DataIO
Imports Entity

''' <summary>
''' 一、支架上层与底层梁体交汇截面
''' </summary>
Public Class BasePtTopDeckLow
    Inherits BasePtLowDeckTop
    Sub New(ByVal X0 As Double, ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As OutLine, ByVal InLine As InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub

    ''' <summary>
    ''' 计算节点Dx
    ''' </summary>
    ''' <param name="BoxId"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overrides ReadOnly Property LeftDX(ByVal BoxId As Double) As Double
        Get
            ' Both branches return the top section's SideDX, so box 0 and every inner box get the
            ' same left X offset.
            If BoxId = 0 Then
                Return InLine.TopSec.SideDX
            Else
                Return InLine.TopSec.SideDX
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LeftDY(ByVal BoxId As Double) As Double
        Get
            ' As with LeftDX, the outermost box 0 and the other boxes share the top section's
            ' SideDY.
            If BoxId = 0 Then
                Return InLine.TopSec.SideDY
            Else
                Return InLine.TopSec.SideDY
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property RightDX(ByVal BoxId As Double) As Double
        Get
            ' Box BoxNum - 1 is the rightmost box; here it gets the same TopSec.SideDX as the
            ' others.
            If BoxId = BoxNum - 1 Then
                Return InLine.TopSec.SideDX
            Else
                Return InLine.TopSec.SideDX
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property RightDY(ByVal BoxId As Double) As Double
        Get
            ' Every BoxId, including the rightmost box BoxNum - 1, gets TopSec.SideDY.
            If BoxId = BoxNum - 1 Then
                Return InLine.TopSec.SideDY
            Else
                Return InLine.TopSec.SideDY
            End If
        End Get
    End Property

    ''' <summary>
    ''' 腹板X杆件
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property InWebXbar() As Data()
        Get
            ' Web X bars for this section come from the TopLowXBars set, picked through
            ' Data.GetSectionBars for Beam at mileage X0.
            Return Data.GetSectionBars(Beam, Bars.XBar.TopLowXBars, X0)
        End Get
    End Property

    ''' <summary>
    ''' Z杆件
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Zbar() As Data()
        Get
            ' Z bars for this section come from the TopLowZBar set, picked for Beam at X0.
            Return Data.GetSectionBars(Beam, Bars.Zbar.TopLowZBar, X0)
        End Get
    End Property

    ''' <summary>
    ''' 获得各点的基本交点参考
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub GetBasePt()
        '获得木垛倒角外侧点位
        Me.FirstBaseOffset = ComputeWebBaseOffset()
        ' The offsets are set first because BuildWebBasePoints passes FirstBaseOffset to every web
        ' side line, both in GetWebPt and in its own loop; the chamfer and arm points are computed
        ' afterwards.
        Me.SecondBaseOffset = ComputeAdjustedBaseOffset()

        '计算腹板内侧的客车线交点
        Call BuildWebBasePoints()

        ' 计算基本倒角参考点
        Call GetCharmferPt()

        '计算端部节点参考点
        Call GetArmSidePt()
    End Sub

    ''' <summary>
    ''' 获得端部节点
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetArmSidePt()
        '获得底板与腹板交汇点客车线
        Dim xDonutCenterLine As Pline = DonutLine.GetLeftArmLowDonutLine(Bars, OutLine)
        ' The left and right arm lines are the lower-layer arm lines of OutLine. CenterToSide is
        ' read from the first TopTopXBar entry, so that set must hold at least one bar or the
        ' index fails.
        Dim RightxDonutCenterLine As Pline = DonutLine.GetRightArmLowDonutLine(Bars, OutLine)

        '中心到侧边的长度
        Dim CenterToSide As Double = Bars.XBar.TopTopXBar(0).StartLineCenterToSide

        '求端部节点
        GetArmSidePt(CenterToSide, OutLine, xDonutCenterLine, RightxDonutCenterLine)
    End Sub

    ''' <summary>
    ''' 获得腹板客车线
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' Web 0 keeps its center line unshifted. Inner webs move left by WebD/2 and the last web
        ' (WebId = BoxNum) moves left by the full WebD. The line is then moved back right by
        ' CenterToSide. For an inner web with WebD 0.6 and CenterToSide 0.05, the net shift is
        ' 0.30 - 0.05 = 0.25 to the left of the center line.
        Dim CenterLine As Entity.Line = InLine.WebCenterLine(WebId)

        If WebId = InLine.BoxNum Then
            CenterLine = OffSet.OffsetAtLeft((CenterLine), WebD)
        ElseIf WebId > 0 Then
            CenterLine = OffSet.OffsetAtLeft((CenterLine), WebD / 2)
        End If

        'donut矩形主筋定位线
        Dim Line As Entity.Line = OffSet.OffsetAtRight((CenterLine), CenterToSide) '腾空区域位置定位线
        ' When the offset gives Nothing, Nothing is returned as is. A real line is lengthened by
        ' 10 at each end so that it can reach intersections lying beyond its original ends.
        If Line IsNot Nothing Then
            Line = Line.Extend(10, 10)
        End If

        Return Line
    End Function

    ''' <summary>
    ''' 获得腹板客车线
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' This mirrors the left line. The last web keeps its center line, web 0 moves right by
        ' WebD and inner webs move right by WebD/2, then the line is moved back left by
        ' CenterToSide.
        Dim CenterLine As Entity.Line = InLine.WebCenterLine(WebId)
        If WebId = 0 Then
            CenterLine = OffSet.OffsetAtRight((CenterLine), WebD)
        ElseIf WebId < InLine.BoxNum Then
            CenterLine = OffSet.OffsetAtRight((CenterLine), WebD / 2)
        End If

        'donut矩形主筋定位线
        Dim Line As Entity.Line = OffSet.OffsetAtLeft((CenterLine), CenterToSide) '腾空区域位置定位线
        If Line IsNot Nothing Then
            Line = Line.Extend(10, 10)
        End If

        Return Line
    End Function

    ''' <summary>
    ''' 计算腹板内侧的客车线交点
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overrides Sub BuildWebBasePoints()
        ' There is one slot per web, indices 0 to BoxNum, because BoxNum boxes are bounded by
        ' BoxNum + 1 webs. Only WebLeftPt1 and WebRightPt1 are filled below.
        ReDim WebLeftPt1(BoxNum)
        ReDim WebRightPt1(BoxNum)
        ReDim WebLeftPt2(BoxNum)
        ReDim WebRightPt2(BoxNum)

        Dim i As Integer

        '客车线交点
        Dim xDonutCenterLine As Pline
        Dim LeftSide As Entity.Line

        '获得底层顶板和腹板客车线交点
        Dim LowWebLeftPt() As Point = Nothing
        ' GetWebPt finds where each web side meets the chamfer lines of a section rebuilt with
        ' mid-span web widths. Only the Y values of those points are used below, as heights of
        ' horizontal lines.
        Dim LowWebRightPt() As Point = Nothing
        '获扩大翼缘板客车线交点
        Call GetWebPt(LowWebLeftPt, LowWebRightPt)

        '腹板客车线交点
        For i = 0 To BoxNum
            WebLeftPt1(i) = New Point
            WebRightPt1(i) = New Point

            ' Here the web widths are this section's own WebH values, while GetWebPt used the
            ' mid-span widths. Both use the same FirstBaseOffset.
            LeftSide = GetWebLeftDonutLine(i, InLine.WebSec(i).WebH, FirstBaseOffset)  '获得腹板左侧客车线
            Dim RightSide As Entity.Line = GetWebRightDonutLine(i, InLine.WebSec(i).WebH, FirstBaseOffset) '获得腹板右侧客车线

            Dim RightxDonutCenterLine As Pline
            ' GetWebPt fills no left point for web 0 and no right point for web BoxNum, so those
            ' outer sides use the arm lines instead. With BoxNum = 2: web 0 uses the left arm line
            ' plus a horizontal at LowWebRightPt(0).Y; web 1 uses two horizontals; web 2 uses a
            ' horizontal at LowWebLeftPt(2).Y plus the right arm line.
            If i = 0 Then
                xDonutCenterLine = DonutLine.GetLeftArmLowDonutLine(Bars, OutLine) 'X杆件中心线
                RightxDonutCenterLine = Line.GetHLine(LowWebRightPt(i).Pt(1)).ToPline '右侧的X杆件中心
            ElseIf i = BoxNum Then
                xDonutCenterLine = Line.GetHLine(LowWebLeftPt(i).Pt(1)).ToPline 'X杆件中心线
                RightxDonutCenterLine = DonutLine.GetRightArmLowDonutLine(Bars, OutLine)
            Else
                xDonutCenterLine = Line.GetHLine(LowWebLeftPt(i).Pt(1)).ToPline 'X杆件中心线
                RightxDonutCenterLine = Line.GetHLine(LowWebRightPt(i).Pt(1)).ToPline '右侧的X杆件中心
            End If

            ' These per-web points are what BasePtWeb.GetBasePt reads as WebLeftPt1(WebId) and
            ' WebRightPt1(WebId).
            WebLeftPt1(i).Pt = Cross.GetIntersection(xDonutCenterLine, LeftSide) 'X杆件中心线
            WebRightPt1(i).Pt = Cross.GetIntersection(RightxDonutCenterLine, RightSide)
        Next
    End Sub


    ''' <summary>
    ''' 计算腹板内侧的客车线交点,整个截面只计算一次
    ''' </summary>
    ''' <param name="WebLeftPt"></param>
    ''' <param name="WebRightPt"></param>
    ''' <remarks></remarks>
    Private Sub GetWebPt(ByRef WebLeftPt() As Point, ByRef WebRightPt() As Point)
        ' The caller's arrays are replaced here through ByRef, with one Point per web.
        ReDim WebLeftPt(BoxNum)
        ReDim WebRightPt(BoxNum)

        Dim i As Integer
        Dim LeftSide As Entity.Line
        Dim RightSide As Entity.Line


        Dim xDonutCenterLine As Pline
        Dim xDonutCenterLine1 As Pline

        Dim DeckSec As New DeckSecData
        ' WebSec starts as Nothing and is filled by GetMidSpanSec together with DeckSec for X0.
        ' The loop below indexes it, so it must come back with at least one entry.
        Dim WebSec As List(Of WebSec) = Nothing
        '获得扩大位置D
        Edge.Datas.GetMidSpanSec(Me.X0, Edge, DeckSec, WebSec)

        '将腹板截面换成所获腹板截面
        Dim SecWebSec As New List(Of BeamData.WebSec)
        ' Mid-span widths are mapped onto webs as follows. Web 0 takes the first entry and the
        ' last web takes the last entry. Inner webs take entry 1 when there are more than two
        ' entries, otherwise entry 0. With widths [a, b, c], webs 0, 1 and 2 of a two-box section
        ' get a, b and c; with [a, c] the middle web gets a.
        For m As Integer = 0 To BoxNum
            Dim JWebSec As New BeamData.WebSec
            ' All other web data come from this section's InLine; only WebH is replaced.
            JWebSec = InLine.WebSec(m).Copy
            If m = 0 Then
                JWebSec.WebH = WebSec(0).WebH
            ElseIf m = BoxNum Then
                JWebSec.WebH = WebSec(WebSec.Count - 1).WebH
            Else
                If WebSec.Count > 2 Then
                    JWebSec.WebH = WebSec(1).WebH
                Else
                    JWebSec.WebH = WebSec(0).WebH
                End If
            End If
            SecWebSec.Add(JWebSec)
        Next
        ' The rebuilt section combines OutLine, the mid-span deck, this section's LowSec and the
        ' adjusted webs. GetInPLines runs before SecInLine is handed to the chamfer-line methods.
        Dim SecInLine As New BeamData.InLine(OutLine, DeckSec, InLine.LowSec, SecWebSec)
        '腹板位置计算
        SecInLine.GetInPLines()

        '底层顶板与腹板交汇点
        For i = 0 To BoxNum
            WebLeftPt(i) = New Point
            WebRightPt(i) = New Point

            LeftSide = GetWebLeftDonutLine(i, SecWebSec(i).WebH, FirstBaseOffset)  '获得腹板左侧客车线
            RightSide = GetWebRightDonutLine(i, SecWebSec(i).WebH, FirstBaseOffset) '获得腹板右侧客车线
            ' The chamfer on a web's left belongs to box i - 1 and the one on its right belongs to
            ' box i. So web 0 gets no left point and web BoxNum gets no right point; those entries
            ' stay as new Points.
            If i > 0 Then
                xDonutCenterLine = GetRightCharmferDonutLine(i - 1, SecInLine)  '获得右侧倒角客车线
                WebLeftPt(i).Pt = Cross.GetIntersection(xDonutCenterLine, LeftSide)
            End If

            If i < BoxNum Then
                xDonutCenterLine1 = GetLeftCharmferDonutLine(i, SecInLine) '获得左侧倒角客车线
                WebRightPt(i).Pt = Cross.GetIntersection(xDonutCenterLine1, RightSide)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 获得端部节点
    ''' </summary>
    ''' <param name="CenterToSide"></param>
    ''' <param name="OutLine"></param>
    ''' <remarks></remarks>
    Public Sub GetArmSidePt(ByVal CenterToSide As Double, ByVal OutLine As OutLine, ByVal LeftArmXBarDonutLine As Pline, ByVal RightArmXBarDonutLine As Pline)
        '端点延长线
        Dim ArmRefLine As New Entity.Line

        ' A vertical line from y = -100 to 100 is placed CenterToSide inside the left edge. With
        ' LeftL 8 and CenterToSide 0.05 it sits at x = -7.95, and its crossing with the left arm
        ' line gives LeftArmSidePt.
        ArmRefLine.Pt1(0) = -OutLine.OutSec.LeftL + CenterToSide
        ArmRefLine.Pt1(1) = -100
        ArmRefLine.Pt2(0) = ArmRefLine.Pt1(0)
        ArmRefLine.Pt2(1) = 100
        LeftArmSidePt = Cross.GetIntersection(LeftArmXBarDonutLine, ArmRefLine)

        ' The same line object is reused for the right side, at x = RightL - CenterToSide.
        ArmRefLine.Pt1(0) = OutLine.OutSec.RightL - CenterToSide
        ArmRefLine.Pt1(1) = -100
        ArmRefLine.Pt2(0) = ArmRefLine.Pt1(0)
        ArmRefLine.Pt2(1) = 100
        RightArmSidePt = Cross.GetIntersection(RightArmXBarDonutLine, ArmRefLine)
    End Sub

    ''' <summary>
    ''' 获取中间腹板中间点Donut线
    ''' </summary>
    ''' <param name="BoxId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetBoxMidDonutLine(ByVal BoxId As Integer) As Line
        ' The mid-box line is taken from this section's own InLine, not from the mid-span section
        ' built in GetWebPt.
        Dim Line As Line = DonutLine.GetBoxMidTopDonutLine(BoxId, Bars, InLine)

        Return Line
    End Function

    ''' <summary>
    ''' 获取左侧倒角Donut线
    ''' </summary>
    ''' <param name="BoxID"></param>
    ''' <param name="SecInLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetLeftCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As InLine) As Pline
        ' The chamfer line is taken from the InLine passed in, so GetWebPt gets the mid-span
        ' geometry rather than this section's.
        Dim xDonutCenterLine As Pline = DonutLine.GetBoxLeftTopChamferDonutLine(BoxID, Bars, SecInLine)

        Return xDonutCenterLine
    End Function

    ''' <summary>
    ''' 获取右侧倒角Donut线
    ''' </summary>
    ''' <param name="BoxID"></param>
    ''' <param name="SecInLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetRightCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As InLine) As Pline
        ' This is the counterpart for the right chamfer of box BoxID, also read from the given
        ' SecInLine.
        Dim xDonutCenterLine As Pline = DonutLine.GetBoxRightTopChamferDonutLine(BoxID, Bars, SecInLine)

        Return xDonutCenterLine
    End Function
End Class

''' <summary>
''' 二、支架上层与上层梁体交汇截面
''' </summary>
Public Class BasePtTopDeckTop
    Inherits BasePtLowDeckLow
    ''' <summary>
    ''' The class adds no state of its own; every argument is passed to the base constructor.
    ''' </summary>
    Sub New(ByVal X0 As Double, ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As OutLine, ByVal InLine As InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub

    ''' <summary>
    ''' Z杆件
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Zbar() As Data()
        Get
            ' Z bars for this section come from the TopTopZBar set.
            Return Data.GetSectionBars(Beam, Bars.Zbar.TopTopZBar, X0)
        End Get
    End Property

    Public Overrides ReadOnly Property InWebXbar() As Data()
        Get
            ' Web X bars come from the TopTopInWebXBar set rather than TopLowXBars.
            Return Data.GetSectionBars(Beam, Bars.XBar.TopTopInWebXBar, X0)
        End Get
    End Property

    ''' <summary>
    ''' 获得各点的基本交点参考
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub GetBasePt()
        '获得木垛倒角外侧点位
        Me.FirstBaseOffset = ComputeWebBaseOffset()
        ' The offsets are set before the web points are built. After that, inner hoop points are
        ' computed instead of chamfer points, and the arm points come last.
        Me.SecondBaseOffset = ComputeAdjustedBaseOffset()

        '计算腹板内侧的客车线交点
        Call BuildWebBasePoints()

        '计算内侧箍筋参考点
        Call GetInHoopPt()

        '计算端部节点参考点
        Call GetArmSidePt()


    End Sub

    ''' <summary>
    ''' 获得腹板客车线
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' The geometry matches BasePtTopDeckLow.GetWebLeftDonutLine: inner webs shift by WebD/2,
        ' the last web by WebD, then the line comes back by CenterToSide and is lengthened by 10
        ' at each end.
        Dim CenterLine As Entity.Line = InLine.WebCenterLine(WebId)

        If WebId = InLine.BoxNum Then
            CenterLine = OffSet.OffsetAtLeft((CenterLine), WebD)
        ElseIf WebId > 0 Then
            CenterLine = OffSet.OffsetAtLeft((CenterLine), WebD / 2)
        End If

        'donut矩形主筋定位线
        Dim Line As Entity.Line = OffSet.OffsetAtRight((CenterLine), CenterToSide) '腾空区域位置定位线
        If Line IsNot Nothing Then
            Line = Line.Extend(10, 10)
        End If

        Return Line
    End Function

    ''' <summary>
    ''' 获得腹板客车线
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' This mirrors the left line, with web 0 shifted by the full WebD and the last web left on
        ' its center line.
        Dim CenterLine As Entity.Line = InLine.WebCenterLine(WebId)
        If WebId = 0 Then
            CenterLine = OffSet.OffsetAtRight((CenterLine), WebD)
        ElseIf WebId < InLine.BoxNum Then
            CenterLine = OffSet.OffsetAtRight((CenterLine), WebD / 2)
        End If

        'donut矩形主筋定位线
        Dim Line As Entity.Line = OffSet.OffsetAtLeft((CenterLine), CenterToSide) '腾空区域位置定位线
        If Line IsNot Nothing Then
            Line = Line.Extend(10, 10)
        End If

        Return Line
    End Function

    ''' <summary>
    ''' 获得Donut线
    ''' </summary>
    ''' <returns>Donut线</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetDonutLine() As Pline
        ' The local variable named DonutLine is an OutDonutLine built from OutLine and Bars; it
        ' hides the DonutLine type used elsewhere in this file.
        Dim DonutLine As New Bar.OutDonutLine(OutLine, Bars)

        Return DonutLine.GetTopTopDonutLine()
    End Function

    ''' <summary>
    ''' 获得端部节点
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetArmSidePt()
        '获得Donut线
        Dim xDonutCenterLine As Pline = GetDonutLine()
        ' One top-top line serves both sides, so both arm points lie on the same line and differ
        ' only by their vertical reference lines.
        Dim RightxDonutCenterLine As Pline = xDonutCenterLine

        '中心到侧边的长度
        Dim CenterToSide As Double = Bars.XBar.TopTopXBar(0).StartLineCenterToSide

        '求端部节点
        GetArmSidePt(CenterToSide, OutLine, xDonutCenterLine, RightxDonutCenterLine)
    End Sub

    ''' <summary>
    ''' 与底板客车线相交
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="LeftSide"></param>
    ''' <param name="xDonutCenterLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overrides Function IntersectLeftWeb(ByVal i As Integer, ByVal LeftSide As Entity.Line, ByVal xDonutCenterLine As Pline) As Double()
        ' The web side line is intersected directly with the given line; i does not change the
        ' result.
        Dim WebPt As Double() = Cross.GetIntersection(LeftSide, xDonutCenterLine)
        Return WebPt
    End Function

    ''' <summary>
    ''' 与底板客车线相交
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="RightSide"></param>
    ''' <param name="xDonutCenterLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overrides Function IntersectRightWeb(ByVal i As Integer, ByVal RightSide As Entity.Line, ByVal xDonutCenterLine As Pline) As Double()
        ' As on the left, the result depends only on RightSide and the given line.
        Dim WebPt As Double() = Cross.GetIntersection(RightSide, xDonutCenterLine)
        Return WebPt
    End Function


    ''' <summary>
    ''' 获得端部节点
    ''' </summary>
    ''' <param name="CenterToSide"></param>
    ''' <param name="OutLine"></param>
    ''' <remarks></remarks>
    Public Sub GetArmSidePt(ByVal CenterToSide As Double, ByVal OutLine As OutLine, ByVal LeftArmXBarDonutLine As Pline, ByVal RightArmXBarDonutLine As Pline)
        '端点延长线
        Dim ArmRefLine As New Entity.Line

        ' The vertical reference sits CenterToSide inside the left edge, as in BasePtTopDeckLow.
        ArmRefLine.Pt1(0) = -OutLine.OutSec.LeftL + CenterToSide
        ArmRefLine.Pt1(1) = -100
        ArmRefLine.Pt2(0) = ArmRefLine.Pt1(0)
        ArmRefLine.Pt2(1) = 100
        LeftArmSidePt = Cross.GetIntersection(LeftArmXBarDonutLine, ArmRefLine)

        ' The right reference is mirrored at RightL - CenterToSide and reuses the same line
        ' object.
        ArmRefLine.Pt1(0) = OutLine.OutSec.RightL - CenterToSide
        ArmRefLine.Pt1(1) = -100
        ArmRefLine.Pt2(0) = ArmRefLine.Pt1(0)
        ArmRefLine.Pt2(1) = 100
        RightArmSidePt = Cross.GetIntersection(RightArmXBarDonutLine, ArmRefLine)
    End Sub
End Class
