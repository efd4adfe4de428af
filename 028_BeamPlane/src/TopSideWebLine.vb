''' <summary>
''' Builds the inner and outer contours of both outer side webs from the plane's side edges, one
''' point per cross section, then trims them to the segment's start and end lines.
''' </summary>
Public Class TopSideWebLine
    '----将顶面腹板的所有轮廓线布置到中心线
    Public LeftPLine0 As Entity.Pline    '-----左侧内边线
    Public LeftPLine1 As Entity.Pline    '-----左侧外边线
    Public RightPLine0 As Entity.Pline   '-----右侧内边线
    Public RightPLine1 As Entity.Pline   '-----右侧另一边线
    Friend _edgePlane As BeamData.PlaneSide
    Friend _beamDatas As BeamData.Datas
    Friend _startSideX As Double
    Sub New(ByVal Edge As BeamData.PlaneSide)
        _edgePlane = Edge
        _beamDatas = Edge.Datas
        _startSideX = Edge.Datas.BeamStartSideX
    End Sub
    Public Overridable ReadOnly Property LeftWebSide As Entity.Pline
        Get
            Return _edgePlane.LeftSide.TopWebSide
        End Get
    End Property
    Public Overridable ReadOnly Property RightWebSide As Entity.Pline
        Get
            Return CType(_edgePlane.RightSide, BeamData.SideLeftLine).TopWebSide
        End Get
    End Property

    ''' <summary>
    ''' Returns the side edge extended by 10 at both ends. This is the base line that all side-web
    ''' offsets start from.
    ''' </summary>
    Public Overridable ReadOnly Property LeftEdge As Entity.Pline
        Get
            Return _edgePlane.LeftSide.SideEdge.Extend(10, 10)
        End Get
    End Property

    Public Overridable ReadOnly Property RightEdge As Entity.Pline
        Get
            Return CType(_edgePlane.RightSide, BeamData.SideLeftLine).SideEdge.Extend(10, 10)
        End Get
    End Property
    Public Overridable ReadOnly Property PlaneLayer As String
        Get
            Return "顶面腹板"
        End Get
    End Property
    '----单边单轮廓线的偏移函数

    Delegate Function GetDZ0_Delegate(ByVal X0 As Double, ByVal OutSec As DataIO.DataOutSec) As Double
    Delegate Function GetDZ1_Delegate(ByVal X0 As Double) As Double
    ''' <summary>
    ''' GetSideCurveOffset calls through these two handlers, so GetWebLine points them at the left
    ''' or right functions before each call.
    ''' </summary>
    Friend OffsetZ0Handler As GetDZ0_Delegate
    Friend OffsetZ1Handler As GetDZ1_Delegate
    Public Overridable Function GetLeftOffZ0(ByVal X0 As Double, ByVal OutSec As DataIO.DataOutSec) As Double
        ' The inner offset is LeftD1 plus the first web's thickness widened by sqrt(1 + i²) for
        ' slope i. With LeftD1 100, thickness 16 and slope 0.75, that is 100 + 16 × 1.25 = 120.
        Dim T0 As Double = OutSec.LeftD1
        Dim T1 As Double = ((1 + OutSec.LeftWEBi ^ 2) ^ 0.5)
        Return T0 + BeamData.Web.GetWebThickness(X0, _beamDatas.Web.Webs(0)) * T1
    End Function

    Public Overridable Function GetLeftOffZ1(ByVal X0 As Double) As Double
        ' The outer contour lies a further SideDX beyond the inner one; the right-hand version
        ' negates this value.
        Return _edgePlane.Datas.TopDeck.GetMidDeck(X0).SideDX
    End Function

    Public Overridable Function GetRightOffZ0(ByVal X0 As Double, ByVal OutSec As DataIO.DataOutSec) As Double
        Dim T0 As Double = OutSec.RightD1
        Dim T1 As Double = ((1 + OutSec.RightWEBi ^ 2) ^ 0.5)
        ' This mirrors the left case using RightD1, RightWEBi and the last web's thickness, and
        ' the whole sum is negated.
        Return -T0 - BeamData.Web.GetWebThickness(X0, _beamDatas.Web.Webs(UBound(_beamDatas.Web.Webs))) * T1
    End Function

    Public Overridable Function GetRightOffZ1(ByVal X0 As Double) As Double
        Return -_edgePlane.Datas.TopDeck.GetMidDeck(X0).SideDX
    End Function

    Public Sub GetWebLine(ByVal OutSec() As DataIO.DataOutSec, ByVal CrosLine() As Entity.Pline)
        '----获取腹板的外边缘轮廓线
        '-----外侧
        OffsetZ0Handler = AddressOf GetLeftOffZ0
        OffsetZ1Handler = AddressOf GetLeftOffZ1

        Dim TZPline() As Entity.Pline = GetSideCurveOffset(OutSec, CrosLine, _edgePlane.LeftSide.SideOff, LeftEdge)

        '----右侧外表面
        OffsetZ0Handler = AddressOf GetRightOffZ0
        OffsetZ1Handler = AddressOf GetRightOffZ1
        Dim TYPline() As Entity.Pline = GetSideCurveOffset(OutSec, CrosLine, CType(_edgePlane.RightSide, BeamData.SideLeftLine).SideOff, RightEdge)
        Dim ZPline As Entity.Pline = _edgePlane.StartEndSide.StartZSide
        Dim YPline As Entity.Pline = _edgePlane.StartEndSide.EndZSide
        ' All four contours are extended by 100 at both ends, then cut at the start and end Z
        ' lines of the segment.
        LeftPLine0 = TZPline(0).Extend(100, 100) : LeftPLine1 = TZPline(1).Extend(100, 100) : RightPLine0 = TYPline(0).Extend(100, 100) : RightPLine1 = TYPline(1).Extend(100, 100)
        LeftPLine0 = Entity.GetTrim.Trim(LeftPLine0, ZPline, YPline) : LeftPLine1 = Entity.GetTrim.Trim(LeftPLine1, ZPline, YPline) : RightPLine0 = Entity.GetTrim.Trim(RightPLine0, ZPline, YPline) : RightPLine1 = Entity.GetTrim.Trim(RightPLine1, ZPline, YPline)

    End Sub

    Public Overridable Function GetSideCurveOffset(ByVal OutSec() As DataIO.DataOutSec, ByVal CrossLine() As Entity.Pline, ByVal SideOff As List(Of DataIO.OffsetData), ByVal SidePLine As Entity.Pline) As Entity.Pline()
        '----获取腹板的边缘和内边的轮廓线
        Dim TPline() As Entity.Pline

        '----保存返回的结果
        ReDim TPline(1)
        For i As Integer = 0 To 1 : TPline(i) = New Entity.Pline : Next
        Dim bSloping As Boolean = _edgePlane.SlopeBeam
        ' OutSec and CrossLine are paired by index, so CrossLine needs at least as many entries as
        ' OutSec.
        For i As Integer = 0 To UBound(OutSec)
            Dim X0 As Double = CrossLine(i).Mile
            Dim DZ0 As Double = OffsetZ0Handler(X0, OutSec(i))
            '----插入的腹板点
            Dim ZPline As Entity.Pline = Entity.OffSet.Offset(SidePLine, DZ0)
            Dim TPoint As Entity.Point = GetWebPt(X0, CrossLine(i), ZPline, _edgePlane)
            If TPoint IsNot Nothing Then TPline(0).Pts.Add(TPoint)
            ' DZ1 is cumulative: the outer contour's offset is the inner offset plus the Z1
            ' handler's value.
            Dim DZ1 As Double = DZ0 + OffsetZ1Handler(X0)
            '-----隔板之处的点（里，外两边）
            ZPline = Entity.OffSet.Offset(SidePLine, DZ1)
            TPoint = GetWebPt(X0, CrossLine(i), ZPline, _edgePlane)
            If TPoint IsNot Nothing Then TPline(1).Pts.Add(TPoint)

        Next
        TPline(0).OrderPts() : TPline(1).OrderPts()
        Return TPline
    End Function

    '----获取腹板边分割线的轮廓线在X0处的坐标
    Public Shared Function GetWebPt(ByVal X0 As Double, ByVal CrossLine As Entity.Pline, ByVal OffLI As Entity.Pline, ByVal Edge As BeamData.PlaneSide) As Entity.Point
        Dim TPoint As New Entity.Point
        ' The point is where the cross line meets the offset line; only its Mile depends on the
        ' slope flag.
        TPoint.Pt = Entity.Cross.GetIntersection(CrossLine, OffLI)
        If Edge.SlopeBeam Then
            ' On a sloping beam, the mileage is taken from the point along the route and made
            ' segment-local by subtracting BeamStartSideX. Otherwise the cross line's own X0 is
            ' kept.
            TPoint.Mile = Edge.RouteData.GetMileageFormPoint(TPoint.Pt, True) - Edge.Datas.BeamStartSideX
        Else
            TPoint.Mile = X0
        End If
        Return TPoint
    End Function
End Class
