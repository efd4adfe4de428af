Imports Entity
Imports DataIO
Imports Shape
Imports Guards

''' <summary>
''' Builds prestressing tendon geometry. The constructor caches the tendon's polyline, GetBaseCuve
''' shifts the plan base curve onto the tendon's stations, and GetPLine samples stations and turns
''' each into a 3D point placed against a web line.
''' </summary>
Public Class BindPlane
    ''' <summary>
    ''' Tendon shape data: pBasePts gives the plan base curve, vPts the elevation profile, and
    ''' Location the top, middle or down placement.
    ''' </summary>
    Dim Data As PreShape
    ''' <summary>
    ''' Its first corner sets the station shift in GetBaseCuve, so that method needs a curve passed
    ''' to the constructor.
    ''' </summary>
    Dim nCurve As PreStress
    ''' <summary>
    ''' Polyline of nCurve at 0.1 tolerance; GetMilePts uses its stations and end points, and it
    ''' stays Nothing when no curve is given.
    ''' </summary>
    Dim nPLine As Pline

    Public Sub New(Data As PreShape, vCurve As PreStress)
        Me.Data = Data
        Me.nCurve = vCurve
        If Not vCurve Is Nothing Then
            vCurve.GetArcProrperty(0.1)
            nPLine = vCurve.GetPLine(0.1)
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing when the base curve has no corners. Otherwise every corner is moved along
    ''' the station axis so the first lands on nCurve's first station, and an offset from DZi to DZj
    ''' is added across the span.
    ''' </summary>
    Public Function GetBaseCuve(CurveOFF As PlaneSite) As Shape.Curve
        '根据实际偏移创建基础轴线
        If Data.pBasePts Is Nothing OrElse Data.pBasePts.Corner Is Nothing OrElse Data.pBasePts.Corner.Count = 0 Then Return Nothing
        Dim pCurve As Curve

        ' Mirror = 1 negates every offset (Pt(1)) and keeps the point order.
        If CurveOFF.Mirror = 1 Then
            pCurve = GetMirrorCurve(Data.pBasePts, False)
        Else
            pCurve = Data.pBasePts.Copy
        End If

        Dim DisX11 As Double = nCurve.Corner(0).Pt(0)
        Dim DisX1 As Double = pCurve.Corner(0).Pt(0)
        Dim DisX2 As Double = pCurve.Corner(pCurve.Corner.Count - 1).Pt(0)
        Dim DisY1 As Double = CurveOFF.DZi
        Dim DisY2 As Double = CurveOFF.DZj

        Dim BaseCurve As New PreStress


        Dim BaseMileDis As Double
        Dim BaseYi As Double
        Dim n As Integer
        For n = 0 To pCurve.Corner.Count - 1
            Dim tPt As CornerPt
            BaseMileDis = pCurve.Corner(n).Pt(0)
            BaseMileDis += DisX11 - DisX1
            BaseYi = pCurve.Corner(n).Pt(1)
            tPt = New CornerPt
            tPt.Pt(0) = BaseMileDis
            ' The added offset is linear in station. For example, corners at 0 and 10 with DZi 0.2
            ' and DZj 0.4 get 0.3 added at station 5; the 1e-20 term prevents division by zero on
            ' a zero-length span.
            tPt.Pt(1) = BaseYi + DisY1 + (pCurve.Corner(n).Pt(0) - DisX1) * (DisY2 - DisY1) / (DisX2 - DisX1 + 1.0E-20)
            tPt.Pt(2) = 0
            tPt.Radius = pCurve.Corner(n).Radius
            BaseCurve.Corner.Add(tPt)
        Next n
        BaseCurve.GetArcProrperty(0.1)
        Return BaseCurve
    End Function


    ''' <summary>
    ''' Builds one corner per elevation point of Data.vPts, with InsertPt(0) shifting stations and
    ''' InsertPt(1) heights. Heights are measured down from the top line for Top, up from the bottom
    ''' line for Down, and found by iteration for Middle, because height and plan offset depend on
    ''' each other.
    ''' </summary>
    Public Function GetVerticalCurve(Edge As PlaneSide, InsertPt() As Double, pCurve As PreStress, CurveOFF As PlaneSite) As PreStress
        '得到底纵面边界曲线
        Dim nCurve As New PreStress
        Dim BaseYi As Double = 0
        Dim YiMin As Double
        Dim Yi As Double
        Dim TopYi As Double
        Dim TmpBaseYi As Double
        Dim Align As Boolean
        ' GetPlaneZi already uses the profile top for Top whatever Align is, so Align only matters
        ' for Down, where True keeps the height passed in.
        If Data.Location = PreLocation.顶板纵向束 Then
            Align = False
        Else
            Align = True
        End If
        Dim BaseMileDis As Double
        Dim n As Integer
        For n = 0 To Data.vPts.Corner.Count - 1
            Dim tPt As New CornerPt
            YiMin = Data.vPts.Corner(n).Pt(1)
            BaseMileDis = Data.vPts.Corner(n).Pt(0) + InsertPt(0)
            tPt.Pt(0) = BaseMileDis
            tPt.Pt(2) = 0
            tPt.Radius = Data.vPts.Corner(n).Radius
            Dim xiSec As DataOutSec = OutSec.GetMidOutSecData(BaseMileDis, Edge.Datas.OutSec)
            Dim TopL As Entity.Pline = ForOutLine.GetTrueTopLine(xiSec)
            Dim IndexNum As Integer = 0
            If Data.Location = PreLocation.腹板纵向束 Then
                BaseYi = 0
                Do   '迭代
                    ' A profile value below 0.0001 is a depth under the top line; otherwise it is
                    ' a height above the bottom line, plus xiSec.LeftLOWi times the last plan
                    ' offset.
                    If YiMin < 0.0001 Then
                        Yi = 0
                        TopYi = Yi - Math.Abs(YiMin) + TopL.GetMidYFromX(BaseYi) + InsertPt(1)
                    Else
                        Yi = Edge.Datas.vSection.LowLine.GetMidYFromX(BaseMileDis)
                        TopYi = Yi + Math.Abs(YiMin) + InsertPt(1) + xiSec.LeftLOWi * TmpBaseYi
                    End If

                    TmpBaseYi = GetPlaneZi(Edge, Me.nCurve, TopYi, pCurve, CurveOFF, tPt.Pt(0), Data.Location, Align)
                    Dim ErrYi As Double = TmpBaseYi - BaseYi   '校正误差
                    BaseYi = TmpBaseYi
                    ' The loop stops once the offset changes by less than 0.0001, or after at most
                    ' 32 passes.
                    If Math.Abs(ErrYi) < 0.0001 Or IndexNum > 30 Then
                        Exit Do
                    Else
                        IndexNum = IndexNum + 1
                    End If
                Loop
            Else
                BaseYi = GetPlaneZi(Edge, Me.nCurve, TopYi, pCurve, CurveOFF, tPt.Pt(0), Data.Location, Align)
                ' Top heights are measured down from zero at the top line, and Down heights up
                ' from the bottom line at that station.
                If Data.Location = PreLocation.顶板纵向束 Then
                    Yi = 0
                    TopYi = Yi - Math.Abs(YiMin) + InsertPt(1)
                Else
                    Yi = Edge.Datas.vSection.LowLine.GetMidYFromX(BaseMileDis)
                    TopYi = Yi + Math.Abs(YiMin) + InsertPt(1)
                End If
            End If
            tPt.Pt(1) = TopYi
            nCurve.Corner.Add(tPt)
        Next n

        Return nCurve
    End Function


    ''' <summary>
    ''' Returns Nothing without a base curve. At each station from GetMilePts it reads the tendon
    ''' elevation from vCurveI, finds the plan offset with GetPlaneZi, adds any beam centre offset,
    ''' and maps station plus BeamStartSideX to route coordinates.
    ''' </summary>
    Public Function GetPLine(Edge As PlaneSide, vCurveI As PreStress, pBaseCurve As Curve, CurveOFF As PlaneSite, Location As PreLocation, AlignWeb As Boolean) As Pline
        If pBaseCurve Is Nothing Then Return Nothing
        Dim vPts() As Double = Me.GetMilePts(Edge, pBaseCurve)
        Dim StartMile As Double = Edge.Datas.BeamStartSideX
        Dim ResultLine As New Pline
        Dim LPts As Pline = vCurveI.GetPLine(0.1)
        Dim n As Integer
        For n = 0 To UBound(vPts)
            Dim Mile As Double = LPts.GetMidYFromX(vPts(n))
            Dim Zi As Double = GetPlaneZi(Edge, vCurveI, Mile, pBaseCurve, CurveOFF, vPts(n), Location, AlignWeb)
            Dim CenterOffsetValue As Double = 0
            Dim Pt() As Double
            If Not Edge.BeamSite Is Nothing AndAlso Edge.BeamSite.CenterOffset Is Nothing = False Then
                CenterOffsetValue = OffsetData.GetMidOffset(Edge.BeamSite.CenterOffset, StartMile + vPts(n))
            End If
            ' The route point's two values become 3D X and Z, the elevation goes to Y, and Mile
            ' keeps the absolute station; GetPLine2d later drops Y to give the plan view.
            Pt = Edge.RouteData.GetSidePoint(vPts(n) + StartMile, Zi + CenterOffsetValue, Nothing)
            Dim sPt As New Entity.Point
            sPt.Pt(0) = Pt(0)
            sPt.Pt(2) = Pt(1)

            sPt.Pt(1) = Mile
            sPt.Mile = vPts(n) + StartMile
            ResultLine.Pts.Add(sPt)
        Next n
        Return ResultLine
    End Function


    ''' <summary>
    ''' Returns the horizontal position of the web line at height Yi plus the base curve's offset at
    ''' Xi. An empty WebIDStr, or either of the two ControlLine values, uses Entity.Line.GetVLine(0)
    ''' instead of a web.
    ''' </summary>
    Public Shared Function GetPlaneZi(Edge As PlaneSide, vCurve As PreStress, Yi As Double, pBaseCurve As Curve, pSite As PlaneSite, Xi As Double, Location As PreLocation, AlignWeb As Boolean) As Double
        '找到平面里程处高度
        Dim WebLine As Entity.Line
        If CStr(pSite.WebIDStr) <> "" And CStr(pSite.WebIDStr) <> FeatureSwitches.ControlLine(3632) And CStr(pSite.WebIDStr) <> FeatureSwitches.ControlLine(3638) Then
            WebLine = GetWebLineV(Edge, Xi, CStr(pSite.WebID))
        Else
            WebLine = Entity.Line.GetVLine(0)
        End If   '横断
        Dim BaseDis As Double = pBaseCurve.GetMidY(Xi)
        Dim TopYi As Double = -1000
        ' With two or fewer corners, the first corner's height is used; otherwise the highest
        ' interior corner is used. For example, heights 1.0, 2.5, 2.1, 1.0 give 2.5.
        If vCurve.Corner.Count <= 2 Then   '端头结构内插点超过两个
            TopYi = vCurve.Corner(0).Pt(1)
        Else
            Dim n As Integer
            For n = 1 To vCurve.Corner.Count - 2
                TopYi = Math.Max(TopYi, vCurve.Corner(n).Pt(1))
            Next n
        End If
        ' Top tendons, and Down tendons not aligned to the web, take this top height instead of
        ' the Yi passed in.
        If Location = PreLocation.顶板纵向束 Then   '内高
            Yi = TopYi
        ElseIf Location = PreLocation.底板纵向束 And AlignWeb = False Then   '内低
            Yi = TopYi
        End If
        Dim RLocation As Double = WebLine.GetXi(Yi)
        RLocation = RLocation + BaseDis
        Return RLocation
    End Function

    ''' <summary>
    ''' Projects onto the X/Z plane by moving Z into Y and setting Z to zero.
    ''' </summary>
    Public Shared Function GetPLine2d(PLine3d As Pline) As Pline
        If PLine3d Is Nothing Then Return Nothing
        Dim ResultLine As New Pline
        Dim n As Integer
        For n = 0 To PLine3d.PtNum - 1
            Dim tPt As New Entity.Point
            tPt.Pt(0) = PLine3d.Pts(n).Pt(0)
            tPt.Pt(1) = PLine3d.Pts(n).Pt(2)
            tPt.Pt(2) = 0
            ResultLine.Pts.Add(tPt)
        Next n
        Return ResultLine
    End Function


    ''' <summary>
    ''' Gathers stations from the base curve's polyline and from nPLine, adds one every 0.5 for a
    ''' non-straight beam, then drops values within 0.001 of each other and sorts them ascending.
    ''' The buffer holds 10001 values.
    ''' </summary>
    Private Function GetMilePts(Edge As PlaneSide, pCurve As Curve) As Double()
        '将平曲线分配到长度为0.5米的离散点集上
        If pCurve Is Nothing Then Return Nothing
        Dim CurveLine As Pline = pCurve.GetPLine(0.1)
        Dim vPts(10000) As Double
        Dim Num As Integer
        Dim n As Integer
        For n = 0 To CurveLine.PtNum - 1
            vPts(Num) = CurveLine.Pts(n).Pt(0)
            Num = Num + 1
        Next n
        For n = 0 To Me.nPLine.PtNum - 1
            vPts(Num) = Me.nPLine.Pts(n).Pt(0)
            Num = Num + 1
        Next n

        ' Extra stations start 0.5 past nPLine's start and stop once the next step would pass the
        ' end; for example, start 0 and end 2.2 give 0.5, 1.0 and 1.5.
        If Edge.BeamSite.LineBeam = False Then
            Dim sCorner As Double = nPLine.Pt1(0)
            Dim EndCorner As Double = nPLine.Pt2(0)
            Dim i As Double = sCorner
            Do
                i = i + 0.5   '每隔0.5米创建顶纵轴线
                vPts(Num) = i
                Num = Num + 1
            Loop Until i + 1 > EndCorner
        End If
        ReDim Preserve vPts(Num - 1)
        vPts = Maths.Array.RejectSame(vPts, 0.001)
        Maths.Array.MintoMax(vPts)
        Return vPts
    End Function

    ''' <summary>
    ''' Negates each offset (Pt(1)) and keeps station and radius; corner order is reversed only when
    ''' PointOrderOpposite is True.
    ''' </summary>
    Public Shared Function GetMirrorCurve(pCurve As Curve, PointOrderOpposite As Boolean) As Curve
        Dim pSectionCurve As Curve = New Curve
        Dim n As Integer
        If PointOrderOpposite = True Then
            For n = pCurve.Corner.Count - 1 To 0 Step -1
                Dim tPt As New CornerPt
                tPt.Pt(0) = pCurve.Corner(n).Pt(0)
                tPt.Pt(1) = -pCurve.Corner(n).Pt(1)
                tPt.Radius = pCurve.Corner(n).Radius
                pSectionCurve.Corner.Add(tPt)
            Next n
        Else
            For n = 0 To pCurve.Corner.Count - 1
                Dim tPt As New CornerPt
                tPt.Pt(0) = pCurve.Corner(n).Pt(0)
                tPt.Pt(1) = -pCurve.Corner(n).Pt(1)
                tPt.Radius = pCurve.Corner(n).Radius
                pSectionCurve.Corner.Add(tPt)
            Next n
        End If
        Return pSectionCurve
    End Function


    ''' <summary>
    ''' Chooses the line across the section at station Xi: web 0 uses the left outer web side, the
    ''' last web the right outer side, a middle web a line at its distance from the beam centre, and
    ''' any other ID a line at 0.
    ''' </summary>
    Public Shared Function GetWebLineV(Edge As PlaneSide, Xi As Double, WebID As String) As Entity.Line
        '获取腹板所在直线
        Dim xiSectionData As DataOutSec = OutSec.GetMidOutSecData(Xi, Edge)
        Dim LowYi As Double = Edge.Datas.vSection.GetBeamHeight(Xi)


        Dim WebLine As Entity.Line = Nothing
        ' Num counts the entries in Edge.Datas.Webs, so web IDs run from 0 to Num - 1.
        Dim Num As Integer = UBound(Edge.Datas.Webs) + 1
        Dim NowWeb As Integer
        If WebID <> "" Then
            NowWeb = CInt(WebID)
        Else
            NowWeb = 999
        End If
        If CDbl(WebID) = 0 Then
            WebLine = ForOutLine.GetLeftWebSide(xiSectionData, LowYi)
        ElseIf CDbl(WebID) = Num - 1 Then
            WebLine = ForOutLine.GetRightWebSide(xiSectionData, LowYi)
        ElseIf CDbl(WebID) < Num - 1 Then
            Dim xiWeb As WebSec = Web.GetMidWeb(Edge, Xi, Edge.Datas.Webs(NowWeb))
            Dim Yi As Double
            ' When no web section is found at Xi, Yi stays 0, which puts the line on the beam
            ' centre.
            If xiWeb Is Nothing = False Then Yi = xiWeb.ToBeamCenterD
            WebLine = New Entity.Line
            WebLine.Pt1(0) = Yi
            WebLine.Pt1(1) = -100
            WebLine.Pt2(0) = Yi
            WebLine.Pt2(1) = 100
        Else
            WebLine = New Entity.Line
            WebLine.Pt1(0) = 0
            WebLine.Pt1(1) = -100
            WebLine.Pt2(0) = 0
            WebLine.Pt2(1) = 100
        End If
        Return WebLine
    End Function


End Class
