''' <summary>
''' Computes one stirrup per web, plus an optional second set, from the section outline. Width
''' comes from web thickness and cover, and height from where the web centre line meets the top
''' and bottom outlines. The insert point lies on the bottom outline.
''' </summary>
Public Class BarLineWeb
    Friend InLine As BeamData.InLine
    Friend OutLine As BeamData.OutLine
    Friend OutSec As DataIO.DataOutSec

    Friend Bars As Bar.Bars

    ''' <summary>
    ''' Index of the last web. Loops run from 0 to Boxnum, so the arrays hold Boxnum + 1
    ''' stirrups.
    ''' </summary>
    Friend Boxnum As Integer
    Friend RebarSys As BeamData.Datas
    Friend ChamferID As Double

    Friend InD14 As Double() '框架梁内腰筋布筋线距离第1排钢筋中心的距离
    Friend InE14 As Double() '框架梁内腰筋布筋线距离第2排钢筋中心的距离

    Private Xr As Double
    Private Yr As Double

    ''' <summary>
    ''' Builds the section at station Xk: its outline and inner outline, and the bar data of Edge.
    ''' </summary>
    Public Sub New(ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal Xk As Double)
        Me.Bars = Bars
        Me.RebarSys = Edge.Datas
        Me.ChamferID = Xk
        Me.OutSec = BeamData.OutSec.GetMidOutSecData(Xk, Edge)
        Me.OutLine = New BeamData.OutLine(Me.OutSec, RebarSys.vSection.GetBeamHeight(Xk))
        Me.OutLine.GetOutPLine()
        Me.InLine = New BeamData.InLine(Me.OutLine, Edge, Xk)
        Me.InLine.GetInPLines()
        Me.Boxnum = Me.InLine.BoxNum
    End Sub

    ''' <summary>
    ''' When no stirrup bar exists for ChamferID, it exits before allocating, leaving both
    ''' arrays Nothing, which AddLine skips.
    ''' </summary>
    Public Sub GetHoopBar(ByVal HookStyle As SystemData.HookStyle)
        Dim HoopAlign As Bar.Hoop.AlignMode
        Dim HoopBar As Bar.DataHoop = Bars.GetHoopBar(ChamferID)

        Dim CoverToEdge As Double
        If HoopBar Is Nothing Then Exit Sub
        ' For example, BeamNetCover 0.03 and OutDiameter 20 give 0.04, so a web with WebH 0.5
        ' gets a stirrup width of 0.5 - 0.08 = 0.42.
        CoverToEdge = Bars.BarSet.BeamNetCover + HoopBar.OutDiameter / 2000

        ReDim OutWebHoop(Boxnum)

        Dim i As Integer
        Dim HoopWidth As Double

        For i = 0 To Boxnum

            HoopWidth = InLine.WebSec(i).WebH - 2 * CoverToEdge
            OutWebHoop(i) = GetHoopDetail(i, HoopBar, HoopWidth, HoopAlign)

        Next

        ' A second set is made only for DoubleHoopStyle 1 with a nonzero TheDouble. Its width
        ' comes from InD14 instead of the web thickness.
        If Bars.BarSet.DoubleHoopStyle = 1 And HoopBar.TheDouble <> 0 Then
            Dim MidHoopBar As Bar.DataHoop = Bars.GetMidHoopBar(ChamferID)
            MidHoopBar.Index = MidHoopBar.Index & ""
            ReDim InWebHoop(Boxnum)

            For i = 0 To Boxnum
                HoopWidth = InD14(i) - 2 * CoverToEdge
                InWebHoop(i) = GetHoopDetail(i, MidHoopBar, HoopWidth, HoopAlign)

            Next
        End If

    End Sub

    Friend OutWebHoop() As Hoop
    Friend InWebHoop() As Hoop

    ''' <summary>
    ''' WebId 0 and InLine.BoxNum are shifted by half their web thickness, to the right for the
    ''' first and to the left for the last. Every line is then lengthened by 10 at each end
    ''' before it is intersected with the outline.
    ''' </summary>
    Public Shared Function WebCenterLine(ByVal WebId As Integer, ByVal InLine As BeamData.InLine) As Entity.Line
        Dim CenterLine As Entity.Line = InLine.WebCenterLine(WebId)

        If WebId = 0 Then
            CenterLine = Entity.OffSet.OffsetAtRight(CenterLine, InLine.WebSec(WebId).WebH / 2)
        ElseIf WebId = InLine.BoxNum Then
            CenterLine = Entity.OffSet.OffsetAtLeft(CenterLine, InLine.WebSec(WebId).WebH / 2)
        End If
        CenterLine = CenterLine.Extend(10, 10)
        Return CenterLine
    End Function

    ''' <summary>
    ''' Height is the vertical gap between the top and bottom outline crossings minus twice
    ''' StartHeadToSide. For example, top y 0, bottom y -2.5 and StartHeadToSide 0.05 give 2.4.
    ''' Returns 0 when either crossing is missing.
    ''' </summary>
    Public Shared Function GetHoopH(ByVal WebId As Integer, Bar As Bar.Data, OutLine As BeamData.OutLine, InLine As BeamData.InLine) As Double

        Dim VerticalLine As Entity.Line
        Dim BottomLine As Entity.Pline
        Dim TopLine As Entity.Pline

        TopLine = OutLine.TopLine
        BottomLine = OutLine.BottomLine.Copy(False)

        VerticalLine = WebCenterLine(WebId, InLine)

        Dim TopPT() As Double = Entity.Cross.GetIntersection(TopLine, VerticalLine)
        Dim BottomPT() As Double = Entity.Cross.GetIntersection(BottomLine, VerticalLine)

        If TopPT Is Nothing Or BottomPT Is Nothing Then Return 0
        GetHoopH = (TopPT(1) - BottomPT(1)) - Bar.StartHeadToSide * 2
    End Function

    ''' <summary>
    ''' Builds the Hoop from the value returned by BarI.Copy, and the 45-degree hook angles are
    ''' set on that value rather than on BarI. Outer webs take side, alignment, slope and fillet
    ''' radius from the outline. The detail line is made last, from the hoop's mid line, after
    ''' all these fields are set.
    ''' </summary>
    Public Function GetHoopDetail(ByVal WebID As Integer, BarI As Bar.Data, ByVal HoopWidth As Double, AlignMode As Bar.Hoop.AlignMode) As Hoop
        Dim Bar As Bar.Data

        If BarI Is Nothing Then Return Nothing

        Bar = BarI.Copy

        Dim Result As New Hoop(Bar)

        Bar.StartHookAngle = 45
        Bar.EndHookAngle = 45
        Result.InsertPt = GetInsertPt(WebID, Bar)
        Result.HoopWidth = HoopWidth
        Result.HoopHeight = GetHoopH(WebID, Bar, OutLine, InLine)


        Result.WebWidth = InLine.WebSec(WebID).WebH
        Result.StartHookDown = False
        Result.EndHookDown = False

        Result.HookStyle = Bar.BarSet.DrawingHook

        Dim ListOutSec As List(Of DataIO.DataOutSec) = DataIO.DataOutSec.GetDatas(RebarSys.SizeData)
        Result.SlopeX = BeamData.OutSec.GetBottomSlope(ChamferID, RebarSys.OutSec)


        If WebID = 0 Then
            Result.SlopeY = OutLine.OutSec.LeftWEBi
            ' A slope above 0.001 appends a slope marker to the index, so sloped outer-web
            ' stirrups get their own detail index.
            If Result.SlopeY > 0.001 Then Result.Data.Index = Bar.Index & GridDetailIndex.LeftTopSlope
            Result.WebSite = Hoop.WebSiteIndex.LeftWeb
            Result.Alignment = Hoop.AlignMode.Left

            Result.LeftFilletRadius = OutLine.LeftLowFilletR
            Result.StartHookDown = False
            Result.EndHookDown = False

        ElseIf WebID = Boxnum Then
            Result.SlopeY = OutLine.OutSec.RightWEBi
            If Result.SlopeY > 0.001 Then Result.Data.Index = Bar.Index & GridDetailIndex.RightTopSlope
            Result.WebSite = Hoop.WebSiteIndex.RightWeb
            Result.StartHookDown = True
            Result.EndHookDown = True
            Result.Alignment = Hoop.AlignMode.Right

            Result.RightFilletRadius = OutLine.RightLowFilletR
        Else
            ' Middle webs take zero slope, middle alignment and no hooks down.
            Result.WebSite = Hoop.WebSiteIndex.MidWeb
            Result.SlopeY = 0

            Result.StartHookDown = False
            Result.EndHookDown = False
            Result.Alignment = Hoop.AlignMode.Middle
            Result.RightFilletRadius = OutLine.RightLowFilletR
        End If


        Dim MidLine As Shape.Curve = Result.GetHoopMidLine

        Result.DetailLine = Result.GetDetail(MidLine)

        GetHoopDetail = Result

    End Function


    ''' <summary>
    ''' Web 0 and web Boxnum take the bottom outline's end points. Other webs take the crossing
    ''' of the bottom outline with the centre line from WebCenterLine.
    ''' </summary>
    Public Function GetInsertPt(ByVal WebId As Integer, ByVal Bar As Bar.Data) As Double()
        Dim Result As Double() = Nothing
        If WebId = 0 Then
            Result = OutLine.BottomLine.Pt1.Clone
        ElseIf WebId = Boxnum Then
            Result = OutLine.BottomLine.Pt2.Clone
        Else
            Dim TempLine As Entity.Pline = OutLine.BottomLine.Copy(False)
            Dim VerticalLine As Entity.Line = InLine.WebCenterLine(WebId)

            Result = Entity.Cross.GetIntersection(TempLine, WebCenterLine(WebId, InLine))

        End If

        Return Result
    End Function
End Class
