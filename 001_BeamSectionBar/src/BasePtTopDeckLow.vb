Imports Entity

''' <summary>
''' BasePtTopDeckLow works out the base points for the lower bar layer of the top slab. It takes its
''' transverse and longitudinal bars from the UpperBar lower sets, cut at X0. It overrides the web
''' and chamfer donut lines so that they follow the top slab's inner outline.
''' </summary>
Public Class BasePtTopDeckLow
    Inherits BasePtLowDeckTop
    Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide)
        MyBase.New(X0, Bars, Edge)
    End Sub
    Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub
    ''' <summary>
    ''' Both branches return InLine.TopSec.SideDX, so the left offset is the same for every box,
    ''' whatever BoxId is.
    ''' </summary>
    Default Public Overrides ReadOnly Property LeftDX(ByVal BoxId As Double) As Double
        Get
            If BoxId = 0 Then
                Return InLine.TopSec.SideDX
            Else
                Return InLine.TopSec.SideDX
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property LeftDY(ByVal BoxId As Double) As Double
        Get
            If BoxId = 0 Then
                Return InLine.TopSec.SideDY
            Else
                Return InLine.TopSec.SideDY
            End If
        End Get
    End Property
    ''' <summary>
    ''' The test picks out the last box (BoxNum - 1). Both branches still return the same side
    ''' offset as LeftDX.
    ''' </summary>
    Public Overrides ReadOnly Property RightDX(ByVal BoxId As Double) As Double
        Get
            If BoxId = BoxNum - 1 Then
                Return InLine.TopSec.SideDX
            Else
                Return InLine.TopSec.SideDX
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property RightDY(ByVal BoxId As Double) As Double
        Get
            If BoxId = BoxNum - 1 Then
                Return InLine.TopSec.SideDY
            Else
                Return InLine.TopSec.SideDY
            End If
        End Get
    End Property
    ''' <summary>
    ''' Inner-web transverse bars for this layer are the top slab's lower X bars (TopLowXBars),
    ''' taken at section X0.
    ''' </summary>
    Public Overrides ReadOnly Property InWebXbar() As Bar.Data()
        Get
            Dim XBars() As Bar.Data = Bar.Data.GetSectionBars(UpperDeck, UpperBar.XBar.TopLowXBars, X0)
            Return XBars
        End Get
    End Property
    ''' <summary>
    ''' Longitudinal bars for this layer come from UpperBar.Zbar.TopLowZBar, taken at section X0.
    ''' </summary>
    Public Overrides ReadOnly Property Zbar() As Bar.Data()
        Get
            Dim ZBars() As Bar.Data = Bar.Data.GetSectionBars(UpperDeck, UpperBar.Zbar.TopLowZBar, X0)
            Return ZBars
        End Get
    End Property
    ''' <summary>
    ''' The order matters: LArmSide must be set before GetBasePoint, because GetBasePoint and
    ''' GetLRChamferPt pass it as the centre-to-side distance. BasePt must exist before GetBasePoint
    ''' writes its web point arrays into it.
    ''' </summary>
    Public Overrides Sub GetBasePt()
        LArmSide = GetLArmSide()
        RArmSide = GetRArmSide()
        Me.BasePt = New BasePt(UpperBar, DeckData, X0, OutLine, InLine)
        GetBasePoint()
    End Sub
    ''' <summary>
    ''' This reuses the shared routine of the top-layer class, but feeds it the arms' lower-layer
    ''' donut lines. The centre-to-side distance still comes from the first TopTopXBar.
    ''' </summary>
    Public Overridable Sub GetArmSidePt()
        Dim LeftLowArmDonutLine = DonutLine.GetLeftArmLowDonutLine(UpperBar, OutLine)
        Dim RightLowArmDonutLine = DonutLine.GetRightArmLowDonutLine(UpperBar, OutLine)
        Dim CenterToSide = UpperBar.XBar.TopTopXBar(0).StartLineCenterToSide
        BasePtTopDeckTop.GetArmSidePt(BasePt, CenterToSide, OutLine, LeftLowArmDonutLine, RightLowArmDonutLine)
    End Sub
    ''' <summary>
    ''' The web centre line is shifted left by the full WebD for the last web (WebId = BoxNum), by
    ''' WebD / 2 for an inner web, and not at all for web 0. It is then moved right by CenterToSide.
    ''' For example, an inner web with WebD 0.5 shifts 0.25 left, then CenterToSide right. The line
    ''' is extended by 10 at each end so it still crosses the chamfer and arm lines. A Nothing
    ''' offset is returned unchanged.
    ''' </summary>
    Public Overrides Function GetWebLeftDonutLine(WebId As Integer, WebD As Double, CenterToSide As Double) As Line
        Dim WebCenterLine As Line = InLine.WebCenterLine(WebId)
        If WebId = InLine.BoxNum Then
            WebCenterLine = OffSet.OffsetAtLeft(WebCenterLine, WebD)
        ElseIf WebId > 0 Then
            WebCenterLine = OffSet.OffsetAtLeft(WebCenterLine, WebD / 2)
        End If

        Dim LeftSide As Line = OffSet.OffsetAtRight(WebCenterLine, CenterToSide)
        If LeftSide IsNot Nothing Then
            LeftSide = LeftSide.Extend(10, 10)
        End If
        Return LeftSide
    End Function
    ''' <summary>
    ''' This mirrors GetWebLeftDonutLine. Web 0 shifts right by the full WebD, inner webs by WebD /
    ''' 2, and the last web not at all; the line is then moved left by CenterToSide and extended by
    ''' 10 at each end.
    ''' </summary>
    Public Overrides Function GetWebRightDonutLine(WebId As Integer, WebD As Double, CenterToSide As Double) As Line
        Dim WebCenterLine As Line = InLine.WebCenterLine(WebId)
        If WebId = 0 Then
            WebCenterLine = OffSet.OffsetAtRight(WebCenterLine, WebD)
        ElseIf WebId < InLine.BoxNum Then
            WebCenterLine = OffSet.OffsetAtRight(WebCenterLine, WebD / 2)
        End If

        Dim RightSide As Line = OffSet.OffsetAtLeft(WebCenterLine, CenterToSide)
        If RightSide IsNot Nothing Then
            RightSide = RightSide.Extend(10, 10)
        End If
        Return RightSide
    End Function

    ''' <summary>
    ''' The arrays hold BoxNum + 1 entries, one per web from 0 to BoxNum, so there is always one
    ''' more web than boxes.
    ''' </summary>
    Friend Overrides Sub GetBasePoint()
        Me.BasePt.WebLeftPt1 = New Point(BoxNum) {}
        Me.BasePt.WebRightPt1 = New Point(BoxNum) {}

        Me.BasePt.WebLeftPt2 = New Point(BoxNum) {}
        Me.BasePt.WebRightPt2 = New Point(BoxNum) {}

        Dim WebLeftSide As Line
        Dim WebRightSide As Line
        Dim LeftArmCharmferSide As Pline
        Dim RightArmCharmferSide As Pline

        Dim LeftCharmferSide() As Point = Nothing
        Dim RightCharmferSide() As Point = Nothing
        ' The chamfer points must be computed before the loop, because the loop reads their
        ' heights. LeftCharmferSide(0) and RightCharmferSide(BoxNum) never get a Pt, and the loop
        ' never reads them.
        GetLRChamferPt(LeftCharmferSide, RightCharmferSide)
        For I = 0 To BoxNum
            BasePt.WebLeftPt1(I) = New Point()
            BasePt.WebRightPt1(I) = New Point()
            WebLeftSide = GetWebLeftDonutLine(I, InLine.WebSec(I).WebH, LArmSide)
            ' The right donut line is also built with LArmSide as its centre-to-side distance.
            WebRightSide = GetWebRightDonutLine(I, InLine.WebSec(I).WebH, LArmSide)
            ' On web 0 the left point lies on the left arm's lower donut line, because no box
            ' chamfer lies to its left.
            If I = 0 Then        '第一evetical web
                LeftArmCharmferSide = DonutLine.GetLeftArmLowDonutLine(UpperBar, OutLine)
                ' Pt(1) is the Y coordinate, so this is a horizontal line at the height of the
                ' chamfer point.
                RightArmCharmferSide = Entity.Line.GetHLine(RightCharmferSide(I).Pt(1)).ToPline
            ElseIf I = BoxNum Then

                LeftArmCharmferSide = Entity.Line.GetHLine(LeftCharmferSide(I).Pt(1)).ToPline
                RightArmCharmferSide = DonutLine.GetRightArmLowDonutLine(UpperBar, OutLine)
            Else
                LeftArmCharmferSide = Entity.Line.GetHLine(LeftCharmferSide(I).Pt(1)).ToPline

                RightArmCharmferSide = Entity.Line.GetHLine(RightCharmferSide(I).Pt(1)).ToPline
            End If
            ' Each base point is where the web side line crosses the arm line or the horizontal
            ' chamfer line.
            BasePt.WebLeftPt1(I).Pt = Entity.Cross.GetIntersection(LeftArmCharmferSide, WebLeftSide)
            BasePt.WebRightPt1(I).Pt = Entity.Cross.GetIntersection(RightArmCharmferSide, WebRightSide)
        Next
    End Sub
    ''' <summary>
    ''' The chamfer points are found on a mid-span inner outline rather than on InLine. Each web
    ''' keeps its InLine section but takes its WebH from the mid-span webs. Web 0 takes the first
    ''' mid-span web, the last web takes the last, and inner webs take index 1 when there are more
    ''' than two, otherwise index 0.
    ''' </summary>
    Private Sub GetLRChamferPt(ByRef LeftCharmferSide() As Point, ByRef RightCharmferSide() As Point)
        LeftCharmferSide = New Point(BoxNum) {}
        RightCharmferSide = New Point(BoxNum) {}
        Dim WebLeftSide As Line
        Dim WebRightSide As Line
        Dim LeftArmCharmferSide As Pline
        Dim RightArmCharmferSide As Pline
        Dim MidInSpanSec As DataIO.DeckSecData = Nothing
        Dim MidWebSecs As List(Of BeamData.WebSec) = Nothing
        ' MidInSpanSec and MidWebSecs start as Nothing and are passed so this call can fill them;
        ' both are used below.
        DeckData.Datas.GetMidSpanSec(X0, DeckData, MidInSpanSec, MidWebSecs)
        Dim NewWebSecs As BeamData.WebSec
        Dim MidInLine As BeamData.InLine = Nothing
        Dim tempWebSecs As List(Of BeamData.WebSec) = New List(Of BeamData.WebSec)
        For I = 0 To BoxNum
            NewWebSecs = New BeamData.WebSec()
            NewWebSecs = InLine.WebSec(I).Copy
            If I = 0 Then
                NewWebSecs.WebH = MidWebSecs(0).WebH
            ElseIf I = BoxNum Then
                NewWebSecs.WebH = MidWebSecs(MidWebSecs.Count - 1).WebH
            ElseIf MidWebSecs.Count > 2 Then
                NewWebSecs.WebH = MidWebSecs(1).WebH
            Else
                NewWebSecs.WebH = MidWebSecs(0).WebH
            End If
            tempWebSecs.Add(NewWebSecs)
        Next
        ' The InLine is rebuilt from OutLine, the mid-span top section, the current lower section
        ' and the adjusted webs. GetInPLines must run before the chamfer donut lines are read from
        ' it.
        MidInLine = New BeamData.InLine(OutLine, MidInSpanSec, InLine.LowSec, tempWebSecs)
        MidInLine.GetInPLines()

        For I = 0 To BoxNum
            LeftCharmferSide(I) = New Point()
            RightCharmferSide(I) = New Point()

            ' The web lines use the mid-span WebH, so the chamfer points match the mid-span web
            ' widths.
            WebLeftSide = GetWebLeftDonutLine(I, tempWebSecs(I).WebH, LArmSide)
            WebRightSide = GetWebRightDonutLine(I, tempWebSecs(I).WebH, LArmSide)
            ' A web's left chamfer belongs to the box on its left (I - 1) and its right chamfer to
            ' the box on its right (I). For example, with BoxNum = 2, web 1 uses box 0's right
            ' chamfer and box 1's left chamfer.
            If I > 0 Then
                LeftArmCharmferSide = GetRightCharmferDonutLine(I - 1, MidInLine)
                LeftCharmferSide(I).Pt = Cross.GetIntersection(LeftArmCharmferSide, WebLeftSide)
            End If
            If I < BoxNum Then
                RightArmCharmferSide = GetLeftCharmferDonutLine(I, MidInLine)
                RightCharmferSide(I).Pt = Cross.GetIntersection(RightArmCharmferSide, WebRightSide)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Box-middle and chamfer donut lines use the top donut line helpers. The chamfer lines are
    ''' taken from the InLine that is passed in, which may be the mid-span outline.
    ''' </summary>
    Public Overrides Function GetBoxMidDonutLine(BoxId As Integer) As Line
        Return DonutLine.GetBoxMidTopDonutLine(BoxId, UpperBar, InLine)

    End Function
    Public Overrides Function GetLeftCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As BeamData.InLine) As Pline
        Return DonutLine.GetBoxLeftTopChamferDonutLine(BoxID, UpperBar, SecInLine)
    End Function
    Public Overrides Function GetRightCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As BeamData.InLine) As Pline
        Return DonutLine.GetBoxRightTopChamferDonutLine(BoxID, UpperBar, SecInLine)
    End Function
End Class
