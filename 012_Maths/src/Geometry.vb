''' <summary>
''' Plane geometry on Double arrays holding x, y (and z): distances, points along and beside a
''' line, direction angles in radians from 0 to 2π, straight-line interpolation and line crossings.
''' Distances and points along a line use every coordinate both points have; sides and angles use
''' x and y only. Left is counter-clockwise from the direction Pt1 toward Pt2.
''' </summary>
Public Class Geometry

    Public Shared Function Distance(ByVal Pt1() As Double, ByVal Pt2() As Double) As Double
        Dim S As Double = 0
        For i As Integer = 0 To Math.Min(UBound(Pt1), UBound(Pt2))
            S += (Pt2(i) - Pt1(i)) ^ 2
        Next
        Return Math.Sqrt(S)
    End Function

    ''' <summary>Perpendicular distance from Pt to the unbounded line through LinePt1 and LinePt2.</summary>
    Public Shared Function Distance(ByVal Pt() As Double, ByVal LinePt1() As Double, ByVal LinePt2() As Double) As Double
        Return DistanceToLine(LinePt1, LinePt2, Pt)
    End Function

    ''' <summary>
    ''' Distance from Pt to the segment LinePt1-LinePt2, as Line.AbsolutDistanece gives it: the
    ''' perpendicular when its foot lies on the segment, else the distance to the nearer end.
    ''' </summary>
    Public Shared Function AbsolutDistanece(ByVal Pt() As Double, ByVal LinePt1() As Double, ByVal LinePt2() As Double) As Double
        Dim C As Double = Distance(LinePt1, LinePt2)
        If C < 0.0000000000001 Then Return Distance(Pt, LinePt1)
        Dim T As Double = 0
        For i As Integer = 0 To Math.Min(UBound(Pt), Math.Min(UBound(LinePt1), UBound(LinePt2)))
            T += (Pt(i) - LinePt1(i)) * (LinePt2(i) - LinePt1(i))
        Next
        T /= C * C
        If T < 0 Or T > 1 Then Return Math.Min(Distance(Pt, LinePt1), Distance(Pt, LinePt2))
        Return DistanceToLine(LinePt1, LinePt2, Pt)
    End Function

    ''' <summary>Perpendicular distance from Pt to the unbounded line through LinePt1 and LinePt2, in space.</summary>
    Public Shared Function DistanceToLine(ByVal LinePt1() As Double, ByVal LinePt2() As Double, ByVal Pt() As Double) As Double
        Dim C As Double = Distance(LinePt1, LinePt2)
        Dim A As Double = Distance(LinePt1, Pt)
        If C < 0.0000000000001 Then Return A
        Dim T As Double = 0
        For i As Integer = 0 To Math.Min(UBound(Pt), Math.Min(UBound(LinePt1), UBound(LinePt2)))
            T += (Pt(i) - LinePt1(i)) * (LinePt2(i) - LinePt1(i))
        Next
        T /= C
        Return Math.Sqrt(Math.Abs(A * A - T * T))
    End Function

    ''' <summary>
    ''' The point at distance D from Pt1 along the line toward Pt2; a negative D lies on the far
    ''' side of Pt1.
    ''' </summary>
    Public Shared Function PointAtLine(ByVal D As Double, ByVal Pt1() As Double, ByVal Pt2() As Double) As Double()
        Dim Pt() As Double = Pt1.Clone
        Dim L As Double = Distance(Pt1, Pt2)
        If L = 0 Then Return Pt
        For i As Integer = 0 To Math.Min(UBound(Pt1), UBound(Pt2))
            Pt(i) = Pt1(i) + (Pt2(i) - Pt1(i)) * D / L
        Next
        Return Pt
    End Function

    ''' <summary>The point D from Pt2, square to Pt1-Pt2, on the left of the direction Pt1 toward Pt2.</summary>
    Public Shared Function LeftPoint(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal D As Double) As Double()
        Dim Pt() As Double = Pt2.Clone
        If Pt1(0) = Pt2(0) And Pt1(1) = Pt2(1) Then Return Pt
        Dim A As Double = Angle(Pt1, Pt2)
        Pt(0) = Pt2(0) - D * Math.Sin(A)
        Pt(1) = Pt2(1) + D * Math.Cos(A)
        Return Pt
    End Function

    Public Shared Function RightPoint(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal D As Double) As Double()
        Return LeftPoint(Pt1, Pt2, -D)
    End Function

    ''' <summary>Signed side: a positive D goes to the left, a negative D to the right.</summary>
    Public Shared Function SidePoint(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal D As Double) As Double()
        If D < 0 Then Return RightPoint(Pt1, Pt2, -D)
        Return LeftPoint(Pt1, Pt2, D)
    End Function

    ''' <summary>Direction of the vector (Dx, Dy) from the x axis, from 0 up to 2π.</summary>
    Public Shared Function Angle(ByVal Dx As Double, ByVal Dy As Double) As Double
        Dim A As Double = Math.Atan2(Dy, Dx)
        If A < 0 Then A += 2 * Math.PI
        Return A
    End Function

    Public Shared Function Angle(ByVal Pt1() As Double, ByVal Pt2() As Double) As Double
        Return Angle(Pt2(0) - Pt1(0), Pt2(1) - Pt1(1))
    End Function

    ''' <summary>Y at Xk on the straight line through (X1, Y1) and (X2, Y2), also beyond them.</summary>
    Public Shared Function MidValue(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Xk As Double) As Double
        If X1 = X2 Then Return Y1
        Return Y1 + (Y2 - Y1) * (Xk - X1) / (X2 - X1)
    End Function

    ''' <summary>
    ''' Y at Xk on the polyline through (Xi, Yi), Xi ascending; before the first or after the last
    ''' point the end segment is extended.
    ''' </summary>
    Public Shared Function MidValue(ByVal Xi() As Double, ByVal Yi() As Double, ByVal Xk As Double) As Double
        If Xi Is Nothing OrElse Yi Is Nothing Then Return 0
        Dim N As Integer = Math.Min(UBound(Xi), UBound(Yi))
        If N < 0 Then Return 0
        If N = 0 Then Return Yi(0)
        Dim i As Integer = 0
        Do While i < N - 1 AndAlso Xk > Xi(i + 1)
            i += 1
        Loop
        Return MidValue(Xi(i), Yi(i), Xi(i + 1), Yi(i + 1), Xk)
    End Function

    ''' <summary>
    ''' Crossing of the line through P1 with slope K1 and the line through P2 with slope K2, worked
    ''' as Entity.Cross.GetIntersection does; z of the result is 0.
    ''' </summary>
    Public Shared Function GetIntersection(ByVal P1() As Double, ByVal K1 As Double, ByVal P2() As Double, ByVal K2 As Double) As Double()
        Dim P(2) As Double
        Dim B1 As Double = P1(1) - K1 * P1(0)
        Dim B2 As Double = P2(1) - K2 * P2(0)
        If Math.Abs(K1) < 0.0000000001 Then
            P(1) = P1(1)
            P(0) = (P(1) - P2(1)) / (K2 + 1.0E-20) + P2(0)
        ElseIf Math.Abs(K2) < 0.0000000001 Then
            P(1) = P2(1)
            P(0) = (P(1) - P1(1)) / (K1 + 1.0E-20) + P1(0)
        Else
            P(0) = (B1 - B2) / (K2 - K1 + 1.0E-20)
            If Math.Abs(K1) > Math.Abs(K2) Then P(1) = K2 * P(0) + B2 Else P(1) = K1 * P(0) + B1
        End If
        Return P
    End Function

    ''' <summary>
    ''' Centre of the fillet of radius R at corner MidPt between the arms toward LeftPt and
    ''' RightPt: on the bisector, R / sin(half the corner angle) from the corner.
    ''' </summary>
    Public Shared Function GetArcMidPt(ByVal LeftPt() As Double, ByVal MidPt() As Double, ByVal RightPt() As Double, ByVal R As Double) As Double()
        Dim A1 As Double = Angle(MidPt, LeftPt)
        Dim A2 As Double = Angle(MidPt, RightPt)
        Dim Half As Double = (A2 - A1) / 2
        Dim Center() As Double = MidPt.Clone
        Dim L As Double = R / Math.Abs(Math.Sin(Half))
        Center(0) = MidPt(0) + L * Math.Cos(A1 + Half) * Math.Sign(Math.Cos(Half))
        Center(1) = MidPt(1) + L * Math.Sin(A1 + Half) * Math.Sign(Math.Cos(Half))
        Return Center
    End Function

    ''' <summary>True when the ranges A1..A2 and B1..B2 overlap over some length.</summary>
    Public Shared Function BeMixed(ByVal A1 As Double, ByVal A2 As Double, ByVal B1 As Double, ByVal B2 As Double) As Boolean
        Return Math.Max(Math.Min(A1, A2), Math.Min(B1, B2)) < Math.Min(Math.Max(A1, A2), Math.Max(B1, B2))
    End Function

End Class
