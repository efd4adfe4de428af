''' <summary>
''' Emulate to CAD entity ARC 
''' </summary>
Public Class ARC

    ''' <summary>
    ''' Radius ARC
    ''' </summary>
    Public Property Radius As Double

    ''' <summary>
    ''' Goc dau
    ''' </summary>
    Public Property StartAngle As Double

    ''' <summary>
    ''' Goc cuoi
    ''' </summary>
    Public Property EndAngle As Double

    ''' <summary>
    ''' Chieu dai
    ''' </summary>
    Public ReadOnly Property Length As Double
        Get
            ' Angles are in radians, so this is the arc length only while EndAngle is not below
            ' StartAngle. For example, Radius 2, StartAngle 0 and EndAngle π/2 give π ≈ 3.14. A
            ' reversed pair gives a negative value; GetPLine adds a full turn before it reads
            ' Length.
            Length = (EndAngle - StartAngle) * Me.Radius
        End Get
    End Property

    ''' <summary>
    ''' Tam
    ''' </summary>
    Public Property Center() As Double() = New Double(2) {}

    ''' <summary>
    ''' Layer, LineType and LineTypeScale take no part in the geometry here; Copy carries them over
    ''' unchanged.
    ''' </summary>
    Public Property Layer As String
    Public Property LineType As String
    Public Property LineTypeScale As String

    ''' <summary>
    ''' Toa do diem dau
    ''' </summary>
    Public ReadOnly Property StartPt() As Double()
        Get
            ' The point is recomputed from Center, Radius and StartAngle on every read, so each
            ' read returns a new array and editing it does not move the arc.
            Return GetStartPt()
        End Get
    End Property

    ''' <summary>
    ''' Toa do diem cuoi
    ''' </summary>
    Public ReadOnly Property EndPt() As Double()
        Get
            ' Works the same as StartPt but uses EndAngle.
            Return GetEndPt()
        End Get
    End Property

    ''' <summary>
    ''' Toa do diem dau
    ''' </summary>
    Private Function GetStartPt() As Double()
        ' The array has three elements to match Center, but only X and Y are set; Z stays 0
        ' whatever Center(2) holds.
        Dim Pt = New Double(2) {}
        Pt(0) = Me.Center(0) + Me.Radius * Math.Cos(Me.StartAngle)
        Pt(1) = Me.Center(1) + Me.Radius * Math.Sin(Me.StartAngle)
        Return Pt
    End Function

    ''' <summary>
    ''' Toa do diem cuoi
    ''' </summary>
    Private Function GetEndPt() As Double()
        Dim Pt = New Double(2) {}
        Pt(0) = Me.Center(0) + Me.Radius * Math.Cos(Me.EndAngle)
        Pt(1) = Me.Center(1) + Me.Radius * Math.Sin(Me.EndAngle)
        Return Pt
    End Function


    ''' <summary>
    ''' Toa do diem giua cung
    ''' </summary>
    Private Function GetMidArcPt() As Double()
        Dim Pt = New Double(2) {}
        ' This is the plain average of the two angles, e.g. 0 and π/2 give π/4, which is the arc's
        ' middle while EndAngle is not below StartAngle.
        Dim Wi = (Me.StartAngle + Me.EndAngle) / 2
        Pt(0) = Me.Center(0) + Me.Radius * Math.Cos(Wi)
        Pt(1) = Me.Center(1) + Me.Radius * Math.Sin(Wi)
        Return Pt
    End Function

    ''' <summary>
    ''' Sao chep ARC
    ''' </summary>
    Public Function Copy() As ARC
        Dim pArcid = New ARC()
        ' Center is cloned so the copy and the original never share one array; the string
        ' properties are immutable and can be assigned directly.
        pArcid.Center = CType(Me.Center.Clone(), Double())
        pArcid.StartAngle = Me.StartAngle
        pArcid.EndAngle = Me.EndAngle
        pArcid.Radius = Me.Radius
        pArcid.Layer = Me.Layer
        pArcid.LineType = Me.LineType
        pArcid.LineTypeScale = Me.LineTypeScale
        Return pArcid
    End Function

    ''' <summary>
    ''' Chuyen ARC thanh doi tuong Polyline
    ''' </summary>
    ''' <returns>Polyline</returns>
    Public Function GetPLine(Optional D As Double = 0.1) As Pline
        ' 8·Math.Atan(1) is 2π, so a reversed angle pair becomes a positive sweep. EndAngle is
        ' written back on this instance, so Length, EndPt and later calls all see the new value.
        If Me.EndAngle < Me.StartAngle Then
            Me.EndAngle = Me.EndAngle + 8 * Math.Atan(1)
        End If

        ' D is the wanted spacing along the arc. For example, Radius 10 over a quarter turn gives
        ' Length ≈ 15.708, so D 0.1 gives NDiv 157 (Int truncates) and Dw ≈ 0.01 radians.
        Dim NDiv As Integer = System.Math.Max(1, Int(System.Math.Abs(Me.Length / D)))
        Dim Dw As Double = (Me.EndAngle - Me.StartAngle) / NDiv
        Dim Plinei As Pline = New Pline()
        Dim Wi As Double
        Dim pPointi As Point
        Dim i As Integer
        ' The loop runs NDiv + 1 times and reaches Wi = EndAngle at i = NDiv, so the point added
        ' after the loop falls on the same spot as the last one added here.
        For i = 0 To NDiv
            Wi = Me.StartAngle + Dw * i
            pPointi = New Point()
            pPointi.Pt(0) = Me.Center(0) + Me.Radius * Math.Cos(Wi)
            pPointi.Pt(1) = Me.Center(1) + Me.Radius * Math.Sin(Wi)
            Plinei.Pts.Add(pPointi)
        Next

        pPointi = New Point()
        pPointi.Pt(0) = Me.Center(0) + Me.Radius * Math.Cos(Me.EndAngle)
        pPointi.Pt(1) = Me.Center(1) + Me.Radius * Math.Sin(Me.EndAngle)
        Plinei.Pts.Add(pPointi)

        Return Plinei
    End Function

    ''' <summary>
    ''' Xac dinh tam cung tron qua 3 diem
    ''' </summary>
    ''' <param name="PL">Diem dau cung</param>
    ''' <param name="PM">Diem Giua cung</param>
    ''' <param name="PR">Diem Cuoi cung</param>
    ''' <param name="Radius">Ban kinh cung Tron</param>
    ''' <returns>Toa do diem Tam cung Tron</returns>
    Public Shared Function GetArcCenter(PL As Double(), PM As Double(),
                                        PR As Double(), Radius As Double, Ndivide As Integer) As Double()
        ' The steps below work on the triangle PL, PM, PR_, where PR_ is what
        ' Maths.Geometry.PointAtLine gives for distance PLMcos from PM towards PR, so that both
        ' legs from PM have length PLMcos.
        Dim PLMcos As Double = Maths.Geometry.Distance(PL, PM)
        Dim PR_ = New Double(2) {}
        PR_ = Maths.Geometry.PointAtLine(PLMcos, PM, PR)
        Dim PMid = New Double(2) {}
        Dim PM_ = New Double(2) {}
        ' PMid is the midpoint of the base PL–PR_, so PM–PMid lies along the bisector of the angle
        ' at PM; the centre is taken along this line at the end.
        PMid(0) = (PL(0) + PR_(0)) / 2
        PMid(1) = (PL(1) + PR_(1)) / 2
        PMid(2) = (PL(2) + PR_(2)) / 2

        Dim cbDown As Double = Maths.Geometry.Distance(PMid, PM)
        ' This is Pythagoras in the right triangle PM, PMid, PR_: from hypotenuse PLMcos and leg
        ' cbDown it gives half the base.
        Dim PMid_PR_ As Double = Math.Sqrt(PLMcos * PLMcos - cbDown * cbDown)
        ' Alpha is twice the base angle, which equals π minus the angle at PM, and so is the sweep
        ' of a circle tangent to both legs. The 1e-10 keeps the divisor above zero when the base
        ' collapses. For example, legs at a right angle give a base angle of π/4 and Alpha π/2.
        Dim Alpha As Double = 2 * Math.Atan(cbDown / (PMid_PR_ + 0.0000000001))

        ' For a circle of this Radius tangent to both legs, M is the distance from PM to the
        ' centre and H is the distance from PM to each tangent point. With Radius 1 and Alpha π/2,
        ' M ≈ 1.414 and H = 1.
        Dim M As Double = Radius / Math.Cos(Alpha / 2)
        Dim H As Double = Radius * Math.Tan(Alpha / 2)

        'Luu cac diem U0, tam, U1
        Dim U0 = New Double(2) {}
        Dim U1 = New Double(2) {}

        U0 = Maths.Geometry.PointAtLine(H, PM, PL)
        U1 = Maths.Geometry.PointAtLine(H, PM, PR)

        ' The centre lies M from PM along the bisector through PMid.
        Return Maths.Geometry.PointAtLine(M, PM, PMid)
    End Function

    ''' <summary>
    ''' Tra ve danh sach Diem chia cung
    ''' </summary>
    ''' <param name="PL">Diem dau cung</param>
    ''' <param name="PM">Diem Giua cung</param>
    ''' <param name="PR">Diem Cuoi cung</param>
    ''' <param name="Radius">Ban kinh cung Tron</param>
    ''' <param name="Ndivide"> So diem chia</param>
    ''' <param name="Center">Tam cung tron</param>
    ''' <returns>Danh sach diem chia Cung tron</returns>
    Public Shared Function DivideArcPoint(PL As Double(), PM As Double(),
                                          PR As Double(), Radius As Double, Ndivide As Integer,
                                          Optional ByRef Center As Double() = Nothing) As Point()
        ' At least six divisions are always produced. RetPts holds Ndivide + 1 points because a VB
        ' array bound is its last index, e.g. 6 gives 7 points.
        If Ndivide < 6 Then Ndivide = 6
        Dim RetPts = New Point(Ndivide) {}


        ' This repeats the construction in GetArcCenter; its Alpha, M and H are reused below.
        Dim PL_Touch As Double = Maths.Geometry.Distance(PL, PM)
        Dim PR_ As Double() = New Double(2) {}
        PR_ = Maths.Geometry.PointAtLine(PL_Touch, PM, PR)
        Dim PMid = New Double(2) {}
        Dim PM_ = New Double(2) {}
        PMid(0) = (PL(0) + PR_(0)) / 2
        PMid(1) = (PL(1) + PR_(1)) / 2
        PMid(2) = (PL(2) + PR_(2)) / 2

        Dim cbDown As Double = Maths.Geometry.Distance(PMid, PM)
        Dim PMid_PR_ As Double = Math.Sqrt(PL_Touch * PL_Touch - cbDown * cbDown)
        Dim Alpha As Double = 2 * Math.Atan(cbDown / (PMid_PR_ + 0.0000000001))


        Dim M As Double = Radius / Math.Cos(Alpha / 2)
        Dim H As Double = Radius * Math.Tan(Alpha / 2)

        'Luu cac diem U0, tam, U1
        Dim U0 = New Double(2) {}
        Dim U1 = New Double(2) {}
        ' U0 and U1 are the tangent points, H from PM along the legs towards PL and PR; they bound
        ' the chord the division runs along.
        U0 = Maths.Geometry.PointAtLine(H, PM, PL)
        U1 = Maths.Geometry.PointAtLine(H, PM, PR)

        Dim Pt0 = New Point()
        ' The first point is U0 itself, cloned so the result does not share U0's array.
        Pt0.Pt = CType(U0.Clone(), Double())
        RetPts(0) = Pt0

        ' The centre is written through the ByRef parameter so that callers get it back. It must
        ' be set before the loop, which projects every point from it.
        Center = Maths.Geometry.PointAtLine(M, PM, PMid)

        Dim i As Integer
        For i = 1 To Ndivide
            ' ti measures the angle from U0 in equal parts of Alpha; Alpha π/2 with Ndivide 6
            ' gives steps of π/12.
            Dim ti As Double = i * Alpha / Ndivide
            Dim Alpha_2 As Double = Alpha / 2 - ti
            ' The expression simplifies to Radius·sin(ti)/cos(Alpha/2 − ti), the distance from U0
            ' along the chord to where a ray from the centre at angle ti crosses it. At ti =
            ' Alpha/2 this is Radius·sin(Alpha/2), half the chord; at ti = Alpha it is
            ' 2·Radius·sin(Alpha/2), the whole chord.
            Dim sgmi As Double = (2 * Radius * Math.Sin(ti / 2) * (Math.Cos(Alpha / 2 - ti / 2) + Math.Sin(Alpha / 2 - ti / 2) * Math.Tan(Alpha_2)))
            Dim Pti = Maths.Geometry.PointAtLine(sgmi, U0, U1)

            RetPts(i) = New Point()
            ' Pushing the chord point out to Radius from Center puts it on the arc, so the points
            ' are evenly spaced in angle and the last one is U1.
            RetPts(i).Pt = Maths.Geometry.PointAtLine(Radius, Center, Pti)
        Next

        Return RetPts
    End Function

    ''' <summary>
    ''' Tra ve danh sach Diem chia cung
    ''' </summary>
    ''' <param name="PL">Diem dau cung</param>
    ''' <param name="PM">Diem Giua cung</param>
    ''' <param name="PR">Diem Cuoi cung</param>
    ''' <param name="Radius">Ban kinh cung Tron</param>
    ''' <param name="divideL">Do dai mong muon</param>
    ''' <param name="Center">Tam cung tron</param>
    ''' <returns>Danh sach diem chia Cung tron</returns>
    Public Shared Function DivideArcPoint(PL As Double(), PM As Double(),
                                          PR As Double(), Radius As Double, divideL As Double,
                                          Optional ByRef Center As Double() = Nothing) As Point()

        ' The Alpha computation is repeated here only to turn a length into a count; Center is
        ' filled by the call below.
        Dim PL_Touch As Double = Maths.Geometry.Distance(PL, PM) 'PL
        Dim PR_ = Maths.Geometry.PointAtLine(PL_Touch, PM, PR)
        Dim PMid = New Double(2) {}
        PMid(0) = (PL(0) + PR_(0)) / 2
        PMid(1) = (PL(1) + PR_(1)) / 2
        PMid(2) = (PL(2) + PR_(2)) / 2

        Dim cbDown As Double = Maths.Geometry.Distance(PMid, PM) 'PDown/2
        Dim PMid_PR_ As Double = Math.Sqrt(PL_Touch * PL_Touch - cbDown * cbDown)
        Dim Alpha As Double = 2 * Math.Atan(cbDown / (PMid_PR_ + 0.0000000001))

        ' A step below 0.001, including zero or a negative value, is replaced by 0.01.
        If divideL < 0.001 Then divideL = 0.01
        ' This is arc length over step, truncated: Alpha π/2, Radius 10 and divideL 1 give 15.7,
        ' which becomes 15.
        Dim Ndivide As Integer = Int(Alpha * Radius / divideL)
        ' VB's "/" yields a Double, so a nonzero fraction means Ndivide is odd and is raised by
        ' one, e.g. 15 becomes 16. With an even count, i = Ndivide/2 lands at ti = Alpha/2, the
        ' arc's middle.
        If Ndivide / 2 - Int(Ndivide / 2) > 0 Then Ndivide += 1

        ' Ndivide is an Integer, so this calls the count overload, which still raises counts below
        ' 6.
        Dim RetPts As Point() = DivideArcPoint(PL, PM, PR, Radius, Ndivide, Center)
        Return RetPts
    End Function

    ''' <summary>
    ''' These are the chord ends GetYFromX reads and must be set before calling it; Copy does not
    ''' carry them over.
    ''' </summary>
    Public ChordStart As Double()
    Public ChordEnd As Double()

    ''' <summary>
    ''' Lay Tung do
    ''' </summary>
    Public Function GetYFromX(ByVal Xi As Double) As Double

        Dim Pt As Double()
        ' A near-zero Radius is treated as a straight segment and Y is interpolated along the
        ' chord. Otherwise Y comes from the circle through Center and Radius, and the chord only
        ' chooses which of the two roots is used.
        If Me.Radius < 0.0001 Then
            Pt = GetLineMidPt(Xi, ChordStart, ChordEnd)
        Else
            Pt = GetMidPt(Xi, ChordStart, ChordEnd)
        End If

        ' Only Y is returned, since X is the input itself.
        Return Pt(1)

    End Function

    ''' <summary>
    ''' Tra ve Y
    ''' </summary>
    Public Shared Function GetLineMidPt(ByVal Xn As Double, ByVal LeftPt As Double(), ByVal RightPt As Double()) As Double()
        ' This is linear interpolation between the two points: Left (0,0), Right (10,5) and Xn 4
        ' give Y 2. The 1e-20 only matters when X1 − X0 is exactly zero, where it avoids a zero
        ' divisor.
        Dim Pti = New Double(2) {}
        Dim X0 As Double = LeftPt(0) : Dim Y0 As Double = LeftPt(1)
        Dim X1 As Double = RightPt(0) : Dim Y1 As Double = RightPt(1)

        'Pt1 =  Y0 + (Xn-x0)/l*(y1-y0): l=x1-x0
        Pti(0) = Xn : Pti(1) = Y0 + (Xn - X0) / (X1 - X0 + 0.00000000000000000001) * (Y1 - Y0)

        Return Pti
    End Function

    ''' <summary>
    ''' Tra Y Tim O _ bk R xD ket _ Kcach ngan hơn R 
    ''' </summary>
    Private Function GetMidPt(ByVal n0 As Double, ByVal LeftPt As Double(), ByVal RightPt As Double()) As Double()
        'Tim X theo phuong trinh x0 = xc + R*cos(Pi-BAC)

        Dim Pt1 = New Double(2) {}
        Dim Pt2 = New Double(2) {}

        'phuong trinh (x0-X)^2 + (y0-Y)^2 = R^2
        '             (x1-X)^2 + (y1-Y)^2 = R^2
        '        (x2-X)^2 + (y2-Y)^2 = R^2

        Pt1(0) = n0 : Pt2(0) = n0
        ' Solves the circle equation for the vertical line x = n0: Y = Center(1) ± sqrt(Radius² −
        ' (n0 − Center(0))²). Center (0,0), Radius 5 and n0 3 give 4 and −4. When n0 lies farther
        ' than Radius from Center(0), the root is of a negative number and yields NaN.
        Pt1(1) = (Me.Radius ^ 2 - (n0 - Me.Center(0)) ^ 2) ^ 0.5 + Me.Center(1)
        Pt2(1) = -(Me.Radius ^ 2 - (n0 - Me.Center(0)) ^ 2) ^ 0.5 + Me.Center(1)


        ' The upper root is kept unless its distance as Maths.Geometry.Distance measures it
        ' against LeftPt and RightPt exceeds Radius, in which case the lower root is returned.
        Dim Kc As Double = Maths.Geometry.Distance(Pt1, LeftPt, RightPt)
        If Kc > Me.Radius Then
            Return Pt2
        Else
            Return Pt1
        End If

    End Function

End Class
