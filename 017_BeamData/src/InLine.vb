Imports System.Math
Imports Entity.OffSet
Imports Entity.Cross
Imports Maths.Point
Imports DataIO
''' <summary>
''' Holds the inner void geometry of every cell of a multi-cell box section. All arrays below are
''' filled by GetInPLines.
''' </summary>
Public Class InLine
    Public OutSec As OutLine
    Public TopSec As DeckSecData
    Public LowSec As DeckSecData
    Public WebSec As List(Of WebSec)

    ''' <summary>
    ''' One polyline per cell, taken from the closed curve built by GetInCornerPts.
    ''' </summary>
    Public InPLines() As Entity.Pline

    Public BeamH As Double
    'Case Web
    Public BoxNum As Integer

    ''' <summary>
    ''' The per-cell arrays are indexed 0 to BoxNum - 1. WebCenterLine instead holds BoxNum + 1
    ''' entries, one per web.
    ''' </summary>
    Public BoxTopMidLine() As Entity.Line
    Public BoxLowMidLine() As Entity.Line
    Public BoxTopLine() As Entity.Pline
    Public BoxLowLine() As Entity.Pline

    Public BoxLeftWebSide() As Entity.Line
    Public BoxRightWebSide() As Entity.Line
    Public WebCenterLine() As Entity.Line

    Public BoxTopPLine() As Entity.Pline
    Public BoxLowPLine() As Entity.Pline

    Public LeftTopCharmferLine() As Entity.Line
    Public RightTopCharmferLine() As Entity.Line
    Public LeftLowCharmferLine() As Entity.Line
    Public RightLowCharmferLine() As Entity.Line

    Public BoxTopLeftCorner() As Entity.Point
    Public BoxTopRightCorner() As Entity.Point
    Public BoxLowLeftCorner() As Entity.Point
    Public BoxLowRightCorner() As Entity.Point

    Public Sub New(ByVal OutSection As OutLine, ByVal TopSec As DeckSecData, _
                   ByVal LowSec As DeckSecData, ByVal WebSec As List(Of WebSec))

        Me.OutSec = OutSection
        Me.BeamH = OutSection.BeamH
        Me.TopSec = TopSec
        Me.LowSec = LowSec

        Me.WebSec = WebSec

        ' With n webs there are n - 1 cells. For example, 3 webs give BoxNum 2. An empty list
        ' gives -1, which the Count check in GetInPLines catches before any array is sized.
        BoxNum = Me.WebSec.Count - 1

    End Sub

    ''' <summary>
    ''' Takes the top slab, bottom slab and web sections of the beam at Xi.
    ''' </summary>
    Public Sub New(ByVal OutSection As OutLine, ByVal Edge As PlaneSide, ByVal Xi As Double)
        Me.New(OutSection, Edge.Datas.TopDeck.GetMidDeck(Xi), Edge.Datas.LowDeck.GetMidDeck(Xi), Web.GetMidWeb(Edge, Xi))
    End Sub

    Public Property X0 As Double

    ''' <summary>
    ''' Must run before any of the geometry arrays is read. Each call re-sizes every array and
    ''' discards the earlier results.
    ''' </summary>
    Public Sub GetInPLines()
        Dim i As Integer

        If Me.WebSec.Count < 1 Then Exit Sub


        ReDim InPLines(BoxNum - 1)
        ReDim BoxLeftWebSide(BoxNum - 1)
        ReDim BoxRightWebSide(BoxNum - 1)
        ReDim WebCenterLine(BoxNum)

        ReDim BoxTopMidLine(BoxNum - 1)
        ReDim BoxLowMidLine(BoxNum - 1)
        ReDim BoxTopPLine(BoxNum - 1)
        ReDim BoxLowPLine(BoxNum - 1)
        ReDim LeftTopCharmferLine(BoxNum - 1)
        ReDim RightTopCharmferLine(BoxNum - 1)
        ReDim LeftLowCharmferLine(BoxNum - 1)
        ReDim RightLowCharmferLine(BoxNum - 1)

        ReDim BoxTopLeftCorner(BoxNum - 1)
        ReDim BoxTopRightCorner(BoxNum - 1)
        ReDim BoxLowLeftCorner(BoxNum - 1)
        ReDim BoxLowRightCorner(BoxNum - 1)

        ' GetInCornerPts returns Nothing for a single web (BoxNum 0) or when any web face lacks an
        ' end. In that case the Sub leaves with every array holding only Nothing, and
        ' WebCenterLine is never filled.
        Dim Curves As Shape.Curve() = GetInCornerPts()
        If Curves Is Nothing Then Exit Sub

        For i = 0 To BoxNum - 1
            ' Get Inner Line Corner Points
            ' Get Inner Line PLine Curves of BreepLine Center
            If Not Curves(i) Is Nothing Then
                ' The closed curve, fillets included, is turned into a polyline with parameter
                ' 0.1.
                InPLines(i) = Curves(i).GetPLine(0.1)
                BoxLeftWebSide(i) = ForInLine.GetBoxLeftWebSide(i, OutSec, TopSec, LowSec, WebSec)
                BoxRightWebSide(i) = ForInLine.GetBoxRightWebSide(i, OutSec, TopSec, LowSec, WebSec)

                BoxTopMidLine(i) = ForInLine.GetBoxTopMidLine(i, OutSec, TopSec, LowSec, WebSec)
                BoxLowMidLine(i) = ForInLine.GetBoxLowMidLine(i, OutSec, TopSec, LowSec, WebSec)

                LeftTopCharmferLine(i) = ForInLine.GetTopLeftCharmferLine(i, OutSec, TopSec, LowSec, WebSec)
                LeftLowCharmferLine(i) = ForInLine.GetLowLeftCharmferLine(i, OutSec, TopSec, LowSec, WebSec)
                RightTopCharmferLine(i) = ForInLine.GetTopRightCharmferLine(i, OutSec, TopSec, LowSec, WebSec)
                RightLowCharmferLine(i) = ForInLine.GetLowRightCharmferLine(i, OutSec, TopSec, LowSec, WebSec)

                BoxTopLeftCorner(i) = New Entity.Point
                BoxTopRightCorner(i) = New Entity.Point
                BoxLowLeftCorner(i) = New Entity.Point
                BoxLowRightCorner(i) = New Entity.Point

                BoxTopLeftCorner(i).Pt = ForInLine.GetBoxTopLeftCorner(i, OutSec, TopSec, LowSec, WebSec)
                BoxTopRightCorner(i).Pt = ForInLine.GetBoxTopRightCorner(i, OutSec, TopSec, LowSec, WebSec)
                BoxLowLeftCorner(i).Pt = ForInLine.GetBoxLowLeftCorner(i, OutSec, TopSec, LowSec, WebSec)
                BoxLowRightCorner(i).Pt = ForInLine.GetBoxLowRightCorner(i, OutSec, TopSec, LowSec, WebSec)

                BoxTopPLine(i) = New Entity.Pline

                Dim TopPt As New Entity.Point
                ' The top polyline takes the left chamfer's Pt1 and Pt2, then the right chamfer's
                ' Pt2 and Pt1. It runs from one web face across the cell to the other without
                ' doubling back. Each point is cloned, so moving a chamfer line later does not
                ' move the polyline.
                TopPt.Pt = LeftTopCharmferLine(i).Pt1.Clone
                BoxTopPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = LeftTopCharmferLine(i).Pt2.Clone
                BoxTopPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = RightTopCharmferLine(i).Pt2.Clone
                BoxTopPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = RightTopCharmferLine(i).Pt1.Clone
                BoxTopPLine(i).Pts.Add(TopPt)

                BoxLowPLine(i) = New Entity.Pline

                ' The bottom polyline is built in the same order from the two lower chamfer lines.
                TopPt = New Entity.Point
                TopPt.Pt = LeftLowCharmferLine(i).Pt1.Clone
                BoxLowPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = LeftLowCharmferLine(i).Pt2.Clone
                BoxLowPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = RightLowCharmferLine(i).Pt2.Clone
                BoxLowPLine(i).Pts.Add(TopPt)

                TopPt = New Entity.Point
                TopPt.Pt = RightLowCharmferLine(i).Pt1.Clone
                BoxLowPLine(i).Pts.Add(TopPt)
            End If
        Next i

        'Get Web Center Line
        For i = 0 To BoxNum
            ' The loop runs to BoxNum inclusive, giving one centre line per web.
            WebCenterLine(i) = ForInLine.GetWebCenterLine(i, OutSec, Me.WebSec)
        Next i
    End Sub

    Default Public ReadOnly Property BoxTopLeftFilletR(ByVal Num As Integer) As Double
        Get
            ' As the default property, InLine(i) returns this value. It is nonzero only for cell 0
            ' and only when TopSec.R exceeds 0.0001. For example, R 0.3 gives 0.3 for cell 0 and 0
            ' for every other cell.
            If Num = 0 And TopSec.R > 0.0001 Then
                Return TopSec.R
            Else : Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property BoxTopRightFilletR(ByVal Num As Integer) As Double
        Get
            ' WebSec.Count - 2 is the last cell index, BoxNum - 1. For example, 4 webs put the
            ' right fillet on cell 2.
            If Num = (WebSec.Count - 2) And TopSec.R > 0.0001 Then
                Return TopSec.R
            Else : Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each cell's outline is walked in order: left face top end, top-left chamfer points,
    ''' top-right chamfer points, right face top end, lower-right chamfer, then lower-left chamfer.
    ''' Closed joins the last point back to the first.
    ''' </summary>
    Public Function GetInCornerPts() As Shape.Curve()
        Dim i As Integer

        ' A single web bounds no cell.
        If Me.BoxNum = 0 Then Return Nothing

        Dim Curves() As Shape.Curve

        ReDim Curves(BoxNum - 1)

        Dim LeftTopPt() As Double = Nothing
        Dim RightTopPt() As Double = Nothing
        Dim CorPt As Shape.CornerPt
        Dim WebLeftLine, WebRightLine, LowCharmferLine As Entity.Line
        LowCharmferLine = New Entity.Line
        For i = 0 To BoxNum - 1
            'Get Left And Right Web Line

            WebLeftLine = ForInLine.GetBoxLeftWebSide(i, OutSec, TopSec, LowSec, WebSec)
            WebRightLine = ForInLine.GetBoxRightWebSide(i, OutSec, TopSec, LowSec, WebSec)

            ' A missing face end in any cell discards the whole result, not only that cell.
            If WebLeftLine Is Nothing OrElse WebLeftLine.Pt1 Is Nothing OrElse WebLeftLine.Pt2 Is Nothing Then Return Nothing
            If WebRightLine Is Nothing OrElse WebRightLine.Pt1 Is Nothing OrElse WebRightLine.Pt2 Is Nothing Then Return Nothing

            Curves(i) = New Shape.Curve
            CorPt = New Shape.CornerPt
            CorPt.Pt = WebLeftLine.Pt2.Clone
            Curves(i).Corner.Add(CorPt)

            ' The call fills LeftTopPt and RightTopPt. LeftTopPt carries the top-left fillet
            ' radius.
            ForInLine.GetTopLeftCharmferPts(i, OutSec, TopSec, LowSec, WebSec, LeftTopPt, RightTopPt)
            'Left Top Charmfer Pt
            CorPt = New Shape.CornerPt
            CorPt.Pt = LeftTopPt.Clone
            CorPt.Radius = BoxTopLeftFilletR(i)
            Curves(i).Corner.Add(CorPt)
            'Right Top Charmfer Pt
            If Not RightTopPt Is Nothing Then
                CorPt = New Shape.CornerPt
                CorPt.Pt = RightTopPt.Clone
                Curves(i).Corner.Add(CorPt)
            End If

            ' The roles swap for the right side: RightTopPt goes in first, then LeftTopPt with the
            ' right fillet radius. This keeps the points in sequence along the top.
            ForInLine.GetTopRightCharmferPts(i, OutSec, TopSec, LowSec, WebSec, LeftTopPt, RightTopPt)
            If Not RightTopPt Is Nothing Then
                CorPt = New Shape.CornerPt
                CorPt.Pt = RightTopPt.Clone
                Curves(i).Corner.Add(CorPt)
            End If

            'Right Top Charmfer Pt
            CorPt = New Shape.CornerPt
            CorPt.Pt = LeftTopPt.Clone
            CorPt.Radius = BoxTopRightFilletR(i)
            Curves(i).Corner.Add(CorPt)

            'Right Top Corner
            CorPt = New Shape.CornerPt
            CorPt.Pt = WebRightLine.Pt2.Clone
            Curves(i).Corner.Add(CorPt)


            'Corner of Low Right
            LowCharmferLine = ForInLine.GetLowRightCharmferLine(i, OutSec, TopSec, LowSec, WebSec)
            'Box Right Charmfer
            CorPt = New Shape.CornerPt
            ' The lower-right chamfer is taken Pt1 then Pt2, and the lower-left one Pt2 then Pt1.
            ' The walk therefore comes down the right face and runs along the bottom back toward
            ' the left face.
            CorPt.Pt = LowCharmferLine.Pt1
            Curves(i).Corner.Add(CorPt)

            CorPt = New Shape.CornerPt
            CorPt.Pt = LowCharmferLine.Pt2
            Curves(i).Corner.Add(CorPt)

            'Corner  of Low Left
            LowCharmferLine = ForInLine.GetLowLeftCharmferLine(i, OutSec, TopSec, LowSec, WebSec)

            CorPt = New Shape.CornerPt
            CorPt.Pt = LowCharmferLine.Pt2
            Curves(i).Corner.Add(CorPt)

            CorPt = New Shape.CornerPt
            CorPt.Pt = LowCharmferLine.Pt1
            Curves(i).Corner.Add(CorPt)

            ' ClearPt's result replaces the curve before it is marked closed and hollow.
            Curves(i) = Curves(i).ClearPt
            Curves(i).Closed = True
            Curves(i).Hollow = True
        Next i

        Return Curves
    End Function


End Class
