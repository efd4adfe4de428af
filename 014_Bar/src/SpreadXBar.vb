Public Class SpreadXBar

    '钢筋
    Public Bar As Data
    ''' <summary>
    ''' Reads straight through to Bar. GetSpreadSpace hands it to GetSpread for the Left, Right and
    ''' Middle modes, while GetPLines hides it behind a local array of the same name.
    ''' </summary>
    Public ReadOnly Property SpreadSpace As Double
        Get
            Return Bar.SpreadSpace
        End Get
    End Property
    '边构件
    Public Edge As BeamData.PlaneSide
    '辅助线
    Friend CrossLines As List(Of Entity.Line)
    ''' <summary>
    ''' Written only by GetPLines in Middle mode, where it takes the middle entry of the offsets. In
    ''' other modes it keeps whatever value it had before.
    ''' </summary>
    Public AlignCenterBaseLineDZ As Double

    ''' <summary>
    ''' Built by ClonePoints, so each entry holds Mile in Pt(0) and the caller's Pt(0) in Pt(1).
    ''' Entry i pairs with CrossLines(i) and with the same entry of RightBasePoints.
    ''' </summary>
    Friend LeftBasePoints As List(Of Entity.Point)
    Friend RightBasePoints As List(Of Entity.Point)
    ''' <summary>
    ''' Trim points shifted by MinSpace and then cloned. It is reassigned only when GetPLines
    ''' receives trim points for this side, so a call without them keeps the earlier list.
    ''' </summary>
    Private LeftTrimCenter As List(Of Entity.Point)
    Private RightTrimCenter As List(Of Entity.Point)
    ''' <summary>
    ''' Holds one point per station: Pt(0) is the station's Mile and Pt(1) is the lower lateral
    ''' bound, while RightVallidPline holds the upper bound. ClipToPlines reads these by the same
    ''' index as the bar points.
    ''' </summary>
    Private LeftVallidPline As Entity.Pline
    Private RightVallidPline As Entity.Pline
    ''' <summary>
    ''' Created at the start of GetPLines only when Dwg is set, and used by ResultPLine for debug
    ''' output.
    ''' </summary>
    Private Drawing As Entity.Drawing

    ''' <summary>
    ''' CrossLines must hold one line per base point, in the same order, because every later step
    ''' indexes them together.
    ''' </summary>
    Public Sub New(ByVal Bar As Data, ByVal Edge As BeamData.PlaneSide, ByVal CrossLine As List(Of Entity.Line))
        Me.Bar = Bar
        Me.Edge = Edge
        Me.CrossLines = CrossLine
    End Sub

    '钢筋排布方式
    Private _AlignMode As Alignment
    Public Property AlignMode() As Alignment
        Get
            Return _AlignMode
        End Get
        Set(ByVal Value As Alignment)
            _AlignMode = Value
        End Set
    End Property

    '钢筋最小间距
    Private _MinSpace As Double
    ''' <summary>
    ''' Distance kept clear of each trim line: GetPLines adds it to the left trim points and
    ''' subtracts it from the right ones before they become bounds.
    ''' </summary>
    Public Property MinSpace() As Double
        Get
            Return _MinSpace
        End Get
        Set(ByVal Value As Double)
            _MinSpace = Value
        End Set
    End Property

    Private _IncludeZi As Boolean
    ''' <summary>
    ''' Passed to GetSpread together with IncludeZj; in Right mode GetSpreadSpace swaps the two when
    ''' calling GetSpreadXi.
    ''' </summary>
    Public Property IncludeZi() As Boolean
        Get
            Return _IncludeZi
        End Get
        Set(ByVal Value As Boolean)
            _IncludeZi = Value
        End Set
    End Property

    '排布时,是否包括边界间距
    Private _IncludeZj As Boolean
    Public Property IncludeZj() As Boolean
        Get
            Return _IncludeZj
        End Get
        Set(ByVal Value As Boolean)
            _IncludeZj = Value
        End Set
    End Property

    Private _Dwg As Boolean
    ''' <summary>
    ''' Read at the start of GetPLines to create Drawing, and again in ResultPLine to draw the
    ''' bounds, the raw bar lines and the clipped results.
    ''' </summary>
    Public Property Dwg() As Boolean
        Get
            Return _Dwg
        End Get
        Set(ByVal Value As Boolean)
            _Dwg = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts base and trim points to local form, works out bar offsets for the widest section
    ''' and places bars at every station. ResultPLine then turns the bars into lines along the beam
    ''' and clips them. The left and right lists must have equal counts and match CrossLines by
    ''' index.
    ''' </summary>
    Public Function GetPLines(ByVal LeftBasePts As List(Of Entity.Point), ByVal RightBasePts As List(Of Entity.Point), ByVal LeftTrimPts As List(Of Entity.Point), ByVal RightTrimPts As List(Of Entity.Point)) As List(Of Entity.Pline)
        If Dwg Then Drawing = New Entity.Drawing(DrawLayer.Debug, Nothing, True, True)
        '内部全部使用局部坐标,进行原点转换
        LeftBasePoints = ClonePoints(LeftBasePts)
        RightBasePoints = ClonePoints(RightBasePts)

        LeftVallidPline = Nothing
        If LeftTrimPts IsNot Nothing Then
            ' The offset acts on Pt(0) before ClonePoints moves that value into Pt(1), so MinSpace
            ' ends up on the lateral value; e.g. Pt(0)=2.0, Mile=15 and MinSpace=0.05 give Pt =
            ' (15, 2.05).
            LeftTrimCenter = OffsetBasePt(LeftTrimPts, MinSpace)
            LeftTrimCenter = ClonePoints(LeftTrimCenter)
        End If

        RightVallidPline = Nothing
        If RightTrimPts IsNot Nothing Then
            RightTrimCenter = OffsetBasePt(RightTrimPts, -MinSpace)
            RightTrimCenter = ClonePoints(RightTrimCenter)
        End If

        Dim Space As Double
        Dim MaxSpace As Double

        ' Uses the caller's lists, where Pt(0) is still lateral, to find the widest station.
        ' MaxSpace starts at zero, so spans that are all negative leave it at zero.
        For i As Integer = 0 To LeftBasePts.Count - 1
            Space = RightBasePts(i).Pt(0) - LeftBasePts(i).Pt(0)
            MaxSpace = Math.Max(MaxSpace, Space)
        Next

        Dim SpreadNum As Integer = 0
        ' Only Average mode needs a bar count; the other modes leave SpreadNum at zero.
        If AlignMode = Alignment.Average Then
            SpreadNum = GetSpread.GetAverageSpaceNum(MaxSpace, Bar.SpreadSpace)
        End If
        ' Offsets are computed once for the widest section and reused at every station.
        Dim SpreadSpace() As Double = GetSpreadSpace(MaxSpace, SpreadNum)
        If AlignMode = Alignment.Middle Then
            '中对齐
            Dim id As Integer = CInt(UBound(SpreadSpace) / 2) '最中间
            AlignCenterBaseLineDZ = SpreadSpace(id)
        End If

        Dim ResultPLines(LeftBasePts.Count - 1) As List(Of Entity.Point)

        ' Bounds used when a side has no trim points. They are reassigned only inside the trim
        ' checks, so in that case they stay unchanged for every station.
        Dim rMinY As Double = -10000
        Dim rMaxY As Double = 10000
        LeftVallidPline = New Entity.Pline
        RightVallidPline = New Entity.Pline
        For i As Integer = 0 To LeftBasePoints.Count - 1
            ResultPLines(i) = New List(Of Entity.Point)

            ' After cloning, Pt(0) is the station Mile and Pt(1) the lateral value, so BasePtY and
            ' BasePtY2 are the two edges of this section.
            Dim BasePtX As Double = LeftBasePoints(i).Pt(0)
            Dim BasePtY As Double = LeftBasePoints(i).Pt(1)
            Dim BasePtY2 As Double = RightBasePoints(i).Pt(1)

            If LeftTrimCenter IsNot Nothing Then
                rMinY = LeftTrimCenter(i).Pt(1)
            End If
            ' Records this station's lower bound so that ClipToPlines and the debug drawing can
            ' compare bars against it.
            Dim P As Entity.Point = New Entity.Point
            P.Pt(0) = LeftBasePoints(i).Pt(0)
            P.Pt(1) = rMinY
            LeftVallidPline.Pts.Add(P)

            If RightTrimCenter IsNot Nothing Then
                rMaxY = RightTrimCenter(i).Pt(1)
            End If
            P = New Entity.Point
            P.Pt(0) = LeftBasePoints(i).Pt(0)
            P.Pt(1) = rMaxY
            RightVallidPline.Pts.Add(P)

            Dim Pts() As Entity.Point = GetSingleRebarPts(BasePtX, SpreadSpace, BasePtY, BasePtY2, rMinY, rMaxY, SpreadNum)

            If Pts IsNot Nothing AndAlso Pts.Length > 0 Then
                For j As Integer = 0 To UBound(Pts)
                    ResultPLines(i).Add(Pts(j))
                Next
            End If
        Next
        ' ResultPLines is indexed by station, then by bar; ResultPLine transposes it.
        Return ResultPLine(ResultPLines)
    End Function

    ''' <summary>
    ''' Returns one point per bar at a station, with Pt(0) set to the station and Pt(1) to the bar's
    ''' lateral position. It returns Nothing when there are no offsets.
    ''' </summary>
    Private Function GetSingleRebarPts(ByVal BasePtX As Double, ByVal SpreadSpace() As Double, ByVal BasePtY As Double, ByVal BasePtY2 As Double, ByVal MinY As Double, ByVal MaxY As Double, ByVal SpreadNum As Integer) As Entity.Point()
        If SpreadSpace Is Nothing OrElse SpreadSpace.Length = 0 Then Return Nothing
        Dim Xi() As Double = Nothing
        Dim Pts(UBound(SpreadSpace)) As Entity.Point
        If AlignMode = Alignment.Average Then
            ' Average mode does not use the shared offsets' values. It spreads SpreadNum bars over
            ' this station's own width, centred on zero, so the spread follows each section's
            ' width.
            Dim Spread As GetSpread = New GetSpread(-(BasePtY2 - BasePtY) / 2, (BasePtY2 - BasePtY) / 2, Alignment.Average)
            Xi = Spread.GetSpreadXi(IncludeZi, IncludeZj, SpreadNum, 0)
            For i As Integer = 0 To UBound(Xi)
                Pts(i) = New Entity.Point
                Pts(i).Pt(0) = BasePtX
                Pts(i).Pt(1) = (BasePtY + BasePtY2) / 2 + Xi(i)
            Next
        Else
            ' Other modes shift the shared offsets from a fixed reference: e.g. edges 1 and 3 with
            ' offset 0.2 give 1.2 for Left, 2.8 for Right and 2.2 for Middle.
            For i As Integer = 0 To UBound(SpreadSpace)
                Pts(i) = New Entity.Point
                Pts(i).Pt(0) = BasePtX
                Select Case AlignMode
                    Case Alignment.Left
                        Pts(i).Pt(1) = BasePtY + SpreadSpace(i)
                    Case Alignment.Right
                        Pts(i).Pt(1) = BasePtY2 - SpreadSpace(i)
                    Case Alignment.Middle
                        Pts(i).Pt(1) = (BasePtY + BasePtY2) / 2 + SpreadSpace(i)
                End Select
            Next
        End If
        Return Pts
    End Function

    ''' <summary>
    ''' Builds the offset list for a section of the given length. Middle and Average span -Length/2
    ''' to Length/2, Left and Right span 0 to Length, and any other mode returns Nothing.
    ''' </summary>
    Private Function GetSpreadSpace(ByVal Length As Double, ByVal SpreadNum As Integer) As Double()
        Dim Spread As GetSpread = Nothing
        Dim Result() As Double = Nothing
        Select Case AlignMode
            Case Alignment.Middle
                Spread = New GetSpread(-Length / 2, Length / 2, Alignment.Middle)
                Spread.SpreadSpace = SpreadSpace
                Result = Spread.GetSpreadXi(0, 0, IncludeZi, IncludeZj, 0)
            Case Alignment.Average
                Spread = New GetSpread(-Length / 2, Length / 2, Alignment.Average)
                Result = Spread.GetSpreadXi(IncludeZi, IncludeZj, SpreadNum, 0)
            Case Alignment.Left
                Spread = New GetSpread(0, Length, Alignment.Left)
                Spread.SpreadSpace = SpreadSpace
                Result = Spread.GetSpreadXi(SpreadSpace, 0, IncludeZi, IncludeZj, 0)
            Case Alignment.Right
                ' Right reuses Left alignment because GetSingleRebarPts measures its offsets back
                ' from the right edge; IncludeZj and IncludeZi are passed in swapped order to
                ' mirror that.
                Spread = New GetSpread(0, Length, Alignment.Left)
                Spread.SpreadSpace = SpreadSpace
                Result = Spread.GetSpreadXi(SpreadSpace, 0, IncludeZj, IncludeZi, 0)
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Turns station-by-bar points into one line per bar running along the beam, then clips each
    ''' line against the bounds. Count comes from the first station, so every station is expected to
    ''' hold the same number of bars.
    ''' </summary>
    Private Function ResultPLine(ByVal Pts() As List(Of Entity.Point)) As List(Of Entity.Pline)
        If Pts Is Nothing OrElse Pts.Length = 0 Then Return Nothing
        Dim Result As List(Of Entity.Pline) = New List(Of Entity.Pline)
        Dim Count As Integer = Pts(0).Count
        Dim Pl As Entity.Pline
        ' Draws the bounds as stored, as (Mile, lateral) points, and again after BuildPline maps
        ' them onto the cross lines.
        If Dwg Then
            LeftVallidPline.Layer = ""
            RightVallidPline.Layer = ""
            Drawing.DrawingPLine(LeftVallidPline)
            Drawing.DrawingPLine(RightVallidPline)
            Pl = BuildPline(LeftVallidPline.Pts)
            Pl.Layer = ""
            Drawing.DrawingPLine(Pl)
            Pl = BuildPline(RightVallidPline.Pts)
            Pl.Layer = ""
            Drawing.DrawingPLine(Pl)
        End If
        For j As Integer = 0 To Count - 1
            Dim Line As List(Of Entity.Point) = New List(Of Entity.Point)
            ' Collects bar j from every station in order, so point i of Line lines up with bound i
            ' and with CrossLines(i).
            For i As Integer = 0 To UBound(Pts)
                If j <= Count - 1 Then
                    Line.Add(Pts(i)(j))
                End If
            Next
            If Dwg Then
                Pl = New Entity.Pline
                Pl.Pts = Line
                Drawing.DrawingPLine(Pl)
            End If
            ' One bar line can leave and re-enter the valid band, which gives several pieces.
            Dim Plines As List(Of Entity.Pline) = ClipToPlines(Line)
            If Plines IsNot Nothing AndAlso Plines.Count > 0 Then
                For i As Integer = 0 To Plines.Count - 1
                    If Plines(i) IsNot Nothing AndAlso Plines(i).Pts IsNot Nothing Then
                        Result.Add(Plines(i))
                        If Dwg Then
                            Drawing.DrawingPLine(Plines(i))
                        End If
                    End If
                Next
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Walks a bar line station by station and keeps only the runs lying strictly between the
    ''' bounds. Inside points are mapped onto the cross lines, and boundary points are added where a
    ''' run enters or leaves. A point exactly on a bound counts as outside.
    ''' </summary>
    Friend Function ClipToPlines(ByVal Pts As List(Of Entity.Point)) As List(Of Entity.Pline)
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        Dim Pl As Entity.Pline = Nothing
        Dim Result As List(Of Entity.Pline) = New List(Of Entity.Pline)
        Dim CenterPt As Entity.Point = Nothing
        Dim P1 As Entity.Point = Nothing
        Dim P2 As Entity.Point = Nothing
        Dim Y, MinY, MaxY As Double
        Dim PrevY, PrevMinY, PrevMaxY As Double
        Dim NextY, NextMinY, NextMaxY As Double
        For i As Integer = 0 To Pts.Count - 1
            Y = Pts(i).Pt(1)
            MinY = LeftVallidPline.Pts(i).Pt(1)
            MaxY = RightVallidPline.Pts(i).Pt(1)
            ' At the two ends the Prev and Next values keep their last assigned or zero value.
            ' Each condition below also tests the index, so those values never decide the result
            ' even though And does not short-circuit.
            If i > 0 Then
                PrevY = Pts(i - 1).Pt(1)
                PrevMinY = LeftVallidPline.Pts(i - 1).Pt(1)
                PrevMaxY = RightVallidPline.Pts(i - 1).Pt(1)
            End If
            If i < Pts.Count - 1 Then
                NextY = Pts(i + 1).Pt(1)
                NextMinY = LeftVallidPline.Pts(i + 1).Pt(1)
                NextMaxY = RightVallidPline.Pts(i + 1).Pt(1)
            End If

            ' And binds tighter than Or, so this reads as three cases: the first station is
            ' inside, the line enters from below the lower bound, or it enters from above the
            ' upper bound.
            If i = 0 And Y > MinY And Y < MaxY Or i > 0 And PrevY <= PrevMinY And Y > MinY Or i > 0 And PrevY >= PrevMaxY And Y < MaxY Then
                Pl = New Entity.Pline
            End If

            ' Entering across the lower bound adds two points: one offset back along the bound
            ' toward the previous station, then the crossing itself.
            If i > 0 And PrevY <= PrevMinY And Y > MinY Then
                GetStartCrossPts(Pts(i - 1).Pt, Pts(i).Pt, LeftVallidPline.Pts(i - 1).Pt, LeftVallidPline.Pts(i).Pt, P1, P2)
                If Pl Is Nothing Then Pl = New Entity.Pline
                Pl.Pts.Add(P1)
                Pl.Pts.Add(P2)
            End If

            If i > 0 And PrevY >= PrevMaxY And Y < MaxY Then
                GetStartCrossPts(Pts(i - 1).Pt, Pts(i).Pt, RightVallidPline.Pts(i - 1).Pt, RightVallidPline.Pts(i).Pt, P1, P2)
                If Pl Is Nothing Then Pl = New Entity.Pline
                Pl.Pts.Add(P1)
                Pl.Pts.Add(P2)
            End If

            ' Inside points are mapped from local form onto this station's cross line.
            If Y > MinY And Y < MaxY Then
                CenterPt = PointOnCrossLine(CrossLines(i), Pts(i).Pt)
                If Pl Is Nothing Then Pl = New Entity.Pline
                Pl.Pts.Add(CenterPt)
            End If

            ' Leaving across a bound adds the crossing and then a point offset along the bound
            ' toward the next station.
            If i < Pts.Count - 1 And NextY <= NextMinY And Y > MinY Then
                GetEndCrossPts(Pts(i).Pt, Pts(i + 1).Pt, LeftVallidPline.Pts(i).Pt, LeftVallidPline.Pts(i + 1).Pt, P1, P2)
                If Pl Is Nothing Then Pl = New Entity.Pline
                Pl.Pts.Add(P1)
                Pl.Pts.Add(P2)
            End If

            If i < Pts.Count - 1 And NextY >= NextMaxY And Y < MaxY Then
                GetEndCrossPts(Pts(i).Pt, Pts(i + 1).Pt, RightVallidPline.Pts(i).Pt, RightVallidPline.Pts(i + 1).Pt, P1, P2)
                If Pl Is Nothing Then Pl = New Entity.Pline
                Pl.Pts.Add(P1)
                Pl.Pts.Add(P2)
            End If

            ' The run ends at the last station when it is still inside, or where the next station
            ' lies on or beyond a bound. The polyline is saved here, and re-entry starts a new
            ' one.
            If (i = Pts.Count - 1 And Y > MinY And Y < MaxY Or i < Pts.Count - 1 And NextY <= NextMinY And Y > MinY Or i < Pts.Count - 1 And NextY >= NextMaxY And Y < MaxY) AndAlso Pl IsNot Nothing Then
                Result.Add(Pl)
                Pl = Nothing
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Maps a local point onto a cross line by measuring Math.Abs(Pt(1)) from BasePt toward Pt2
    ''' when Pt(1) is negative and toward Pt1 otherwise. For example, -0.3 is measured 0.3 toward
    ''' Pt2.
    ''' </summary>
    Private Function PointOnCrossLine(ByVal Line As Entity.Line, ByVal Pt() As Double) As Entity.Point
        Dim P As Entity.Point = New Entity.Point
        If Pt(1) < 0 Then
            P.Pt = Maths.Geometry.PointAtLine(Math.Abs(Pt(1)), Line.BasePt, Line.Pt2)
        Else
            P.Pt = Maths.Geometry.PointAtLine(Math.Abs(Pt(1)), Line.BasePt, Line.Pt1)
        End If
        Return P
    End Function

    ''' <summary>
    ''' Finds where the bar segment crosses the trim segment. It then builds a cross line there by
    ''' adding Edge.Datas.BeamStartSideX to the local Pt(0), and rebases that line on
    ''' Edge.CenterLine so PointOnCrossLine measures from it.
    ''' </summary>
    Private Sub GetStartCrossPts(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal TrimPt1() As Double, ByVal TrimPt2() As Double, ByRef StartPt As Entity.Point, ByRef EndPt As Entity.Point)
        Dim Line As Entity.Line
        Dim Dist As Double
        Dim CrossPt() As Double = Entity.Cross.GetIntersection(TrimPt1, TrimPt2, Pt1, Pt2)
        Line = Edge.PlaneCenter.CenterCurve.GetCrossLine(CrossPt(0) + Edge.Datas.BeamStartSideX)
        Line.BasePt = Entity.Cross.GetIntersection(Edge.CenterLine, Line)
        EndPt = PointOnCrossLine(Line, CrossPt)
        ' Length of the stub along the bound; a Diameter of 25 gives 0.25.
        Dist = 10 * Bar.Diameter / 1000
        ' The stub runs from the crossing toward TrimPt1, the bound at the earlier station. It is
        ' returned as StartPt, so the run begins on the bound.
        Dim OffsetPt() As Double = Maths.Geometry.PointAtLine(Dist, CrossPt, TrimPt1)
        Line = Edge.PlaneCenter.CenterCurve.GetCrossLine(OffsetPt(0) + Edge.Datas.BeamStartSideX)
        Line.BasePt = Entity.Cross.GetIntersection(Edge.CenterLine, Line)
        StartPt = PointOnCrossLine(Line, OffsetPt)
    End Sub

    Private Sub GetEndCrossPts(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal TrimPt1() As Double, ByVal TrimPt2() As Double, ByRef StartPt As Entity.Point, ByRef EndPt As Entity.Point)
        Dim Line As Entity.Line
        Dim Dist As Double
        Dim CrossPt() As Double = Entity.Cross.GetIntersection(TrimPt1, TrimPt2, Pt1, Pt2)
        Line = Edge.PlaneCenter.CenterCurve.GetCrossLine(CrossPt(0) + Edge.Datas.BeamStartSideX)
        Line.BasePt = Entity.Cross.GetIntersection(Edge.CenterLine, Line)
        StartPt = PointOnCrossLine(Line, CrossPt)
        Dist = 10 * Bar.Diameter / 1000
        ' Mirrors GetStartCrossPts: the crossing becomes StartPt, and the stub runs toward
        ' TrimPt2, the later station, so the run ends on the bound.
        Dim OffsetPt() As Double = Maths.Geometry.PointAtLine(Dist, CrossPt, TrimPt2)
        Line = Edge.PlaneCenter.CenterCurve.GetCrossLine(OffsetPt(0) + Edge.Datas.BeamStartSideX)
        Line.BasePt = Entity.Cross.GetIntersection(Edge.CenterLine, Line)
        EndPt = PointOnCrossLine(Line, OffsetPt)
    End Sub

    ''' <summary>
    ''' Maps local points onto CrossLines by index; in this class it serves the debug drawing of the
    ''' bounds.
    ''' </summary>
    Friend Function BuildPline(ByVal Pts As List(Of Entity.Point)) As Entity.Pline
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        Dim Pl As Entity.Pline = New Entity.Pline
        Dim P As Entity.Point = Nothing
        For i As Integer = 0 To Pts.Count - 1
            P = PointOnCrossLine(CrossLines(i), Pts(i).Pt)
            Pl.Pts.Add(P)
        Next
        Return Pl
    End Function

    ''' <summary>
    ''' Produces the local form used throughout: new points with Pt(0) set to Mile and Pt(1) to the
    ''' input Pt(0), dropping the input Pt(1). For example, Mile 120.5 with Pt(0) -1.2 becomes
    ''' (120.5, -1.2). Empty input gives Nothing.
    ''' </summary>
    Friend Function ClonePoints(ByVal Pts As List(Of Entity.Point)) As List(Of Entity.Point)
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        Dim Result As List(Of Entity.Point) = New List(Of Entity.Point)
        Dim P As Entity.Point
        For i As Integer = 0 To Pts.Count - 1
            P = New Entity.Point
            P.Pt(0) = Pts(i).Mile
            P.Pt(1) = Pts(i).Pt(0)
            P.Mile = Pts(i).Mile
            Result.Add(P)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Returns new points with DZ added to Pt(0) only, leaving Mile and Pt(1) as they were. The
    ''' input list is not changed, and empty input gives Nothing.
    ''' </summary>
    Public Shared Function OffsetBasePt(ByVal BasePts As List(Of Entity.Point), ByVal DZ As Double) As List(Of Entity.Point)
        If BasePts Is Nothing OrElse BasePts.Count = 0 Then Return Nothing
        Dim Result As List(Of Entity.Point) = New List(Of Entity.Point)
        Dim P As Entity.Point
        For i As Integer = 0 To BasePts.Count - 1
            P = New Entity.Point
            P.Mile = BasePts(i).Mile
            P.Pt(0) = BasePts(i).Pt(0) + DZ
            P.Pt(1) = BasePts(i).Pt(1)
            Result.Add(P)
        Next
        Return Result
    End Function
End Class
