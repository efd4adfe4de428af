Imports Entity
Imports Maths
Imports System.Type
Imports FormSet
Imports System.IO
''' <summary>
''' 定位点
''' </summary>
Public Class BeamSite
    ''' <summary>
    ''' Together with RouteID, selects the route that Input loads through RouteMain; GetData
    ''' requires both to be non-empty when LineBeam is not set.
    ''' </summary>
    Public ItemDir As String

    ''' <summary>
    ''' 线路方向
    ''' </summary>
    Public RouteID As String
    Public LineBeam As Boolean '线路形梁
    ''' <summary>
    ''' <para>
    ''' 位置1：中心偏移左右相等时为true,否则为false
    ''' </para>
    ''' <para>
    ''' 位置2：无意义
    ''' </para>
    ''' </summary>
    Public CenterOffsetEqual As Boolean
    ''' <summary>
    ''' When True and LineBeam is not set, GetData reloads the left and right outline files and checks
    ''' their mileage range against the beam ends.
    ''' </summary>
    Public BeamSideFromRouteSide As Boolean
    Public ArmAlignSide As Boolean
    ''' <summary>
    ''' Unless a side ID is 梁端折线, GetData overwrites the left and right chainages of that end with
    ''' values derived from StartPierCenterK.
    ''' </summary>
    Public StartSideID As BeamStartEndID
    Public EndSideID As BeamStartEndID
    Public StartPierID As String
    Public StartPierCenterK As String
    Public LeftSideLine As Pline
    Public RightSideLine As Pline
    Public CenterOffsetD As Double
    ''' <summary>
    ''' Number of OffsetData records stored after it in the data file; these records are only read
    ''' or written when CenterOffsetEqual is False.
    ''' </summary>
    Public CenterOffsetCount As Integer
    Public CenterOffset As List(Of OffsetData)

    ''' <summary>
    ''' Chainages are kept as strings and turned into numeric mileages by RouteMain.GetMileX in
    ''' GetData; each paired angle only chooses the wording of outline error messages.
    ''' </summary>
    Public StartLeftSideK As String
    Public StartLeftSideAngle As Double
    Public StartRightSideK As String
    Public StartRightSideAngle As Double
    Public EndLeftSideK As String
    Public EndLeftSideAngle As Double
    Public EndRightSideK As String
    Public EndRightSideAngle As Double

    ''' <summary>
    ''' Filled at the end of Input from the route named by ItemDir and RouteID; GetData uses its
    ''' StartMile to replace the default pier chainage.
    ''' </summary>
    Public RouteData As Datas

    Dim _BeamSize As BeamSize
    ''' <summary>
    ''' Identity copied from the BeamSize so that every file path is built from the same user,
    ''' directory, beam and railway flag.
    ''' </summary>
    Private _UserID As String, _BeamDir As String, _BeamID As String
    Private _RailWay As Boolean

    Sub New(ByVal BeamSize As BeamSize)
        _BeamSize = BeamSize
        _UserID = BeamSize.UserID
        _BeamDir = BeamSize.BeamDir
        _BeamID = BeamSize.BeamID
        _RailWay = BeamSize.RailWay
    End Sub

    ''' <summary>
    ''' Default property, so Me(Size) returns it: the total length including both gaps, for example
    ''' SumL 30 with gaps 0.05 and 0.05 gives 30.1.
    ''' </summary>
    Default Public ReadOnly Property BeamSumLength(ByVal BeamSize As BeamSize) As Double
        Get
            Return BeamSize.SumL + BeamSize.LeftGap + BeamSize.RightGap
        End Get
    End Property

    ''' <summary>
    ''' The data file and both outline files share one directory from BeamMain.GetDataPath and
    ''' differ only in the appended suffix.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _BeamDir, _BeamID, _RailWay) & "Data.BeamSite"
        End Get
    End Property

    Public ReadOnly Property LeftSideOutLineFile() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _BeamDir, _BeamID, _RailWay) & "LSideOutLine.BeamSite"
        End Get
    End Property

    Public ReadOnly Property RightSideOutLineFile() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _BeamDir, _BeamID, _RailWay) & "RSideOutLine.BeamSite"
        End Get
    End Property

    Public Sub Input()
        If StopProgram Then Exit Sub
        ' With Resume Next, a failed read leaves the affected fields at their AutoFill or previous
        ' values rather than raising.
        On Error Resume Next
        ' Defaults are set first, so a beam with no data file still gets a complete set of values.
        Call AutoFill()

        If System.IO.File.Exists(FileName) Then
            FileOpen(21, FileName, OpenMode.Binary)
            Dim ii As Integer
            Dim Offset As OffsetData
            ' The fields must be read in exactly the order Write stores them, because the binary
            ' file has no field names.
            FileGetObject(21, LineBeam)
            FileGetObject(21, ItemDir)
            FileGetObject(21, RouteID)
            FileGetObject(21, StartPierID)
            FileGetObject(21, StartPierCenterK)
            FileGetObject(21, StartLeftSideK)
            FileGetObject(21, StartLeftSideAngle)
            FileGetObject(21, StartRightSideK)
            FileGetObject(21, StartRightSideAngle)
            FileGetObject(21, EndLeftSideK)
            FileGetObject(21, EndLeftSideAngle)
            FileGetObject(21, EndRightSideK)
            FileGetObject(21, EndRightSideAngle)
            FileGetObject(21, CenterOffsetEqual)
            FileGetObject(21, CenterOffsetCount)

            ' Uses the same condition as Write, so offset records are only consumed when they were
            ' written and the remaining fields stay aligned.
            If CenterOffsetCount > 0 And Not CenterOffsetEqual Then
                CenterOffset = New List(Of OffsetData)
                For ii = 0 To CenterOffsetCount - 1
                    Offset = New OffsetData
                    With Offset
                        .Ki = ""
                        FileGetObject(21, Offset.Ki)
                        .OffsetD = 0
                        FileGetObject(21, Offset.OffsetD)
                        .LineType = CurveTypeID.三次曲线
                        FileGetObject(21, Offset.LineType)
                    End With
                    ' Ki is stored as a numeric string, so it converts straight to the mileage
                    ' used by GetData's offset range check.
                    Offset.MileX = CDbl(Offset.Ki)
                    CenterOffset.Add(Offset)
                Next
            End If
            FileGetObject(21, BeamSideFromRouteSide)
            FileGetObject(21, CenterOffsetD)
            FileGetObject(21, StartSideID)
            FileGetObject(21, EndSideID)
            FileGetObject(21, ArmAlignSide)
            FileClose(21)
        End If

        ' For a LineBeam the route selection, offsets and start chainages read from the file are
        ' discarded; the numeric zeros become the string "0".
        If LineBeam Then
            BeamSideFromRouteSide = False
            ItemDir = ""
            RouteID = ""
            CenterOffsetCount = 0
            CenterOffsetD = 0
            CenterOffset = Nothing
            StartPierCenterK = 0
            StartLeftSideK = 0
            StartRightSideK = 0
        End If


        ' Loads the route after the fields are settled, so RouteData always reflects the ItemDir
        ' and RouteID that remain after the reset above.
        Dim rr As New RouteMain(_UserID, ItemDir, RouteID, _RailWay)
        rr.Input()
        RouteData = New Datas(rr)
        RouteData.GetDatas()


    End Sub

    ''' <summary>
    ''' 默认填充
    ''' </summary>
    Private Sub AutoFill()
        If StopProgram Then Exit Sub
        RouteID = ""
        ' "K0+100" and "B1" act as placeholders: GetData replaces this exact chainage with
        ' RouteData.StartMile + 50 and fills an empty pier ID with "B1".
        LineBeam = True
        CenterOffsetEqual = True
        BeamSideFromRouteSide = False
        StartSideID = BeamStartEndID.正交
        EndSideID = BeamStartEndID.正交
        StartPierID = "B1"
        StartPierCenterK = "K0+100"
        CenterOffsetCount = 0
        CenterOffset = Nothing
        StartLeftSideK = 0
        StartLeftSideAngle = 0
        StartRightSideK = 0
        StartRightSideAngle = 0
        EndLeftSideAngle = 0
        EndRightSideAngle = 0

    End Sub

    Public Sub Write()
        If StopProgram Then Exit Sub
        ' The write order below is the file format that Input reads back field for field.
        FileOpen(11, FileName, OpenMode.Binary)
        FilePutObject(11, LineBeam) '<!--线路形梁-->
        FilePutObject(11, ItemDir)
        FilePutObject(11, RouteID) '<!--线路方向-->
        FilePutObject(11, StartPierID)
        FilePutObject(11, StartPierCenterK)
        FilePutObject(11, StartLeftSideK)
        FilePutObject(11, StartLeftSideAngle)
        FilePutObject(11, StartRightSideK)
        FilePutObject(11, StartRightSideAngle)
        FilePutObject(11, EndLeftSideK)
        FilePutObject(11, EndLeftSideAngle)
        FilePutObject(11, EndRightSideK)
        FilePutObject(11, EndRightSideAngle)
        FilePutObject(11, CenterOffsetEqual)

        FilePutObject(11, CenterOffsetCount)
        Dim ii As Integer
        ' CenterOffset must hold at least CenterOffsetCount entries here, otherwise the indexer
        ' fails once ii passes its count.
        If CenterOffsetCount > 0 And Not CenterOffsetEqual Then
            For ii = 0 To CenterOffsetCount - 1
                FilePutObject(11, CenterOffset(ii).Ki)
                FilePutObject(11, CenterOffset(ii).OffsetD)
                FilePutObject(11, CenterOffset(ii).LineType)
            Next ii
        End If

        FilePutObject(11, BeamSideFromRouteSide)
        FilePutObject(11, CenterOffsetD) '<!--中心偏移量-->
        FilePutObject(11, StartSideID) '<!--梁端类型-->
        FilePutObject(11, EndSideID)
        FilePutObject(11, ArmAlignSide)
        FileClose(11)


    End Sub

    ''' <summary>
    ''' Overwrites both outlines in memory; a missing file leaves the matching outline as Nothing.
    ''' </summary>
    Public Sub InputSideLine()
        LeftSideLine = ReadSideLine(LeftSideOutLineFile)
        RightSideLine = ReadSideLine(RightSideOutLineFile)
    End Sub

    Private Function ReadSideLine(ByVal file As String) As Pline
        On Error Resume Next
        ' A missing file returns Nothing, while a file whose count is zero returns an empty Pline,
        ' so callers must check both cases.
        If file = "" Or Not System.IO.File.Exists(file) Then Return Nothing

        Dim i As Integer
        Dim MileX As Double
        Dim Pline As New Pline, p As New Point

        FileOpen(21, file, OpenMode.Binary)

        ' Binary file positions start at 1, so this reads from the first byte, where WriteSideLine
        ' puts the point count.
        Seek(21, 1)

        Dim x As Integer, y As Double, z As Double
        ' Each point follows as three Doubles: first coordinate, second coordinate, then mileage,
        ' matching WriteSideLine.
        FileGetObject(21, x)

        If x > 0 Then
            For i = 0 To x - 1
                FileGetObject(21, y)
                FileGetObject(21, z)
                FileGetObject(21, MileX)
                p = New Point
                p.Pt(0) = y : p.Pt(1) = z
                p.Mile = MileX
                Pline.Pts.Add(p)
            Next

        End If
        FileClose(21)

        Return Pline
    End Function


    Public Sub WriteLeftSideOutLine()
        WriteSideLine(LeftSideOutLineFile, LeftSideLine)
    End Sub

    Public Sub WriteRightSideOutLine()
        WriteSideLine(RightSideOutLineFile, RightSideLine)
    End Sub

    Private Sub WriteSideLine(ByVal file As String, ByVal pline As Pline)
        If StopProgram Then Exit Sub

        ' An empty outline writes nothing, so any existing file keeps its old contents.
        If pline Is Nothing OrElse pline.Pts Is Nothing OrElse pline.Pts.Count = 0 Then Exit Sub

        Dim i As Integer

        FileOpen(22, file, OpenMode.Binary)

        ' The count is written first so that ReadSideLine knows how many coordinate triples to
        ' read.
        FilePutObject(22, pline.Pts.Count)

        For i = 0 To pline.Pts.Count - 1
            FilePutObject(22, pline.Pts(i).Pt(0))
            FilePutObject(22, pline.Pts(i).Pt(1))
            FilePutObject(22, pline.Pts(i).Mile)
        Next

        FileClose(22)

    End Sub

    Public Function GetData(ByVal Size As BeamSize, ByVal CenterCurve As Datas, ByVal Msg As ShowMsg) As Boolean
        If StopProgram Then Exit Function


        If StartPierID = "" Then StartPierID = "B1"
        ' The placeholder chainage is replaced by a number 50 beyond the route start, for example
        ' a StartMile of 100 gives 150.
        If StartPierCenterK = "" Or StartPierCenterK = "K0+100" Then StartPierCenterK = Me.RouteData.StartMile + 50
        If Me.StartSideID <> BeamStartEndID.梁端折线 Then
            Me.StartLeftSideK = Me.StartPierCenterK
            Me.StartRightSideK = Me.StartLeftSideK
        End If
        If Me.EndSideID <> BeamStartEndID.梁端折线 Then
            ' For example, a pier centre of 150 with SumL 30 and gaps of 0.05 gives 180.1 for both
            ' end chainages.
            Me.EndLeftSideK = RouteMain.GetMileX(Me.StartPierCenterK) + Me(Size)
            Me.EndRightSideK = Me.EndLeftSideK
        End If

        Dim s1, s2, e1, e2, ss, ee, t As Double
        s1 = RouteMain.GetMileX(StartLeftSideK)
        s2 = RouteMain.GetMileX(StartRightSideK)
        e1 = RouteMain.GetMileX(EndLeftSideK)
        e2 = RouteMain.GetMileX(EndRightSideK)

        ' FormatNumber rounds the curve limits to two decimals, and the result converts back to
        ' Double, so endpoints are compared at centimetre precision.
        ss = FormatNumber(CenterCurve.StartMile, 2)
        ee = FormatNumber(CenterCurve.LastMile, 2)

        If Not Msg Is Nothing Then Msg.AddMsg("检查梁端：", False)
        '检查梁端
        Dim b As Boolean = True
        ' Each of the four end chainages must lie within the centre curve's range, ends included;
        ' a failure shows a dialog but the checks still continue.
        If Not (s1 >= ss And s1 <= ee) Then
            MsgBox("梁端里程与中心曲线不符，里程：" & ss & "-" & ee & _
                    "，左梁端里程：" & s1 & "，请修改")
            b = False
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("    左梁端判断正确", False)
        End If

        If Not (s2 >= ss And s2 <= ee) Then
            MsgBox("梁端里程与中心曲线不符，里程：" & ss & "-" & ee & _
                    "，右梁端里程：" & s2 & "，请修改")
            b = False
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("    右梁端判断正确", False)
        End If

        If Not (e1 >= ss And e1 <= ee) Then
            MsgBox("梁端里程与中心曲线不符，里程：" & ss & "-" & ee & _
                    "，左梁端里程：" & e1 & "，请修改")
            b = False
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("    右梁端判断正确", False)
        End If

        If Not (e2 >= ss And e2 <= ee) Then
            MsgBox("梁端里程与中心曲线不符，里程：" & ss & "-" & ee & _
                    "，右梁端里程：" & e2 & "，请修改")
            b = False
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("    右梁端判断正确", False)
        End If

        ' Only the right side is measured, with a tolerance of ±5 around SumL: with SumL 30, s2
        ' 100 and e2 133, t is 33 and the check fails.
        t = e2 - s2
        If t < Size.SumL - 5 Or t > Size.SumL + 5 Then
            MsgBox("梁端里程与梁长不符，" & _
                    "右梁端距离：" & e2 - s2 & _
                    "，左梁端：" & s2 & "，右梁端：" & e2 & _
                    "，" & "梁长：" & Size.SumL, MsgBoxStyle.Exclamation)
            b = False
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("    梁长判断正确", False)
        End If

        ' The larger absolute angle at each end only chooses between the wording for a rotated end
        ' (above 0.1) and a perpendicular one.
        Dim d1 As Double = Math.Max(Math.Abs(StartLeftSideAngle), Math.Abs(StartRightSideAngle))
        Dim d2 As Double = Math.Max(Math.Abs(EndLeftSideAngle), Math.Abs(EndRightSideAngle))


        If Not LineBeam Then
            If ItemDir = "" Or RouteID = "" Then
                MsgBox("线路形梁时，线路方向、线路编号不能为空")
                b = False
            Else
                If Not Msg Is Nothing Then Msg.AddMsg("线路形梁方向正确", False)
            End If

            If Not CenterOffsetEqual Then
                ' Without offset data the function leaves at once and returns the default False,
                ' skipping the remaining checks and the final summary message.
                If CenterOffset Is Nothing OrElse CenterOffset.Count = 0 Then
                    MsgBox("中线偏移为变量时，解算后偏移量信息不存在，" & _
                           "请按确定按钮，等待自动插入")
                    b = False
                    Exit Function
                End If
                ' From here on s1 and e1 are reused, while s2 and e2 keep the right-side start and
                ' end chainages used as bounds below.
                s1 = Me.CenterOffset(0).MileX
                e1 = Me.CenterOffset(Me.CenterOffset.Count - 1).MileX
                If Not (s1 >= ss And s1 <= ee) Then
                    MsgBox("梁端偏移与中心曲线不符，里程：" & ss & "-" & ee & _
                            "，前梁端偏移里程：" & s1 & "，请修改")
                    b = False
                    If Not Msg Is Nothing Then Msg.AddMsg("检查偏移数据", False)
                End If
                If Not (e1 >= ss And e1 <= ee) Then
                    MsgBox("梁端偏移与中心曲线不符，里程：" & ss & "-" & ee & _
                            "，后梁端偏移里程：" & e1 & "，请修改")
                    b = False
                Else
                    If Not Msg Is Nothing Then Msg.AddMsg("检查偏移数据正确", False)
                End If
            End If

            If Me.BeamSideFromRouteSide Then
                Me.InputSideLine()

                If Me.LeftSideLine Is Nothing OrElse Me.LeftSideLine.Pts Is Nothing Then
                    MsgBox("指定外边线时，无左梁端外边线，请先完成对左梁端外边线的编辑。")
                    b = False
                Else
                    ' Each outline's endpoints are projected onto the centre curve to get
                    ' mileages, which must lie strictly between s2 and e2.
                    s1 = CenterCurve.GetMileageFormPoint(Me.LeftSideLine.Pt1, True)
                    e1 = CenterCurve.GetMileageFormPoint(Me.LeftSideLine.Pt2, True)
                    s1 = FormatNumber(s1, 2)
                    e1 = FormatNumber(e1, 2)
                    If Not (s1 > s2 And e1 < e2) Then
                        Dim msg1 As String
                        If d1 > 0.1 Then
                            msg1 = "指定外边线时，左梁端中心线需要转角，其外边线范围：" & s1 & "-" & e1 & _
                            "不在，中心线范围：" & s2 & "-" & e2 & "内。请修改外边线的线形。"

                        Else
                            msg1 = "指定外边线时，左梁端中心线垂直，其外边线范围：" & s1 & "-" & e1 & _
                            "不在，中心线范围：" & s2 & "-" & e2 & "内。请修改外边线的线形。"

                        End If
                        MsgBox(msg1)
                        b = False
                    Else
                        If Not Msg Is Nothing Then Msg.AddMsg("检查左外边线梁端范围正确", False)
                    End If
                    ' The outline must also start at or after the curve start and end no more than
                    ' 50 past it: with ss 100, a range of 120-145 passes and 120-160 fails.
                    If Not (s1 >= ss And e1 <= ss + 50) Then
                        Dim msg1 As String
                        If d1 > 0.1 Then
                            msg1 = "指定外边线时，左梁端中心线需要转角，其外边线范围：" & s1 & "-" & e1 & _
                            "与前一梁端左梁端离中心的距离大于50。请修改外边线的线形。"

                        Else
                            msg1 = "指定外边线时，左梁端中心线垂直，其外边线范围：" & s1 & "-" & e1 & _
                            "与前一梁端左梁端离中心的距离大于50。请修改外边线的线形。"

                        End If
                        MsgBox(msg1)
                        b = False
                    Else
                        If Not Msg Is Nothing Then Msg.AddMsg("检查左外边线梁端离中线范围正确", False)

                    End If

                End If


                If Me.RightSideLine Is Nothing OrElse Me.RightSideLine.Pts Is Nothing Then
                    MsgBox("指定外边线时，无右梁端外边线，请先完成对右梁端外边线的编辑。")
                    b = False
                Else
                    s1 = CenterCurve.GetMileageFormPoint(Me.RightSideLine.Pt1, True)
                    e1 = CenterCurve.GetMileageFormPoint(Me.RightSideLine.Pt2, True)
                    s1 = FormatNumber(s1, 2)
                    e1 = FormatNumber(e1, 2)
                    If Not (s1 > s2 And e1 < e2) Then
                        Dim msg1 As String
                        ' The right outline's wording is chosen with d2, the larger angle at the
                        ' end of the beam.
                        If d2 > 0.1 Then
                            msg1 = "指定外边线时，左梁端中心线需要转角，其外边线范围：" & s1 & "-" & e1 & _
                            "不在，中心线范围：" & s2 & "-" & e2 & "内。请修改外边线的线形。"

                        Else
                            msg1 = "指定外边线时，左梁端中心线垂直，其外边线范围：" & s1 & "-" & e1 & _
                            "不在，中心线范围：" & s2 & "-" & e2 & "内。请修改外边线的线形。"

                        End If
                        MsgBox(msg1)
                        b = False
                    Else
                        If Not Msg Is Nothing Then Msg.AddMsg("检查右外边线梁端范围正确", False)
                    End If
                    If Not (s1 >= ss And e1 <= ss + 50) Then
                        Dim msg1 As String
                        If d2 > 0.1 Then
                            msg1 = "指定外边线时，右梁端中心线需要转角，其外边线范围：" & s1 & "-" & e1 & _
                            "与前一梁端右梁端离中心的距离大于50。请修改外边线的线形。"

                        Else
                            msg1 = "指定外边线时，右梁端中心线垂直，其外边线范围：" & s1 & "-" & e1 & _
                            "与前一梁端右梁端离中心的距离大于50。请修改外边线的线形。"

                        End If
                        MsgBox(msg1)
                        b = False
                    Else
                        If Not Msg Is Nothing Then Msg.AddMsg("检查右外边线梁端离中线范围正确", False)
                    End If

                End If

            End If
        End If

        ' b stays True only if no check failed, so the caller gets one combined result after the
        ' user has seen every failure dialog.
        If b Then
            If Not Msg Is Nothing Then Msg.AddMsg("检查梁端信息成功", False)
        Else
            If Not Msg Is Nothing Then Msg.AddMsg("检查梁端信息失败", False)
        End If

        Return b

    End Function

End Class
