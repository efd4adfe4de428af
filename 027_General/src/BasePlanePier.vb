''' <summary>
''' Draws one pier's plan view at ground level, with its foundation and piles. It also builds the
''' pier's dimension chains and the section title, and adds all of them to _entityList.
''' </summary>
Public Class BasePlanePier                                                     '平面单座桥墩的绘制
    Private mstrUserID As String
    Private mSys As SystemData.Datas
    ''' <summary>
    ''' Taken from Site.BaseSolid in the constructor. It supplies the foundation bounding box, the
    ''' outline and the pile circles. Its Size supplies PileNum, PileCenter and PileDiameter, which
    ''' every drawing and dimension method reads.
    ''' </summary>
    Friend _baseSolid As DataIO.BaseSolid
    Friend _site As PierAltitude                            '包括桥墩位置和桥墩本体等信息，从这里获取桩长和底板宽度等信息
    ''' <summary>
    ''' Only its magnitude is used: GetPierBottomSec and GetPierBottomBoundingbox both pass -Abs of
    ''' it, so the level they hand on is never positive whatever its sign. Nothing in this class
    ''' assigns it, so it stays 0 unless a caller or subclass sets it.
    ''' </summary>
    Friend _bottomSectionOffset As Double                                    '绘图时，桥墩地面截面与基础截面上下划线间距
    Friend _entityList As Entity.List

    ''' <summary>
    ''' Foundation bounding-box corners in base-local coordinates, where index 0 is x and index 1 is
    ''' z. They are filled once in the constructor and read by the centre lines, the dimension
    ''' chains and the section title.
    ''' </summary>
    Private mMinPt() As Double
    Private mMaxPt() As Double
    ''' <summary>
    ''' Mirror axis for the 终点桥台 type. DrawingPierBottom and DrawingBasePile leave it holding the
    ''' axis at x = -PierEx - BaseEx. DimPierBottom and DimBasePile mirror their dimensions about
    ''' it, so for that type one of the drawing methods must run first.
    ''' </summary>
    Private mPierBaseLine As Entity.Line
    Private mDimScale As Double
    ''' <summary>
    ''' When True, GetPierDims and GetBaseDims add a second overall-width dimension along the top
    ''' edge of the box.
    ''' </summary>
    Private mDrawingPierSec As Boolean
    Private mDrawingPilePLine As Boolean
    Private mPierLayer As String
    ''' <summary>
    ''' Drives the half view. GetMoveLine returns a clipping line at z = 0, the vertical centre line
    ''' stops at 0, the dimension offsets and chain placement change, and the title text and
    ''' position change.
    ''' </summary>
    Private mDrawingHalf As Boolean
    Private mDimOffset0 As Double
    Private mDimOffset1 As Double
    ''' <summary>
    ''' Clipping line cached by the last DrawingPierBottom or DrawingBasePile call. DimBasePile
    ''' reuses it without recomputing, so it clips with whatever DrawingHalf was when that draw call
    ''' ran.
    ''' </summary>
    Private mMoveLine As Entity.Line

    ''' <summary>
    ''' Writes PierHeight into _site.Site before anything else is read. mMinPt and mMaxPt start as
    ''' Nothing and every later method indexes them, so GetBaseBoundBox must fill them here.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal PierHeight As Double, ByVal Site As PierAltitude, ByVal List As Entity.List)
        mSys = MySys
        _site = Site
        _site.Site.PierHeight = PierHeight
        _entityList = List
        _baseSolid = Site.BaseSolid

        mstrUserID = MySys.UserID
        mMinPt = Nothing
        mMaxPt = Nothing
        _baseSolid.GetBaseBoundBox(mMinPt, mMaxPt)
    End Sub

    ''' <summary>
    ''' Drawing scale passed to every placement call; it also sets the hatch pattern scale (ScaleK /
    ''' 10) and the title offsets. It starts at 0, so callers set it before drawing.
    ''' </summary>
    Public Property ScaleK() As Double
        Get
            Return mDimScale
        End Get
        Set(ByVal value As Double)
            mDimScale = value
        End Set
    End Property

    Public Property DrawingPierSec() As Boolean                       '是否绘制桥墩截面上下限定线
        Get
            Return mDrawingPierSec
        End Get
        Set(ByVal value As Boolean)
            mDrawingPierSec = value
        End Set
    End Property

    Public Property DrawingPilePLine() As Boolean                       '是否绘制桩的外形轮廓线
        Get
            Return mDrawingPilePLine
        End Get
        Set(ByVal value As Boolean)
            mDrawingPilePLine = value
        End Set
    End Property

    ''' <summary>
    ''' Layer for the pier section and the foundation outline; centre lines, pile lines and
    ''' dimensions are all passed an empty layer name instead.
    ''' </summary>
    Public Property PierLayer() As String                       '桥墩图层
        Get
            Return mPierLayer
        End Get
        Set(ByVal value As String)
            mPierLayer = value
        End Set
    End Property

    Public Property DrawingHalf() As Boolean                        '是否绘制半个截面
        Get
            Return mDrawingHalf
        End Get
        Set(ByVal value As Boolean)
            mDrawingHalf = value
        End Set
    End Property

    ''' <summary>
    ''' Used for the pile-position and pier-relative chains. It is negated for chains on the top and
    ''' left edges and used as is on the bottom and right edges.
    ''' </summary>
    Public Property DimOffset0() As Double                          '桩标注线到基础截面线间距
        Get
            Return mDimOffset0
        End Get
        Set(ByVal value As Double)
            mDimOffset0 = value
        End Set
    End Property

    ''' <summary>
    ''' Used for the overall dimensions: positive on the bottom and right edges, negated on the top
    ''' edge.
    ''' </summary>
    Public Property DimOffset1() As Double                          '基础截面线到桥墩截面标注间距
        Get
            Return mDimOffset1
        End Get
        Set(ByVal value As Double)
            mDimOffset1 = value
        End Set
    End Property


    '根据墩中心线位置计算桥墩本体基础底部截面的布设和定位，
    '输入底部墩中心线定位点和平移至与轨道平面位置相对应的点，
    Public Sub DrawingPierBottom(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        ' Two locating points are used: LocalPt places the pier section, and LocalPt1 places the
        ' foundation, offset further by BaseEx in x and BaseEz in z. With BasePt Nothing, PierEx =
        ' 2, BaseEx = 3 and BaseEz = 1.5, they are (-2, 0) and (-5, -1.5). A given BasePt shifts
        ' both by its x and y, and only indexes 0 and 1 are read.
        Dim LocalPt(2) As Double
        Dim LocalPt1(2) As Double
        If BasePt Is Nothing Then
            LocalPt(0) = -_site.PierEx
            LocalPt(1) = 0
            LocalPt1(0) = -_site.PierEx - _site.BaseEx
            LocalPt1(1) = -_site.BaseEz
        Else
            LocalPt(0) = BasePt(0) - _site.PierEx
            LocalPt(1) = BasePt(1)
            LocalPt1(0) = BasePt(0) - _site.PierEx - _site.BaseEx
            LocalPt1(1) = BasePt(1) - _site.BaseEz
        End If

        ' The pier section comes from the pier solid and the other four lists come from the
        ' foundation, which is why they are placed with different locating points below.
        Dim PierBottomSec As List(Of Entity.Pline) = GetPierBottomSec()             '地面截面
        Dim BaseSolid As List(Of Entity.Pline) = GetOutLine()                       '基础的边缘线
        Dim PileCir As List(Of Entity.Pline) = GetPileOutline()                     '桩圆圈
        Dim MidLines As List(Of Entity.Line) = GetCenterLines()                     '各线的中线
        Dim gPierBoundLine As List(Of Entity.Line) = GetCenterPileLines()           '桩中心线

        mPierBaseLine = Nothing
        ' For the 终点桥台 type, the pier section is mirrored about x = 0 and the foundation pieces
        ' about x = -PierEx - BaseEx. mPierBaseLine keeps that second axis for the dimension
        ' methods.
        If _site.PierType = PierTypeID.终点桥台 Then
            mPierBaseLine = CreateVerticalLine(0)
            Entity.ChangeCoord.Mirror(PierBottomSec, mPierBaseLine)

            mPierBaseLine = CreateVerticalLine(-_site.PierEx - _site.BaseEx)
            Entity.ChangeCoord.Mirror(BaseSolid, mPierBaseLine)
            Entity.ChangeCoord.Mirror(PileCir, mPierBaseLine)
            Entity.ChangeCoord.Mirror(MidLines, mPierBaseLine)
            Entity.ChangeCoord.Mirror(gPierBoundLine, mPierBaseLine)
        End If

        '设置切割平面，平面以下的部分显示，平面以上的部分隐藏
        mMoveLine = GetMoveLine()
        ' The pier section and the foundation outline go on PierLayer and are clipped by
        ' mMoveLine, which is Nothing outside the half view.
        Entity.ChangeCoord.GetPlines(PierBottomSec, LocalPt, MovePt, Rotation, ScaleK, _
                                    PierLayer, mMoveLine, _entityList, True)

        Entity.ChangeCoord.GetPlines(BaseSolid, LocalPt1, MovePt, Rotation, ScaleK, _
                                    PierLayer, mMoveLine, _entityList, True)

        ' Main centre lines get Nothing as the clipping line, so they are never clipped. In the
        ' half view, GetCenterLines already stops the vertical one at z = 0.
        Entity.ChangeCoord.Getlines(MidLines, LocalPt1, MovePt, Rotation, ScaleK, _
                                    "", Nothing, _entityList, True)

        Entity.ChangeCoord.Getlines(gPierBoundLine, LocalPt1, MovePt, Rotation, ScaleK, _
                                  "", mMoveLine, _entityList, True)

        ' Pile circles are placed only when DrawingPilePLine is set; the pile centre lines above
        ' are placed either way.
        If DrawingPilePLine Then Entity.ChangeCoord.GetPlines(PileCir, LocalPt1, MovePt, Rotation, ScaleK, _
                                "", mMoveLine, _entityList, True)

        ' The hatch boundary is the same PierBottomSec list, taken after the mirror step above.
        Dim aHatch As New Entity.Hatch
        aHatch.OutPline = PierBottomSec
        aHatch.PatternScale = ScaleK / 10
        ' 4 * Atan(1) is π, so this converts Rotation from radians to degrees and adds 90:
        ' Rotation = π/2 gives 180.
        aHatch.PatternAngle = 90 + Rotation * 180 / (4 * Math.Atan(1.0))

        _entityList.Hatchs.Add(aHatch)

    End Sub

    '根据墩中心线位置计算桩的平面图
    '输入基础顶部处的墩中心定位点，移动定位点和旋转角度
    Public Sub DrawingBasePile(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        ' Places only the foundation outline and the centre lines at the foundation locating
        ' point, with no pier section, pile circles or hatch. mMoveLine is refreshed here, as in
        ' DrawingPierBottom.
        mMoveLine = GetMoveLine()
        Dim LocalPt(2) As Double
        If BasePt Is Nothing Then
            LocalPt(0) = -_site.PierEx - _site.BaseEx
            LocalPt(1) = -_site.BaseEz
        Else
            LocalPt(0) = BasePt(0) - _site.PierEx - _site.BaseEx
            LocalPt(1) = BasePt(1) - _site.BaseEz
        End If

        Dim BaseSolid As List(Of Entity.Pline) = GetOutLine()                       '基础的边缘线
        Dim MidLines As List(Of Entity.Line) = GetCenterLines()                     '各线的中线
        Dim gPierBoundLine As List(Of Entity.Line) = GetCenterPileLines()           '桩中心线

        ' Mirrors only about the foundation axis, since no pier section is drawn. This also leaves
        ' mPierBaseLine set for DimBasePile.
        If _site.PierType = PierTypeID.终点桥台 Then
            mPierBaseLine = CreateVerticalLine(-_site.PierEx - _site.BaseEx)
            Entity.ChangeCoord.Mirror(BaseSolid, mPierBaseLine)
            Entity.ChangeCoord.Mirror(MidLines, mPierBaseLine)
            Entity.ChangeCoord.Mirror(gPierBoundLine, mPierBaseLine)
        End If

        '设置切割平面，平面以下的部分显示，平面以上的部分隐藏
        Entity.ChangeCoord.GetPlines(BaseSolid, LocalPt, MovePt, Rotation, ScaleK, _
                                    PierLayer, mMoveLine, _entityList, True)
        Entity.ChangeCoord.Getlines(MidLines, LocalPt, MovePt, Rotation, ScaleK, _
                                    "", Nothing, _entityList, True)
        Entity.ChangeCoord.Getlines(gPierBoundLine, LocalPt, MovePt, Rotation, ScaleK, _
                                    "", mMoveLine, _entityList, True)

    End Sub

    '根据墩中心线位置定义桥墩尺寸标注
    '输入底部墩中心线定位点和平移至与轨道平面位置相对应的点，
    Public Sub DimPierBottom(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        ' Uses the pier locating point, offset the same way as LocalPt in DrawingPierBottom.
        Dim LocalPt(2) As Double
        If BasePt Is Nothing Then
            LocalPt(0) = -_site.PierEx
            LocalPt(1) = 0
        Else
            LocalPt(0) = BasePt(0) - _site.PierEx
            LocalPt(1) = BasePt(1)
        End If

        ' Pier corner points at the section level, filled by the overridable
        ' GetPierBottomBoundingbox. They feed the pier-relative X and Z chains in GetPierDims.
        Dim PierLeftBound As List(Of Entity.Point) = Nothing
        Dim PierRightBound As List(Of Entity.Point) = Nothing
        GetPierBottomBoundingbox(PierLeftBound, PierRightBound)

        Dim allDim As List(Of Entity.DimAligned)                                    '桥墩尺寸标注
        allDim = GetPierDims(mMinPt, mMaxPt, PierLeftBound, PierRightBound)

        ' mPierBaseLine is Nothing until DrawingPierBottom or DrawingBasePile has run, so for this
        ' type one of them must be called first.
        If _site.PierType = PierTypeID.终点桥台 Then Entity.ChangeCoord.Mirror(allDim, mPierBaseLine)

        ' Unlike DimBasePile, this builds its own clipping line from the current DrawingHalf
        ' instead of reusing mMoveLine.
        Dim gmoveLine As Entity.Line = GetMoveLine()
        Entity.ChangeCoord.GetDims(allDim, LocalPt, MovePt, Rotation, ScaleK, _
                                        "", gmoveLine, _entityList, mSys, True)

    End Sub

    '根据墩中心线位置定义桩尺寸标注
    '输入定位点和移动定位点
    Public Sub DimBasePile(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        ' Places only foundation and pile dimensions at the foundation locating point. It reuses
        ' mMoveLine and mPierBaseLine left by an earlier drawing call.
        Dim LocalPt(2) As Double
        If BasePt Is Nothing Then
            LocalPt(0) = -_site.PierEx - _site.BaseEx
            LocalPt(1) = -_site.BaseEz
        Else
            LocalPt(0) = BasePt(0) - _site.PierEx - _site.BaseEx
            LocalPt(1) = BasePt(1) - _site.BaseEz
        End If

        Dim allDim As List(Of Entity.DimAligned) = GetBaseDims(mMinPt, mMaxPt)
        If _site.PierType = PierTypeID.终点桥台 Then Entity.ChangeCoord.Mirror(allDim, mPierBaseLine)

        Entity.ChangeCoord.GetDims(allDim, LocalPt, MovePt, Rotation, ScaleK, _
                                      "", mMoveLine, _entityList, mSys, True)

    End Sub


    '根据墩中心线位置定义截面标题
    Public Sub GetSectionTitle(ByVal MovePt() As Double)
        ' Places the title relative to MovePt and ignores rotation. The vertical offset is
        ' (mMaxPt(0) + BaseEx) * ScaleK + 18: with mMaxPt(0) = 4, BaseEx = 1 and ScaleK = 100, the
        ' title sits 518 above MovePt. In the half view, x also shifts by (mMinPt(1) / 2 + BaseEz)
        ' * ScaleK, and the half-section text is used.
        Dim pt(2) As Double
        Dim strTitle As String, aSect As Block.SectionTitle
        If mDrawingHalf Then
            pt(0) = MovePt(0) + (mMinPt(1) / 2 + _site.BaseEz) * ScaleK
            pt(1) = MovePt(1) + (mMaxPt(0) + _site.BaseEx) * ScaleK + 18.0
            strTitle = "半个截面I"
        Else
            pt(0) = MovePt(0)
            pt(1) = MovePt(1) + (mMaxPt(0) + _site.BaseEx) * ScaleK + 18.0
            strTitle = "截面I"
        End If

        ' The fifth argument shrinks as the scale grows: ScaleK = 100 gives 10, and ScaleK = 50
        ' gives 20.
        aSect = New Block.SectionTitle(pt, strTitle, 4.0, 2.0, 1000 / ScaleK, 0.6)
        aSect.AddList(_entityList)

    End Sub

    '获取墩中心线
    Friend Function CreateVerticalLine(ByVal x As Double) As Entity.Line
        ' Spans z from -100 to 100 at a fixed x; it serves only as a mirror axis for the 终点桥台
        ' type.
        Dim aLine As New Entity.Line
        aLine.Pt1(0) = x : aLine.Pt1(1) = -100.0
        aLine.Pt2(0) = x : aLine.Pt2(1) = 100.0
        Return aLine
    End Function

    '获取桥墩地面处的截面
    Public Overridable Function GetPierBottomSec() As List(Of Entity.Pline)
        ' Overridable so a subclass can supply another ground section. It uses the same level
        ' expression as GetPierBottomBoundingbox, so the hatched section and the dimensioned
        ' corners stay at one level.
        Return _site.PierSolid.GetMidSection(-Math.Abs(_bottomSectionOffset))
    End Function

    '获取桥墩地面处的角点
    Public Overridable Sub GetPierBottomBoundingbox(ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        _site.PierSolid.GetPierBottomBoundBox(-Math.Abs(_bottomSectionOffset), MinPts, MaxPts)
    End Sub

    '获取基础轮廓
    Private Function GetOutLine() As List(Of Entity.Pline)
        Dim allPline As List(Of Entity.Pline) = _baseSolid.Plane.GetBaseOutLine()
        Return allPline
    End Function


    '获取桩轮廓
    Private Function GetPileOutline() As List(Of Entity.Pline)
        ' Each pile circle becomes a polyline on the Div1024 layer so that it can go through
        ' GetPlines like the other outlines. An empty pile list gives an empty result.
        Dim PilePL As New List(Of Entity.Pline)
        Dim allPilecir As List(Of Entity.Circle), i As Integer, Pline As Entity.Pline

        allPilecir = _baseSolid.Plane.GetPileOutLine()
        For i = 0 To allPilecir.Count - 1
            Pline = allPilecir(i).GetPline()
            Pline.Layer = "Div1024"
            PilePL.Add(Pline)
        Next
        Return PilePL
    End Function

    '获取中心线
    Private Function GetCenterLines() As List(Of Entity.Line)
        Dim CenterLines As New List(Of Entity.Line)
        Dim aLine As New Entity.Line

        ' The vertical centre line at x = 0 overshoots the foundation box by 0.2 at each end, and
        ' in the half view it ends at z = 0. For example, mMinPt(1) = -3 and mMaxPt(1) = 3 give z
        ' from -3.2 to 3.2, or from -3.2 to 0 in the half view.
        aLine.Pt1(0) = 0 : aLine.Pt1(1) = mMinPt(1) - 0.2
        aLine.Pt2(0) = 0 : aLine.Pt2(1) = mMaxPt(1) + 0.2
        If mDrawingHalf Then aLine.Pt2(1) = 0
        CenterLines.Add(aLine)

        aLine = New Entity.Line
        ' The horizontal centre line at z = 0 overshoots the box by 0.2 in x and is kept whole in
        ' both views.
        aLine.Pt1(0) = mMinPt(0) - 0.2 : aLine.Pt1(1) = 0
        aLine.Pt2(0) = mMaxPt(0) + 0.2 : aLine.Pt2(1) = 0
        CenterLines.Add(aLine)

        Return CenterLines
    End Function

    '获取桩中心线
    Private Function GetCenterPileLines() As List(Of Entity.Line)
        Dim PileMidLines As New List(Of Entity.Line)
        Dim aLine As Entity.Line
        Dim x As Double, z As Double, D As Double
        Dim i As Integer
        ' Builds a short cross for each pile at (x, z), extending D / 2 + 0.1 past the circle. A
        ' line is skipped when the pile lies on a main centre line (|x| or |z| ≤ 0.001), where
        ' GetCenterLines already draws. A pile at (1.5, 0) with D = 1 gives only a vertical line
        ' at x = 1.5, from z = -0.6 to 0.6. PileNum = 0 gives an empty list.
        For i = 0 To _baseSolid.Size.PileNum - 1
            x = _baseSolid.Size.PileCenter(0, i) : z = _baseSolid.Size.PileCenter(1, i)
            D = _baseSolid.Size.PileDiameter
            If Math.Abs(x) > 0.001 Then
                aLine = New Entity.Line
                aLine.Pt1(0) = x : aLine.Pt1(1) = z - D / 2 - 0.1
                aLine.Pt2(0) = x : aLine.Pt2(1) = z + D / 2 + 0.1
                PileMidLines.Add(aLine)
            End If

            If Math.Abs(z) > 0.001 Then
                aLine = New Entity.Line
                aLine.Pt1(0) = x - D / 2 - 0.1 : aLine.Pt1(1) = z
                aLine.Pt2(0) = x + D / 2 + 0.1 : aLine.Pt2(1) = z
                PileMidLines.Add(aLine)
            End If
        Next

        Return PileMidLines
    End Function

    '获取桥墩及基础最大轮廓的尺寸标注，并提交给图形表
    Private Function GetPierDims(ByVal minP() As Double, ByVal maxP() As Double, _
                                    ByVal MinPts As List(Of Entity.Point), ByVal MaxPts As List(Of Entity.Point)) As List(Of Entity.DimAligned)
        Dim allDim As New List(Of Entity.DimAligned), baseL As Entity.Line, aDim As Entity.DimAligned
        Dim baseLine As Entity.Line, i As Integer

        '桥墩全截面的最大、最小值
        Dim gX As Double
        ' Every base line is shifted by gX in x. For the 终点桥台 type gX is negated, because the
        ' caller mirrors the whole list afterwards.
        gX = (_site.PierEx + _site.BaseEx)
        If _site.PierType = PierTypeID.终点桥台 Then gX = -gX

        ' First dimension: the overall width along the bottom edge, at z = minP(1).
        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = minP(1)

        ' In the half view the pile X chain also sits on the bottom edge at mDimOffset1, so this
        ' dimension moves out by DimSpace to clear it.
        If mDrawingHalf = False Then
            DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1
        Else
            DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1 + mSys.DimSpace
        End If

        allDim.Add(aDim)

        '绘制桥墩最上部的标注，Y轴
        If mDrawingPierSec = True Then
            aDim = New Entity.DimAligned(mSys)
            DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
            DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = maxP(1)
            DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = maxP(1)
            DirectCast(aDim, Entity.DimHV).TextDistance = -mDimOffset1
            allDim.Add(aDim)
        End If


        ' Overall depth along the right edge, at x = maxP(0) + gX.
        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = maxP(1)
        DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1
        allDim.Add(aDim)

        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = minP(1)
        ' Stations for the pile X chain are the box edges plus each pile x, passed through
        ' RejectSame and MintoMax.
        Dim DimX() As Double = GetDimPileXi(_baseSolid.Size, minP(0), maxP(0))

        Dim PilesGroup As New Entity.DimAlignedGroup(mSys, DimX)
        ' The full view puts the pile X chain on the top edge with a negative offset. The half
        ' view has no top half, so the chain goes on the bottom edge instead.
        If mDrawingHalf = False Then
            baseLine = New Entity.Line
            baseLine.Pt1(0) = minP(0) + gX : baseLine.Pt1(1) = maxP(1)
            baseLine.Pt2(0) = maxP(0) + gX : baseLine.Pt2(1) = maxP(1)
            PilesGroup.TextDistance = -mDimOffset0
        Else
            baseLine = New Entity.Line
            baseLine.Pt1(0) = minP(0) + gX : baseLine.Pt1(1) = minP(1)
            baseLine.Pt2(0) = maxP(0) + gX : baseLine.Pt2(1) = minP(1)
            PilesGroup.TextDistance = mDimOffset1
        End If
        PilesGroup.BaseLine = baseLine
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        ' GetDim fills AllDim from the stations and the base line; AllDim can be Nothing, hence
        ' the check before copying.
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If

        '桩与桥墩的标注，X方向
        Dim pierRelateX() As Double = GetDimPierXi(minP(0), maxP(0), MinPts, MaxPts)
        PilesGroup = New Entity.DimAlignedGroup(mSys, pierRelateX)
        baseL = New Entity.Line
        baseL.Pt1(0) = minP(0) + gX : baseL.Pt1(1) = minP(1)
        baseL.Pt2(0) = maxP(0) + gX : baseL.Pt2(1) = minP(1)
        PilesGroup.TextDistance = mDimOffset0
        PilesGroup.BaseLine = baseL
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If

        '桩标注Z，
        baseL = New Entity.Line
        ' Pile Z chain along the left edge, offset negatively to the outside.
        baseL.Pt1(0) = minP(0) + gX : baseL.Pt1(1) = minP(1)
        baseL.Pt2(0) = minP(0) + gX : baseL.Pt2(1) = maxP(1)
        Dim pilezi() As Double = GetDimPileZi(_baseSolid.Size, minP(1), maxP(1))
        PilesGroup = New Entity.DimAlignedGroup(mSys, pilezi)
        PilesGroup.BaseLine = baseL
        PilesGroup.TextDistance = -mDimOffset0
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If

        '桩与桥墩的标注，Z
        baseL = New Entity.Line
        ' Pier-relative Z chain along the right edge, using the pier corner z values and a
        ' positive offset.
        baseL.Pt1(0) = maxP(0) + gX : baseL.Pt1(1) = minP(1)
        baseL.Pt2(0) = maxP(0) + gX : baseL.Pt2(1) = maxP(1)
        Dim PierRelateZ() As Double = GetDimPierZi(minP(1), maxP(1), MinPts, MaxPts)
        PilesGroup = New Entity.DimAlignedGroup(mSys, PierRelateZ)
        PilesGroup.BaseLine = baseL
        PilesGroup.TextDistance = mDimOffset0
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If

        Return allDim
    End Function


    ''' <summary>
    ''' Builds the same overall and pile chains as GetPierDims, in the same way, but without the
    ''' pier-relative X and Z chains, so it needs no pier corner points.
    ''' </summary>
    Private Function GetBaseDims(ByVal minP() As Double, ByVal maxP() As Double) As List(Of Entity.DimAligned)
        Dim allDim As New List(Of Entity.DimAligned), baseL As Entity.Line, aDim As Entity.DimAligned
        Dim baseLine As Entity.Line, i As Integer


        '桥墩全截面的最大、最小值
        Dim gX As Double
        gX = (_site.PierEx + _site.BaseEx)
        If _site.PierType = PierTypeID.终点桥台 Then gX = -gX


        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = minP(1)
        If mDrawingHalf = False Then
            DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1
        Else
            DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1 + mSys.DimSpace
        End If
        allDim.Add(aDim)

        '绘制桥墩最上部的标注，Y轴
        If mDrawingPierSec = True Then
            aDim = New Entity.DimAligned(mSys)
            DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
            DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = maxP(1)
            DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = maxP(1)
            DirectCast(aDim, Entity.DimHV).TextDistance = -mDimOffset1
            allDim.Add(aDim)
        End If

        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = maxP(1)
        DirectCast(aDim, Entity.DimHV).TextDistance = mDimOffset1
        allDim.Add(aDim)

        aDim = New Entity.DimAligned(mSys)
        DirectCast(aDim, Entity.DimHV).BaseLine = New Entity.Line
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(0) = minP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt1(1) = minP(1)
        DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(0) = maxP(0) + gX : DirectCast(aDim, Entity.DimHV).BaseLine.Pt2(1) = minP(1)
        Dim DimX() As Double = GetDimPileXi(_baseSolid.Size, minP(0), maxP(0))

        Dim PilesGroup As New Entity.DimAlignedGroup(mSys, DimX)
        If mDrawingHalf = False Then
            baseLine = New Entity.Line
            baseLine.Pt1(0) = minP(0) + gX : baseLine.Pt1(1) = maxP(1)
            baseLine.Pt2(0) = maxP(0) + gX : baseLine.Pt2(1) = maxP(1)
            PilesGroup.TextDistance = -mDimOffset0
        Else
            baseLine = New Entity.Line
            baseLine.Pt1(0) = minP(0) + gX : baseLine.Pt1(1) = minP(1)
            baseLine.Pt2(0) = maxP(0) + gX : baseLine.Pt2(1) = minP(1)
            PilesGroup.TextDistance = mDimOffset1
        End If
        PilesGroup.BaseLine = baseLine
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If

        '桩标注Z，
        baseL = New Entity.Line
        baseL.Pt1(0) = minP(0) + gX : baseL.Pt1(1) = minP(1)
        baseL.Pt2(0) = minP(0) + gX : baseL.Pt2(1) = maxP(1)
        Dim pilezi() As Double = GetDimPileZi(_baseSolid.Size, minP(1), maxP(1))
        PilesGroup = New Entity.DimAlignedGroup(mSys, pilezi)
        PilesGroup.BaseLine = baseL
        PilesGroup.TextDistance = -mDimOffset0
        PilesGroup.SpaceScaled = True
        PilesGroup.BaseLineChanged = True
        PilesGroup.GetDim()
        If PilesGroup.AllDim IsNot Nothing Then
            For i = 0 To UBound(PilesGroup.AllDim)
                allDim.Add(PilesGroup.AllDim(i))
            Next
        End If


        Return allDim
    End Function

    '获取桩在X轴上的标注的距离
    Public Shared Function GetDimPileXi(ByVal Size As DataIO.DataBase, ByVal LeftX As Double, _
                                            ByVal RightX As Double) As Double()
        Dim v() As Double
        ' Has room for PileNum + 5 values, of which PileNum + 2 are filled before the trim. A box
        ' from -3 to 3 with piles at x = -1.5, 1.5, -1.5, 1.5 gives {-3, 3, -1.5, 1.5, -1.5, 1.5}
        ' before RejectSame with tolerance 0.001 and MintoMax.
        ReDim v(Size.PileNum + 4)
        Dim i As Integer, j As Integer

        v(i) = LeftX : i += 1
        v(i) = RightX : i += 1

        For j = 0 To Size.PileNum - 1
            v(i) = Size.PileCenter(0, j) : i += 1
        Next
        ReDim Preserve v(i - 1)
        v = Maths.Array.RejectSame(v, 0.001)
        Maths.Array.MintoMax(v)
        Return v
    End Function

    '获取桩在Z轴上的标注的距离
    Public Shared Function GetDimPileZi(ByVal Size As DataIO.DataBase, ByVal LeftZ As Double, _
                                               ByVal RightZ As Double) As Double()
        Dim v() As Double                               '标注的尺寸值
        ' Works as GetDimPileXi does, but reads row 1 of PileCenter, the z coordinates.
        ReDim v(Size.PileNum + 4)
        Dim i As Integer, j As Integer

        v(i) = LeftZ : i += 1
        v(i) = RightZ : i += 1
        For j = 0 To Size.PileNum - 1
            v(i) = Size.PileCenter(1, j) : i += 1
        Next
        ReDim Preserve v(i - 1)
        v = Maths.Array.RejectSame(v, 0.001)
        Maths.Array.MintoMax(v)
        Return v
    End Function

    '桥墩在X方向上的标注
    Public Shared Function GetDimPierXi(ByVal MinX As Double, ByVal MaxX As Double, _
                                            ByVal MinPts As List(Of Entity.Point), ByVal MaxPts As List(Of Entity.Point)) As Double()
        Dim v() As Double
        ' Fixed at 101 entries, so MinX, MaxX and up to 49 min/max pairs fit. MinPts and MaxPts
        ' are read pairwise by the same index, so MaxPts needs at least as many points as MinPts.
        ' With MinPts Nothing or empty, only MinX and MaxX go in.
        ReDim v(100)
        Dim i As Integer, j As Integer

        v(i) = MinX : i += 1
        If MinPts IsNot Nothing AndAlso MinPts.Count > 0 Then
            For j = 0 To MinPts.Count - 1
                v(i) = MinPts(j).Pt(0) : i += 1
                v(i) = MaxPts(j).Pt(0) : i += 1
            Next
        End If

        v(i) = MaxX : i += 1
        ReDim Preserve v(i - 1)
        v = Maths.Array.RejectSame(v, 0.001)
        Maths.Array.MintoMax(v)
        Return v
    End Function

    '桥墩在Z方向上的尺寸标注
    Public Shared Function GetDimPierZi(ByVal MinZ As Double, ByVal MaxZ As Double, ByVal MinPts As List(Of Entity.Point), ByVal MaxPts As List(Of Entity.Point)) As Double()
        Dim v() As Double
        ' Works as GetDimPierXi does, but reads Pt(1); the same 101-entry limit and pairing rule
        ' apply.
        ReDim v(100)
        Dim i As Integer, j As Integer

        v(i) = MinZ : i += 1
        If MinPts IsNot Nothing AndAlso MinPts.Count > 0 Then
            For j = 0 To MinPts.Count - 1
                v(i) = MinPts(j).Pt(1) : i += 1
                v(i) = MaxPts(j).Pt(1) : i += 1
            Next
        End If

        v(i) = MaxZ : i += 1
        ReDim Preserve v(i - 1)
        v = Maths.Array.RejectSame(v, 0.001)
        Maths.Array.MintoMax(v)
        Return v
    End Function

    '获取移动平面的位置线
    Private Function GetMoveLine() As Entity.Line
        ' Returns Nothing outside the half view, and the placement calls receive that as no
        ' clipping. In the half view it is the local line z = 0, from x = -100 to 100, given
        ' before placement.
        Dim MoveLine As Entity.Line = Nothing
        If mDrawingHalf Then
            MoveLine = New Entity.Line : MoveLine.Pt1(0) = -100.0 : MoveLine.Pt2(0) = 100.0
            MoveLine.Pt1(1) = 0 : MoveLine.Pt2(1) = 0
        End If
        Return MoveLine
    End Function
End Class
