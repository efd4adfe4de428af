''' <summary>
''' Runs the base-class flow, but uses the top X and Z bars of the bottom slab. It measures
''' along each box's mid donut line and bottom chamfers instead of the outer outline.
''' </summary>
Public Class BasePtLowDeckTop
    Inherits BasePtLowDeckLow

    Public Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide)
        MyBase.New(X0, Bars, Edge)
    End Sub
    Public Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub


    ''' <summary>
    ''' This is the default property, so instance(i) returns LeftDX(i). Each of these four
    ''' getters returns the same LowSec side value whatever BoxId is, so all boxes share one
    ''' chamfer size.
    ''' </summary>
    Default Public Overridable ReadOnly Property LeftDX(ByVal BoxId As Double) As Double
        Get
            If BoxId = 0 Then
                Return Me.InLine.LowSec.SideDX
            Else
                Return InLine.LowSec.SideDX
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property LeftDY(ByVal BoxId As Double) As Double
        Get
            If BoxId = 0 Then
                Return Me.InLine.LowSec.SideDY
            Else
                Return InLine.LowSec.SideDY
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property RightDX(ByVal BoxId As Double) As Double
        Get
            If BoxId = Me.BoxNum - 1 Then
                Return InLine.LowSec.SideDX
            Else
                Return InLine.LowSec.SideDX
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property RightDY(ByVal BoxId As Double) As Double
        Get
            If BoxId = Me.BoxNum - 1 Then
                Return InLine.LowSec.SideDY
            Else
                Return InLine.LowSec.SideDY
            End If
        End Get
    End Property

    ''' <summary>
    ''' GetVerticalSpace and GetHeight1 read InWebXbar, so this override makes leftpart and
    ''' rightpart follow the top X bars.
    ''' </summary>
    Public Overrides ReadOnly Property InWebXbar() As Bar.Data()
        Get
            Return Bar.Data.GetSectionBars(Data, Bars.XBar.LowTopXBars, X0)
        End Get
    End Property
    Public Overrides ReadOnly Property Zbar() As Bar.Data()
        Get
            Return Bar.Data.GetSectionBars(Data, Bars.Zbar.LowTopZBar, X0)
        End Get
    End Property
    ''' <summary>
    ''' Returns the mid donut line of box BoxId from the shared DonutLine helper. The Pt0
    ''' chamfer points are crossings with this line.
    ''' </summary>
    Public Overridable Function GetBoxMidDonutLine(ByVal BoxId As Integer) As Entity.Line
        Return DonutLine.GetBoxMidLowDonutLine(BoxId, Bars, InLine)
    End Function
    ''' <summary>
    ''' Box 0's mid donut line, extended by 10 and 100 at its ends, serves as the single line
    ''' for the outer faces of the end webs.
    ''' </summary>
    Public Overrides Function GetDonutLine() As Entity.Pline
        Return GetBoxMidDonutLine(0).Extend(10, 100).ToPline
    End Function
    ''' <summary>
    ''' Follows the same steps as the base version and then calls the overridden GetWebPt below.
    ''' </summary>
    Public Overrides Sub GetBasePt()
        leftpart = GetVerticalSpace()
        rightpart = GetHeight1()
        BasePt = New BasePt(Bars, Section, X0, OutLine, InLine)
        GetWebPt()
    End Sub

    ''' <summary>
    ''' Only the Pt1 arrays are filled here. The Pt2 arrays are sized, but their entries stay
    ''' Nothing.
    ''' </summary>
    Friend Overrides Sub GetWebPt()
        ReDim Me.BasePt.WebLeftPt1(Me.BoxNum)
        ReDim Me.BasePt.WebRightPt1(Me.BoxNum)
        ReDim Me.BasePt.WebLeftPt2(Me.BoxNum)
        ReDim Me.BasePt.WebRightPt2(Me.BoxNum)

        Dim LeftSide As Entity.Pline
        Dim LayLeftSide, layRightSide As Entity.Line
        Dim RightSide As Entity.Pline
        Dim DonutCenterLine As Entity.Pline = GetDonutLine()

        For i = 0 To Me.BoxNum
            Me.BasePt.WebLeftPt1(i) = New Entity.Point
            Me.BasePt.WebRightPt1(i) = New Entity.Point
            LayLeftSide = GetWebLeftDonutLine(i, Me.InLine.WebSec(i).WebH, leftpart)
            layRightSide = GetWebRightDonutLine(i, Me.InLine.WebSec(i).WebH, leftpart)

            ' Web i lies between box i - 1 on its left and box i on its right. Its left point
            ' comes from box i - 1's right chamfer and its right point from box i's left
            ' chamfer, while the outer faces of the end webs use the mid line. With BoxNum 2,
            ' web 0 uses the mid line and box 0's left chamfer. Web 1 uses box 0's right
            ' chamfer and box 1's left chamfer. Web 2 uses box 1's right chamfer and the mid
            ' line.
            If i = 0 Then
                LeftSide = DonutCenterLine
                RightSide = GetLeftCharmferDonutLine(i, Me.InLine)

            ElseIf i = Me.BoxNum Then
                LeftSide = GetRightCharmferDonutLine(i - 1, Me.InLine)
                RightSide = DonutCenterLine
            Else
                LeftSide = GetRightCharmferDonutLine(i - 1, Me.InLine)
                RightSide = GetLeftCharmferDonutLine(i, Me.InLine)
            End If


            BasePt.WebLeftPt1(i).Pt = Entity.Cross.GetIntersection(LeftSide, LayLeftSide)

            BasePt.WebRightPt1(i).Pt = Entity.Cross.GetIntersection(RightSide, layRightSide)

        Next
    End Sub

    Public Overridable Function GetLeftCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As BeamData.InLine) As Entity.Pline
        Return DonutLine.GetBoxLeftLowChamferDonutLine(BoxID, Bars, SecInLine).ToPline
    End Function

    Public Overridable Function GetRightCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As BeamData.InLine) As Entity.Pline
        Return DonutLine.GetBoxRightLowChamferDonutLine(BoxID, Bars, SecInLine).ToPline
    End Function

    ''' <summary>
    ''' Call this after GetBasePt. The four arrays hold one entry per box, 0 to BoxNum - 1.
    ''' </summary>
    Public Overridable Sub GetCharmferPt()
        ReDim Me.BasePt.LeftCharmferPt0(Me.BoxNum - 1)
        ReDim Me.BasePt.LeftCharmferPt1(Me.BoxNum - 1)
        ReDim Me.BasePt.RightCharmferPt0(Me.BoxNum - 1)
        ReDim Me.BasePt.RightCharmferPt1(Me.BoxNum - 1)

        For i = 0 To Me.BoxNum - 1
            Me.BasePt.LeftCharmferPt0(i) = New Entity.Point
            Me.BasePt.LeftCharmferPt1(i) = New Entity.Point
            Me.BasePt.RightCharmferPt0(i) = New Entity.Point
            Me.BasePt.RightCharmferPt1(i) = New Entity.Point
            Me.BasePt.LeftCharmferPt0(i).Pt = LeftCharmferPt0(i)
            Me.BasePt.LeftCharmferPt1(i).Pt = LeftcharmferPt1(i)
            Me.BasePt.RightCharmferPt0(i).Pt = RightCharmferPt0(i)
            Me.BasePt.RightCharmferPt1(i).Pt = rightCharmferPt1(i)
        Next
    End Sub
    ''' <summary>
    ''' Pt0 lies on the box's mid donut line. When there is no chamfer (DX and DY both under
    ''' 0.001), it crosses web i's right donut line from the shared DonutLine helper, not this
    ''' class's GetWebRightDonutLine.
    ''' </summary>
    Private Function LeftCharmferPt0(ByVal i As Integer) As Double()
        Dim DX As Double = Me.LeftDX(i), DY As Double = Me.LeftDY(i)
        Dim BoxMidLine As Entity.Line = GetBoxMidDonutLine(i)
        Dim WebSec As List(Of BeamData.WebSec) = Me.InLine.WebSec
        Dim LeftSideDonut As Entity.Pline
        If DX < 0.001 And DY < 0.001 Then
            LeftSideDonut = DonutLine.GetWebRightDonutLine(i, WebSec(i).WebH, Me.Bars, Me.InLine).ToPline
        Else
            LeftSideDonut = GetLeftCharmferDonutLine(i, Me.InLine)
        End If

        Return Entity.Cross.GetIntersection(LeftSideDonut, BoxMidLine)
    End Function

    ''' <summary>
    ''' Pt1 lies on web i's right donut line. With no chamfer, the other line is the mid line,
    ''' so Pt0 and Pt1 fall on the same point.
    ''' </summary>
    Private Function LeftcharmferPt1(ByVal i As Integer) As Double()
        Dim DX As Double = Me.LeftDX(i), DY As Double = Me.LeftDY(i)
        Dim WebSec As List(Of BeamData.WebSec) = Me.InLine.WebSec
        Dim rightSideLine As Entity.Line
        rightSideLine = DonutLine.GetWebRightDonutLine(i, WebSec(i).WebH, Me.Bars, Me.InLine)

        Dim LeftSideDonut As Entity.Pline
        If DX < 0.001 And DY < 0.001 Then
            LeftSideDonut = GetBoxMidDonutLine(i).ToPline
        Else
            LeftSideDonut = GetLeftCharmferDonutLine(i, Me.InLine)
        End If
        Return Entity.Cross.GetIntersection(LeftSideDonut, rightSideLine)
    End Function
    ''' <summary>
    ''' The box's right web is web i + 1, so that web's left donut line replaces the chamfer
    ''' when there is none. The point again lies on the mid line.
    ''' </summary>
    Private Function rightCharmferPt0(ByVal i As Integer) As Double()
        Dim DX As Double = Me.RightDX(i), DY As Double = Me.RightDY(i)
        Dim BoxMidLine As Entity.Line = GetBoxMidDonutLine(i)
        Dim WebSec As List(Of BeamData.WebSec) = Me.InLine.WebSec
        Dim RightSideDonut As Entity.Pline
        If DX < 0.001 And DY < 0.001 Then
            RightSideDonut = DonutLine.GetWebLeftDonutLine(i + 1, WebSec(i + 1).WebH, Me.Bars, Me.InLine).ToPline
        Else
            RightSideDonut = GetRightCharmferDonutLine(i, Me.InLine)
        End If
        Return Entity.Cross.GetIntersection(RightSideDonut, BoxMidLine)
    End Function

    ''' <summary>
    ''' This mirrors LeftcharmferPt1 on web i + 1. With no chamfer, it gives the same point as
    ''' rightCharmferPt0.
    ''' </summary>
    Private Function rightCharmferPt1(ByVal i As Integer) As Double()
        Dim DX As Double = Me.RightDX(i), DY As Double = Me.RightDY(i)
        Dim WebSec As List(Of BeamData.WebSec) = Me.InLine.WebSec
        Dim LeftSideDonut As Entity.Line
        LeftSideDonut = DonutLine.GetWebLeftDonutLine(i + 1, WebSec(i + 1).WebH, Me.Bars, Me.InLine)

        Dim RightSideDonut As Entity.Pline
        If DX < 0.001 And DY < 0.001 Then
            RightSideDonut = GetBoxMidDonutLine(i).ToPline
        Else
            RightSideDonut = GetRightCharmferDonutLine(i, Me.InLine)
        End If
        Return Entity.Cross.GetIntersection(RightSideDonut, LeftSideDonut)
    End Function

End Class
