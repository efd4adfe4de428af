Imports Shape
Imports Entity
Imports DataIO
''' <summary>
''' Builds a beam's underside as a polyline. GetLowLine joins one left end point, the interior
''' points from GetMidPts and one right end point, in that order. For a plain beam (DataID 0)
''' the interior is a flat line at depth InputBeamH from x 0 to SumL; otherwise each CurveUnit
''' is asked for its points at the stations Xi. GetBeamLowCurve builds those curves span by span
''' through GetSpaneLowCurve, and GetSpaneLowCurveXi works out x stations from the same A1 to A4
''' offsets. Heights are stored positive and placed as negative y, so the line lies below y = 0.
''' </summary>
Public Class BeamLowLine

       ''' <summary>
       ''' Returns Nothing when Size is Nothing. Interior points that fall outside the x range of
       ''' the two end points are pulled onto the nearer end point before the polyline is built.
       ''' </summary>
       Public Shared Function GetLowLine(ByVal Size As BeamSize, ByVal Curves() As CurveUnit, ByVal Xi() As Double) As Pline
           If Size Is Nothing Then Exit Function
           Dim MidPts As List(Of Point) = GetMidPts(Size, Curves, Xi)
           Dim LeftPts As List(Of Point) = GetLeftPts(Size)
           Dim RightPts As List(Of Point) = GetRightPts(Size)
           ' GetLeftPts and GetRightPts each return exactly one point, so these are the points at
           ' x 0 and x SumL that bound the interior points.
           Dim LeftPoint() As Double = LeftPts.Item(LeftPts.Count - 1).Pt
           Dim RightPoint() As Double = RightPts(0).Pt

           If MidPts Is Nothing = False AndAlso _
              MidPts.Count > 0 Then
               For i As Integer = 0 To MidPts.Count - 1
                   If MidPts(i) Is Nothing = False AndAlso _
                      MidPts(i).Pt Is Nothing = False Then
                       ' A stray point takes the end point's height as well as its x. For
                       ' example, (-0.5, -1.2) becomes (0, -LeftSideHeight). Clone gives it a
                       ' separate array, so the two points do not share coordinates.
                       If MidPts(i).Pt(0) < LeftPoint(0) Then MidPts(i).Pt = LeftPoint.Clone
                       If MidPts(i).Pt(0) > RightPoint(0) Then MidPts(i).Pt = RightPoint.Clone
                   End If
               Next
           End If


           ' Points are appended in left, interior, right order, and any Point or Pt that is
           ' Nothing is skipped. The Point objects themselves are added, not copies.
           Dim LowLine As New Pline
           For i As Integer = 0 To LeftPts.Count - 1
               If LeftPts(i) Is Nothing = False AndAlso _
                  LeftPts(i).Pt Is Nothing = False Then
                   LowLine.Pts.Add(LeftPts(i))
               End If
           Next

           For i As Integer = 0 To MidPts.Count - 1
               If MidPts(i) Is Nothing = False AndAlso _
                  MidPts(i).Pt Is Nothing = False Then
                   LowLine.Pts.Add(MidPts(i))
               End If
           Next

           For i As Integer = 0 To RightPts.Count - 1
               If RightPts(i) Is Nothing = False AndAlso _
                  RightPts(i).Pt Is Nothing = False Then
                   LowLine.Pts.Add(RightPts(i))
               End If
           Next
           Return LowLine
       End Function

       ''' <summary>
       ''' Returns an empty list when DataID is not 0 and LowCurve is Nothing. Otherwise the
       ''' interior points are the output of GetDividePt for each curve, joined in the order of
       ''' Curves with no sorting or merging of shared end points.
       ''' </summary>
       Public Shared Function GetMidPts(ByVal Size As BeamSize, ByVal Curves() As CurveUnit, ByVal Xi() As Double) As List(Of Point)
           Dim CurvePline As New Pline
           Dim Result As New List(Of Point)
           With Size
               ' A plain beam needs no curve data: just the two ends of a level line at depth
               ' InputBeamH.
               If .DataID = 0 Then
                   Dim H1 As Double = .InputBeamH
                   Dim H2 As Double = .InputBeamH
                   Dim Pt As New Point
                   Pt.Pt(0) = 0.0
                   Pt.Pt(1) = -.InputBeamH
                   Result.Add(Pt)
                   Pt = New Point
                   Pt.Pt(0) = .SumL
                   Pt.Pt(1) = -.InputBeamH
                   Result.Add(Pt)
                   Return Result
               End If
               If .LowCurve Is Nothing = False Then
                   Dim H1 As Double = .LowCurve(0).H1
                   Dim H2 As Double = .LowCurve(.SpanNum - 1).H1
                   ' Curves must be set on this path, because UBound raises an error on a Nothing
                   ' array.
                   For j As Integer = 0 To UBound(Curves)
                       Dim DivPts As List(Of Point) = Curves(j).GetDividePt(Xi)
                       CurvePline = New Pline
                       For i As Integer = 0 To DivPts.Count - 1
                           Result.Add(DivPts(i))
                       Next
                   Next
               End If
           End With
           Return Result
       End Function

       ''' <summary>
       ''' Returns the single left end point, at x 0 and depth LeftSideHeight.
       ''' </summary>
       Public Shared Function GetLeftPts(ByVal Size As BeamSize) As List(Of Point)
           Dim Result As New List(Of Point)
           With Size
               Dim Pt As New Point
               Pt.Pt(0) = 0.0
               Pt.Pt(1) = -.LeftSideHeight
               Result.Add(Pt)
           End With
           Return Result
       End Function

       ''' <summary>
       ''' Returns the single right end point, at x SumL and depth RightSideHeight.
       ''' </summary>
       Public Shared Function GetRightPts(ByVal Size As BeamSize) As List(Of Point)
           Dim Result As New List(Of Point)
           With Size
               Dim Pt As New Point
               Pt.Pt(0) = .SumL
               Pt.Pt(1) = -.RightSideHeight
               Result.Add(Pt)
           End With
           Return Result
       End Function

       ''' <summary>
       ''' Flattens the curves of every span into one array, in span order, copying each unit.
       ''' Returns Nothing when Size or its LowCurve is missing, or when no span yields a curve.
       ''' </summary>
       Public Shared Function GetBeamLowCurve(ByVal Size As BeamSize) As CurveUnit()
           If Size Is Nothing OrElse _
              Size.LowCurve Is Nothing Then Exit Function
           ' The buffer holds at most 1001 units, with 3 per end span and 5 per interior span.
           ' Beyond that the index runs out of range, and after the loop the array is trimmed to
           ' the units actually filled.
           Dim SpanCurves(1000) As CurveUnit
           Dim Start As Integer = 0
           For i As Integer = 0 To UBound(Size.LowCurve)
               Dim Curves() As CurveUnit = GetSpaneLowCurve(Size, i)
               For j As Integer = 0 To UBound(Curves)
                   SpanCurves(Start) = Curves(j).Copy
                   Start += 1
               Next
           Next
           If Start > 0 Then
               ReDim Preserve SpanCurves(Start - 1)
           Else
               SpanCurves = Nothing
           End If
           Return SpanCurves
       End Function

       ''' <summary>
       ''' Turns one span's offsets into straight pieces (ID 0) and haunch curves. DirPt is the
       ''' extra control point of each curve, and Power holds the curve type. The first span is
       ''' measured from x 0, the last is mirrored from SumL, and the others start at
       ''' SpanXI(SpanID). A one-span beam only takes the first-span branch.
       ''' </summary>
       Public Shared Function GetSpaneLowCurve(ByVal Size As BeamSize, ByVal SpanID As Integer) As CurveUnit()
           Dim A1 As Double = Size.LowCurve(SpanID).A1
           Dim A2 As Double = Size.LowCurve(SpanID).A2
           Dim A3 As Double = Size.LowCurve(SpanID).A3
           Dim A4 As Double = Size.LowCurve(SpanID).A4
           Dim H1 As Double = Size.LowCurve(SpanID).H1
           Dim H2 As Double = Size.LowCurve(SpanID).H2
           Dim H3 As Double = Size.LowCurve(SpanID).H3
           Dim Type As Single = Size.LowCurve(SpanID).CurveType
           Dim XI(2) As Double
           Dim XJ(2) As Double, YI(2) As Double
           Dim XK(2) As Double
           Dim XL(2) As Double
           Dim XM(2) As Double
           Dim LowCurve() As CurveUnit
           If SpanID = 0 Then
               ' Example for the first span with A1 = 0, A2 = 1, A3 = 2 and A4 = 0.5. The
               ' stations are x 0, 1, 3 and 3.5, giving a straight piece at H1 to H2, a curve
               ' from 1 to 3 that drops to H3, then a level run at H3.
               XI(0) = A1
               XI(1) = -H1
               XJ(0) = A2
               XJ(1) = -H2
               YI(0) = A2 + A3
               YI(1) = -H3
               XK(0) = A2 + A3 + A4
               XK(1) = -H3
               ReDim LowCurve(2)
               LowCurve(0) = New CurveUnit
               With LowCurve(0)
                   ' Each unit gets its own copy of the point arrays, because XI, XJ, YI and XK
                   ' are reused by several units.
                   .StartPt = XI.Clone
                   .EndPt = XJ.Clone
                   .CurveType = 0
               End With
               LowCurve(1) = New CurveUnit
               With LowCurve(1)
                   .DirPt = XI.Clone
                   .StartPt = XJ.Clone
                   .EndPt = YI.Clone
                   .CurveType = GetCurveID(Type)
                   .Power = Type
               End With
               LowCurve(2) = New CurveUnit
               With LowCurve(2)
                   .StartPt = YI.Clone
                   .EndPt = XK.Clone
                   .CurveType = 0
               End With
           ElseIf SpanID = UBound(Size.LowCurve) Then
               ' The last span subtracts the same offsets from SumL. With SumL = 30 and the
               ' numbers above, the stations are 30, 29, 27 and 26.5. The units are listed from
               ' the inner end outward.
               XI(0) = Size.SumL - A1
               XI(1) = -H1
               XJ(0) = Size.SumL - A2
               XJ(1) = -H2
               YI(0) = Size.SumL - (A2 + A3)
               YI(1) = -H3
               XK(0) = Size.SumL - (A2 + A3 + A4)
               XK(1) = -H3
               ReDim LowCurve(2)
               LowCurve(0) = New CurveUnit
               LowCurve(0).StartPt = XK.Clone
               LowCurve(0).EndPt = YI.Clone
               LowCurve(0).CurveType = 0
               LowCurve(1) = New CurveUnit
               LowCurve(1).DirPt = XI.Clone
               LowCurve(1).StartPt = XJ.Clone
               LowCurve(1).EndPt = YI.Clone
               LowCurve(1).CurveType = GetCurveID(Type)
               LowCurve(1).Power = Type
               LowCurve(2) = New CurveUnit
               LowCurve(2).StartPt = XJ.Clone
               LowCurve(2).EndPt = XI.Clone
               LowCurve(2).CurveType = 0
           Else
               ' An interior span has a level run at H1, a curve down to H2, a level run, a curve
               ' to H3, and a final level run whose length repeats A1.
               Dim Xp As Double = Size.SpanXI(SpanID)
               XI(0) = Xp
               XI(1) = -H1
               XJ(0) = Xp + A1
               XJ(1) = -H1
               YI(0) = Xp + A1 + A2
               YI(1) = -H2
               XK(0) = Xp + A1 + A2 + A3
               XK(1) = -H2
               XL(0) = Xp + A1 + A2 + A3 + A4
               XL(1) = -H3
               XM(0) = Xp + A1 + A2 + A3 + A4 + A1
               XM(1) = -H3
               ReDim LowCurve(4)
               LowCurve(0) = New CurveUnit
               LowCurve(0).StartPt = XI.Clone
               LowCurve(0).EndPt = XJ.Clone
               LowCurve(0).CurveType = 0
               LowCurve(1) = New CurveUnit
               ' The two curves use opposite neighbours as their direction point: this one uses
               ' XK and runs from YI back to XJ, while the second uses YI and runs from XK to XL.
               LowCurve(1).DirPt = XK.Clone
               LowCurve(1).StartPt = YI.Clone
               LowCurve(1).EndPt = XJ.Clone
               LowCurve(1).CurveType = GetCurveID(Type)
               LowCurve(1).Power = Type
               LowCurve(2) = New CurveUnit
               LowCurve(2).StartPt = YI.Clone
               LowCurve(2).EndPt = XK.Clone
               LowCurve(2).CurveType = 0
               LowCurve(3) = New CurveUnit
               LowCurve(3).DirPt = YI.Clone
               LowCurve(3).StartPt = XK.Clone
               LowCurve(3).EndPt = XL.Clone
               LowCurve(3).CurveType = GetCurveID(Type)
               LowCurve(3).Power = Type
               LowCurve(4) = New CurveUnit
               LowCurve(4).StartPt = XL.Clone
               LowCurve(4).EndPt = XM.Clone
               LowCurve(4).CurveType = 0
           End If
           Return LowCurve
       End Function

       ''' <summary>
       ''' Gives the x stations of every span in span order, using the same formulas as
       ''' GetSpaneLowCurve. There are 4 values for each end span and 6 for each interior span.
       ''' Values are not sorted overall; the last span's values decrease. Returns Nothing for a
       ''' plain beam or when nothing was produced.
       ''' </summary>
       Public Shared Function GetSpaneLowCurveXi(ByVal Size As BeamSize) As Double()
           With Size
               If .DataID = 0 Then Exit Function
               Dim res(1000) As Double, Index As Integer = 0
               Dim A1 As Double, A2 As Double, A3 As Double, A4 As Double
               ' The loop runs to SpanNum - 1 while the last-span test uses UBound(LowCurve), so
               ' LowCurve needs at least SpanNum entries. When LowCurve has more entries than
               ' SpanNum, no span takes the last-span branch.
               For i As Integer = 0 To .SpanNum - 1
                   A1 = .LowCurve(i).A1
                   A2 = .LowCurve(i).A2
                   A3 = .LowCurve(i).A3
                   A4 = .LowCurve(i).A4
                   If i = 0 Then
                       res(Index) = A1
                       Index += 1
                       res(Index) = A2
                       Index += 1
                       res(Index) = A2 + A3
                       Index += 1
                       res(Index) = A2 + A3 + A4
                       Index += 1
                   ElseIf i = UBound(.LowCurve) Then
                       res(Index) = .SumL - A1
                       Index += 1
                       res(Index) = .SumL - A2
                       Index += 1
                       res(Index) = .SumL - (A2 + A3)
                       Index += 1
                       res(Index) = .SumL - (A2 + A3 + A4)
                       Index += 1
                   Else
                       Dim XP As Double = .SpanXI(i)
                       res(Index) = XP
                       Index += 1
                       res(Index) = XP + A1
                       Index += 1
                       res(Index) = XP + A1 + A2
                       Index += 1
                       res(Index) = XP + A1 + A2 + A3
                       Index += 1
                       res(Index) = XP + A1 + A2 + A3 + A4
                       Index += 1
                       res(Index) = XP + A1 + A2 + A3 + A4 + A1
                       Index += 1
                   End If
               Next
               If Index > 0 Then
                   ReDim Preserve res(Index - 1)
               Else
                   res = Nothing
               End If
               Return res
           End With
       End Function

       ''' <summary>
       ''' Maps curve type 0 (arc against the clock) and 1 (arc along the clock) to Arc; any other value, including 2,
       ''' gives nPower (the quarter-ellipse power curve). The value comes back without a declared return type and is stored in
       ''' a unit's CurveType.
       ''' </summary>
       Public Shared Function GetCurveID(ByVal CurveType As Integer)
           Dim Result As CurveUnit.CurveIndex
           If CurveType = 0 Then
               Result = CurveUnit.CurveIndex.Arc
           ElseIf CurveType = 1 Then
               Result = CurveUnit.CurveIndex.Arc
           Else
               Result = CurveUnit.CurveIndex.nPower
           End If
           Return Result
       End Function


End Class
