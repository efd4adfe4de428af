Imports DataIO
Imports Entity
Imports FormSet
Imports Maths
Imports SystemData
''' <summary>
''' Builds a beam's plan outline on a route and answers geometry queries against it. GetBeamSite
''' drives construction in a fixed order. It loads the site and route data, builds the centre line,
''' then the left and right edges from that centre line, and finally the start and end lines, which
''' need both edges. Any failed step sets FatalError and stops the chain. The edges, the end lines
''' and the trimmed centre line then become shared state for the public methods, which make cross
''' lines at a beam-local chainage (route mileage minus BeamStartSideX), grid angles, gap lines and
''' outline polylines on layers.
''' </summary>
Public Class PlaneSide
    '主要是描述左右边线、左右边线所在的面，也就是立面二维
    '不包括断面信息，断面信息在Datas.Datas类中

    Public BeamSite As DataIO.BeamSite
    ''' <summary>
    ''' Taken from BeamSite.RouteData in GetBeamSite, after its divide length has been set.
    ''' </summary>
    Public RouteData As DataIO.Datas

    ''' <summary>
    ''' Filled by GetMidWebs with every web except the first and the last.
    ''' </summary>
    Public MidWebs() As List(Of WebSec)

    Public Datas As Datas

    Public PlaneCenter As CenterLine
    Public CenterLine As Entity.Pline

    Public LeftSide As SideLeftLine
    Public RightSide As SideRightLine
    Public StartEndSide As StartEndLine

    Public Property SlopeBeam As Boolean
    Public CurveBeam As Boolean
    Public StartPierID As String
    Public StartPierK As String
    Public PierIndex() As String
    Public StartPierMile As Double
    ''' <summary>
    ''' Beam-local chainage range really reached by the skewed end lines, set in GetStartEndPline:
    ''' LimitedStartX starts at 0 and can only fall, LimitedEndX starts at SumL and can only rise.
    ''' </summary>
    Public LimitedStartX As Double
    Public LimitedEndX As Double

    ''' <summary>
    ''' End lines clipped to the extended left and right edges; the private GetGridAngle reads their
    ''' second point.
    ''' </summary>
    Public StartSidePL As Entity.Pline
    Public EndSidePL As Entity.Pline

    Public UserID As String
    Private MsgShowA As FormSet.ShowMsg
    Private RouteMain As DataIO.RouteMain

    ''' <summary>
    ''' Builds the plan outline at once through GetBeamSite; Msg, when given, receives its progress
    ''' lines. After a successful build the middle webs are collected and SlopeBeam is judged.
    ''' </summary>
    Public Sub New(ByVal Datas As Datas, ByVal Msg As FormSet.ShowMsg)
        Me.Datas = Datas
        Me.MsgShowA = Msg
        Me.UserID = Datas.UserID
        GetBeamSite()
        If Me.FatalError Then Exit Sub
        GetMidWebs()
        SlopeBeam = SlopeBeamJudge()
    End Sub

    Private Sub GetBeamSite()
        '获取梁场的位置数据

        Dim x1 As Boolean
        Dim x2 As Boolean
        Dim x3 As Boolean
        Dim x4 As Boolean
        Dim x5 As String
        ' Divide settings are read per user, and PlaneCurveDivide becomes the route's curve divide
        ' length before any geometry is taken from the route.
        Dim MySetDivide As New SystemData.SetDivide(Datas.UserID)

        MySetDivide.Input()


        BeamSite = New DataIO.BeamSite(Datas.SizeData)

        BeamSite.Input()

        BeamSite.RouteData.DivideLength = MySetDivide.PlaneCurveDivide

        RouteData = BeamSite.RouteData

        ' GetData runs after the divide length is set; a False result aborts before any line is
        ' built and leaves the line fields as they were.
        x4 = BeamSite.GetData(Datas.SizeData, RouteData, MsgShowA)
        If x4 = False Then
            Me.FatalError = True
            Exit Sub
        End If

        StartSideSlope = BeamSite.StartSideID
        EndSideSlope = BeamSite.EndSideID
        x5 = BeamSite.RouteID
        StartPierID = BeamSite.StartPierID
        StartPierK = BeamSite.StartPierCenterK
        If BeamSite.LineBeam Then x5 = ""

        StartPierMile = RouteMain.GetMileX(StartPierK)
        Datas.StartPierMile = RouteMain.GetMileX(BeamSite.StartPierCenterK)
        PierIndex = Datas.SizeData.GetPierString(StartPierID)

        ' Order matters: the edges are built from PlaneCenter, and the start and end lines need
        ' both edges, so each step runs only if the one before succeeded.
        x1 = GetCenterSpanLine()
        If x1 = False Then
            Me.FatalError = True
            Exit Sub
        Else
            If MsgShowA IsNot Nothing Then
                MsgShowA.AddMsg("中心线及边线获取完毕", False)
            End If
        End If

        x2 = LeftSidePL

        If x2 = False Then
            Me.FatalError = True
            Exit Sub
        Else
            If MsgShowA IsNot Nothing Then
                MsgShowA.AddMsg("左边线获取完毕", False)
            End If
        End If

        x3 = RightSidePL

        If x3 = False Then
            Me.FatalError = True
            Exit Sub
        Else
            If MsgShowA IsNot Nothing Then
                MsgShowA.AddMsg("右边线获取完毕", False)
            End If
        End If

        ' Last step; it sets no error flag, so FatalError reflects only the earlier steps.
        GetStartEndPline(PlaneCenter.CenterCurve)

    End Sub
    Private Function GetCenterSpanLine()
        '获取中心跨及中心线信息
        ' A beam without outer sections (none entered yet) has no plan to build.
        If Datas.OutSec Is Nothing OrElse Datas.OutSec.Count = 0 Then Return False
        PlaneCenter = New CenterLine(Datas, BeamSite)

        ' Uses the larger absolute skew of the two sides, e.g. left -12 and right 8 give 12; the
        ' widths are left plus right width of the first and last outer sections.
        PlaneCenter.StartSideAngle = Math.Max(Math.Abs(BeamSite.StartLeftSideAngle), Math.Abs(BeamSite.StartRightSideAngle))
        PlaneCenter.EndSideAngle = Math.Max(Math.Abs(BeamSite.EndLeftSideAngle), Math.Abs(BeamSite.EndRightSideAngle))
        PlaneCenter.StartSideBeamWidth = Datas.OutSec(0).LeftWidth + Datas.OutSec(0).RightWidth
        PlaneCenter.EndSideBeamWidth = Datas.OutSec(Datas.OutSec.Count - 1).LeftWidth + Datas.OutSec(Datas.OutSec.Count - 1).RightWidth


        ' CenterLine keeps the line as built here; GetStartEndPline later assigns its trimmed line
        ' to PlaneCenter.CenterHLine, not to this field.
        Dim IsOk As Boolean = PlaneCenter.GetCenterLine()
        CenterLine = PlaneCenter.CenterHLine

        Return IsOk

    End Function

    ''' <summary>
    ''' Returns True unless SideLeftLine.GetPline raises its ByRef error flag; GetBeamSite reads the
    ''' result as a Boolean.
    ''' </summary>
    Private Function LeftSidePL() As Object

        '获取左边线

        Dim IsError As Boolean
        LeftSidePL = True

        LeftSide = New SideLeftLine(Me, BeamSite)

        LeftSide.GetPline(PlaneCenter, IsError)

        If IsError Then LeftSidePL = False

    End Function

    ''' <summary>
    ''' Same pattern as LeftSidePL, for the right edge.
    ''' </summary>
    Private Function RightSidePL() As Boolean

        '获取右边线

        Dim IsError As Boolean

        RightSidePL = True
        RightSide = New SideRightLine(Me, BeamSite)
        RightSide.GetPline(PlaneCenter, IsError)


        If IsError Then RightSidePL = False

    End Function

    Public Property StartSideSlope As BeamStartEndID
    Public Property EndSideSlope As BeamStartEndID

    ''' <summary>
    ''' True when any end skew or any grid angle exceeds 0.1 in magnitude, e.g. end angles of 0.05
    ''' with all grid angles 0 give False; the grid loop runs only when no end skew qualifies.
    ''' </summary>
    Private Function SlopeBeamJudge() As Boolean

        SlopeBeamJudge = False

        Dim x1 As Boolean = Math.Abs(BeamSite.StartLeftSideAngle) > 0.1 Or Math.Abs(BeamSite.StartRightSideAngle) > 0.1 Or Math.Abs(BeamSite.EndLeftSideAngle) > 0.1 Or Math.Abs(BeamSite.EndRightSideAngle) > 0.1

        If x1 = True Then
            SlopeBeamJudge = True
            Exit Function
        End If

        For I As Integer = 0 To Datas.Grids.Count - 1
            If Math.Abs(Datas.Grids(I).Angle) > 0.1 Then
                SlopeBeamJudge = True
                Exit Function
            End If
        Next

    End Function

    Dim FatalErrorAA As Boolean
    ''' <summary>
    ''' Set to True by GetBeamSite when a build step fails; this class never resets it to False.
    ''' </summary>
    Public Property FatalError() As Boolean
        Get
            Return FatalErrorAA
        End Get
        Set(ByVal value As Boolean)
            FatalErrorAA = value
        End Set
    End Property

    Private Sub GetStartEndPline(ByVal SideCenterLine As Object)

        '这里不用考虑出框问题，先不出框，生产的时候再出框

        StartEndSide = New StartEndLine(BeamSite, Me, SideCenterLine)
        ' Builds the start and end Z lines from the centre line plus the side edges and bottom web
        ' sides already made by LeftSidePL and RightSidePL; the lower edges are made after it.
        StartEndSide.GetPline(PlaneCenter, LeftSide.SideEdge, RightSide.SideEdge, LeftSide.BeamBottomWebSide, RightSide.BeamBottomWebSide)

        LeftSide.GetLowPline()
        RightSide.GetLowPline()

        ' Each line is lengthened by 10 at both ends before trimming, so intersections are still
        ' found when a line stops just short of the one it is cut against; a missing line stays
        ' Nothing and is passed on as such.
        Dim StartZ_Extend As Entity.Pline = Nothing
        If StartEndSide.StartZSide IsNot Nothing Then
            StartZ_Extend = StartEndSide.StartZSide.Extend(10, 10)
            If MsgShowA IsNot Nothing Then MsgShowA.AddMsg("开始里程处Z线已生成", False)
        End If

        Dim EndZ_Extend As Entity.Pline = Nothing
        If StartEndSide.EndZSide IsNot Nothing Then
            EndZ_Extend = StartEndSide.EndZSide.Extend(10, 10)
            If MsgShowA IsNot Nothing Then MsgShowA.AddMsg("结束里程处Z线已生成", False)
        End If

        Dim LeftSide_Extend As Entity.Pline = Nothing
        If LeftSide.SideEdge IsNot Nothing Then LeftSide_Extend = LeftSide.SideEdge.Extend(10, 10)

        Dim RightSide_Extend As Entity.Pline = Nothing
        If RightSide.SideEdge IsNot Nothing Then RightSide_Extend = RightSide.SideEdge.Extend(10, 10)

        LeftSide.TrimSidePlines(StartZ_Extend, EndZ_Extend)
        RightSide.TrimSidePlines(StartZ_Extend, EndZ_Extend)

        ' Each end line is cut between the two extended edges, so it spans only the beam width.
        StartSidePL = Entity.GetTrim.Trim(StartZ_Extend, LeftSide_Extend, RightSide_Extend)

        EndSidePL = Entity.GetTrim.Trim(EndZ_Extend, LeftSide_Extend, RightSide_Extend)


        '修改中心线
        LimitedStartX = 0

        ' Lowest beam-local chainage on the start line, e.g. a corner at route mileage 1000.2 with
        ' BeamStartSideX 1001.0 gives -0.8; the line is then shifted 1 to its left, and the centre
        ' line below is trimmed against the shifted line, not the end line itself.
        If StartZ_Extend IsNot Nothing Then

            For I As Integer = 0 To If(StartSidePL Is Nothing OrElse StartSidePL.Pts Is Nothing, -1, StartSidePL.Pts.Count - 1)
                Dim x00 As Double = BeamSite.RouteData.GetMileageFormPoint(StartSidePL.Pts(I).Pt, True) - Datas.BeamStartSideX

                LimitedStartX = Math.Min(x00, LimitedStartX)
            Next

            StartZ_Extend = Entity.OffSet.OffsetAtLeft(StartZ_Extend, 1)

        End If

        ' Mirror of the start case: starts at the total length, rises to the furthest chainage on
        ' the end line, and the end line is shifted 1 to its right.
        LimitedEndX = Datas.SizeData.SumL

        If EndZ_Extend IsNot Nothing AndAlso EndZ_Extend.Pts IsNot Nothing Then

            For I As Integer = 0 To If(EndSidePL Is Nothing OrElse EndSidePL.Pts Is Nothing, -1, EndSidePL.Pts.Count - 1)
                Dim x11 As Double = BeamSite.RouteData.GetMileageFormPoint(EndSidePL.Pts(I).Pt, True) - Datas.BeamStartSideX
                LimitedEndX = Math.Max(x11, LimitedEndX)

            Next

            EndZ_Extend = Entity.OffSet.OffsetAtRight(EndZ_Extend, 1)

        End If

        If PlaneCenter.CenterHLine IsNot Nothing Then

            PlaneCenter.CenterHLine = Entity.GetTrim.Trim(PlaneCenter.CenterHLine, StartZ_Extend, EndZ_Extend)

        End If

    End Sub

    ''' <summary>
    ''' Cross line at chainage Xi turned to the local grid angle. With spans 30, 40, 30, Xi = 10 is
    ''' under half the first span (15), so the start Z line is offset by 10 and the line stays
    ''' parallel to the skewed end; Xi = 90 is 10 short of the end, so the end Z line is offset by
    ''' -10.
    ''' </summary>
    Public Function GetCrossLineAlignGrid(ByVal Xi As Double, Optional ByVal CenterZ As Double = 0) As Entity.Pline

        Dim PL As Entity.Pline
        If Xi < Datas.SizeData.SpansL(0) / 2 Then

            PL = Entity.OffSet.Offset(StartEndSide.StartZSide, Xi).Extend(100, 100)
            Return PL

        End If

        If Datas.SizeData.SumL - Xi < Datas.SizeData.SpansL(UBound(Datas.SizeData.SpansL)) / 2 Then

            Xi -= Datas.SizeData.SumL

            PL = Entity.OffSet.Offset(StartEndSide.EndZSide, Xi).Extend(100, 100)
            Return PL

        End If

        ' In between, the route's cross line is rotated about its intersection with CenterLine by
        ' the grid angle in radians.
        PL = GetCrossLine(Xi, False)


        Dim PtN() As Double = Entity.Cross.GetIntersection(CenterLine, PL)
        Dim Angle As Double = GetAlignGridAngle(Xi)

        PL = PL.Rotate(PtN, Angle)

        Return PL

    End Function

    ''' <summary>
    ''' Angle of the grid nearest XK, in radians. Each neighbouring pair covers the first grid's X0
    ''' minus half its thickness up to the second's X0 plus half the first's thickness, and inside
    ''' it the nearer end wins. E.g. grids at 0 and 5 with thickness 0.4 cover -0.2 to 5.2; XK = 2
    ''' is 2.2 from the low end and 3.2 from the high end, so grid 0 is used. With no grids or no
    ''' matching pair the result is 0.
    ''' </summary>
    Public Function GetAlignGridAngle(ByVal XK As Double) As Double

        If Datas.Grids Is Nothing Then Return 0

        Dim X0, X1 As Double

        For I As Integer = 0 To Datas.Grids.Count - 2

            X0 = Datas.Grids(I).X0 - Datas.Grids(I).Thickness / 2
            X1 = Datas.Grids(I + 1).X0 + Datas.Grids(I).Thickness / 2

            If XK >= X0 And XK <= X1 Then

                ' 4 * Atan(1) is pi, so this converts degrees to radians; on a tie the second grid
                ' is taken.
                If XK - X0 < X1 - XK Then Return Datas.Grids(I).Angle * (4 * Math.Atan(1)) / 180 Else Return Datas.Grids(I + 1).Angle * (4 * Math.Atan(1)) / 180

            End If

        Next


    End Function

    ''' <summary>
    ''' Grid angles are copied as stored, and only the first and last are replaced by end skews.
    ''' When an end's two skews match within 0.001 the left one is used. Otherwise the second point
    ''' of the clipped end line is measured from the extended centre line, negated when it lies to
    ''' the left, and an Xi below that signed distance selects the left skew.
    ''' </summary>
    Private Function GetGridAngle(ByVal Xi As Double) As Double()

        Dim Angle(Datas.Grids.Count - 1) As Double

        For I As Integer = 0 To Datas.Grids.Count - 1
            Angle(I) = Datas.Grids(I).Angle
        Next

        Dim L As Entity.Pline = Me.CenterLine.Extend(10, 10)


        If Math.Abs(BeamSite.StartLeftSideAngle - BeamSite.StartRightSideAngle) < 0.001 Then

            Angle(0) = BeamSite.StartLeftSideAngle

        Else

            Dim PtN() As Double = StartSidePL.Pts(1).Pt

            Dim D As Double = Pline.Distance(PtN, L)

            Dim Direction As Boolean = PointDir.AtLeft(PtN, L)

            If Direction = True Then D = -D

            If Xi < D Then

                Angle(0) = BeamSite.StartLeftSideAngle

            Else

                Angle(0) = BeamSite.StartRightSideAngle

            End If

        End If

        If Math.Abs(BeamSite.EndLeftSideAngle - BeamSite.EndRightSideAngle) < 0.001 Then

            Angle(Datas.Grids.Count - 1) = BeamSite.EndLeftSideAngle

        Else

            Dim PtN() As Double = EndSidePL.Pts(1).Pt

            Dim D As Double = Pline.Distance(PtN, L)

            Dim Direction As Boolean = PointDir.AtLeft(PtN, L)

            If Direction = True Then D = -D

            If Xi < D Then

                Angle(Datas.Grids.Count - 1) = BeamSite.EndLeftSideAngle

            Else

                Angle(Datas.Grids.Count - 1) = BeamSite.EndRightSideAngle

            End If

        End If

        Return Angle

    End Function

    ''' <summary>
    ''' Adds the top outline to List: outer edges and end lines go on Layer, web edges and the
    ''' centre line on fixed layers. Any part that is Nothing is skipped, so a partly built outline
    ''' still works.
    ''' </summary>
    Public Sub GetTopOutLine(ByVal List As Entity.List, ByVal Layer As String)

        Dim LeftSide_EdgeL0 As Entity.Pline = Nothing
        Dim LeftSide_EdgeR0 As Entity.Pline = Nothing

        Dim RightSide_EdgeL0 As Entity.Pline = Nothing
        Dim RightSide_EdgeR0 As Entity.Pline = Nothing

        Dim StartZ As Entity.Pline = Nothing
        Dim EndZ As Entity.Pline = Nothing

        Dim CenterL As Entity.Pline = Nothing


        If LeftSide IsNot Nothing Then

            If LeftSide.SideEdge0 IsNot Nothing Then
                LeftSide_EdgeL0 = LeftSide.SideEdge0.Copy(False)
                LeftSide_EdgeL0.Layer = Layer

                List.PLines.Add(LeftSide_EdgeL0)
            End If


            If LeftSide.TopWebSide0 IsNot Nothing Then
                LeftSide_EdgeR0 = LeftSide.TopWebSide0.Copy(False)
                LeftSide_EdgeR0.Layer = "左顶面腹板边"

                List.PLines.Add(LeftSide_EdgeR0)
            End If

        End If

        If RightSide IsNot Nothing Then

            If RightSide.TopWebSide0 IsNot Nothing Then
                RightSide_EdgeL0 = RightSide.TopWebSide0.Copy(False)
                RightSide_EdgeL0.Layer = "右顶面腹板边"

                List.PLines.Add(RightSide_EdgeL0)
            End If


            If RightSide.SideEdge0 IsNot Nothing Then
                RightSide_EdgeR0 = RightSide.SideEdge0.Copy(False)
                RightSide_EdgeR0.Layer = Layer

                List.PLines.Add(RightSide_EdgeR0)

            End If
        End If


        If StartEndSide IsNot Nothing Then
            If StartEndSide.StartZSide IsNot Nothing Then
                StartZ = StartEndSide.StartZSide.Copy(False)
                StartZ.Layer = Layer

                List.PLines.Add(StartZ)
            End If

            If StartEndSide.EndZSide IsNot Nothing Then
                EndZ = StartEndSide.EndZSide.Copy(False)
                EndZ.Layer = Layer

                List.PLines.Add(EndZ)
            End If
        End If

        If Me.CenterLine IsNot Nothing Then
            CenterL = Me.CenterLine.Copy(False)
            CenterL.Layer = "中心线顶面"
            CenterL.LineTypeScale = 2

            List.PLines.Add(CenterL)
        End If

    End Sub

    ''' <summary>
    ''' Each bottom web side is cut between the two end lines, and each end line between the two
    ''' bottom web sides, so the four pieces meet at the corners. Nothing is tested for Nothing
    ''' here, so all of these lines must exist.
    ''' </summary>
    Public Sub GetBottomOutLine(ByVal List As Entity.List, ByVal Layer As String)

        Dim L1 As Entity.Pline = Entity.GetTrim.Trim(LeftSide.BeamBottomWebSide0, StartEndSide.StartZSide, StartEndSide.EndZSide)
        Dim R1 As Entity.Pline = Entity.GetTrim.Trim(RightSide.BeamBottomWebSide0, StartEndSide.StartZSide, StartEndSide.EndZSide)
        Dim S1 As Entity.Pline = Entity.GetTrim.Trim(StartEndSide.StartZSide, LeftSide.BeamBottomWebSide0, RightSide.BeamBottomWebSide0)
        Dim E1 As Entity.Pline = Entity.GetTrim.Trim(StartEndSide.EndZSide, LeftSide.BeamBottomWebSide0, RightSide.BeamBottomWebSide0)

        Dim C1 As Entity.Pline = Me.CenterLine.Copy(False)

        L1.Layer = Layer
        R1.Layer = Layer
        S1.Layer = Layer
        E1.Layer = Layer
        C1.Layer = "中心线底面"

        List.PLines.Add(L1)
        List.PLines.Add(R1)
        List.PLines.Add(S1)
        List.PLines.Add(E1)
        List.PLines.Add(C1)


    End Sub

    ''' <summary>
    ''' Same parts as the top outline, under fixed layer names. They are mapped first through
    ''' Exchange, then scaled by ScaleK about BasePt only when MySys is given and ScaleK exceeds
    ''' 0.99; e.g. ScaleK 0.5 leaves them unscaled. All parts must exist.
    ''' </summary>
    Public Sub GetOutLine(ByVal MySys As SystemData.Datas, ByVal Exchange As PlaneExchange, ByRef List As Entity.List)

        Dim LeftSide_EdgeL0 As Entity.Pline = LeftSide.SideEdge0.Copy(False)
        Dim RightSide_EdgeR0 As Entity.Pline = RightSide.SideEdge0.Copy(False)

        Dim LeftSide_EdgeR0 As Entity.Pline = LeftSide.TopWebSide0.Copy(False)
        Dim RightSide_EdgeL0 As Entity.Pline = RightSide.TopWebSide0.Copy(False)

        Dim StartZ As Entity.Pline = StartEndSide.StartZSide.Copy(False)
        Dim EndZ As Entity.Pline = StartEndSide.EndZSide.Copy(False)

        Dim C1 As Entity.Pline = Me.CenterLine.Copy(False)


        If Exchange IsNot Nothing Then
            LeftSide_EdgeL0 = Exchange.CoodinatesExchange(LeftSide_EdgeL0)
            RightSide_EdgeR0 = Exchange.CoodinatesExchange(RightSide_EdgeR0)

            LeftSide_EdgeR0 = Exchange.CoodinatesExchange(LeftSide_EdgeR0)
            RightSide_EdgeL0 = Exchange.CoodinatesExchange(RightSide_EdgeL0)

            StartZ = Exchange.CoodinatesExchange(StartZ)
            EndZ = Exchange.CoodinatesExchange(EndZ)

            C1 = Exchange.CoodinatesExchange(C1)
        End If

        If MySys IsNot Nothing AndAlso MySys.ScaleK > 0.99 Then
            LeftSide_EdgeL0 = Entity.Pline.ChangeCoordinates(LeftSide_EdgeL0, MySys.ScaleK, MySys.BasePt)
            RightSide_EdgeR0 = Entity.Pline.ChangeCoordinates(RightSide_EdgeR0, MySys.ScaleK, MySys.BasePt)

            LeftSide_EdgeR0 = Entity.Pline.ChangeCoordinates(LeftSide_EdgeR0, MySys.ScaleK, MySys.BasePt)
            RightSide_EdgeL0 = Entity.Pline.ChangeCoordinates(RightSide_EdgeL0, MySys.ScaleK, MySys.BasePt)

            StartZ = Entity.Pline.ChangeCoordinates(StartZ, MySys.ScaleK, MySys.BasePt)
            EndZ = Entity.Pline.ChangeCoordinates(EndZ, MySys.ScaleK, MySys.BasePt)

            C1 = Entity.Pline.ChangeCoordinates(C1, MySys.ScaleK, MySys.BasePt)
        End If

        LeftSide_EdgeL0.Layer = "左边缘线"
        RightSide_EdgeR0.Layer = "右边缘线"

        LeftSide_EdgeR0.Layer = "左侧面边缘线"
        RightSide_EdgeL0.Layer = "右侧面边缘线"

        StartZ.Layer = "变截面单位梁长 左"
        EndZ.Layer = "变截面单位梁长 右"


        List.PLines.Add(LeftSide_EdgeL0)
        List.PLines.Add(RightSide_EdgeR0)

        List.PLines.Add(LeftSide_EdgeR0)
        List.PLines.Add(RightSide_EdgeL0)

        List.PLines.Add(StartZ)
        List.PLines.Add(EndZ)

        List.PLines.Add(C1)

    End Sub

    Private Sub GetMidWebs()
        '获取到中心线的距离

        If Datas.WebGroups Is Nothing Then Exit Sub

        ' SetLinearZ is called once per web group, each time with the same web list.
        For I As Integer = 0 To UBound(Datas.WebGroups)

            Web.SetLinearZ(Me, Datas.Web.Webs)

        Next

        ' Five webs (upper bound 4) give three entries, webs 1 to 3; with two webs or fewer
        ' MidWebs is left as it was.
        If UBound(Datas.Web.Webs) > 1 Then
            ReDim MidWebs(UBound(Datas.Web.Webs) - 2)
            For I As Integer = 1 To UBound(Datas.Web.Webs) - 1

                MidWebs(I - 1) = Datas.Web.Webs(I)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Straight cross line at beam-local chainage Xi, always lengthened by a further 10 at both
    ''' ends. With AlignSide, chainages within half the first or last span follow the offset start
    ''' or end Z line, as in GetCrossLineAlignGrid. Otherwise the route's cross line at mileage Xi +
    ''' BeamStartSideX is used. Returns Nothing when there are no outer sections.
    ''' </summary>
    Public Function GetCrossLine(ByVal Xi As Double, Optional ByVal AlignSide As Boolean = True) As Entity.Pline

        '获取桥轴线，直线
        Dim PL As Entity.Pline

        If Datas.OutSec Is Nothing Then Return Nothing

        If Xi < Datas.SizeData.SpansL(0) / 2 And AlignSide Then

            PL = Entity.OffSet.Offset(StartEndSide.StartZSide, Xi).Extend(100, 100)

        ElseIf Datas.SizeData.SumL - Xi < Datas.SizeData.SpansL(UBound(Datas.SizeData.SpansL)) / 2 And AlignSide Then

            Xi -= Datas.SizeData.SumL

            PL = Entity.OffSet.Offset(StartEndSide.EndZSide, Xi).Extend(100, 100)

        Else

            PL = BeamSite.RouteData.GetCrossLine(Xi + Datas.BeamStartSideX).ToPline

        End If

        PL = PL.Extend(10, 10)

        Return PL


    End Function

    ''' <summary>
    ''' Cuts PL between the cross lines at Xi and Xj, which follow the end lines near the beam ends.
    ''' </summary>
    Public Function GetTrimPLine(ByVal PL As Entity.Pline, ByVal Xi As Double, ByVal Xj As Double) As Entity.Pline

        Dim LL1 As Entity.Pline = GetCrossLine(Xi)
        Dim LL2 As Entity.Pline = GetCrossLine(Xj)

        Return Entity.GetTrim.Trim(PL, LL1, LL2)

    End Function

    ''' <summary>
    ''' Trims each line and keeps only those that yield a piece, packed to the front; e.g. three
    ''' lines whose middle one misses the range give two. Returns Nothing when none remain.
    ''' </summary>
    Public Function GetTrimPLine(ByVal PLs() As Entity.Pline, ByVal Xi As Double, ByVal Xj As Double) As Entity.Pline()

        Dim PL(UBound(PLs)) As Entity.Pline
        Dim LL1 As Entity.Pline = GetCrossLine(Xi)
        Dim LL2 As Entity.Pline = GetCrossLine(Xj)

        Dim I0 As Integer

        For I As Integer = 0 To UBound(PLs)
            Dim p1 As Entity.Pline = Entity.GetTrim.Trim(PLs(I), LL1, LL2)
            If p1 IsNot Nothing Then
                PL(I0) = p1.Copy(False)
                I0 += 1
            End If
        Next

        If I0 > 0 Then
            ReDim Preserve PL(I0 - 1)

        Else

            Return Nothing

        End If

        Return PL

    End Function

    ''' <summary>
    ''' Shifts LL1 by D0 to its left and LL2 by D1 to its right (2 by default), trims PL between
    ''' them, then stores each vertex's route mileage on its point. When the trim yields Nothing, PL
    ''' comes back as Nothing through ByRef.
    ''' </summary>
    Private Sub ChangePL(ByRef PL As Entity.Pline, ByVal LL1 As Entity.Pline, ByVal LL2 As Entity.Pline, Optional ByVal D0 As Double = 2, Optional ByVal D1 As Double = 2)

        LL1 = Entity.OffSet.OffsetAtLeft(LL1, D0)
        LL2 = Entity.OffSet.OffsetAtRight(LL2, D1)

        PL = Entity.GetTrim.Trim(PL, LL1, LL2)

        If PL Is Nothing Then

            Exit Sub

        End If


        Dim P0(PL.Pts.Count - 1) As Entity.Point


        For I As Integer = 0 To PL.Pts.Count - 1

            P0(I) = New Entity.Point

            P0(I).Pt = PL.Pts(I).Pt.Clone

        Next

        ' Mileage is measured on cloned coordinates and written into PL's own points, one per
        ' vertex in order.
        Dim Mile(UBound(P0)) As Double
        Dim I0 As Integer = 0

        For I As Integer = 0 To UBound(P0)

            Mile(I) = BeamSite.RouteData.GetMileageFormPoint(P0(I).Pt, True)

            PL.Pts(I).Mile = Mile(I)

        Next


    End Sub

    ''' <summary>
    ''' One route cross line per gap chainage from the segment, shifted by BeamStartSideX to route
    ''' mileage, so the array has one line per gap.
    ''' </summary>
    Public Function GetGapLine() As Entity.Line()

        If Datas.OutSec Is Nothing Then Return Nothing

        Dim Line1() As Entity.Line

        Dim X1Gap0() As Double
        Dim X1Div0() As Double

        Dim Segment As Segment = Datas.Segment

        X1Gap0 = Segment.GetGapX
        X1Div0 = Segment.DivideX


        ReDim Line1(UBound(X1Gap0))
        For I As Integer = 0 To UBound(X1Gap0)

            Line1(I) = New Entity.Line
            Line1(I) = BeamSite.RouteData.GetCrossLine(X1Gap0(I) + Datas.BeamStartSideX)

        Next


        Return Line1

    End Function


    ''' <summary>
    ''' Clamps X0 so the grid's full thickness stays on the beam, e.g. thickness 0.6 and SumL 100
    ''' move 0.1 to 0.3 and 99.9 to 99.7, then returns the end-aligned cross line lengthened by 100
    ''' more.
    ''' </summary>
    Public Function GetGridCenterLine(ByVal X0 As Double, ByVal Grid As DataIO.DataGrid) As Entity.Pline

        Dim PL As New Entity.Pline

        Dim Thickness As Double = Grid.Thickness

        If X0 < Thickness / 2 Then
            X0 = Thickness / 2
        ElseIf X0 > Datas.SizeData.SumL - Thickness / 2 Then
            X0 = Datas.SizeData.SumL - Thickness / 2
        End If

        PL = GetCrossLine(X0)


        PL = PL.Extend(100, 100)

        Return PL

    End Function


    ''' <summary>
    ''' True when any vertex lies more than 0.002 from the straight line through PL.Pt1 and PL.Pt2,
    ''' i.e. the polyline bends; Nothing gives False.
    ''' </summary>
    Private Function JudgeGradPLine(ByVal PL As Entity.Pline) As Boolean

        If PL Is Nothing Then Return False

        JudgeGradPLine = False
        Dim line As New Entity.Line
        line.Pt1 = PL.Pt1
        line.Pt2 = PL.Pt2

        For I As Integer = 1 To PL.Pts.Count - 1

            Dim D As Double = line.AbsolutDistanece(PL.Pts(I).Pt)

            If D > 0.002 Then

                JudgeGradPLine = True

                Exit Function

            End If


        Next

    End Function

    ''' <summary>
    ''' Interior blocks use their stored angles; the first and last use the left end skew only when
    ''' the end ID is 梁位左边, else 0. With no grids the result is Nothing. With a single grid both
    ''' ends write index 0, so the end value wins.
    ''' </summary>
    Public Function GetGridAngle() As Double()

        '获取每一个分块的角度

        If Datas.Grids Is Nothing OrElse Datas.Grids.Count = 0 Then Return Nothing

        Dim Angle(Datas.Grids.Count - 1) As Double

        If Me.BeamSite.StartSideID = BeamStartEndID.直线斜交 Then

            Angle(0) = BeamSite.StartLeftSideAngle

        Else

            Angle(0) = 0

        End If

        If Me.BeamSite.EndSideID = BeamStartEndID.直线斜交 Then

            Angle(Datas.Grids.Count - 1) = BeamSite.EndLeftSideAngle

        Else

            Angle(Datas.Grids.Count - 1) = 0

        End If

        For I As Integer = 1 To Datas.Grids.Count - 2
            Angle(I) = Datas.Grids(I).Angle
        Next

        Return Angle

    End Function

End Class
