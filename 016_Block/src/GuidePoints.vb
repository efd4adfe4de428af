Imports System.Math
Imports Entity
Imports Maths.Geometry
Imports Maths
Imports SystemData
Imports BeamData
Imports System.Windows.Forms

''' <summary>
''' Lays out a row of bar points against a guide polyline. Each GetGuides overload fills
''' m_PointsColl and m_PointsLine and then calls LayoutGuide, which builds the guide, one leader per
''' point and the index line. AddList later converts all of this into drawing coordinates and adds
''' it to the entity list.
''' </summary>
Public Class GuidePoints
    Inherits Block.Guide

#Region "points guide"
    Public Donut() As Point
    Private m_BarShellGuideLine As Pline
    ''' <summary>
    ''' Leader lines, one per entry of m_PointsColl and in the same order. Each runs from the bar
    ''' point (Pt1) to where it meets the guide (Pt2).
    ''' </summary>
    Private m_GuideLines() As Line
    ''' <summary>
    ''' The guide polyline. It is either supplied by a GetGuides overload or derived from the points
    ''' and OffsetDitance, and it is then replaced by the trimmed or leader-aligned result.
    ''' </summary>
    Private m_GuideLine As Pline
    ''' <summary>
    ''' When True, GetPointAlignGuideLine rebuilds the guide from the leader end points, so the
    ''' drawn guide passes exactly through the leader tips.
    ''' </summary>
    Private m_GuideLineAlignArrowLine As Boolean

    ''' <summary>
    ''' GuideLineAlignArrowLine defaults to True; the base class receives Nothing as its second
    ''' argument.
    ''' </summary>
    Sub New(ByVal BarSet As SetBar, Optional ByVal GuideLineAlignArrowLine As Boolean = True)
        MyBase.New(BarSet, Nothing)
        m_GuideLineAlignArrowLine = GuideLineAlignArrowLine
    End Sub

    Private m_AutoRange As Boolean
    ''' <summary>
    ''' Forced to True by GetBarSphereLine whenever SymmetryLine is set, so a value set here only
    ''' matters when there is no symmetry line.
    ''' </summary>
    Property AutoRange() As Boolean
        Get
            Return m_AutoRange
        End Get
        Set(ByVal value As Boolean)
            m_AutoRange = value
        End Set
    End Property

    Private m_ArrowLineAngle As Double
    Property ArrowLineAngle() As Double
        Get
            Return m_ArrowLineAngle
        End Get
        Set(ByVal value As Double)
            m_ArrowLineAngle = value
        End Set
    End Property

    Private m_IndexSitDown As Boolean
    Property IndexSitDown() As Boolean
        Get
            Return m_IndexSitDown
        End Get
        Set(ByVal value As Boolean)
            m_IndexSitDown = value
        End Set
    End Property

    Private m_FaiSiteDown As Boolean
    Property FaiSiteDown() As Boolean
        Get
            Return m_FaiSiteDown
        End Get
        Set(ByVal value As Boolean)
            m_FaiSiteDown = value
        End Set
    End Property

    Private m_TextAtIndexLineTop As Boolean
    ''' <summary>
    ''' Overwritten by GetIndexLine on every TextLineSite case: Top* sites set it True and Bottom*
    ''' sites set it False. It then chooses the offset side in GetMidLine, the stub side in the
    ''' two-argument corner builders, and whether LayoutGuide shifts the index line.
    ''' </summary>
    Property TextAtIndexLineTop() As Boolean
        Get
            Return m_TextAtIndexLineTop
        End Get
        Set(ByVal value As Boolean)
            m_TextAtIndexLineTop = value
        End Set
    End Property

    Private m_SymmetryLine As Line
    ''' <summary>
    ''' When set, the leader slant side, the guide trimming and the middle index point are all taken
    ''' relative to this line instead of ArrowDir and the guide midpoint.
    ''' </summary>
    Property SymmetryLine() As Line
        Get
            Return m_SymmetryLine
        End Get
        Set(ByVal value As Line)
            m_SymmetryLine = value
        End Set
    End Property

    ''' <summary>
    ''' Bar points in row order; element 0 is treated as the start of the row, and the last element
    ''' as its end.
    ''' </summary>
    Private m_PointsColl As List(Of Point)
    Private m_PointsLine As Pline

#Region "众点直线"

    ''' <summary>
    ''' 获取所有柱上的参考线
    ''' </summary>
    ''' <param name="Lines"></param>
    ''' <param name="StartSide"></param>
    ''' <remarks></remarks>
    Public Shared Function GetPointsLine(ByVal Lines() As Line, ByVal StartSide As Boolean) As Pline
        ' Returns Nothing for a missing or empty array. Otherwise it builds one vertex per line
        ' from Pt1 when StartSide is True, or from Pt2 when it is False, using cloned coordinates
        ' so the polyline does not share arrays with the lines.
        If Lines Is Nothing OrElse Lines.Length = 0 Then Return Nothing
        On Error Resume Next

        Dim i As Integer
        Dim PointsLine As Pline = New Pline

        For i = 0 To UBound(Lines)
            Dim spt As New Point
            If StartSide Then
                spt.Pt = Lines(i).Pt1.Clone()
            Else
                spt.Pt = Lines(i).Pt2.Clone()
            End If
            PointsLine.Pts.Add(spt)
        Next
        Return PointsLine
    End Function

    ''' <summary>
    ''' 获取所有柱上的参考线
    ''' </summary>
    ''' <param name="PLines"></param>
    ''' <param name="StartSide"></param>
    ''' <remarks></remarks>
    Public Shared Function GetPointsLine(ByVal PLines() As Pline, ByVal StartSide As Boolean) As Pline
        If PLines Is Nothing OrElse PLines.Length = 0 Then Return Nothing
        On Error Resume Next

        Dim i As Integer
        Dim PointsLine As Pline = New Pline

        For i = 0 To UBound(PLines)
            Dim spt As New Point
            If StartSide Then
                spt.Pt = PLines(i).Pt1.Clone()
            Else
                spt.Pt = PLines(i).Pt2.Clone()
            End If
            PointsLine.Pts.Add(spt)
        Next
        Return PointsLine
    End Function

    ''' <summary>
    ''' Copies each point's coordinates into a new Point, so the result can be changed without
    ''' touching the input points.
    ''' </summary>
    Public Shared Function GetPointsLine(ByVal Points() As Point) As Pline
        If Points Is Nothing OrElse Points.Length = 0 Then Return Nothing
        On Error Resume Next

        Dim i As Integer
        Dim PointsLine As Pline = New Pline

        For i = 0 To UBound(Points)
            Dim spt As New Point
            spt.Pt = Points(i).Pt.Clone()
            PointsLine.Pts.Add(spt)
        Next
        Return PointsLine
    End Function
    ''' <summary>
    ''' Unlike the array overloads, this one uses the given list itself as the vertex list, so any
    ''' change to the polyline's points also shows in the caller's list.
    ''' </summary>
    Public Shared Function GetPointsLine(ByVal Points As List(Of Point)) As Pline
        If Points Is Nothing OrElse Points.Count = 0 Then Return Nothing
        On Error Resume Next


        Dim PointsLine As Pline = New Pline
        PointsLine.Pts = Points
        Return PointsLine
    End Function
    ''' <summary>
    ''' Offset-driven entry: the guide is derived from the points, offset by |OffsetD|. A negative
    ''' OffsetD offsets to the left, a positive one to the right, and zero puts the guide on the
    ''' points themselves.
    ''' </summary>
    Public Sub GetGuides(ByVal Points As List(Of Point), ByVal OffsetD As Double, ByVal ScaleK As Double, ByVal TextH As Double)
        If Points Is Nothing Then Exit Sub
        If Points.Count = 0 Then Exit Sub
        ' m_PointsColl holds the caller's list itself, and m_PointsLine (built at 172) holds that
        ' same list as its vertices.
        m_PointsColl = Points
        OffsetDitance = OffsetD
        m_PointsLine = GetPointsLine(Points)
        LayoutGuide(m_PointsLine, ScaleK, TextH)
    End Sub
    ''' <summary>
    ''' Explicit-guide entry. OffsetDitance is not assigned here, so the leader offset in
    ''' GetPointAlignGuideLine uses whatever value it already holds.
    ''' </summary>
    Public Sub GetGuides(ByVal Points As List(Of Point), ByVal GuideLine As Pline, ByVal ScaleK As Double, ByVal TextH As Double)
        If Points Is Nothing Then Exit Sub
        If Points.Count = 0 Then Exit Sub
        m_GuideLine = GuideLine
        m_PointsColl = Points
        m_PointsLine = GetPointsLine(Points)
        LayoutGuide(m_PointsLine, ScaleK, TextH)
    End Sub
    Public Sub GetGuides(ByVal Points() As Point, ByVal OffsetD As Double, ByVal ScaleK As Double, ByVal TextH As Double)
        If Points Is Nothing Then Exit Sub
        If Points.Length = 0 Then Exit Sub
        ' The array is copied into a fresh list, but the Point objects are the caller's own.
        m_PointsColl = New List(Of Point)
        Dim i As Integer
        For i = 0 To UBound(Points)
            m_PointsColl.Add(Points(i))
        Next
        OffsetDitance = OffsetD
        m_PointsLine = GetPointsLine(Points)
        LayoutGuide(m_PointsLine, ScaleK, TextH)
    End Sub

    Public Sub GetGuides(ByVal Points() As Point, ByVal GuideLine As Pline, ByVal OffsetD As Double, ByVal ScaleK As Double, ByVal TextH As Double)
        If Points Is Nothing Then Exit Sub
        If Points.Length = 0 Then Exit Sub
        If Points Is Nothing Then Exit Sub
        OffsetDitance = OffsetD
        m_GuideLine = GuideLine
        m_PointsColl = New List(Of Point)
        Dim i As Integer
        For i = 0 To UBound(Points)
            m_PointsColl.Add(Points(i))
        Next
        m_PointsLine = GetPointsLine(Points)
        LayoutGuide(m_PointsLine, ScaleK, TextH)
    End Sub

    Private Function PointsAtGuideLine(ByVal Points() As Point, ByVal GuideLine As Pline)
        Dim i As Integer
        Dim PointsLine As Pline = New Pline
        For i = 0 To UBound(Points)
            Dim spt As New Point
            spt.Pt(0) = Points(i).Pt(0)
            spt.Pt(1) = GuideLine.GetMidYFromX(spt.Pt(0))
            PointsLine.Pts.Add(spt)
        Next
        Return PointsLine
    End Function
    ''' <summary>
    ''' Takes the bar points from one end of each line: Pt1 when GuideLineStartSide is True, Pt2
    ''' otherwise. m_PointsColl gets cloned coordinates, and GetPointsLine builds a separate
    ''' polyline from the same ends.
    ''' </summary>
    Public Sub GetGuides(ByVal Lines() As Line, ByVal GuideLineStartSide As Boolean, ByVal OffsetD As Double, ByVal ScaleK As Double, ByVal TextH As Double)
        On Error Resume Next
        m_PointsColl = New List(Of Point)
        Dim i As Integer
        For i = 0 To UBound(Lines)
            Dim spt As New Point
            If GuideLineStartSide Then
                spt.Pt = Lines(i).Pt1.Clone()
            Else
                spt.Pt = Lines(i).Pt2.Clone()
            End If
            m_PointsColl.Add(spt)
        Next
        OffsetDitance = OffsetD
        m_PointsLine = GetPointsLine(Lines, GuideLineStartSide)
        LayoutGuide(m_PointsLine, ScaleK, TextH)
    End Sub

    Public Sub GetGuides(ByVal PLines() As Pline, ByVal GuideLineStartSide As Boolean, ByVal OffsetD As Double, ByVal ScaleK As Double, ByVal TextH As Double)
        OffsetDitance = OffsetD
        m_PointsColl = New List(Of Point)
        Dim i As Integer
        For i = 0 To UBound(PLines)
            Dim spt As New Point
            If GuideLineStartSide Then
                spt.Pt = PLines(i).Pt1.Clone()
            Else
                spt.Pt = PLines(i).Pt2.Clone()
            End If
            m_PointsColl.Add(spt)
        Next
        ' Here the points line is built from m_PointsColl itself, so the two share one list.
        m_PointsLine = GetPointsLine(m_PointsColl)
        LayoutGuide(m_PointsLine, ScaleK, TextH)

    End Sub

    ''' <summary>
    ''' The order matters. GetBarShellGuideLine must set m_GuideLine first, because both
    ''' GetPointAlignGuideLine and GetIndexLine exit early when it is Nothing. An IndexLine that
    ''' already exists is kept as it is.
    ''' </summary>
    Friend Sub LayoutGuide(ByVal PointsLine As Pline, ByVal ScaleK As Double, ByVal TextH As Double)

        Call GetBarShellGuideLine(m_GuideLine, PointsLine)
        Call GetPointAlignGuideLine(PointsLine)

        If IndexLine Is Nothing Then
            Call GetIndexLine(ScaleK)
            If Not IndexLine Is Nothing _
            AndAlso Not IndexLine.Pt1 Is Nothing _
            AndAlso Not IndexLine.Pt2 Is Nothing _
            AndAlso BarSettings.IndexStyle = BarIndexStyle.N字头 _
            AndAlso TextAtIndexLineTop = False Then
                ' In Normal index style with the text below, the index line is shifted sideways by
                ' 1.4 text heights in drawing units. For example, TextH = 3 and ScaleK = 2 give a
                ' shift of 1.4 × 3 / 2 = 2.1.
                IndexLine = OffSet.OffsetAtRight(IndexLine, 1.4 * TextH / ScaleK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the geometry back into the fields after each conversion. The plane exchange is
    ''' applied first, then scaling about MySys.BasePt, so after this call the fields hold converted
    ''' coordinates.
    ''' </summary>
    Public Overrides Sub AddList(ByVal List As Entity.List, ByVal Exchange As BeamData.PlaneExchange, ByVal MySys As SystemData.Datas)
        If Not (m_GuideLine Is Nothing) Then
            If Not (Exchange Is Nothing) Then m_GuideLine = Exchange.CoodinatesExchange(m_GuideLine)
            If Not (MySys Is Nothing) Then
                m_GuideLine = Pline.ChangeCoordinates(m_GuideLine, MySys.ScaleK, MySys.BasePt)
            End If
            m_GuideLine.Layer = RebarLayers.PointsGuide
            List.PLines.Add(m_GuideLine)
        End If
        If Not (m_GuideLines Is Nothing) Then
            Dim i As Integer
            If Not Exchange Is Nothing Then
                For i = 0 To UBound(m_GuideLines)
                    m_GuideLines(i) = Exchange.CoodinatesExchange(m_GuideLines(i))
                Next
            End If
            If Not MySys Is Nothing Then
                For i = 0 To UBound(m_GuideLines)
                    m_GuideLines(i) = Line.ChangeCoordinates(m_GuideLines(i), MySys.ScaleK, MySys.BasePt)
                Next
            End If
            For i = 0 To UBound(m_GuideLines)
                m_GuideLines(i).Layer = RebarLayers.Donuts
                List.Lines.Add(m_GuideLines(i))
            Next

        End If
        ' In SingleLine style, any existing index line forces the base class to draw its text
        ' line, whatever the index builders set.
        If (BarSettings.IndexStyle = BarIndexStyle.园圈) And (Not IndexLine Is Nothing) Then
            AddTextLine = True
        End If
        MyBase.AddList(List, Exchange, MySys)
    End Sub

    ''' <summary>
    ''' The GuideLine parameter is only reassigned locally. Without a supplied guide, the points
    ''' line is offset by |OffsetDitance| (left if negative, right if positive, unchanged if zero)
    ''' before trimming.
    ''' </summary>
    Private Sub GetBarShellGuideLine(ByVal GuideLine As Pline, ByVal PointsLine As Pline)
        Dim k1 As Double
        k1 = Abs(OffsetDitance)

        If GuideLine Is Nothing Then
            If OffsetDitance < 0 Then
                GuideLine = OffSet.OffsetAtLeft(PointsLine, k1)
            ElseIf OffsetDitance > 0 Then
                GuideLine = OffSet.OffsetAtRight(PointsLine, k1)
            Else
                GuideLine = PointsLine
            End If
        End If
        GetBarSphereLine(GuideLine)
    End Sub

    Private m_GetDrawing As Boolean
    Property GetDrawing As Boolean
        Set(ByVal value As Boolean)
            m_GetDrawing = value
        End Set
        Get
            Return m_GetDrawing
        End Get
    End Property

    ''' <summary>
    ''' Produces the final m_GuideLine from the candidate guide. Without AutoRange it is just the
    ''' candidate lengthened by 10 at both ends. At least two guide vertices and two bar points are
    ''' needed, or m_GuideLine is left unchanged.
    ''' </summary>
    Private Sub GetBarSphereLine(ByVal BarShellGuidLine As Pline)
        If Not SymmetryLine Is Nothing Then
            AutoRange = True
        End If
        If BarShellGuidLine Is Nothing Then Exit Sub
        If BarShellGuidLine.PtNum < 2 Then Exit Sub
        If m_PointsColl Is Nothing Then Exit Sub
        If m_PointsColl.Count < 2 Then Exit Sub

        Dim dp1 As Double = Maths.Geometry.Distance(m_PointsColl.Item(0).Pt, BarShellGuidLine.Pt1)
        Dim dp2 As Double = Maths.Geometry.Distance(m_PointsColl.Item(0).Pt, BarShellGuidLine.Pt2)
        ' Orients the guide so that its Pt1 end is nearer the first bar point. The start and end
        ' segments used below then belong to the first and last bars.
        If dp2 < dp1 Then BarShellGuidLine = BarShellGuidLine.Opposite()

        ' Lengthening by 10 at each end gives the trimming lines something to cut even when the
        ' end bars project near or past the guide ends.
        Dim TempPline As Pline = BarShellGuidLine.Extend(10, 10)

        Dim ln1 As Line = New Line()
        Dim ptBarCenter(2) As Double
        Dim bo As Boolean
        Dim ln2 As Line = New Line()
        ' Midpoint of the first and last bar points. It tells which side of each end cutter faces
        ' the inside of the row.
        ptBarCenter(0) = (m_PointsColl.Item(0).Pt(0) + m_PointsColl.Item(m_PointsColl.Count - 1).Pt(0)) / 2
        ptBarCenter(1) = (m_PointsColl.Item(0).Pt(1) + m_PointsColl.Item(m_PointsColl.Count - 1).Pt(1)) / 2

        If AutoRange Then
            Dim lnGBar1 As Line = BarShellGuidLine.GetStartLine()
            Dim lnGBar2 As Line = BarShellGuidLine.GetEndLine()

            ' Each cutter runs from an end bar to its nearest point on the matching end segment of
            ' the guide, and is lengthened by 10 each way so it surely crosses the guide.
            ln1.Pt1 = m_PointsColl.Item(0).Pt.Clone()
            ln1.Pt2 = lnGBar1.GetNearestPt(ln1.Pt1)
            ln2.Pt1 = m_PointsColl.Item(m_PointsColl.Count - 1).Pt.Clone()
            ln2.Pt2 = lnGBar2.GetNearestPt(ln2.Pt1)

            ln1 = ln1.Extend(10, 10)
            ln2 = ln2.Extend(10, 10)

            ' The cutter is shifted sideways by 0.75 × |OffsetDitance|, and the side of the shift
            ' and the trim direction both depend on which side of the cutter the centre lies. For
            ' example, an offset of 40 moves the cutter 30 from the end bar.
            bo = PointDir.AtLeft(ptBarCenter, ln1)
            If bo Then
                ln1 = OffSet.OffsetAtLeft(ln1, Abs(OffsetDitance) * 0.75)
                TempPline = GetTrim.TrimRight(TempPline, ln1, False)
            Else
                ln1 = OffSet.OffsetAtRight(ln1, Abs(OffsetDitance) * 0.75)
                TempPline = GetTrim.TrimLeft(TempPline, ln1, False)
            End If
            bo = PointDir.AtLeft(ptBarCenter, ln2)
            If bo Then
                ln2 = OffSet.OffsetAtLeft(ln2, Abs(OffsetDitance) * 0.75)
                TempPline = GetTrim.TrimRight(TempPline, ln2, False)
            Else
                ln2 = OffSet.OffsetAtRight(ln2, Abs(OffsetDitance) * 0.75)
                TempPline = GetTrim.TrimLeft(TempPline, ln2, False)
            End If

        End If

        m_GuideLine = TempPline
    End Sub

    ''' <summary>
    ''' Builds one leader per bar point. Each leader runs from the point, at a slant, to the guide.
    ''' It needs m_GuideLine, set by GetBarSphereLine, and it sizes m_GuideLines to the point count.
    ''' </summary>
    Private Sub GetPointAlignGuideLine(ByVal BarShellGuidLine As Pline)
        If BarShellGuidLine Is Nothing OrElse BarShellGuidLine.Pt1 Is Nothing OrElse BarShellGuidLine.Pt2 Is Nothing Then Exit Sub
        If m_GuideLine Is Nothing OrElse m_GuideLine.Pt1 Is Nothing OrElse m_GuideLine.Pt2 Is Nothing Then Exit Sub

        If m_PointsColl Is Nothing Then Exit Sub
        ReDim m_GuideLines(m_PointsColl.Count - 1)

        Dim pt1(), pt2() As Double
        Dim Dist As Double
        Dim k1 As Integer
        Dim InstSect() As Double
        Dim tempLine As Line
        Dim spt As Point
        Dim bo As Boolean

        ReDim pt1(2)
        ReDim pt2(2)
        Dist = Abs(OffsetDitance)
        For k1 = 0 To m_PointsColl.Count - 1
            pt1 = m_PointsColl(k1).Pt

            tempLine = New Line()
            ' The first point has no predecessor, so a direction segment is made from a point at
            ' parameter -1 along the line to the next distinct point. Every other point uses the
            ' segment from the previous distinct point, so each direction follows the row.
            If k1 = 0 Then
                tempLine.Pt2 = m_PointsColl(k1).Pt
                pt2 = GetNextPt(m_PointsColl, k1)
                tempLine.Pt1 = PointAtLine(-1, tempLine.Pt2, pt2)
            Else
                tempLine.Pt1 = GetPreviousPt(m_PointsColl, k1)
                tempLine.Pt2 = m_PointsColl(k1).Pt
            End If

            ' The direction segment is moved to the same side, and by the same distance, as the
            ' offset guide.
            If OffsetDitance < 0 Then
                tempLine = OffSet.OffsetAtLeft(tempLine, Dist)
            Else
                tempLine = OffSet.OffsetAtRight(tempLine, Dist)
            End If
            ' Slides the segment's end by 0.75 × Dist, either toward Pt1 or away from it. The
            ' choice depends on the symmetry-line side or on ArrowDir, so leaders on each half
            ' lean the same way. For example, with Dist = 40 the end moves by 30.
            If Not SymmetryLine Is Nothing Then
                bo = Entity.PointDir.AtLeft(tempLine.Pt2, SymmetryLine)
                If bo Then
                    tempLine.Pt2 = PointAtLine(-0.75 * Dist, tempLine.Pt2, tempLine.Pt1)
                Else
                    tempLine.Pt2 = PointAtLine(0.75 * Dist, tempLine.Pt2, tempLine.Pt1)
                End If
            Else
                If ArrowDir = 1 Then
                    tempLine.Pt2 = PointAtLine(-0.75 * Dist, tempLine.Pt2, tempLine.Pt1)
                Else
                    tempLine.Pt2 = PointAtLine(0.75 * Dist, tempLine.Pt2, tempLine.Pt1)
                End If
            End If

            Dim templn2 As Line = New Line()
            ' Stretches the slanted segment by 100 units beyond each end, so it still meets the
            ' guide when the guide lies farther away than the short segment reaches.
            templn2.Pt1 = Maths.Geometry.LeftPoint(tempLine.Pt1, tempLine.Pt2, 100)
            templn2.Pt2 = Maths.Geometry.RightPoint(tempLine.Pt1, tempLine.Pt2, 100)

            InstSect = Entity.Cross.GetIntersection(templn2, m_GuideLine)

            ' If there is no intersection, the first half of the points fall back to the guide's
            ' Pt1 and the rest to its Pt2. With 6 points, indices 0–2 use Pt1 and indices 3–5 use
            ' Pt2, since k1 < 6/2 = 3.
            If InstSect Is Nothing Then
                If k1 < m_PointsColl.Count / 2 Then
                    pt2 = m_GuideLine.Pt1
                Else
                    pt2 = m_GuideLine.Pt2
                End If
            Else
                pt2 = InstSect
            End If

            m_GuideLines(k1) = New Line()
            ' The ends are cloned, so the leaders do not share coordinate arrays with the bar
            ' points or the guide.
            m_GuideLines(k1).Pt1 = pt1.Clone()
            m_GuideLines(k1).Pt2 = pt2.Clone()

        Next
        AdjustGuidePoints(m_GuideLines, m_GuideLine, Me.SymmetryLine)


        If (m_GuideLineAlignArrowLine) Then
            m_GuideLine = New Pline()
            For k1 = 0 To UBound(m_GuideLines)
                spt = New Point()
                spt.Pt = m_GuideLines(k1).Pt2
                m_GuideLine.Pts.Add(spt)
            Next
        End If
        ' OrderPts and ClearPt run on every path, whether the guide was rebuilt from the leader
        ' tips or kept as trimmed.
        m_GuideLine.OrderPts()
        m_GuideLine = m_GuideLine.ClearPt()

    End Sub

    ''' <summary>
    ''' Smooths the leader tips along the guide, then keeps leaders from crossing the symmetry line.
    ''' Rows of three or fewer leaders are left unchanged.
    ''' </summary>
    Private Sub AdjustGuidePoints(ByRef Points() As Line, ByVal GuideLine As Pline, ByVal SymmetryLine As Line)
        If Points Is Nothing Then Exit Sub
        If Points.Length <= 3 Then Exit Sub
        Dim BoolTemp, blo2 As Boolean
        Dim blo1 As Boolean = False
        Dim Dist1, Dist2, Dist3 As Double
        Dim i As Integer
        Dim n2 As Integer
        n2 = 0
        Dim TemLine As Line
        Dim Center() As Double


        ' Runs at most three passes (n2 = 0, 1, 2), and stops early after a pass that changes
        ' nothing.
        Do
            blo1 = False
            For i = 1 To UBound(Points) - 1
                Dist1 = Distance(Points(i - 1).Pt2, Points(i + 1).Pt2)
                Dist2 = Distance(Points(i).Pt2, Points(i - 1).Pt2)
                Dist3 = Distance(Points(i).Pt2, Points(i + 1).Pt2)
                ' A tip that lies farther from one neighbour than the two neighbours lie from each
                ' other is out of order. For example, tips at x = 0, 10, 5 give Dist1 = 5 and
                ' Dist2 = 10, so the middle tip moves to x = 2.5, and the leader is then stretched
                ' 100 each way and re-intersected with the guide.
                If Dist2 > Dist1 Or Dist3 > Dist1 Then
                    Points(i).Pt2(0) = (Points(i - 1).Pt2(0) + Points(i + 1).Pt2(0)) / 2
                    Points(i).Pt2(1) = (Points(i - 1).Pt2(1) + Points(i + 1).Pt2(1)) / 2
                    TemLine = Points(i).Extend(100, 100)
                    Points(i).Pt2 = Entity.Cross.GetIntersection(TemLine, GuideLine)
                    blo1 = True
                End If
            Next
            If blo1 = False Then Exit Do
            n2 += 1
        Loop While n2 <= 2

        If SymmetryLine Is Nothing Then Exit Sub
        ' Center is where the symmetry line crosses the guide.
        Center = Entity.Cross.GetIntersection(SymmetryLine, GuideLine)

        For i = 0 To UBound(Points)
            BoolTemp = Entity.PointDir.AtLeft(Points(i).Pt1, SymmetryLine)
            blo2 = Entity.PointDir.AtLeft(Points(i).Pt2, SymmetryLine)
            ' A leader whose bar point and tip lie on opposite sides of the symmetry line has its
            ' tip snapped to Center, so no leader crosses to the other half. This happens only
            ' when that crossing exists.
            If BoolTemp <> blo2 And Not Center Is Nothing Then Points(i).Pt2 = Center.Clone()
        Next
    End Sub

    ''' <summary>
    ''' Scans forward for the first point more than 0.00001 away from point i, so repeated points do
    ''' not give a zero-length direction. If there is none, it returns point i itself.
    ''' </summary>
    Private Function GetNextPt(ByVal Pts As List(Of Point), ByVal i As Integer) As Double()
        Dim Temp As Double
        GetNextPt = Pts.Item(i).Pt
        For j As Integer = i + 1 To Pts.Count - 1
            Temp = Distance(Pts.Item(i).Pt, Pts.Item(j).Pt)
            If Temp > 0.00001 Then
                GetNextPt = Pts.Item(j).Pt
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Mirror of GetNextPt: it scans backward, and falls back to point i itself when every earlier
    ''' point coincides with it.
    ''' </summary>
    Private Function GetPreviousPt(ByVal Pts As List(Of Point), ByVal i As Integer) As Double()
        Dim Temp As Double
        GetPreviousPt = Pts.Item(i).Pt
        For j As Integer = i - 1 To 0 Step -1
            Temp = Distance(Pts.Item(i).Pt, Pts.Item(j).Pt)
            If Temp > 0.00001 Then
                GetPreviousPt = Pts.Item(j).Pt
                Exit For
            End If
        Next
    End Function

    Private Sub AdjustGuidePoints(ByRef Points() As Line)
        Dim Dist1, Dist2 As Double
        For i = 1 To m_PointsColl.Count - 2
            Dist1 = Distance(Points(i).Pt2, Points(i - 1).Pt2)
            Dist2 = Distance(Points(i + 1).Pt2, Points(i - 1).Pt2)
            If Dist2 < Dist1 Then Points(i).Pt2 = Points(i + 1).Pt2
        Next
    End Sub

    ''' <summary>
    ''' Does nothing without a guide that has both ends. The Out sites use the one-argument
    ''' builders, which extend the guide outward by Radius / ScaleK. Top and Bottom sites share
    ''' builders and differ only in the TextAtIndexLineTop flag set just before.
    ''' </summary>
    Private Sub GetIndexLine(ByVal ScaleK As Double)
        If m_GuideLine Is Nothing Then Exit Sub
        If m_GuideLine.Pt1 Is Nothing Then Exit Sub
        If m_GuideLine.Pt2 Is Nothing Then Exit Sub
        Dim Radius As Object = ComputeCircleRadius()
        Select Case TextLineSite
            Case TextSite.TopLeft
                TextAtIndexLineTop = True
                GetTopLeftLine(Radius, ScaleK)
            Case TextSite.TopRight
                TextAtIndexLineTop = True
                GetTopRightLine(Radius, ScaleK)
            Case TextSite.TopLeftOut
                TextAtIndexLineTop = True
                GetTopLeftLine(Radius / ScaleK)
            Case TextSite.TopRightOut
                TextAtIndexLineTop = True
                GetTopRightLine(Radius / ScaleK)
            Case TextSite.TopMiddle
                TextAtIndexLineTop = True
                GetTopMiddleLine(m_GuideLine, Radius, ScaleK)
            Case TextSite.TopHalfLeft
                TextAtIndexLineTop = True
                GetTopHalfLeftLine(Radius, ScaleK)
            Case TextSite.TopHalfRight
                TextAtIndexLineTop = True
                GetTopHalfRightLine(Radius, ScaleK)

            Case TextSite.BottomLeft
                TextAtIndexLineTop = False
                GetTopLeftLine(Radius, ScaleK)
            Case TextSite.BottomRight
                TextAtIndexLineTop = False
                GetTopRightLine(Radius, ScaleK)
            Case TextSite.BottomLeftOut
                TextAtIndexLineTop = False
                GetTopLeftLine(Radius / ScaleK)
            Case TextSite.BottomRightOut
                TextAtIndexLineTop = False
                GetTopRightLine(Radius / ScaleK)
            Case TextSite.BottomMiddle
                TextAtIndexLineTop = False
                GetTopMiddleLine(m_GuideLine, Radius, ScaleK)
            Case TextSite.BottomHalfLeft
                TextAtIndexLineTop = False
                GetTopHalfLeftLine(Radius, ScaleK)
            Case TextSite.BottomHalfRight
                TextAtIndexLineTop = False
                GetTopHalfRightLine(Radius, ScaleK)
        End Select
    End Sub

    ''' <summary>
    ''' Index line running along the first guide segment, from a point k1 beyond the guide start
    ''' back to the start itself. It continues the guide outward and always asks for a text line.
    ''' </summary>
    Private Sub GetTopLeftLine(ByVal k1 As Double)
        If m_GuideLine Is Nothing Then Exit Sub
        Dim ptGuideLine1 As Line = m_GuideLine.GetStartLine()
        IndexLine = New Line()
        IndexLine.Pt1 = PointAtLine(-k1, ptGuideLine1.Pt1, ptGuideLine1.Pt2)
        IndexLine.Pt2 = ptGuideLine1.Pt1.Clone()
        AddTextLine = True
    End Sub
    ''' <summary>
    ''' Mirror of GetTopLeftLine(k1) at the guide end: from the last vertex to a point k1 beyond it,
    ''' continuing the last guide segment outward.
    ''' </summary>
    Private Sub GetTopRightLine(ByVal k1 As Double)
        If m_GuideLine Is Nothing Then Exit Sub
        Dim ptGuideLine2 As Line = m_GuideLine.GetEndLine()
        IndexLine = New Line()
        IndexLine.Pt1 = ptGuideLine2.Pt2.Clone()
        IndexLine.Pt2 = PointAtLine(-k1, ptGuideLine2.Pt2, ptGuideLine2.Pt1)
        AddTextLine = True
    End Sub

    ''' <summary>
    ''' 获取左上角索引线
    ''' </summary>
    ''' <param name="k1"></param>
    ''' <param name="k2"></param>
    ''' <remarks>因为存在索引点，所以这里的Pt2是斜向右上方</remarks>
    Private Sub GetTopLeftLine(ByVal k1 As Double, ByVal k2 As Double)
        If m_GuideLine Is Nothing Then Exit Sub

        Dim ptGuideLine1 As Line = m_GuideLine.GetStartLine()
        ' The first segment is shortened to length k1 / k2, measured from its start. For example,
        ' k1 = 8 and k2 = 2 leave a piece 4 long, whose midpoint lies 2 from the start.
        ptGuideLine1.Pt2 = PointAtLine(k1 / k2, ptGuideLine1.Pt1, ptGuideLine1.Pt2)
        If BarSettings.IndexStyle = BarIndexStyle.园圈 Then
            IndexLine = New Line()
            IndexLine.Pt1 = ptGuideLine1.MidPoint
            If Not TextAtIndexLineTop Then
                ' In SingleLine style, a stub of length (1 + CircleRadius) / k2 starts at the
                ' piece midpoint. It is built with RightPoint for text below and LeftPoint for
                ' text on top.
                IndexLine.Pt2 = RightPoint(ptGuideLine1.Pt1, IndexLine.Pt1, (1 + CircleRadius) / k2)
            Else
                IndexLine.Pt2 = LeftPoint(ptGuideLine1.Pt1, IndexLine.Pt1, (1 + CircleRadius) / k2)
            End If
            AddTextLine = True
        Else
            ' In other styles, the shortened piece itself is the index line and no separate text
            ' line is drawn.
            IndexLine = ptGuideLine1
            AddTextLine = False
        End If
    End Sub

    Private Sub GetTopRightLine(ByVal k1 As Double, ByVal k2 As Double)
        If m_GuideLine Is Nothing Then Exit Sub

        Dim ptGuideLine2 As Line = m_GuideLine.GetEndLine()
        If ptGuideLine2.Pt1 Is Nothing Or ptGuideLine2.Pt2 Is Nothing Then Exit Sub
        Dim SourceLine As New Line()
        SourceLine.Pt2 = ptGuideLine2.Pt2.Clone()
        ' Measured back from the guide end (Pt2) by k1 / k2, so the index piece sits at the far
        ' end of the guide.
        SourceLine.Pt1 = PointAtLine(k1 / k2, ptGuideLine2.Pt2, ptGuideLine2.Pt1)
        If BarSettings.IndexStyle = BarIndexStyle.园圈 Then
            IndexLine = New Line()
            IndexLine.Pt1 = SourceLine.MidPoint
            If Not TextAtIndexLineTop Then
                IndexLine.Pt2 = RightPoint(SourceLine.Pt1, IndexLine.Pt1, (1 + CircleRadius) / k2)
            Else
                IndexLine.Pt2 = LeftPoint(SourceLine.Pt1, IndexLine.Pt1, (1 + CircleRadius) / k2)
            End If
            AddTextLine = True
        Else
            IndexLine = SourceLine
            AddTextLine = False
        End If
    End Sub

    ''' <summary>
    ''' IndexLine is reset to an empty Line before the checks, so a degenerate middle line leaves an
    ''' index line with no ends. The check in LayoutGuide then skips the sideways shift.
    ''' </summary>
    Private Sub GetTopMiddleLine(ByVal PLine As Pline, ByVal k1 As Double, ByVal k2 As Double)
        Dim SourceLine As New Line()
        IndexLine = New Line()
        Dim MidLine As Line = GetMidLine(PLine)


        If MidLine Is Nothing Then Exit Sub
        If MidLine.Length < 0.00001 Then Exit Sub

        ' SourceLine is built about MidLine.Pt2, with LeftPoint and RightPoint each at k1 / k2 /
        ' 2. It spans k1 / k2 in all, so k1 = 8 and k2 = 2 give 2 on each side.
        SourceLine.Pt1 = Maths.Geometry.LeftPoint(MidLine.Pt2, MidLine.Pt1, k1 / k2 / 2)
        SourceLine.Pt2 = Maths.Geometry.RightPoint(MidLine.Pt2, MidLine.Pt1, k1 / k2 / 2)
        If BarSettings.IndexStyle = BarIndexStyle.园圈 Then
            IndexLine = New Line()
            IndexLine.Pt1 = MidLine.Pt1
            ' In SingleLine style, the index line starts on the guide at MidLine.Pt1 and runs (1 +
            ' CircleRadius) / k2 along the middle line.
            IndexLine.Pt2 = Maths.Geometry.PointAtLine((1 + CircleRadius) / k2, MidLine.Pt1, MidLine.Pt2)
            AddTextLine = True
        Else
            IndexLine = SourceLine
            AddTextLine = False
        End If
    End Sub

    ''' <summary>
    ''' Cuts the guide with its middle line, lengthened by 10 so the cut surely crosses the guide,
    ''' and places the middle-style index line on the remaining half.
    ''' </summary>
    Private Sub GetTopHalfLeftLine(ByVal k1 As Double, ByVal k2 As Double)
        Dim TempPline As Pline
        Dim TempLine As Line
        TempLine = GetMidLine(m_GuideLine)

        TempLine = TempLine.Extend(10, 10)
        TempPline = GetTrim.TrimLeft(m_GuideLine, TempLine, False)

        GetTopMiddleLine(TempPline, k1, k2)
    End Sub
    Private Sub GetTopHalfRightLine(ByVal k1 As Double, ByVal k2 As Double)
        Dim TempPline As Pline
        Dim TempLine As Line
        TempLine = GetMidLine(m_GuideLine)

        TempLine = TempLine.Extend(10, 10)
        TempPline = GetTrim.TrimRight(m_GuideLine, TempLine, False)

        GetTopMiddleLine(TempPline, k1, k2)
    End Sub

    ''' <summary>
    ''' Returns Nothing for a polyline with fewer than two points. Pt1 is the crossing with
    ''' SymmetryLine when one is set, otherwise the polyline midpoint. Pt2 lies on a copy offset by
    ''' 1 toward the text side.
    ''' </summary>
    Private Overloads Function GetMidLine(ByVal PLine As Pline) As Line
        If PLine Is Nothing Then Exit Function
        If PLine.Pts Is Nothing OrElse PLine.Pts.Count < 2 Then Exit Function
        GetMidLine = New Line()
        If Not SymmetryLine Is Nothing Then
            GetMidLine.Pt1 = Entity.Cross.GetIntersection(SymmetryLine, PLine)
        Else
            GetMidLine.Pt1 = PLine.GetMidPoint()
        End If
        Dim NewPLine As Pline
        If TextAtIndexLineTop Then
            NewPLine = OffSet.OffsetAtLeft(PLine, 1)
        Else
            NewPLine = OffSet.OffsetAtRight(PLine, 1)
        End If
        NewPLine = NewPLine.Extend(10, 10)
        Dim k1 As Double = PLine.GetMidAngle()
        ' Slope of the normal: the negative reciprocal of the tangent of the guide's mid angle.
        ' The 1.0E-20 term keeps a horizontal guide (tan = 0) from dividing by zero, giving a
        ' slope of -1E20, which is effectively vertical.
        Dim k2 As Double = -(1 / (Tan(k1) + 1.0E-20))
        ' Where the normal through Pt1 meets the offset copy, lengthened by 10. This makes MidLine
        ' a short segment across the guide, pointing to the text side.
        GetMidLine.Pt2 = Entity.Cross.GetIntersection(GetMidLine.Pt1, k2, NewPLine)
    End Function
#End Region


#End Region
End Class
