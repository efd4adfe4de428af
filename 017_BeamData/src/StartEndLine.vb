''' <summary>
''' StartEndLine keeps, for each girder end, the mileage and angle of the end line on the
''' small-number and large-number sides. GetPline turns these into the pier centre lines, then
''' into the web and bottom outlines at each end.
''' </summary>
Public Class StartEndLine
    Public StartLeftSideK As String '起点里切线所在小号侧的边号
    Public EndLeftSideK As String '终点里切线所在小号侧的边号
    Public StartRightSideK As String '起点里切线所在大号侧的边号
    Public EndRightSideK As String '终点里切线所在大号侧的边号

    Public StartLeftSideMile As Double '起点里切线所在小号侧的里程
    Public EndLeftSideMile As Double '终点里切线所在小号侧的里程
    Public StartRightSideMile As Double '起点里切线所在大号侧的里程
    Public EndRightSideMile As Double '终点里切线所在大号侧的里程

    Public StartLeftSideAngle As Double '起点里切线所在小号侧的角度
    Public EndLeftSideAngle As Double '终点里切线所在小号侧的角度
    Public StartRightSideAngle As Double '起点里切线所在大号侧的角度
    Public EndRightSideAngle As Double '终点里切线所在大号侧的角度

    Public StartZSide As Entity.Pline ' 起点Z形腹板外边线
    Public EndZSide As Entity.Pline ' 终点Z形腹板外边线

    Public LowStartZSide As Entity.Pline ' 起点Z形底板外边线
    Public LowEndZSide As Entity.Pline ' 终点Z形底板外边线

    Public StartPierCenter As Entity.Pline '  起点墩中线
    Public EndPierCenter As Entity.Pline '  终点墩中线
    Dim ByData As DataIO.Datas
    Dim BeamSize As DataIO.BeamSize
    Dim TypeID As String
    Dim BeamLineK As String
    Dim CenterK As String
    Dim Side As PlaneSide
    Public Datas As Datas
    ''' <summary>
    ''' Takes the end mileages and angles from the beam site; SideCenterLine is the route centre
    ''' curve whose cross lines and points GetPline uses.
    ''' </summary>
    Public Sub New(ByVal BeamSite As DataIO.BeamSite, ByVal Side As PlaneSide, ByVal SideCenterLine As Object)
        Me.Side = Side
        Me.Datas = Side.Datas
        Me.BeamSize = Side.Datas.SizeData
        Me.ByData = SideCenterLine
        StartLeftSideK = BeamSite.StartLeftSideK : StartRightSideK = BeamSite.StartRightSideK
        EndLeftSideK = BeamSite.EndLeftSideK : EndRightSideK = BeamSite.EndRightSideK
        StartLeftSideMile = DataIO.RouteMain.GetMileX(StartLeftSideK)
        StartRightSideMile = DataIO.RouteMain.GetMileX(StartRightSideK)
        EndLeftSideMile = DataIO.RouteMain.GetMileX(EndLeftSideK)
        EndRightSideMile = DataIO.RouteMain.GetMileX(EndRightSideK)
        StartLeftSideAngle = BeamSite.StartLeftSideAngle : StartRightSideAngle = BeamSite.StartRightSideAngle
        EndLeftSideAngle = BeamSite.EndLeftSideAngle : EndRightSideAngle = BeamSite.EndRightSideAngle
    End Sub
    ''' <summary>
    ''' The mile and angle fields must be set before this runs. For each end, it builds cross
    ''' lines at the left-side and right-side mileages and cuts each between the extended edges.
    ''' GetPierCenterLine joins them into a pier line, which is then offset by BeamSize.LeftGap
    ''' or RightGap and trimmed to the top and bottom edges. When Flag is above 1 the body
    ''' compiles empty and no result field changes.
    ''' </summary>
    Public Sub GetPline(ByVal CenterLine As CenterLine, ByVal LeftEdge As Entity.Pline, ByVal RightEdge As Entity.Pline, _
        ByVal BottomLeftEdge As Entity.Pline, ByVal BottomRightEdge As Entity.Pline)
#If Flag <= 1 Then
        Dim StartCenterline As Entity.Line, EndCenterline As Entity.Line
        Dim StartZSideline As Entity.Line, EndZsideLine As Entity.Line
        '1 起点处
        StartCenterline = GetTopAxisLineBeamAngle(CenterLine, StartLeftSideMile, StartLeftSideAngle)
        StartZSideline = New Entity.Line
        ' The edges are extended by 1000 at both ends so that a cross line near a girder end
        ' still meets them. Pt1 always comes from the right edge and Pt2 from the left edge.
        StartZSideline.Pt1 = Entity.Cross.GetIntersection(RightEdge.Extend(1000, 1000), StartCenterline)
        StartZSideline.Pt2 = Entity.Cross.GetIntersection(LeftEdge.Extend(1000, 1000), StartCenterline)
        ' StartCenterline is reused for the cross line at the right-side mileage. EndZsideLine
        ' here is the start end's second line, not a line at the girder's far end.
        StartCenterline = GetTopAxisLineBeamAngle(CenterLine, StartRightSideMile, StartRightSideAngle)
        EndZsideLine = New Entity.Line
        EndZsideLine.Pt1 = Entity.Cross.GetIntersection(RightEdge.Extend(1000, 1000), StartCenterline)
        EndZsideLine.Pt2 = Entity.Cross.GetIntersection(LeftEdge.Extend(1000, 1000), StartCenterline)
        ' ByStart True makes GetPierCenterLine report the start mileages in its messages. A
        ' Nothing result leaves StartZSide and LowStartZSide untouched below.
        StartPierCenter = GetPierCenterLine(StartZSideline, EndZsideLine, LeftEdge, RightEdge, True)

        '2 终点处
        StartCenterline = GetTopAxisLineBeamAngle(CenterLine, EndLeftSideMile, EndLeftSideAngle)
        StartZSideline = New Entity.Line
        StartZSideline.Pt1 = Entity.Cross.GetIntersection(RightEdge.Extend(1000, 1000), StartCenterline)
        StartZSideline.Pt2 = Entity.Cross.GetIntersection(LeftEdge.Extend(1000, 1000), StartCenterline)

        StartCenterline = GetTopAxisLineBeamAngle(CenterLine, EndRightSideMile, EndRightSideAngle)
        EndZsideLine = New Entity.Line
        EndZsideLine.Pt1 = Entity.Cross.GetIntersection(RightEdge.Extend(1000, 1000), StartCenterline)
        EndZsideLine.Pt2 = Entity.Cross.GetIntersection(LeftEdge.Extend(1000, 1000), StartCenterline)
        EndPierCenter = GetPierCenterLine(StartZSideline, EndZsideLine, LeftEdge, RightEdge, False)

        If Not StartPierCenter Is Nothing Then
            '起点腹板内边线，小里程边线
            StartZSide = Entity.OffSet.OffsetAtRight(StartPierCenter, BeamSize.LeftGap)
            StartZSide = Entity.GetTrim.Trim(StartZSide.Extend(100, 100), LeftEdge, RightEdge)
            ' The bottom outline is cut from the already trimmed top line, using the bottom
            ' edges.
            LowStartZSide = Entity.GetTrim.Trim(StartZSide, BottomLeftEdge, BottomRightEdge)
        End If

        If Not EndPierCenter Is Nothing Then
            '终点腹板内边线，大里程边线
            EndZSide = Entity.OffSet.OffsetAtLeft(EndPierCenter, BeamSize.RightGap)
            EndZSide = Entity.GetTrim.Trim(EndZSide.Extend(100, 100), LeftEdge, RightEdge)
            LowEndZSide = Entity.GetTrim.Trim(EndZSide, BottomLeftEdge, BottomRightEdge)
        End If

#End If
    End Sub

    ''' <summary>
    ''' For each vertex, the mileage is made relative to BeamStartSideX and the outside section
    ''' is interpolated there. The vertex's element 2 is then set to element 1 of the left web
    ''' top point. Vertices where the section gives no such point keep their old value.
    ''' </summary>
    Private Sub ModifyLeftLine(ByRef ABeamSideLine As Entity.Pline)

#If Flag <= 1 Then
        Dim I As Integer
        Dim TheMile As Double
        Dim TheSec As DataIO.DataOutSec
        Dim TheT As Double()
        For I = 0 To ABeamSideLine.PtNum - 1
            TheMile = ABeamSideLine.Pts(I).Mile - Me.Datas.BeamStartSideX
            TheSec = OutSec.GetMidOutSecData(TheMile, Side)
            TheT = TheSec.GetLeftWebTopPt
            If Not TheT Is Nothing Then
                ABeamSideLine.Pts(I).Pt(2) = TheT(1)
            End If
        Next
#End If
    End Sub

    Private Function GetTopAxisLineBeamAngle(ByVal CenterLine As CenterLine, ByVal StrMile As String, ByVal Angle As Double) As Entity.Line
        ' 通过顶部里程获取桥梁端（墩）（对齐）向法线及在顶板上的交点
        ' CenterLine：输入参数，基线
        ' StrMile：输入参数，顶板面上的分布里程
        ' Angle 法线与水平方向的交角，度
        ' 测试通过
        Dim Ang As Double
        Dim TheLine As Entity.Line
        Dim P() As Double
        Dim Mile As Double

        ' 4*Atan(1) is pi, so an Angle of 90 becomes pi/2 radians.
        Ang = Angle * 4 * Math.Atan(1) / 180
        Mile = DataIO.RouteMain.GetMileX(StrMile)
        ' The cross line at the mileage is rotated by Ang about the centre point at that same
        ' mileage, so an Angle of 0 keeps the plain cross line.
        TheLine = Me.ByData.GetCrossLine(Mile)
        P = Me.ByData.GetCenterPoint(Mile)
        TheLine = TheLine.Rotate(P, Ang)
        Return TheLine

    End Function

    ''' <summary>
    ''' The result is a polyline running from the right-edge hit of EndZline, through the
    ''' meeting point of the two lines when they are not parallel, to the left-edge hit of
    ''' StartZLine. It is then extended and trimmed to the edges. Nothing is returned when an
    ''' edge is missing or a hit is not found; in the second case a message box is shown first.
    ''' </summary>
    Private Function GetPierCenterLine(ByVal StartZLine As Entity.Line, ByVal EndZline As Entity.Line, ByVal LeftEdge As Entity.Pline, ByVal RightEdge As Entity.Pline, ByVal ByStart As Boolean) As Entity.Pline
        ' 求墩中线,2010年6月21日更改
        ' 求墩中线,2010年6月21日再次更改
        ' 求墩中线，根据左右两边边线及一侧的延长线
        'LeftLine, RightLine为原线，ZLine延长线 
        ' 专门对墩中线操作

        Dim ZCenterLine As Entity.Pline ' 延长线上返回线

        Dim TheMile1 As Double
        Dim TheMile2 As Double

        Dim StrMile1 As String
        Dim StrMile2 As String

        Dim ASv As Double
        Dim BSV As Double

        Dim TheP As Entity.Point
        Dim MidP() As Double

        Dim StrTheAngle As String

        Dim ErrData() As String

        Dim AnotherP1() As Double
        Dim AnotherP2() As Double
        Dim AnotherP3() As Double

        If LeftEdge Is Nothing Or RightEdge Is Nothing Then Return Nothing

        If ByStart = True Then
            StrTheAngle = "起点"
            StrMile1 = StartLeftSideMile
            StrMile2 = StartRightSideMile
        Else
            StrTheAngle = "终点"
            StrMile1 = EndLeftSideMile
            StrMile2 = EndRightSideMile

        End If


        ReDim AnotherP1(2)
        ReDim AnotherP2(2)
        ReDim AnotherP3(2)

        ' Both angles are turned into degrees so that the parallel test uses a 0.001 degree
        ' tolerance. For example, 30.0004 and 30.0 count as parallel and get no middle vertex.
        ASv = StartZLine.Angle * 180 / (4 * Math.Atan(1))
        BSV = EndZline.Angle * 180 / (4 * Math.Atan(1))

        ' The lines and the edges are each extended by 100, so that hits lying a little beyond
        ' the earlier clipped points are still found.
        StartZLine = StartZLine.Extend(100, 100)
        EndZline = EndZline.Extend(100, 100)

        AnotherP1 = Entity.Cross.GetIntersection(LeftEdge.Extend(100, 100), StartZLine)
        AnotherP3 = Entity.Cross.GetIntersection(RightEdge.Extend(100, 100), EndZline)

        ' The right side is checked first, so when both hits are missing only the right-side
        ' message appears.
        If AnotherP3 Is Nothing Then

            ' The mileages of the edge's two ends are put in the message to point to the
            ' boundary line that failed.
            TheMile1 = ByData.GetMileageFormPoint(RightEdge.Pt1, True)
            TheMile2 = ByData.GetMileageFormPoint(RightEdge.Pt2, True)

            ReDim ErrData(8)
            ErrData(0) = "右侧边线外找不到" & StrTheAngle & "腹板边线与底板内边线的交点，本单元来源于边界线" & vbCrLf & _
                            TheMile1 & "~" & TheMile2 & vbCrLf & "请使用二分之一箱梁桥横断面法时，检查" & vbCrLf & _
                            StrMile1 & vbCrLf & StrMile2
            MsgBox(String.Concat(ErrData))

            Return Nothing
        End If

        ZCenterLine = New Entity.Pline
        TheP = New Entity.Point
        TheP.Pt = AnotherP3.Clone
        ZCenterLine.Pts.Add(TheP)

        ' When the two lines differ in direction, their crossing is added as a middle vertex,
        ' which gives a two-segment pier line.
        If Math.Abs(ASv - BSV) > 0.001 Then
            '加入更原的连结点
            MidP = Entity.Cross.GetIntersection(StartZLine, EndZline)
            If Not MidP Is Nothing Then
                TheP = New Entity.Point
                TheP.Pt = MidP.Clone
                ZCenterLine.Pts.Add(TheP)
            End If
        End If

        If AnotherP1 Is Nothing Then

            TheMile1 = ByData.GetMileageFormPoint(LeftEdge.Pt1, True)
            TheMile2 = ByData.GetMileageFormPoint(LeftEdge.Pt2, True)

            ReDim ErrData(8)
            ErrData(0) = "左侧边线外找不到" & StrTheAngle & "腹板边线与底板内边线的交点，本单元来源于边界线" & vbCrLf & _
                            TheMile1 & "~" & TheMile2 & vbCrLf & "请使用二分之一箱梁桥横断面法时，检查" & vbCrLf & _
                            StrMile1 & vbCrLf & StrMile2
            MsgBox(String.Concat(ErrData))

            Return Nothing

        Else
            TheP = New Entity.Point
            TheP.Pt = AnotherP1.Clone
            ZCenterLine.Pts.Add(TheP)

            ' After extending by 100, the line is trimmed against edges extended by 10. This
            ' keeps the cut possible when a vertex lies just past the end of an edge.
            ZCenterLine = ZCenterLine.Extend(100, 100)

            ZCenterLine = Entity.GetTrim.Trim(ZCenterLine, LeftEdge.Extend(10, 10), RightEdge.Extend(10, 10))
            Return ZCenterLine

        End If

    End Function

End Class
