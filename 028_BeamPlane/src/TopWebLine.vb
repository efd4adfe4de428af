Public Class TopWebLine
    ''' <summary>
    ''' GetWebLine fills all seven arrays on one shared index: slot 0 is the left edge, slots 1 to
    ''' n-1 are the inner webs in MidWebLines order, and the last slot is the right edge.
    ''' </summary>
    Public LeftPLine0() As Entity.Pline    '-----左侧内边线
    Public LeftPLine1() As Entity.Pline    '-----左侧外边线
    Public RightPLine0() As Entity.Pline   '-----右侧内边线
    Public RightPLine1() As Entity.Pline   '-----右侧另一边线
    '----分割后
    Public LeftPLines0() As Entity.PLines    '-----分割后
    Public LeftPLines1() As Entity.PLines    '-----分割后
    Public RightPLines0() As Entity.PLines   '-----分割后
    Public RightPLines1() As Entity.PLines   '-----分割后
    '----计算腹板下料尺寸会用到腹板的中心线
    Public WebCenterPline() As Entity.Pline   '-----内部按跨度隔板分段的中心线
    Friend PlaneEdge As BeamData.PlaneSide
    Friend BeamDatas As BeamData.Datas
    Friend SideWebLine As TopSideWebLine
    Friend MidWebLines() As TopMidWebLine

    ''' <summary>
    ''' These give the segment-local X range of each slot. Only the two edge slots get values; the
    ''' inner web slots stay 0.
    ''' </summary>
    Public StartSideX() As Double
    Public EndSideX() As Double
    Public Sub New(ByVal Edge As BeamData.PlaneSide, ByVal SideWebLine As TopSideWebLine, ByVal MidWebLine() As TopMidWebLine)
        PlaneEdge = Edge
        BeamDatas = Edge.Datas
        Me.SideWebLine = SideWebLine
        Me.MidWebLines = MidWebLine
    End Sub

    Public Property PlaneLayer As String
    Public Property GroupID As String

    '----顶面腹板最外两端端缝线
    Public Overridable ReadOnly Property LeftEdge As Entity.Pline
        Get
            Return PlaneEdge.LeftSide.TopWebSide
        End Get
    End Property
    Public Overridable ReadOnly Property RightEdge As Entity.Pline
        Get
            Return CType(PlaneEdge.RightSide, BeamData.SideLeftLine).TopWebSide
        End Get
    End Property

    '----获取当前区域的顶面腹板中心线并以及边缘线
    Public Sub GetWebLine()
        '----获取各腹板的轮廓线
        ReDim WebCenterPline(100), Me.LeftPLine0(100), LeftPLine1(100), RightPLine0(100), RightPLine1(100), StartSideX(100), EndSideX(100)
        ' Slot 0 pairs the left edge with the side web's left contour lines, so the left outer web
        ' lies in RightPLine0/1(0). This slot has no outer left line.
        WebCenterPline(0) = LeftEdge : Me.LeftPLine0(0) = LeftEdge : LeftPLine1(0) = Nothing : RightPLine0(0) = SideWebLine.LeftPLine0 : RightPLine1(0) = SideWebLine.LeftPLine1
        ' The edge centre line spans the whole segment, pulled in from 0 and SumL by a tiny
        ' margin.
        WebCenterPline(0).StartX = 0.00001
        WebCenterPline(0).EndX = BeamDatas.SizeData.SumL - 0.00001
        StartSideX(0) = 0 : EndSideX(0) = BeamDatas.SizeData.SumL
        ' This is the next free slot. The arrays hold 101 entries, so at most 99 inner webs fit
        ' before the right edge slot.
        Dim WebLineN As Integer = 1
        If MidWebLines IsNot Nothing Then
            For i As Integer = 0 To UBound(MidWebLines)
                ' Inner webs whose centre line is Nothing (their trim in TopMidWebLine failed) are
                ' skipped. The later slots shift down, so no gaps are left.
                If MidWebLines(i).WebCenterLine IsNot Nothing Then
                    Me.LeftPLine0(WebLineN) = MidWebLines(i).LeftPLine0
                    LeftPLine1(WebLineN) = MidWebLines(i).LeftPLine1
                    RightPLine0(WebLineN) = MidWebLines(i).RightPLine0
                    RightPLine1(WebLineN) = MidWebLines(i).RightPLine1
                    WebCenterPline(WebLineN) = MidWebLines(i).WebCenterLine
                    ' Each inner centre line runs from its first to its last section X, shortened
                    ' by 0.01 at both ends.
                    WebCenterPline(WebLineN).StartX = MidWebLines(i).StartX + 0.01
                    WebCenterPline(WebLineN).EndX = MidWebLines(i).EndX - 0.01
                    WebLineN = WebLineN + 1
                End If
            Next
        End If

        ' The last slot mirrors slot 0: the side web's right contours become its left lines, the
        ' right edge becomes RightPLine0, and there is no outer right line.
        Me.LeftPLine0(WebLineN) = SideWebLine.RightPLine0 : LeftPLine1(WebLineN) = SideWebLine.RightPLine1 : RightPLine0(WebLineN) = RightEdge : RightPLine1(WebLineN) = Nothing
        WebCenterPline(WebLineN) = RightEdge
        WebCenterPline(WebLineN).StartX = 0.01
        WebCenterPline(WebLineN).EndX = BeamDatas.SizeData.SumL - 0.01
        StartSideX(WebLineN) = 0 : EndSideX(WebLineN) = BeamDatas.SizeData.SumL
        ' This shrinks every array to WebLineN + 1 entries. With no inner webs that leaves two
        ' slots, 0 and 1.
        ReDim Preserve WebCenterPline(WebLineN), Me.LeftPLine0(WebLineN), LeftPLine1(WebLineN), RightPLine0(WebLineN), RightPLine1(WebLineN), StartSideX(WebLineN), EndSideX(WebLineN)
    End Sub
#Region "腹板的分割"
    Public Sub TrimWebLine(ByVal GridVL() As BeamPlane.GridLines)
        Dim StartZSide As Entity.Pline = PlaneEdge.StartEndSide.StartZSide
        Dim EndZSide As Entity.Pline = PlaneEdge.StartEndSide.EndZSide
        '----获取梁横向加劲隔板切割线
        Dim CrossPL As BeamPlane.VGridLinePlaneTop() = New BeamPlane.VGridLinePlaneTop(UBound(GridVL)) {}
        For i As Integer = 0 To UBound(GridVL)
            CrossPL(i) = GridVL(i).VGrid
        Next
        '----
        Dim VnewPoints As New InBeamXLine(CrossPL, StartZSide, EndZSide)
        '----添加梁段的加劲隔板线,将这些线分割为情况多处
        Dim N As Integer = UBound(LeftPLine0)
        ReDim LeftPLines0(N), LeftPLines1(N), RightPLines0(N), RightPLines1(N)
        '---腹板按跨度隔板分割
        For i As Integer = 0 To UBound(LeftPLines0)
            ' Slot 0 has no left contours to split and the last slot has no right ones, because
            ' those sides are the edges. Only the inner slots split both sides.
            If i > 0 Then
                LeftPLines0(i).PLine = VnewPoints.GetMidLine0(LeftPLine0(i))
                LeftPLines1(i).PLine = VnewPoints.GetMidLine1(LeftPLine1(i))
            End If
            If i < UBound(LeftPLines0) Then
                RightPLines0(i).PLine = VnewPoints.GetMidLine0(RightPLine0(i))
                RightPLines1(i).PLine = VnewPoints.GetMidLine1(RightPLine1(i))
            End If
        Next

    End Sub

#End Region

End Class
