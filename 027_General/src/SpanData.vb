''' <summary>
''' Holds the span records of one bridge and moves them between a binary file, string tables and the
''' beam-size data. Most methods do nothing unless LanguageID is _LanguageID.China.
''' </summary>
Public Class BeamsSite
    Dim Datas1 As SystemData.Datas
    Public SameBeam() As String '标准梁号
    Public Sizes() As DataIO.BeamSize '全线梁部尺寸类
    Public Count As Integer '跨数
    ''' <summary>
    ''' One record per pier line. Record 0 is the starting pier, and each later record is the span
    ''' ending at its pier. Input and GetData fill these records from the file or from a table.
    ''' </summary>
    Public Datas() As SpanData '跨数据
    Public ControlID As String     '下部设计计算表格用
    Public ControlK As String      '下部设计计算表格用

    Dim pMainID As String
    Dim pRailWay As Boolean

    ''' <summary>
    ''' The file is named BeamsSite.him and sits under the route's data path, so each route keeps
    ''' its own span layout.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return RouteMain.GetDataPath & "BeamsSite.him"
        End Get
    End Property
    ''' <summary>
    ''' Keeps the user ID and the railway flag so that GetSameBeamSize can build each BeamSize with
    ''' them.
    ''' </summary>
    Sub New(ByVal RouteMain As DataIO.RouteMain)
        Me.RouteMain = RouteMain
        pMainID = RouteMain.UserID
        pRailWay = RouteMain.RailWay
    End Sub
    ''' <summary>
    ''' Builds the table for the lower-structure calculation. Arr0 holds ControlID and then
    ''' ControlK. Each ArrA row holds LeftPierID, MileK, Distance and BeamDirFile in that column
    ''' order, and GetData reads the columns back in the same order. When there are no records, ArrA
    ''' is left as passed in.
    ''' </summary>
    Public Sub GetArray(ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String))
        If LanguageID = _LanguageID.China Then
            Arr0 = New List(Of String)
            Arr0.Add(ControlID)
            Arr0.Add(ControlK)

            If Datas Is Nothing Then Exit Sub
            If Datas.Length = 0 Then Exit Sub

            ReDim ArrA(UBound(Datas))
            For i As Integer = 0 To UBound(Datas)
                ArrA(i) = New List(Of String)
                ArrA(i).Add(Datas(i).LeftPierID)
                ArrA(i).Add(Datas(i).MileK)
                ArrA(i).Add(Datas(i).Distance)
                ArrA(i).Add(Datas(i).BeamDirFile)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reverses GetArray. Count is taken from the number of rows in ArrA. An empty or missing ArrA
    ''' sets Count to 0 and exits, leaving Datas as it was.
    ''' </summary>
    Public Sub GetData(ByVal Arr0 As List(Of String), ByVal ArrA() As List(Of String))
        If LanguageID = _LanguageID.China Then
            If Arr0 IsNot Nothing Then
                ControlID = Arr0(0)
                ControlK = Arr0(1)
            End If

            Count = 0
            If ArrA IsNot Nothing Then
                If ArrA.Length > 0 Then
                    Count = UBound(ArrA) + 1
                End If
            End If
            If Count <= 0 Then Exit Sub

            ReDim Datas(Count - 1)
            For i As Integer = 0 To Count - 1
                Datas(i) = New SpanData
                With Datas(i)
                    .LeftPierID = ArrA(i)(0)
                    .MileK = ArrA(i)(1)
                    .Distance = ArrA(i)(2)
                    .BeamDirFile = ArrA(i)(3)
                    .MileX = DataIO.RouteMain.GetMileX(.MileK)
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the layout written by Write: Count, then four fields per record, then ControlID and
    ''' ControlK. The reads must stay in exactly the order Write uses.
    ''' </summary>
    Public Sub Input()
        If LanguageID = _LanguageID.China Then
            If Not System.IO.File.Exists(FileName) Then Exit Sub

            ' With errors ignored, a short or damaged file still leaves whatever records were read
            ' before the failure.
            On Error Resume Next

            FileOpen(3, FileName, OpenMode.Binary)

            FileGetObject(3, Count)
            If Count > 0 Then
                ReDim Datas(Count - 1)

                For i As Integer = 0 To Count - 1
                    Datas(i) = New SpanData
                    With Datas(i)
                        FileGetObject(3, .LeftPierID)
                        FileGetObject(3, .MileK)
                        FileGetObject(3, .Distance)
                        FileGetObject(3, .BeamDirFile)

                        ' MileX is computed from the mileage string at load time so later steps
                        ' can compare positions numerically.
                        .MileX = DataIO.RouteMain.GetMileX(.MileK)
                    End With
                Next
            End If

            FileGetObject(3, ControlID)
            FileGetObject(3, ControlK)

            FileClose(3)
        End If
    End Sub
    ''' <summary>
    ''' Checks only the first and last records, so only the two ends of the bridge are compared
    ''' against the route data.
    ''' </summary>
    Public Sub CheckData()
        If Datas Is Nothing OrElse Datas.Length = 0 Then Exit Sub
        With New CheckData(RouteMain)
            .CheckMile(Datas(0).MileK)
            .CheckMile(Datas(UBound(Datas)).MileK)
        End With
    End Sub
    ''' <summary>
    ''' Count is recomputed from Datas rather than trusted, so the count stored in the file always
    ''' matches the number of records that follow it.
    ''' </summary>
    Public Sub Write()
        If LanguageID = _LanguageID.China Then
            On Error Resume Next
            FileOpen(4, FileName, OpenMode.Binary)

            Count = 0
            If Datas IsNot Nothing Then Count = UBound(Datas) + 1
            FilePutObject(4, Count)
            If Count > 0 Then
                For i As Integer = 0 To Count - 1
                    With Datas(i)
                        FilePutObject(4, .LeftPierID)
                        FilePutObject(4, .MileK)
                        FilePutObject(4, .Distance)
                        FilePutObject(4, .BeamDirFile)
                    End With
                Next
            End If

            FilePutObject(4, ControlID)
            FilePutObject(4, ControlK)

            FileClose(4)
        End If
    End Sub

    Public Sub OverWriteSelectedBeam()
        Dim Beam As New SelectedBeam(RouteMain)
        OverWriteSelectedBeam(Beam)
    End Sub
    ''' <summary>
    ''' Writes one SelectedBeam entry for each distinct beam name used by spans 1 to Count-1; the
    ''' start pier record is skipped. If Count is 0, the array is empty, k stays 0 and the method
    ''' exits.
    ''' </summary>
    Private Sub OverWriteSelectedBeam(ByVal SelectedBeam As SelectedBeam)

        If LanguageID <> _LanguageID.China Then Exit Sub
        Dim Arr() As String
        ReDim Arr(Count - 1)
        Dim tmp As String
        Dim k As Integer
        For i As Integer = 1 To Count - 1
            If Datas(i).BeamDirFile <> "" Then
                Arr(k) = Datas(i).BeamDirFile
                k += 1
            End If
        Next
        If k = 0 Then Exit Sub
        ReDim Preserve Arr(k - 1)
        Arr = Maths.Array.RejectSame(Arr)
        SelectedBeam.Count = UBound(Arr) + 1
        Dim FileDir, FileID As String
        FileDir = ""
        FileID = ""
        With SelectedBeam
            ReDim .FileDir(.Count - 1)
            ReDim .FileID(.Count - 1)
            ReDim .FileDir_ID(.Count - 1)
            ReDim .PierNumSTR(.Count - 1)
            For i As Integer = 0 To UBound(Arr)
                tmp = ""
                DataIO.BeamSize.GetBeamDirID(Arr(i), FileDir, FileID)
                .FileDir(i) = FileDir
                .FileID(i) = FileID
                ' PierNumSTR joins, with "#", the LeftPierID of the record before each span that
                ' uses this beam, which is the pier at the span's left end. For example, if spans
                ' 2 and 5 use beam "A" and records 1 and 4 have IDs "1" and "4", the result is
                ' "1#4".
                For j As Integer = 1 To Count - 1
                    If Datas(j).BeamDirFile = Arr(i) Then
                        If tmp = "" Then
                            tmp = Datas(j - 1).LeftPierID
                        Else
                            tmp = tmp & "#" & Datas(j - 1).LeftPierID
                        End If
                    End If
                Next
                .PierNumSTR(i) = tmp
            Next
        End With

        SelectedBeam.GetPierNumID()

        SelectedBeam.Write()
    End Sub

    ''' <summary>
    ''' Gives each record the first loaded size whose BeamFileID equals its BeamDirFile. Records
    ''' that have no beam name keep their current Size.
    ''' </summary>
    Public Sub GetBeamsSize()
        If LanguageID <> _LanguageID.China Then Exit Sub
        Dim Size() As DataIO.BeamSize
        Size = GetSameBeamSize()
        If Size Is Nothing Then Exit Sub
        For i As Integer = 0 To UBound(Datas)
            With Datas(i)
                If Not Datas(i) Is Nothing Then
                    For j As Integer = 0 To UBound(Size)
                        If Not Size(j) Is Nothing Then
                            If Not Size(j).BeamFileID = "" Then
                                If .BeamDirFile = Size(j).BeamFileID Then
                                    .Size = Size(j)
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Walks the spans group by group. Each record with a beam name starts a group, and the loop
    ''' jumps ahead by that beam's SpanNum. Each group adds its matching size with StartPierMile set
    ''' to the MileX of the record before the group. This needs .Size to be filled by GetBeamsSize
    ''' first.
    ''' </summary>
    Public Function GetRouteBeamSize() As DataIO.BeamSize()
        If LanguageID <> _LanguageID.China Then Exit Function
        Dim SameBeam() As DataIO.BeamSize
        SameBeam = GetSameBeamSize()
        If SameBeam Is Nothing Then Exit Function

        ' The array has 20 more slots than there are distinct beams and is trimmed to the used
        ' count j afterwards.
        Dim Sizes(UBound(SameBeam) + 20) As DataIO.BeamSize
        Dim i, j As Integer
        Dim FileDir, FileID As String
        Do
            If Datas(i).BeamDirFile <> "" Then
                For t As Integer = 0 To UBound(SameBeam)
                    With Datas(i)
                        If .Size.BeamFileID = SameBeam(t).BeamFileID Then
                            FileDir = ""
                            FileID = ""
                            DataIO.Method.GetBeamDirID(.BeamDirFile, FileDir, FileID)
                            Sizes(j) = New DataIO.BeamSize(pMainID, FileDir, FileID, pRailWay)
                            Sizes(j).Input()
                            Sizes(j).GetData()
                            Sizes(j).StartPierMile = Datas(i - 1).MileX
                            j += 1
                        End If
                    End With
                Next
                i += System.Math.Max(Datas(i).Size.SpanNum, 1)
            Else
                i += 1
            End If
            If i >= Count Then Exit Do
        Loop

        If j > 0 Then
            ReDim Preserve Sizes(j - 1)
        Else
            Sizes = Nothing
        End If

        GetRouteBeamSize = Sizes

    End Function
    ''' <summary>
    ''' Returns one loaded BeamSize for each distinct non-empty BeamDirFile. It returns Nothing when
    ''' not in China mode, when there are no records, or when no record names a beam. Each name is
    ''' split into a folder and an ID, then read with Input and GetData.
    ''' </summary>
    Public Function GetSameBeamSize() As DataIO.BeamSize()
        If LanguageID <> _LanguageID.China Then Exit Function
        If Datas Is Nothing Then Exit Function
        Dim Arr() As String
        Dim FileDir, FileID As String
        ReDim Arr(UBound(Datas))
        Dim k As Integer '计数用
        For i As Integer = 0 To UBound(Datas)
            If Not Datas(i) Is Nothing Then
                If Datas(i).BeamDirFile <> "" Then
                    Arr(k) = Datas(i).BeamDirFile
                    k += 1
                End If
            End If
        Next

        If k = 0 Then Exit Function
        ReDim Preserve Arr(k - 1)
        Arr = Maths.Array.RejectSame(Arr)

        Dim Size(UBound(Arr)) As DataIO.BeamSize
        For i As Integer = 0 To UBound(Arr)
            FileDir = ""
            FileID = ""
            DataIO.Method.GetBeamDirID(Arr(i), FileDir, FileID)
            Size(i) = New DataIO.BeamSize(pMainID, FileDir, FileID, pRailWay)
            Size(i).Input()
            Size(i).GetData()
        Next
        GetSameBeamSize = Size

    End Function

    Public RouteMain As DataIO.RouteMain

    ''' <summary>
    ''' Fills the pier-side heights and support distances from the beam sizes, then classifies each
    ''' pier and refreshes Sizes.
    ''' </summary>
    Public Sub GetPlusData()
        '计算桥墩类型
        If LanguageID <> _LanguageID.China Then Exit Sub
        If Datas Is Nothing OrElse Datas.Length = 0 Then Exit Sub
        On Error Resume Next

        GetBeamsSize()

        Dim i As Integer = 0
        ' The beam name on record 0 is cleared so that no group can start at index 0. If one did,
        ' Datas(i + j - 1) would become Datas(-1) when j is 0.
        Datas(0).BeamDirFile = ""
        Dim j As Integer
        Dim Stp As Integer

        Dim Dz As Boolean
        Dim DataDz() As Integer
        Do
            If Datas(i).BeamDirFile <> "" Then
                ' Within a group that starts at record i with n spans, span j lies between pier
                ' i+j-1 and pier i+j. Its right-end height goes to the left side of pier i+j, and
                ' its left-end height goes to the right side of pier i+j-1.
                For j = 0 To Datas(i).Size.SpanNum - 1 '0号是起点桥墩，所以桥墩信息先不用

                    '********************判断是否为刚构*********************************
                    Dz = False
                    DataDz = Datas(i).Size.SolidifyID
                    If Not DataDz Is Nothing Then
                        For k As Integer = 0 To UBound(DataDz)
                            ' A span index listed in SolidifyID marks the pier at that span's left
                            ' end as solidified.
                            If j = DataDz(k) Then
                                Dz = True
                                Exit For
                            End If
                        Next
                    End If
                    '********************判断是否为刚构*********************************

                    With Datas(i + j)
                        .PierCenterLeftTrackToTop = Datas(i).Size.TrackToTop
                        .PierCenterLeftBeamHeight = Datas(i).Size.BeamRightH(j)
                        .PierCenterLeftBeamWedgeHeight = Datas(i).Size.WedgeHY
                    End With
                    With Datas(i + j - 1)
                        .Solidify = Dz
                        .PierCenterRightTrackToTop = Datas(i).Size.TrackToTop
                        .PierCenterRightBeamHeight = Datas(i).Size.BeamLeftH(j)
                        .PierCenterRightBeamWedgeHeight = Datas(i).Size.WedgeHY
                        ' Support distances are set only at the outer ends of a group. For
                        ' example, with i=1 and n=3, pier 0 gets the right-side values and pier 3
                        ' gets the left-side values, while piers 1 and 2 keep 0.
                        If j = 0 Then
                            .PierCenterRightSupportCenterD = Datas(i).Size.LeftSupportToSide + Datas(i).Size.LeftGap
                            .PierCenterRightGap = Datas(i).Size.LeftGap
                        End If
                        If j = Datas(i).Size.SpanNum - 1 Then
                            Datas(i + j).PierCenterLeftSupportCenterD = Datas(i).Size.RightSupportToSide + Datas(i).Size.RightGap
                            Datas(i + j).PierCenterLeftGap = Datas(i).Size.RightGap
                        End If

                    End With

                Next
                Stp = 0
                Stp = Datas(i).Size.SpanNum
                i += System.Math.Max(Stp, 1)
            Else
                i += 1
            End If
            If i >= Count Then Exit Do
        Loop

        For i = 0 To UBound(Datas)
            With Datas(i)
                ' The type is worked out from the side values. Beams on both sides with no support
                ' distances give 连续梁中墩, the inside of a group. Support distances on both sides
                ' give 边跨连接墩, the joint between groups. A beam on one side only gives an end or
                ' start pier. Any other combination leaves PierType unchanged.
                If .Solidify Then
                    .PierType = PierTypeID.刚构墩
                ElseIf .PierCenterLeftBeamHeight > 0.1 And .PierCenterRightBeamHeight > 0.1 _
                    And .PierCenterLeftSupportCenterD < 0.0001 And .PierCenterRightSupportCenterD < 0.0001 Then
                    .PierType = PierTypeID.连续梁中墩
                ElseIf .PierCenterLeftBeamHeight > 0.1 And .PierCenterRightBeamHeight > 0.1 _
                And .PierCenterLeftSupportCenterD > 0.01 And .PierCenterRightSupportCenterD > 0.01 Then
                    .PierType = PierTypeID.边跨连接墩
                ElseIf .PierCenterLeftBeamHeight > 0.1 And .PierCenterRightBeamHeight = 0 Then
                    .PierType = PierTypeID.终点桥墩
                ElseIf .PierCenterRightBeamHeight > 0.1 And .PierCenterLeftBeamHeight = 0 Then
                    .PierType = PierTypeID.起点桥墩
                End If
            End With
        Next

        Sizes = GetRouteBeamSize()
    End Sub

    ''' <summary>
    ''' Returns the Distance of every record in record order, or Nothing when there are no records.
    ''' </summary>
    Friend Function GetDistances() As Double()
        If Datas Is Nothing Then Exit Function
        Dim i As Integer
        Dim R(UBound(Datas)) As Double
        For i = 0 To UBound(Datas)
            R(i) = Datas(i).Distance
        Next
        GetDistances = R
    End Function
    ''' <summary>
    ''' Treats a value of 0.1 or less as empty. For example, {0, 0.05} returns True, while {0, 0.2}
    ''' returns False.
    ''' </summary>
    Public Shared Function DataIsNothing(ByVal Data() As Double) As Boolean
        DataIsNothing = True

        If Data Is Nothing OrElse Data.Length = 0 Then
            DataIsNothing = True
        Else
            For I As Integer = 0 To UBound(Data)
                If Data(I) > 0.1 Then
                    DataIsNothing = False
                    Exit Function
                End If
            Next
        End If
    End Function

End Class

''' <summary>
''' Compares a mileage against the route's start and end segments, its gradient data and its ground
''' line, and shows a message box for each range it falls outside.
''' </summary>
Public Class CheckData
    Public RouteMain As DataIO.RouteMain
    Dim pRouteID As String
    Dim pRailWay As Boolean
    Sub New(ByVal RouteMain As DataIO.RouteMain)
        Me.RouteMain = RouteMain
        ' The route FileID is stored only for use in the message texts.
        pRouteID = RouteMain.FileID
        GetData()
    End Sub
    Private Datas As DataIO.Datas
    Private RouteVatical As DataIO.RouteVatical
    Private DataGround As DataIO.DataGround
    Private DataCross As DataIO.DataCross
    ''' <summary>
    ''' Loads the route segments, cross data, gradient curve and ground line that CheckMile compares
    ''' against.
    ''' </summary>
    Private Sub GetData()
        Datas = New DataIO.Datas(RouteMain)
        Datas.GetDatas()
        DataCross = New DataIO.DataCross(RouteMain)
        DataCross.Input()
        RouteVatical = New DataIO.RouteVatical(RouteMain)
        RouteVatical.GetCurve()
        DataGround = New DataIO.DataGround(RouteMain)
        DataGround.Input()
    End Sub
    Public Sub CheckMile(ByVal MileK As String)
        If LanguageID <> _LanguageID.China Then Exit Sub
        Dim MileX As Double
        MileX = DataIO.RouteMain.GetMileX(MileK)
        ' The three checks are independent, so a single mileage can raise up to three messages.
        If Datas Is Nothing OrElse Datas.SEG Is Nothing OrElse Datas.SEG.Length = 0 Then
            MsgBox("线路：" & pRouteID & "起终点信息不存在或所选线路不正确！")
        ElseIf MileX < Datas.SEG(0).MileXi Or MileX > Datas.LastMile Then
            MsgBox(MileK & ":线路：" & pRouteID & "未涵盖此里程！")
        End If

        If RouteVatical Is Nothing OrElse RouteVatical.Ki Is Nothing OrElse RouteVatical.Ki.Length < 1 Then
            MsgBox("线路：" & pRouteID & "无纵坡信息或所选线路不正确！")
        ElseIf MileX < RouteVatical.Mile(0) Or MileX > RouteVatical.Mile(UBound(RouteVatical.Mile)) Then
            MsgBox(MileK & ":线路：" & pRouteID & "的纵坡信息未涵盖此里程！")
        End If

        If DataGround Is Nothing OrElse DataGround.Ki Is Nothing OrElse DataGround.Ki.Length < 1 Then
            MsgBox("地面线：" & pRouteID & "起终点信息不存在或所选线路不正确！")
        Else
            ' The ground-line range runs from the first to the last entry of Xi.
            If MileX < DataGround.Xi(0) Or MileX > DataGround.Xi(UBound(DataGround.Xi)) Then
                MsgBox(MileK & ":地面线：" & pRouteID & "未涵盖此里程！")
            End If
        End If
    End Sub
End Class
