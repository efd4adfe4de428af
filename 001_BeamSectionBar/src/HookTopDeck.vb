Imports System.Math
Imports Entity
Imports Block
Imports Bar
Imports BeamData
Imports SystemData
Imports Shape
''' <summary>
''' 上翼板边筋
''' </summary>
''' <remarks></remarks>
Public Class HookTopDeck

    ''' <summary>
    ''' Value0 is Box 1,....
    ''' </summary>
    ''' <remarks></remarks>
    Public HookLines As BarGroup()

    ''' <summary>
    ''' 左挑
    ''' </summary>
    ''' <remarks></remarks>
    Public LeftArmHook As BarGroup

    ''' <summary>
    '''  右挑
    ''' </summary>
    ''' <remarks></remarks>
    Public RightArmHook As BarGroup

    ''' <summary>
    ''' Outer outline of the section, cached from Donut.BasePt in the constructor. Its TopLine and
    ''' OutSec dimensions bound the arm hooks and place the leader lines.
    ''' </summary>
    Friend mOutLine As OutLine

    ''' <summary>
    ''' Inner outline, cached from Donut.BasePt. It gives the per-box top lines (BoxTopPLine), the
    ''' box count and the deck thickness used by GuideInBoxHook.
    ''' </summary>
    Friend mInLine As InLine


    ''' <summary>
    ''' Section position passed to Bar.Data.GetSectionBarI, so HookBar returns the hook data that
    ''' applies at this X0.
    ''' </summary>
    Friend mX0 As Double

    ''' <summary>
    ''' Box count copied from InLine.BoxNum. It sizes HookLines and bounds the per-box loops in
    ''' GetHook and AddDXF.
    ''' </summary>
    Friend mBoxNum As Integer

    Friend Donut As XSpaceTopDeckTop

    Friend mBars As Bars

    Friend mDatas As SystemData.Datas


    ''' <summary>
    ''' X values handed to Method.GetMidPointX when GuideInBoxHook chooses where the in-box leader
    ''' stands.
    ''' </summary>
    Friend DimXi As Double()

    ''' <summary>
    ''' Caches references from Donut.BasePt, so BasePt, its Bars, outlines and Edge.Datas must
    ''' already be filled in when this object is built.
    ''' </summary>
    Sub New(ByVal Donut As XSpaceTopDeckTop, ByVal DimXi As Double())
        Me.Donut = Donut
        Me.DimXi = DimXi
        Me.mBars = Donut.BasePt.Bars
        Me.mOutLine = Donut.BasePt.OutLine
        Me.mInLine = Donut.BasePt.InLine
        Me.mBoxNum = Donut.BasePt.InLine.BoxNum
        Me.mX0 = Donut.BasePt.X0
        Me.mDatas = Donut.BasePt.Edge.Datas.MySys
    End Sub


    ''' <summary>
    ''' Evaluated anew on every read, so GetHook fetches the section hook data several times per box
    ''' instead of holding one copy.
    ''' </summary>
    Public ReadOnly Property HookBar As DataHook
        Get
            Return Bar.Data.GetSectionBarI(Donut.BasePt.Edge.Datas, mBars.HooKBar.TopHookBar, mX0)
        End Get
    End Property

    ''' <summary>
    ''' Spacing of the first TopHookBar entry. It is read without a null check, so callers reach it
    ''' only after testing TopHookBar, as GetHook and CreateHook do.
    ''' </summary>
    Public ReadOnly Property HookSpace As Double
        Get
            Return mBars.HooKBar.TopHookBar(0).SpaceY
        End Get
    End Property

    ''' <summary>
    ''' 上翼板边筋滚边线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property TopHookLine(ByVal BoxId As Integer) As Pline
        Get
            ' BoxId does not enter the result: every box, and both arm calls with 0, get the same
            ' whole top line offset to the right by the hook's StartHeadToSide.
            Return OffSet.OffsetAtRight(mOutLine.TopLine, HookBar.StartHeadToSide)
        End Get
    End Property

    ''' <summary>
    ''' 下翼板边筋滚边线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LowHookLine(ByVal BoxId As Integer) As Pline
        Get
            ' Box's own inner top line offset left by StartHeadToSide; its first and last X bound
            ' where GetHook may place that box's hooks.
            Return OffSet.OffsetAtLeft(mInLine.BoxTopPLine(BoxId), HookBar.StartHeadToSide)
        End Get
    End Property

    ''' <summary>
    ''' 左挑臂下翼板底缘边筋滚边线
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetLeftArmSiteLine() As Pline
        ' Two paths: with LeftR1 below 0.001 the arm's low line is offset directly; otherwise the
        ' side line built by OutDonutLine is offset and then cut at ArmX.
        Dim ArmX As Double, DonutLine As OutDonutLine
        Dim SiteLine As Pline
        If mOutLine.OutSec.LeftR1 < 0.001 Then
            SiteLine = mOutLine.LeftArmLowLine
            SiteLine = OffSet.OffsetAtLeft(SiteLine, HookBar.StartHeadToSide)
        Else
            DonutLine = New OutDonutLine(mOutLine, mBars)
            SiteLine = DonutLine.GetLeftSideLine()
            SiteLine = OffSet.OffsetAtLeft(SiteLine, HookBar.StartHeadToSide)
            ' The left edge lies at -LeftL, so ArmX sits LeftArmLength inside it; for example,
            ' LeftL 6.0 and LeftArmLength 2.5 give ArmX -3.5.
            ArmX = -mOutLine.OutSec.LeftL + mOutLine.OutSec.LeftArmLength
            SiteLine = GetTrim.TrimRight(SiteLine, Line.GetVLine(ArmX))
        End If
        Return SiteLine
    End Function

    ''' <summary>
    ''' 右挑臂下翼板底缘边筋滚边线
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetRightArmSiteLine() As Pline
        ' Mirror of GetLeftArmSiteLine. The lines are reversed with Opposite first, so the same
        ' OffsetAtLeft moves them to the side that matches the left arm.
        Dim DonutLine As OutDonutLine, ArmX As Double
        Dim SiteLine As Pline
        If mOutLine.OutSec.RightR1 < 0.001 Then
            SiteLine = mOutLine.RightArmLowLine.Opposite()
            SiteLine = OffSet.OffsetAtLeft(SiteLine, HookBar.StartHeadToSide)
        Else
            DonutLine = New OutDonutLine(mOutLine, mBars)
            SiteLine = DonutLine.GetRightSideLine().Opposite()
            SiteLine = OffSet.OffsetAtLeft(SiteLine, HookBar.StartHeadToSide)
            ' Mirrored cut position measured in from the right edge at RightL, e.g. RightL 6.0 and
            ' RightArmLength 2.5 give 3.5. It is trimmed on the left instead of the right.
            ArmX = mOutLine.OutSec.RightL - mOutLine.OutSec.RightArmLength
            SiteLine = GetTrim.TrimLeft(SiteLine, Line.GetVLine(ArmX))
        End If
        Return SiteLine
    End Function

    ''' <summary>
    ''' Only the first left-arm space is read; CreateHook uses the X of its drawing centres as the
    ''' XXi handed to HookSpread.RemoveSpreadXi.
    ''' </summary>
    Private Function LeftArmCenter() As List(Of Point)
        Return Donut.LeftArmSpace0(0).DrawingCenter
    End Function

    Private Function RightArmCenter() As List(Of Point)
        Return Donut.RightArmSpace0(0).DrawingCenter
    End Function

    ''' <summary>
    ''' 获取孔口钻孔点
    ''' Drill（）使用
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInboxPt() As List(Of Point)
        ' Concatenates the drawing centres of every in-box space, starting from Nothing. With no
        ' in-box spaces it returns Nothing, and CreateHook then makes no box hooks.
        Dim BoxId As Integer
        Dim InboxPts As List(Of Point) = Nothing
        For BoxId = 0 To Donut.InBoxSpace.Count - 1
            InboxPts = Point.AddArray(InboxPts,
                Donut.InBoxSpace(BoxId).DrawingCenter)
        Next
        Return InboxPts
    End Function

    ''' <summary>
    ''' 生成上翼板及挑臂边筋
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetHook(ByVal ScaleK As Double)
        ' Without top hook data nothing is built and HookLines keeps its previous value; the DXF
        ' and guide routines guard against the Nothing groups this leaves.
        If mBars.HooKBar.TopHookBar Is Nothing Then Exit Sub
        ' One group per box, indexed by BoxId; a box for which CreateHook returns Nothing keeps a
        ' Nothing entry.
        ReDim HookLines(mBoxNum - 1)

        ' Centres from all boxes are merged, so each box's CreateHook sees every opening, while
        ' Tmin and Tmax limit which positions fall to that box.
        Dim HookCenters As List(Of Point) = Me.GetInboxPt
        '上边翼边筋和端支座弯折1   
        If Not HookBar Is Nothing Then
            Dim Tmax As Double, Tmin As Double, DrawingHook As Pline
            Dim BoxId As Integer
            For BoxId = 0 To mBoxNum - 1
                DrawingHook = TopHookLine(BoxId)
                ' The box's inner top line is the lower end of each hook, and TopHookLine is the
                ' upper end.
                Dim wrongLine As Pline = LowHookLine(BoxId)
                ' The range stays half a spacing inside the ends of the low hook line, e.g. ends
                ' at X 1.00 and 5.00 with SpaceY 0.10 give Tmin 1.05 and Tmax 4.95.
                Tmin = LowHookLine(BoxId).Pt1(0) + HookBar.SpaceY / 2
                Tmax = LowHookLine(BoxId).Pt2(0) - HookBar.SpaceY / 2
                HookLines(BoxId) = Me.CreateHook(ScaleK, HookCenters, Tmin, Tmax, DrawingHook, wrongLine, HookBar)
            Next
        End If

        '左挑臂边筋1
        If Not mBars.HooKBar.LeftArmHookBar Is Nothing Then
            Dim DrawingHook As Pline = TopHookLine(0)
            '左挑臂上翼板残缺边缘
            Dim SiteHook As Pline = Me.GetLeftArmSiteLine()
            ' The left arm runs from half a spacing inside the outer edge to 0.6 of a spacing
            ' short of the first web's max point; LeftL 6.0 and HookSpace 0.1 give Tmin -5.95.
            Dim Tmin As Double = -mOutLine.OutSec.LeftL + HookSpace / 2
            Dim Tmax As Double = Donut.BasePt.WebLeftMaxPt2(0).Pt(0) - HookSpace * 0.6

            HookCenters = Me.LeftArmCenter()
            LeftArmHook = Me.CreateHook(ScaleK, HookCenters, Tmin, Tmax, DrawingHook, SiteHook, mBars.HooKBar.LeftArmHookBar(0))

        End If '左挑臂边筋1

        '右挑臂边筋1
        If Not mBars.HooKBar.RightArmHookBar Is Nothing Then
            Dim DrawingHook As Pline = TopHookLine(0)
            '右挑臂上翼板残缺边缘
            Dim SiteHook As Pline = Me.GetRightArmSiteLine()
            ' The right arm starts 0.6 of a spacing past the web point at index BoxNum and stops
            ' half a spacing inside the right edge at RightL.
            Dim Tmin As Double = Donut.BasePt.WebRightMaxPt2(mInLine.BoxNum).Pt(0) + HookSpace * 0.6
            Dim Tmax As Double = mOutLine.OutSec.RightL - HookSpace / 2
            HookCenters = Me.RightArmCenter()
            RightArmHook = Me.CreateHook(ScaleK, HookCenters, Tmin, Tmax, DrawingHook, SiteHook, mBars.HooKBar.RightArmHookBar(0))
        End If '右挑臂边筋1

    End Sub

    ''' <summary>
    ''' 导出AutoCAD文件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddDXF(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, _
    ByVal List As List)
        ' Unlike the other members this exits on a missing LowHookBar. A vertical cut at X 0 from
        ' Y -1000 to 1000 splits every bar when only one half is drawn.
        Dim BoxId As Integer
        If mBars.HooKBar.LowHookBar Is Nothing Then Exit Sub
        Dim CutLine As New Line
        CutLine.Pt1(0) = 0 : CutLine.Pt1(1) = -1000
        CutLine.Pt2(0) = 0 : CutLine.Pt2(1) = 1000
        For BoxId = 0 To mBoxNum - 1
            TrimAddBars(DrawingLeft, DrawingRight, CutLine, HookLines(BoxId), List)
        Next '每孔梁的上翼板腹板边筋

        Me.TrimAddBars(DrawingLeft, DrawingRight, CutLine, LeftArmHook, List)

        Me.TrimAddBars(DrawingLeft, DrawingRight, CutLine, RightArmHook, List)

        ' Leader lines are added after all bar outlines. Each guide routine skips groups that are
        ' Nothing itself.
        Me.GuideInBoxHook(Me.HookLines, List)

        Me.GuideLeftArmHook(LeftArmHook, List) '左挑臂边缘滚边引出线

        Me.GuideRightArmHook(RightArmHook, List)

    End Sub

    ''' <summary>
    ''' 左挑臂边筋引出线
    ''' </summary>
    ''' <param name="BarGroupHook"></param>
    ''' <remarks></remarks>
    Private Sub GuideLeftArmHook(ByVal BarGroupHook As BarGroup, ByVal List As List)
        ' The leader is drawn only when the arm group holds bar lines.
        If mBars.HooKBar.TopHookBar Is Nothing Then Exit Sub
        If BarGroupHook Is Nothing OrElse BarGroupHook.Plines Is Nothing Then Exit Sub

        Dim Hook As DataHook = mBars.HooKBar.TopHookBar(0)

        '确保有滚边弯筋,然后才注
        Dim LeftArmStartPoint As List(Of Point)
        Dim IndexLine As Line, Guide As GuideLines
        ' Array.Clone gives a new array that shares the same Pline objects.
        Dim HookPlines As Pline() = BarGroupHook.Plines.Clone

        Dim Pt1 As Point
        Dim LineGuide As Pline
        ' The index line stands one scaled text height beyond the left overhang LeftD0, and starts
        ' 2/ScaleK above the start of the top line.
        Dim X As Double = -mOutLine.OutSec.LeftL - mOutLine.OutSec.LeftD0 - _
            mDatas.SetDWG.DimTextH / mDatas.ScaleK
        Dim Ymax As Double = mOutLine.TopLine.Pt1(1) + 2.0 / mDatas.ScaleK
        IndexLine = New Line
        ' With TopFirstMark the index line runs up to the fixed Y 100; otherwise it is one scaled
        ' text height tall.
        If mBars.BarSet.IndexStyle = BarIndexStyle.TopFirstMark Then
            '序号注在下侧
            IndexLine.Pt1(0) = X : IndexLine.Pt1(1) = Ymax
            IndexLine.Pt2(0) = X : IndexLine.Pt2(1) = 100
        Else '引出线的高就是一个序号的高2400:  200 (>MinX)
            '序号注在引出线上
            IndexLine.Pt1(0) = X : IndexLine.Pt1(1) = Ymax
            IndexLine.Pt2(0) = X : IndexLine.Pt2(1) = Ymax + mDatas.SetDWG.DimTextH / mDatas.ScaleK
        End If
        '--------引出线底部
        LeftArmStartPoint = Me.LeftArmCenter()
        '----------滚边面筋线
        LineGuide = New Pline


        Pt1 = New Point
        ' The leader runs from the midpoint of the first bar, through an optional bend point, to
        ' the midpoint of the last bar.
        Pt1.Pt = HookPlines(0).GetMidPoint
        LineGuide.Pts.Add(Pt1)
        ' The bend point is added only when LeftD2 is non-zero and LeftD1 exceeds LeftD2 by more
        ' than 0.01. It lies at X = -LeftL + LeftD2, half of LeftH2 below the top line.
        If (mOutLine.OutSec.LeftD2 > 0.001) And _
        (mOutLine.OutSec.LeftD1 - mOutLine.OutSec.LeftD2 > 0.01) Then
            '下折长度大于1cm,添加下折板梁面筋
            Pt1 = New Point
            Pt1.Pt(0) = -mOutLine.OutSec.LeftL + mOutLine.OutSec.LeftD2
            Pt1.Pt(1) = mOutLine.TopLine.GetMidYFromX(Pt1.Pt(0)) - _
                mOutLine.OutSec.LeftH2 / 2.0
            LineGuide.Pts.Add(Pt1)
        End If
        Pt1 = New Point
        Pt1.Pt = HookPlines(UBound(HookPlines)).GetMidPoint
        LineGuide.Pts.Add(Pt1)

        ' Extending both ends by 10 makes sure the leader reaches the index line, and the trim
        ' then cuts it there, so its first point lands on that line and becomes BasePt.
        LineGuide = LineGuide.Extend(10, 10)
        LineGuide = GetTrim.TrimLeft(
            LineGuide, IndexLine.Extend(10, 10)
            )

        Guide = New GuideLines(mDatas.SetBar, IndexLine)

        Guide.BasePt = LineGuide.Pt1.Clone
        Guide.BarIndex = BarGroupHook.Bar.Index
        Guide.ArrowType = mDatas.SetBar.GuideArrow
        ' The text side follows the index style of the top hook data, while the index line's shape
        ' above follows mBars.BarSet.
        If Hook.BarSet.IndexStyle = BarIndexStyle.TopFirstMark Then
            Guide.TextLineSite = TextSite.Up
        Else
            Guide.TextLineSite = TextSite.Down
        End If

        Guide.AddIndexArrow = False
        Guide.AddTextLine = True
        Guide.GetGuides(HookPlines, LineGuide, mDatas.ScaleK)
        Guide.AddList(List, Nothing, mDatas)

    End Sub

    ''' <summary>
    ''' 右挑臂边筋引出线
    ''' </summary>
    ''' <param name="BarGroupHook"></param>
    ''' <remarks></remarks>
    Private Sub GuideRightArmHook(ByVal BarGroupHook As BarGroup, ByVal List As List)
        If mBars.HooKBar.LowHookBar Is Nothing Then Exit Sub
        ' The right-arm centres are only tested here: without them, or without a bar group, no
        ' leader is drawn.
        Dim LeftArmStartPoint As List(Of Point) = Me.RightArmCenter()
        If LeftArmStartPoint Is Nothing OrElse BarGroupHook Is Nothing Then Exit Sub

        Dim Hook As DataHook = mBars.HooKBar.TopHookBar(0)

        '确保有滚边弯筋,然后才注
        Dim IndexLine As Line, Guide As GuideLines
        Dim HookPlines As Pline() = Nothing
        HookPlines = BarGroupHook.Plines.Clone

        Dim Pt1 As Point
        Dim LineGuide As Pline
        Dim Ymax As Double = mOutLine.TopLine.Pt2(1) + 2.0 / mDatas.ScaleK
        IndexLine = New Line
        Dim X As Double
        If mBars.BarSet.IndexStyle = BarIndexStyle.TopFirstMark Then
            ' With TopFirstMark the index line stands two scaled text heights beyond RightD0, and
            ' one otherwise. This differs from the left arm, which always uses one.
            X = mOutLine.OutSec.RightL + mOutLine.OutSec.RightD0 + _
                2.0 * mDatas.SetDWG.DimTextH / mDatas.ScaleK
            IndexLine.Pt1(0) = X : IndexLine.Pt1(1) = Ymax
            IndexLine.Pt2(0) = X : IndexLine.Pt2(1) = 100
        Else '引出线的高就是一个序号的高2400:  200 (>MinX)
            X = mOutLine.OutSec.RightL + mOutLine.OutSec.RightD0 + _
                mDatas.SetDWG.DimTextH / mDatas.ScaleK
            IndexLine.Pt1(0) = X : IndexLine.Pt1(1) = Ymax
            IndexLine.Pt2(0) = X : IndexLine.Pt2(1) = Ymax + mDatas.SetDWG.DimTextH / mDatas.ScaleK
        End If
        '--------引出线底部

        '----------滚边面筋线
        LineGuide = New Pline

        Pt1 = New Point
        ' Points run from the last bar to the first, the reverse of the left arm. After TrimRight
        ' at the index line, Pt1 again serves as BasePt.
        Pt1.Pt = HookPlines(UBound(HookPlines)).GetMidPoint
        LineGuide.Pts.Add(Pt1)
        If (mOutLine.OutSec.RightD2 > 0.001) And _
        (mOutLine.OutSec.RightD1 - mOutLine.OutSec.RightD2 > 0.01) Then
            '下折长度大于1cm,添加下折板梁面筋
            Pt1 = New Point
            ' Mirrored bend point, RightD2 in from the right edge and half of RightH2 below the
            ' top line, under the same 0.001 and 0.01 thresholds as the left arm.
            Pt1.Pt(0) = mOutLine.OutSec.RightL - mOutLine.OutSec.RightD2
            Pt1.Pt(1) = mOutLine.TopLine.GetMidYFromX(Pt1.Pt(0)) _
                - mOutLine.OutSec.RightH2 / 2.0
            LineGuide.Pts.Add(Pt1)
        End If
        Pt1 = New Point
        Pt1.Pt = HookPlines(0).GetMidPoint
        LineGuide.Pts.Add(Pt1)

        LineGuide = LineGuide.Extend(10, 10)
        LineGuide = GetTrim.TrimRight(
            LineGuide, IndexLine.Extend(10, 10)
             )
        Guide = New GuideLines(mDatas.SetBar, IndexLine)

        Guide.BasePt = LineGuide.Pt1.Clone
        Guide.BarIndex = BarGroupHook.Bar.Index
        Guide.ArrowType = mDatas.SetBar.GuideArrow
        Guide.AddIndexArrow = False

        If Hook.BarSet.IndexStyle = BarIndexStyle.TopFirstMark Then
            Guide.TextLineSite = TextSite.Up
        Else
            Guide.TextLineSite = TextSite.Down
        End If
        Guide.AddTextLine = True

        Guide.GetGuides(HookPlines, LineGuide, mDatas.ScaleK)
        Guide.AddList(List, Nothing, mDatas)
    End Sub

    ''' <summary>
    ''' 上翼板边筋引出线
    ''' </summary>
    ''' <param name="HookLines"></param>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Public Sub GuideInBoxHook(ByVal HookLines As BarGroup(), ByVal List As List)
        If mBars.HooKBar.TopHookBar Is Nothing Then Exit Sub
        Dim GroupId As Integer, LineId As Integer
        Dim GuideSpace As Double, Hook As DataHook
        Dim GuideSite As Double(), HookPlines As Pline(), LineCount As Integer

        ' Fixed buffer of 1001 slots; copies of every box's bar lines are packed into it in box
        ' order, and LineCount starts at zero.
        HookPlines = New Pline(1000) {}
        For GroupId = 0 To UBound(HookLines)
            If Not HookLines(GroupId) Is Nothing Then
                If Not HookLines(GroupId).Plines Is Nothing Then
                    For LineId = 0 To UBound(HookLines(GroupId).Plines)
                        ' Copies keep the stored groups unchanged by the guide code.
                        HookPlines(LineCount) = HookLines(GroupId).Plines(LineId).Copy()
                        LineCount = LineCount + 1
                    Next
                End If
            End If
        Next GroupId
        If LineCount = 0 Then Exit Sub

        ' Shrinks the buffer to the bars actually found.
        ReDim Preserve HookPlines(LineCount - 1)
        GuideSite = HookPlines(LineCount - 1).GetMidPoint()
        Hook = Me.mBars.HooKBar.TopHookBar(0)

        ' The leader stands right of the last collected bar by the larger of one scaled text
        ' height and the TopLowX spread spacing, then passes through GetMidPointX with DimXi.
        GuideSpace = GuideSite(0) + _
            Max(Me.mDatas.SetDWG.DimTextH / Me.mDatas.ScaleK, _
            Me.mBars.XBar.TopLowX(0).SpreadSpace) '上翼板腹板边筋最多分2行

        GuideSpace = Method.GetMidPointX(Me.DimXi, GuideSpace)
        ' If that X comes closer than two average top-bar spacings to the web point at index
        ' BoxNum, it moves to the midpoint of that web's left and right points. For example, web
        ' at 10.0, X 9.85 and spacing 0.1 give 0.15 < 0.2, so it moves.
        If Me.Donut.BasePt.WebLeftMaxPt2(Me.mInLine.BoxNum).Pt(0) - _
            GuideSpace < 2 * Me.mBars.XBar.TopTopXBar(0).AverageSpace Then
            '和右面比较后得到的X坐标间距过小，偏移到中间
            GuideSpace = (Me.Donut.BasePt.WebLeftMaxPt2(Me.mInLine.BoxNum).Pt(0) + _
                Me.Donut.BasePt.WebRightMaxPt2(Me.mInLine.BoxNum).Pt(0)) / 2
            GuideSpace = Method.GetMidPointX(Me.DimXi, GuideSpace)
        End If
        ' The index line starts 3/ScaleK above the top line at the chosen X.
        Dim IndexY As Double = Me.mOutLine.TopLine.GetMidYFromX(GuideSpace) + 3.0 / mDatas.ScaleK
        Dim IndexLine As New Line
        If Hook.BarSet.IndexStyle = BarIndexStyle.TopFirstMark Then
            '序号注在下侧
            IndexLine.Pt1(0) = GuideSpace : IndexLine.Pt1(1) = IndexY
            IndexLine.Pt2(0) = GuideSpace : IndexLine.Pt2(1) = 100
        Else '引出线的高就是一个序号的高2400:  200 (>MinX)
            '序号注在引出线上
            IndexLine.Pt1(0) = GuideSpace : IndexLine.Pt1(1) = IndexY
            IndexLine.Pt2(0) = GuideSpace : IndexLine.Pt2(1) = _
                IndexY + mDatas.SetDWG.DimTextH / mDatas.ScaleK
        End If
        Dim LineGuide As Pline = mOutLine.TopLine.Copy
        ' Offsetting the top line by half the deck height TopSec.H runs the leader along
        ' mid-thickness. After trimming at the index line it is reversed, so Pt1 sits at the index
        ' line and becomes BasePt.
        LineGuide = OffSet.OffsetAtRight(LineGuide, mInLine.TopSec.H / 2)

        LineGuide = GetTrim.TrimRight(LineGuide, IndexLine.Extend(10, 10))
        LineGuide = LineGuide.Opposite
        Dim Guide As New GuideLines(Me.mDatas.SetBar, IndexLine)
        Guide.BasePt = LineGuide.Pt1.Clone
        Guide.BarIndex = Hook.Index

        '线与序号之间的折线只能有一个箭头
        Guide.ArrowType = mDatas.SetBar.GuideArrow
        Guide.AddIndexArrow = False
        ' Unlike the arm leaders, the text side here is Up whatever the index style.
        Guide.TextLineSite = TextSite.Up

        Guide.AddTextLine = True

        Guide.GetGuides(HookPlines, LineGuide, Me.mDatas.ScaleK)
        Guide.AddList(List, Nothing, Me.mDatas)
    End Sub

    ''' <summary>
    ''' 生成上翼板边筋
    ''' </summary>
    ''' <param name="ScaleK"></param>
    ''' <param name="HookCenter"></param>
    ''' <param name="Tmin"></param>
    ''' <param name="Tmax"></param>
    ''' <param name="BaseLine"></param>
    ''' <param name="SiteLine"></param>
    ''' <param name="HookData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function CreateHook(ByVal ScaleK As Double, _
                          ByVal HookCenter As List(Of Point), ByVal Tmin As Double, ByVal Tmax As Double, _
                          ByVal BaseLine As Pline, ByVal SiteLine As Pline, _
                          ByVal HookData As Bar.Data) As BarGroup
        ' Or evaluates both tests. Without top hook data or centres, no group is made.
        If mBars.HooKBar.TopHookBar Is Nothing Or HookCenter Is Nothing Then Return Nothing

        Dim XXi(0 To HookCenter.Count - 1) As Double
        Dim PointId As Integer

        For PointId = 0 To HookCenter.Count - 1
            XXi(PointId) = HookCenter(PointId).Pt(0)
        Next
        ' The X of each centre feeds HookSpread.RemoveSpreadXi with the hook spacing and the
        ' [Tmin, Tmax] range; a Nothing result means no hooks.
        Dim HookXi() As Double = HookSpread.RemoveSpreadXi(Me.HookSpace, XXi, Tmin, Tmax)

        If HookXi Is Nothing Then Return Nothing

        Dim DrawingHook(0 To UBound(HookXi)) As Pline
        Dim L0(0 To UBound(HookXi)) As Double
        Dim BarLineOutRing As New BarLine(HookData)
        BarLineOutRing.ScaleK = ScaleK
        BarLineOutRing.HookStyle = mBars.BarSet.DrawingHook

        Dim IndexLine As New Line
        For PointId = 0 To UBound(HookXi)
            ' Each hook is a vertical line at the spread X plus 0.015, running from SiteLine up to
            ' BaseLine. Both Y values are read at the unshifted X.
            IndexLine.Pt1(0) = HookXi(PointId) + 0.015
            IndexLine.Pt1(1) = SiteLine.GetMidYFromX(HookXi(PointId))
            IndexLine.Pt2(0) = HookXi(PointId) + 0.015
            IndexLine.Pt2(1) = BaseLine.GetMidYFromX(HookXi(PointId))

            Dim HookCurve As Curve = Curve.GetPLinePoint(IndexLine.ToPline)

            ' BarLine.GetDetail turns the straight curve into the drawn bar outline, using the
            ' scale and the hook style set above.
            DrawingHook(PointId) = BarLineOutRing.GetDetail(HookCurve)
            ' Straight length is the vertical gap between the two lines, e.g. site Y 2.30 and base
            ' Y 2.55 give L0 0.25.
            L0(PointId) = Abs(IndexLine.Pt2(1) - IndexLine.Pt1(1))
        Next

        Dim HookGroup As New BarGroup(HookData, Me.mDatas)
        ' The group holds array clones, so later changes to the local arrays do not reach it.
        HookGroup.Plines = DrawingHook.Clone
        HookGroup.L0 = L0.Clone
        Return HookGroup
    End Function


    ''' <summary>
    ''' 逐个按裁剪线裁剪构件数组中的多段线
    ''' </summary>
    ''' <param name="DrawingLeft"></param>
    ''' <param name="DrawingRight"></param>
    ''' <param name="CutLine">竖直裁剪线</param>
    ''' <param name="Bar"></param>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Friend Sub TrimAddBars( _
        ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, _
        ByVal CutLine As Line, ByVal Bar As BarGroup, _
         ByVal List As List)

        ' Bars are only exported when top hook data exists, on top of AddDXF's LowHookBar check.
        If mBars.HooKBar.TopHookBar Is Nothing Then Exit Sub
        If Bar Is Nothing OrElse Bar.Plines Is Nothing Then Exit Sub

        Dim LineId As Integer
        Dim BarLineCopy As Pline
        For LineId = 0 To UBound(Bar.Plines)
            ' Each line is copied so trimming never alters the stored groups.
            BarLineCopy = Bar.Plines(LineId).Copy
            ' Only a one-sided drawing trims. Left only keeps the part left of the cut, right only
            ' the part right of it, and both or neither export the whole bar.
            If DrawingLeft And Not DrawingRight Then
                '模型左端，长度到CutLine
                BarLineCopy = GetTrim.TrimRight(BarLineCopy, CutLine)
                '用右端截取
            ElseIf Not DrawingLeft And DrawingRight Then
                '模型右端，长度到CutLine
                BarLineCopy = GetTrim.TrimLeft(BarLineCopy, CutLine)
            End If
            ' A trim can leave nothing or a single point; only lines with at least two points are
            ' added, tagged as BarType.StirrupTie.
            If Not BarLineCopy Is Nothing AndAlso Not BarLineCopy.Pts Is Nothing AndAlso BarLineCopy.Pts.Count > 1 Then
                List.Add(BarLineCopy, Me.mDatas, BarType.StirrupTie)
            End If
        Next
    End Sub


End Class
