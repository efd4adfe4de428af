Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports PlaneSide = BeamData.PlaneSide
Imports Datas = BeamData.Datas
Imports Shape
Imports OverlapType = SystemData.OverlapTypeID
''' <summary>
''' Lays out one beam face's longitudinal corner bars along the beam axis as lists of
''' SpreadData. Each list's Zi to Zj range is clipped to the beam ends and, unless a layer
''' ignores grids, to the clear space between adjacent grid lines. GetZBarSpread is the entry
''' point: for each layer it works out the offset from the face to the bar centre and calls
''' GetZBarSpreads, which groups bars by Index, lets GetSpace split the range by grid and has
''' GetSpaces build and align the spreads. The shared _StartSideX and _EndSideX are fixed on the
''' first GetZBarSpreads call when they sit at the beam ends, so later layers reuse that result.
''' Shared helpers then pair spreads across lists for overlap, split double bars into drawing
''' positions and gather sorted, de-duplicated X values for dimensions.
''' </summary>
Public Class ZbarSpread
    Dim _Bars As Bars
    ''' <summary>
    ''' Start of the bar range, measured along the route from BeamStartSideX; a value below 0.01
    ''' counts as the very beam start and is replaced on the first GetZBarSpreads call by the
    ''' nearer edge start point.
    ''' </summary>
    Dim _StartSideX As Double
    ''' <summary>
    ''' End of the bar range on the same scale; a value within 0.01 of SizeData.SumL is replaced
    ''' on the first GetZBarSpreads call by the farther edge end point.
    ''' </summary>
    Dim _EndSideX As Double
    ''' <summary>
    ''' Supplies the edge lines, route, beam site angles and grid cross lines used to turn
    ''' geometry into positions along the beam.
    ''' </summary>
    Dim _Edge As PlaneSide
    ''' <summary>
    ''' _Datas and _MySys are cached from _Edge in the constructor; _MySys gives the ScaleK
    ''' passed to GetSpace.
    ''' </summary>
    Dim _Datas As Datas
    Dim _MySys As SystemData.Datas

#Region "属性"

    ''' <summary>
    ''' 获取任意一腹板上的任意相对左端线上点在临边线上设置之间距离的间距起始点的X坐标
    ''' </summary>
    Default ReadOnly Property StartXi(ByVal CenterToSide As Double) As Double
        Get
            ' Start of the range for a bar whose centre lies CenterToSide from the face, with
            ' no skew correction; a start of 0.3 and an offset of 0.06 give 0.36.
            Return _StartSideX + CenterToSide
        End Get
    End Property
    ''' <summary>
    ''' 获取任意一腹板上的任意相对左端线上点在临边线上设置之间距离的间距终点的X坐标
    ''' </summary>
    ReadOnly Property EndXi(ByVal CenterToSide As Double) As Double
        Get
            ' Mirror of StartXi, with the offset taken off the end: an end of 12.0 and an
            ' offset of 0.06 give 11.94.
            Return _EndSideX - CenterToSide
        End Get
    End Property
    ''' <summary>
    ''' 获取或者设置对象是否跨越了多个图
    ''' </summary>
    Property SpansDrawing As Boolean

#End Region
    ''' <summary>
    ''' 获取各类角筋的间距状态
    ''' </summary>
    Public Sub GetZBarSpread()
        ' Distance from the beam face to a corner bar centre: half the corner bar outer
        ' diameter, plus the full outer diameter of the first XBar of the matching layer, plus
        ' the net cover, with diameters divided by 1000. For example, 25 and 20 with a cover
        ' of 0.03 give 0.0125 + 0.02 + 0.03 = 0.0625.
        Dim CenterToSide As Double
        Dim OverType As SystemData.OverlapTypeID
        Dim Bars As Data()
        Dim ZbarAtGrid As Boolean
        '1.获取上上层角筋
        CenterToSide = _Bars.Zbar.TopTopZbarOutDiameter / 2000 + _Bars.XBar.TopTopXBar(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        ' The top-top layer falls back to TopUniteZBar when it has no bars of its own.
        If _Bars.Zbar.TopTopZBar IsNot Nothing Then
            Bars = _Bars.Zbar.TopTopZBar
        Else
            Bars = _Bars.Zbar.TopUniteZBar
        End If

        ' ZBarAtGrid is honoured for the top-top, bottom-bottom, cantilever and chamfer
        ' layers; TopLow and LowTop always pass False, so they are always split between grid
        ' lines.
        ZbarAtGrid = _Bars.BarSet.ZBarAtGrid
        ' Every call passes RightSide cast to SideLeftLine, so the right side must be of that
        ' type or the cast throws InvalidCastException.
        TopTopZBar = GetZBarSpreads(Bars, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)

        '2.获取其余各层及悬挑处角筋
        CenterToSide = _Bars.Zbar.TopLowZbarOutDiameter / 2000 + _Bars.XBar.TopLowXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        ' The lower top layer is clipped by the top web side edges rather than the outer side
        ' edges.
        TopLowZBar = GetZBarSpreads(_Bars.Zbar.TopLowZBar, CenterToSide, _Datas.Grids, OverType, False, _Edge.LeftSide.TopWebSide0, CType(_Edge.RightSide, BeamData.SideLeftLine).TopWebSide0)

        CenterToSide = _Bars.Zbar.LowTopZbarOutDiameter / 2000 + _Bars.XBar.LowTopXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        ' Both bottom layers are clipped by the bottom web side edges.
        LowTopZbar = GetZBarSpreads(_Bars.Zbar.LowTopZBar, CenterToSide, _Datas.Grids, OverType, False, _Edge.LeftSide.BeamBottomWebSide0, CType(_Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide0)

        CenterToSide = _Bars.Zbar.LowLowZbarOutDiameter / 2000 + _Bars.XBar.LowLowXBar(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        LowLowZbar = GetZBarSpreads(_Bars.Zbar.LowLowZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.BeamBottomWebSide0, CType(_Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide0)

        ' Cantilever layers are laid out only when present, and otherwise their fields are not
        ' assigned; the top ones reuse the top-top offset.
        If _Bars.Zbar.LArmTopZBar IsNot Nothing Then
            CenterToSide = _Bars.Zbar.TopTopZbarOutDiameter / 2000 + _Bars.XBar.TopTopXBar(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
            LeftTopArmZBar = GetZBarSpreads(_Bars.Zbar.LArmTopZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)
        End If

        If _Bars.Zbar.RArmTopZBar IsNot Nothing Then
            CenterToSide = _Bars.Zbar.TopTopZbarOutDiameter / 2000 + _Bars.XBar.TopTopXBar(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
            RightTopArmZBar = GetZBarSpreads(_Bars.Zbar.RArmTopZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)
        End If


        ' The lower cantilever layers reuse the TopLow offset but are still clipped by the
        ' outer SideEdge0 lines.
        If _Bars.Zbar.LArmLowZBar IsNot Nothing Then
            CenterToSide = _Bars.Zbar.TopLowZbarOutDiameter / 2000 + _Bars.XBar.TopLowXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
            LeftLowArmZBar = GetZBarSpreads(_Bars.Zbar.LArmLowZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)
        End If

        If _Bars.Zbar.RArmLowZBar IsNot Nothing Then
            CenterToSide = _Bars.Zbar.TopLowZbarOutDiameter / 2000 + _Bars.XBar.TopLowXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
            RightLowArmZBar = GetZBarSpreads(_Bars.Zbar.RArmLowZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)
        End If

        '3.获取角筋侧加腋纵筋
        CenterToSide = _Bars.Zbar.TopLowZbarOutDiameter / 2000 + _Bars.XBar.TopLowXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        TopCharmferZBar = GetZBarSpreads(_Bars.Zbar.TopInChamferZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.SideEdge0, CType(_Edge.RightSide, BeamData.SideLeftLine).SideEdge0)
        ' The bottom chamfer offset uses the outer diameter of the first LowInChamferZBar bar
        ' itself, not a layer-wide diameter.
        If _Bars.Zbar.LowInChamferZBar IsNot Nothing Then CenterToSide = _Bars.Zbar.LowInChamferZBar(0).OutDiameter / 2000 + _Bars.XBar.LowTopXBars(0).OutDiameter / 1000 + _Bars.BarSet.BeamNetCover
        LowCharmferZBar = GetZBarSpreads(_Bars.Zbar.LowInChamferZBar, CenterToSide, _Datas.Grids, OverType, ZbarAtGrid, _Edge.LeftSide.BeamBottomWebSide0, CType(_Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide0)
    End Sub

    ''' <summary>
    ''' Turns one layer into lists of spreads. Bars are grouped by Index, each group is split by
    ''' GetSpace, and every list produced is appended to the result in group order. Returns
    ''' Nothing when Bars is Nothing or nothing is produced.
    ''' </summary>
    Private Function GetZBarSpreads(ByVal Bars As Data(), ByVal CenterToSide As Double, ByVal GridDatas As List(Of DataIO.DataGrid), ByVal OverType As OverlapType, ByVal ZbarInGridRange As Boolean, ByVal LeftEdge As Entity.Pline, ByVal RightEdge As Entity.Pline) As List(Of SpreadData)()
        ' Resolves a beam-start position to the nearer of the two edge start points. Because
        ' the field is overwritten, later calls skip this unless the result is itself below
        ' 0.01, so the edges of the first layer decide it.
        If _StartSideX < 0.01 Then
            Dim DisL, DisR As Double
            DisL = _Edge.RouteData.GetMileageFormPoint(LeftEdge.Pt1, True) - _Edge.Datas.BeamStartSideX
            DisR = _Edge.RouteData.GetMileageFormPoint(RightEdge.Pt1, True) - _Edge.Datas.BeamStartSideX
            _StartSideX = Math.Min(DisL, DisR)
        End If
        ' The same rule for the end: the farther of the two edge end points, measured from
        ' BeamStartSideX.
        If _Edge.Datas.SizeData.SumL - _EndSideX < 0.01 Then
            Dim DisL, DisR As Double
            DisL = _Edge.RouteData.GetMileageFormPoint(LeftEdge.Pt2, True) - _Edge.Datas.BeamStartSideX
            DisR = _Edge.RouteData.GetMileageFormPoint(RightEdge.Pt2, True) - _Edge.Datas.BeamStartSideX
            _EndSideX = Math.Max(DisL, DisR)
        End If


        ' The larger absolute side angle at each end is converted from degrees to radians
        ' (4*Atan(1) is pi) and widens the face offset so the bar clears a skewed end.
        Dim AngleL, AngleR, SpreadWebDisL, SpreadWebDisR, StartX, EndX As Double

        '1.根据水平面上的间距距离计算出平面上间距离
        AngleL = Math.Max(Math.Abs(_Edge.BeamSite.StartLeftSideAngle), Math.Abs(_Edge.BeamSite.StartRightSideAngle)) * (4 * Math.Atan(1)) / 180

        AngleR = Math.Max(Math.Abs(_Edge.BeamSite.EndLeftSideAngle), Math.Abs(_Edge.BeamSite.EndRightSideAngle)) * (4 * Math.Atan(1)) / 180


        ' The offset along the beam equals the offset across it divided by the cosine: 0.0625
        ' at 60 degrees gives 0.0625 / 0.5 = 0.125, while at 0 degrees it stays 0.0625.
        SpreadWebDisL = CenterToSide / Math.Cos(AngleL)
        SpreadWebDisR = CenterToSide / Math.Cos(AngleR)

        ' StartX and EndX bound the layer when GetSpace keeps it as one range.
        StartX = _StartSideX + SpreadWebDisL
        EndX = _EndSideX - SpreadWebDisR


        ' The end resolution above runs even for a layer with no bars, so _StartSideX and
        ' _EndSideX can be fixed by the edges of an empty layer.
        If Bars Is Nothing Then
            Return Nothing
        End If
        Dim ii As Integer
        Dim StrIndexes(UBound(Bars)) As String
        For ii = 0 To UBound(Bars)
            StrIndexes(ii) = Bars(ii).Index
        Next
        ' Distinct Index values decide the groups, and each group's bars are laid out
        ' independently.
        StrIndexes = Maths.Array.RejectSame(StrIndexes)
        ' Holds at most 1001 lists across all groups before being trimmed.
        Dim LbarSp(1000) As List(Of SpreadData)
        Dim i, j, iNumber As Integer
        Dim AAA() As Data
        Dim Lbar() As List(Of SpreadData)
        For ii = 0 To UBound(StrIndexes)
            AAA = GetSameBars(Bars, StrIndexes(ii))
            ' GetSpace may return Nothing for a grid bay with no bars, and such entries are
            ' kept in the result.
            Lbar = GetSpace(GridDatas, AAA, StartX, EndX, _MySys.ScaleK, ZbarInGridRange, LeftEdge, RightEdge)
            '3.获取布置间距

            If Lbar IsNot Nothing AndAlso Lbar.Length > 0 Then
                For i = 0 To UBound(Lbar)
                    If Lbar(i) IsNot Nothing Then
                        For j = 0 To Lbar(i).Count - 1
                            ' Positions are recomputed with the MinSpreadSpace of the group's
                            ' first bar, replacing the MinSpace used inside GetSpaces.
                            Lbar(i)(j).GetSpreadZi(AAA(0).MinSpreadSpace, True)
                        Next
                    End If
                    ' Nothing lists are stored too, so callers must skip Nothing entries, as
                    ' SetOverLapBarSpace and GetSpreadXi do.
                    LbarSp(iNumber) = Lbar(i)
                    iNumber = iNumber + 1
                Next
            End If
        Next
        If iNumber > 0 Then
            ' Trims to the filled count; an empty result becomes Nothing rather than a
            ' zero-length array.
            ReDim Preserve LbarSp(iNumber - 1)
        Else
            LbarSp = Nothing
        End If
        Return LbarSp
    End Function
    ''' <summary>
    ''' 设置一排中所有可与相邻排重叠的钢筋间距类
    ''' </summary>
    ''' <param name="BarSP">已调整正确的钢筋间距类组</param>
    ''' <param name="OverlapType">重叠处理的类型</param>
    Public Shared Sub SetOverLapBarSpace(ByRef BarSP() As List(Of SpreadData), ByVal OverlapType As SystemData.OverlapTypeID, ByVal ScaleK As Double)
        ' Works in two passes. First every spread's CenterZi is reset to a clone of its
        ' SpreadZi, so the pairing starts from the raw positions. Then each spread is paired
        ' with every spread in a later list.
        If BarSP Is Nothing Then Return
        For i1 As Integer = 0 To UBound(BarSP)

            If BarSP(i1) Is Nothing OrElse BarSP(i1).Count <= 0 Then Continue For
            For ii As Integer = 0 To BarSP(i1).Count - 1
                BarSP(i1)(ii).CenterZi = BarSP(i1)(ii).SpreadZi.Clone
            Next
        Next
        ' Only spreads of different lists are paired, each pair once with the earlier list
        ' first; lists of 3 and 2 spreads give 6 calls to ZBarSpace.SetOverLapBarSpace, and
        ' spreads of the same list are never paired.
        For i1 As Integer = 0 To UBound(BarSP) - 1
            If BarSP(i1) Is Nothing OrElse BarSP(i1).Count <= 0 Then Continue For
            For ia As Integer = 0 To BarSP(i1).Count - 1
                ' Spreads without SpreadZi are skipped on either side of a pair.
                If BarSP(i1) Is Nothing OrElse BarSP(i1)(ia).SpreadZi Is Nothing Then Continue For
                For i2 As Integer = i1 + 1 To UBound(BarSP)
                    If BarSP(i2) Is Nothing OrElse BarSP(i2).Count <= 0 Then Continue For
                    For ib As Integer = 0 To BarSP(i2).Count - 1
                        If BarSP(i2) Is Nothing OrElse BarSP(i2)(ib).SpreadZi Is Nothing Then Continue For
                        ZBarSpace.SetOverLapBarSpace(BarSP(i1)(ia), BarSP(i2)(ib), OverlapType, ScaleK)
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' 获取符合排数要求的间距类组数组
    ''' </summary>
    ''' <param name="Datas">用于定位排数所处桢号位置的网格对象</param>
    ''' <param name="Bars">已排序,间隔距离已设置好的钢筋桢号组</param>
    ''' <param name="StartX">加腋处最外侧起始X坐标值</param>
    ''' <param name="EndX">加腋处最外侧终点X坐标值</param>
    ''' <returns>返回排数及间距集合</returns>
    Public Function GetSpace(ByVal Datas As List(Of DataIO.DataGrid), ByVal Bars() As Data, ByVal StartX As Double, ByVal EndX As Double, ByVal ScaleK As Double, ByVal ZbarInGridRange As Boolean, ByVal LeftEdge As Entity.Pline, ByVal RightEdge As Entity.Pline) As List(Of SpreadData)()
        If Bars Is Nothing Then
            Return Nothing
        End If
        Dim SubStart, SubEnd, GroupStart, GroupEnd As Double
        Dim LArms As Entity.Pline
        Dim LA1(), LA2() As Double
        Dim SpaceMid As Double
        ' Half the first bar's SpreadSpace, but never below 0.05, is kept clear beside each
        ' grid line and is also passed to GetSpaces as MinSpace; a SpreadSpace of 0.2 gives
        ' 0.1, and one of 0.06 gives 0.05.
        SpaceMid = Math.Max(0.05, Bars(0).SpreadSpace / 2)
        Dim LbarSpace() As List(Of SpreadData) = Nothing

        ' With ZbarInGridRange the layer is one list from StartX to EndX, and grid lines are
        ' ignored.
        If ZbarInGridRange Then
            ReDim LbarSpace(0)
            LbarSpace(0) = GetSpaces(Bars, StartX, EndX, ScaleK, SpaceMid, LeftEdge, RightEdge)
            Return LbarSpace
        End If

        '3.1将角筋按网格划分成组
        ReDim LbarSpace(Datas.Count - 2)
        ' One list per bay between grid ii and ii+1, so N grids give N-1 lists.
        For ii As Integer = 0 To Datas.Count - 2
            SubStart = Datas(ii).X0
            LArms = _Edge.GetCrossLineAlignGrid(SubStart, 0) '获取临边线延长方向上与循环点处网格线正交得到的左边线对象
            ' Extending by 100 at both ends makes the cross line long enough to meet both edge
            ' lines.
            LArms = LArms.Extend(100, 100)

            ' Shifting right by half the grid thickness plus SpaceMid moves past the grid's
            ' far face; a thickness of 0.4 and a SpaceMid of 0.05 give 0.25.
            LArms = Entity.OffSet.OffsetAtRight(LArms, Datas(ii).Thickness / 2 + SpaceMid)
            LA1 = Entity.Cross.GetIntersection(LArms, LeftEdge)
            LA2 = Entity.Cross.GetIntersection(LArms, RightEdge)


            ' Both intersections are converted to route positions from BeamStartSideX and the
            ' smaller is taken, so on a skewed grid the bay starts where the offset line first
            ' meets either edge.
            SubStart = _Edge.RouteData.GetMileageFormPoint(LA1, True) - _Edge.Datas.BeamStartSideX
            SubEnd = _Edge.RouteData.GetMileageFormPoint(LA2, True) - _Edge.Datas.BeamStartSideX
            GroupStart = Math.Min(SubStart, SubEnd) '获取角筋区域起始桢号

            ' The bay end uses the next grid, offset to the left by its own half thickness
            ' plus SpaceMid, and takes the larger of the two edge positions.
            SubEnd = Datas(ii + 1).X0

            LArms = _Edge.GetCrossLineAlignGrid(SubEnd, 0) '获取临边线延长方向上与循环点处网格线正交得到的左边线对象
            LArms = LArms.Extend(100, 100)

            LArms = Entity.OffSet.OffsetAtLeft(LArms, Datas(ii + 1).Thickness / 2 + SpaceMid)
            LA1 = Entity.Cross.GetIntersection(LArms, LeftEdge)
            LA2 = Entity.Cross.GetIntersection(LArms, RightEdge)

            SubStart = _Edge.RouteData.GetMileageFormPoint(LA1, True) - _Edge.Datas.BeamStartSideX
            SubEnd = _Edge.RouteData.GetMileageFormPoint(LA2, True) - _Edge.Datas.BeamStartSideX
            GroupEnd = Math.Max(SubStart, SubEnd) '获取角筋区域终止桢号
            ' Each bay is laid out over its own range; the outer StartX and EndX do not clip
            ' it here.
            LbarSpace(ii) = GetSpaces(Bars, GroupStart, GroupEnd, ScaleK, SpaceMid, LeftEdge, RightEdge)
        Next


        Return LbarSpace
    End Function
    ''' <summary>
    ''' 获取一系列组分隔点桢号数组,其中起点是每一组的起始点桢号,终点是最后一组的终点桢号
    ''' </summary>
    ''' <param name="SpacesA">角筋组间距类SpreadData数组集合</param>
    Public Shared Function GetSpreadXi(ByVal SpacesA() As List(Of SpreadData)) As Double()
        ' Rebuilds each spread's SpreadZi in place from its bar's MinSpreadSpace, so calling
        ' this changes the spreads passed in.
        If SpacesA Is Nothing Then Return Nothing
        Dim ii, jj As Integer
        Dim ZiA(), lszia() As Double
        ZiA = Nothing
        If SpacesA Is Nothing OrElse SpacesA.Length <= 0 Then GoTo finish
        For ii = 0 To UBound(SpacesA)
            If SpacesA(ii) Is Nothing OrElse SpacesA(ii).Count <= 0 Then Continue For
            For jj = 0 To SpacesA(ii).Count - 1
                lszia = Nothing
                If SpacesA(ii)(jj) Is Nothing Then Continue For
                SpacesA(ii)(jj).GetSpreadZi(SpacesA(ii)(jj).Bar.MinSpreadSpace, True)
                lszia = SpacesA(ii)(jj).SpreadZi
                ' The positions of all spreads in all lists go into one array.
                ZiA = Maths.Array.AddArray(ZiA, lszia)
            Next
        Next
finish:
        ' Values within 0.001 collapse to one and the rest are sorted ascending, so an end
        ' point shared by neighbouring spreads appears once.
        ZiA = Maths.Array.RejectSame(ZiA, 0.001)
        Maths.Array.MintoMax(ZiA)


        Return ZiA
    End Function
    ''' <summary>
    ''' 获取一列中一组的角筋的初始状态SpreaZi序列数组
    ''' </summary>
    ''' <param name="SameIndexBars">编号相同的角筋</param>
    ''' <param name="StartX">悬挑段起始桢号</param>
    ''' <param name="EndX">悬挑段终止桢号</param>
    Public Function GetSpaces(ByVal SameIndexBars() As Data, ByVal StartX As Double, ByVal EndX As Double, ByVal ScaleK As Double, ByVal MinSpace As Double, ByVal LeftSide As Entity.Pline, ByVal RightSide As Entity.Pline) As List(Of SpreadData)
        ' Each bar of the group becomes at most one spread; bars are taken in array order,
        ' which the alignment rules below treat as the order along the beam.
        If SameIndexBars Is Nothing Then Return Nothing
        Dim Spreads As New List(Of SpreadData)
        Dim ii, SpreadIndex As Integer

        SpreadIndex = 0
        Dim LeaderX, RaX, BarMinSpreadSpace As Double
        Dim SpreadData As SpreadData
        For ii = 0 To UBound(SameIndexBars)
            ' GetOutSideX turns an end value at the beam start or end into the outer edge
            ' extent, and other values pass through; the result is then clamped into
            ' StartX..EndX.
            LeaderX = GetOutSideX(LeftSide, RightSide, _Edge, SameIndexBars(ii).StartXi)
            RaX = GetOutSideX(LeftSide, RightSide, _Edge, SameIndexBars(ii).EndXi)
            LeaderX = Math.Max(StartX, LeaderX)
            RaX = Math.Min(EndX, RaX)
            BarMinSpreadSpace = SameIndexBars(ii).MinSpreadSpace
            ' Bars wholly outside the range, or left with too short a span after clamping, are
            ' dropped.
            If (LeaderX > EndX) Or (RaX < StartX) Or ((RaX - LeaderX) <= BarMinSpreadSpace) Then Continue For
            SpreadData = New SpreadData(SameIndexBars(ii))
            SpreadData.Zi = LeaderX
            SpreadData.Zj = RaX
            SpreadData.AlignMode = Alignment.Middle
            ' Each spread owns its start but not its end, so a position shared with the next
            ' spread gets only one bar.
            SpreadData.IncludeZi = True
            SpreadData.IncludeZj = False
            Spreads.Add(SpreadData)
        Next
        ' The last spread also owns its end, closing the row.
        If Spreads.Count > 0 Then
            SpreadData = Spreads(Spreads.Count - 1)
            SpreadData.IncludeZi = True
            SpreadData.IncludeZj = True
            Spreads(Spreads.Count - 1) = SpreadData

            ' With several spreads the last one is aligned Left, while a single spread stays
            ' centred.
            If Spreads.Count > 1 Then
                SpreadData = Spreads(Spreads.Count - 1)
                SpreadData.AlignMode = Alignment.Left
                Spreads(Spreads.Count - 1) = SpreadData
            ElseIf Spreads.Count = 1 Then
                SpreadData = Spreads(Spreads.Count - 1)
                SpreadData.AlignMode = Alignment.Middle
                Spreads(Spreads.Count - 1) = SpreadData
            End If
            For ii = 0 To Spreads.Count - 2
                ' Where the spacing or TheDouble changes, the earlier spread is set Right and
                ' the later one Left; spaces of 0.1, 0.1 and 0.15 set spread 1 Right and
                ' spread 2 Left.
                If (Spreads(ii).Bar.SpreadSpace <> Spreads(ii + 1).Bar.SpreadSpace) Or (Spreads(ii).Bar.TheDouble <> Spreads(ii + 1).Bar.TheDouble) Then
                    '当第ii根钢筋与第ii+1根的间距或排列形式不同时，视为两组钢筋，此时应将第ii根的布置形式设置为靠右对齐

                    SpreadData = Spreads(ii)
                    SpreadData.AlignMode = Alignment.Right
                    Spreads(ii) = SpreadData

                    SpreadData = Spreads(ii + 1)
                    SpreadData.AlignMode = Alignment.Left
                    Spreads(ii + 1) = SpreadData
                End If
            Next
            ' Positions are computed only after every alignment and inclusion flag is set,
            ' using the MinSpace handed in by GetSpace.
            For ii = 0 To Spreads.Count - 1
                Spreads(ii).GetSpreadZi(MinSpace, True)
            Next
        Else
            ' When no spread survives, the result is Nothing, not an empty list.
            Spreads = Nothing
        End If
        Return Spreads
    End Function
    ''' <summary>
    ''' 获取由起点、位于起终点之间的中间点及终点组成的有序X坐标数组
    ''' </summary>
    ''' <param name="StartX">起点X坐标</param>
    ''' <param name="EndX">终点X坐标</param>
    ''' <param name="MidX">中间点X坐标组</param>
    Public Shared Function GetMidX(ByVal StartX As Double, ByVal EndX As Double, ByVal MidX() As Double) As Double()
        ' Collects StartX, every MidX strictly between the ends, and then EndX; the buffer
        ' holds at most 10001 values.
        Dim ii As Integer
        Dim NewMidX(10000) As Double
        Dim N As Integer
        N = 0
        NewMidX(N) = StartX
        N = N + 1

        If MidX IsNot Nothing Then
            For ii = 0 To UBound(MidX)
                ' Points on or outside the ends are dropped: a Start of 0 and an End of 6 with
                ' MidX 3, 6 and 7 keep only 3.
                If MidX(ii) > StartX And MidX(ii) < EndX Then
                    NewMidX(N) = MidX(ii)
                    N = N + 1
                End If
            Next
        End If
        NewMidX(N) = EndX
        N = N + 1
        ReDim Preserve NewMidX(N - 1)
        ' Points closer than 0.05 are merged and the result is sorted, so a MidX of 0.03 next
        ' to a StartX of 0 collapses into one point.
        NewMidX = Maths.Array.RejectSame(NewMidX, 0.05)
        Maths.Array.MintoMax(NewMidX)
        Return NewMidX
    End Function
    ''' <summary>
    ''' 根据间隔异形布置的梅花形交错钢筋布筋方式设置角筋Spreadzi数据序列
    ''' </summary>
    ''' <param name="BarSP">双排异形钢筋间距类组,需保证该钢筋组的间距SpreadZi序列已设置正确,该值通常需要引用由相邻角筋根据该钢筋组的桢间距得到的序列</param>
    Public Shared Sub SetDoubleBarSpace(ByRef BarSP As List(Of SpreadData))
        ' Applies the single-spread version to each spread of the list in order; BarSP must
        ' not be Nothing.
        Dim ii As Integer
        For ii = 0 To BarSP.Count - 1
            SetDoubleBarSpace(BarSP(ii))
        Next

    End Sub
    ''' <summary>
    ''' 根据间隔异形布置的梅花形交错钢筋布筋方式设置角筋Spreadzi数据序列
    ''' </summary>
    ''' <param name="BarI">双排异形钢筋间距类,需保证该钢筋的间距SpreadZi序列已设置正确,该值通常需要引用由相邻角筋根据该钢筋组的桢间距得到的序列</param>
    Public Shared Sub SetDoubleBarSpace(ByRef BarI As SpreadData)
        Dim lszi() As Double
        Dim OutSpreadZi(), CenterSpread() As Double
        Dim Ziii, ii As Integer
        ' Spreads without positions are left unchanged.
        If BarI.SpreadZi Is Nothing Then Exit Sub
        ' Prefers CenterZi, which SetOverLapBarSpace fills, and falls back to SpreadZi.
        If BarI.CenterZi Is Nothing Then
            lszi = BarI.SpreadZi.Clone
        Else
            lszi = BarI.CenterZi.Clone
        End If

        ' For DoubleBarIndex.Zero every position becomes two drawing positions 0.015 either
        ' side, while CenterZi repeats the centre for each: 1.20 gives drawing values 1.185
        ' and 1.215 and centres 1.20 and 1.20. Otherwise both arrays are plain clones of the
        ' source.
        If BarI.Bar.TheDouble = DoubleBarIndex.无 Then
            ReDim OutSpreadZi(UBound(lszi) * 2 + 1), CenterSpread(UBound(lszi) * 2 + 1)
            For ii = 0 To UBound(lszi)
                OutSpreadZi(Ziii) = lszi(ii) - (0.02 * 0.75)
                CenterSpread(Ziii) = lszi(ii)
                Ziii += 1

                OutSpreadZi(Ziii) = lszi(ii) + (0.02 * 0.75)
                CenterSpread(Ziii) = lszi(ii)
                Ziii += 1
            Next
            ' Ziii ends at exactly twice the source count, so this keeps the full length.
            ReDim Preserve CenterSpread(Ziii - 1), OutSpreadZi(Ziii - 1)
        Else
            CenterSpread = lszi.Clone
            OutSpreadZi = lszi.Clone
        End If
        ' Results are cloned into DrawingZi and CenterZi, so those two arrays never share
        ' storage with the locals or each other.
        BarI.DrawingZi = OutSpreadZi.Clone
        BarI.CenterZi = CenterSpread.Clone
    End Sub

    ''' <summary>
    ''' Returns the Copy of each bar whose Index matches, in input order, or Nothing when none
    ''' match; Bars must not be Nothing.
    ''' </summary>
    Public Shared Function GetSameBars(ByVal Bars() As Data, ByVal Index As String) As Data()
        Dim ii As Integer
        Dim SameIndex(UBound(Bars)) As Data
        Dim N As Integer
        For ii = 0 To UBound(Bars)
            If Bars(ii).Index = Index Then
                SameIndex(N) = Bars(ii).Copy
                N = N + 1
            End If
        Next
        If N > 0 Then ReDim Preserve SameIndex(N - 1) Else SameIndex = Nothing
        Return SameIndex
    End Function


    ''' <summary>
    ''' 根据支座两端到第一(最后)根腰筋的间距以及ZBar、XBar的组(如果要包括)的起始点和终点的桢号获取标注点的X坐标组
    ''' </summary>
    ''' <param name="StartX">起始桢号</param>
    ''' <param name="EndX">终止桢号</param>
    ''' <param name="LeftL">左边标注间距</param>
    ''' <param name="RightL">右边标注间距</param>
    ''' <param name="GroupA">主筋组,如ZBar组</param>
    ''' <param name="GroupB">副筋组,如XBar组</param>
    ''' <param name="GroupC">第三筋组,如腰筋组</param>
    ''' <param name="GroupD">第四筋组</param>
    Public Shared Function GetDimXi(ByVal StartX As Double, ByVal EndX As Double, ByVal LeftL As Double, ByVal RightL As Double, ByVal GroupA() As BarGroup, Optional ByVal GroupB() As BarGroup = Nothing, Optional ByVal GroupC() As BarGroup = Nothing, Optional ByVal GroupD() As BarGroup = Nothing, Optional ByVal GroupE() As BarGroup = Nothing) As Double()
        ' Starts from four fixed points, the outer dimension ends and the range ends: a StartX
        ' of 0, an EndX of 8 and a LeftL and RightL of 0.5 give -0.5, 0, 8 and 8.5.
        Dim XiA(3), XiB() As Double
        XiA(0) = StartX - LeftL
        XiA(1) = StartX
        XiA(2) = EndX
        XiA(3) = EndX + RightL
        ' Each supplied group adds its SpreadXi values that lie strictly inside StartX..EndX.
        If GroupA IsNot Nothing Then
            XiB = GetDimXi(GroupA, StartX, EndX)
            XiA = Maths.Array.AddArray(XiA, XiB)
        End If

        If GroupB IsNot Nothing Then
            XiB = GetDimXi(GroupB, StartX, EndX)
            XiA = Maths.Array.AddArray(XiA, XiB)
        End If

        If GroupC IsNot Nothing Then
            XiB = GetDimXi(GroupC, StartX, EndX)
            XiA = Maths.Array.AddArray(XiA, XiB)
        End If

        If GroupD IsNot Nothing Then
            XiB = GetDimXi(GroupD, StartX, EndX)
            XiA = Maths.Array.AddArray(XiA, XiB)
        End If
        If GroupE IsNot Nothing Then
            XiB = GetDimXi(GroupE, StartX, EndX)
            XiA = Maths.Array.AddArray(XiA, XiB)
        End If
        ' Values within 0.001 are merged, and all points are sorted ascending.
        XiA = Maths.Array.RejectSame(XiA, 0.001)
        Maths.Array.MintoMax(XiA)

        Return XiA
    End Function



    ''' <summary>
    ''' Gathers the SpreadXi values of all groups that lie strictly between StartX and EndX,
    ''' skipping Nothing groups and groups without SpreadXi; the buffer holds at most 10001
    ''' points.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal BarGroup() As BarGroup, ByVal StartX As Double, ByVal EndX As Double) As Double()
        If BarGroup Is Nothing Then Return Nothing
        Dim XiA(10000) As Double, ii, jj, N As Integer
        For ii = 0 To UBound(BarGroup)
            If BarGroup(ii) Is Nothing Then Continue For
            If BarGroup(ii).SpreadXi Is Nothing Then Continue For
            For jj = 0 To UBound(BarGroup(ii).SpreadXi)
                Dim Xk As Double
                Xk = BarGroup(ii).SpreadXi(jj)
                If (Xk > StartX) And (Xk < EndX) Then
                    XiA(N) = Xk
                    N = N + 1
                End If
            Next
        Next
        ' Returns Nothing when no point is inside; otherwise it returns a sorted array with
        ' near duplicates merged.
        If N > 0 Then
            ReDim Preserve XiA(N - 1)
            XiA = Maths.Array.RejectSame(XiA, 0.001)
            Maths.Array.MintoMax(XiA)
        Else
            XiA = Nothing
        End If

        Return XiA
    End Function

    ''' <summary>
    ''' Uses the same four fixed points as the group version, but takes interior points straight
    ''' from SpreadXi, which must not be Nothing.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal SpreadXi() As Double, ByVal StartX As Double, ByVal EndX As Double, ByVal LeftL As Double, ByVal RightL As Double) As Double()
        Dim XiA(10000) As Double, ii, N As Integer
        Dim Xk As Double

        XiA(N) = StartX - LeftL
        N = N + 1
        ' N is 1 here, so this fills the second slot.
        XiA(1) = StartX
        N = N + 1
        XiA(N) = EndX
        N = N + 1
        XiA(N) = EndX + RightL
        N = N + 1
        For ii = 0 To UBound(SpreadXi)
            Xk = SpreadXi(ii)
            ' Only points strictly inside the range are added, since the ends are already
            ' present.
            If (Xk > StartX) And (Xk < EndX) Then
                XiA(N) = Xk
                N = N + 1
            End If
        Next
        ReDim Preserve XiA(N - 1)
        XiA = Maths.Array.RejectSame(XiA, 0.001)
        Maths.Array.MintoMax(XiA)
        Return XiA
    End Function
    ''' <summary>
    ''' 获取数组中与Xk最靠近的值
    ''' </summary>
    ''' <param name="Xi">要查找的数组</param>
    ''' <param name="Xk">任一值</param>
    Public Shared Function GetNearXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        ' Walks the intervals of an ascending Xi and returns the nearer end of the one holding
        ' Xk, preferring the lower end on a tie: with Xi 0, 1, 2, an Xk of 1.4 gives 1 and 1.6
        ' gives 2. An Xk outside all intervals, or equal to the last value, comes back
        ' unchanged.
        Dim Xi0 As Double
        Xi0 = Xk
        Dim ii As Integer
        ' Xi must not be Nothing; a single value gives no interval.
        For ii = 1 To UBound(Xi)
            If (Xk >= Xi(ii - 1)) And (Xk < Xi(ii)) Then
                Xi0 = Xi(ii - 1)
                If (Xi(ii) - Xk) >= (Xk - Xi(ii - 1)) Then
                    Exit For
                End If
            Else
                Continue For
            End If
            Xi0 = Xi(ii)
            Exit For
        Next
        Return Xi0
    End Function
    ''' <summary>
    ''' 获取数组中Xk所在区间的中点值
    ''' </summary>
    ''' <param name="Xi">要查找的数组</param>
    ''' <param name="Xk">任一值</param>
    Public Shared Function GetMidXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        ' Returns the midpoint of the half-open interval of an ascending Xi that holds Xk:
        ' with Xi 0, 2, 6, an Xk of 3 gives 4. An Xk outside every interval, a Nothing Xi, or
        ' fewer than three values return Xk unchanged.
        Dim Xi0 As Double
        Xi0 = Xk
        Dim ii As Integer
        If Xi Is Nothing OrElse UBound(Xi) <= 1 Then GoTo finish

        For ii = 1 To UBound(Xi)
            If (Xk >= Xi(ii - 1)) And (Xk < Xi(ii)) Then
            Else
                Continue For
            End If
            Xi0 = (Xi(ii - 1) + Xi(ii)) / 2
            Exit For
        Next
finish:
        Return Xi0
    End Function

    ''' <summary>
    ''' 根据临近端边线的中线及其某点的X坐标位置获取对应的外部边线坐标值
    ''' </summary>
    Public Shared Function GetOutSideX(ByVal LeftEdge0 As Entity.Pline, ByVal RightEdge0 As Entity.Pline, ByVal Edge As BeamData.PlaneSide, ByVal Xk As Double) As Double
        ' Only values at the ends are replaced, both measured along the centre curve from
        ' BeamStartSideX: below 0.01 gives the nearer edge start point, and above SumL minus
        ' 0.01 gives the farther edge end point. Any other Xk is returned as it is.
        Dim LeadX As Double = Xk
        If Xk < 0.01 Then
            '计算在左端位置到最左边线距离
            Dim DisL, DisR As Double
            DisL = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftEdge0.Pt1, True) - Edge.Datas.BeamStartSideX
            DisR = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightEdge0.Pt1, True) - Edge.Datas.BeamStartSideX
            LeadX = Math.Min(DisL, DisR)
        ElseIf Xk > (Edge.Datas.SizeData.SumL - 0.01) Then
            '计算在右端位置到最左边线距离
            Dim DisL, DisR As Double
            DisL = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftEdge0.Pt2, True) - Edge.Datas.BeamStartSideX
            DisR = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightEdge0.Pt2, True) - Edge.Datas.BeamStartSideX
            LeadX = Math.Max(DisL, DisR)
        End If
        Return LeadX
    End Function


    ''' <summary>
    ''' StartSideX and EndSideX may be passed as the beam ends, and GetZBarSpreads resolves them
    ''' to edge extents on first use.
    ''' </summary>
    Sub New(ByVal Bars As Bars, ByVal Edge As PlaneSide, ByVal StartSideX As Double, ByVal EndSideX As Double)
        _StartSideX = StartSideX
        _EndSideX = EndSideX
        _Bars = Bars
        _Edge = Edge
        _Datas = Edge.Datas
        _MySys = _Datas.MySys
    End Sub
    ''' <summary>
    ''' 上上表层边筋,梁上部贯通筋,配筋类型为1,且独立布筋时为最表层布筋
    ''' </summary>
    Public TopTopZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 上下层边筋,梁上底筋,配筋类型为1,且独立布筋时
    ''' </summary>
    Public TopLowZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 下上层边筋,梁下部贯通筋
    ''' </summary>
    Public LowTopZbar() As List(Of SpreadData)
    ''' <summary>
    ''' 下下层边筋,梁下部贯通筋,配筋类型为1,且独立布筋时为最表层布筋
    ''' </summary>
    Public LowLowZbar() As List(Of SpreadData)
    ''' <summary>
    ''' 左侧悬挑上层边筋,梁左上部筋-(腰筋为单独布筋的筋组)-梁左中部筋
    ''' </summary>
    Public LeftTopArmZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 右侧悬挑上层边筋,梁右上部筋-(腰筋为单独布筋的筋组)-梁右中部筋
    ''' </summary>
    Public RightTopArmZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 左侧悬挑下层边筋;左下上部筋-(腰筋为单独布筋的筋组)-左下下部筋
    ''' </summary>
    Public LeftLowArmZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 右侧悬挑下层边筋;右下上部筋-(腰筋为单独布筋的筋组)-右下下部筋
    ''' </summary>
    Public RightLowArmZBar() As List(Of SpreadData)
    ''' <summary>
    ''' 上层侧加腋边筋,梁上部筋
    ''' </summary>
    Public TopCharmferZBar() As List(Of SpreadData)

    ''' <summary>
    ''' 下加腋边筋,梁底筋,配筋类型为1,且独立布筋时为最表层布筋
    ''' </summary>
    Public LowCharmferZBar() As List(Of SpreadData)
End Class
