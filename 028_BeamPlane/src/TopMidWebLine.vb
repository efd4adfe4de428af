''' <summary>
''' Builds one inner web's centre line and two contour pairs from its section list. GetWebLine must
''' run before the public lines are read, and it leaves WebCenterLine as Nothing when the trim
''' fails.
''' </summary>
Public Class TopMidWebLine
    '----内腹板的中心线及外观边轮廓线
    '---LeftPLine0和LeftPLine1为一根线段的两边，右边也同样
    Public LeftPLine0 As Entity.Pline    '----左边靠中心的线
    Public LeftPLine1 As Entity.Pline    '----左边靠边缘的线
    Public RightPLine0 As Entity.Pline   '----右边靠中心的线
    Public RightPLine1 As Entity.Pline   '----右边靠边缘的线
    Public WebCenterLine As Entity.Pline
    Friend WebSections As List(Of BeamData.WebSec)
    Friend PlaneEdge As BeamData.PlaneSide
    Friend BeamDatas As BeamData.Datas
    ''' <summary>
    ''' StartX and EndX are the segment-local X of the first and last web section in list order. An
    ''' empty list makes the constructor's indexing throw.
    ''' </summary>
    Public StartX, EndX As Double
    Public Sub New(ByVal Edge As BeamData.PlaneSide, ByVal MidWeb As List(Of BeamData.WebSec))
        PlaneEdge = Edge
        BeamDatas = Edge.Datas
        StartX = MidWeb(0).CenterX
        EndX = MidWeb(MidWeb.Count - 1).CenterX
        WebSections = MidWeb
    End Sub

    Public Property WebIndex As String
    Public Overridable ReadOnly Property PlaneLayer As String
        Get
            Return "顶面腹板"
        End Get
    End Property
    '----左右边的中心线
    Public Sub GetWebLine(ByVal CrossLine() As Entity.Pline)
        '----获取中心线
        Dim CenterPL As DataIO.Datas = PlaneEdge.RouteData
        Dim MidOffSetList As List(Of DataIO.OffsetData) = GetOffsetData()
        Dim SpanSegment As DataIO.Segment() = DataIO.OffsetData.GetDivideSeg(MidOffSetList)
        WebCenterLine = CenterPL.GetPLine(MidOffSetList, SpanSegment)
        ' The centre line is extended by 10 at each end, past the first and last section cross
        ' lines, which TrimWebLine later cuts back to.
        WebCenterLine = WebCenterLine.Extend(10, 10)

        '获取梁段的左侧轮廓线
        GetDZ0 = AddressOf GetLeftHalfWebThk
        GetDZ1 = AddressOf GetLeftOffZ1
        Dim TZPline() As Entity.Pline = GetMidWebCurveOffset(CrossLine)

        '获取梁段的右侧轮廓线
        '----右侧外表面
        GetDZ0 = AddressOf GetRightHalfWebThk
        GetDZ1 = AddressOf GetRightOffZ1
        Dim TYPline() As Entity.Pline = GetMidWebCurveOffset(CrossLine)
        ' Index 0 of each result is the half-thickness contour; index 1 lies further out by MidDX.
        LeftPLine0 = TZPline(0).Copy(False) : LeftPLine1 = TZPline(1).Copy(False) : RightPLine0 = TYPline(0).Copy(False) : RightPLine1 = TYPline(1).Copy(False)
        '----
        TrimWebLine()
    End Sub

    Private Function GetOffsetData() As List(Of DataIO.OffsetData)
        Dim OffSet As New List(Of DataIO.OffsetData)
        For i As Integer = 0 To WebSections.Count - 1
            Dim WebX As Double = WebSections(i).CenterX
            ' Section X is local to the segment, so adding BeamStartSideX gives route mileage: a
            ' section at X 12 in a segment starting at 300 is looked up at 312.
            Dim BaseLineOffset As Double = DataIO.OffsetData.GetMidOffset(PlaneEdge.PlaneCenter.CenterOffset, WebX + PlaneEdge.Datas.BeamStartSideX)
            Dim d As New DataIO.OffsetData
            d.MileX = WebX + PlaneEdge.Datas.BeamStartSideX
            Dim SideOffset As Double = BeamData.Web.GetMidWebToBeamCenterD(PlaneEdge, WebSections, WebX, WebSections(i).WebLineTypeID, d.LineType)
            ' The total offset is the web's distance from the beam centre plus the plane centre's
            ' own offset, for example 3.0 + 1.5 = 4.5.
            d.OffsetD = SideOffset + BaseLineOffset
            d.LineType = WebSections(i).LineType
            OffSet.Add(d)
        Next
        Return OffSet
    End Function

    Friend Function GetWebThickness(ByVal x0 As Double) As Double
        Return BeamData.Web.GetWebThickness(x0, WebSections)
    End Function

    '----单边单轮廓线的偏移函数
    Delegate Function GetDZ0_Delegate(ByVal x0 As Double) As Double
    Delegate Function GetDZ1_Delegate(ByVal X0 As Double) As Double
    Private GetDZ0 As GetDZ0_Delegate
    Private GetDZ1 As GetDZ1_Delegate
    Private Function GetLeftHalfWebThk(ByVal x0 As Double) As Double
        Return -GetWebThickness(x0) / 2
    End Function
    Public Overridable Function GetLeftOffZ1(ByVal X0 As Double) As Double
        ' For a 16-thick web with MidDX 20, the outer left contour lands at -8 + -20 = -28 from
        ' the centre line.
        Return -PlaneEdge.Datas.TopDeck.GetMidDeck(X0).MidDX
    End Function
    Private Function GetRightHalfWebThk(ByVal x0 As Double) As Double
        Return GetWebThickness(x0) / 2
    End Function

    Public Overridable Function GetRightOffZ1(ByVal X0 As Double) As Double
        Return PlaneEdge.Datas.TopDeck.GetMidDeck(X0).MidDX
    End Function

    '----返回腹板的两个轮廓线在X处与中心线的偏移距离
    Public Overridable Function GetMidWebCurveOffset(ByVal CrossLine() As Entity.Pline) As Entity.Pline()
        '----获取腹板的内边和外边
        Dim TPline() As Entity.Pline  '----保存返回的结果
        ReDim TPline(1)
        For i As Integer = 0 To 1 : TPline(i) = New Entity.Pline : Next
        For i As Integer = 0 To UBound(CrossLine)
            Dim X0 As Double = CrossLine(i).Mile
            Dim DZ0 As Double = GetDZ0(X0)
            ' The whole centre line is offset, then intersected with this cross line to give one
            ' contour point per section.
            Dim ZPline As Entity.Pline = Entity.OffSet.Offset(WebCenterLine, DZ0)
            Dim TPoint As Entity.Point = TopSideWebLine.GetWebPt(X0, CrossLine(i), ZPline, PlaneEdge)
            If TPoint IsNot Nothing Then TPline(0).Pts.Add(TPoint)
            Dim DZ1 As Double = DZ0 + GetDZ1(X0)
            '-----隔板之处的点（里，外两边）
            ZPline = Entity.OffSet.Offset(WebCenterLine, DZ1)
            TPoint = TopSideWebLine.GetWebPt(X0, CrossLine(i), ZPline, PlaneEdge)
            If TPoint IsNot Nothing Then
                TPline(1).Pts.Add(TPoint)
            End If
        Next
        ' Points are appended in cross-line order and ordered by OrderPts before the line is
        ' returned.
        TPline(0).OrderPts() : TPline(1).OrderPts()
        Return TPline
    End Function

    Public Shared Function GetPointMile(ByVal BaseLine As Entity.Pline, ByVal BaseLineOffset As Double, ByVal Xk As Double, ByVal Edge As BeamData.PlaneSide) As Double()
        Dim ZPline As Entity.Pline = Entity.OffSet.Offset(BaseLine, BaseLineOffset)
        Dim DD() As Double
        ' The base line is offset by BaseLineOffset and intersected with the cross line at Xk, and
        ' that intersection result is returned unchanged.
        Dim ZPl As Entity.Pline = Edge.GetCrossLine(Xk, True)
        DD = Entity.Cross.GetIntersection(ZPline, ZPl)
        Return DD
    End Function

#Region "获取某一个位置处的中心线的偏移数据"
    Private Sub TrimWebLine()
        ' The cross lines at the first and last section bound the web, at the same X as StartX and
        ' EndX.
        Dim StartCross As Entity.Pline = PlaneEdge.GetCrossLine(WebSections(0).CenterX, True)
        Dim EndCross As Entity.Pline = PlaneEdge.GetCrossLine(WebSections(WebSections.Count - 1).CenterX, True)
        WebCenterLine = Entity.GetTrim.Trim(WebCenterLine, StartCross, EndCross)
        ' If the trim yields Nothing, the four contour lines stay untrimmed, and
        ' TopWebLine.GetWebLine skips this web.
        If WebCenterLine Is Nothing Then Exit Sub
        WebCenterLine = WebCenterLine.Extend(0.2, 0.2)
        LeftPLine0 = Entity.GetTrim.Trim(LeftPLine0, StartCross, EndCross)
        LeftPLine1 = Entity.GetTrim.Trim(LeftPLine1, StartCross, EndCross)
        RightPLine0 = Entity.GetTrim.Trim(RightPLine0, StartCross, EndCross)
        RightPLine1 = Entity.GetTrim.Trim(RightPLine1, StartCross, EndCross)
    End Sub
#End Region
End Class
