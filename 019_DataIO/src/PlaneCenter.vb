Public Class PlaneCenter
    ''' <summary>
    ''' DataType selects the storage form: 0 means intersection points held in PlaneData, and any
    ''' other value means a start point, start bearing and segment list held in PlaneDataV1V2.
    ''' StartK is the start chainage text, and StartMile is its numeric form, refreshed at the end
    ''' of Input.
    ''' </summary>
    Public DataType As Short : Public StartK As String
    Public StartMile As Double
    Friend PlaneData As DataCenterTypeA
    Friend PlaneDataV1V2 As DataCenterTypeB
    Public RouteMain As RouteMain
    ''' <summary>
    ''' Keeps the route so that FileName can find its data folder and chainage values can be turned
    ''' back into chainage text.
    ''' </summary>
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain

    End Sub
    Public ReadOnly Property FileName() As String
        Get
            ' The file sits in the route's data folder, so every route has its own alignment file.
            Return RouteMain.GetDataPath() & "\平面中线.dat"
        End Get
    End Property
    ''' <summary>
    ''' Reloads from disk first. If the file is missing, Input returns at once and the data already
    ''' in memory is used. DataType, as read from the file, decides which CurveMain overload builds
    ''' the segments.
    ''' </summary>
    Public Function GetCurveData() As Datas
        Dim Dat As Datas = Nothing
        Input()
        If DataType = 0 Then
            Dat = CurveMain(PlaneData)
        Else
            Dat = CurveMain(PlaneDataV1V2)
        End If
        Return Dat
    End Function
    ''' <summary>
    ''' 结构化变量输出为一维和二维数组
    ''' </summary>
    Public Sub GetArray(ByRef Array As List(Of String), ByRef Arrays As List(Of String)(), Optional ByRef ArrayB As List(Of String)() = Nothing)
        ' Array always starts with StartK. For the segment form it then gets start x, start y and
        ' start bearing, the four entries GetData expects.
        Array = New List(Of String)
        Array.Add(StartK)
        ' Rows are the 1-based number, x, y, StartR, LsI, Ri, LsJ and EndR. GetData reads columns
        ' 1 to 7 in this same order, so the tables round-trip. With no points, Arrays is left as
        ' passed in.
        If DataType = 0 AndAlso PlaneData IsNot Nothing AndAlso PlaneData.JdNum > 0 Then
            ReDim Arrays(PlaneData.JdNum - 1)
            For i = 0 To PlaneData.JdNum - 1
                Arrays(i) = New List(Of String)
                Arrays(i).Add(i + 1)
                Arrays(i).Add(PlaneData.JDPt(i).Pt(0))
                Arrays(i).Add(PlaneData.JDPt(i).Pt(1))
                Arrays(i).Add(PlaneData.StartR(i))
                Arrays(i).Add(PlaneData.LsI(i))
                Arrays(i).Add(PlaneData.Ri(i))
                Arrays(i).Add(PlaneData.LsJ(i))
                Arrays(i).Add(PlaneData.EndR(i))
            Next
        ElseIf PlaneDataV1V2 IsNot Nothing AndAlso PlaneDataV1V2.StartPt IsNot Nothing Then
            Array.Add(PlaneDataV1V2.StartPt(0))
            Array.Add(PlaneDataV1V2.StartPt(1))
            Array.Add(PlaneDataV1V2.StartAngle)
            ' Rows are the 1-based number, Ri, Rj, Length and a turn flag written as 1 for left
            ' and 0 for right.
            If PlaneDataV1V2 IsNot Nothing AndAlso PlaneDataV1V2.CurveNum > 0 Then
                ReDim Arrays(PlaneDataV1V2.CurveNum - 1)
                For i = 0 To PlaneDataV1V2.CurveNum - 1
                    Arrays(i) = New List(Of String)
                    Arrays(i).Add(i + 1)
                    Arrays(i).Add(PlaneDataV1V2.Ri(i))
                    Arrays(i).Add(PlaneDataV1V2.Rj(i))
                    Arrays(i).Add(PlaneDataV1V2.Length(i))
                    If PlaneDataV1V2.TurnLeft(i) Then
                        Arrays(i).Add(1)
                    Else
                        Arrays(i).Add(0)
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' 从Txt数据文件（Arrays）中获取数据到变量
    ''' </summary>
    Public Sub GetData(ByVal Array As List(Of String), ByVal Arrays As List(Of String)(), Optional ByVal ArrayB As List(Of String)() = Nothing)
        ' Replaces the stored data wholesale from the tables. DataType must already be set, since
        ' it picks which layout is parsed. Text cells are converted to numbers implicitly, so a
        ' non-numeric cell throws.
        If Array IsNot Nothing Then StartK = Array(0)
        ' Without row data, only StartK changes and the previous PlaneData or PlaneDataV1V2 is
        ' kept untouched.
        If Arrays Is Nothing Then Exit Sub
        If DataType = 0 Then
            PlaneData = New DataCenterTypeA
            With PlaneData
                ' UBound of an empty array is -1, which gives zero points and leaves the arrays
                ' unallocated.
                .JdNum = UBound(Arrays) + 1
                If .JdNum > 0 Then
                    ReDim .JDPt(.JdNum - 1), .LsI(.JdNum - 1), .Ri(.JdNum - 1), .LsJ(.JdNum - 1), .StartR(.JdNum - 1), .EndR(.JdNum - 1)
                    For i = 0 To PlaneData.JdNum - 1
                        .JDPt(i) = New Entity.Point
                        PlaneData.JDPt(i).Pt(0) = Arrays(i)(1) : PlaneData.JDPt(i).Pt(1) = Arrays(i)(2)
                        PlaneData.StartR(i) = Arrays(i)(3) : PlaneData.LsI(i) = Arrays(i)(4) : PlaneData.Ri(i) = Arrays(i)(5) : PlaneData.LsJ(i) = Arrays(i)(6) : PlaneData.EndR(i) = Arrays(i)(7)
                    Next
                End If
            End With
        Else
            PlaneDataV1V2 = New DataCenterTypeB
            With PlaneDataV1V2
                ' Three slots, like the other point arrays here. The third slot stays 0.
                ReDim .StartPt(2)
                ' Only a four-entry row (StartK, x, y, bearing) sets the start. Otherwise the
                ' start stays at the origin with bearing 0.
                If Array IsNot Nothing AndAlso Array.Count = 4 Then
                    .StartPt(0) = Array(1)
                    .StartPt(1) = Array(2)
                    .StartAngle = Array(3)
                End If
                .CurveNum = UBound(Arrays) + 1
                If .CurveNum > 0 Then
                    ' EndK is only sized here. It stays empty until GetEndMileK fills it.
                    ReDim .Length(.CurveNum - 1), .Ri(.CurveNum - 1), .Rj(.CurveNum - 1), .EndK(.CurveNum - 1), .TurnLeft(.CurveNum - 1)
                    For i = 0 To .CurveNum - 1
                        .Ri(i) = Arrays(i)(1)
                        .Rj(i) = Arrays(i)(2)
                        .Length(i) = Arrays(i)(3)
                        ' Only the exact text "1" counts as a left turn.
                        .TurnLeft(i) = (Arrays(i)(4) = "1")
                    Next
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' 数据的输入
    ''' </summary>
    Public Sub Input()
        ' A missing file leaves all current data as it is.
        If Not IO.File.Exists(FileName) Then Exit Sub
        ' Any read error is ignored and the next statement runs, so a short or damaged file leaves
        ' later fields at their defaults.
        On Error Resume Next
        FileOpen(14, FileName, OpenMode.Binary)
        ' Reads in the fixed order DataType, StartK, then the form-specific block. Write must put
        ' values in this same order.
        Seek(14, 1)
        Dim i As Integer
        FileGet(14, DataType)
        FileGet(14, StartK)
        If DataType = 0 Then
            PlaneData = New DataCenterTypeA
            With PlaneData
                ' Layout is the point count, then x, y, LsI, Ri and LsJ for each point. The StartR
                ' and EndR pairs for all points follow as a separate trailing block.
                FileGet(14, .JdNum)
                If .JdNum > 0 Then
                    ReDim .JDPt(.JdNum - 1), .LsI(.JdNum - 1), .Ri(.JdNum - 1), .LsJ(.JdNum - 1), .StartR(.JdNum - 1), .EndR(.JdNum - 1)
                    For i = 0 To PlaneData.JdNum - 1
                        PlaneData.JDPt(i) = New Entity.Point
                        FileGet(14, PlaneData.JDPt(i).Pt(0))
                        FileGet(14, PlaneData.JDPt(i).Pt(1))
                        FileGet(14, PlaneData.LsI(i))
                        FileGet(14, PlaneData.Ri(i))
                        FileGet(14, PlaneData.LsJ(i))
                    Next
                    For i = 0 To PlaneData.JdNum - 1
                        FileGet(14, .StartR(i))
                        FileGet(14, .EndR(i))
                    Next
                    ' A radius below 0.001 means none was given. 999999 is a value the curve code
                    ' treats as a straight, so a transition from such an end starts or ends on a
                    ' tangent.
                    For i = 0 To PlaneData.JdNum - 1
                        If PlaneData.StartR(i) < 0.001 Then
                            PlaneData.StartR(i) = 999999
                        End If
                        If PlaneData.EndR(i) < 0.001 Then
                            PlaneData.EndR(i) = 999999
                        End If

                    Next
                End If
            End With
        Else
            PlaneDataV1V2 = New DataCenterTypeB
            With PlaneDataV1V2
                ReDim .StartPt(2)
                ' Layout is start x, start y, segment count and start bearing, then Ri, Rj, Length
                ' and turn flag per segment.
                FileGet(14, .StartPt(0))
                FileGet(14, .StartPt(1))
                FileGet(14, .CurveNum)
                FileGet(14, .StartAngle)
                If PlaneDataV1V2.CurveNum > 0 Then
                    ReDim .Length(.CurveNum - 1), .Ri(.CurveNum - 1), .Rj(.CurveNum - 1), .EndK(.CurveNum - 1), .TurnLeft(.CurveNum - 1)
                    For i = 0 To PlaneDataV1V2.CurveNum - 1
                        FileGet(14, .Ri(i))
                        FileGet(14, .Rj(i))
                        FileGet(14, .Length(i))
                        FileGet(14, .TurnLeft(i))
                        ' A zero length ends the list early, but the zero-length entry itself is
                        ' kept. With five stored segments and a zero length at the third, CurveNum
                        ' becomes 3 and all arrays are trimmed to three entries.
                        If .Length(i) = 0 Then
                            .CurveNum = i + 1
                            ReDim Preserve .Length(.CurveNum - 1), .Ri(.CurveNum - 1), .Rj(.CurveNum - 1), .EndK(.CurveNum - 1), .TurnLeft(.CurveNum - 1)
                            Exit For
                        End If
                    Next
                End If
                ' EndK is not stored, so chainages are recomputed from StartK and the lengths each
                ' time the file is read.
                GetEndMileK()
            End With
        End If
        ' Runs for both forms, after StartK has been read.
        StartMile = DataIO.RouteMain.GetMileX(StartK)
        FileClose(14)
    End Sub

    ''' <summary>
    ''' Writes the same layout Input reads. A write error closes the file and goes to the caller. Radii below the
    ''' thresholds are replaced by 999999 in memory as well as in the file, so callers see the
    ''' replaced values afterwards.
    ''' </summary>
    Public Sub Write()
        On Error GoTo WriteFailed
        FileOpen(15, FileName, OpenMode.Binary)
        FilePut(15, DataType)
        FilePut(15, StartK)
        Dim Dat As Datas
        If DataType = 0 Then
            With PlaneData
                FilePut(15, .JdNum)
                If .JdNum > 0 Then
                    For i = 0 To .JdNum - 1
                        If .Ri(i) < 0.01 Then .Ri(i) = 999999
                        FilePut(15, .JDPt(i).Pt(0)) : FilePut(15, .JDPt(i).Pt(1))
                        FilePut(15, .LsI(i)) : FilePut(15, .Ri(i)) : FilePut(15, .LsJ(i))
                    Next
                    For i = 0 To PlaneData.JdNum - 1
                        If PlaneData.StartR(i) < 0.001 Then
                            PlaneData.StartR(i) = 999999
                        End If
                        If PlaneData.EndR(i) < 0.001 Then
                            PlaneData.EndR(i) = 999999
                        End If
                        FilePut(15, .StartR(i)) : FilePut(15, .EndR(i))
                    Next
                End If
            End With
            ' The segments are rebuilt from the data just written and saved by Datas.Write after
            ' the file is closed, so both files describe the same alignment.
            Dat = CurveMain(PlaneData)
        Else
            With PlaneDataV1V2
                ' Ensures the start point has three slots, keeping any x and y already there.
                ReDim Preserve .StartPt(2)
                FilePut(15, .StartPt(0))
                FilePut(15, .StartPt(1))
                FilePut(15, .CurveNum)
                FilePut(15, .StartAngle)
                If .CurveNum > 0 Then
                    For i = 0 To .CurveNum - 1
                        If .Ri(i) < 0.01 Then .Ri(i) = 999999
                        If .Rj(i) < 0.01 Then .Rj(i) = 999999
                        FilePut(15, .Ri(i)) : FilePut(15, .Rj(i)) : FilePut(15, .Length(i)) : FilePut(15, .TurnLeft(i))
                    Next
                End If
            End With
            Dat = CurveMain(PlaneDataV1V2)
        End If
        FileClose(15) : Dat.Write()
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(15)
        Throw WriteError
    End Sub
    ''' <summary>
    ''' Chains end chainages: each segment ends at the previous end, or at StartK for the first,
    ''' plus its length. If the converted values are 1000 for StartK and 200 and 150 for the
    ''' lengths, the ends are at 1200 and 1350, turned back to text by GetMileK.
    ''' </summary>
    Public Sub GetEndMileK()
        If PlaneDataV1V2.CurveNum > 0 Then
            For i = 0 To PlaneDataV1V2.CurveNum - 1
                Dim t1 As Double
                If i = 0 Then
                    t1 = DataIO.RouteMain.GetMileX(StartK)
                Else
                    t1 = DataIO.RouteMain.GetMileX(PlaneDataV1V2.EndK(i - 1))
                End If
                Dim mileJ As Double = (t1 + DataIO.RouteMain.GetMileX(PlaneDataV1V2.Length(i)))
                PlaneDataV1V2.EndK(i) = Me.RouteMain.GetMileK(mileJ)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The inverse of GetEndMileK: each length becomes its end chainage minus the previous end.
    ''' With StartK at 1000 and ends at 1200 and 1350, the lengths become 200 and 150, so edited
    ''' EndK values bring Length back into line.
    ''' </summary>
    Public Sub GetSegmentLength()
        If PlaneDataV1V2.CurveNum > 0 Then
            For i = 0 To PlaneDataV1V2.CurveNum - 1
                Dim t1 As Double
                If i = 0 Then
                    t1 = DataIO.RouteMain.GetMileX(StartK)
                Else
                    t1 = DataIO.RouteMain.GetMileX(PlaneDataV1V2.EndK(i - 1))
                End If
                Dim mileJ As Double = DataIO.RouteMain.GetMileX(PlaneDataV1V2.EndK(i))
                PlaneDataV1V2.Length(i) = mileJ - t1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks the segments in order. Each starts where the last one ended and heads the way it
    ''' ended, so position, heading and chainage carry from one segment to the next.
    ''' </summary>
    Private Function CurveMain(ByVal Data As DataCenterTypeB) As Datas
        Dim Dat As Datas
        ' Converts degrees to radians, as 4*Atan(1) is pi. DirPt is then 100 units from the start
        ' along the bearing, measured counterclockwise from the x axis.
        Dim Angle As Double = Data.StartAngle * 4 * Math.Atan(1) / 180
        Dim DirPt(2) As Double
        DirPt(0) = Data.StartPt(0) + 100 * Math.Cos(Angle)
        DirPt(1) = Data.StartPt(1) + 100 * Math.Sin(Angle)
        Dim StartPt() As Double = Data.StartPt.Clone()
        Dim MileX As Double = DataIO.RouteMain.GetMileX(StartK)
        Dat = New Datas(Me.RouteMain)
        With Dat
            .SegNum = Data.CurveNum
            If .SegNum > 0 Then
                ReDim .SEG(.SegNum - 1)
                For i = 0 To Data.CurveNum - 1
                    .SEG(i) = New Segment
                    .SEG(i).StartPt = StartPt.Clone()
                    .SEG(i).DirPt = DirPt.Clone()
                    .SEG(i).MileXi = MileX
                    .SEG(i).Ri = Data.Ri(i)
                    .SEG(i).Rj = Data.Rj(i)
                    .SEG(i).Length = Data.Length(i)
                    .SEG(i).TurnLeft = Data.TurnLeft(i)
                    ' Slope of the normal to the current heading. The tiny term avoids dividing by
                    ' zero when the heading lies along the x axis.
                    Dim K1 As Double = -(.SEG(i).DirPt(0) - .SEG(i).StartPt(0)) / (.SEG(i).DirPt(1) - .SEG(i).StartPt(1) + 1.0E-30)
                    Dim A1 As Double = Math.Atan(K1)
                    Dim Beta As Double
                    ' Both radii at or above 99999 mark a straight, which does not turn.
                    If .SEG(i).Ri >= 99999 And .SEG(i).Rj >= 99999 Then
                        Beta = 0
                    Else
                        ' Turn angle of a segment whose curvature changes evenly from 1/Ri to
                        ' 1/Rj, equal to Length/2 times (1/Ri + 1/Rj). With Ri = Rj = 500 and
                        ' length 100 this gives 0.2 rad, a plain arc. With Ri = 999999 and Rj =
                        ' 500 it gives about 0.1 rad, a transition from a straight.
                        Beta = (.SEG(i).Ri + .SEG(i).Rj) * .SEG(i).Length / 2 / (.SEG(i).Ri * .SEG(i).Rj + 1.0E-20)
                    End If
                    Dim K2 As Double
                    ' A right turn rotates the normal clockwise by Beta, and a left turn rotates
                    ' it counterclockwise.
                    If Not .SEG(i).TurnLeft Then
                        K2 = Math.Tan(A1 - Beta)
                    Else
                        K2 = Math.Tan(A1 + Beta)
                    End If
                    ' Slope of the tangent at the segment end, perpendicular to the rotated
                    ' normal.
                    K1 = -1 / (K2 + 1.0E-30)
                    StartPt = .SEG(i).GetCurvePt(.SEG(i).Length, 0)
                    ' The crossing lies on the end tangent line and serves only as a second point
                    ' on it. From it, DirPt for the next segment is placed 1000 units off the end
                    ' point.
                    Dim CrossPt() As Double = Entity.Cross.GetIntersection(.SEG(i).StartPt, K2, StartPt, K1)
                    DirPt = Maths.Geometry.PointAtLine(-1000, StartPt, CrossPt)
                    ' Chainage advances by each length, so with MileX 1000, segments of length 200
                    ' and 150 start at 1000 and 1200.
                    MileX += .SEG(i).Length
                Next
            End If
        End With
        Return Dat
    End Function
    ''' <summary>
    ''' Builds the alignment from intersection points, where the first and last points are the route
    ''' ends. Each interior point gets, in order, the straight leading up to it, an entry
    ''' transition, a circular arc and an exit transition, skipping any part of zero length. A final
    ''' straight reaches the last point.
    ''' </summary>
    Private Function CurveMain(ByVal Data As DataCenterTypeA) As Datas
        Dim AngleI, AngleJ, BetaI, AlphaY As Double
        Dim LenY, LsI, LsJ, R, MileX, KN As Double
        Dim SegCount As Integer
        Dim IsLeft As Boolean
        Dim Alpha, AlphaAbs, BetaJ As Double
        Dim Seg As Segment
        Dim X, X1, X2, X3, Y, Y1, Y2, Y3 As Double
        Dim SpiralPtI(), SpiralPtJ() As Double
        Dim KI, TanI, KJ, TanJ, K0, LenAB, LenAC, LenBC, DisB, DisC, L0 As Double
        Dim T, E, XI, XJ, YI, YJ As Double
        Dim Dat As New Datas(Me.RouteMain)
        Dim PtA(2) As Double
        Dim PtB(2) As Double
        Dim PtC(2) As Double
        Dim PtFoot(2) As Double
        Dim PtX1(2) As Double
        Dim PtX2(2) As Double
        Dim PtX(2) As Double
        Dim PtIR(2) As Double
        Dim PtYR(2) As Double
        Dim PtJR(2) As Double
        Dim PtZH(2) As Double
        Dim PtI(2) As Double
        Dim PtY(2) As Double
        Dim PtJ(2) As Double
        Dim CurPt(2) As Double
        Dim BaseLine As New Entity.Line
        Dim Origin(2) As Double
        Dim XDir(2) As Double
        XDir(0) = 100
        XDir(1) = 0
        With Dat
            ' Room for four segments per point, trimmed at the end. Each interior point adds up
            ' to four segments and the end adds one more.
            ReDim .SEG(4 * Data.JdNum)
            ' CurPt is where the next straight begins, starting at the first point.
            CurPt = Data.JDPt(0).Pt.Clone()
            MileX = DataIO.RouteMain.GetMileX(StartK)
            ' Only interior points carry a curve. With two points only the final straight is
            ' built, and with one point no segment is built at all.
            For i = 1 To Data.JdNum - 2
                PtA = Data.JDPt(i - 1).Pt.Clone()
                PtB = Data.JDPt(i).Pt.Clone()
                PtC = Data.JDPt(i + 1).Pt.Clone()
                ' Slope of the incoming tangent from A to B.
                K0 = (PtA(1) - PtB(1)) / (PtA(0) - PtB(0))
                ' Foot of the perpendicular from C onto line AB. Its distances to C and to B give
                ' the deflection angle as Atan(DisC/DisB).
                PtFoot = Entity.Cross.GetIntersection(PtA, K0, PtC, -1 / (K0 + 1.0E-20))
                DisC = Maths.Geometry.Distance(PtC, PtFoot)
                DisB = Maths.Geometry.Distance(PtB, PtFoot)
                Alpha = Math.Abs(Math.Atan(DisC / DisB))
                LenAB = Maths.Geometry.Distance(PtA, PtB)
                LenBC = Maths.Geometry.Distance(PtB, PtC)
                LenAC = Maths.Geometry.Distance(PtA, PtC)
                ' When the angle at B is acute, the route turns by more than 90 degrees, so the
                ' supplement is taken. For A(0,0), B(100,0), C(50,100), the foot is (50,0), DisC
                ' is 100, DisB is 50 and Atan gives 63.4 degrees. Since 12500 < 10000 + 12500,
                ' Alpha becomes 116.6 degrees, the true change of heading.
                If LenAC ^ 2 < LenAB ^ 2 + LenBC ^ 2 Then Alpha = 4 * Math.Atan(1) - Alpha
                BaseLine.Pt1 = PtA.Clone()
                BaseLine.Pt2 = PtB.Clone()
                ' The turn is left when C lies left of the directed line from A to B.
                IsLeft = Entity.PointDir.AtLeft(PtC, BaseLine)
                AlphaAbs = Math.Abs(Alpha)
                LsI = Data.LsI(i)
                R = Data.Ri(i)
                LsJ = Data.LsJ(i)
                Dim R1 As Double = Data.StartR(i)
                Dim R2 As Double = Data.Ri(i)
                L0 = R1 * LsI / (R1 - R2)
                If R1 > 99999 Then
                    L0 = LsI
                    R1 = 1.0E+50
                End If
                ' Angle turned along the entry transition, equal to LsI/2 times (1/StartR + 1/Ri).
                ' A start radius above 99999 is taken as 1E+50, so a transition from a straight
                ' gives LsI/(2R): 0.1 rad for LsI 100 and R 500.
                BetaI = LsI / 2 / R1 + LsI / 2 / R2
                R1 = Data.Ri(i)
                R2 = Data.EndR(i)
                L0 = R2 * LsJ / (R2 - R1)
                If R2 >= 99999 Then
                    L0 = LsJ
                    R2 = 1.0E+50
                End If
                ' The same angle for the exit transition, from Ri to EndR.
                BetaJ = LsJ / 2 / R1 + LsJ / 2 / R2
                Seg = New Segment
                ' Running the entry transition from the origin along +x gives its end offsets in a
                ' local frame: XI along the incoming tangent and YI across it. The absolute values
                ' drop the side, which is applied later.
                Seg.StartPt = Origin.Clone()
                Seg.DirPt = XDir.Clone()
                Seg.Ri = Data.StartR(i)
                Seg.Rj = Data.Ri(i)
                Seg.Length = Data.LsI(i)
                Seg.TurnLeft = IsLeft
                SpiralPtI = Seg.GetCurvePt(Seg.Length, 0)
                XI = Math.Abs(SpiralPtI(0))
                YI = Math.Abs(SpiralPtI(1))
                ' The exit transition is run from EndR to Ri, so XJ and YJ are measured from the
                ' exit tangent point back along the outgoing tangent.
                Seg = New Segment
                Seg.StartPt = Origin.Clone()
                Seg.DirPt = XDir.Clone()
                Seg.Ri = Data.EndR(i)
                Seg.Rj = Data.Ri(i)
                Seg.Length = Data.LsJ(i)
                Seg.TurnLeft = IsLeft
                SpiralPtJ = Seg.GetCurvePt(Seg.Length, 0)
                XJ = Math.Abs(SpiralPtJ(0))
                YJ = Math.Abs(SpiralPtJ(1))
                ' The arc takes what the two transitions leave of the deflection. For Alpha 0.6
                ' rad, BetaI and BetaJ both 0.1 and R 500, the arc angle is 0.4 rad and its length
                ' is 200.
                AlphaY = AlphaAbs - (BetaI + BetaJ)
                LenY = R * AlphaY
                X1 = XI
                ' Offsets of the exit tangent point from the entry tangent point, along and across
                ' the incoming tangent. They sum the entry transition, the arc chord of length 2R
                ' sin(AlphaY/2) at angle BetaI + AlphaY/2, and the exit transition rotated by the
                ' deflection.
                X2 = 2 * R * Math.Sin(AlphaY / 2) * Math.Cos(BetaI + AlphaY / 2)
                X3 = XJ * Math.Sin(2 * Math.Atan(1) - AlphaAbs) + YJ * Math.Cos(2 * Math.Atan(1) - AlphaAbs)
                X = X1 + X2 + X3
                Y1 = YI
                Y2 = 2 * R * Math.Sin(AlphaY / 2) * Math.Sin(BetaI + AlphaY / 2)
                Y3 = XJ * Math.Cos(2 * Math.Atan(1) - AlphaAbs) - YJ * Math.Sin(2 * Math.Atan(1) - AlphaAbs)
                Y = Y1 + Y2 + Y3
                ' Tangent length from the entry tangent point to the intersection point. The exit
                ' point lies on the outgoing tangent, so stepping back Y times cot Alpha along the
                ' incoming tangent reaches the intersection.
                T = X - Y * Math.Tan(2 * Math.Atan(1) - AlphaAbs)
                E = Y / Math.Cos(2 * Math.Atan(1) - AlphaAbs)
                ' The entry tangent point is T back from the intersection point, toward the
                ' previous point.
                PtZH = Maths.Geometry.PointAtLine(T, PtB, PtA)
                PtX1 = Maths.Geometry.PointAtLine(X1, PtZH, PtB)
                PtX2 = Maths.Geometry.PointAtLine(X1 + X2, PtZH, PtB)
                PtX = Maths.Geometry.PointAtLine(X, PtZH, PtB)
                ' The entry transition end, arc end and exit point are placed at their
                ' along-tangent distances and then offset sideways. Both sides are computed, and
                ' the right-hand points replace the left-hand ones for a right turn.
                PtI = Maths.Geometry.LeftPoint(PtZH, PtX1, Y1)
                PtIR = Maths.Geometry.RightPoint(PtZH, PtX1, Y1)
                PtY = Maths.Geometry.LeftPoint(PtZH, PtX2, Y1 + Y2)
                PtYR = Maths.Geometry.RightPoint(PtZH, PtX2, Y1 + Y2)
                PtJ = Maths.Geometry.LeftPoint(PtZH, PtX, Y)
                PtJR = Maths.Geometry.RightPoint(PtZH, PtX, Y)
                ' Normal slope of the incoming tangent. It is rotated by BetaI for the arc start
                ' and by BetaI + AlphaY for the arc end, and the rotation sign flips for a right
                ' turn.
                KN = -1 / (K0 + 1.0E-20)
                AngleI = Math.Atan(KN) + BetaI
                AngleJ = Math.Atan(KN) + BetaI + AlphaY
                If Not IsLeft Then
                    PtI(0) = PtIR(0)
                    PtI(1) = PtIR(1)
                    PtY(0) = PtYR(0)
                    PtY(1) = PtYR(1)
                    PtJ(0) = PtJR(0)
                    PtJ(1) = PtJR(1)
                    AngleI = Math.Atan(KN) - BetaI
                    AngleJ = Math.Atan(KN) - BetaI - AlphaY
                End If
                TanI = Math.Tan(AngleI)
                KI = -1 / (TanI + 1.0E-20)
                TanJ = Math.Tan(AngleJ)
                KJ = -1 / (TanJ + 1.0E-20)
                ' These crossings are only second points on the tangents at the arc start and arc
                ' end. They serve as DirPt for the arc and for the exit transition.
                PtIR = Entity.Cross.GetIntersection(PtA, KN, PtI, KI)
                PtYR = Entity.Cross.GetIntersection(PtJ, TanJ, PtY, KJ)
                ' Straight from the current point to the entry tangent point, marked as straight
                ' by radii of 1E+20. Chainage then continues from the segment's MileXj.
                XI = ((PtZH(0) - CurPt(0)) ^ 2 + (PtZH(1) - CurPt(1)) ^ 2) ^ 0.5
                If XI > 0 Then
                    PtA = Maths.Geometry.PointAtLine(-10, PtZH, CurPt)
                    .SEG(SegCount) = New Segment
                    With .SEG(SegCount)
                        .StartPt = CurPt.Clone()
                        .DirPt = PtZH.Clone()
                        .Ri = 1.0E+20
                        .Rj = 1.0E+20
                        .Length = XI
                        .MileXi = MileX
                        .TurnLeft = IsLeft
                        MileX = .MileXj
                    End With
                    SegCount += 1
                Else
                    MsgBox("" & (i - 1) & "" & i & "")
                End If
                ' The entry transition heads from the entry tangent point toward the intersection
                ' point, which lies on the incoming tangent.
                If Math.Abs(LsI) > 0.000001 Then
                    .SEG(SegCount) = New Segment
                    With .SEG(SegCount)
                        .StartPt = PtZH.Clone()
                        .DirPt = Data.JDPt(i).Pt.Clone()
                        .Ri = Data.StartR(i)
                        .Rj = R
                        .Length = LsI
                        .MileXi = MileX
                        .TurnLeft = IsLeft
                        CurPt = PtY.Clone()
                        MileX = .MileXj
                    End With
                    SegCount += 1
                End If
                ' A circular arc keeps the same radius at both ends.
                If LenY > 0.000001 Then
                    .SEG(SegCount) = New Segment
                    With .SEG(SegCount)
                        .StartPt = PtI.Clone()
                        .DirPt = Maths.Geometry.PointAtLine(-10, PtI, PtIR)
                        .Ri = R
                        .Rj = R
                        .Length = LenY
                        .MileXi = MileX
                        .TurnLeft = IsLeft
                        CurPt = PtY.Clone()
                        MileX = .MileXj
                    End With
                    SegCount += 1
                End If
                ' Exit transition. After it, the next straight starts at the exit point PtJ.
                If LsJ > 0.000001 Then
                    .SEG(SegCount) = New Segment
                    With .SEG(SegCount)
                        .StartPt = PtY.Clone()
                        .DirPt = PtYR.Clone()
                        .Ri = R
                        .Rj = Data.EndR(i)
                        .Length = LsJ
                        .MileXi = MileX
                        .TurnLeft = IsLeft
                        CurPt = PtJ.Clone()
                        MileX = .MileXj
                    End With
                    SegCount += 1
                End If
            Next
            ' Final straight from where the last curve ended to the last intersection point,
            ' skipped when the two coincide within 0.0001.
            XI = Maths.Geometry.Distance(Data.JDPt(Data.JdNum - 1).Pt, CurPt)
            If XI > 0.0001 Then
                .SEG(SegCount) = New Segment
                With .SEG(SegCount)
                    .DirPt = Data.JDPt(Data.JdNum - 1).Pt.Clone()
                    .StartPt = CurPt.Clone()
                    .Ri = 1.0E+20
                    .Rj = 1.0E+20
                    .Length = XI
                    .MileXi = MileX
                    .TurnLeft = IsLeft
                    CurPt = PtJ.Clone()
                    MileX = .MileXj
                End With
                SegCount += 1
            End If
        End With
        ' Trims the spare slots. With no segments, SEG becomes Nothing.
        If SegCount > 0 Then
            ReDim Preserve Dat.SEG(SegCount - 1)
            Dat.SegNum = SegCount
        Else
            Dat.SEG = Nothing
        End If
        Return Dat
    End Function
End Class
