Imports System.Math
Imports Maths

''' <summary>
''' One route element: StartPt and DirPt fix the start tangent, Ri and Rj are the radii at the
''' start and end, MileXi is the chainage at the start, and TurnLeft picks the side the curve
''' bends to. A straight, an arc or a spiral is chosen from Ri and Rj alone, not from a stored
''' type.
''' </summary>
Public Class Segment

    Public StartPt(2) As Double
    ''' <summary>
    ''' Any point on the start tangent. The forward direction at the start runs from StartPt
    ''' toward this point, and its distance from StartPt is never used.
    ''' </summary>
    Public DirPt(2) As Double
    Private mRi As Double
    Private mRj As Double
    Public Property Prefix As String
    ''' <summary>
    ''' Only Line or Curve comes out. A spiral reports Curve, and Line needs both radii above
    ''' 99999, which the setters have already turned into 1.0E+20.
    ''' </summary>
    Public ReadOnly Property CurveType As CurveTypeID
        Get
            If Ri > 99999 And Rj > 99999 Then
                CurveType = CurveTypeID.Line
            Else
                CurveType = CurveTypeID.Curve
            End If
        End Get
    End Property
    Public Property MileXi As Double
    ''' <summary>
    ''' Derived on every read, so changing MileXi or Length moves the end chainage with it.
    ''' </summary>
    Public ReadOnly Property MileXj As Double
        Get
            MileXj = MileXi + Length
        End Get
    End Property
    Public Property Length As Double
    ''' <summary>
    ''' Decides whether offsets go to LeftPoint or RightPoint and whether the tangent angle
    ''' rises or falls along the segment.
    ''' </summary>
    Public Property TurnLeft As Boolean
    Public Property Ri() As Double
        Get
            Return mRi
        End Get
        Set(ByVal value As Double)
            mRi = value
            ' Any radius above 99999 is replaced by 1.0E+20, so 150000 and 1.0E+30 both become
            ' 1.0E+20. Later divisions by the radius then give a curvature that is practically
            ' zero.
            If mRi > 99999 Then mRi = 1.0E+20
        End Set
    End Property
    Public Property Rj() As Double
        Get
            Return mRj
        End Get
        Set(ByVal value As Double)
            mRj = value
            If mRj > 99999 Then mRj = 1.0E+20
        End Set
    End Property

    ''' <summary>
    ''' LengthToStart is a distance from the segment start, not a chainage. It is passed ByRef
    ''' but never changed. Angle receives the tangent direction in radians at the returned
    ''' point.
    ''' </summary>
    Public Function GetCurvePt(ByRef LengthToStart As Double, Optional ByRef Angle As Double = 0) As Double()
        Dim curvePt() As Double, Alpha1 As Double
        Dim pt(2) As Double, Xi As Double, Yi As Double
        Dim pt1(2) As Double, pt2(2) As Double, pt3(2) As Double, RiTmp As Double, RjTmp As Double
        Dim Beta As Double, S As Double, k1 As Double, k2 As Double, Length1 As Double, Length2 As Double, Rx As Double
        Dim alpha1Tmp As Double, LengthJ As Long
        Dim newLength As Double

        ' At the start the same StartPt array is returned, not a copy. Angle here passes
        ' through Atan(Tan()), which folds it into the range -π/2 to π/2.
        If LengthToStart < 0.0001 Then '起点
            Alpha1 = Maths.Geometry.Angle(StartPt, DirPt) + Atan(1.0) * 2
            Angle = Atan(Tan(Alpha1))
            Return StartPt
        End If

        curvePt = New Double(2) {}
        ' pt is 100 units along the start tangent. Every branch below uses it as the second
        ' point of the tangent line.
        pt = Maths.Geometry.PointAtLine(100.0, StartPt, DirPt)
        ' The 1.0E-20 keeps the division finite when the tangent runs along x. For a tangent
        ' toward +x, S is about 1E22 and Alpha1 is about π/2.
        S = (pt(0) - StartPt(0)) / (StartPt(1) - pt(1) + 1.0E-20)
        Alpha1 = Atan(S)
        ' Atan gives values between -π/2 and π/2. Negative ones are moved up by 2π, so Alpha1
        ' always ends between 0 and 2π.
        If Alpha1 < 0.0 Then Alpha1 += 8.0 * Atan(1.0)
        RiTmp = Ri
        RjTmp = Rj
        If RiTmp >= 99999 And RjTmp >= 99999 Then 'line
            curvePt = Maths.Geometry.PointAtLine(LengthToStart, StartPt, pt)
            Angle = Alpha1
            GoTo EndPoint
        End If

        ' Circular arc. The central angle Beta is L/R, the run along the tangent is R·sinβ and
        ' the offset is R(1−cosβ). With R=100 and L=50: β=0.5, Xi≈47.94, Yi≈12.24.
        If Abs(RiTmp - RjTmp) <= 1.0 Then '圆曲线
            Beta = (LengthToStart / RiTmp)
            Xi = RiTmp * Sin(Beta)
            Yi = RiTmp - (RiTmp * Cos(Beta))
            pt1 = Geometry.PointAtLine(Xi, StartPt, pt)
            If TurnLeft = False Then
                curvePt = Geometry.RightPoint(StartPt, pt1, Yi)
            Else
                curvePt = Geometry.LeftPoint(StartPt, pt1, Yi)
            End If
            Angle = Alpha1 + Beta
            If TurnLeft = False Then Angle = Alpha1 - Beta
            GoTo EndPoint
        End If

        ' The radius falls along the segment. The segment is treated as the last Length of a
        ' virtual spiral that starts at infinite radius, with the radius inversely
        ' proportional to the distance from that origin.
        If RiTmp - RjTmp > 1.0 Then '第1段
            ' Length of the whole virtual spiral. With Ri=400, Rj=200 and Length=100:
            ' newLength=200, so the origin lies 100 behind StartPt.
            newLength = RiTmp * Length / (RiTmp - RjTmp)
            ' With an infinite start radius the spiral begins at StartPt itself. This pins
            ' newLength to Length exactly.
            If RiTmp > 99999 Then newLength = Length
            ' Tangent turn over the virtual part before the start, l0/(2·Ri). In the example
            ' it is 100/800=0.125 rad, and it is zero when Ri is infinite.
            Beta = (newLength - Length) / 2 / RiTmp
            ' Removes whole turns, so Beta is reduced modulo 2π. Int rounds down.
            LengthJ = CLng(Int(Beta / 8 / Atan(1.0)))
            Beta -= (LengthJ * 8 * Atan(1.0))
            alpha1Tmp = Beta
            If TurnLeft = False Then alpha1Tmp = -Beta
            ' k1 is the slope at the virtual origin's tangent and k2 is perpendicular to it.
            ' The 1.0E-20 avoids dividing by zero when k1 is 0.
            k1 = Tan(Alpha1 - alpha1Tmp)
            k2 = -1.0 / (k1 + 1.0E-20)
            ' Local coordinates of StartPt measured from the virtual origin. Steps 106 to 111
            ' use them to place that origin as pt3.
            GetEndPt(newLength - Length, RiTmp, Xi, Yi)
            pt1 = Entity.Cross.GetIntersection(StartPt, k1, pt, k2)
            pt2 = Geometry.PointAtLine(-Yi, StartPt, pt1)
            If TurnLeft = False Then
                pt3 = Geometry.LeftPoint(StartPt, pt2, Xi)
            Else
                pt3 = Geometry.RightPoint(StartPt, pt2, Xi)
            End If
            ' Distance of the wanted point from the virtual origin.
            Length2 = LengthToStart + (newLength - Length)
            ' Radius at the wanted point. Rx times Length2 stays equal to Rj times newLength.
            ' In the example Rx is 400 at the segment start and 200 at its end.
            Rx = RjTmp * newLength / (Length2 + 1.0E-20)
            GetEndPt(Length2, Rx, Xi, Yi)
            pt1 = Entity.Cross.GetIntersection(pt3, k2, pt, k1)
            pt2 = Geometry.PointAtLine(Xi, pt3, pt1)
            If TurnLeft = False Then
                curvePt = Geometry.RightPoint(pt3, pt2, Yi)
            Else
                curvePt = Geometry.LeftPoint(pt3, pt2, Yi)
            End If
            ' Turn from StartPt to the wanted point under this radius law. With the example at
            ' LengthToStart=100: 100/800+100/400=0.375 rad.
            Beta = LengthToStart / 2 / RiTmp + LengthToStart / 2 / Rx
            Angle = Alpha1 + Beta
            If TurnLeft = False Then Angle = Alpha1 - Beta

            GoTo EndPoint
        End If

        '第2段
        If RjTmp - RiTmp > 1.0 Then
            ' The radius grows along the segment, which mirrors the case above. The virtual
            ' spiral reaches infinite radius newLength ahead of StartPt. With Ri=200, Rj=400
            ' and Length=100, newLength is 200.
            newLength = RjTmp * Length / (RjTmp - RiTmp)
            If RjTmp >= 99999 Then newLength = Length
            ' Total turn from StartPt to the infinite-radius end, newLength/(2·Ri). In the
            ' example it is 200/400=0.5 rad.
            Beta = newLength / 2 / RiTmp
            LengthJ = CLng(Int(Beta / 8 / Atan(1.0)))
            Beta -= (LengthJ * 8 * Atan(1.0))
            alpha1Tmp = Beta
            If TurnLeft = False Then alpha1Tmp = -Beta
            k1 = Tan(Alpha1 + alpha1Tmp)
            k2 = -1.0 / (k1 + 1.0E-20)
            Length1 = newLength
            ' Local coordinates of the full remaining spiral. Steps 143 to 149 use them to
            ' place its infinite-radius end as pt3.
            GetEndPt(Length1, RiTmp, Xi, Yi)
            pt1 = Entity.Cross.GetIntersection(StartPt, k1, pt, k2)
            pt2 = Geometry.PointAtLine(Yi, StartPt, pt1)
            If TurnLeft = False Then
                pt3 = Geometry.RightPoint(StartPt, pt2, Xi)
            Else
                pt3 = Geometry.LeftPoint(StartPt, pt2, Xi)
            End If

            ' Distance from the wanted point forward to the virtual end.
            Length2 = newLength - LengthToStart
            ' Radius at the wanted point. At LengthToStart=0 it equals Ri, and at Length it is
            ' 200·200/100=400, which equals Rj.
            Rx = RiTmp * newLength / (Length2 + 1.0E-20)
            GetEndPt(Length2, Rx, Xi, Yi)
            pt1 = Entity.Cross.GetIntersection(pt3, k2, StartPt, k1)
            pt2 = Geometry.PointAtLine(Xi, pt3, pt1)
            If TurnLeft = False Then
                curvePt = Geometry.LeftPoint(pt3, pt2, Yi)
            Else
                curvePt = Geometry.RightPoint(pt3, pt2, Yi)
            End If
            ' In the example at LengthToStart=100 the turn is 100/400+100/800=0.375 rad.
            Beta = (LengthToStart / 2 / RiTmp + LengthToStart / 2 / Rx)
            Angle = Alpha1 + Beta
            If TurnLeft = False Then Angle = Alpha1 - Beta
        End If
' Radii that differ by at most 1 are handled as an arc above, so one of the branches always sets
' the result and Angle before this point.
EndPoint:
        Return curvePt
    End Function

    ''' <summary>
    ''' Mile is a chainage, converted to a distance from the start by subtracting MileXi. Pt1 is
    ''' the route point at Mile.
    ''' </summary>
    Public Function GetDirLine(ByVal Mile As Double) As Entity.Line
        ' The local Length hides the Length property within this method.
        Dim xyz() As Double, l3() As Double, Length As Double
        Dim S1 As Double, S2 As Double, beta1 As Double, beta2 As Double
        Dim beta As Double
        Dim L As Entity.Line
        S1 = MileXi
        S2 = MileXj
        L = New Entity.Line

        xyz = GetCurvePt(Mile - S1, beta)
        beta2 = Tan(beta)
        beta1 = (-1.0 / (beta2 + 1.0E-20))
        ' The 2-unit sample is taken on whichever side lies farther from a segment end, and it
        ' is clamped to the segment. With S1=1000, S2=1100 and Mile=1080 the sample is at
        ' distance 78, and Pt2 is placed 10 units from xyz away from it.
        If Mile - S1 > S2 - Mile Then
            Length = Math.Max(S1, Mile - 2) - S1
            l3 = GetCurvePt(Length)
            L.Pt1 = xyz
            L.Pt2 = Geometry.PointAtLine(-10, xyz, l3)
        Else
            Length = Math.Min(Mile + 2, S2) - S1
            l3 = GetCurvePt(Length)
            L.Pt1 = xyz
            L.Pt2 = Geometry.PointAtLine(10, xyz, l3)
        End If

        ' beta1 and beta2 are perpendicular slopes. Crossing a beta1 line through Pt1 with a
        ' beta2 line through the provisional Pt2 puts the final Pt2 on a line through Pt1.
        L.Pt2 = Entity.Cross.GetIntersection(L.Pt1, beta1, L.Pt2, beta2)
        Return L
    End Function

    ''' <summary>
    ''' 发生数据的拷贝
    ''' </summary>
    Public Function Copy() As Segment
        Dim cpyObj As New Segment
        ' The point arrays are cloned, so moving the copy's points leaves this segment
        ' unchanged. MileXj needs no copying because it is derived.
        cpyObj.StartPt = StartPt.Clone
        cpyObj.DirPt = DirPt.Clone
        cpyObj.MileXi = MileXi
        cpyObj.Length = Length
        cpyObj.Ri = Ri
        cpyObj.Rj = Rj
        cpyObj.Prefix = Prefix
        cpyObj.TurnLeft = TurnLeft
        Return cpyObj
    End Function

    ''' <summary>
    ''' Xi is a distance from the segment start. Arc, straight and the two spiral directions are
    ''' told apart with a 0.1 tolerance.
    ''' </summary>
    Public Function GetMidRadius(ByVal Xi As Double) As Double
        Dim Radius As Double

        If Math.Abs(Ri) < 99999 And Math.Abs(Rj) < 99999 And Math.Abs(Math.Abs(Ri) - Math.Abs(Rj)) < 0.1 Then
            Radius = Ri
        ElseIf Math.Abs(Ri) > 99999 And Math.Abs(Rj) > 99999 Then
            Radius = 1.0E+20
        ElseIf Math.Abs(Rj) > Math.Abs(Ri) Then
            ' The radius grows from Ri at Xi=0 to Rj at Xi=Length, following the same law as
            ' GetCurvePt. With Ri=200, Rj=400, Length=100 and Xi=50 the result is about 266.7.
            Radius = Ri * Rj * Length / (Rj * Length - (Rj - Ri) * Xi + 1.0E-20)
        ElseIf Math.Abs(Ri) > Math.Abs(Rj) Then
            ' The radius shrinks from Ri at Xi=0 to Rj at Xi=Length, following the same law
            ' as GetCurvePt. The 1.0E-20 gives a huge value instead of a division error.
            Radius = Ri * Rj * Length / (Rj * Length + (Ri - Rj) * Xi + 1.0E-20)
        End If
        ' If no branch matched, for example when both radii are exactly 99999, Radius stays 0.
        Return Math.Abs(Radius)
    End Function

    ''' <summary>
    ''' Packs the local coordinates as {Xi, Yi, 0} for callers that want a point.
    ''' </summary>
    Public Shared Function GetEndPt(ByVal L As Double, ByVal R As Double) As Double()
        Dim Xi As Double, Yi As Double
        GetEndPt(L, R, Xi, Yi)
        Return New Double() {Xi, Yi, 0}
    End Function

    ''' <summary>
    ''' Gives local coordinates at length L: Xi along the starting tangent and Yi across it.
    ''' Each term is L times (L/R divided by its own constant) raised to a power, with
    ''' alternating signs.
    ''' </summary>
    Public Shared Sub GetEndPt(ByVal L As Double, ByVal R As Double, ByRef Xi As Double, ByRef Yi As Double)
        ' Near-zero lengths return the origin directly, without evaluating the series.
        If Math.Abs(L) < 0.0000000001 Then
            Xi = 0
            Yi = 0
            Exit Sub
        End If
        ' Only even powers of L/R appear, so Xi changes sign with L. With R at 1.0E+20, Xi is
        ' effectively L.
        Xi = L - L * (L / R / 6.324555320337) ^ 2 + L * (L / R / 7.667317250955) ^ 4 - L * (L / R / 9.181408358328) ^ 6 + L * (L / R / 10.728183079503) ^ 8 - L * (L / R / 12.280844388577) ^ 10 + L * (L / R / 13.832045538105) ^ 12 - L * (L / R / 15.379589187538) ^ 14 + L * (L / R / 16.92294104639) ^ 16 - L * (L / R / 18.462154046066) ^ 18 + L * (L / R / 19.997486825491) ^ 20 - L * (L / R / 21.529257192237) ^ 22 + L * (L / R / 23.057784111074) ^ 24 - L * (L / R / 24.583365479623) ^ 26 + L * (L / R / 26.106270960829) ^ 28 - L * (L / R / 27.626741198458) ^ 30 + L * (L / R / 29.144989631676) ^ 32 - L * (L / R / 30.661205222071) ^ 34 + L * (L / R / 32.175555343586) ^ 36 - L * (L / R / 33.688188515898) ^ 38 + L * (L / R / 35.199236861418) ^ 40 - L * (L / R / 36.708818258031) ^ 42 + L * (L / R / 38.217038200267) ^ 44 - L * (L / R / 39.723991397713) ^ 46 + L * (L / R / 41.229763143875) ^ 48 - L * (L / R / 42.734430487879) ^ 50 + L * (L / R / 44.238063238355) ^ 52 - L * (L / R / 45.74072482512) ^ 54 + L * (L / R / 47.2424730406) ^ 56 - L * (L / R / 48.743360679518) ^ 58 + L * (L / R / 50.243436092448) ^ 60 - L * (L / R / 51.74274366629) ^ 62 + L * (L / R / 53.241324242608) ^ 64 - L * (L / R / 54.739215482985) ^ 66 + L * (L / R / 56.236452189071) ^ 68 - L * (L / R / 57.733066583793) ^ 70 + L * (L / R / 59.229088559133) ^ 72 - L * (L / R / 60.724545895092) ^ 74 + L * (L / R / 62.219464453705) ^ 76 - L * (L / R / 63.713868351406) ^ 78 + L * (L / R / 65.207780112557) ^ 80 - L * (L / R / 66.701220806531) ^ 82 + L * (L / R / 68.194210170414) ^ 84 - L * (L / R / 69.686766719072) ^ 86 + L * (L / R / 71.178907844117) ^ 88 - L * (L / R / 72.670649903071) ^ 90 + L * (L / R / 74.162008299878) ^ 92 - L * (L / R / 75.652997557736) ^ 94 + L * (L / R / 77.143631385112) ^ 96 - L * (L / R / 78.633922735698) ^ 98 + L * (L / R / 80.123883862945) ^ 100 - L * (L / R / 81.613526369767) ^ 102 + L * (L / R / 83.10286125391) ^ 104 - L * (L / R / 84.59189894943) ^ 106 + L * (L / R / 86.080649364683) ^ 108 - L * (L / R / 87.56912191716) ^ 110 + L * (L / R / 89.057325565482) ^ 112 - L * (L / R / 90.545268838832) ^ 114 + L * (L / R / 92.032959864056) ^ 116 - L * (L / R / 93.520406390667) ^ 118 + L * (L / R / 95.007615813919) ^ 120 - L * (L / R / 96.494595196158) ^ 122 + L * (L / R / 97.981351286574) ^ 124 - L * (L / R / 99.467890539512) ^ 126 + L * (L / R / 100.954219131464) ^ 128 - L * (L / R / 102.440342976848) ^ 130 + L * (L / R / 103.926267742681) ^ 132 - L * (L / R / 105.411998862243) ^ 134 + L * (L / R / 106.897541547801) ^ 136 - L * (L / R / 108.382900802483) ^ 138 + L * (L / R / 109.868081431363) ^ 140 - L * (L / R / 111.353088051814) ^ 142 + L * (L / R / 112.837925103199) ^ 144 - L * (L / R / 114.322596855943) ^ 146 + L * (L / R / 115.807107420024) ^ 148
        ' The leading term is L²/(6R) and only odd powers of L/R follow, so Yi keeps its sign
        ' when L is negated.
        Yi = L * (L / R) / 6 - L * (L / R / 6.952053289773) ^ 3 + L * (L / R / 8.416756865392) ^ 5 - L * (L / R / 9.953175932546) ^ 7 + L * (L / R / 11.504431888053) ^ 9 - L * (L / R / 13.056825245424) ^ 11 + L * (L / R / 14.606329003669) ^ 13 - L * (L / R / 16.151793343554) ^ 15 + L * (L / R / 17.693051207697) ^ 17 - L * (L / R / 19.230286055012) ^ 19 + L * (L / R / 20.763797036516) ^ 21 - L * (L / R / 22.293906841422) ^ 23 + L * (L / R / 23.820925445486) ^ 25 - L * (L / R / 25.345136999859) ^ 27 + L * (L / R / 26.866796537503) ^ 29 - L * (L / R / 28.386130790972) ^ 31 + L * (L / R / 29.90334059862) ^ 33 - L * (L / R / 31.418603772334) ^ 35 + L * (L / R / 32.932077933139) ^ 37 - L * (L / R / 34.443903113956) ^ 39 + L * (L / R / 35.954204064629) ^ 41 - L * (L / R / 37.463092255905) ^ 43 + L * (L / R / 38.970667605174) ^ 45 - L * (L / R / 40.477019955924) ^ 47 + L * (L / R / 41.982230344143) ^ 49 - L * (L / R / 43.486372082668) ^ 51 + L * (L / R / 44.989511691) ^ 53 - L * (L / R / 46.49170969434) ^ 55 + L * (L / R / 47.993021312018) ^ 57 - L * (L / R / 49.493497052334) ^ 59 + L * (L / R / 50.993183228083) ^ 61 - L * (L / R / 52.492122404715) ^ 63 + L * (L / R / 53.990353791127) ^ 65 - L * (L / R / 55.487913581497) ^ 67 + L * (L / R / 56.984835255169) ^ 69 - L * (L / R / 58.481149840523) ^ 71 + L * (L / R / 59.976886147824) ^ 73 - L * (L / R / 61.472070975262) ^ 75 + L * (L / R / 62.966729291765) ^ 77 - L * (L / R / 64.460884399617) ^ 79 + L * (L / R / 65.954558079495) ^ 81 - L * (L / R / 67.447770720119) ^ 83 + L * (L / R / 68.940541434434) ^ 85 - L * (L / R / 70.432888163948) ^ 87 + L * (L / R / 71.924827772648) ^ 89 - L * (L / R / 73.416376131706) ^ 91 + L * (L / R / 74.907548196032) ^ 93 - L * (L / R / 76.398358073602) ^ 95 + L * (L / R / 77.888819088356) ^ 97 - L * (L / R / 79.378943837362) ^ 99 + L * (L / R / 80.868744242871) ^ 101 - L * (L / R / 82.358231599795) ^ 103 + L * (L / R / 83.847416619077) ^ 105 - L * (L / R / 85.33630946738) ^ 107 + L * (L / R / 86.824919803457) ^ 109 - L * (L / R / 88.31325681153) ^ 111 + L * (L / R / 89.801329231973) ^ 113 - L * (L / R / 91.289145389551) ^ 115 + L * (L / R / 92.77671321944) ^ 117 - L * (L / R / 94.264040291252) ^ 119 + L * (L / R / 95.751133831222) ^ 121 - L * (L / R / 97.238000742742) ^ 123 + L * (L / R / 98.724647625375) ^ 125 - L * (L / R / 100.211080792495) ^ 127 + L * (L / R / 101.697306287655) ^ 129 - L * (L / R / 103.183329899803) ^ 131 + L * (L / R / 104.669157177442) ^ 133 - L * (L / R / 106.154793441809) ^ 135 + L * (L / R / 107.640243799167) ^ 137 - L * (L / R / 109.12551315228) ^ 139 + L * (L / R / 110.610606211119) ^ 141 - L * (L / R / 112.095527502881) ^ 143 + L * (L / R / 113.580281381363) ^ 145 - L * (L / R / 115.064872035739) ^ 147 + L * (L / R / 116.549303498786) ^ 149
    End Sub

End Class
