''' <summary>
''' Builds the lower-arm bar curves of a beam section, choosing for each side among a rounded-corner
''' arc bar, a straight low arm and a chamfer arm from the outline's section dimensions, and leaves
''' the results in the public curve fields.
''' </summary>
Public Class SampleArmLowZ
    Inherits Bar.BarLine

    Dim Zbar As Bar.Bars
    Dim OutLine As BeamData.OutLine
    Dim DataSeg As DataIO.DataOutSec
    Dim DataBar As SystemData.SetBar

    ''' <summary>
    ''' The bar is the left arm's low Z bar; the section data and the bar settings come with it.
    ''' </summary>
    Public Sub New(ByVal OutLine As BeamData.OutLine, ByVal Bars As Bar.Bars)
        MyBase.New(Bars.Zbar.LArmLowZBar(0))
        Me.Zbar = Bars
        Me.OutLine = OutLine
        Me.DataSeg = OutLine.OutSec
        Me.DataBar = Bars.BarSet
    End Sub
    ''' <summary>
    ''' GetLeftShape and GetRightShape set each of these to a curve or to Nothing, depending on the
    ''' branch they take.
    ''' </summary>
    Public LeftLowCharmferArmCurve As Shape.Curve
    Public RightLowCharmferArmCurve As Shape.Curve
    Public LeftSideLowArmCurve As Shape.Curve
    Public RightSideLowArmCurve As Shape.Curve
    Public LeftSideArcCurve As Shape.Curve
    Public RightSideArcCurve As Shape.Curve
    ''' <summary>
    ''' Cover plus half the outer diameter, scaled by one thousandth: the offset from the concrete
    ''' edge to the bar axis used for every offset line in the arc shapes.
    ''' </summary>
    ReadOnly Property BarCenterToEdge As Double
        Get
            Return DataBar.BeamNetCover + Data.OutDiameter / 2000
        End Get
    End Property

    ''' <summary>
    ''' A left corner radius above 0.001 means a rounded corner, which is handled by an arc bar;
    ''' otherwise the straight arm is built, with a chamfer arm added when the chamfer dimensions
    ''' call for one.
    ''' </summary>
    Public Sub GetLeftShape()
        Dim ArcTanX As Double
        Dim LeftArmLowArcTanPt() As Double
        Dim Rx As Double

        ArcTanX = 0

        If OutLine.OutSec.LeftR1 > 0.001 Then
            Me.LeftLowCharmferArmCurve = Nothing
            Dim OutEdge As New OutDonutLine(OutLine, Zbar)
            LeftArmLowArcTanPt = OutEdge.GetLeftArmLowArcTanPt
            ' ArcTanX is the horizontal distance from the left face at -LeftL to the arc tangent
            ' point.
            ArcTanX = DataSeg.LeftL + LeftArmLowArcTanPt(0)
            ' Rx is the larger of 50 outer diameters (scaled by one thousandth) and the start
            ' anchor length, and 1.6 * Rx is the run needed for a separate low arm. OutDiameter 20
            ' and anchor 0.6 give Rx = max(1.0, 0.6) = 1.0, so a tangent 1.2 from the face is
            ' below 1.6 and the arc alone reaches the edge.
            Rx = Math.Max(50 * Data.OutDiameter / 1000, Data.StartAnchorLength)
            If ArcTanX < Rx * 1.6 Then
                LeftSideArcCurve = GetLeftSideArcShape(0, LeftArmLowArcTanPt(0))
                LeftSideLowArmCurve = Nothing
                Return
            Else
                ' With enough run, the arc stops StartAnchorLength before the tangent point and
                ' the low arm covers the rest.
                LeftSideArcCurve = GetLeftSideArcShape(Data.StartAnchorLength, LeftArmLowArcTanPt(0))
                LeftSideLowArmCurve = GetLeftSideLowArmShape()
                Return
            End If
        Else
            LeftSideArcCurve = Nothing
            ' The chamfer case needs LeftD2 positive and smaller than LeftD1 by more than 0.01;
            ' VB's And evaluates both operands.
            If DataSeg.LeftD2 > 0.01 And DataSeg.LeftD1 - DataSeg.LeftD2 > 0.01 Then
                LeftSideLowArmCurve = GetLeftSideLowArmShape()
                LeftLowCharmferArmCurve = GetLeftLowCharmferArmShape()
                Return
            Else
                LeftLowCharmferArmCurve = Nothing
                LeftSideLowArmCurve = GetLeftSideLowArmShape()
                Return
            End If
        End If
    End Sub

    Public Sub GetRightShape()
        Dim ArcTanX As Double
        Dim RightArmLowArcTanPt() As Double
        Dim Rx As Double

        ArcTanX = 0

        If OutLine.OutSec.RightR1 > 0.001 Then
            Me.RightLowCharmferArmCurve = Nothing
            Dim EdgePt As New OutDonutLine(OutLine, Zbar)
            RightArmLowArcTanPt = EdgePt.GetRightArmLowArcTanPt
            ' The right face is at +RightL, so the run is RightL minus the tangent x.
            ArcTanX = DataSeg.RightL - RightArmLowArcTanPt(0)
            Rx = Math.Max(50 * Data.OutDiameter / 1000, Data.StartAnchorLength)
            If ArcTanX < Rx * 1.6 Then
                RightSideArcCurve = GetRightSideArcShape(0, RightArmLowArcTanPt(0))
                RightSideLowArmCurve = Nothing
                Return
            Else
                RightSideArcCurve = GetRightSideArcShape(Data.StartAnchorLength, RightArmLowArcTanPt(0))
                RightSideLowArmCurve = GetRightSideLowArmShape()
                Return
            End If
        Else
            RightSideArcCurve = Nothing
            If DataSeg.RightD2 > 0.01 And DataSeg.RightD1 - DataSeg.RightD2 > 0.01 Then
                RightSideLowArmCurve = GetRightSideLowArmShape()
                RightLowCharmferArmCurve = GetRightLowCharmferArmShape()
                Return
            Else
                RightLowCharmferArmCurve = Nothing
                RightSideLowArmCurve = GetRightSideLowArmShape()
                Return
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three-corner curve: a start point on the offset arm line, the corner where that line meets
    ''' the offset outer arm (rounded by LeftR1), and an end point down the outer arm. The
    ''' StartAnchorLength argument only selects how the start is placed; the distance applied is
    ''' Data.StartAnchorLength.
    ''' </summary>
    Public Function GetLeftSideArcShape(StartAnchorLength As Double, ArcTanX As Double) As Shape.Curve
        Dim VerticalPline As New Entity.Line
        ' Clone copies the outline's point arrays, so assigning and offsetting these lines never
        ' writes into OutLine.
        VerticalPline.Pt1 = DirectCast(OutLine.LeftArmMidPt.Clone, Double())
        VerticalPline.Pt2 = DirectCast(OutLine.LeftTopCorner.Clone, Double())
        VerticalPline = Entity.OffSet.OffsetAtLeft(VerticalPline, BarCenterToEdge)
        ' Extending both ends by 10 lets the intersection below be found even when the corner lies
        ' beyond the original segment ends.
        VerticalPline = VerticalPline.Extend(10, 10)

        Dim OutArmLine As New Entity.Line
        OutArmLine.Pt1 = DirectCast(OutLine.LeftTopCorner.Clone, Double())
        OutArmLine.Pt2 = DirectCast(OutLine.BottomLine.Pt1.Clone, Double())
        OutArmLine = Entity.OffSet.OffsetAtLeft(OutArmLine, BarCenterToEdge)
        OutArmLine = OutArmLine.Extend(10, 10)

        ' Without an anchor the bar starts at the left concrete face plus the edge offset; with
        ' one, it starts the anchor length left of the tangent x.
        Dim PtX As Double = -DataSeg.LeftL + BarCenterToEdge
        If StartAnchorLength > 0 Then
            PtX = ArcTanX - Data.StartAnchorLength
        End If
        Dim OutEdge As New OutDonutLine(OutLine, Zbar)
        Dim ArcTangentPt() As Double = OutEdge.GetLeftWebSideArcTanPt
        ' The end point sits EndAnchorLength below the web-side tangent but never below the bottom
        ' line plus the larger of LeftR2 and the edge offset. A tangent y of -0.3 with anchor 0.5
        ' gives -0.8, while bottom -0.6, LeftR2 0.1 and offset 0.04 give -0.5, so -0.5 is kept.
        Dim PtY As Double = ArcTangentPt(1) - Data.EndAnchorLength

        PtY = Math.Max(PtY, OutLine.BottomLine.Pt1(1) + Math.Max(DataSeg.LeftR2, BarCenterToEdge))

        Dim TString As New Shape.Curve
        Dim CornerPt As Shape.CornerPt
        CornerPt = New Shape.CornerPt
        CornerPt.Pt(0) = PtX
        CornerPt.Pt(1) = VerticalPline.GetMidYFromX(PtX)
        TString.Corner.Add(CornerPt)
        CornerPt = New Shape.CornerPt
        CornerPt.Pt = Entity.Cross.GetIntersection(VerticalPline, OutArmLine)
        CornerPt.Radius = DataSeg.LeftR1
        TString.Corner.Add(CornerPt)
        CornerPt = New Shape.CornerPt
        CornerPt.Pt(0) = OutArmLine.GetMidXFromY(PtY)
        CornerPt.Pt(1) = PtY
        TString.Corner.Add(CornerPt)
        Return TString
    End Function

    ''' <summary>
    ''' Mirror of the left arc shape: offsets go right, the start is RightL minus the edge offset or
    ''' the anchor length right of the tangent, the corner takes RightR1, and the end is held above
    ''' the bottom line's right end by RightR2.
    ''' </summary>
    Public Function GetRightSideArcShape(StartAnchorLength As Double, ArcTanX As Double) As Shape.Curve
        Dim VerticalPline As New Entity.Line
        VerticalPline.Pt1 = DirectCast(OutLine.RightArmMidPt.Clone, Double())
        VerticalPline.Pt2 = DirectCast(OutLine.RightTopCorner.Clone, Double())
        VerticalPline = Entity.OffSet.OffsetAtRight(VerticalPline, BarCenterToEdge)
        VerticalPline = VerticalPline.Extend(10, 10)

        Dim OutArmLine As New Entity.Line
        OutArmLine.Pt1 = DirectCast(OutLine.RightTopCorner.Clone, Double())
        OutArmLine.Pt2 = DirectCast(OutLine.BottomLine.Pt2.Clone, Double())
        OutArmLine = Entity.OffSet.OffsetAtRight(OutArmLine, BarCenterToEdge)
        OutArmLine = OutArmLine.Extend(10, 10)

        Dim PtX As Double = DataSeg.RightL - BarCenterToEdge
        If StartAnchorLength > 0 Then
            PtX = ArcTanX + Data.StartAnchorLength
        End If
        Dim OutEdge As New OutDonutLine(OutLine, Zbar)
        Dim ArcTangentPt() As Double = OutEdge.GetRightWebSideArcTanPt
        Dim PtY As Double = ArcTangentPt(1) - Data.EndAnchorLength

        PtY = Math.Max(PtY, OutLine.BottomLine.Pt2(1) + Math.Max(DataSeg.RightR2, BarCenterToEdge))

        Dim TString As New Shape.Curve
        Dim CornerPt As Shape.CornerPt
        CornerPt = New Shape.CornerPt
        CornerPt.Pt(0) = PtX
        CornerPt.Pt(1) = VerticalPline.GetMidYFromX(PtX)
        TString.Corner.Add(CornerPt)
        CornerPt = New Shape.CornerPt
        CornerPt.Pt = Entity.Cross.GetIntersection(VerticalPline, OutArmLine)
        CornerPt.Radius = DataSeg.RightR1
        TString.Corner.Add(CornerPt)
        CornerPt = New Shape.CornerPt
        CornerPt.Pt(0) = OutArmLine.GetMidXFromY(PtY)
        CornerPt.Pt(1) = PtY
        TString.Corner.Add(CornerPt)
        Return TString
    End Function

    ''' <summary>
    ''' Straight low arm: LeftArmLowStartLine is offset by StartHeadToSide, trimmed between two
    ''' verticals, lengthened through Extend's second argument by the start anchor, and optionally
    ''' given a leading leg of LeftD0. Returns Nothing when Data is missing.
    ''' </summary>
    Private Function GetLeftSideLowArmShape() As Shape.Curve
        If Data Is Nothing Then
            Return Nothing
        End If

        Dim TemPline As Entity.Pline = OutLine.LeftArmLowStartLine
        Dim Distance As Double = Data.StartHeadToSide
        TemPline = Entity.OffSet.OffsetAtLeft(TemPline, Distance)

        ' The outer bound is the left face at -LeftL moved inward by the same distance. The inner
        ' bound is at LeftD2 when the chamfer condition holds and at LeftD1 otherwise, so LeftL
        ' 0.5 with LeftD1 0.3 gives x = -0.2.
        Dim LeftVerticalLine As Entity.Line = Entity.Line.GetVLine(-(OutLine.OutSec.LeftL))
        LeftVerticalLine = Entity.OffSet.OffsetAtRight(LeftVerticalLine, Distance)

        Dim VCoord As Double
        If OutLine.OutSec.LeftD2 > 0.01 And OutLine.OutSec.LeftD1 - OutLine.OutSec.LeftD2 > 0.01 Then
            VCoord = -(OutLine.OutSec.LeftL) + OutLine.OutSec.LeftD2
        Else
            VCoord = -(OutLine.OutSec.LeftL) + OutLine.OutSec.LeftD1
        End If
        Dim RightVerticalLine As Entity.Line = Entity.Line.GetVLine(VCoord)

        ' Extending by 10 before trimming makes sure the polyline crosses both verticals.
        TemPline = Entity.GetTrim.Trim(TemPline.Extend(10, 10), LeftVerticalLine, RightVerticalLine)
        TemPline = TemPline.Extend(0, Data.StartAnchorLength)

        ' A positive LeftD0 prepends a point LeftD0 further left at the first point's height,
        ' giving the arm a horizontal leading leg.
        If OutLine.OutSec.LeftD0 > 0.001 Then

            Dim _Point As New Entity.Point
            _Point.Pt(0) = TemPline.Pts(0).Pt(0) - OutLine.OutSec.LeftD0
            _Point.Pt(1) = TemPline.Pts(0).Pt(1)

            TemPline.Pts.Insert(0, _Point)
        End If

        Dim _Curve As Shape.Curve = Shape.Curve.GetPLinePoint(TemPline)

        Return _Curve
    End Function

    ''' <summary>
    ''' Chamfer arm: the last two points of LeftArmLowLine plus LeftTopCorner form a three-point
    ''' polyline, which is offset inward, extended, cut at a vertical and extended again by the end
    ''' anchor. LeftArmLowLine needs at least two points, or the loop index drops below zero.
    ''' </summary>
    Private Function GetLeftLowCharmferArmShape() As Shape.Curve
        If Data Is Nothing Then
            Return Nothing
        End If

        Dim TemPline As New Entity.Pline

        For i As Integer = OutLine.LeftArmLowLine.Pts.Count - 2 To OutLine.LeftArmLowLine.Pts.Count - 1

            Dim _Point As New Entity.Point
            _Point.Pt = DirectCast(OutLine.LeftArmLowLine.Pts(i).Pt.Clone, Double())

            TemPline.Pts.Add(_Point)
        Next

        Dim TopPoint As New Entity.Point
        TopPoint.Pt = DirectCast(OutLine.LeftTopCorner.Clone, Double())

        TemPline.Pts.Add(TopPoint)

        Dim Distance As Double = Data.StartHeadToSide

        TemPline = Entity.OffSet.OffsetAtLeft(TemPline, Distance)

        Dim ExtendLength As Double = Data.EndAnchorLength
        Dim ExtendWidth As Double = 100
        TemPline = TemPline.Extend(ExtendWidth, ExtendLength)

        Dim BeamVerticalLine As Entity.Line
        ' The cut vertical is the further right of two candidates, the face plus offset less half
        ' the bar diameter and the chamfer start -LeftL + LeftD2. LeftL 0.5, offset 0.04, diameter
        ' 20 and LeftD2 0.1 give max(-0.47, -0.4) = -0.4.
        Dim X As Double = Math.Max(-(DataSeg.LeftL) + Distance - Data.Diameter / 2000, -DataSeg.LeftL + DataSeg.LeftD2)
        BeamVerticalLine = Entity.Line.GetVLine(X)

        Dim Trimmed As Boolean = False
        TemPline = Entity.GetTrim.TrimLeft(TemPline, BeamVerticalLine, Trimmed)
        TemPline = TemPline.Extend(Data.EndAnchorLength, 0)
        Dim _Curve As Shape.Curve = Shape.Curve.GetPLinePoint(TemPline)


        Return _Curve

    End Function

    ''' <summary>
    ''' Mirror of the left low arm, except that the start anchor extension is applied after the
    ''' RightD0 leg is inserted.
    ''' </summary>
    Private Function GetRightSideLowArmShape() As Shape.Curve
        If Data Is Nothing Then
            Return Nothing
        End If

        Dim TemPline As Entity.Pline = OutLine.RightArmLowStartLine
        Dim Distance As Double = Data.StartHeadToSide
        TemPline = Entity.OffSet.OffsetAtRight(TemPline, Distance)

        Dim RightVerticalLine As Entity.Line = Entity.Line.GetVLine(OutLine.OutSec.RightL)
        RightVerticalLine = Entity.OffSet.OffsetAtLeft(RightVerticalLine, Distance)
        Dim XCoord As Double

        If OutLine.OutSec.RightD2 > 0.01 And OutLine.OutSec.RightD1 - OutLine.OutSec.RightD2 > 0.01 Then
            XCoord = OutLine.OutSec.RightL - OutLine.OutSec.RightD2
        Else
            XCoord = OutLine.OutSec.RightL - OutLine.OutSec.RightD1
        End If
        Dim LeftVerticalLine As Entity.Line = Entity.Line.GetVLine(XCoord)
        TemPline = Entity.GetTrim.Trim(TemPline.Extend(10, 10), LeftVerticalLine, RightVerticalLine)


        ' A positive RightD0 prepends a point RightD0 further right at the first point's height.
        If OutLine.OutSec.RightD0 > 0.001 Then
            Dim _Point As New Entity.Point
            _Point.Pt(0) = TemPline.Pts(0).Pt(0) + OutLine.OutSec.RightD0
            _Point.Pt(1) = TemPline.Pts(0).Pt(1)

            TemPline.Pts.Insert(0, _Point)
        End If

        TemPline = TemPline.Extend(0, Data.StartAnchorLength)

        Dim _Curve As Shape.Curve = Shape.Curve.GetPLinePoint(TemPline)
        Return _Curve
    End Function


    ''' <summary>
    ''' Mirror of the left chamfer arm. The first extension's second argument is the EndAnchorLength
    ''' of the first RArmLowZBar entry wrapped in a BarLine, and the cut vertical takes the further
    ''' left candidate.
    ''' </summary>
    Private Function GetRightLowCharmferArmShape() As Shape.Curve
        If Data Is Nothing Then
            Return Nothing
        End If

        Dim TemPline As New Entity.Pline

        For i As Integer = OutLine.RightArmLowLine.Pts.Count - 2 To OutLine.RightArmLowLine.Pts.Count - 1

            Dim _Point As New Entity.Point
            _Point.Pt = DirectCast(OutLine.RightArmLowLine.Pts(i).Pt.Clone, Double())

            TemPline.Pts.Add(_Point)
        Next

        Dim TopPoint As New Entity.Point
        TopPoint.Pt = DirectCast(OutLine.RightTopCorner.Clone, Double())

        TemPline.Pts.Add(TopPoint)

        Dim Distance As Double = Data.StartHeadToSide

        TemPline = Entity.OffSet.OffsetAtRight(TemPline, Distance)

        Dim HookBar As Bar.BarLine

        HookBar = New Bar.BarLine(Zbar.Zbar.RArmLowZBar(0))

        Dim ExtendLength As Double = 100
        Dim ExtendWidth As Double = HookBar.Data.EndAnchorLength
        TemPline = TemPline.Extend(ExtendLength, ExtendWidth)

        Dim BeamVerticalLine As Entity.Line
        ' RightL 0.5, offset 0.04, diameter 20 and RightD2 0.1 give min(0.47, 0.4) = 0.4.
        Dim XCoord As Double = Math.Min(DataSeg.RightL + (-Distance) + Data.Diameter / 2000, DataSeg.RightL - DataSeg.RightD2)
        BeamVerticalLine = Entity.Line.GetVLine(XCoord)

        Dim Trimmed As Boolean = False
        TemPline = Entity.GetTrim.TrimRight(TemPline, BeamVerticalLine, Trimmed)
        TemPline = TemPline.Extend(Data.EndAnchorLength, 0)
        Dim _Curve As Shape.Curve = Shape.Curve.GetPLinePoint(TemPline)

        Return _Curve

    End Function
End Class
