''' <summary>
''' Provides 3D geometry on three-element Double arrays holding x, y and z: angles at a vertex,
''' plane coefficients through three points, a line-plane crossing, an in-place linear solver and
''' local axis matrices. PointAtLineAndPlane chains the others. ChangeSpacePlane supplies one plane,
''' two more planes through the line are stacked with it into a 3x4 augmented matrix, and
''' GetLinearEquation reduces that matrix so its last column holds the point. Distances and points
''' along lines come from the Geometry class.
''' </summary>
Public Class Space3d

    ''' <summary>
    ''' PtA is taken along the line through PtI and PtN at length LiA + LiB, and the result in
    ''' radians is 2 * atan(LL / HH) about the midpoint of PtA and PtJ. If PtA lands on the
    ''' extension past PtN, then for I = (0,0,0), N = (1,0,0), J = (1,1,0): A = (2,0,0), midpoint
    ''' (1.5,0.5,0), HH = LL = 0.7071, giving pi/2. HH = 0 makes the ratio infinite and the result
    ''' pi.
    ''' </summary>
    Public Shared Function GetDeflectionAngle3D(ByVal PtI() As Double, ByVal PtN() As Double, ByVal PtJ() As Double) As Double
        Dim PtA(), LiA, [LiB], HH, LL As Double
        Dim PtNC() As Double
        LiA = Geometry.Distance(PtI, PtN)
        [LiB] = Geometry.Distance(PtN, PtJ)
        PtA = Geometry.PointAtLine(LiA + [LiB], PtI, PtN)
        ReDim PtNC(2)
        PtNC(0) = (PtJ(0) + PtA(0)) / 2.0
        PtNC(1) = (PtJ(1) + PtA(1)) / 2.0
        PtNC(2) = (PtJ(2) + PtA(2)) / 2.0

        HH = Geometry.Distance(PtNC, PtN)
        LL = Geometry.Distance(PtNC, PtA)
        GetDeflectionAngle3D = 2 * Math.Atan(LL / HH)
    End Function

    ''' <summary>
    ''' Both arms are measured out to the longer length LiT so PtA and PtB sit equally far from PtN,
    ''' making the triangle isosceles; for I = (1,0,0), N = origin, J = (0,2,0): A = (2,0,0), B =
    ''' (0,2,0), HH = 1.414, LL / 2 = 1.414, result pi/2.
    ''' </summary>
    Public Shared Function GetAngle3D(ByVal PtI() As Double, ByVal PtN() As Double, ByVal PtJ() As Double) As Double
        Dim PtA(), PtB(), PtC(), LiA, [LiB], HH, LL As Double
        Dim LiT As Object
        LiA = Geometry.Distance(PtI, PtN)
        [LiB] = Geometry.Distance(PtN, PtJ)
        LiT = Math.Max(LiA, [LiB])
        PtA = Geometry.PointAtLine(LiT, PtN, PtI)
        PtB = Geometry.PointAtLine(LiT, PtN, PtJ)
        ReDim PtC(2)
        PtC(0) = (PtA(0) + PtB(0)) / 2.0
        PtC(1) = (PtA(1) + PtB(1)) / 2.0
        PtC(2) = (PtA(2) + PtB(2)) / 2.0

        HH = Geometry.Distance(PtC, PtN)
        LL = Geometry.Distance(PtA, PtB)
        GetAngle3D = 2 * Math.Atan(LL / 2 / HH)
    End Function

    Public Shared Sub PointAtLineAndPlane(ByVal Pi() As Double, ByVal Pj() As Double, ByRef pK() As Double, ByVal P1() As Double, ByVal P2() As Double, ByRef P3() As Double, Optional ByRef AtInside As Boolean = False)
        Dim A1, B1, C1, D1 As Double
        Dim A2, B2, C2, D2 As Double
        Dim A3, B3, C3, D3 As Double
        Dim LL1, LL2, LL3 As Double
        Dim A(,) As Double

        ' The plane runs through Pi, Pj and pK, and the line through P1 and P2. The point is
        ' written into P3's existing elements, so P3 must already hold three.
        AtInside = False
        ChangeSpacePlane(Pi, Pj, pK, A1, B1, C1, D1)

        ' When P1 and P2 share x and y within 0.00001 the line is vertical, so P3 keeps that x and
        ' y and z is solved from the plane; 1E-20 keeps C1 = 0 from dividing by exactly zero.
        If ((Math.Abs(P1(0) - P2(0)) < 0.00001) And (Math.Abs(P1(1) - P2(1)) < 0.00001)) Then
            P3(0) = P1(0)
            P3(1) = P1(1)
            P3(2) = (-D1 - A1 * P1(0) - B1 * P1(1)) / (C1 + 1.0E-20)
        Else

            ' The line is expressed as two planes through P1 and P2: one from the x-y projection
            ' (no z term) and one from the x-z projection (no y term).
            A2 = P2(1) - P1(1)
            B2 = P1(0) - P2(0)
            C2 = 0
            D2 = -P1(0) * (P2(1) - P1(1)) + P1(1) * (P2(0) - P1(0))
            A3 = P2(2) - P1(2)
            B3 = 0
            C3 = P1(0) - P2(0)
            D3 = -P1(0) * (P2(2) - P1(2)) + P1(2) * (P2(0) - P1(0))

            ReDim A(2, 3)
            A(0, 0) = A1
            A(0, 1) = B1
            A(0, 2) = C1
            A(0, 3) = -D1
            A(1, 0) = A2
            A(1, 1) = B2
            A(1, 2) = C2
            A(1, 3) = -D2
            A(2, 0) = A3
            A(2, 1) = B3
            A(2, 2) = C3
            A(2, 3) = -D3

            ' GetLinearEquation does no pivoting, so rows are reordered to bring a nonzero x
            ' coefficient to the top and then a nonzero y coefficient to the middle.
            If (A(0, 0) = 0) And (A(1, 0) <> 0) Then
                A(0, 0) = A2
                A(0, 1) = B2
                A(0, 2) = C2
                A(0, 3) = -D2
                A(1, 0) = A1
                A(1, 1) = B1
                A(1, 2) = C1
                A(1, 3) = -D1
                A(2, 0) = A3
                A(2, 1) = B3
                A(2, 2) = C3
                A(2, 3) = -D3
                If (A(1, 1) = 0) And (A(2, 1) <> 0) Then
                    A(1, 0) = A3
                    A(1, 1) = B3
                    A(1, 2) = C3
                    A(1, 3) = -D3
                    A(2, 0) = A1
                    A(2, 1) = B1
                    A(2, 2) = C1
                    A(2, 3) = -D1
                End If
            ElseIf (A(0, 0) = 0) And (A(2, 0) <> 0) Then
                A(0, 0) = A3
                A(0, 1) = B3
                A(0, 2) = C3
                A(0, 3) = -D3
                A(1, 0) = A2
                A(1, 1) = B2
                A(1, 2) = C2
                A(1, 3) = -D2
                A(2, 0) = A1
                A(2, 1) = B1
                A(2, 2) = C1
                A(2, 3) = -D1
                If (A(1, 1) = 0) And (A(2, 1) <> 0) Then
                    A(2, 0) = A2
                    A(2, 1) = B2
                    A(2, 2) = C2
                    A(2, 3) = -D2
                    A(1, 0) = A1
                    A(1, 1) = B1
                    A(1, 2) = C1
                    A(1, 3) = -D1
                End If
            End If
            If A(0, 0) = 0 Then A(0, 0) = 0.000001
            If A(1, 1) = 0 Then A(1, 1) = 0.000001
            If A(2, 2) = 0 Then A(2, 2) = 0.000001

            GetLinearEquation(3, 4, A)
            P3(0) = A(0, 3)
            P3(1) = A(1, 3)
            P3(2) = A(2, 3)
        End If

        ' By the triangle inequality LL2 + LL3 equals LL1 only when P3 lies between P1 and P2,
        ' tested within 0.000001.
        LL1 = (((P1(0) - P2(0)) ^ 2 + (P1(1) - P2(1)) ^ 2 + (P1(2) - P2(2)) ^ 2)) ^ 0.5
        LL2 = (((P1(0) - P3(0)) ^ 2 + (P1(1) - P3(1)) ^ 2 + (P1(2) - P3(2)) ^ 2)) ^ 0.5
        LL3 = (((P3(0) - P2(0)) ^ 2 + (P3(1) - P2(1)) ^ 2 + (P3(2) - P2(2)) ^ 2)) ^ 0.5

        If Math.Abs(LL2 + LL3 - LL1) < 0.000001 Then AtInside = True

    End Sub

    ''' <summary>
    ''' Gauss-Jordan elimination in place on an N1 x N2 augmented matrix, leaving the solutions in
    ''' columns N1 to N2 - 1. Each pass clears column i below the diagonal, then column i + 1 above
    ''' it, and finally each row is divided by its pivot. For rows [2,1,5] and [1,3,10], row 1
    ''' becomes [0,2.5,7.5], row 0 becomes [2,0,2], and the last column yields x = 1 and y = 3.
    ''' </summary>
    Public Shared Sub GetLinearEquation(ByVal N1 As Integer, ByVal N2 As Integer, ByRef A(,) As Double)
        Dim i, j, k As Integer, Temp_Dbl As Double
        For i = 0 To N1 - 2
            For j = i + 1 To N1 - 1
                Temp_Dbl = A(j, i) / (A(i, i) + 1.0E-20)
                For k = 0 To N2 - 1
                    A(j, k) = A(j, k) - A(i, k) * Temp_Dbl
                Next k
            Next j
            For j = 0 To i
                Temp_Dbl = A(j, i + 1) / A(i + 1, i + 1)
                For k = i + 1 To N2 - 1
                    A(j, k) = A(j, k) - A(i + 1, k) * Temp_Dbl
                Next k
            Next j
        Next i
        For j = 0 To N1 - 1
            For k = N1 To N2 - 1
                A(j, k) = A(j, k) / (A(j, j) + 1.0E-20)
            Next k
        Next j
    End Sub

    Public Shared Sub ChangeSpacePlane(ByVal P1() As Double, ByVal P2() As Double, ByVal P3() As Double, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef D As Double)
        ' A, B and C form the cross product (P2 - P1) x (P3 - P1), the plane normal, and D makes
        ' Ax + By + Cz + D = 0 hold at P1. For the points (0,0,0), (1,0,0) and (0,1,0) this gives
        ' 0, 0, 1, 0, the plane z = 0. Collinear points give all zeros.
        A = (P2(1) - P1(1)) * (P3(2) - P1(2)) - (P3(1) - P1(1)) * (P2(2) - P1(2))
        B = (P2(2) - P1(2)) * (P3(0) - P1(0)) - (P3(2) - P1(2)) * (P2(0) - P1(0))
        C = (P2(0) - P1(0)) * (P3(1) - P1(1)) - (P3(0) - P1(0)) * (P2(1) - P1(1))
        D = -P1(0) * A - P1(1) * B - P1(2) * C
    End Sub

    Public Shared Function GetMatrix(ByVal PtI() As Double, ByVal PtJ() As Double) As Double(,)
        Dim AT As Double(,)
        Dim A, B, C As Double()
        Dim AJI, KI, KJ1, KJ2, KJ3, KJ, Ang, Hyp As Double
        Dim XK, YK, ZK As Double

        XK = PtJ(0) - PtI(0)
        YK = PtJ(1) - PtI(1)
        ZK = PtJ(2) - PtI(2)
        Dim SignX As Object = 1
        If (XK < 0) Then SignX = -1
        Dim SignY As Object = 1
        If (YK < 0) Then SignY = -1
        Dim SignZ As Object = 1
        If (ZK < 0) Then SignZ = -1

        ReDim A(2)
        A(0) = PtI(0)
        A(1) = PtJ(1)
        A(2) = PtI(2)
        AJI = Geometry.Distance(PtI, PtJ)
        KI = Geometry.Distance(PtI, A)
        KJ = Geometry.Distance(PtJ, A)

        ReDim B(2)
        ReDim C(2)
        B(0) = PtJ(0)
        B(1) = PtI(1)
        B(2) = PtJ(2)
        C(0) = PtI(0)
        C(1) = PtI(1)
        C(2) = PtJ(2)
        KJ1 = Geometry.Distance(C, B)
        KJ2 = Geometry.Distance(PtI, B)
        KJ3 = Geometry.Distance(PtI, C)

        If Math.Abs(KJ2) < 0.000001 Then
            'nothing
        ElseIf Math.Abs(KJ1) < 0.000001 Then
            'nothing
        ElseIf Math.Abs(KJ3) < 0.000001 Then
            'nothing
        Else
            Ang = Math.Atan(KJ1 / KJ3)
            Hyp = KJ2 / Math.Sin(Ang)
        End If

        ReDim AT(2, 2)
        Return AT
    End Function

    Public Shared Function GetMatrix(ByVal PtI() As Double, ByVal PtJ() As Double, ByVal PtK() As Double) As Double(,)
        Dim PK(2, 2) As Double
        Dim XJX, YJY, ZJZ, XKX, YKY, ZKZ, XKY, YKX, ZKY, LL, LL2, A, B, C, D, a1, b1, c1 As Double


        ' Row 0 is the unit vector from PtI to PtJ. Row 1 is (A, B, C) divided by its length,
        ' where A, B and C are the x, y and z parts of (PtK - PtI) x (PtK - PtJ).
        ' Row 2 is PtK - PtI with its component along row 0 removed, then normalised.
        LL = Geometry.Distance(PtI, PtJ)
        XJX = (PtJ(0) - PtI(0)) / LL
        YJY = (PtJ(1) - PtI(1)) / LL
        ZJZ = (PtJ(2) - PtI(2)) / LL

        A = ((PtK(1) - PtI(1)) * (PtK(2) - PtJ(2))) - ((PtK(2) - PtI(2)) * (PtK(1) - PtJ(1)))
        B = ((PtK(2) - PtI(2)) * (PtK(0) - PtJ(0))) - ((PtK(0) - PtI(0)) * (PtK(2) - PtJ(2)))
        C = ((PtK(0) - PtI(0)) * (PtK(1) - PtJ(1))) - ((PtK(1) - PtI(1)) * (PtK(0) - PtJ(0)))

        D = (((A) ^ 2 + (B) ^ 2 + (C) ^ 2)) ^ 0.5
        XKX = A / D
        YKY = B / D
        ZKZ = C / D
        ' For I = (0,0,0), J = (2,0,0), K = (1,3,0) the rows come out (1,0,0), (0,0,1) and
        ' (0,1,0). Coincident or collinear points give a zero length and NaN entries.
        a1 = ((1 - (XJX) ^ 2) * (PtK(0) - PtI(0))) - (XJX * YJY * (PtK(1) - PtI(1))) - (XJX * ZJZ * (PtK(2) - PtI(2)))
        b1 = ((1 - (YJY) ^ 2) * (PtK(1) - PtI(1))) - (YJY * XJX * (PtK(0) - PtI(0))) - (YJY * ZJZ * (PtK(2) - PtI(2)))

        c1 = ((1 - (ZJZ) ^ 2) * (PtK(2) - PtI(2))) - (ZJZ * YJY * (PtK(1) - PtI(1))) - (ZJZ * XJX * (PtK(0) - PtI(0)))
        LL2 = (a1 ^ 2 + b1 ^ 2 + c1 ^ 2) ^ 0.5
        XKY = a1 / LL2
        YKX = b1 / LL2
        ZKY = c1 / LL2


        PK(0, 0) = XJX
        PK(0, 1) = YJY
        PK(0, 2) = ZJZ

        PK(1, 0) = XKX
        PK(1, 1) = YKY
        PK(1, 2) = ZKZ

        PK(2, 0) = XKY
        PK(2, 1) = YKX
        PK(2, 2) = ZKY

        Return PK

    End Function

End Class
