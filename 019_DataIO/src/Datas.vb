Imports Entity
Imports Maths
Imports System.Math
''' <summary>
''' Datas holds one route's segments in SEG, which the chainage searches expect to be in ascending
''' chainage order. It converts chainages to plan points along the centreline or along an offset
''' polyline given as a List(Of OffsetData), and also converts points back to chainages.
''' </summary>
Public Class Datas
    Public Prefix As String
    Public OffNum As Integer
    Public OffData As List(Of OffsetData)
    Public SegNum As Integer
    Public DivideSeg() As Segment
    ''' <summary>
    ''' SegNum is the count that ReadFile and Write use, so it must not exceed the number of entries
    ''' in SEG.
    ''' </summary>
    Public SEG() As Segment
    Public PLine As Pline
    Public RouteMain As RouteMain
 
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Whenever the route file can't be used, a single default segment from InitSEG(100) is put in
    ''' its place, so SEG is never left empty after this call.
    ''' </summary>
    Public Sub GetDatas()
        If RouteMain.FileID = "" Or Not System.IO.File.Exists(RouteFileName) Then
            InitSEG(100)
            Exit Sub
        End If
        ReadFile()
        ' SegNum is still zero when the file holds no segments or the count couldn't be read,
        ' because ReadFile skips errors.
        If SegNum = 0 Then
            InitSEG(100)
            Exit Sub
        End If
    End Sub

    Public ReadOnly Property RouteFileName() As String
        Get
            Return RouteMain.GetDataPath + "Route.mdb"
        End Get
    End Property


    Private mDivideLength As Double
    Public Property DivideLength() As Double
        Get
            ' Reads never return less than 0.5, so an unset value of 0 gives 0.5, as does a stored
            ' 0.2.
            Return Max(0.5, mDivideLength)
        End Get
        Set(ByVal value As Double)
            mDivideLength = value
        End Set
    End Property

    Public ReadOnly Property StartMile As Double
        Get
            ' StartMile and LastMile fall back to 0 when there are no segments.
            If SEG IsNot Nothing AndAlso SEG.Length > 0 Then Return SEG(0).MileXi Else Return 0
        End Get
    End Property
    Public ReadOnly Property LastMile As Double
        Get
            If SEG IsNot Nothing AndAlso SEG.Length > 0 Then Return SEG(UBound(SEG)).MileXj Else Return 0
        End Get
    End Property

    '依据里程获取中线坐标
    Public Function GetCenterPoint(ByVal MileX As Double, Optional ByRef Angle As Double = 0) As Double()
        ' A chainage before the start is handled by the first segment and one past the end by the
        ' last. GetCurvePt then gets a local distance that is negative or longer than that
        ' segment.
        Dim SegK As Segment = Nothing
        If MileX <= SEG(0).MileXi Then SegK = SEG(0) : GoTo Loca1
        If MileX >= SEG(UBound(SEG)).MileXj Then SegK = SEG(UBound(SEG)) : GoTo Loca1

        For I = 0 To UBound(SEG)
            Dim Miei As Double = SEG(I).MileXi
            Dim Miej As Double = SEG(I).MileXj
            ' Where two segments share an end chainage, the earlier one wins. With segments 0–100
            ' and 100–250, chainage 100 goes to the first segment with a local distance of 100.
            If MileX >= Miei And MileX <= Miej Then SegK = SEG(I) : GoTo Loca1
        Next
Loca1:
        Return SegK.GetCurvePt(MileX - SegK.MileXi, Angle)
    End Function

    Public Function GetCenterPoint(ByVal Pts As List(Of OffsetData), ByVal Mile As Double) As Double()
        Dim MPt As Double()
        Dim P1, P2 As OffsetData
        P1 = Nothing : P2 = Nothing
        ' GetMidOffset gives the interpolated offset at Mile and fills P1 and P2 with the
        ' neighbouring offset points.
        Dim OffDk As OffsetData = OffsetData.GetMidOffset(Pts, Mile, P1, P2)
        If OffDk.LineType = CurveTypeID.Curve Then
            ' Offsets under 0.0001 on a curve interval give the centreline point itself.
            If Abs(OffDk.OffsetD) < 0.0001 Then
                GetCenterPoint = GetCenterPoint(OffDk.MileX, 0)
            Else
                GetCenterPoint = GetSidePoint(OffDk.MileX, OffDk.OffsetD)
            End If
        Else
            ' On a straight interval, the chord between the side points at P1 and P2 is extended
            ' 100 each way and cut by the centreline normal at Mile. This keeps the offset edge
            ' straight in plan there.
            Dim LJ As New Line
            Dim LK As New Line
            LJ.Pt1 = GetSidePoint(P1.MileX, P1.OffsetD)
            LJ.Pt2 = GetSidePoint(P2.MileX, P2.OffsetD)
            LJ = LJ.Extend(100, 100)
            '求垂线交点
            LK = GetCrossLine(Mile)
            MPt = Cross.GetIntersection(LJ, LK)
            GetCenterPoint = MPt
        End If

    End Function


    '输出Pline
    Public Function GetPLine(ByVal StartMile As Double, ByVal EndMile As Double) As Pline
        ' Two zero-offset points at the range ends make the result follow the centreline over
        ' StartMile–EndMile.
        Dim OffData As New List(Of OffsetData)
        Dim lop As New OffsetData

        lop.Ki = StartMile
        lop.MileX = StartMile
        lop.OffsetD = 0
        OffData.Add(lop)

        lop = New OffsetData
        lop.Ki = EndMile
        lop.MileX = EndMile
        lop.OffsetD = 0
        OffData.Add(lop)
        Return GetPLine(OffData)
    End Function

    Public Function GetPLine(ByVal OffData As List(Of OffsetData), Optional ByVal DivideSeg() As Segment = Nothing) As Pline
        ' Each chainage from GetDividedMileage becomes one vertex. Nothing is returned when no
        ' chainages come back.
        Dim Xi() As Double = GetDividedMileage(OffData, DivideSeg, DivideLength)
        If Xi Is Nothing Then Return Nothing
        Dim PLine As New Pline
        If OffData IsNot Nothing Then
            For I As Integer = 0 To UBound(Xi)
                Dim OffD As New OffsetData
                OffD.MileX = Xi(I)
                OffD.OffsetD = OffsetData.GetMidOffset(OffData, Xi(I))
                Dim Pt As New Point
                ' With offsets, each vertex is the side point at the offset interpolated for that
                ' chainage. Without offsets, the vertices lie on the centreline.
                Pt.Pt = GetSidePoint(Xi(I), OffD.OffsetD)
                Pt.Mile = Xi(I)
                PLine.Pts.Add(Pt)
            Next
        Else
            For I As Integer = 0 To UBound(Xi)
                Dim Pt As New Point
                Pt.Pt = GetCenterPoint(Xi(I))
                Pt.Mile = Xi(I)
                PLine.Pts.Add(Pt)
            Next
        End If
        GetPLine = PLine
    End Function

    Public Function GetCrossLine(ByVal Pts As List(Of OffsetData), ByVal Mile As Double, ByVal Angle As Double) As Line
        Dim M0 As Double() = GetCenterPoint(Pts, Mile)
        Dim DirLine As Line = GetDirLine(Pts, Mile)
        ' The offset direction line is centred on the offset point M0 and turned by 2*Atan(1) (a
        ' quarter turn in radians) plus Angle, giving the cross line.
        Dim Cross As Line = DirLine.Move(DirLine.MidPoint, M0)
        Cross = Cross.Rotate(M0, 2 * Atan(1) + Angle)
        Cross.Mile = Mile
        ' BasePt is the first point of the direction line, which is not necessarily M0.
        Cross.BasePt = DirLine.Pt1.Clone
        Dim Pt1, Pt2 As Double()
        Pt1 = Nothing : Pt2 = Nothing
        ' Pt1 and Pt2 are swapped when Pt1 lies left of the direction line, so Pt1 always ends up
        ' not on its left.
        If PointDir.AtLeft(Cross.Pt1, DirLine) Then
            Pt1 = CType(Cross.Pt1.Clone, Double())
            Pt2 = CType(Cross.Pt2.Clone, Double())
            Cross.Pt1 = Pt2.Clone
            Cross.Pt2 = Pt1.Clone
        End If
        Return Cross
    End Function

    Public Function GetSidePoint(ByVal Mile As Double, ByVal Distance As Double, Optional ByRef BasePt As Double() = Nothing) As Double()
        Dim DirLine As Line = GetDirLine(Mile)
        If DirLine Is Nothing Then Return Nothing
        ' Pt1 of the direction line acts as the base point at Mile. BasePt keeps its old value
        ' when no direction line is found.
        BasePt = CType(DirLine.Pt1.Clone, Double())
        If Abs(Distance) < 0.00001 Then Return CType(DirLine.Pt1.Clone, Double())
        ' Side points are taken against the reversed direction Pt2→Pt1, with the sign of Distance
        ' choosing RightPoint or LeftPoint.
        If Distance < 0 Then
            Return RightPoint(DirLine.Pt2, DirLine.Pt1, Abs(Distance))
        Else
            Return LeftPoint(DirLine.Pt2, DirLine.Pt1, Abs(Distance))
        End If
    End Function

    '左侧求点
    Public Function GetLeftPoint(ByVal MileX As Double, ByVal Distance As Double, Optional ByRef BasePt() As Double = Nothing) As Double()
        ' The sign of Distance is ignored here: both 3 and -3 become -3, and GetRightPoint
        ' likewise always passes +3.
        Return GetSidePoint(MileX, -Abs(Distance), BasePt)
    End Function

    '右侧求点
    Public Function GetRightPoint(ByVal MileX As Double, ByVal Distance As Double, Optional ByRef BasePt() As Double = Nothing) As Double()
        Return GetSidePoint(MileX, Abs(Distance), BasePt)
    End Function

    '依据里程求中线法线（左负右正）
    Public Function GetCrossLine(ByVal MileX As Double) As Line
        Dim BasePt As Double()
        Dim Cross As New Line
        BasePt = Nothing
        ' The cross line reaches 1000 to each side, 2000 in all, so intersections with nearby
        ' lines fall inside it. The second call leaves BasePt set, and both calls use the same
        ' chainage.
        Cross.Pt1 = GetRightPoint(MileX, 1000, BasePt)
        Cross.Pt2 = GetLeftPoint(MileX, 1000, BasePt)
        Cross.Mile = MileX
        Cross.BasePt = CType(BasePt.Clone, Double())
        Return Cross
    End Function

    '依据里程求中线方向线
    Public Function GetDirLine(ByVal Mile As Double) As Line
        ' Chainages at or beyond either end are pulled just inside the route, so the segment
        ' search below can find a segment for them.
        If Mile <= StartMile Then Mile = StartMile + 1.0E-12 '里程归算
        If Mile >= LastMile Then Mile = LastMile - 1.0E-12 ''里程归算
        Dim Dline As Line = Nothing
        For I = 0 To UBound(SEG)
            If Mile >= SEG(I).MileXi And Mile <= SEG(I).MileXj Then
                Dline = SEG(I).GetDirLine(Mile)
                GoTo Loca1
            End If
        Next
Loca1:
        Return Dline
    End Function

    Public Function GetDirLine(ByVal Pts As List(Of OffsetData), ByVal Mile As Double) As Line
        Dim Line As New Line
        Dim P1, P2 As OffsetData
        P1 = Nothing : P2 = Nothing
        Dim OffD As OffsetData = OffsetData.GetMidOffset(Pts, Mile, P1, P2)
        Dim Mis1, Mis2 As Double

        ' P1 and P2 bracket Mile, so the second sample point below stays within [P1.MileX,
        ' P2.MileX].
        Mis1 = P1.MileX
        Mis2 = P2.MileX
        Dim I1 As Double() = GetCenterPoint(Pts, Mile)
        ' The sample is taken on the side with more room. With P1 at 100, P2 at 120 and Mile at
        ' 118, the gap to P1 (18) is larger, so Pt1 is taken at Max(100, 113) = 113 and Pt2 at
        ' Mile.
        If Mile - Mis1 > Mis2 - Mile Then
            Dim Mis0 = Max(Mis1, Mile - 5)
            Line.Pt1 = GetCenterPoint(Pts, Mis0)
            Line.Pt2 = I1.Clone
        Else
            Dim Mis0 = Min(Mile + 5, Mis2)
            Line.Pt1 = I1.Clone
            Line.Pt2 = GetCenterPoint(Pts, Mis0)
        End If
        ' After extending, Pt2 is reset to I1, so the line runs from a point on the extended chord
        ' to the offset point at Mile.
        Line = Line.Extend(100, 100)
        Line.Pt2 = I1.Clone
        If OffD.LineType = CurveTypeID.Curve Then
            Dim K0 As Double = System.Convert.ToDouble(GetCrossLine(Mile).Slope)
            ' K1 is perpendicular to the cross-line slope K0; the 1.0E-20 avoids division by zero
            ' when K0 is 0.
            Dim K1 As Double = -1 / (K0 + 1.0E-20)
            ' On curves, Pt1 is projected through a line parallel to the cross line onto the line
            ' through I1 at slope K1. The direction then follows the centreline tangent, not the
            ' chord.
            Line.Pt1 = Cross.GetIntersection(Line.Pt1, K0, I1, K1)
        End If
        Return Line
    End Function

    '依据实际里程范围，将里程划分为多段，用于坐标输出
    Public Shared Function GetDivideXI(ByVal Xi As Double, ByVal Xj As Double, ByVal DX As Double) As Double()
        If DX < 0.5 Then DX = 0.5
        On Error Resume Next
        Dim XX() As Double
        ' A range shorter than DX returns only its two ends.
        If Xj - Xi < DX Then
            ReDim XX(1)
            XX(0) = Xi : XX(1) = Xj : GoTo Loca1
        End If
        Dim K As Integer = 0, K0 As Integer = (Xj - Xi) / DX
        ' K0 + 100 leaves room for the marks; the array is trimmed to K afterwards.
        ReDim XX(K0 + 100)
        XX(K) = Xi
        K += 1
        ' Xiq is the DX mark at or below Xi, unless floating rounding lands it above Xi. In that
        ' case it becomes the first mark; otherwise the next DX mark after it does.
        Dim Xiq As Double = DX * Int(Xi / DX)
        If Xiq > Xi Then
            XX(K) = Xiq : K = K + 1
        Else
            XX(K) = Xiq + DX : K = K + 1
        End If
        Do Until XX(K - 1) + DX > Xj - DX / 2
            XX(K) = XX(K - 1) + DX
            K += 1
        Loop
        XX(K) = Xj
        ReDim Preserve XX(K)
Loca1:
        Return XX
    End Function

    Public Function GetDividedMileage(ByVal Pts As List(Of OffsetData), ByVal DivideSeg() As Segment, ByVal DivideDL As Double) As Double()
        Dim MilesX() As Double = Nothing
        Dim AddXX() As Double
        If DivideSeg Is Nothing Then DivideSeg = SEG
        ' The range is the route clipped to the first and last offset points. Xi0 and Xj0 are only
        ' used in the branch without offsets.
        Dim Xi0 As Double = SEG(0).MileXi : If Pts IsNot Nothing Then Xi0 = Max(Xi0, Pts(0).MileX)
        Dim Xj0 As Double = SEG(UBound(SEG)).MileXj : If Pts IsNot Nothing Then Xj0 = Min(Xj0, Pts(Pts.Count - 1).MileX)

        If Pts IsNot Nothing Then
            For J As Integer = 0 To Pts.Count - 2
                Dim Xi As Double = Pts(J).MileX
                Dim Xj As Double = Pts(J + 1).MileX
                ' An interval whose later point is of Line type needs only its two ends. Other
                ' intervals are divided every DivideDL.
                If Pts(J + 1).LineType = CurveTypeID.Line Then ReDim AddXX(1) : AddXX(0) = Xi : AddXX(1) = Xj _
                        Else AddXX = GetDivideXI(Xi, Xj, DivideDL)
                MilesX = AddArray(MilesX, AddXX)
            Next
        Else
            For I As Integer = 0 To UBound(DivideSeg)
                ' Only segments that overlap the range contribute, each clipped to it. Straight
                ' segments give only their clipped ends.
                If Xi0 < DivideSeg(I).MileXj And Xj0 > DivideSeg(I).MileXi Then
                    Dim Xi As Double = Max(Xi0, DivideSeg(I).MileXi)
                    Dim Xj As Double = Min(Xj0, DivideSeg(I).MileXj)
                    If DivideSeg(I).CurveType = CurveTypeID.Line Then ReDim AddXX(1) : AddXX(0) = Xi : AddXX(1) = Xj _
                    Else AddXX = GetDivideXI(Xi, Xj, DivideDL)
                    MilesX = AddArray(MilesX, AddXX)
                End If
            Next
        End If
        ' Neighbouring intervals share end chainages, so MilesX holds duplicates before RejectSame
        ' with a 0.0001 tolerance, and MintoMax then orders it.
        MilesX = RejectSame(MilesX, 0.0001)
        MintoMax(MilesX)
        Return MilesX
    End Function

    Public Function GetDividedMileage(ByVal DX As Double) As Double()
        If SEG Is Nothing OrElse SEG.Length = 0 Then Return Nothing
        Return GetDivideXI(Me.StartMile, Me.LastMile, DX)
    End Function


    '获取中线点的里程（已知2维坐标，搜索一个里程）
    Public Function GetMileageFormPoint(ByVal Point As Double(), Optional ByRef AtCurve As Boolean = True) As Double
        Dim M0 As Double = StartMile, M1 As Double = LastMile, D1 As Double = 10000000000.0, MK As Double
        ' A coarse scan at 5-unit steps finds the closest centreline sample as the starting
        ' chainage MK.
        Dim Xi As Double() = GetDivideXI(M0, M1, 5)

        For I As Integer = 0 To UBound(Xi)
            Dim M00 As Double() = GetCenterPoint(Xi(I))
            Dim D0 As Double = Distance(Point, M00)
            If D1 > D0 Then D1 = D0 : MK = Xi(I)
        Next


        Dim Dec As Decimal = MK, Dec0 As Double
        Dim K As Integer = 0
        Do
            ' Each pass measures the point's distance to the normal at Dec. It steps that far
            ' forward or back, depending on PointDir.AtRight, clamped to M0–M1.
            Dim Dir As Line = GetCrossLine(Dec)
            Dec0 = System.Convert.ToDouble(Dir.Distance(Point))
            If PointDir.AtRight(Point, Dir) Then
                Dec = Min(Dec + Dec0, M1)
            Else
                Dec = Max(M0, Dec - Dec0)
            End If
            K += 1
        Loop Until Dec0 < 0.0001 Or K > 50
        Return Dec
    End Function

    '复制数据
    Public Function CopySegment() As Segment()
        ' A new array is built from SEG(I).Copy, so it is not the SEG array itself.
        Dim Segment(UBound(SEG)) As Segment
        For I As Integer = 0 To UBound(SEG)
            Segment(I) = SEG(I).Copy
        Next
        Return Segment
    End Function

    Public Shared Function Clear(ByVal Seg() As Segment) As Segment()
        If Seg Is Nothing Then Return Nothing
        Dim Seg0() As Segment = Nothing
        ReDim Seg0(UBound(Seg))
        Dim J As Integer = 0
        For I As Integer = 0 To UBound(Seg)
            ' Segments with Length ≤ 0.00001 are dropped and the rest packed to the front. Lengths
            ' 50, 0, 30 give two entries, and Nothing is returned when none remain.
            If Seg(I).Length > 0.00001 Then Seg0(J) = Seg(I).Copy : J += 1
        Next
        If J > 0 Then ReDim Preserve Seg0(J - 1) Else Seg0 = Nothing
        Return Seg0
    End Function

    '读取路线数据
    Private Sub ReadFile()
        ' Errors are skipped, so a failed read carries on with whatever was already read. The
        ' field order must match Write exactly.
        On Error Resume Next
        FileOpen(11, RouteFileName, OpenMode.Binary, OpenAccess.Read)
        ' Binary positions are 1-based, so 1 is the start of the file.
        Seek(11, 1)
        FileGetObject(11, Prefix)
        FileGetObject(11, SegNum)
        If SegNum > 0 Then
            ReDim SEG(SegNum - 1)
            For I As Integer = 0 To SegNum - 1
                SEG(I) = New Segment
                With SEG(I)
                    FileGetObject(11, .MileXi)
                    FileGetObject(11, .StartPt(0))
                    FileGetObject(11, .StartPt(1))
                    FileGetObject(11, .DirPt(0))
                    FileGetObject(11, .DirPt(1))
                    FileGetObject(11, .Ri)
                    FileGetObject(11, .Rj)
                    FileGetObject(11, .Length)
                    FileGetObject(11, .TurnLeft)
                End With
            Next
        End If
        FileClose(11)
    End Sub


    '保存文件
    Public Sub Write()
        ' Nothing is written in DBFormat mode. Fields go out in the same order ReadFile reads them
        ' back. A write error closes the file and goes to the caller.
        If RouteMain.DBFormat Then Exit Sub
        On Error GoTo WriteFailed
        FileOpen(12, RouteFileName, OpenMode.Binary, OpenAccess.Write)
        FilePutObject(12, Prefix)
        FilePutObject(12, SegNum)
        If SegNum > 0 Then
            For I As Integer = 0 To SegNum - 1
                With SEG(I)
                    FilePutObject(12, .MileXi)
                    FilePutObject(12, .StartPt(0))
                    FilePutObject(12, .StartPt(1))
                    FilePutObject(12, .DirPt(0))
                    FilePutObject(12, .DirPt(1))
                    FilePutObject(12, .Ri)
                    FilePutObject(12, .Rj)
                    FilePutObject(12, .Length)
                    FilePutObject(12, .TurnLeft)
                End With
            Next
        End If
        FileClose(12)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(12)
        Throw WriteError
    End Sub


    Private Sub InitSEG(ByVal n As Double)
        SegNum = 1
        ReDim SEG(0)
        SEG(0) = New Segment()
        With SEG(0)
            ' With n = 100, the default segment starts at chainage 0 from point (0, 0) and points
            ' along +X toward (110, 0). It has radii of 1E+20 at both ends and a length of 10000.
            .MileXi = n - 100
            .StartPt(0) = n - 100 : .StartPt(1) = 0
            .DirPt(0) = n + 10 : .DirPt(1) = 0
            .Ri = 1E+20 : .Rj = 1E+20
            .Length = 10000

        End With
    End Sub

End Class
