Imports BeamData
Imports BeamVertical
Imports DataIO
Imports Maths
Imports Entity

''' <summary>
''' Side dimensioning of the beam bottom. The edges come from the bottom web sides, and the widths
''' come from the section's lower web points.
''' </summary>
Public Class DimLowSide : Inherits DimTopSide
    Public Sub New(ByVal Range As DrawingRangeP, ByVal Plane As PlaneTop)
        MyBase.New(Range, Plane)
    End Sub

    Public Overrides ReadOnly Property LeftEdge0() As Pline
        Get
            Dim tmpLine As Pline = Edge.LeftSide.BeamBottomWebSide0
            Return tmpLine
        End Get
    End Property

    Public Overrides ReadOnly Property RightEdge0() As Pline
        Get
            ' RightSide must be a SideLeftLine to reach its bottom web side; any other type makes
            ' CType throw.
            Dim tmpline As Pline = CType(Edge.RightSide, SideLeftLine).BeamBottomWebSide0
            Return tmpline
        End Get
    End Property

    Public Overrides ReadOnly Property DimLeft() As Boolean
        Get
            If Range.DwgPRange = DrawingPlanePart.绘右侧一半 Or Range.DwgPRange = DrawingPlanePart.全绘 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DimRight() As Boolean
        Get
            Dim Result As Boolean = False
            ' The right side is dimensioned for every range except the right part.
            If Range.DwgPRange <> DrawingPlanePart.绘右侧一半 Then
                Result = True
            End If
            If Range.DwgPRange = DrawingPlanePart.全绘 And Not Edge.CurveBeam And (Not (Edge.StartSideSlope = BeamStartEndID.正交) Or Not (Edge.EndSideSlope = BeamStartEndID.正交)) Then
                Result = True
            End If
            Return Result
        End Get
    End Property

    Public Overrides Default ReadOnly Property LeftHalfWideth(ByVal OutSec As DataOutSec, ByVal BeamH As Double) As Double
        Get
            ' Uses the absolute x of the left lower web point at BeamH, so a point on the negative
            ' side of the centre still yields a positive half width.
            Return Math.Abs((OutSec.GetLeftWebLowPt(BeamH))(0))

        End Get
    End Property

    Public Overrides ReadOnly Property RightHalfWideth(ByVal OutSec As DataOutSec, ByVal BeamH As Double) As Double
        Get
            Return Math.Abs((OutSec.GetRightWebLowPt(BeamH))(0))

        End Get
    End Property

    ''' <summary>
    ''' Dimensions the beam width at one end across the bottom web edges. It finds the outside
    ''' station, projects the two outside points onto the cross line there, measures each projection
    ''' to the centre reference point, builds an aligned group and adds its dimensions to
    ''' List.Adims.
    ''' </summary>
    Public Overrides Sub GetOneSideDim0(ByVal X0 As Double, ByVal TextDistance As Double, ByVal DimStartSide As Boolean)
        Dim BaseLine As Entity.Line
        Dim DimTextK(0 To 3) As String
        Dim DimsXK(0 To 3) As Double
        Dim i As Integer = 0
        Dim OutSidePt1() As Double = Nothing
        Dim OutSidePt2() As Double = Nothing
        Dim RefPt() As Double
        ' OutSidePt1 and OutSidePt2 are read after this call, so GetOutSideX is expected to fill
        ' them along with returning the station.
        Dim OutSideX As Double = DimTopSide.GetOutSideX(X0, Me.Edge, Me.LeftEdge0, Me.RightEdge0, DimStartSide, OutSidePt1, OutSidePt2)
        Dim CrossLine As Pline = Me.Edge.GetCrossLine(OutSideX, False)
        BaseLine = New Line
        ' The pairing is crossed: Pt1 comes from OutSidePt2 and Pt2 from OutSidePt1. DimX1
        ' measures from Pt1 and is used for the right side, and DimX2 for the left.
        BaseLine.Pt1 = CrossLine.GetNearestPt(OutSidePt2)
        BaseLine.Pt2 = CrossLine.GetNearestPt(OutSidePt1)
        ' Leader lengths from each outside point to its projection, scaled to drawing units. They
        ' later lengthen the outer extension lines.
        Dim LeftLineL As Double = Maths.Geometry.Distance(OutSidePt2, BaseLine.Pt1) * MySys.ScaleK
        Dim rightLineL As Double = Maths.Geometry.Distance(OutSidePt1, BaseLine.Pt2) * MySys.ScaleK
        Dim ReplaceText As String
        ' The centre point is taken at the absolute station, which is OutSideX plus
        ' BeamStartSideX, offset by CenterOffset.
        RefPt = Me.Edge.RouteData.GetCenterPoint(Edge.PlaneCenter.CenterOffset, OutSideX + Edge.Datas.BeamStartSideX)
        Dim DimX1 As Double = Maths.Geometry.Distance(BaseLine.Pt1, RefPt)
        Dim DimX2 As Double = Maths.Geometry.Distance(BaseLine.Pt2, RefPt)
        ReplaceText = "" ''default
        ' When the two halves are equal within 0.001, both texts show the doubled value, which is
        ' the full width. For example, halves of 150 give "300", provided DimTextReplace returns
        ' text that parses as a number.
        If Math.Abs(DimX2 - DimX1) < 0.001 Then
            ReplaceText = CStr(2 * CDbl(MySys.DimTextReplace(DimX2))) & ""
        End If
        ' The right dimension is added before the left one, and i counts the entries actually
        ' used.
        If Me.DimRight Then
            DimsXK(i) = DimX1
            DimTextK(i) = ReplaceText
            i += 1
        End If
        If Me.DimLeft Then
            DimsXK(i) = DimX2
            DimTextK(i) = ReplaceText
            i += 1
        End If

        If i > 0 Then
            ReDim Preserve DimsXK(0 To i - 1)
            ReDim Preserve DimTextK(0 To i - 1)
        End If
        ' The steps run in order: horizontal trim to the range, exchange to plane coordinates,
        ' scale to drawing units, then offset by TextDistance, which is in drawing units.
        BaseLine = Me.Range.GetHTrim(BaseLine)
        BaseLine = Me.Range.Exchange.CoodinatesExchange(BaseLine)
        BaseLine = Entity.Line.ChangeCoordinates(BaseLine, Me.MySys.ScaleK, Me.MySys.BasePt)
        BaseLine = CType(Me.BaseLineOffset(BaseLine, TextDistance), Entity.Line)

        Dim OutDim As Entity.DimAlignedGroup
        OutDim = New Entity.DimAlignedGroup(Me.MySys, DimsXK, DimTextK)
        OutDim.SpaceScaled = True
        OutDim.BaseLine = BaseLine
        OutDim.SpaceScaled = False
        OutDim.TextDistance = TextDistance
        OutDim.GetDim()
        ' After GetDim, the first and last outer extension lines are lengthened by the leader
        ' length plus |TextDistance| so they reach from the web points to the dimension line.
        OutDim.AllDim(0).LeftLineLength = LeftLineL + Math.Abs(TextDistance)
        OutDim.AllDim(UBound(OutDim.AllDim)).RightLineLength = rightLineL + Math.Abs(TextDistance)

        For j As Integer = 0 To UBound(OutDim.AllDim)
            Me.List.Adims.Add(OutDim.AllDim(j))
        Next
    End Sub

    ''' <summary>
    ''' Returns base line segments for the section at Xk, clipped between the bottom web sides,
    ''' which are extended 10. The start outline is used at the start, the end outline at SumL, and
    ''' the cross line at Xk otherwise. The list is empty when the outline or cross line trims away
    ''' to nothing.
    ''' </summary>
    Public Overrides Function GetSideDimBaseLine(ByVal Xk As Double) As System.Collections.Generic.List(Of Line)
        Dim SectionPosiMoveL As New System.Collections.Generic.List(Of Entity.Line)
        Dim CrossL1 As Entity.Pline = Me.Edge.LeftSide.BeamBottomWebSide.To2D.Extend(10, 10)
        Dim CrossL2 As Entity.Pline = CType(Me.Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide.To2D.Extend(10, 10)
        Dim L0 As Entity.Line
        ' Stations within 0.0001 of 0 or of SumL count as the beam ends.
        If Xk < 0.0001 Then
            Dim buttomLine As Entity.Pline = Entity.GetTrim.Trim(Edge.StartEndSide.StartZSide, CrossL1, CrossL2)
            buttomLine = Me.Range.GetHTrim(buttomLine)
            If buttomLine Is Nothing Then Return SectionPosiMoveL
            SectionPosiMoveL = buttomLine.GetLines
        ElseIf Xk + 0.0001 >= Me.Beam.SizeData.SumL Then
            Dim buttomLine As Entity.Pline = Entity.GetTrim.Trim(Edge.StartEndSide.EndZSide, CrossL1, CrossL2)
            buttomLine = Me.Range.GetHTrim(buttomLine)
            If buttomLine Is Nothing Then Return SectionPosiMoveL
            SectionPosiMoveL = buttomLine.GetLines
        Else
            L0 = New Line
            L0 = Edge.GetCrossLine(Xk, False).GetStartToEndLine
            L0 = L0.Extend(10, 10)
            L0 = Entity.GetTrim.Trim(L0, CrossL1, CrossL2)
            L0 = Me.Range.GetHTrim(L0)
            If L0 IsNot Nothing Then SectionPosiMoveL.Add(L0)
        End If
        Return SectionPosiMoveL

    End Function

    Private Sub CalculateHalfWidth(ByVal Segment As Entity.Pline)
        Dim pt1() As Double
        Dim pt2() As Double
        pt1 = Entity.Cross.GetIntersection(Me.LeftEdge0.Extend(100, 100), Segment)
        pt2 = Entity.Cross.GetIntersection(Me.RightEdge0.Extend(100, 100), Segment)

    End Sub

    ''' <summary>
    ''' For each middle web line whose station range covers Xk within 0.0001, this intersects the
    ''' grid-aligned cross line at Xk with that web's centre line, extended 100. It returns the
    ''' intersections found, or an empty list when there are none.
    ''' </summary>
    Public Overrides Function GetCorssPts(ByVal Xk As Double) As System.Collections.Generic.List(Of Point)

        Dim tmpLine As Entity.Pline = Me.Edge.GetCrossLineAlignGrid(Xk, 0)
        ''计算中间腹板线
        Dim tmpLine2 As Entity.Pline
        Dim SectionPosiMoveL As New System.Collections.Generic.List(Of Entity.Point)
        If Me.Plane.MidWebLine IsNot Nothing AndAlso Me.Plane.MidWebLine.Length > 0 Then
            For i As Integer = 0 To UBound(Me.Plane.MidWebLine)
                If Xk >= (Me.Plane.MidWebLine(i).StartX - 0.0001) And Xk <= (Me.Plane.MidWebLine(i).EndX + 0.0001) Then
                    tmpLine2 = Me.Plane.MidWebLine(i).WebCenterLine.Extend(100, 100)
                    Dim CrossPt As New Entity.Point
                    CrossPt.Pt = Entity.Cross.GetIntersection(tmpLine, tmpLine2)
                    If CrossPt.Pt IsNot Nothing Then
                        SectionPosiMoveL.Add(CrossPt)
                    End If
                End If
            Next
        End If
        Return SectionPosiMoveL
    End Function
End Class
