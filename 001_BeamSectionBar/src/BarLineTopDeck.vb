''' <summary>
''' Top-deck version of the deck bar logic. It overrides the chamfer hooks of BarLineLowDeck
''' (sizes, base lines, trim line, hook directions and chamfer bar) so the inherited chamfer
''' code works on the top chamfers. It also adds the left and right arm bars, all computed in
''' GetZBar.
''' </summary>
Public Class BarLineTopDeck
    Inherits BarLineLowDeck

    Public LeftArmTopZBar As Bar.BarLine '负弯矩上面部分纵向钢筋形状
    Public RightArmTopZBar As Bar.BarLine
    ''' <summary>
    ''' This field and the arm and armpit fields after it always hold SampleArmLowZ objects,
    ''' even when their curve is absent. DetailLine is set only when the curve exists, and
    ''' AddToDXF skips outlines without one.
    ''' </summary>
    Public LeftArmLowZBar As Bar.BarLine
    Public RightArmLowZBar As Bar.BarLine

    Public LeftArmpitArcBar As Bar.BarLine
    Public RightArmpitArcBar As Bar.BarLine
    Public LeftLowCharmferArmBar As Bar.BarLine
    Public RightLowCharmferArmBar As Bar.BarLine

    ''' <summary>
    ''' Bars and Datas are assigned again after the base constructor. Datas comes from
    ''' Edge.Datas and supplies SumL for bar selection and ScaleK for detailing.
    ''' </summary>
    Public Sub New(Bars As Bar.Bars, Edge As BeamData.PlaneSide, Xk As Double)
        MyBase.New(Bars, Edge, Xk)
        Me.Bars = Bars
        Me.Datas = Edge.Datas
    End Sub

    ''' <summary>
    ''' Box 0 uses the side chamfer size and every other box index uses the middle size; e.g.
    ''' BoxID 2 returns TopSec.MidDX. CharmferDY follows the same rule.
    ''' </summary>
    Default Public Overrides ReadOnly Property CharmferDX(BoxID As Integer) As Double
        Get
            If BoxID = 0 Then
                Return InLine.TopSec.SideDX
            Else
                Return InLine.TopSec.MidDX
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property CharmferDY(BoxID As Integer) As Double
        Get
            If BoxID = 0 Then
                Return InLine.TopSec.SideDY
            Else
                Return InLine.TopSec.MidDY
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reverses the outer top line, which swaps its left and right sides, then offsets it left
    ''' by CenterToEdge less half the bar diameter scaled by 1/1000. For example, CenterToEdge
    ''' 0.05 and Diameter 20 give 0.05 - 0.01 = 0.04.
    ''' </summary>
    Public Overrides Function GetCharmferOutTrimLine(ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim ResultLine As Entity.Pline = OutLine.TopLine.Opposite
        Return Entity.OffSet.OffsetAtLeft(ResultLine, CenterToEdge - Bar.Diameter / 2000)
    End Function

    ''' <summary>
    ''' Offsets the box's left top chamfer line to its left side by CenterToEdge, then stretches
    ''' it by the bar's start and end anchor lengths.
    ''' </summary>
    Public Overrides Function GetLeftCharmferBaseLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim ResultLine As Entity.Pline = InLine.LeftTopCharmferLine(BoxID).ToPline
        ResultLine = Entity.OffSet.OffsetAtLeft(ResultLine, CenterToEdge)
        ResultLine = ResultLine.Extend(Bar.StartAnchorLength, Bar.EndAnchorLength)
        Return ResultLine
    End Function

    ''' <summary>
    ''' Mirror of GetLeftCharmferBaseLine, using the right top chamfer line and a right-side
    ''' offset, then extended by both anchor lengths.
    ''' </summary>
    Public Overrides Function GetRightCharmferBaseLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim ResultLine As Entity.Pline = InLine.RightTopCharmferLine(BoxID).ToPline
        ResultLine = Entity.OffSet.OffsetAtRight(ResultLine, CenterToEdge)
        ResultLine = ResultLine.Extend(Bar.StartAnchorLength, Bar.EndAnchorLength)
        Return ResultLine
    End Function

    ''' <summary>
    ''' LeftCharmferHookDown is False and RightCharmferHookDown is True, the same split the left
    ''' and right arm bars use for StartHookDown and EndHookDown.
    ''' </summary>
    Public Overrides ReadOnly Property LeftCharmferHookDown As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property RightCharmferHookDown As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Looks up the TopInChamferZBar entry for this ChamferID and SumL through
    ''' Method.GetSectionBar, the same lookup used for every top-deck bar.
    ''' </summary>
    Public Overrides Function GetCharmferBar() As Bar.Data

        Return Method.GetSectionBar(Bars.Zbar.TopInChamferZBar, ChamferID, Datas.SizeData.SumL)
    End Function

    ''' <summary>
    ''' Selects each bar from Bars.Zbar by ChamferID and SumL, builds its outline and stores it.
    ''' Arm and armpit bars take their shapes from SampleArmLowZ rather than from a selected
    ''' bar. GetImpostLeftCharmferBar (the chamfer bars) runs last, after every field here is set.
    ''' </summary>
    Public Overrides Sub GetZBar(ByVal HookStyle As SystemData.HookStyle)
        ' A TopUniteZBar entry takes precedence; TopTopZBar supplies ZBar0 only when none is
        ' found for this section.
        Dim Bar As Bar.Data = Method.GetSectionBar(Bars.Zbar.TopUniteZBar, ChamferID, Datas.SizeData.SumL)
        If Bar Is Nothing Then
            Bar = Method.GetSectionBar(Bars.Zbar.TopTopZBar, ChamferID, Datas.SizeData.SumL)
        End If
        Me.ZBar0 = GetTopTopZBar(Bar)

        ' ZBar1 and both arm-top bars become Nothing when no matching bar is found, because
        ' their builders return Nothing for a Nothing bar.
        Bar = Method.GetSectionBar(Bars.Zbar.TopLowZBar, ChamferID, Datas.SizeData.SumL)


        Me.ZBar1 = GetTopLowZBar(Bar, InLine)


        Bar = Method.GetSectionBar(Bars.Zbar.LArmTopZBar, ChamferID, Datas.SizeData.SumL)
        Me.LeftArmTopZBar = GetLeftArmTopZBar(Bar)

        Bar = Method.GetSectionBar(Bars.Zbar.RArmTopZBar, ChamferID, Datas.SizeData.SumL)

        Me.RightArmTopZBar = GetRightArmTopZBar(Bar)

        Me.LeftArmLowZBar = GetLeftArmLowZBar()
        Me.LeftArmpitArcBar = GetLeftArmpitArcBar()
        Me.LeftLowCharmferArmBar = GetLeftLowCharmferArmBar()
        Me.RightArmLowZBar = GetRightArmLowZBar()
        Me.RightArmpitArcBar = GetRightArmpitArcBar()

        Me.RightLowCharmferArmBar = GetRightLowCharmferArmBar()

        Me.GetImpostLeftCharmferBar()
    End Sub

    ''' <summary>
    ''' SampleTopTopZ produces the curve, told whether any TopUniteZBar collection exists.
    ''' GetPLine(0.1) turns the curve into a polyline, and GetDetail then details it with both
    ''' flags True.
    ''' </summary>
    Private Function GetTopTopZBar(ByVal Bar As Bar.Data) As Bar.BarLine
        Dim TopFilletCurve As Shape.Curve
        Dim TopTopPline As Entity.Pline
        Dim BarLine As Bar.BarLine
        Dim ShapeGetter As New SampleTopTopZ(OutLine, Bar)
        Dim HaveTopUniteZBar As Boolean = False

        If Bars.Zbar.TopUniteZBar Is Nothing = False Then
            HaveTopUniteZBar = True
        End If

        TopFilletCurve = ShapeGetter.GetTopTopBarLine(HaveTopUniteZBar)

        TopTopPline = TopFilletCurve.GetPLine(0.1)

        BarLine = GetDetail(Bar, TopTopPline, True, True, Datas.MySys.ScaleK)

        Return BarLine
    End Function

    ''' <summary>
    ''' Builds a two-point line on the outer top profile, with y read from TopPLine at each x,
    ''' then extends, trims and offsets it. The ends are x1 = -LeftL + LeftSideDx + Offset and
    ''' x2 = -LeftL + LeftArmLength + EndAnchorLength. For example, LeftL 6, LeftSideDx 0.2,
    ''' LeftArmLength 2.5, EndAnchorLength 0.8 and Offset 0.04 give x1 = -5.76 and x2 = -2.7.
    ''' </summary>
    Private Function GetLeftArmTopZBar(ByVal Bar As Bar.Data) As Bar.BarLine
        If Bar Is Nothing Then Return Nothing

        Dim Offset As Double
        Dim LeftOutLine As Entity.Pline
        Dim TempPline As Entity.Pline
        Dim TempPoint As Entity.Point

        ' Cover plus half the outer diameter scaled by 1/1000; e.g. OutDiameter 20 and
        ' BeamNetCover 0.03 give 0.04.
        Offset = Bar.OutDiameter / 2000 + Bars.BarSet.BeamNetCover
        TempPline = New Entity.Pline

        TempPoint = New Entity.Point
        TempPoint.Pt(0) = -OutSec.LeftL + OutSec.LeftSideDx + Offset
        TempPoint.Pt(1) = OutSec.TopPLine.GetMidYFromX(TempPoint.Pt(0))
        TempPline.Pts.Add(TempPoint)

        TempPoint = New Entity.Point

        TempPoint.Pt(0) = -OutSec.LeftL + OutSec.LeftArmLength + Bar.EndAnchorLength
        TempPoint.Pt(1) = OutSec.TopPLine.GetMidYFromX(TempPoint.Pt(0))
        TempPline.Pts.Add(TempPoint)

        ' The start is stretched by a fixed 100 and the end again by EndAnchorLength. The trim
        ' against VLine below then sets where the start actually lies.
        Dim StartAnchor As Double = 100

        TempPline = TempPline.Extend(StartAnchor, Bar.EndAnchorLength)

        Dim VLine As New Entity.Line
        ' The cut line sits at x = -LeftL - LeftD0 + Offset and spans y from -1000 to 1000.
        ' TrimLeft cuts the polyline there before it is offset to its right by Offset.
        VLine.Pt1(0) = -OutSec.LeftL - OutSec.LeftD0 + Offset
        VLine.Pt1(1) = -1000
        VLine.Pt2(0) = VLine.Pt1(0)
        VLine.Pt2(1) = 1000

        LeftOutLine = Entity.GetTrim.TrimLeft(TempPline, VLine, False)
        LeftOutLine = Entity.OffSet.OffsetAtRight(LeftOutLine, Offset)

        GetLeftArmTopZBar = GetDetail(Bar, LeftOutLine, True, True, Datas.MySys.ScaleK)
    End Function

    ''' <summary>
    ''' Mirror of GetLeftArmTopZBar in x, using RightL, RightsideDx, RightArmLength and RightD0
    ''' with reversed signs. The line is trimmed with TrimRight, offset to its left, and
    ''' detailed with both flags False.
    ''' </summary>
    Private Function GetRightArmTopZBar(ByVal Bar As Bar.Data) As Bar.BarLine
        If Bar Is Nothing Then Return Nothing

        Dim Offset As Double
        Dim RightOutLine As Entity.Pline
        Dim TempPline As Entity.Pline
        Dim TempPoint As Entity.Point

        Offset = Bar.OutDiameter / 2000 + Bars.BarSet.BeamNetCover
        TempPline = New Entity.Pline


        TempPoint = New Entity.Point
        TempPoint.Pt(0) = OutSec.RightL - OutSec.RightsideDx - Offset
        TempPoint.Pt(1) = OutSec.TopPLine.GetMidYFromX(TempPoint.Pt(0))
        TempPline.Pts.Add(TempPoint)

        TempPoint = New Entity.Point
        TempPoint.Pt(0) = OutSec.RightL - OutSec.RightArmLength - Bar.EndAnchorLength
        TempPoint.Pt(1) = OutSec.TopPLine.GetMidYFromX(TempPoint.Pt(0))
        TempPline.Pts.Add(TempPoint)

        Dim StartAnchor As Double = 100

        TempPline = TempPline.Extend(StartAnchor, Bar.EndAnchorLength)


        Dim VLine As New Entity.Line
        VLine.Pt1(0) = OutSec.RightL + OutSec.RightD0 - Offset
        VLine.Pt1(1) = -1000
        VLine.Pt2(0) = VLine.Pt1(0)
        VLine.Pt2(1) = 1000

        RightOutLine = Entity.GetTrim.TrimRight(TempPline, VLine, False)
        RightOutLine = Entity.OffSet.OffsetAtLeft(RightOutLine, Offset)

        GetRightArmTopZBar = GetDetail(Bar, RightOutLine, False, False, Datas.MySys.ScaleK)
    End Function

    ''' <summary>
    ''' Each arm helper builds its own SampleArmLowZ, runs GetLeftShape or GetRightShape, and
    ''' picks one curve from it. The object itself is returned as the BarLine, with hook style,
    ''' scale and hook flags set before GetDetail.
    ''' </summary>
    Private Function GetLeftArmLowZBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetLeftShape()
        If ShapeGetter.LeftSideLowArmCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.LeftSideLowArmCurve

            ShapeGetter.ScaleK = Datas.MySys.ScaleK
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook

            ShapeGetter.StartHookDown = False
            ShapeGetter.EndHookDown = False

            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)
        End If

        Return ShapeGetter
    End Function
    ''' <summary>
    ''' Right-side helpers set StartHookDown and EndHookDown to True; the left-side ones set
    ''' them to False.
    ''' </summary>
    Private Function GetRightLowCharmferArmBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetRightShape()
        If ShapeGetter.RightLowCharmferArmCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.RightLowCharmferArmCurve

            ShapeGetter.ScaleK = Datas.MySys.ScaleK
            ShapeGetter.StartHookDown = True
            ShapeGetter.EndHookDown = True
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook

            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)
        End If
        Return ShapeGetter
    End Function
    Private Function GetRightArmLowZBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetRightShape()
        If ShapeGetter.RightSideLowArmCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.RightSideLowArmCurve

            ShapeGetter.ScaleK = Datas.MySys.ScaleK
            ShapeGetter.StartHookDown = True
            ShapeGetter.EndHookDown = True
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook
            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)

        End If
        Return ShapeGetter
    End Function

    Private Function GetLeftLowCharmferArmBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetLeftShape()
        If ShapeGetter.LeftLowCharmferArmCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.LeftLowCharmferArmCurve
            ShapeGetter.ScaleK = Datas.MySys.ScaleK
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook
            ShapeGetter.StartHookDown = False
            ShapeGetter.EndHookDown = False
            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)

        End If
        Return ShapeGetter
    End Function

    Private Function GetLeftArmpitArcBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetLeftShape()
        If ShapeGetter.LeftSideArcCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.LeftSideArcCurve

            ShapeGetter.StartHookDown = False
            ShapeGetter.EndHookDown = False
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook
            ShapeGetter.ScaleK = Datas.MySys.ScaleK

            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)
        End If
        Return ShapeGetter
    End Function

    Private Function GetRightArmpitArcBar() As Bar.BarLine
        Dim ShapeGetter As New SampleArmLowZ(OutLine, Bars)
        ShapeGetter.GetRightShape()
        If ShapeGetter.RightSideArcCurve Is Nothing = False Then
            ShapeGetter.Curve = ShapeGetter.RightSideArcCurve
            ShapeGetter.StartHookDown = True
            ShapeGetter.EndHookDown = True
            ShapeGetter.HookStyle = Bars.BarSet.DrawingHook
            ShapeGetter.ScaleK = Datas.MySys.ScaleK

            ShapeGetter.DetailLine = ShapeGetter.GetDetail(ShapeGetter.Curve)
        End If
        Return ShapeGetter
    End Function

    ''' <summary>
    ''' Joins the end points (Pt2) of the left and right top chamfer lines, box by box, into one
    ''' polyline. It then offsets that polyline by cover plus half the outer diameter, extends
    ''' it by both anchors, and details it with both flags False.
    ''' </summary>
    Public Function GetTopLowZBar(ByVal Bar As Bar.Data, InLine As BeamData.InLine) As Bar.BarLine
        If Bar Is Nothing Then Return Nothing

        Dim ResultPline As New Entity.Pline
        Dim ResultPoint As Entity.Point

        ' Makes one pass per box between adjacent webs. Three webs give i = 0 and 1 and four
        ' vertices; fewer than two webs leave the polyline empty.
        For i = 0 To InLine.WebSec.Count - 2
            Dim LeftOutLine As Entity.Pline = InLine.LeftTopCharmferLine(i).ToPline
            Dim RightOutLine As Entity.Pline = InLine.RightTopCharmferLine(i).ToPline
            ResultPoint = New Entity.Point
            ' Cloning keeps the polyline from sharing the chamfer line's coordinate array.
            ResultPoint.Pt = LeftOutLine.Pt2.Clone

            ResultPline.Pts.Add(ResultPoint)

            ResultPoint = New Entity.Point
            ResultPoint.Pt = RightOutLine.Pt2.Clone

            ResultPline.Pts.Add(ResultPoint)
        Next

        Dim Offset As Double
        Offset = Bars.BarSet.BeamNetCover + Bar.OutDiameter / 2000
        ResultPline = Entity.OffSet.OffsetAtLeft(ResultPline, Offset)
        ResultPline = ResultPline.Extend(Bar.StartAnchorLength, Bar.EndAnchorLength)
        Dim TempResult As New Bar.BarLine(Bar)
        TempResult.DetailLine = TempResult.GetDetail(ResultPline)
        Return GetDetail(Bar, ResultPline, False, False, Datas.MySys.ScaleK)
    End Function


End Class
