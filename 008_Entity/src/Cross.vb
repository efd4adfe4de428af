Imports System.Math
Imports Maths

Public Class Cross
    ''' <summary>
    ''' Intersects two infinite lines, each given as a point P(0)=x, P(1)=y and a slope K; each
    ''' intercept b = y - K*x, so the lines are y = K1*x + b1 and y = K2*x + b2. Example:
    ''' P1=(0,0), K1=1 and P2=(0,2), K2=-1 give b1=0, b2=2, x=(0-2)/(-1-1)=1 and y=1.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal P1() As Double, ByVal K1 As Double, ByVal P2() As Double, ByVal K2 As Double) As Double()
        ' p(2) has three elements. Only indices 0 and 1 are set, so the third element stays 0
        ' in every result.
        Dim p(2) As Double
        Dim b1, b2 As Double

        b1 = P1(1) - K1 * P1(0)
        b2 = P2(1) - K2 * P2(0)
        'K=y/x
        If Math.Abs(K1) < 0.0000000001 Then
            p(1) = P1(1)
            p(0) = p(1) / (K2 + 1.0E-20) - P2(1) / (K2 + 1.0E-20) + P2(0)
        ElseIf Math.Abs(K2) < 0.0000000001 Then
            p(1) = P2(1)
            p(0) = p(1) / (K1 + 1.0E-20) - P1(1) / (K1 + 1.0E-20) + P1(0)
        Else
            ' Equal slopes (parallel lines) leave only the 1.0E-20 in the denominator, so x
            ' comes out huge or zero rather than raising an error.
            p(0) = (b1 - b2) / (K2 - K1 + 1.0E-20)
            ' y is taken from the line with the smaller absolute slope, so any error in x is
            ' multiplied by the gentler slope.
            If (Math.Abs(K1) > Math.Abs(K2)) Then
                p(1) = K2 * p(0) + b2
            Else
                p(1) = K1 * p(0) + b1
            End If
        End If
        Return p
    End Function
    ''' <summary>
    ''' Segment-to-segment intersection: it intersects the two infinite lines, then tests
    ''' whether the point lies within segment A and within segment B.
    ''' </summary>
    Public Shared Sub GetIntersection(ByVal ptA1() As Double, ByVal ptA2() As Double, ByVal ptB1() As Double, ByVal ptB2() As Double, ByRef p3() As Double, Optional ByRef AtInsideA As Boolean = False, Optional ByRef AtInsideB As Boolean = False)
        ' Any runtime error jumps to the next statement, so a bad input can leave p3 or the
        ' flags as they were.
        On Error Resume Next
        Dim l, d1, d2 As Double
        Dim k1, k2 As Object
        ' Each slope is rise over run, with 1.0E-20 added to the run, so a vertical segment
        ' gets a very large finite slope instead of a division by zero.
        k1 = (ptA2(1) - ptA1(1)) / (ptA2(0) - ptA1(0) + 1.0E-20)
        k2 = (ptB2(1) - ptB1(1)) / (ptB2(0) - ptB1(0) + 1.0E-20)
        p3 = Cross.GetIntersection(ptA1, k1, ptB1, k2)
        '=================================
        'Check AtInsideA
        d1 = Math.Pow(Math.Pow(p3(0) - ptA1(0), 2) + Math.Pow(p3(1) - ptA1(1), 2), 0.5)
        d2 = Math.Pow(Math.Pow(p3(0) - ptA2(0), 2) + Math.Pow(p3(1) - ptA2(1), 2), 0.5)
        l = Math.Pow(Math.Pow(ptA1(0) - ptA2(0), 2) + Math.Pow(ptA1(1) - ptA2(1), 2), 0.5)
        ' By the triangle inequality, d1 + d2 equals the length only when the point lies
        ' between the endpoints. Example: A1=(0,0), A2=(4,0), p3=(1,0) gives 1 + 3 = 4. Each
        ' flag is set to the result of its own test, True or False.
        AtInsideA = Math.Abs(d1 + d2 - l) < 0.0000001
        '=================================
        'Check AtInsideB
        d1 = Math.Pow(Math.Pow(p3(0) - ptB1(0), 2) + Math.Pow(p3(1) - ptB1(1), 2), 0.5)
        d2 = Math.Pow(Math.Pow(p3(0) - ptB2(0), 2) + Math.Pow(p3(1) - ptB2(1), 2), 0.5)
        l = Math.Pow(Math.Pow(ptB1(0) - ptB2(0), 2) + Math.Pow(ptB1(1) - ptB2(1), 2), 0.5)
        AtInsideB = Math.Abs(d1 + d2 - l) < 0.0000001

    End Sub
    ''' <summary>
    ''' Uses the same distance-sum test with a tolerance of 1e-6, which is looser than the 1e-7
    ''' used in the segment version.
    ''' </summary>
    Public Shared Function PointAtLine(ByVal Pt() As Double, ByVal Line As Line) As Boolean
        Dim d1 As Double = Maths.Geometry.Distance(Pt, Line.Pt1)
        Dim d2 As Double = Maths.Geometry.Distance(Pt, Line.Pt2)
        Dim l As Double = Line.Length
        Dim flg As Boolean = False
        If Math.Abs(d1 + d2 - l) < 0.000001 Then
            flg = True
        End If
        Return flg
    End Function
    ''' <summary>
    ''' Returns the crossing of the infinite lines through the two point pairs, with no check
    ''' that it lies on either segment.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal pA1() As Double, ByVal pA2() As Double, ByVal pB1() As Double, ByVal pB2() As Double) As Double()
        Dim kA, kB As Double
        kA = (pA2(1) - pA1(1)) / (pA2(0) - pA1(0) + 1.0E-20)
        kB = (pB2(1) - pB1(1)) / (pB2(0) - pB1(0) + 1.0E-20)
        GetIntersection = GetIntersection(pA1, kA, pB1, kB)
    End Function
    Public Shared Function GetIntersection(ByVal Line1 As Entity.Line, ByVal Line2 As Entity.Line) As Double()
        Return GetIntersection(Line1.Pt1, Line1.Slope, Line2.Pt1, Line2.Slope)
    End Function
    ''' <summary>
    ''' Builds a Line through Point with slope K and returns its first crossing with the
    ''' polyline. Or evaluates both null checks, which is harmless here.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal Point() As Double, ByVal K As Double, ByVal Pline1 As Pline) As Double()
        If Point Is Nothing Or Pline1 Is Nothing Then
            Return Nothing
        End If
        Dim lineA As New Entity.Line
        ' Atan gives the direction angle, so the second point lies 10 units along the slope. A
        ' truly vertical direction is only approached as K grows.
        Dim A As Double = System.Math.Atan(K)
        ' Clone keeps lineA from sharing the caller's array.
        lineA.Pt1 = Point.Clone
        lineA.Pt2(0) = lineA.Pt1(0) + 10.0 * System.Math.Cos(A)
        lineA.Pt2(1) = lineA.Pt1(1) + 10.0 * System.Math.Sin(A)
        ' Both endpoints are then recomputed by Maths.Geometry.PointAtLine with -100, each
        ' from its own end toward the opposite end, before the polyline search.
        lineA.Pt1 = Maths.Geometry.PointAtLine(-100, lineA.Pt1, lineA.Pt2)
        lineA.Pt2 = Maths.Geometry.PointAtLine(-100, lineA.Pt2, lineA.Pt1)
        Return Entity.Cross.GetIntersection(lineA, Pline1)
    End Function
    ''' <summary>
    ''' Returns the first crossing of Line1 with the polyline in vertex order, or Nothing. A
    ''' candidate segment is one whose two vertices fall on different sides of Line1 according
    ''' to PointDir.AtLeft.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal Line1 As Entity.Line, ByVal Pline1 As Pline) As Double()
        If Line1 Is Nothing Or Pline1 Is Nothing Then
            Return Nothing
        End If
        If Pline1.Pts Is Nothing Then
            Return Nothing
        End If
        If Pline1.Pts.Count = 0 Then
            Return Nothing
        End If
        '---------------------
        Dim Pt1(2), Pt2(2), Pt3() As Double
        Dim AtLeft0, AtLeft1 As Boolean
        Dim Ln, Ld1 As Double
        Dim tmpLine As New Entity.Line
        Dim tmpPt() As Double = Nothing
        Pt3 = Nothing
        Ld1 = Line1.Length
        ' A polyline with a single vertex skips this loop and goes straight to the endpoint
        ' checks.
        For n = 1 To Pline1.Pts.Count - 1
            Pt1 = Pline1.Pts(n - 1).Pt.Clone
            Pt2 = Pline1.Pts(n).Pt.Clone
            AtLeft0 = PointDir.AtLeft(Pt1, Line1)
            AtLeft1 = PointDir.AtLeft(Pt2, Line1)
            If (AtLeft0 And (Not AtLeft1)) Or ((Not AtLeft0) And (AtLeft1)) Then
                tmpLine.Pt1 = Pt1
                tmpLine.Pt2 = Pt2
                tmpPt = Entity.Cross.GetIntersection(Line1, tmpLine)
                ' Ln is how far the distance sum from Line1's ends to the crossing strays from
                ' Line1's length. It is near zero only when the crossing lies on Line1 between
                ' its endpoints.
                Ln = Math.Abs(Ld1 - Maths.Geometry.Distance(Line1.Pt1, tmpPt) - Maths.Geometry.Distance(Line1.Pt2, tmpPt))
                If Ln < 0.0001 Then
                    Pt3 = tmpPt
                    Exit For
                End If
            End If
        Next
        ' With no proper crossing, touching cases are tried in a fixed order: the polyline's
        ' first vertex on Line1, then its last vertex, then Line1's start on the polyline,
        ' then Line1's end. The first match within 1e-4 wins.
        If (Pt3 Is Nothing) Then
            'Check Pline端点
            Pt1 = Pline1.Pts(0).Pt.Clone
            ' The last vertex is indexed with PtNum rather than Pts.Count.
            Pt2 = Pline1.Pts(Pline1.PtNum - 1).Pt.Clone
            If Line1.Distance(Pt1) < 0.0001 Then
                Pt3 = New Double(2) {}
                Pt3 = Pt1.Clone
            ElseIf Line1.Distance(Pt2) < 0.0001 Then
                Pt3 = New Double(2) {}
                Pt3 = Pt2.Clone
                'Check 起止点
            ElseIf Pline.Distance(Line1.Pt1, Pline1) < 0.0001 Then
                Pt3 = New Double(2) {}
                Pt3 = Line1.Pt1.Clone
            ElseIf Pline.Distance(Line1.Pt2, Pline1) < 0.0001 Then
                Pt3 = New Double(2) {}
                Pt3 = Line1.Pt2.Clone
            End If
        End If
        Return Pt3
    End Function
    ''' <summary>
    ''' Collects every crossing of Line1 with the polyline's segments, in vertex order, using
    ''' the same side-change and on-Line1 tests. It has no endpoint fallback. Valid inputs with
    ''' no crossing return an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetIntersectionPts(ByVal Line1 As Entity.Line, ByVal Pline1 As Pline) As List(Of Point)

        If Line1 Is Nothing Or Pline1 Is Nothing Then
            Return Nothing
        End If
        If Pline1.Pts Is Nothing Then
            Return Nothing
        End If
        If Pline1.Pts.Count = 0 Then
            Return Nothing
        End If
        '---------------------
        Dim Pt1(2), Pt2(2), Pt3() As Double
        Dim AtLeft0, AtLeft1 As Boolean
        Dim ld1 As Double
        Dim tmpLine As New Entity.Line
        Dim pointList As New List(Of Point)
        Dim tmpPt As Point = Nothing
        Pt3 = Nothing
        ld1 = Line1.Length
        For n = 1 To Pline1.Pts.Count - 1
            Pt1 = Pline1.Pts(n - 1).Pt.Clone
            Pt2 = Pline1.Pts(n).Pt.Clone
            AtLeft0 = PointDir.AtLeft(Pt1, Line1)
            AtLeft1 = PointDir.AtLeft(Pt2, Line1)
            If (AtLeft0 And (Not AtLeft1)) Or ((Not AtLeft0) And (AtLeft1)) Then
                tmpLine.Pt1 = Pt1
                tmpLine.Pt2 = Pt2
                Pt3 = Entity.Cross.GetIntersection(Line1, tmpLine)
                If Math.Abs(ld1 - Maths.Geometry.Distance(Line1.Pt1, Pt3) - Maths.Geometry.Distance(Line1.Pt2, Pt3)) < 0.0001 Then
                    ' A new Point is made for each hit so the list entries do not share
                    ' storage. Only x and y are copied.
                    tmpPt = New Point
                    tmpPt.Pt(0) = Pt3(0)
                    tmpPt.Pt(1) = Pt3(1)
                    pointList.Add(tmpPt)
                End If
            End If
        Next
        Return pointList
    End Function
    ''' <summary>
    ''' Wraps the two points in a Line and delegates to the Line-versus-polyline search.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal PtI() As Double, ByVal PtJ() As Double, ByVal Pline1 As Pline) As Double()
        On Error Resume Next
        Dim tL As New Entity.Line
        tL.Pt1 = PtI
        tL.Pt2 = PtJ
        Return Entity.Cross.GetIntersection(tL, Pline1)
    End Function
    ''' <summary>
    ''' Argument-swapped form of the Line-versus-polyline search.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal PLine1 As Pline, ByVal line1 As Entity.Line) As Double()
        On Error Resume Next
        Dim pt() As Double = Nothing
        pt = Entity.Cross.GetIntersection(line1, PLine1)
        Return pt
    End Function
    ''' <summary>
    ''' Tests every segment of PLine1 against every segment of PLine2 and returns the first
    ''' proper crossing found. The outer loop runs over PLine1 and the inner loop over PLine2.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal PLine1 As Pline, ByVal PLine2 As Pline) As Double()
        On Error Resume Next
        Dim i1, i2 As Integer
        Dim ptA1(2), ptA2(2), ptB1(2), ptB2(2), aPt() As Double
        Dim atLeftA1, atLeftA2, atLeftB1, atLeftB2 As Boolean
        Dim bFlg As Boolean
        aPt = Nothing
        bFlg = False
        For i1 = 1 To PLine1.PtNum - 1
            ptA1 = PLine1.Pts(i1 - 1).Pt.Clone
            ptA2 = PLine1.Pts(i1).Pt.Clone
            For i2 = 1 To PLine2.PtNum - 1
                ptB1 = PLine2.Pts(i2 - 1).Pt.Clone
                ptB2 = PLine2.Pts(i2).Pt.Clone
                atLeftA1 = PointDir.AtLeft(ptB1, ptA1, ptA2)
                atLeftA2 = PointDir.AtLeft(ptB2, ptA1, ptA2)
                atLeftB1 = PointDir.AtLeft(ptA1, ptB1, ptB2)
                atLeftB2 = PointDir.AtLeft(ptA2, ptB1, ptB2)
                ' A proper crossing needs a double straddle: B's endpoints must lie on
                ' opposite sides of A's line, and A's endpoints on opposite sides of B's line.
                If ((atLeftA1 And (Not atLeftA2)) Or ((Not atLeftA1) And (atLeftA2))) And ((atLeftB1 And (Not atLeftB2)) Or ((Not atLeftB1) And (atLeftB2))) Then
                    ' Because both straddle tests passed, the crossing of the infinite lines
                    ' lies on both segments.
                    aPt = Entity.Cross.GetIntersection(ptB1, ptB2, ptA1, ptA2)
                    Return aPt
                End If
            Next
        Next
        ' When no segments cross, each polyline's first and then last vertex is checked
        ' against the other polyline within 1e-4. PLine1's vertices are checked first.
        If aPt Is Nothing Then
            'Check Pline端点
            ptA1 = PLine1.Pts(0).Pt.Clone
            ptA2 = PLine1.Pts(PLine1.PtNum - 1).Pt.Clone
            ptB1 = PLine2.Pts(0).Pt.Clone
            ptB2 = PLine2.Pts(PLine2.PtNum - 1).Pt.Clone
            '					PLine2
            If Pline.Distance(ptA1, PLine2) < 0.0001 Then
                aPt = New Double(2) {}
                aPt = ptA1.Clone
            ElseIf Pline.Distance(ptA2, PLine2) < 0.0001 Then
                aPt = New Double(2) {}
                aPt = ptA2.Clone
                '					PLine1
            ElseIf Pline.Distance(ptB1, PLine1) < 0.0001 Then
                aPt = New Double(2) {}
                aPt = ptB1.Clone
            ElseIf Pline.Distance(ptB2, PLine1) < 0.0001 Then
                aPt = New Double(2) {}
                aPt = ptB2.Clone
            End If
        End If
        Return aPt
    End Function
    ''' <summary>
    ''' Finds the first crossing and a later distinct crossing of the two polylines. It walks
    ''' PLine2's segments in the outer loop and PLine1's in the inner loop. FirstNum and LastNum
    ''' are indexes of PLine2 segments. Empty or missing input returns at once and leaves every
    ''' ByRef output as the caller passed it.
    ''' </summary>
    Public Shared Sub GetIntersection(ByVal PLine1 As Pline, ByVal PLine2 As Pline, ByRef FirstPt() As Double, ByRef LastPt() As Double, Optional ByRef FirstNum As Integer = -1, Optional ByRef LastNum As Integer = -1)
        If (PLine1 Is Nothing OrElse PLine1.Pts Is Nothing OrElse PLine1.Pts.Count = 0) Or (PLine2 Is Nothing OrElse PLine2.Pts Is Nothing OrElse PLine2.Pts.Count = 0) Then
            Exit Sub
        End If
        On Error Resume Next
        Dim iNum, jNum, count As Integer
        Dim v0(2), w0(2) As Double
        Dim atLeftV0, atLeftW0 As Boolean
        Dim a0(2), b0(2) As Double
        Dim atLeftA0, atLeftB0 As Boolean
        Dim ln1, ln0, lnV1, lnW1 As Double
        Dim lnV0(), lnW0() As Double
        Dim IFlg As Boolean = False
        count = 0
        Dim pt() As Double = Nothing
        For iNum = 1 To PLine2.PtNum - 1
            v0 = PLine2.Pts(iNum - 1).Pt.Clone
            w0 = PLine2.Pts(iNum).Pt.Clone
            ' lnV0 and lnW0 are end points derived from the segment with PointAtLine(-0.001,
            ' ...). They are used only in the side tests below.
            lnV0 = Maths.Geometry.PointAtLine(-0.001, v0, w0)
            lnW0 = Maths.Geometry.PointAtLine(-0.001, w0, v0)

            ' Segments shorter than 1e-4 are skipped, since their direction is not meaningful.
            If Maths.Geometry.Distance(v0, w0) > 0.0001 Then
                For jNum = 1 To PLine1.PtNum - 1
                    a0 = PLine1.Pts(jNum - 1).Pt.Clone
                    b0 = PLine1.Pts(jNum).Pt.Clone

                    lnV1 = Maths.Geometry.Distance(a0, v0)
                    lnW1 = Maths.Geometry.Distance(b0, v0)
                    ln0 = Maths.Geometry.Distance(a0, w0)
                    ln1 = Maths.Geometry.Distance(b0, w0)

                    atLeftV0 = PointDir.AtLeft(lnV0, a0, b0)
                    atLeftW0 = PointDir.AtLeft(lnW0, a0, b0)
                    atLeftA0 = PointDir.AtLeft(a0, lnV0, lnW0)
                    atLeftB0 = PointDir.AtLeft(b0, lnV0, lnW0)
                    pt = Nothing
                    ' A PLine1 vertex within 1e-4 of v0 or w0 counts as a hit at that PLine2
                    ' vertex, before any side test is made.
                    If lnV1 < 0.0001 Or lnW1 < 0.0001 Then
                        pt = v0
                    ElseIf ln0 < 0.0001 Or ln1 < 0.0001 Then
                        pt = w0
                    ElseIf ((atLeftV0 And (Not atLeftW0)) _
                       Or ((Not atLeftV0) And atLeftW0)) _
                       And ((atLeftA0 And (Not atLeftB0)) _
                       Or ((Not atLeftA0) And atLeftB0)) Then
                        pt = Entity.Cross.GetIntersection(v0, w0, a0, b0)
                    End If
                    If Not pt Is Nothing Then
                        ' The first hit sets FirstPt. A later hit within 1e-5 of FirstPt only
                        ' raises count, so repeated touches at one point are ignored.
                        If count = 0 Then
                            FirstPt = pt.Clone
                            FirstNum = iNum - 1
                        Else
                            If Maths.Geometry.Distance(pt, FirstPt) > 0.00001 Then
                                LastPt = pt.Clone
                                LastNum = iNum - 1
                                ' Exit For leaves only the inner loop. Later PLine2 segments
                                ' can therefore overwrite LastPt and LastNum, so the kept
                                ' values come from the last PLine2 segment that yielded a
                                ' point distinct from FirstPt.
                                Exit For
                            End If
                        End If
                        count += 1
                    End If
                Next
            End If
        Next
    End Sub
End Class
