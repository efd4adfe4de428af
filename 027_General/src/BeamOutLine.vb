Public Class BeamOutLine
    ''' <summary>
    ''' Span records in route order, kept as given to the constructor and only read afterwards.
    ''' </summary>
    Dim Datas As SpanData()
    ''' <summary>
    ''' Number of spans, left at zero when Datas is Nothing or empty, so later loops are bounded by
    ''' it rather than by the array.
    ''' </summary>
    Dim DataNum As Integer
    Public Sub New(ByVal Datas As SpanData())
        Me.Datas = Datas
        If Datas IsNot Nothing AndAlso Datas.Length > 0 Then
            DataNum = UBound(Datas) + 1
        Else
            DataNum = 0
        End If
    End Sub
    ''' <summary>
    ''' Produces one polyline per group of spans that share a girder file, in route order, and
    ''' returns Nothing when no span names a girder file or no outline is produced.
    ''' </summary>
    Public Function GetBeamOutline(ByVal LongSection As DataIO.RouteVatical, ByVal ScaleK As Double, ByVal MinGap As Double) As Entity.Pline()
        Dim DataCross As DataIO.DataCross
        Dim i As Integer
        Dim j As Integer
        Dim I1s() As Double
        Dim I2s() As Double
        Dim DKs() As Double
        Dim JS As Integer
        Dim ks() As Integer
        Dim Plines() As Entity.Pline
        Dim B1s() As Double
        Dim HastoBeams As DataIO.BeamSize()
        Dim BeamFiles As String()
        Dim Sections As BeamData.vSection()
        ' Each distinct girder size is loaded once, and Nothing here means no span references a
        ' girder file.
        HastoBeams = GetSameBeamSize(LongSection.RouteMain)
        If HastoBeams Is Nothing Then
            Return Nothing
        End If
        ' Sections(j) is built from HastoBeams(j), so the matching index j found later picks the
        ' cross-section shape that belongs to that span's size.
        ReDim Sections(UBound(HastoBeams))
        For i = 0 To UBound(HastoBeams)
            Sections(i) = New BeamData.vSection(HastoBeams(i))
            Call Sections(i).GetOutline()
        Next
        ReDim I2s(DataNum - 1)
        ReDim DKs(DataNum - 1)
        ReDim ks(DataNum - 1)
        ReDim I1s(DataNum - 1)
        ReDim B1s(DataNum - 1)
        ReDim BeamFiles(DataNum - 1)
        ReDim Plines(UBound(Datas))
        ' The cross data is read once and the same instance is handed to every per-group call.
        DataCross = New DataIO.DataCross(LongSection.RouteMain)
        Call DataCross.Input()
        i = 0
        ' A span with a girder file starts a group of Size.SpanNum spans drawn as one outline, so
        ' the index jumps past the whole group; for example, at i = 3 with SpanNum = 3 the next
        ' span examined is 6.
        Do
            If Datas(i).BeamDirFile <> "" Then
                For j = 0 To UBound(HastoBeams)
                    If Datas(i).Size.BeamFileID = HastoBeams(j).BeamFileID Then
                        ' The group's start mileage comes from the MileX of the record just before
                        ' the group.
                        Plines(JS) = GetBeamOutline(Datas(i - 1).MileX, DataCross, Datas(i).Size, Sections(j), LongSection, ScaleK, MinGap)
                        JS = JS + 1
                    End If
                Next
                i = i + System.Math.Max(Datas(i).Size.SpanNum, 1)
            Else
                i = i + 1
            End If
        Loop While i < DataNum
        ' Unused slots are trimmed away.
        If JS > 0 Then
            ReDim Preserve Plines(JS - 1)
        Else
            Plines = Nothing
        End If
        Return Plines
    End Function
    ''' <summary>
    ''' Gathers the girder file names of all non-empty spans, removes repeats with RejectSame, and
    ''' loads one BeamSize for each remaining file.
    ''' </summary>
    Public Function GetSameBeamSize(ByVal RouteMain As DataIO.RouteMain) As DataIO.BeamSize()
        Dim BeamDirFiles() As String
        Dim i As Integer
        Dim j As Integer
        Dim N As Integer
        Dim Beams As DataIO.BeamSize()
        Dim TypeID As String
        Dim SizeID As String
        If Datas Is Nothing Then Return Nothing
        ReDim BeamDirFiles(UBound(Datas))
        For i = 0 To UBound(Datas)
            If Datas(i) Is Nothing Then Continue For
            If Datas(i).BeamDirFile = "" Then Continue For
            BeamDirFiles(N) = Datas(i).BeamDirFile
            N = N + 1
        Next
        If N = 0 Then Return Nothing
        ReDim Preserve BeamDirFiles(N - 1)
        BeamDirFiles = Maths.Array.RejectSame(BeamDirFiles)
        '--------------------------------------------------------
        ReDim Beams(UBound(BeamDirFiles))
        TypeID = ""
        SizeID = ""
        For i = 0 To UBound(BeamDirFiles)
            ' TypeID and SizeID are filled by reference from the file name before each BeamSize is
            ' created.
            Call DataIO.Method.GetBeamDirID(BeamDirFiles(i), TypeID, SizeID)
            Beams(i) = New DataIO.BeamSize(RouteMain.UserID, TypeID, SizeID, RouteMain.RailWay)
            Call Beams(i).Input()
            Call Beams(i).GetData()
        Next
        Return Beams
    End Function
    ''' <summary>
    ''' I1 is the group's start and I2 its end including both gaps; for example, MileS 100, LeftGap
    ''' 0.5, L 32 and RightGap 0.5 give I2 = 133.
    ''' </summary>
    Private Function GetBeamOutline(ByVal MileS As Double, ByVal DataCross As DataIO.DataCross,
                                    ByVal Spandata As DataIO.BeamSize,
                                    ByVal Outlines As BeamData.vSection,
                                    ByVal LongSection As DataIO.RouteVatical,
                                    ByVal ScaleK As Double,
                                    Optional ByVal MinGap As Double = 0.2) As Entity.Pline
        Dim DW As Double
        Dim I1 As Double
        Dim I2 As Double
        Dim L As Double
        Dim DK As Double
        Dim B1 As Double
        Dim CrossDatas As DataIO.CrossData
        '
        Dim PLineL As Entity.Pline
        Dim i As Integer
        Dim PTs() As Double
        Dim StartDK As Double
        Dim pt As Entity.Point
        Dim PLine As Entity.Pline
        Dim JS As Integer
        Dim XisL() As Double
        Dim JPts() As Double
        Dim XX As Double
        Dim Dx As Double
        Dim I3 As Double
        Dim I4 As Double
        Dim PtKs() As Double
        '--------------------------------------------------
        L = Spandata.SumL
        ReDim PTs(2)
        ' The local reference point is mid-length at height zero, and it is moved onto JPts.
        PTs(0) = L / 2
        PTs(1) = 0
        I1 = MileS
        I2 = MileS + Spandata.LeftGap + L + Spandata.RightGap
        '-------------------------------
        CrossDatas = DataCross.GetMidData(I1)
        CrossDatas = DataCross.GetMidData(I2)
        Dim D1 As Double
        Dim D2 As Double
        D1 = LongSection.CurvePts.GetMidY(I1)
        D2 = LongSection.CurvePts.GetMidY(I2)
        ' StartDK is negative TrackToTop, so the girder is drawn that far below the profile
        ' elevation.
        StartDK = -Spandata.TrackToTop
        ReDim JPts(2)
        JPts(0) = (I1 + I2) / 2
        ' JPts is the midpoint of the chord joining the profile elevations at I1 and I2, lowered
        ' by TrackToTop.
        JPts(1) = (D1 + D2) / 2 + StartDK
        I3 = Spandata.LeftGap
        I4 = Spandata.RightGap
        ' DW becomes the end cut passed to Cut_F_Rsh; for example, MinGap 0.2, ScaleK 0.1 and
        ' LeftGap 0.5 give 2 - 0.5 = 1.5.
        DW = MinGap / ScaleK - Spandata.LeftGap
        I3 = Math.Min(MinGap / ScaleK, Spandata.LeftGap)
        I4 = Math.Min(MinGap / ScaleK, Spandata.RightGap)
        ' Cast-in-place and precast girders are drawn as a rigid shape. It is cut, centred on
        ' JPts, then turned by the chord angle Dx so it lies straight between the two end
        ' elevations.
        If Spandata.ConMethod = DataIO.ConstructionMethod.支架现浇 Or Spandata.ConMethod = DataIO.ConstructionMethod.预制整体架设 Then
            Dx = Maths.Geometry.Angle(I2 - I1, D2 - D1)
            PLine = Outlines.OutLine.Copy(False)
            Call Cut_F_Rsh(PLine, L, DW)
            PLine = PLine.Move(PTs, JPts)
            PLine = PLine.Rotate(JPts, Dx)
        Else
            Dim TopLine As Entity.Pline
            Dim LowLine As Entity.Pline
            TopLine = Outlines.TopLine.Copy(False)
            LowLine = Outlines.LowLine.Copy(False)
            Call Cut_F_Rsh(TopLine, L, DW)
            Call Cut_F_Rsh(LowLine, L, DW)
            '计算偏移量
            XX = JPts(0) - PTs(0)
            For i = 0 To TopLine.Pts.Count - 1
                pt = New Entity.Point
                pt.Pt(0) = TopLine.Pts(i).Pt(0) + XX
                pt.Pt(1) = TopLine.Pts(i).Pt(1)
                TopLine.Pts(i) = pt
            Next
            For i = 0 To LowLine.PtNum - 1
                pt = New Entity.Point
                pt.Pt(0) = LowLine.Pts(i).Pt(0) + XX
                pt.Pt(1) = LowLine.Pts(i).Pt(1)
                LowLine.Pts(i) = pt
            Next
            ' Profile x positions between I1 and I2 become extra vertices, so the lifted lines
            ' follow the vertical curve instead of cutting across it.
            XisL = LongSection.GetRangeXi(I1, I2, 1)
            '-------
            TopLine = Me.AddMidPoints(TopLine, XisL)
            LowLine = Me.AddMidPoints(LowLine, XisL)
            ' Each vertex is raised by the profile elevation at its own x plus StartDK, which
            ' bends the top line with the track.
            For i = 0 To TopLine.PtNum - 1
                pt = New Entity.Point
                XX = TopLine.Pts(i).Pt(0)
                CrossDatas = DataCross.GetMidData(XX)
                pt.Pt(0) = XX
                pt.Pt(1) = TopLine.Pts(i).Pt(1) + LongSection.CurvePts.GetMidY(TopLine.Pts(i).Pt(0)) + StartDK
                TopLine.Pts(i) = pt
            Next
            For i = 0 To LowLine.PtNum - 1
                pt = New Entity.Point
                XX = LowLine.Pts(i).Pt(0)
                CrossDatas = DataCross.GetMidData(XX)
                pt.Pt(0) = XX
                pt.Pt(1) = LowLine.Pts(i).Pt(1) + LongSection.CurvePts.GetMidY(LowLine.Pts(i).Pt(0)) + StartDK
                LowLine.Pts(i) = pt
            Next
            ' The shifted and bent top and bottom lines are joined into the single outline that is
            ' returned.
            PLine = Entity.Pline.LinkTwoPlines(TopLine, False, LowLine, True, True)
        End If
        Return PLine
    End Function
    ''' <summary>
    ''' Sorts Xa ascending in place, so the caller's array is reordered. For each segment it emits
    ''' the start vertex, then every Xa value strictly between the segment's x ends, with y linearly
    ''' interpolated. Segments running in either x direction are handled.
    ''' </summary>
    Public Function AddMidPoints(ByVal PLine As Entity.Pline, ByVal Xa As Double()) As Entity.Pline
        Dim i As Integer
        Dim J As Integer
        Dim kJS As Integer
        Dim X1 As Double
        Dim X2 As Double
        Dim Xs() As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim Ys() As Double
        Dim JS As Integer
        Dim AutoCrossData As DataIO.CrossData
        Dim pt As Entity.Point
        Dim Pl As Entity.Pline
        Call Maths.Array.MintoMax(Xa)
        ' Sized for every original vertex plus one entry per Xa value, then trimmed to kJS.
        ReDim Xs(UBound(Xa) + PLine.PtNum)
        ReDim Ys(UBound(Xa) + PLine.PtNum)
        kJS = 0
        For i = 0 To PLine.PtNum - 2
            X1 = PLine.Pts(i).Pt(0)
            y1 = PLine.Pts(i).Pt(1)
            X2 = PLine.Pts(i + 1).Pt(0)
            y2 = PLine.Pts(i + 1).Pt(1)
            Xs(kJS) = X1
            Ys(kJS) = y1
            kJS = kJS + 1
            For J = If(X2 < X1, UBound(Xa), 0) To If(X2 < X1, 0, UBound(Xa)) Step If(X2 < X1, -1, 1)
                If (X2 > X1 And Xa(J) > X1 And Xa(J) < X2) Or (X2 < X1 And Xa(J) < X1 And Xa(J) > X2) Then
                    Xs(kJS) = Xa(J)
                    ' For example, X1 0, y1 2, X2 10, y2 4 and Xa 5 give y 3. The 1e-20 keeps the
                    ' divisor non-zero.
                    Ys(kJS) = y1 + (Xa(J) - X1) * (y2 - y1) / (X2 - X1 + 1.0E-20)
                    kJS = kJS + 1
                End If
            Next
        Next
        ' The loop only emits segment start points, so the final vertex is appended here once.
        Xs(kJS) = PLine.Pt2(0)
        Ys(kJS) = PLine.Pt2(1)
        kJS = kJS + 1
        '-----------------
        ReDim Preserve Xs(kJS - 1)
        ReDim Preserve Ys(kJS - 1)
        '------------------------------
        Pl = New Entity.Pline
        For i = 0 To UBound(Xs)
            pt = New Entity.Point
            pt.Pt(0) = Xs(i)
            pt.Pt(1) = Ys(i)
            Pl.Pts.Add(pt)
        Next
        Return Pl
    End Function
    ''' <summary>
    ''' Clamps every x coordinate in place into the range MinGap to MaxRsh - MinGap; for example,
    ''' MaxRsh 32 with MinGap 1.5 limits x to 1.5 through 30.5. Callers pass DW as MinGap.
    ''' </summary>
    Private Sub Cut_F_Rsh(ByRef PLine As Entity.Pline, ByVal MaxRsh As Double, ByVal MinGap As Double)
        Dim i As Integer
        For i = 0 To PLine.PtNum - 1
            If PLine.Pts(i).Pt(0) < MinGap Then PLine.Pts(i).Pt(0) = MinGap
            If PLine.Pts(i).Pt(0) > MaxRsh - MinGap Then PLine.Pts(i).Pt(0) = MaxRsh - MinGap
        Next

    End Sub

End Class
