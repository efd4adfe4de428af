Imports DataIO
Imports Entity


''' <summary>
''' Holds the plate rows of one girder segment, one list per plate position across the section, each
''' list ordered along the girder by CenterX.
''' </summary>
Public Class Web

    ''' <summary>
    ''' 索引：隔板高度；内容：隔板壁板数据，不包括首尾两个板
    ''' </summary>
    ''' <remarks></remarks>
    Public Webs() As List(Of WebSec)


    ''' <summary>
    ''' Count of middle plates per cross-section; the Webs array gets this many slots plus one side
    ''' plate at each end.
    ''' </summary>
    Public MidWebNum As Integer
    ''' <summary>
    ''' Input cross-section rows, one per station X0; GetMidWebNew reads them, so they must be
    ''' assigned before it runs.
    ''' </summary>
    Public Datas As List(Of WebData)


    ''' <summary>
    ''' Fields are set first because GetMidWebNew reads MidWebNum and Datas from the instance rather
    ''' than from its parameters.
    ''' </summary>
    Public Sub New(Size As BeamSize, MidWebNum As Integer, Datas As List(Of WebData))
        Me.MidWebNum = MidWebNum
        Me.Datas = Datas
        Webs = GetMidWebNew(Size)
    End Sub


    ''' <summary>
    ''' Looks up every plate of the first group whose range contains Xk and returns each plate's
    ''' interpolated section; returns Nothing when the edge has no groups.
    ''' </summary>
    Public Shared Function GetMidWeb(Edge As PlaneSide, Xk As Double) As List(Of WebSec)

        If Edge.Datas.WebGroups Is Nothing Then Return Nothing


        Dim RstD As New List(Of WebSec)
        For Each Group In Edge.Datas.WebGroups
            ' 判断是否可以过？
            If Not ((Xk > Group.LimitedXi) And (Xk <= Group.LimitedXj)) Then Continue For

            Dim MidWeb() As List(Of WebSec) = Group.Webs
            If MidWeb IsNot Nothing AndAlso MidWeb.Length > 0 Then
                For I = 0 To UBound(MidWeb) Step 1


                    Dim Rst As WebSec = GetMidWeb(Edge, Xk, MidWeb(I))

                    ' A plate with no valid bracketing sections at Xk adds nothing, so the result
                    ' can be shorter than the group's plate count.
                    If Not Rst Is Nothing Then RstD.Add(Rst)
                Next
                ' Only the first matching group with plate data is used; groups with no Webs are
                ' passed over.
                Exit For
            End If
        Next
        Return RstD
    End Function

    ''' <summary>
    ''' Interpolates one plate's section at Xk from its station list; sections thinner than 0.01
    ''' count as absent and cannot be used as ends.
    ''' </summary>
    Public Shared Function GetMidWeb(Edge As PlaneSide, Xk As Double, Datas As List(Of WebSec)) As WebSec

        If Datas Is Nothing Then Return Nothing

        Dim Xi, Xj, dX As Double
        Dim Wi, Wj As WebSec

        Dim RstD As WebSec = Nothing
        Dim LineFit As Boolean = False

        RstD = Nothing

        ' Beyond either end the end section is copied unchanged, but only if it is thick enough;
        ' otherwise the loop below runs and usually returns Nothing.
        If (Xk <= Datas(0).CenterX) And (Datas(0).WebH > 0.01) Then
            RstD = Datas(0).Copy
        ElseIf (Xk >= Datas(Datas.Count - 1).CenterX) And (Datas(Datas.Count - 1).WebH > 0.01) Then
            RstD = Datas(Datas.Count - 1).Copy
        Else
            For I = 0 To Datas.Count - 2
                Xi = Datas(I).CenterX
                Xj = Datas(I + 1).CenterX

                Wi = Datas(I)
                Wj = Datas(I + 1)
                '2022-1-28 区间都无法确配
                If (Xk >= Xi) And (Xk <= Xj) And (Wi.WebH > 0.01) And (Wj.WebH > 0.01) Then
                    Xi = Datas(I).CenterX
                    Xj = Datas(I + 1).CenterX
                    dX = (Xj - Xi)

                    Dim fK As Double
                    ' Coincident stations give fK = 0, so the result takes Wi's values.
                    If dX < 0.0001 Then
                        fK = 0.0
                    Else
                        ' Example: Xi = 10, Xj = 20, Xk = 15 gives fK = 0.5, so angle and
                        ' thickness land halfway between the two sections.
                        fK = (Xk - Xi) / dX
                    End If


                    Dim ANgleI, ANgleJ As Double

                    ANgleI = Wi.Angle
                    ANgleJ = Wj.Angle

                    RstD = New WebSec
                    With RstD
                        .CenterX = Xk

                        .WebID = Wi.WebID

                        .Angle = ANgleI + fK * (ANgleJ - ANgleI)

                        .WebH = Wi.WebH + fK * (Wj.WebH - Wi.WebH)

                        ' The result is straight (0) only when both ends are straight; otherwise
                        ' the larger of the two line type IDs wins.
                        If (Wi.WebLineTypeID = 0) And (Wj.WebLineTypeID = 0) Then
                            .WebLineTypeID = 0
                        Else
                            .WebLineTypeID = Math.Max(Wi.WebLineTypeID, Wj.WebLineTypeID)
                        End If

                        ' 注意此函数不支持梁式箱梁线形
                        .ToBeamCenterD = GetMidWebToBeamCenterD(Edge, Datas, Xk, .WebLineTypeID, .LineType)

                    End With
                    Exit For
                End If
            Next
        End If

        ' Nothing when no pair of usable sections brackets Xk.
        Return RstD
    End Function

    ''' <summary>
    ''' 生成标准的中隔板数据
    ''' </summary>
    Private Function GetMidWebNew(Size As BeamSize) As List(Of WebSec)()

        ' 生成编写循环
        ' 获取ID索引                                        返回值：[隔板索引][竖向序号]

        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing

        ' 获取最大隔板数量
        Dim MidWeb(MidWebNum + 1) As List(Of WebSec)
        ' Slot 0 and the last slot hold the side plates; slots 1 to MidWebNum hold the middle
        ' plates in input order.
        For I = 0 To UBound(MidWeb)
            MidWeb(I) = New List(Of WebSec)
        Next

        Dim WebID As Integer
        For I = 0 To Datas.Count - 1
            ' WebID restarts for each row, so a plate keeps the same slot at every station.
            WebID = 0
            Dim DataWeb As DataIO.WebData
            Dim Wb As WebSec
            Wb = New WebSec
            With Wb
                .CenterX = Datas(I).X0
                .WebH = Datas(I).SideWebH
                .ToBeamCenterD = 0
                .WebLineTypeID = 0
                .WebID = WebID
            End With
            MidWeb(WebID).Add(Wb)
            WebID += 1


            DataWeb = Datas(I)
            ' MidWebH, MidWebZi and MidWebAlignMode are each split into one value per middle
            ' plate, matched by position.
            Dim WebHs() As Double = Maths.Array.ApartDouble(DataWeb.MidWebH, False)
            Dim ToBeamCenterDs() As Double = Maths.Array.ApartDouble(DataWeb.MidWebZi, False)
            Dim LineTypes() As Integer = Maths.Array.ApartInteger(DataWeb.MidWebAlignMode, False)

            ' Padding to MidWebNum fills missing entries with zero, which the thickness test then
            ' skips; entries past MidWebNum are dropped.
            ReDim Preserve WebHs(MidWebNum - 1)
            ReDim Preserve ToBeamCenterDs(MidWebNum - 1)
            ReDim Preserve LineTypes(MidWebNum - 1)
            For II = 0 To MidWebNum - 1
                ' A plate thinner than 0.01 at this station gets no entry, but WebID still
                ' advances so later plates keep their slots.
                If WebHs(II) > 0.01 Then
                    Wb = New WebSec
                    With Wb
                        .CenterX = Datas(I).X0
                        .WebH = WebHs(II)
                        .ToBeamCenterD = ToBeamCenterDs(II)
                        .WebLineTypeID = LineTypes(II)
                        .WebID = WebID
                    End With
                    MidWeb(WebID).Add(Wb)
                End If
                WebID += 1
            Next

            Wb = New WebSec
            With Wb
                .CenterX = Datas(I).X0
                .WebH = Datas(I).SideWebH
                .ToBeamCenterD = 0
                .WebLineTypeID = 0
                .WebID = WebID
            End With
            MidWeb(WebID).Add(Wb)
            WebID += 1
        Next
        ' After the loop WebID equals MidWebNum + 2, so this keeps the array at its allocated
        ' size.
        ReDim Preserve MidWeb(WebID - 1)
        ' The side plates' first and last stations are moved to 0 and SumL, so lookups clamp to
        ' them over the whole segment length.
        MidWeb(0)(0).CenterX = 0
        MidWeb(0)(MidWeb(0).Count - 1).CenterX = Size.SumL

        MidWeb(WebID - 1)(0).CenterX = 0
        MidWeb(WebID - 1)(MidWeb(WebID - 1).Count - 1).CenterX = Size.SumL

        Return MidWeb

    End Function

    ''' <summary>
    ''' Recomputes the offset and line type of every middle plate station; the two side-plate slots
    ''' keep their zero offset, and fewer than three slots leaves Datas untouched.
    ''' </summary>
    Public Shared Sub SetLinearZ(Edge As PlaneSide, ByRef Datas() As List(Of WebSec))
        If Datas Is Nothing OrElse UBound(Datas) <= 1 Then Return

        Dim LineType As CurveTypeID

        For I = 1 To UBound(Datas) - 1
            For II = 0 To Datas(I).Count - 1
                With Datas(I)(II)
                    ' LineType receives the curve type found for this station and is copied onto
                    ' the same section on the next line.
                    .ToBeamCenterD = GetMidWebToBeamCenterD(Edge, Datas(I), Datas(I)(II).CenterX, .WebLineTypeID, LineType)
                    .LineType = LineType
                End With
            Next
        Next
    End Sub


    '当为梁式箱梁时，闭合时Xk可能在区间外，此时应按照区间两端的截面赋值，为0就算了—— 2022-3-21
    Public Shared Function GetMidWebToBeamCenterD(Edge As PlaneSide, Data As List(Of WebSec),
                                                  Xk As Double, WebLineTypeIDK As Short,
                                                  ByRef LineType As CurveTypeID) As Double
        ' Returns the offset of a plate from the beam centre line at Xk, taken between the
        ' straight-type stations (WebLineTypeID = 0) that bracket Xk.
        If Data Is Nothing Then Return 0

        Dim L As New Line

        Dim CountN As Integer = 0
        Dim Xis(), Zis() As Double
        Dim Xi, Xj, Zi, Zj As Double
        Dim PT1 As Pline
        Dim PtsI(), PtsJ() As Double
        Dim JiaOffset As Double
        Dim Zk As Double


        ReDim Xis(Data.Count - 1)
        ReDim Zis(Data.Count - 1)
        ' Only straight-type stations become control points, keyed by X0; every such station is
        ' also marked as a straight line.
        For I = 0 To Data.Count - 1
            If Data(I).WebLineTypeID = 0 Then
                Xi = Data(I).X0
                Data(I).LineType = CurveTypeID.Curve
                Xis(CountN) = Xi
                Zis(CountN) = Data(I).ToBeamCenterD
                CountN += 1
            End If
        Next


        Dim RstIsOK As Boolean = False
        LineType = CurveTypeID.Curve
        JiaOffset = Edge.Datas.BeamStartSideX

        If CountN > 0 Then
            ReDim Preserve Xis(CountN - 1)
            ReDim Preserve Zis(CountN - 1)
            For I = 0 To UBound(Xis) - 1
                Xi = Xis(I)
                Xj = Xis(I + 1)
                Zi = Zis(I)
                Zj = Zis(I + 1)
                If (Xk >= Xi) And (Xk <= Xj) Then
                    ' Type 1 measures the offset across the real route: the two control points are
                    ' shifted by the centre offset, placed on the route side, and joined by a
                    ' chord.
                    If WebLineTypeIDK = 1 Then
                        Zi = Zis(I) + OffsetData.GetMidOffset(Edge.PlaneCenter.CenterOffset, Xi + JiaOffset)
                        Zj = Zis(I + 1) + OffsetData.GetMidOffset(Edge.PlaneCenter.CenterOffset, Xj + JiaOffset)

                        L.Pt1 = Edge.RouteData.GetSidePoint(Xi + JiaOffset, Zi)
                        L.Pt2 = Edge.RouteData.GetSidePoint(Xj + JiaOffset, Zj)

                        '2022-1-14 会出BUG 添加工艺处理
                        L = L.Extend(100, 100)

                        PT1 = Edge.GetCrossLine(Xk, False)
                        PT1 = PT1.Extend(100, 100)

                        PtsI = Cross.GetIntersection(PT1, Edge.PlaneCenter.CenterHLine)
                        PtsJ = Cross.GetIntersection(PT1, L)

                        ' The offset is the distance, along the cross line at Xk, from the centre
                        ' line to the chord.
                        Zk = Maths.Geometry.Distance(PtsI, PtsJ)

                        Dim L_L As Line = Edge.RouteData.GetDirLine(Edge.PlaneCenter.CenterOffset, Xk + JiaOffset)

                        ' A point left of the route direction at Xk gets a negative offset;
                        ' otherwise the distance stays positive.
                        If PointDir.AtLeft(PtsJ, L_L) Then
                            Zk = -Math.Abs(Zk)
                        End If

                        LineType = CurveTypeID.Line
                    Else
                        If Xj - Xi > 0.0001 Then
                            ' Plain linear interpolation: Xis = [0, 10], Zis = [2, 4], Xk = 5
                            ' gives 2 + 0.2 * 5 = 3.
                            Zk = Zis(I) + (Zis(I + 1) - Zis(I)) / (Xj - Xi) * (Xk - Xi)
                        Else
                            Zk = Zis(I)
                        End If

                        LineType = CurveTypeID.Curve
                    End If

                    RstIsOK = True
                    Exit For
                End If
            Next
        End If


        If RstIsOK = False Then
            ' Outside every control interval the nearest end offset is used, so values are clamped
            ' rather than extrapolated.
            If Xk <= Xis(0) Then
                Zk = Zis(0)
            ElseIf Xk >= Xis(UBound(Xis)) Then
                Zk = Zis(UBound(Zis))
            End If
        End If

        Return Zk
    End Function

    ''' <summary>
    ''' 获取隔板线断面
    ''' </summary>
    ''' <param name="Datas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetWebSecXi(Datas As List(Of WebSec)) As Double()
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing

        ' Station positions of one plate, in the list's order.
        Dim Xi(Datas.Count - 1) As Double

        For III = 0 To Datas.Count - 1
            Xi(III) = Datas(III).CenterX
        Next

        GetWebSecXi = Xi
    End Function

    Public Shared Sub GetWebThicknessRange(Datas As List(Of WebSec), ByRef MinWebthickness As Double, ByRef MaxWebthickness As Double)

        ' Seeded from the first entry; after that only entries thicker than 0.01 can change the
        ' minimum or maximum, so the list must not be empty.
        MinWebthickness = Datas(0).WebH
        MaxWebthickness = Datas(0).WebH

        For I = 0 To Datas.Count - 1
            If Datas(I).WebH > 0.01 Then
                MinWebthickness = Math.Min(MinWebthickness, Datas(I).WebH)
                MaxWebthickness = Math.Max(MaxWebthickness, Datas(I).WebH)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 获取腹板厚度，不检查是否有效
    ''' </summary>
    ''' <param name="XK"></param>
    ''' <param name="Datas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetWebThickness(XK As Double, Datas As List(Of WebSec)) As Double
        ' Nothing here becomes 0 for a Double result.
        If Datas Is Nothing Then Return Nothing

        Dim WebH As Double

        ' Thickness is clamped to the end values outside the station range.
        If XK <= Datas(0).CenterX Then
            WebH = Datas(0).WebH
        ElseIf XK >= Datas(Datas.Count - 1).CenterX Then
            WebH = Datas(Datas.Count - 1).WebH
        Else
            For I = 0 To Datas.Count - 2
                Dim Xi, Xj As Double

                Xi = Datas(I).CenterX
                Xj = Datas(I + 1).CenterX
                If (XK >= Xi) And (XK <= Xj) Then
                    Dim Hi, Hj As Double
                    Hi = Datas(I).WebH
                    Hj = Datas(I + 1).WebH
                    If Math.Abs(Xi - Xj) < 0.001 Then
                        WebH = Hi
                    Else
                        ' Example: Xi = 0, Hi = 0.5, Xj = 10, Hj = 0.3, XK = 5 gives 0.5 + 5 *
                        ' (-0.2) / 10 = 0.4; the 1e-20 keeps the divisor non-zero.
                        WebH = Hi + (XK - Xi) * (Hj - Hi) / (Xj - Xi + 1.0E-20)
                    End If

                    Exit For
                End If
            Next
        End If

        GetWebThickness = WebH
    End Function

    ''' <summary>
    ''' 获取梁段最大Box数目
    ''' </summary>
    ''' <param name="Datas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetMaxBoxNum(Datas As List(Of DataWeb)) As Integer
        ' Starts at 0, so rows with only negative BoxNum values, or a Nothing list, give 0.
        Dim BoxUbound As Integer
        If Datas Is Nothing Then Return Nothing

        For I = 0 To Datas.Count - 1
            If BoxUbound < Datas(I).BoxNum Then BoxUbound = Datas(I).BoxNum
        Next

        GetMaxBoxNum = BoxUbound
    End Function


    Public Shared Function GetWebThickness(XK As Double, Datas As List(Of WebSec), OutSecs As DataOutSec, Optional LevelSection As Boolean = False) As Double()
        If Datas Is Nothing Then Return Nothing


        ' XK is clamped into the range from 0 to the last station.
        If XK < 0 Then XK = 0

        If XK > Datas(Datas.Count - 1).CenterX Then XK = Datas(Datas.Count - 1).CenterX

        Dim LeftEdge, RightEdge As Double
        Dim RstD(0) As Double
        For I = 0 To Datas.Count - 2

            Dim Xi, Xj As Double

            Xi = Datas(I).CenterX
            Xj = Datas(I + 1).CenterX
            '（目前只考虑处于两墩之间的）
            If (XK >= Xi) And (XK <= Xj) Then
                Dim Hi, Hj As Double
                Hi = Datas(I).WebH
                Hj = Datas(I + 1).WebH

                RstD(0) = Hi + (XK - Xi) * (Hj - Hi) / (Xj - Xi + 1.0E-20)

                Exit For

            End If

        Next


        If LevelSection Then
            LeftEdge = OutSecs.LeftWEBi
            RightEdge = OutSecs.RightWEBi
        End If


        ' Each edge value is treated as a slope; dividing by the cosine of its angle turns a
        ' normal thickness into its width along the section, and a zero slope leaves it unchanged.
        Dim L_Angle As Double = Math.Atan(LeftEdge)
        Dim R_Angle As Double = Math.Atan(RightEdge)


        RstD(0) = RstD(0) / Math.Cos(L_Angle)
        RstD(UBound(RstD)) = RstD(UBound(RstD)) / Math.Cos(R_Angle)

        GetWebThickness = RstD
    End Function

    ''' <summary>
    '''   判断两个截面在数据上是否一致
    ''' </summary>
    ''' <param name="InSecI"></param>
    ''' <param name="InSecJ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function TheSame(InSecI As List(Of WebSec), InSecJ As List(Of WebSec)) As Boolean
        ' Nothing in a Boolean result becomes False.
        If InSecI Is Nothing Or InSecJ Is Nothing Then Return Nothing

        ' Only the first entries common to both lists are compared, so extra plates in the longer
        ' list never make the sections differ.
        Dim ItemNum As Integer = Math.Min(InSecI.Count, InSecJ.Count)
        Dim Dcons(ItemNum * 2) As Boolean

        Dim I3 As Integer = 0
        For I = 0 To ItemNum - 1
            ' Each plate adds two checks, thickness and centre-line offset, each within 0.001.
            Dcons(I3) = Math.Abs(InSecI(I).WebH - InSecJ(I).WebH) < 0.001
            I3 += 1
            Dcons(I3) = Math.Abs(InSecI(I).ToBeamCenterD - InSecJ(I).ToBeamCenterD) < 0.001
            I3 += 1
        Next
        ' With no common entries this leaves an empty array, and the result stays True.
        ReDim Preserve Dcons(I3 - 1)

        TheSame = True

        For I = 0 To UBound(Dcons)
            If Not Dcons(I) Then
                TheSame = False
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Returns the slot, among all plates found at Xk, whose offset matches this plate's
    ''' interpolated offset; 0 when Xk is outside the list, no section exists, or nothing matches.
    ''' </summary>
    Public Shared Function GetMidWebID(Edge As PlaneSide, Xk As Double, Datas As List(Of WebSec)) As Short
        If (Xk < Datas(0).CenterX) Or (Xk > Datas(Datas.Count - 1).CenterX) Then Return Nothing

        Dim Wk As WebSec = GetMidWeb(Edge, Xk, Datas)

        If Wk Is Nothing Then Return Nothing

        Dim DatasA As List(Of WebSec) = GetMidWeb(Edge, Xk)
        If DatasA Is Nothing Then Return 0

        ' The first and last entries are skipped, so only middle slots can match.
        For I = 1 To DatasA.Count - 2
            If Math.Abs(Wk.ToBeamCenterD - DatasA(I).ToBeamCenterD) < 0.001 Then
                GetMidWebID = I
                Exit For
            End If
        Next
    End Function
End Class


''' <summary>
''' 拼接隔板组
''' </summary>
''' <remarks></remarks>
Public Class WebGroup

    ''' <summary>
    ''' Plate rows of this group, laid out like Web.Webs.
    ''' </summary>
    Public Webs() As List(Of WebSec)
    ''' <summary>
    ''' Range used by Web.GetMidWeb: Xk must be above LimitedXi and at most LimitedXj.
    ''' </summary>
    Public LimitedXi As Double
    Public LimitedXj As Double
    ''' <summary>
    ''' Range used by GetMidBoxNum: StartX inclusive, EndX exclusive.
    ''' </summary>
    Public StartX As Double
    Public EndX As Double

    Public ReadOnly Property BoxNum As Integer
        Get
            If Webs Is Nothing Then Return Nothing
            ' With n plate rows this is n - 1, the number of gaps between adjacent plates; 0 when
            ' there are no rows.
            Return UBound(Webs)
        End Get
    End Property


    ''' <summary>
    ''' Box count at Xk: 1 with no groups, the first group's count at or before its start, the last
    ''' group's at or after its end.
    ''' </summary>
    Shared Function GetMidBoxNum(Xk As Double, WebGroups() As WebGroup) As Integer
        If WebGroups Is Nothing OrElse WebGroups.Length = 0 Then Return 1

        If (Xk <= 0 Or Xk <= WebGroups(0).StartX) Then
            GetMidBoxNum = WebGroups(0).BoxNum
        ElseIf Xk >= WebGroups(UBound(WebGroups)).EndX Then
            GetMidBoxNum = WebGroups(UBound(WebGroups)).BoxNum
        Else
            For I = 0 To UBound(WebGroups)
                ' When ranges overlap, the last group containing Xk wins; a gap between groups
                ' leaves the result at 0.
                If (Xk >= WebGroups(I).StartX And Xk < WebGroups(I).EndX) Then
                    GetMidBoxNum = WebGroups(I).BoxNum
                End If
            Next
        End If
    End Function


    ''' <summary>
    ''' Appends WebJ after WebI without sorting or removing duplicates, so WebJ's stations must
    ''' follow WebI's for interpolation to work.
    ''' </summary>
    Public Shared Function LinkMidWeb(WebI As List(Of WebSec), WebJ As List(Of WebSec)) As List(Of WebSec)
        Dim RstD As New List(Of WebSec)

        For I = 0 To WebI.Count - 1
            RstD.Add(WebI(I))
        Next

        For I = 0 To WebJ.Count - 1
            RstD.Add(WebJ(I))
        Next

        Return RstD
    End Function

End Class
