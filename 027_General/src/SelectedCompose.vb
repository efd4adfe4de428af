Imports System.IO
Imports Maths.Arithmetic
Imports DataIO
Imports Maths
Imports System.Windows.Forms
''' <summary>
''' SelectedCompose keeps parallel arrays, one slot per chosen model, and Count is their shared
''' length; GetData fills them from the form grid, Write saves them, Input reloads them and also
''' rebuilds the derived FileDir_ID and PierNum arrays.
''' </summary>
Public Class SelectedCompose
    Public Count As Integer '选定构件的数据
    Public FileDir() As String
    Public FileID() As String '组合项目的文件名,UserID+"_"+FileID 即文件名  
    Public PierSupportID() As PierSupportIndex '墩台编号 台1 墩1
    ''' <summary>
    ''' Only Input fills FileDir_ID, by joining FileDir and FileID with a fixed separator;
    ''' GetPierAltitude hands it to a matched pier as its ComposeDir_ID.
    ''' </summary>
    Public FileDir_ID() As String
    Public PierNumSTR() As String
    ''' <summary>
    ''' PierNum holds the list that SelectedBeam.GetPierNum parses from PierNumSTR during Input, and
    ''' it is this list, not the text, that GetPierAltitude searches.
    ''' </summary>
    Public PierNum() As List(Of String)
    Public RouteMain As RouteMain
    Private UserID As String
    Private RailWay As Boolean
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
        UserID = RouteMain.UserID
        RailWay = RouteMain.RailWay
    End Sub
    '文件名
    Public ReadOnly Property FileName() As String
        Get
            ' Input and Write both use this single path under RouteMain.GetDataPath, so the saved
            ' selection is tied to the route's data folder.
            FileName = RouteMain.GetDataPath & ResourceStrings.ResourceLookup.GetString(3212)
        End Get
    End Property

#Region "读取窗体的数据"
    '从窗体中读取
    Public Function GetArray() As List(Of String)()
        ' Each row has five columns: the 1-based row number, folder, file ID, pier or abutment
        ' kind, and pier-number text; GetData reads back columns 1, 2 and 4, so the column order
        ' must stay in step with it.
        GetArray = Nothing
        If Count > 0 Then
            ReDim GetArray(Count - 1)
            For i As Integer = 0 To Count - 1
                GetArray(i) = New List(Of String)
                GetArray(i).Add(CStr(i + 1))
                GetArray(i).Add(FileDir(i))
                GetArray(i).Add(FileID(i)) 'UserID+"_"+FileID
                GetArray(i).Add(PierSupportID(i).ToString) '桥墩的编号
                GetArray(i).Add(PierNumSTR(i)) '桥墩的编号
            Next
        End If
    End Function
    '将窗体中的数组赋值给要存储的数组
    Public Sub GetData(ByVal ArrA() As List(Of String))
        ' A null or empty grid only sets Count to 0 and keeps the old arrays, so Write will then
        ' save nothing.
        If ArrA Is Nothing OrElse ArrA.Length = 0 Then
            Count = 0
            Exit Sub
        End If
        ' PierSupportID is reallocated but not filled here, so its entries hold default values;
        ' FileDir_ID and PierNum are not touched.
        Count = UBound(ArrA) + 1
        ReDim FileDir(Count - 1)
        ReDim FileID(Count - 1)
        ReDim PierNumSTR(Count - 1)
        ReDim PierSupportID(Count - 1)
        For i As Integer = 0 To Count - 1
            FileDir(i) = ArrA(i)(1) '墩台的文件夹
            FileID(i) = ArrA(i)(2) '墩台的文件名 
            PierNumSTR(i) = ArrA(i)(4) '选定的编号
        Next
    End Sub
#End Region

#Region "集中输入和输出"

    Public Sub Input()
        ' If the file is missing, Count and all arrays keep their current contents.
        If Not IO.File.Exists(FileName) Then Exit Sub
        On Error Resume Next
        FileOpen(20, FileName, OpenMode.Binary)
        ' The record layout is Count, then for each model FileDir, FileID, PierNumSTR and
        ' PierSupportID, in the same order that Write puts them.
        Seek(20, 1)
        FileGetObject(20, Count)
        If Count > 0 Then
            ReDim FileDir(Count - 1)
            ReDim FileID(Count - 1)
            ReDim FileDir_ID(Count - 1)
            ReDim PierSupportID(Count - 1)
            ReDim PierNumSTR(Count - 1)
            ReDim PierNum(Count - 1)
            For i As Integer = 0 To Count - 1
                FileGetObject(20, FileDir(i))
                FileGetObject(20, FileID(i))
                FileGetObject(20, PierNumSTR(i))
                FileGetObject(20, PierSupportID(i))
                ' The derived arrays are rebuilt from the values just read, so they always match
                ' the file and not any later GetData call.
                FileDir_ID(i) = FileDir(i) + ResourceStrings.ResourceLookup.GetString(3250) + FileID(i)
                PierNum(i) = SelectedBeam.GetPierNum(PierNumSTR(i))
            Next
        End If
        FileClose(20)
    End Sub
    '获取墩台的数据
    Private Function GetPierSupportID(ByVal ComposeDir As String, ByVal ComposeID As String) As PierSupportIndex
        ' The kind is read from the model's own saved data through PierMain, so Write stores that
        ' model's PierPlace.ID and not the in-memory PierSupportID entry; m is an Object, so Input
        ' and MainData are resolved at run time.
        Dim m As Object = New PierMain(RouteMain.UserID, ComposeDir, ComposeID, RouteMain.RailWay)
        m.Input() : Return m.MainData.PierPlace.ID
    End Function
    Public Sub Write()
        ' When Count is 0 the existing file is left unchanged, so the Count that gets written is
        ' always positive.
        If Count = 0 Then Exit Sub '数据为空
        FileOpen(10, FileName, OpenMode.Binary)
        Try
        FilePutObject(10, Count) '若count=-1 则无数据
        If Count > 0 Then
            Dim PierStp As PierSupportIndex
            For i As Integer = 0 To Count - 1
                PierStp = GetPierSupportID(FileDir(i), FileID(i))
                FilePutObject(10, FileDir(i))
                FilePutObject(10, FileID(i))
                FilePutObject(10, PierNumSTR(i))
                FilePutObject(10, PierStp)
            Next
        End If
        Finally
            FileClose(10)
        End Try
    End Sub
#End Region

#Region "计算---连接文件名，与 将输入的墩台进行自动分类"
    Public Function GetFileDir_ID() As String()
        ' Non-empty entries are moved to the front and the array is trimmed, then passed through
        ' Array.RejectSame; for example {"a","","b"} gives m=2 and {"a","b"}, while all-empty
        ' input returns Nothing.
        If FileDir_ID Is Nothing OrElse FileDir_ID.Length = 0 Then Return Nothing
        GetFileDir_ID = New String(UBound(FileDir_ID)) {}
        Dim m As Integer = 0
        For i As Integer = 0 To UBound(FileDir_ID)
            If Not FileDir_ID(i) = "" Then
                GetFileDir_ID(m) = FileDir_ID(i) : m += 1
            End If
        Next
        If m > 0 Then
            ReDim Preserve GetFileDir_ID(m - 1) : GetFileDir_ID = Array.RejectSame(GetFileDir_ID)
        Else
            GetFileDir_ID = Nothing
        End If
    End Function
    '获取各个标高，包括跨中标高，桥台标高，桥墩标高等
    Public Function GetPierAltitude(ByVal AutoPierHeight As Boolean) As PierAltitude()
        ' The saved file is reloaded first, because PierNum and FileDir_ID are filled only by
        ' Input, so edits that have not been saved are not used.
        Input() '输入数据
        GetPierAltitude = Nothing
        Dim DataC As New DataCross(RouteMain) : DataC.Input()
        Dim SiteB As New BeamsSite(RouteMain) : SiteB.Input() : SiteB.GetPlusData() '桥跨的左右桥台
        Dim RouV As New RouteVatical(RouteMain) : RouV.GetCurve()
        Dim DataG As New DataGround(RouteMain) : DataG.Input()

        If Not SiteB.Datas Is Nothing AndAlso SiteB.Datas.Length > 0 Then
            ' There is one PierAltitude per span in SiteB.Datas, and each is built for that span's
            ' LeftPierID.
            Dim Alts(UBound(SiteB.Datas)) As PierAltitude : GetPierAltitude = Alts
            For i As Integer = 0 To UBound(SiteB.Datas)
                Dim SiteP As New PiersSite(RouteMain, SiteB.Datas(i).LeftPierID)
                SiteP.ComposeDir_ID = ""
                SiteP.CenterK = SiteB.Datas(i).MileK
                ' The first model whose PierNum list contains the pier number wins; for example,
                ' with PierNum(0)={"1","2"} and PierNum(1)={"2"}, pier "2" gets FileDir_ID(0).
                For j As Integer = 0 To Count - 1
                    If Not PierNum Is Nothing AndAlso Not PierNum(j) Is Nothing AndAlso PierNum(j).Count > 0 Then
                        For k As Integer = 0 To PierNum(j).Count - 1
                            If SiteP.PiernumID = PierNum(j)(k) Then
                                SiteP.ComposeDir_ID = FileDir_ID(j) : Exit For
                            End If
                        Next
                    End If
                    '如果找到了，则退出
                    If Not SiteP.ComposeDir_ID = "" Then Exit For
                Next
                Dim ComposeDirID As String = SiteP.ComposeDir_ID
                Select Case ComposeDirID
                    ' A pier with no matching model skips Input and GetProperty and goes on with
                    ' an empty ComposeDir_ID.
                    Case Is = ""
                    Case Else
                        ' CenterK and ComposeDir_ID are set again after SiteP.Input, so
                        ' GetProperty always sees the span mileage and the matched model.
                        SiteP.Input() : SiteP.CenterK = SiteB.Datas(i).MileK : SiteP.ComposeDir_ID = ComposeDirID : SiteP.GetProperty(DataC)
                End Select

                Alts(i) = New PierAltitude(SiteP)
                ' The steps run in order: the solid, then the top elevations from the vertical
                ' curve, ground and cross data, then each pier height and track-top elevation,
                ' with AutoPierHeight passed through.
                Alts(i).GetSolid()
                Alts(i).GetTopAltitude(RouV, DataG, DataC, SiteB.Datas(i)) '桥台的基本数据
                Alts(i).GetPierAltitude(RouV, DataC, SiteB.Datas(i), AutoPierHeight)   '设置各个墩的墩高和铁路顶的标高
            Next
        End If
    End Function

    '检查墩台的数据是否完整 跨中面跨中距离 Altitude距离
    Private Sub Check(ByVal SiteP As PiersSite, ByVal RowA As SpanData)
        ' An empty ComposeDir_ID means no model was matched, so only that is reported and no pad
        ' checks run.
        If SiteP.ComposeDir_ID = "" Then MsgBox(ResourceStrings.ResourceLookup.GetString(3304) & SiteP.PiernumID & ResourceStrings.ResourceLookup.GetString(3312)) : Exit Sub '桩号为%1，%2没有建立墩台模型！

        If RowA.PierType = PierTypeID.刚构墩 Then
            Dim A As Integer = If(SiteP.Pad Is Nothing OrElse SiteP.Pad.PadDataA Is Nothing OrElse SiteP.Pad.PadDataA.Count <= 0, 1, 0)
            Dim B As Integer = If(SiteP.Pad Is Nothing OrElse SiteP.Pad.PadDataB Is Nothing OrElse SiteP.Pad.PadDataB.Count <= 0, 1, 0)
            If (A Or B) Then
                MsgBox(ResourceStrings.ResourceLookup.GetString(3332) & SiteP.PiernumID & ResourceStrings.ResourceLookup.GetString(3340) & SiteP.ComposeDir_ID & ResourceStrings.ResourceLookup.GetString(3370)) '桩号为%1，%2的数据不完整,没有A和B块！
            End If
        ElseIf SiteP.Pad Is Nothing Then
            MsgBox(ResourceStrings.ResourceLookup.GetString(3392) & SiteP.PiernumID & ResourceStrings.ResourceLookup.GetString(3400))  '桩号为%1墩台没有墩台面！  
        ElseIf Not (RowA.PierType = PierTypeID.起点桥墩 Or RowA.PierType = PierTypeID.终点桥墩) Then
            If RowA.PierType = PierTypeID.边跨连接墩 Then
                ' A and B are 1 when PadDataA or PadDataB is missing or empty; for example,
                ' PadDataA with 2 rows and PadDataB Nothing gives A=0 and B=1, so the message is
                ' shown.
                Dim A As Integer = If(SiteP.Pad.PadDataA Is Nothing OrElse SiteP.Pad.PadDataA.Count = 0, 1, 0)
                Dim B As Integer = If(SiteP.Pad.PadDataB Is Nothing OrElse SiteP.Pad.PadDataB.Count = 0, 1, 0)
                If (A Or B) Then
                    MsgBox(ResourceStrings.ResourceLookup.GetString(3420) & SiteP.PiernumID & ResourceStrings.ResourceLookup.GetString(3428) & SiteP.ComposeDir_ID & ResourceStrings.ResourceLookup.GetString(3462)) '桩号为%1，%2的数据不完整,没有A和B块！
                End If
            Else
                ' For pier types other than the rigid-frame, start, end and side-span connecting
                ' kinds, any PadDataB rows trigger the message.
                If Not SiteP.Pad.PadDataB Is Nothing AndAlso SiteP.Pad.PadDataB.Count > 0 Then
                    MsgBox(ResourceStrings.ResourceLookup.GetString(3480) & SiteP.PiernumID & ResourceStrings.ResourceLookup.GetString(3488) & RowA.PierType.ToString & ResourceStrings.ResourceLookup.GetString(3494) & SiteP.ComposeDir_ID & ResourceStrings.ResourceLookup.GetString(3516)) '桩号为%1的%2,%3没有建立B墩台面，不能用于计算！
                End If
            End If
        End If
    End Sub
    '自动根据墩台的桩号，提示填写PierNumSTR
    Public Sub AutoPier()
        ' AutoPier overwrites every PierNumSTR entry from the span layout; PierNum stays as it was
        ' until the data is saved and loaded again.
        If Count = 0 Then Exit Sub

        Dim BeamSite As New BeamsSite(RouteMain) : BeamSite.Input() : BeamSite.GetPlusData()
        Dim Support As PierSupportIndex
        Dim Row() As SpanData = BeamSite.Datas

        ReDim PierNumSTR(Count - 1)

        For i As Integer = 0 To Count - 1
            Support = PierSupportID(i)
            Dim STR As String = ""
            For j As Integer = 0 To UBound(Row)
                Dim Type As PierTypeID = Row(j).PierType
                Dim Name As String = ""
                ' Models of kind PierB add no names, so their text ends up empty; every other
                ' model collects the LeftPierID of every span.
                If Support = PierSupportIndex.PierB Then
                    If Type = PierTypeID.起点桥台 Or Type = PierTypeID.终点桥台 Or Type = PierTypeID.起点桥墩 Or Type = PierTypeID.终点桥墩 Then
                        '空计算
                    End If
                Else
                    Name = Row(j).LeftPierID
                End If
                If Not Name = "" Then
                    ' The separator goes only between names, so spans with left IDs "A" and "B"
                    ' give "A", then the separator, then "B".
                    If Not STR = "" Then STR += ResourceStrings.ResourceLookup.GetString(3538)
                    STR += Name
                End If
            Next
            PierNumSTR(i) = STR
        Next
    End Sub
#End Region
End Class


Public Class SpanData
    Public PierType As PierTypeID
    ''' <summary>
    ''' Distance has no declared type, so it is an Object.
    ''' </summary>
    Public Distance '梁部跨的编号
    Public BeamLength As Double  '梁体长度
    Public LeftPierID As String
    Public RightPierID As String
    Public MileK As String ' 跨中数据--左桥台数据 M
    Public MileX As Double ' 跨中数据--左桥台数据 Mk+MX
    Public BeamDirFile As String '梁体保存的文件（整孔预制简支梁为最大的一孔）
    Public Solidify As Boolean '墩台是否固结
    Public TopWidth As Double
    Public Size As BeamSize

    Public StartMile As String ' 起点的标里 DK100+0
    Public EndMile As String ' 终点的标里 DK100+0
    '桥墩中心到渠化铁路中心的竖向距离
    Public PierCenterLeftTrackToTop As Double
    ''' <summary>
    ''' These per-side vertical offsets, and the pairs below, are plain stored values with no logic
    ''' in this class.
    ''' </summary>
    Public PierCenterRightTrackToTop As Double
    '梁底标高到桥墩中心的竖向距离
    Public PierCenterLeftBeamHeight As Double
    Public PierCenterRightBeamHeight As Double
    '梁底标高到桥墩中心的竖向距离
    Public PierCenterLeftBeamWedgeHeight As Double
    Public PierCenterRightBeamWedgeHeight As Double
    '桥墩中心支座对称中心的距离
    Public PierCenterLeftSupportCenterD As Double
    Public PierCenterRightSupportCenterD As Double
    Public PierCenterLeftGap As Double
    Public PierCenterRightGap As Double
End Class
