Imports System.Math
Imports Entity.GetArea
Imports DataIO.ChinaCode
Imports DataIO.ChinaCode.LeftRight
Imports Entity.ChangeCoord
Imports Entity.EntityConst
Imports Entity.GetTrim
Imports DataIO.FileOperation

''' <summary>
''' Draws the side elevation of one pier into an Entity.List. The caller sets the layers, the
''' dimension offsets, DwgPierHeight, MinSideX and the optional real and drawing lengths, then
''' calls Drawing. Model geometry is built with the pier top at y = 0 and the pier bottom at
''' -|DwgPierHeight|, then mapped from BasePt to the paper position at ScaleK.
''' </summary>
Public Class LaterialPier
    ''' <summary>
    ''' Source of all pier, base, pad and side-block geometry; the constructor caches its
    ''' sub-objects in the fields below.
    ''' </summary>
    Friend PierSite As PierAltitude
    Friend Project As SystemData.Datas
    Friend UserId As String
    ''' <summary>
    ''' Holds the same list object as PierSite.Pad.Pads, because the constructor assigns the
    ''' reference rather than building a new list.
    ''' </summary>
    Friend Pads As List(Of DataIO.PadData)
    Friend TopBeam As DataIO.TopBeamSolid
    Friend Pier As DataIO.PierSolid
    Friend Base As DataIO.BaseSolid
    Friend AbutmentSolid As DataIO.AbutmentSolid
    Friend LeftSide As DataIO.DataSideBlock
    Friend RightSide As DataIO.DataSideBlock
    Friend MinYOffset As Double
    Private mPierLayer As String
    Private mPadLayer As String
    ''' <summary>
    ''' Text offset for the inner dimension rows; the methods below pass it negated, except
    ''' where a row must sit on the other side.
    ''' </summary>
    Private mDimOffset0 As Double
    Private mDimOffset1 As Double
    ''' <summary>
    ''' Paper y of the pile tips, written at the end of Drawing and read by AddArrows for the
    ''' lower end of the vertical section arrow.
    ''' </summary>
    Private mLastMinY As Double
    Private mRealPierHeight As Double '桥墩高
    ''' <summary>
    ''' Sign is ignored: every use takes Abs, so the pier bottom is always drawn at -|value|
    ''' below the top.
    ''' </summary>
    Private mDwgPierHeight As Double '绘图的桥墩高
    Private mRealPileLength As Double '桩柱长度
    ''' <summary>
    ''' Zero means unset; the DwgPileLength getter then substitutes a default length.
    ''' </summary>
    Private mDwgPileLength As Double '绘图的桩柱长度
    Private mMaxSideX As Double
    ''' <summary>
    ''' X position of the vertical dimension chain built by GetDimV.
    ''' </summary>
    Private mMinSideX As Double
    ''' <summary>
    ''' Only stores references to the site data and the project's user id; no geometry is
    ''' computed until Drawing runs.
    ''' </summary>
    Public Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude)
        MyBase.New()
        Project = MySys
        PierSite = Site
        TopBeam = Site.TopBeamSolid
        Pier = Site.PierSolid
        Base = Site.BaseSolid
        AbutmentSolid = Site.AbutmentSolid
        Pads = Site.Pad.Pads
        LeftSide = Site.LeftTopSide
        RightSide = Site.RightTopSide
        UserId = MySys.UserID
        MinYOffset = 0
    End Sub
    Public Property PierLayer() As String
        Get
            Return mPierLayer
        End Get
        Set(ByVal value As String)
            mPierLayer = value
        End Set
    End Property
    Public Property PadLayer() As String
        Get
            Return mPadLayer
        End Get
        Set(ByVal value As String)
            mPadLayer = value
        End Set
    End Property
    Public Property DimOffset0() As Double
        Get
            Return mDimOffset0
        End Get
        Set(ByVal value As Double)
            mDimOffset0 = value
        End Set
    End Property
    Public Property DimOffset1() As Double
        Get
            Return mDimOffset1
        End Get
        Set(ByVal value As Double)
            mDimOffset1 = value
        End Set
    End Property
    Public Property LastMinY() As Double       '最后Y坐标
        Get
            Return mLastMinY
        End Get
        Set(ByVal value As Double)
            mLastMinY = value
        End Set
    End Property
    Public Property RealPierHeight() As Double '桥墩高
        Get
            Return mRealPierHeight
        End Get
        Set(ByVal value As Double)
            mRealPierHeight = value
        End Set
    End Property
    Public Property DwgPierHeight() As Double
        Get
            Return mDwgPierHeight
        End Get
        Set(ByVal value As Double)
            mDwgPierHeight = value
        End Set
    End Property
    Public Property RealPileLength() As Double '桩柱长度
        Get
            Return mRealPileLength
        End Get
        Set(ByVal value As Double)
            mRealPileLength = value
        End Set
    End Property
    Public Property DwgPileLength() As Double
        Get
            ' When no drawing length has been set, four pile diameters are used; for example,
            ' a diameter of 1.2 gives a drawn pile length of 4.8.
            Dim PileLength As Double = mDwgPileLength
            If PileLength = 0 Then PileLength = 4 * Base.Size.PileDiameter
            Return PileLength
        End Get
        Set(ByVal value As Double)
            mDwgPileLength = value
        End Set
    End Property
    Public Property MaxSideX() As Double
        Get
            Return mMaxSideX
        End Get
        Set(ByVal value As Double)
            mMaxSideX = value
        End Set
    End Property
    Public Property MinSideX() As Double
        Get
            Return mMinSideX
        End Get
        Set(ByVal value As Double)
            mMinSideX = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the whole elevation in a fixed order: title, side blocks and cap beam, pier body,
    ''' center lines, pads and supports, base and piles, dimensions, and finally the arrows.
    ''' BasePt is the model origin, MovePt is its paper position and ScaleK is the paper scale
    ''' passed to every ChangeCoord call.
    ''' </summary>
    Public Sub Drawing(ByVal List As Entity.List, ByVal ScaleK As Double, ByVal BasePt() As Double, ByVal MovePt() As Double)
        ' ReDim Preserve allocates a new three-element array for the local parameter, so a
        ' two-element point from the caller still works and the caller's own array is left
        ' unchanged.
        ReDim Preserve BasePt(2)
        ' The title needs only the top bounding box, so it can be placed before any geometry
        ' is drawn.
        Me.AddTitle(MovePt, ScaleK, List)
        '画墩身――正面墩身轮廓线
        Dim Dims As List(Of Entity.DimAligned)
        Dim ii, jj As Integer
        Dim plV As Entity.Pline
        Dim OutLis() As List(Of Entity.Line)
        Dim Lis As List(Of Entity.Line) = Nothing
        Dim Xpt() As Double
        Dim OutPLs() As List(Of Entity.Pline)
        Dim PLs As List(Of Entity.Pline) = Nothing
        Dim plV2 As Entity.Pline
        Dim y0 As Double
        Dim LineV As Entity.Line

        ' The side blocks stand on the cap beam's top line when a beam solid exists; otherwise
        ' they stand on the pier top line.
        If Me.TopBeam.Solid IsNot Nothing Then
            LineV = Me.TopBeam.GetLateralTopLine
        Else
            LineV = GetPierTopLine()
        End If
        PLs = New List(Of Entity.Pline)
        ' Each side outline is Nothing when its side block is missing or no more than 0.01
        ' high.
        plV = GetLeftSidePline(LineV)
        plV2 = GetRightSidePline(LineV)
        PLs.Add(plV)
        PLs.Add(plV2)
        Entity.ChangeCoord.GetPlines(PLs, BasePt, MovePt, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)

        ' BZline stays Nothing when there is no beam, which turns off the trimming of the pier
        ' outline further down.
        Dim BZline As Entity.Line = Nothing
        y0 = 0
        If Me.TopBeam.Solid IsNot Nothing Then
            ' Fills Lis and PLs with the beam's lateral lines and polylines; y0 then receives
            ' the beam's center height so the pier body can start below it.
            Me.TopBeam.GeLateralLines(Lis, PLs)
            y0 = Me.TopBeam.GetLateralCenterHeight
            If Lis IsNot Nothing Then
                ' Copied before splitting, so the trim reference keeps the full length of the
                ' beam's last line even after the line is cut under the side blocks.
                BZline = Lis(Lis.Count - 1).Copy
                ' The side outlines start and end on the top line, so the split removes the
                ' part of the beam line that each block covers.
                Me.SplitLinesAtPline(Lis, plV)
                Me.SplitLinesAtPline(Lis, plV2)
                Entity.ChangeCoord.Getlines(Lis, BasePt, MovePt, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)
            End If
            If PLs IsNot Nothing Then
                Entity.ChangeCoord.GetPlines(PLs, BasePt, MovePt, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)
            End If
        End If

        '获取桥墩立面轮廓线
        OutLis = Nothing
        OutPLs = Nothing
        ' OutPLs and OutLis come back as parallel arrays, one entry per group of the outline;
        ' the loop below indexes OutPLs by OutLis' bounds, so both must have the same length.
        GetPierOutLine(OutPLs, OutLis, y0)

        ' The target keeps BasePt's x and uses -y0 as its y, so the Change calls below move
        ' the outline only vertically, dropping it by the beam height as the code's comment
        ' says (move to the pier top).
        Xpt = {BasePt(0), -y0, 0}
        '移动到桥墩顶
        For ii = 0 To UBound(OutPLs)
            For jj = 0 To OutPLs(ii).Count - 1
                OutPLs(ii)(jj) = Entity.ChangeCoord.Change(OutPLs(ii)(jj), BasePt, Xpt, 1.0, 0)
            Next
        Next
        For ii = 0 To UBound(OutLis)
            For jj = 0 To OutLis(ii).Count - 1
                OutLis(ii)(jj) = Entity.ChangeCoord.Change(OutLis(ii)(jj), BasePt, Xpt, 1.0, 0)
            Next
        Next

        For ii = 0 To UBound(OutLis)
            If BZline IsNot Nothing Then
                ' Cuts the pier outline back where it meets the beam line, so the pier is not
                ' drawn through the cap beam.
                FrontPier.TrimFrontEntities(OutLis(ii), OutPLs(ii), BZline)
            End If
            If Me.TopBeam Is Nothing Then
                Me.SplitLinesAtPline(OutLis(ii), plV)
                Me.SplitLinesAtPline(OutLis(ii), plV2)
            End If
            ' The polylines go out with an empty layer name, while the plain lines use
            ' PierLayer.
            Entity.ChangeCoord.GetPlines(OutPLs(ii), BasePt, MovePt, 0.0, ScaleK, "", Nothing, List, False)
            Entity.ChangeCoord.Getlines(OutLis(ii), BasePt, MovePt, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)
        Next

        Lis = Me.GetlaterialPierCenterLine(Me.PierSite)
        Entity.ChangeCoord.Getlines(Lis, BasePt, MovePt, 0.0, ScaleK, "", Nothing, List, False)
        ' Pad center lines are drawn first; GetPadPLine then replaces both Lis and PLs through
        ' ByRef with the pad and support outlines and the support cross lines.
        Lis = Me.GetPadCenterLines()
        Entity.ChangeCoord.Getlines(Lis, BasePt, MovePt, 0.0, ScaleK, "", Nothing, List, False)
        Me.GetPadPLine(Me.PierSite, Lis, PLs)

        Entity.ChangeCoord.GetPlines(PLs, BasePt, MovePt, 0.0, ScaleK, "支座", Nothing, List, False)
        Entity.ChangeCoord.Getlines(Lis, BasePt, MovePt, 0.0, ScaleK, "拉杆", Nothing, List, False)

        '画桩柱
        Dim pts() As Double = New Double(2) {}
        ' pts is the paper position of the pier bottom: for MovePt y = 100, DwgPierHeight = 8
        ' and ScaleK = 2 it is 100 - 16 = 84, with z left at 0.
        pts(0) = MovePt(0)
        pts(1) = MovePt(1) - System.Math.Abs(Me.DwgPierHeight) * ScaleK
        '画基础
        PLs = Me.Base.Lateral.GeBasePlines()
        Entity.ChangeCoord.GetPlines(PLs, BasePt, pts, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)
        ' The CType throws InvalidCastException unless Base.Lateral really is a
        ' DataIO.BaseFront.
        PLs = CType(Me.Base.Lateral, DataIO.BaseFront).GetTopBreakPLine(Me.DwgPileLength, True, Me.PierSite.BaseSize.LayerHeight)
        Entity.ChangeCoord.GetPlines(PLs, BasePt, pts, 0.0, ScaleK, "", Nothing, List, False)

        plV = Me.Base.Lateral.GeLayerPline
        PLs = New List(Of Entity.Pline)
        PLs.Add(plV)
        Entity.ChangeCoord.GetPlines(PLs, BasePt, pts, 0.0, ScaleK, Me.PierLayer, Nothing, List, False)
        ' The cushion layer under the base is hatched only when it is thicker than 0.01; the
        ' pattern scale follows the project scale, so ScaleK 100 gives 0.5.
        If Me.PierSite.BaseSize.LayerHeight > 0.01 Then
            Dim hH1 As Entity.Hatch = New Entity.Hatch
            hH1.OutPline = New List(Of Entity.Pline)
            ' The hatch boundary is the same list that was just drawn, so it holds only the
            ' layer polyline.
            hH1.OutPline = PLs
            hH1.PatternName = "AR-CONC"
            hH1.PatternScale = Me.Project.ScaleK / 200.0
            hH1.PatternAngle = 0
            List.Hatchs.Add(hH1)
        End If

        ' Pile center lines are measured from the pier top, not the base, so they are mapped
        ' to MovePt rather than to pts.
        Lis = Me.GetPileLateralCenterLine()
        Entity.ChangeCoord.Getlines(Lis, BasePt, MovePt, 0.0, ScaleK, "桩柱", Nothing, List, True)
        '标注
        Dims = Me.GetDimV
        Entity.ChangeCoord.GetDims(Dims, BasePt, MovePt, 0.0, ScaleK, "定向标注", Nothing, List, Me.Project, False)

        Dims = Me.GetTopDims()
        Entity.ChangeCoord.GetDims(Dims, BasePt, MovePt, 0.0, ScaleK, "定向标注", Nothing, List, Me.Project, False)
        Dims = Me.GetBottomDims()
        Entity.ChangeCoord.GetDims(Dims, BasePt, MovePt, 0.0, ScaleK, "定向标注", Nothing, List, Me.Project, False)

        ' Pile-tip paper y: with pts y = 84, BaseHeight = 2, a pile length of 4.8 and ScaleK =
        ' 2 this gives 84 - 13.6 = 70.4. It must be set before AddArrows, which reads it.
        Me.LastMinY = pts(1) - (Me.Base.Size.BaseHeight + Me.DwgPileLength) * ScaleK
        Me.AddArrows(MovePt, pts, ScaleK, List)
        Me.AddAltitudes(MovePt, ScaleK, List)
    End Sub
    '添加标题
    Private Sub AddTitle(ByVal SecPos() As Double, ByVal SecK As Double, ByVal List As Entity.List)
        Dim pt0(2), pt2() As Double
        Dim Tit1 As Block.SectionTitle
        '默认画法时添加标题文字
        GetTopBoundingBox(Nothing, pt2)
        pt0(0) = SecPos(0)
        ' In the bounding-box arrays, index 2 carries the top height; index 1 carries the
        ' horizontal extent used in AddArrows.
        pt0(1) = SecPos(1) + (pt2(2) * SecK) + 20
        Tit1 = New Block.SectionTitle(pt0, "立面图", 4, 2.0, 1000 / SecK, 0.6)
        Tit1.AddList(List)
    End Sub
    '添加上部箭头
    Private Sub AddArrows(ByVal SecPos() As Double, ByVal Alt() As Double, ByVal SecK As Double, ByVal List As Entity.List)
        Dim arrow1 As Block.SectionArrow
        Dim LineV As Entity.Line
        Dim pt0(), pt2() As Double
        '上部箭头
        GetTopBoundingBox(pt0, pt2)
        LineV = New Entity.Line
        ' The top arrow overhangs the box by 6 paper units on the left and 10 on the right;
        ' the lower arrow below uses 6 on each side.
        LineV.Pt1(0) = pt0(1) * SecK + SecPos(0) - 6
        LineV.Pt1(1) = SecPos(1) + pt2(2) * SecK
        LineV.Pt2(0) = pt2(1) * SecK + SecPos(0) + 10
        LineV.Pt2(1) = LineV.Pt1(1)
        arrow1 = New Block.SectionArrow(LineV, "JckCotes", Block.ArrowDir.Left)
        arrow1.WideLineLength = 5
        arrow1.AddList(List)
        '下部箭头
        LineV = New Entity.Line
        LineV.Pt1(0) = pt0(1) * SecK + Alt(0) - 6
        LineV.Pt1(1) = Alt(1)
        LineV.Pt2(0) = pt2(1) * SecK + Alt(0) + 6
        LineV.Pt2(1) = LineV.Pt1(1)
        arrow1 = New Block.SectionArrow(LineV, "JckCotes", Block.ArrowDir.Left)
        arrow1.WideLineLength = 5
        arrow1.AddList(List)
        '添加顶箭头2
        LineV = New Entity.Line
        LineV.Pt1(0) = pt0(1) * SecK + SecPos(0)
        ' Relies on LastMinY already being set by Drawing; the arrow starts 5 paper units
        ' below the pile tips and ends 18 above the top of the box.
        LineV.Pt1(1) = Me.LastMinY - 5
        LineV.Pt2(0) = LineV.Pt1(0)
        LineV.Pt2(1) = SecPos(1) + pt2(2) * SecK + 18
        arrow1 = New Block.SectionArrow(LineV, "JckCotes", Block.ArrowDir.Left)
        arrow1.TextHorizontal = True
        arrow1.WideLineLength = 5
        arrow1.AddList(List)
    End Sub
    '作用：获得桥墩主体立面轮廓线PLs()，主要为主梁下，系梁上
    '参数：PLs()-立面主体PLine();TopbeamH-以主梁高度确定立面主体轮廓时的主梁高度。
    Public Overridable Sub GetPierOutLine(ByRef PLs() As List(Of Entity.Pline), ByRef Lis() As List(Of Entity.Line), ByVal TopbeamH As Double)
        Me.PierSite.PierSolid.GeLateralLines(Me.DwgPierHeight - TopbeamH, Lis, PLs)
    End Sub
    '作用：获得桥墩顶平台线
    Public Overridable Function GetPierTopLine() As Entity.Line
        GetPierTopLine = Me.PierSite.PierSolid.GetLateralTopLine
    End Function
    '作用：桥墩主体平面所占范围，一般为墩身顶
    Public Overridable Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Me.PierSite.PierSolid.GetPierTopPline(Nothing, Nothing, MinPt, MaxPt)
    End Sub
    '作用：获得桥墩底部截面线
    '参数：MinPts,MaxPts-用于接收返回的数据
    Public Overridable Sub GetBottomBoundingBox(ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        Dim Y0 As Double
        ' Takes the y of the last corner in the front left data, adds 1 and forces the result
        ' negative: a corner at -7.5 gives -6.5, and a corner at 7.5 gives -8.5. The Corner
        ' list must not be empty.
        Y0 = Me.Pier.Front.LeftData.Corner(Me.Pier.Front.LeftData.Corner.Count - 1).Pt(1) + 1
        Me.PierSite.PierSolid.GetPierBottomBoundBox(-Abs(Y0), MinPts, MaxPts)
    End Sub
    '获得桩柱中轴线
    Public Function GetPileLateralCenterLine() As List(Of Entity.Line)
        Dim ii As Integer
        Dim LineV As Entity.Line
        Dim Lis As List(Of Entity.Line)
        Dim PileCenterX() As Double
        Lis = New List(Of Entity.Line)
        PileCenterX = Me.Base.Lateral.PileCenterX
        For ii = 0 To UBound(PileCenterX)
            LineV = New Entity.Line
            LineV.Pt1(0) = PileCenterX(ii)
            LineV.Pt1(1) = -(Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight) + Me.Base.Size.PileIn + 0.2
            LineV.Pt2(0) = PileCenterX(ii)
            LineV.Pt2(1) = -(Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight + Me.DwgPileLength) - 0.2
            Lis.Add(LineV)
        Next
        Return Lis
    End Function
    '作用：获得侧面桥墩中心线
    Public Overridable Function GetlaterialPierCenterLine(ByVal Site As PierAltitude) As List(Of Entity.Line)
        Dim ii As Integer
        Dim LineV, LineV2 As Entity.Line
        Dim CenterLine As List(Of Entity.Line)
        Dim PT0() As Double
        CenterLine = New List(Of Entity.Line)
        '获得墩底线
        LineV2 = Nothing
        If Me.TopBeam.Solid IsNot Nothing Then
            LineV2 = Me.TopBeam.GetLateralBottomLine
            LineV2 = Entity.OffSet.OffsetAtLeft(LineV2, 0.2)
        End If
        ' With more than one column, each Zi value gets its own center line from 0.2 above the
        ' top to 0.3 below the pier bottom.
        If Me.Pier.SecData.CountZ > 1 Then
            For ii = 0 To Me.Pier.SecData.CountZ - 1
                LineV = New Entity.Line
                LineV.Pt1(0) = Me.Pier.SecData.Zi(ii)
                LineV.Pt1(1) = 0.2
                LineV.Pt2(0) = Me.Pier.SecData.Zi(ii)
                LineV.Pt2(1) = -Abs(Me.DwgPierHeight) - 0.3
                If LineV2 IsNot Nothing Then LineV = Entity.GetTrim.TrimLeft(LineV, LineV2, False)
                LineV.Layer = "立面中心线"
                CenterLine.Add(LineV)
            Next
        Else
            If Site.PierEx <> 0 Then
                LineV = New Entity.Line
                LineV.Pt1(0) = Site.PierEx
                LineV.Pt1(1) = 0.2
                LineV.Pt2(0) = Site.PierEx
                LineV.Pt2(1) = -Abs(Me.DwgPierHeight) - 0.3
                LineV.Layer = "立面中心线"
                CenterLine.Add(LineV)
            End If
        End If
        LineV = New Entity.Line
        LineV.Pt1(0) = 0
        LineV.Pt1(1) = 0.2
        LineV.Pt2(0) = 0
        LineV.Pt2(1) = -Abs(Me.DwgPierHeight) - 0.3
        LineV.Layer = "立面中心线"
        CenterLine.Add(LineV)
        ' An offset smaller than 0.001 is treated as zero, so no separate line is drawn for
        ' the site center.
        If System.Math.Abs(Site.Site.CenterZ) > 0.001 Then
            LineV = New Entity.Line
            LineV.Pt1(0) = -Site.Site.CenterZ
            LineV.Pt1(1) = 0.2
            LineV.Pt2(0) = -Site.Site.CenterZ
            ' This line stops halfway down the pier instead of at its bottom.
            LineV.Pt2(1) = -System.Math.Abs(Me.DwgPierHeight) / 2.0 - 0.3
            LineV.Layer = "立面中心线"
            CenterLine.Add(LineV)
        End If
        Call GetTopBoundingBox(Nothing, PT0)
        LineV = New Entity.Line
        LineV.Pt1(0) = -Site.Site.CenterZ + Site.Site.AltitudeZ
        ' Starts above the top bounding box by 20 / Project.ScaleK in model units, which is
        ' 0.2 at ScaleK 100.
        LineV.Pt1(1) = PT0(2) + 20 / Project.ScaleK
        LineV.Pt2(0) = LineV.Pt1(0)
        LineV.Pt2(1) = -System.Math.Abs(Me.DwgPierHeight) / 2.0 - 0.3
        LineV.Layer = "立面中心线"
        CenterLine.Add(LineV)
        Return CenterLine
    End Function
    '获得承台中轴线
    Private Function GetPadCenterLines() As List(Of Entity.Line)
        Dim ii As Integer
        Dim LineV As Entity.Line
        Dim Lis As List(Of Entity.Line)
        Dim Ex, Ey As Double
        Lis = New List(Of Entity.Line)

        Ey = Me.PierSite.PierTopCenterY
        ' Ey is read before this check, so PierSite itself must exist even when there are no
        ' pads.
        If Me.PierSite.Pad.Pads Is Nothing Then Return Nothing
        For ii = 0 To Me.PierSite.Pad.Pads.Count - 1
            Ex = Me.PierSite.Pad.Pads(ii).Xi
            ' The thresholds differ: Xi below -0.001 counts as left and above 0.01 as right,
            ' and anything from -0.001 to 0.01 falls to the center branch.
            If Ex < -0.001 Then
                '左支座
                LineV = New Entity.Line
                LineV.Pt1(0) = Me.PierSite.Pad.Pads(ii).Zi
                ' The Zi * PierTopi term follows the cross slope of the top; for Zi = 1.5 and
                ' PierTopi = 0.02 the line rises 0.03.
                LineV.Pt1(1) = Me.PierSite.PierTopLeftY - Ey + 0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + Me.PierSite.Pad.Pads(ii).HeightY + Me.PierSite.Pad.Pads(ii).SupportHeight
                LineV.Pt2(0) = Me.PierSite.Pad.Pads(ii).Zi
                LineV.Pt2(1) = Me.PierSite.PierTopLeftY - Ey - 0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + 0
                LineV.Layer = "系梁中心线"
                Lis.Add(LineV)
            ElseIf Ex > 0.01 Then
                '右支座
                LineV = New Entity.Line
                LineV.Pt1(0) = Me.PierSite.Pad.Pads(ii).Zi
                LineV.Pt1(1) = Me.PierSite.PierTopRightY - Ey + 0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + Me.PierSite.Pad.Pads(ii).HeightY + Me.PierSite.Pad.Pads(ii).SupportHeight
                LineV.Pt2(0) = Me.PierSite.Pad.Pads(ii).Zi
                LineV.Pt2(1) = Me.PierSite.PierTopRightY - Ey - 0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + 0
                LineV.Layer = "系梁中心线"
                Lis.Add(LineV)
            Else
                '直线角度
                LineV = New Entity.Line
                LineV.Pt1(0) = Me.PierSite.Pad.Pads(ii).Zi
                ' The center branch uses the top center height itself, so no left or right
                ' height minus Ey is added.
                LineV.Pt1(1) = 0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + Me.PierSite.Pad.Pads(ii).HeightY + Me.PierSite.Pad.Pads(ii).SupportHeight
                LineV.Pt2(0) = Me.PierSite.Pad.Pads(ii).Zi
                LineV.Pt2(1) = -0.2 + Me.PierSite.Pad.Pads(ii).Zi * Me.PierSite.PierTopi + 0
                LineV.Layer = "系梁中心线"
                Lis.Add(LineV)
            End If
        Next
        Return Lis
    End Function
    '作用：获得2003图集系梁n形图画法――每个弓柄截面
    Private Function GetLeftSidePline(ByVal TopLine As Entity.Line) As Entity.Pline
        If TopLine Is Nothing Then Return Nothing
        Dim PLV As Entity.Pline
        Dim PTV As Entity.Point
        Dim Y0 As Double
        Dim X0 As Double
        Dim SideV As DataIO.DataSideBlock
        PLV = Nothing
        '判断是否有弓柄尺寸
        If Me.LeftSide IsNot Nothing Then
            If Me.LeftSide.Height > 0.01 Then
                SideV = Me.LeftSide
                X0 = TopLine.Pt1(0) + Math.Abs(SideV.SideZ)
                ' Y0 is interpolated on the top line, so the block follows a sloped beam top.
                Y0 = Me.GetYOnLine(TopLine, X0)
                PLV = New Entity.Pline
                PTV = New Entity.Point
                PTV.Pt(0) = X0
                PTV.Pt(1) = Y0
                PLV.Pts.Add(PTV)

                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ
                PTV.Pt(1) = Y0 + SideV.Height
                PLV.Pts.Add(PTV)
                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ + SideV.WidthTop
                PTV.Pt(1) = Y0 + SideV.Height
                PLV.Pts.Add(PTV)
                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ + SideV.WidthBottom
                ' The last point is put back on the top line, so both ends lie on it;
                ' SplitLinesAtPline depends on this to find the beam line under the block.
                PTV.Pt(1) = GetYOnLine(TopLine, PTV.Pt(0))
                PLV.Pts.Add(PTV)
                SideV = Nothing
            End If
        End If
        Return PLV
    End Function
    '作用：获得2003图集系梁n形图画法――每个弓柄截面
    Private Function GetRightSidePline(ByVal TopLine As Entity.Line) As Entity.Pline
        If TopLine Is Nothing Then Return Nothing
        Dim PLV As Entity.Pline
        Dim PTV As Entity.Point
        Dim Y0 As Double
        Dim X0 As Double
        Dim SideV As DataIO.DataSideBlock
        PLV = Nothing
        '判断是否有弓柄尺寸
        If Me.RightSide IsNot Nothing Then
            If Me.RightSide.Height > 0.01 Then
                SideV = Me.RightSide
                X0 = TopLine.Pt2(0) - Math.Abs(SideV.SideZ)
                Y0 = Me.GetYOnLine(TopLine, X0)
                PLV = New Entity.Pline
                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ - SideV.WidthBottom
                PTV.Pt(1) = GetYOnLine(TopLine, PTV.Pt(0))
                PLV.Pts.Add(PTV)

                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ - SideV.WidthTop
                PTV.Pt(1) = Y0 + SideV.Height
                PLV.Pts.Add(PTV)
                PTV = New Entity.Point
                PTV.Pt(0) = X0 + SideV.SideDZ
                PTV.Pt(1) = Y0 + SideV.Height
                PLV.Pts.Add(PTV)
                PTV = New Entity.Point
                PTV.Pt(0) = X0
                PTV.Pt(1) = Y0
                PLV.Pts.Add(PTV)
                SideV = Nothing
            End If
        End If
        Return PLV
    End Function

    '作用：获得承台平台线
    Public Sub GetPadPLine(ByVal Site As PierAltitude, ByRef Lis As List(Of Entity.Line), ByRef PLs As List(Of Entity.Pline))
        Dim ii As Integer
        Dim yy, mm As Double
        Dim TanValue As Double
        Dim PLV As Entity.Pline
        Dim PTV As Entity.Point
        Dim Ey As Double
        Dim Linev As Entity.Line
        PLs = New List(Of Entity.Pline)
        Lis = New List(Of Entity.Line)
        If Site.Pad Is Nothing Then Exit Sub
        If Site.Pad.Pads Is Nothing Then Exit Sub
        Ey = Site.PierTopCenterY
        TanValue = Site.PierTopi
        For ii = 0 To Site.Pad.Pads.Count - 1 '支座个数
            PLV = New Entity.Pline
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi - Site.Pad.Pads(ii).LengthZ / 2
            ' The bottom corners follow the top slope: for LengthZ = 0.6 and TanValue = 0.02
            ' the left corner drops 0.006 and the right one rises 0.006.
            PTV.Pt(1) = Site.Pad.Pads(ii).PadBottomY - Ey - Site.Pad.Pads(ii).LengthZ / 2 * TanValue
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi - Site.Pad.Pads(ii).LengthZ / 2
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY - Ey
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi + Site.Pad.Pads(ii).LengthZ / 2
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY - Ey
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi + Site.Pad.Pads(ii).LengthZ / 2
            PTV.Pt(1) = Site.Pad.Pads(ii).PadBottomY - Ey + Site.Pad.Pads(ii).LengthZ / 2 * TanValue
            PLV.Pts.Add(PTV)
            PLs.Add(PLV)
            '画支座
            yy = Site.Pad.Pads(ii).SupportData.LengthZ
            mm = Site.Pad.Pads(ii).SupportData.HeightY / 1000

            PLV = New Entity.Pline
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi - yy / 2 / 1000
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY - Ey
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi - yy / 2 / 1000
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY + mm - Ey
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi + yy / 2 / 1000
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY + mm - Ey
            PLV.Pts.Add(PTV)
            PTV = New Entity.Point
            PTV.Pt(0) = Site.Pad.Pads(ii).Zi + yy / 2 / 1000
            PTV.Pt(1) = Site.Pad.Pads(ii).PadTopY - Ey
            PLV.Pts.Add(PTV)
            PLs.Add(PLV)
            '画支座中心线
            Linev = New Entity.Line
            ' Links opposite corners 0–2 and 1–3, which draws an X across the support. Clone
            ' gives each line its own arrays instead of sharing them with the polyline points.
            Linev.Pt1 = PLV.Pts(0).Pt.Clone
            Linev.Pt2 = PLV.Pts(2).Pt.Clone
            Lis.Add(Linev)
            Linev = New Entity.Line
            Linev.Pt1 = PLV.Pts(1).Pt.Clone
            Linev.Pt2 = PLV.Pts(3).Pt.Clone
            Lis.Add(Linev)
        Next
    End Sub
    '作用：获得板式座顶面2003图集平面图
    Friend Function GetTopDims() As List(Of Entity.DimAligned)
        '获得标注
        Dim DimLine As Entity.Line
        Dim DimGroup As Entity.DimAlignedGroup
        Dim Dim1 As Entity.DimAligned
        Dim Dims As List(Of Entity.DimAligned)
        Dim ttV() As Double
        Dim PT0(), PT2() As Double
        Dim LayerName As String

        Dims = New List(Of Entity.DimAligned)

        PT0 = Nothing
        PT2 = Nothing
        LayerName = Me.PierLayer
        ' The extents come from the cap beam's top polyline when a beam solid exists,
        ' otherwise from the pier top box.
        If Me.TopBeam.Solid IsNot Nothing Then
            Me.TopBeam.GetTopPline(Nothing, Nothing, PT0, PT2)
        Else
            GetTopBoundingBox(PT0, PT2)
        End If

        DimLine = New Entity.Line
        ' Index 1 of the corner arrays is the horizontal extent and index 2 is the height, as
        ' in AddTitle.
        DimLine.Pt1(0) = PT0(1)
        DimLine.Pt1(1) = PT2(2)

        DimLine.Pt2(0) = PT2(1)
        DimLine.Pt2(1) = DimLine.Pt1(1)


        Dim1 = New Entity.DimAligned(Me.Project)
        Dim1.BaseLine = DimLine.Copy
        Dim1.TextDistance = -Me.DimOffset1
        Dims.Add(Dim1)
        ttV = PlanePier.GetTopDimZi(PT0(1), PT2(1), Me.Pads)
        DimGroup = New Entity.DimAlignedGroup(Me.Project, ttV)
        DimGroup.BaseLine = DimLine.Copy
        DimGroup.TextDistance = -Me.DimOffset0
        DimGroup.SpaceScaled = True
        DimGroup.BaseLineChanged = True
        DimGroup.SpaceScaleK = Project.ScaleK
        DimGroup.GetDim()
        If DimGroup.AllDim IsNot Nothing Then
            Dim ii As Integer
            For ii = 0 To UBound(DimGroup.AllDim)
                Dims.Add(DimGroup.AllDim(ii))
            Next
        End If
        Return Dims
    End Function
    '作用：获得立面2003图集桥墩底部标注――主要是盖梁，系梁之间
    Friend Function GetBottomDims() As List(Of Entity.DimAligned)
        Dim PtA() As Double
        Dim Dim1 As Entity.Line, DimGroup As Entity.DimAlignedGroup
        Dim Dim0 As Entity.DimAligned
        Dim Dims As List(Of Entity.DimAligned)
        Dim PT0, PTOffset As Double
        Dim BaseY As Double
        Dim MinPts, MaxPts As List(Of Entity.Point)
        '获得用于标注的尺寸点

        PT0 = Me.PierSite.BaseEz - Me.Base.Size.BottomWidthY / 2
        PTOffset = Me.PierSite.BaseEz + Me.Base.Size.BottomWidthY / 2
        BaseY = -(Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight)
        '获得墩身右部标注
        Dims = New List(Of Entity.DimAligned)
        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        Dim0.BaseLine.Pt1(0) = PT0
        Dim0.BaseLine.Pt1(1) = BaseY
        Dim0.BaseLine.Pt2(0) = PTOffset
        Dim0.BaseLine.Pt2(1) = BaseY

        Dim0.TextDistance = -Me.DimOffset0
        Dims.Add(Dim0)
        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        ' The two margin dimensions extend outward from each edge of the base by LayerToSide.
        Dim0.BaseLine.Pt1(0) = PT0 - CDbl(Me.Base.Size.LayerToSide)
        Dim0.BaseLine.Pt1(1) = BaseY
        Dim0.BaseLine.Pt2(0) = PT0
        Dim0.BaseLine.Pt2(1) = BaseY
        Dim0.TextDistance = -Me.DimOffset0
        Dims.Add(Dim0)
        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        Dim0.BaseLine.Pt1(0) = PTOffset
        Dim0.BaseLine.Pt1(1) = BaseY
        Dim0.BaseLine.Pt2(0) = PTOffset + CDbl(Me.Base.Size.LayerToSide)
        Dim0.BaseLine.Pt2(1) = BaseY
        Dim0.TextDistance = -Me.DimOffset0
        Dims.Add(Dim0)

        MinPts = Nothing
        MaxPts = Nothing
        ' The bottom box supplies the column extents that BasePlanePier.GetDimPierZi turns
        ' into chain points between the base edges.
        GetBottomBoundingBox(MinPts, MaxPts)
        PtA = BasePlanePier.GetDimPierZi(PT0, PTOffset, MinPts, MaxPts)

        DimGroup = New Entity.DimAlignedGroup(Me.Project, PtA)
        Dim1 = New Entity.Line
        Dim1.Pt1(0) = PT0
        Dim1.Pt1(1) = BaseY + Me.Base.Size.BaseHeight
        Dim1.Pt2(0) = PTOffset
        Dim1.Pt2(1) = BaseY + Me.Base.Size.BaseHeight
        DimGroup.TextDistance = -Me.DimOffset1
        DimGroup.BaseLine = Dim1
        DimGroup.SpaceScaled = True
        DimGroup.BaseLineChanged = True
        DimGroup.SpaceScaleK = Project.ScaleK
        DimGroup.GetDim()
        If DimGroup.AllDim IsNot Nothing Then
            Dim ii As Integer
            For ii = 0 To UBound(DimGroup.AllDim)
                Dims.Add(DimGroup.AllDim(ii))
            Next
        End If

        '获得桩柱标注
        PtA = BasePlanePier.GetDimPileZi(Me.Base.Size, PT0, PTOffset)

        DimGroup = New Entity.DimAlignedGroup(Me.Project, PtA)
        Dim1 = New Entity.Line
        Dim1.Pt1(0) = PT0
        Dim1.Pt1(1) = BaseY - Me.Base.Size.LayerHeight
        Dim1.Pt2(0) = PTOffset
        Dim1.Pt2(1) = BaseY - Me.Base.Size.LayerHeight
        ' Unlike the other rows this offset is positive, so the pile chain's text is placed on
        ' the opposite side of its base line.
        DimGroup.TextDistance = Me.DimOffset1
        DimGroup.BaseLine = Dim1
        DimGroup.SpaceScaled = True
        DimGroup.BaseLineChanged = True
        DimGroup.SpaceScaleK = Project.ScaleK
        DimGroup.GetDim()
        If DimGroup.AllDim IsNot Nothing Then
            Dim ii As Integer
            For ii = 0 To UBound(DimGroup.AllDim)
                Dims.Add(DimGroup.AllDim(ii))
            Next
        End If
        Return Dims
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object; Drawing assigns the result to a
    ''' List(Of Entity.DimAligned). It builds the vertical chain at MinSideX: beam height, pile,
    ''' base, pier, and cushion layer.
    ''' </summary>
    Public Function GetDimV()
        '获得标注
        Dim Dim0 As Entity.DimAligned
        Dim Dims As List(Of Entity.DimAligned)
        Dim Y0 As Double

        Y0 = 0
        Dims = New List(Of Entity.DimAligned)


        If Me.TopBeam.Solid IsNot Nothing Then
            If Me.TopBeam.Size.SecCount > 0 Then
                ' The beam's height is taken from the last input section's Y0, made negative
                ' so it is measured down from the top at 0.
                Y0 = Me.TopBeam.Size.InputSec(Me.TopBeam.Size.InputSec.Count - 1).Y0
                Y0 = -System.Math.Abs(Y0)
                Dim0 = New Entity.DimAligned(Me.Project)
                Dim0.BaseLine = New Entity.Line
                Dim0.BaseLine.Pt1(0) = Me.MinSideX
                Dim0.BaseLine.Pt1(1) = Y0
                Dim0.BaseLine.Pt2(0) = Dim0.BaseLine.Pt1(0)
                Dim0.BaseLine.Pt2(1) = 0
                Dim0.TextDistance = -Me.DimOffset1
                Dims.Add(Dim0)
            End If
        End If

        '添加桩柱标注
        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        Dim0.BaseLine.Pt1(0) = Me.MinSideX
        ' The pile dimension runs from the pile tip up to the base bottom.
        Dim0.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight + Me.DwgPileLength)
        Dim0.BaseLine.Pt2(0) = Dim0.BaseLine.Pt1(0)
        Dim0.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight)
        Dim0.TextDistance = -Me.DimOffset1
        ' When RealPileLength is 0, this dimension's text is replaced by the fixed string.
        If Me.RealPileLength = 0 Then
            Dim0.TextReplace = "%%130"
        End If
        Dims.Add(Dim0)


        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        Dim0.BaseLine.Pt1(0) = Me.MinSideX
        Dim0.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight)
        Dim0.BaseLine.Pt2(0) = Dim0.BaseLine.Pt1(0)
        Dim0.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight))
        Dim0.TextDistance = -Me.DimOffset1
        Dims.Add(Dim0)
        Dim0 = New Entity.DimAligned(Me.Project)
        Dim0.BaseLine = New Entity.Line
        Dim0.BaseLine.Pt1(0) = Me.MinSideX
        Dim0.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight))
        Dim0.BaseLine.Pt2(0) = Dim0.BaseLine.Pt1(0)
        ' Y0 is still 0 when there is no beam, so the pier dimension then reaches the top.
        Dim0.BaseLine.Pt2(1) = Y0
        Dim0.TextDistance = -Me.DimOffset1
        If Me.RealPierHeight = 0 Then
            Dim0.TextReplace = "%%130"
        End If
        Dims.Add(Dim0)
        ' Added only when the cushion layer is thicker than 0.01, matching the hatch rule in
        ' Drawing; it uses the inner offset DimOffset0.
        If Me.Base.Size.LayerHeight > 0.01 Then
            Dim0 = New Entity.DimAligned(Me.Project)
            Dim0.BaseLine = New Entity.Line
            Dim0.BaseLine.Pt1(0) = Me.MinSideX
            Dim0.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight + Me.Base.Size.LayerHeight)
            Dim0.BaseLine.Pt2(0) = Dim0.BaseLine.Pt1(0)
            Dim0.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight) + Me.Base.Size.BaseHeight)
            Dim0.TextDistance = -Me.DimOffset0
            Dims.Add(Dim0)
        End If
        Return Dims
    End Function
    '添加盖梁标高
    Private Sub AddAltitudes(ByVal SecPos() As Double, ByVal SecK As Double, ByVal List As Entity.List)
    End Sub

    '获得顶衹撑在的主体截面
    Private Sub SplitLinesAtPline(ByRef Lines As List(Of Entity.Line), ByVal plV As Entity.Pline)
        If Lines Is Nothing Or plV Is Nothing Then Exit Sub
        Dim DisV1, DisV2 As Double
        Dim ii As Integer
        Dim LineV As Entity.Line, LineV2 As Entity.Line, LineV3 As Entity.Line
        Dim Lis As List(Of Entity.Line)
        Lis = New List(Of Entity.Line)
        For ii = 0 To Lines.Count - 1
            ' Enabled is reset on every line and then used as a marker, so lines that were
            ' split are left out of the second pass.
            Lines(ii).Enabled = True
            LineV = Lines(ii)
            DisV1 = LineV.AbsolutDistanece(plV.Pt1)
            DisV2 = LineV.AbsolutDistanece(plV.Pt2)
            If DisV1 < 0.001 And DisV2 < 0.001 Then
                Lines(ii).Enabled = False
                LineV2 = GetVerticalLine(plV.Pt1)
                LineV3 = GetVerticalLine(plV.Pt2)
                ' Trimming against vertical lines through the two end points keeps only the
                ' beam line outside the side block's footprint.
                LineV = Entity.GetTrim.TrimRight(Lines(ii), LineV2, False)
                If LineV IsNot Nothing Then
                    LineV.Enabled = True
                    Lis.Add(LineV)
                End If
                LineV = Entity.GetTrim.TrimLeft(Lines(ii), LineV3, False)
                If LineV IsNot Nothing Then
                    LineV.Enabled = True
                    Lis.Add(LineV)
                End If
            End If
        Next
        For ii = 0 To Lines.Count - 1
            If Lines(ii).Enabled Then
                Lis.Add(Lines(ii))
            End If
        Next
        Lines = Lis
    End Sub
    '获得过给定点X坐标的竖直线
    Private Function GetVerticalLine(ByVal Pt0() As Double) As Entity.Line
        Dim LineV As Entity.Line
        LineV = New Entity.Line
        LineV.Pt1(0) = Pt0(0)
        LineV.Pt1(1) = -100
        LineV.Pt2(0) = Pt0(0)
        LineV.Pt2(1) = 100
        Return LineV
    End Function
    '获得给定截面X坐标Y对于直线的Y坐标
    Private Function GetYOnLine(ByVal LineV As Entity.Line, ByVal X As Double) As Double
        If LineV Is Nothing Then Return 0
        If LineV.Pt2(1) - LineV.Pt1(1) = 0 Then
            Return LineV.Pt1(1)
        End If
        Return LineV.Pt1(1) + (X - LineV.Pt1(0)) * (LineV.Pt2(1) - LineV.Pt1(1)) / (LineV.Pt2(0) - LineV.Pt1(0))
    End Function
End Class
