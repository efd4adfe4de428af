Imports Entity
Imports Bar

''' <summary>
''' BasePtTopDeckTop works out the base points for the upper bar layer of the top slab, using the
''' TopTop bar sets from UpperBar at X0. Its shared GetArmSidePt also serves the lower-layer class.
''' </summary>
Public Class BasePtTopDeckTop
    Inherits BasePtLowDeckLow
    Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide)
        MyBase.New(X0, Bars, Edge)
    End Sub
    Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub
    Public Overrides ReadOnly Property Zbar() As Bar.Data()
        Get
            Dim ZBars() As Bar.Data = Bar.Data.GetSectionBars(UpperDeck, UpperBar.Zbar.TopTopZBar, X0)
            Return ZBars
        End Get
    End Property
    Public Overrides ReadOnly Property InWebXbar() As Bar.Data()
        Get
            Dim XBarss() As Bar.Data = Bar.Data.GetSectionBars(UpperDeck, UpperBar.XBar.TopTopInWebXBar, X0)
            Return XBarss
        End Get
    End Property

    ''' <summary>
    ''' The offset rules are the same as in the lower-layer class: the full WebD on the outer web,
    ''' WebD / 2 on inner webs, then CenterToSide and an extension of 10 at each end.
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
    ''' The upper-layer donut polyline is built from the outer outline and UpperBar.
    ''' </summary>
    Public Overrides Function GetDonutLine() As Pline
        Dim TopTopDonutLine As OutDonutLine = New OutDonutLine(OutLine, UpperBar)
        Dim TopTopBarDonutLine = TopTopDonutLine.GetTopTopDonutLine
        Return TopTopBarDonutLine
    End Function
    ''' <summary>
    ''' One top donut polyline serves both arms, because the upper layer runs across the whole deck
    ''' width.
    ''' </summary>
    Public Overridable Sub GetArmSidePt()
        Dim TopTopBarDonutLine = GetDonutLine()
        Dim CenterToSide = UpperBar.XBar.TopTopXBar(0).StartLineCenterToSide
        GetArmSidePt(Me.BasePt, CenterToSide, OutLine, TopTopBarDonutLine, TopTopBarDonutLine)        'Arm side  point
    End Sub
    ''' <summary>
    ''' The cross point is the plain intersection of the side line with the donut centre polyline.
    ''' </summary>
    Friend Overrides Function GetLeftSideCrossPt(ByVal i As Integer, ByVal LeftSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        Return Entity.Cross.GetIntersection(LeftSide, xDonutCenterLine)
    End Function
    Friend Overrides Function GetRightSideCrossPt(ByVal i As Integer, ByVal RightSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        Return Entity.Cross.GetIntersection(RightSide, xDonutCenterLine)
    End Function
    ''' <summary>
    ''' The arm side points lie CenterToSide in from each outer edge. The left vertical line is at x
    ''' = -LeftL + CenterToSide; for example, LeftL 5 and CenterToSide 0.05 give x = -4.95. The line
    ''' runs from y = -100 to 100, so it must span the donut line's height for an intersection to be
    ''' found. SideLine is reused for the right side only after the left intersection has been
    ''' taken.
    ''' </summary>
    Public Shared Sub GetArmSidePt(BasePt As BasePt, CenterToSide As Double, OutLine As BeamData.OutLine, LeftArmXBarDonutLine As Entity.Pline, RightArmXBarDonutLine As Entity.Pline)
        Dim SideLine As New Line

        SideLine.Pt1(0) = -OutLine.OutSec.LeftL + CenterToSide
        SideLine.Pt1(1) = -100
        SideLine.Pt2(0) = SideLine.Pt1(0)
        SideLine.Pt2(1) = 100
        BasePt.LeftArmSidePt = Cross.GetIntersection(LeftArmXBarDonutLine, SideLine)      '   LeftArmSidePt point


        SideLine.Pt1(0) = OutLine.OutSec.RightL - CenterToSide
        SideLine.Pt1(1) = -100
        SideLine.Pt2(0) = SideLine.Pt1(0)
        SideLine.Pt2(1) = 100
        BasePt.RightArmSidePt = Cross.GetIntersection(RightArmXBarDonutLine, SideLine)      '   RightArmSidePt point

    End Sub

End Class
