Imports Entity
Imports Maths
Imports DataIO
#Region "旁线类"
''' <summary>
''' Builds the guide polylines on one side of the beam (side edge, web top, haunch underside,
''' low web top and web bottom) as station/offset lists turned into polylines by the route data.
''' GetPline must run first because it fills SideOff and SideEdge. GetLowPline reads SideOff,
''' and TrimSidePlines then reads all four main polylines. The sign-bearing helpers are
''' Overridable, so a subclass can change how each offset is taken.
''' </summary>
Public Class SideLeftLine
    ''' <summary>
    ''' Both arguments are dereferenced at once (Edge.Datas, BeamSite.RouteData), so neither may
    ''' be Nothing.
    ''' </summary>
    Public Sub New(ByVal Edge As PlaneSide, ByVal BeamSite As DataIO.BeamSite)
        Me.SidePlane = Edge
        Me.BeamDatas = Edge.Datas
        Me.BeamSite = BeamSite
        Me.RouteData = BeamSite.RouteData
    End Sub
    Friend SidePlane As PlaneSide
    Friend BeamDatas As Datas
    Friend BeamSite As DataIO.BeamSite
    Friend RouteData As DataIO.Datas
    ''' <summary>
    ''' 按梁另一侧偏移线
    ''' </summary>
    Public SideOff As List(Of OffsetData)
    ''' <summary>
    ''' 左腹板顶线
    ''' </summary>
    Public TopWebSideOff As List(Of OffsetData)
    ''' <summary>
    ''' 托左腹板底边线
    ''' </summary>
    Public ArmLowMidOff As List(Of OffsetData)
    ''' <summary>
    ''' 左侧底落腹板偏移数据
    ''' </summary>
    Public LowTopWebOff As List(Of OffsetData)
    ''' <summary>
    ''' 左侧腹板底偏移数据
    ''' </summary>
    Public BeamBottomWebOff As List(Of OffsetData)
    ''' <summary>
    ''' 按梁另一侧的投影线
    ''' </summary>
    Public SideEdge As Pline
    ''' <summary>
    ''' Stays Nothing unless the first section's LeftD0 exceeds 0.01 in size, in which case
    ''' GetPline fills it with the side edge shifted by that amount.
    ''' </summary>
    Public LastSideEdge As Pline
    ''' <summary>
    ''' 腹板顶投影线
    ''' </summary>
    Public TopWebSide As Pline
    ''' <summary>
    ''' 托左腹板底边线
    ''' </summary>
    Public ArmLowMidPline As Pline
    ''' <summary>
    ''' 底落腹板顶投影线 控制点
    ''' </summary>
    Public LowTopWebSide As Pline
    ''' <summary>
    '''  腹板底投影线 控制点 3(同 2倍高翼缘板钢筋线)
    ''' </summary>
    Public BeamBottomWebSide As Pline
    ''' <summary>
    ''' 修剪，正投影于面板线
    ''' </summary>
    Public SideEdge0 As Pline

    ''' <summary>
    ''' 腹板顶投影线
    ''' </summary>
    Public TopWebSide0 As Pline
    ''' <summary>
    '''  底落腹板顶投影线 控制点
    ''' </summary>
    Public LowTopWebSide0 As Pline
    ''' <summary>
    '''  腹板底投影线 控制点 3(同 2倍高翼缘板钢筋线)
    ''' </summary>
    Public BeamBottomWebSide0 As Pline
    ''' <summary>
    ''' Gives the site's own left side line, or Nothing when either the site or its line is
    ''' missing, so callers only need one Nothing check.
    ''' </summary>
    Friend Overridable Function GetLeftSideLine() As Pline
        If Not Me.BeamSite Is Nothing AndAlso Not Me.BeamSite.LeftSideLine Is Nothing Then

            Return Me.BeamSite.LeftSideLine
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Used as the label in the error message GetPline shows when no usable side edge is found.
    ''' </summary>
    Public Overridable ReadOnly Property SideText() As String
        Get
            Return "桩号左线"
        End Get
    End Property
    ''' <summary>
    ''' Negative half of the top width; for example, a TopWideth of 12 gives -6.
    ''' </summary>
    Friend Overridable Function GetTopHalfWidth() As Double
        Return -Me.BeamDatas.SizeData.TopWideth / 2
    End Function
    ''' <summary>
    ''' Negated LeftD0 of the first section; GetPline uses it as the shift distance for
    ''' LastSideEdge.
    ''' </summary>
    Friend Overridable Function GetLeftD0Offset() As Double
        Return -Me.BeamDatas.OutSec(0).LeftD0
    End Function
    ''' <summary>
    ''' Negated LeftL, so the left width becomes a negative offset; for example, LeftL 6 gives
    ''' -6.
    ''' </summary>
    Friend Overridable Function GetLeftLOffset(ByVal SecData As DataOutSec) As Double
        Return -SecData.LeftL
    End Function
    ''' <summary>
    ''' Passed through with its sign unchanged; BuildArmLowMidOffsets takes it as the haunch
    ''' offset at both beam ends.
    ''' </summary>
    Friend Overridable Function GetLeftD2(ByVal SecData As DataOutSec) As Double
        Return SecData.LeftD2
    End Function
    ''' <summary>
    ''' Beam height is read at OutSec.X0, so the caller must set X0 to the wanted station first.
    ''' Result = LeftWidth + web-bottom x − |LeftWEBi × deck H|; for example, 2.0 + 0.3 − |0.1 ×
    ''' 0.5| = 2.25.
    ''' </summary>
    Friend Overridable Function GetLeftWebOffsetAtDeck(ByVal OutSec As DataOutSec, ByVal LowDeck As DeckSecData) As Double
        Dim BeamH As Double = Me.BeamDatas.vSection.GetBeamHeight(OutSec.X0)
        Dim LeftWebDownPt() As Double = OutSec.GetLeftWebLowPt(BeamH)

        Return OutSec.LeftWidth + LeftWebDownPt(0) - Math.Abs(OutSec.LeftWEBi * LowDeck.H)
    End Function
    ''' <summary>
    ''' Same as GetLeftWebOffsetAtDeck without the deck slope term; for example, 2.0 + 0.3 =
    ''' 2.3.
    ''' </summary>
    Friend Overridable Function GetLeftWebLowOffset(ByVal OutSec As DataOutSec) As Double
        Dim BeamH As Double = Me.BeamDatas.vSection.GetBeamHeight(OutSec.X0)
        Dim LeftWebDownPt() As Double = OutSec.GetLeftWebLowPt(BeamH)
        Return OutSec.LeftWidth + LeftWebDownPt(0)
    End Function
    ''' <summary>
    ''' Falls back to −LeftH3 and switches to the y of the web top point only when the section
    ''' returns one.
    ''' </summary>
    Friend Overridable Function GetTopMidPt(ByVal OutSec As DataOutSec) As Double
        Dim LeftWebTopPt() As Double
        Dim D As Double = -OutSec.LeftH3
        LeftWebTopPt = OutSec.GetLeftWebTopPt()
        If Not LeftWebTopPt Is Nothing Then
            D = LeftWebTopPt(1)
        End If

        Return D
    End Function
    ''' <summary>
    '''  F2='G',G-08,轴线边缘处，则附加钢筋离轴线的距离由底板顶面确定 y值
    ''' </summary>
    Friend Overridable Function GetLeftWebLowHeight(ByVal OutSec As DataOutSec, ByVal BeamH As Double) As Double
        ' Falls back to −BeamH, the full beam depth below the top, when the section gives no
        ' web bottom point.
        Dim LeftWebLowPt() As Double
        Dim D As Double = -BeamH
        LeftWebLowPt = OutSec.GetLeftWebLowPt(BeamH)
        If Not LeftWebLowPt Is Nothing Then
            D = LeftWebLowPt(1)
        End If

        Return D
    End Function
    ''' <summary>
    ''' Takes the side edge from the site's left side line when BeamSideFromRouteSide is set and
    ''' that line has points. Otherwise it builds offsets from the centre-line offsets and lets
    ''' RouteData make the polyline. It then derives LastSideEdge and TopWebSide from it. Erro
    ''' is set True only when the edge check fails.
    ''' </summary>
    Public Sub GetPline(ByVal CenterCurve As CenterLine, ByRef Erro As Boolean)
        Erro = False
        Dim PlineOff As Double
        If Me.BeamSite.BeamSideFromRouteSide AndAlso Not Me.GetLeftSideLine() Is Nothing AndAlso Not Me.GetLeftSideLine().Pts Is Nothing Then
            Me.SideOff = Me.BuildPlineOffsets(Me.GetLeftSideLine())
            Me.SideEdge = Me.GetLeftSideLine().Copy(False)
        Else
            Me.SideOff = Me.BuildSideOffsets(CenterCurve.CenterOffset)
            Me.SideEdge = Me.RouteData.GetPLine(Me.SideOff, Nothing)

        End If

        ' The edge must cover at least half the span; for example, with SumL 30 its length
        ' must be at least 15. On failure the method returns before TopWebSide is built.
        If Me.SideEdge Is Nothing OrElse Me.SideEdge.Pts Is Nothing OrElse Me.SideEdge.Length < Me.SidePlane.Datas.SizeData.SumL / 2 Then
            MsgBox(Me.SideText & " 桩号没有内部线.")
            Erro = True
            Return
        End If
        '按梁另一侧偏移线
        Me.LastSideEdge = Nothing
        ' The shift is skipped when it is within 0.01 of zero, which leaves LastSideEdge as
        ' Nothing.
        PlineOff = Me.GetLeftD0Offset()
        If Math.Abs(PlineOff) > 0.01 Then

            Me.LastSideEdge = OffSet.Offset(Me.SideEdge, PlineOff)
        End If
        Dim RouteS, RouteE As Double
        RouteS = Me.SideOff(0).MileX - Me.BeamDatas.BeamStartSideX
        RouteE = Me.SideOff(Me.SideOff.Count - 1).MileX - Me.BeamDatas.BeamStartSideX
        '腹板顶边线
        If Me.BeamSite.ArmAlignSide Then
            '与本面托板底边线平齐
            Me.TopWebSide = Me.OffsetTopWebPline(Me.SideEdge)


            ' Offsets are read back from the shifted polyline, so TopWebSideOff matches
            ' TopWebSide point for point.
            Me.TopWebSideOff = Me.BuildPlineOffsets(Me.TopWebSide)
        Else
            ' Builds stations and offsets from SideOff and lets the route data build the
            ' polyline, as for the side edge.
            Me.TopWebSideOff = Me.BuildTopWebOffsets(Me.SideOff)
            Me.TopWebSide = Me.RouteData.GetPLine(Me.TopWebSideOff, Nothing)
        End If

        If Not Me.SideEdge Is Nothing Then
            ' ClearPt runs only after SideOff and TopWebSideOff have been taken, so the offset
            ' lists keep the uncleaned points.
            Me.SideEdge = Me.SideEdge.ClearPt()
        End If
        If Not Me.TopWebSide Is Nothing Then
            Me.TopWebSide = Me.TopWebSide.ClearPt()
        End If
    End Sub
    ''' <summary>
    ''' Emits one station at the beam start, one at each section's X0 and one 20 past the span
    ''' end. Each offset is the side offset interpolated at that mile plus that section's
    ''' LeftD1 (the first section's at the start, the last section's past the end); for
    ''' example, −6.0 + 0.5 = −5.5. LineType is set to 1 for line beams.
    ''' </summary>
    Friend Overridable Function BuildTopWebOffsets(ByVal SideOFF As List(Of OffsetData)) As List(Of OffsetData)
        Dim RouteS As Double = Me.BeamDatas.BeamStartSideX
        Dim OffV As OffsetData
        Dim TopOff As List(Of OffsetData)

        TopOff = New List(Of OffsetData)
        OffV = New OffsetData
        OffV.MileX = RouteS
        OffV.OffsetD = OffsetData.GetMidOffset(SideOFF, OffV.MileX) + Me.BeamDatas.OutSec(0).LeftD1

        If Me.BeamSite.LineBeam Then
            OffV.LineType = 1
        End If

        TopOff.Add(OffV)
        For i As Integer = 0 To Me.BeamDatas.OutSec.Count - 1
            OffV = New OffsetData
            OffV.MileX = RouteS + Me.BeamDatas.OutSec(i).X0
            OffV.OffsetD = OffsetData.GetMidOffset(SideOFF, OffV.MileX) + Me.BeamDatas.OutSec(i).LeftD1

            If Me.BeamSite.LineBeam Then
                OffV.LineType = 1
            End If

            TopOff.Add(OffV)
        Next
        OffV = New OffsetData
        OffV.MileX = RouteS + Me.BeamDatas.SizeData.SumL + 20
        OffV.OffsetD = OffsetData.GetMidOffset(SideOFF, OffV.MileX) + Me.BeamDatas.OutSec(Me.BeamDatas.OutSec.Count - 1).LeftD1
        If Me.BeamSite.LineBeam Then
            OffV.LineType = 1
        End If
        TopOff.Add(OffV)
        Return TopOff
    End Function
    ''' <summary>
    ''' The arrays are sized Count + 2 (one lead station, one per section, one tail station).
    ''' The lead station sits 20 before the start with the first section's LeftD1, and the tail
    ''' sits 20 past the end with the last section's LeftD1. For example, 3 sections give 5
    ''' stations. The final ReDim trims the arrays to exactly j entries before they are handed
    ''' to OffSet.OffsetAtRight.
    ''' </summary>
    Friend Overridable Function OffsetTopWebPline(ByVal SidePLine As Pline) As Pline
        Dim pa() As Double
        Dim oa() As Double
        ReDim Preserve pa(Me.BeamDatas.OutSec.Count + 1)
        ReDim Preserve oa(Me.BeamDatas.OutSec.Count + 1)
        Dim j As Integer
        pa(j) = Me.BeamDatas.BeamStartSideX - 20
        oa(j) = Me.BeamDatas.OutSec(0).LeftD1
        j += 1
        For jj As Integer = 0 To Me.BeamDatas.OutSec.Count - 1
            pa(j) = Me.BeamDatas.BeamStartSideX + Me.BeamDatas.OutSec(jj).X0
            oa(j) = Me.BeamDatas.OutSec(jj).LeftD1
            j += 1
        Next
        pa(j) = Me.BeamDatas.BeamStartSideX + Me.BeamDatas.SizeData.SumL + 20
        oa(j) = Me.BeamDatas.OutSec(Me.BeamDatas.OutSec.Count - 1).LeftD1
        j += 1
        ReDim Preserve pa(j - 1)
        ReDim Preserve oa(j - 1)
        Return OffSet.OffsetAtRight(SidePLine, pa, oa)
    End Function
    ''' <summary>
    ''' Needs SideOff from a successful GetPline. Each of the three lines is built the same way:
    ''' offsets, then RouteData.GetPLine, then ClearPt only when a polyline came back.
    ''' </summary>
    Public Sub GetLowPline()
        '托左腹板底边线
        Me.ArmLowMidOff = Me.BuildArmLowMidOffsets(Me.SideOff)

        Me.ArmLowMidPline = Me.RouteData.GetPLine(Me.ArmLowMidOff, Nothing)
        If Not Me.ArmLowMidPline Is Nothing Then
            Me.ArmLowMidPline = Me.ArmLowMidPline.ClearPt()
        End If


        '底落腹板顶投影线 控制点
        Me.LowTopWebOff = Me._LowTopWebSide(Me.SideOff)

        Me.LowTopWebSide = Me.RouteData.GetPLine(Me.LowTopWebOff, Nothing)
        If Not Me.LowTopWebSide Is Nothing Then
            Me.LowTopWebSide = Me.LowTopWebSide.ClearPt()
        End If

        '腹板底投影线 控制点 3(同 2倍高翼缘板钢筋线)
        Me.BeamBottomWebOff = Me._BeamBottomWebSide(Me.SideOff)

        Me.BeamBottomWebSide = Me.RouteData.GetPLine(Me.BeamBottomWebOff, Nothing)
        If Not Me.BeamBottomWebSide Is Nothing Then
            Me.BeamBottomWebSide = Me.BeamBottomWebSide.ClearPt()
        End If

    End Sub


    ''' <summary>
    ''' All four polylines are dereferenced without checks, so GetPline and GetLowPline must
    ''' both have succeeded. Three lines are lengthened by 10 at each end before being trimmed
    ''' between BottomPline and TopPline; the web bottom line is trimmed as it is.
    ''' </summary>
    Friend Sub TrimSidePlines(ByVal BottomPline As Pline, ByVal TopPline As Pline)
        '修剪，正投影于面板线

        Me.SideEdge0 = GetTrim.Trim(Me.SideEdge.Extend(10, 10), BottomPline, TopPline)

        '腹板顶投影线

        Me.TopWebSide0 = GetTrim.Trim(Me.TopWebSide.Extend(10, 10), BottomPline, TopPline)


        '底落腹板顶投影线 控制点

        Me.LowTopWebSide0 = GetTrim.Trim(Me.LowTopWebSide.Extend(10, 10), BottomPline, TopPline)

        '腹板底投影线 控制点 3(同 2倍高翼缘板钢筋线)

        Me.BeamBottomWebSide0 = GetTrim.Trim(Me.BeamBottomWebSide, BottomPline, TopPline)


        ' The Trim results are converted straight to 2D, so each trim must return a polyline.
        Me.SideEdge0 = Me.SideEdge0.To2D()

        Me.TopWebSide0 = Me.TopWebSide0.To2D()
        Me.LowTopWebSide0 = Me.LowTopWebSide0.To2D()
        Me.BeamBottomWebSide0 = Me.BeamBottomWebSide0.To2D()
    End Sub

#Region "梁板面线功能子函数"

    ''' <summary>
    ''' 托左腹板底边线
    ''' </summary>
    Friend Overridable Function BuildArmLowMidOffsets(ByVal SideOff As List(Of OffsetData)) As List(Of OffsetData)
        ' Only two control points are used, at the beam start and at start + SumL, carrying
        ' the first and last sections' LeftD2. OffsetData.GetOffData then combines them with
        ' SideOff.
        Dim DeckTopPt As List(Of OffsetData) = New List(Of OffsetData)
        Dim OffV As OffsetData = New OffsetData
        OffV.MileX = Me.BeamDatas.BeamStartSideX
        OffV.OffsetD = Me.GetLeftD2(Me.BeamDatas.OutSec(0))
        DeckTopPt.Add(OffV)

        OffV = New OffsetData
        OffV.MileX = Me.BeamDatas.BeamStartSideX + Me.BeamDatas.SizeData.SumL
        OffV.OffsetD = Me.GetLeftD2(Me.BeamDatas.OutSec(Me.BeamDatas.OutSec.Count - 1))
        DeckTopPt.Add(OffV)
        Return OffsetData.GetOffData(DeckTopPt, SideOff)
    End Function
    ''' <summary>
    ''' 左侧底落腹板偏移数据
    ''' </summary>
    Private Function _LowTopWebSide(ByVal SideOff As List(Of OffsetData)) As List(Of OffsetData)
        ' Stations come from the vertical low turn points between 0 and SumL, which are
        ' beam-local. Adding BeamStartSideX turns them into route miles.
        Dim Offs As List(Of OffsetData) = New List(Of OffsetData)
        Dim OffV As OffsetData
        Dim OutSec0 As DataOutSec
        Dim Deck As DeckSecData
        Dim RouteLow() As Double = Me.BeamDatas.vSection.GetVerticalLowTurnPointXi(Me.BeamDatas, 0, Me.BeamDatas.SizeData.SumL)
        Dim RouteS As Double
        For I As Integer = 0 To UBound(RouteLow)

            RouteS = RouteLow(I)
            OutSec0 = OutSec.GetMidOutSecData(RouteLow(I), Me.SidePlane)
            Deck = Me.BeamDatas.LowDeck.GetMidDeck(RouteS)
            ' X0 is overwritten with the station so that GetLeftWebOffsetAtDeck reads the beam
            ' height here and not at the interpolated section's own X0.
            OutSec0.X0 = RouteS
            '底落腹板顶: 
            OffV = New OffsetData
            OffV.MileX = Me.BeamDatas.BeamStartSideX + RouteS
            OffV.OffsetD = Me.GetLeftWebOffsetAtDeck(OutSec0, Deck)


            Offs.Add(OffV)
        Next
        Return OffsetData.GetOffData(Offs, SideOff)
    End Function
    ''' <summary>
    ''' Walks the same low turn stations as _LowTopWebSide but uses the web bottom offset, which
    ''' has no deck term.
    ''' </summary>
    Private Function _BeamBottomWebSide(ByVal SideOff As List(Of OffsetData)) As List(Of OffsetData)
        Dim Offs As List(Of OffsetData) = New List(Of OffsetData)
        Dim OffV As OffsetData
        Dim OutSec0 As DataOutSec

        Dim RouteLow() As Double = Me.BeamDatas.vSection.GetVerticalLowTurnPointXi(Me.BeamDatas, 0, Me.BeamDatas.SizeData.SumL)

        For I As Integer = 0 To UBound(RouteLow)


            OutSec0 = OutSec.GetMidOutSecData(RouteLow(I), Me.SidePlane)
            OutSec0.X0 = RouteLow(I)

            OffV = New OffsetData
            OffV.MileX = Me.BeamDatas.BeamStartSideX + RouteLow(I)
            OffV.OffsetD = Me.GetLeftWebLowOffset(OutSec0)
            Offs.Add(OffV)
        Next
        Return OffsetData.GetOffData(Offs, SideOff)
    End Function
    ''' <summary>
    ''' 修剪数据
    ''' </summary>
    ''' <param name="PLine"></param>
    Private Sub SideLineTopF3(ByRef PLine As Pline)
        If PLine Is Nothing Then Return
        Dim d1, d2 As Double
        For K As Integer = 0 To PLine.PtNum - 1
            d1 = PLine.Pts(K).Mile - Me.BeamDatas.BeamStartSideX
            Dim OutSec0 As DataOutSec = OutSec.GetMidOutSecData(d1, Me.SidePlane)
            '轴线边缘处，则附加钢筋离轴线的距离由腹板圆面确定
            d2 = Me.GetTopMidPt(OutSec0)

            PLine.Pts(K).Pt(2) = d2
        Next
    End Sub
    ''' <summary>
    ''' 左侧腹板底偏移数据
    ''' </summary>
    Private Sub SideLineLowF2(ByRef PLine As Pline)
        If PLine Is Nothing Then Return
        Dim d1 As Double
        Dim BeamH As Double
        For K As Integer = 0 To PLine.PtNum - 1
            d1 = PLine.Pts(K).Mile - Me.BeamDatas.BeamStartSideX
            Dim OutSec0 As DataOutSec = OutSec.GetMidOutSecData(d1, Me.SidePlane)
            BeamH = Me.BeamDatas.vSection.GetBeamHeight(d1)
            PLine.Pts(K).Pt(2) = Me.GetLeftWebLowHeight(OutSec0, BeamH)
        Next
    End Sub
#End Region
    ''' <summary>
    ''' 桩号偏移线
    ''' </summary>
    Friend Overridable Function BuildSideOffsets(ByVal CenterOffset As List(Of OffsetData)) As List(Of OffsetData)

        Dim DeckPt As List(Of OffsetData)
        Dim RouteS As Double = Me.BeamDatas.BeamStartSideX
        DeckPt = Nothing
        DeckPt = New List(Of OffsetData)
        Dim OffV As OffsetData = New OffsetData
        OffV.MileX = RouteS - 10
        OffV.OffsetD = -Me.BeamDatas.OutSec(0).LeftL + OffsetData.GetMidOffset(CenterOffset, OffV.MileX)

        If Me.BeamSite.LineBeam Then
            OffV.LineType = 1
        End If


        DeckPt.Add(OffV)
        For I As Integer = 0 To Me.BeamDatas.OutSec.Count - 1
            OffV = New OffsetData
            OffV.MileX = RouteS + Me.BeamDatas.OutSec(I).X0
            OffV.OffsetD = -Me.BeamDatas.OutSec(I).LeftL + OffsetData.GetMidOffset(CenterOffset, OffV.MileX)
            If Me.BeamSite.LineBeam Then
                OffV.LineType = 1
            End If

            DeckPt.Add(OffV)

        Next

        OffV = New OffsetData
        OffV.MileX = RouteS + Me.BeamDatas.SizeData.SumL + 10
        OffV.OffsetD = -Me.BeamDatas.OutSec(Me.BeamDatas.OutSec.Count - 1).LeftL + OffsetData.GetMidOffset(CenterOffset, OffV.MileX)

        If Me.BeamSite.LineBeam Then
            OffV.LineType = 1
        End If


        DeckPt.Add(OffV)
        Return DeckPt
    End Function

    ''' <summary>
    ''' Converts a polyline back to route offsets and returns Nothing for a missing or empty
    ''' polyline. Each point's mile is round-tripped through FormatNumber at four decimals. Its
    ''' distance to the centre point at that mile becomes the offset, made negative when the
    ''' point lies left of the direction line; for example, 3.25 on the left gives −3.25. The
    ''' list is passed through OffsetData.OrderCurvePoint before it is returned.
    ''' </summary>
    Friend Overridable Function BuildPlineOffsets(ByRef PLine As Pline) As List(Of OffsetData)
        Dim Dis As Double
        Dim OffV As OffsetData
        Dim Dat2 As DataIO.Datas = Me.BeamSite.RouteData
        If PLine Is Nothing OrElse PLine.Pts Is Nothing OrElse PLine.Pts.Count = 0 Then Return Nothing
        Dim DeckPt As List(Of OffsetData) = New List(Of OffsetData)
        For I As Integer = 0 To PLine.Pts.Count - 1
            OffV = New OffsetData
            Dim RouteMi As Double = PLine.Pts(I).Mile
            RouteMi = FormatNumber(RouteMi, 4)
            OffV.MileX = RouteMi
            OffV.Ki = OffV.MileX
            Dim CenterPt() As Double = Dat2.GetCenterPoint(OffV.MileX, 0)
            Dis = Geometry.Distance(PLine.Pts(I).Pt, CenterPt)
            Dis = FormatNumber(Dis, 4)
            Dim DirLine As Line = Dat2.GetDirLine(OffV.MileX)
            OffV.OffsetD = Dis
            If PointDir.AtLeft(PLine.Pts(I).Pt, DirLine) Then

                OffV.OffsetD = -Dis

            End If

            ' Every offset point built here gets the same fixed InnerDZ, LineType and R
            ' values, whatever the polyline's shape.
            OffV.InnerDZ = 0.5
            OffV.LineType = 1
            OffV.R = 1

            DeckPt.Add(OffV)

        Next
        OffsetData.OrderCurvePoint(DeckPt)
        Return DeckPt
    End Function

End Class
#End Region
