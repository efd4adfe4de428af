''' <summary>
''' Reuses the inherited Load steps for this tool's exports and swaps in its own parsers through the
''' overridden Read hooks. Only the plane step has its own loader, which handles the Z_ format.
''' </summary>
Public Class LoadWeiDi
    Inherits LoadEicad
    Public Sub New(ByVal RouteMain As DataIO.RouteMain, ByVal Msg As FormSet.ShowMsg)
        MyBase.New(RouteMain, Msg)
    End Sub
    Public Overrides ReadOnly Property Type() As String
        Get
            Return "伟帝电缆"
        End Get
    End Property
    Friend Overrides Sub LoadAll()
        Dim Dialog As New FolderBrowserDialog
        Dialog.ShowDialog()
        Dim WorkPath, FileName As String
        Dim Files() As String
        WorkPath = Dialog.SelectedPath
        If WorkPath = "" Then
            Messenger.AddMsg("未选择伟帝电缆文件目录!", False)
            Exit Sub
        End If
        '飞机标牌
        Files = System.IO.Directory.GetFiles(WorkPath, "Z_*")
        ' A Z_ file takes precedence and goes to LoadPlaneZ. Otherwise the first W_ file goes
        ' through the inherited LoadPlane, which calls the overridden ReadPlaneFile. If neither
        ' exists, no plane message is written.
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
            LoadPlaneZ(WorkPath, FileName)
        Else
            Files = System.IO.Directory.GetFiles(WorkPath, "W_*")
            If Not Files Is Nothing AndAlso Files.Length > 0 Then
                FileName = Files(0)
                LoadPlane(WorkPath, FileName)
            End If
        End If
        '竖向路径
        Files = System.IO.Directory.GetFiles(WorkPath, "wlz*")
        ' From here on, FileName is reset before each search, so a missing file is reported by its
        ' loader.
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadVertical(WorkPath, FileName)
        '分道中心线
        Files = System.IO.Directory.GetFiles(WorkPath, "G_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadGround(WorkPath, FileName)
        '路段连接
        Files = System.IO.Directory.GetFiles(WorkPath, "F_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadSection(WorkPath, FileName)
        '节点
        Files = System.IO.Directory.GetFiles(WorkPath, "ZX_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadCross(WorkPath, FileName)
    End Sub
    ''' <summary>
    ''' Works like LoadPlane, but it calls WeiDiPlaneA directly instead of going through a hook, and
    ''' it sets DataType 0 where LoadPlane sets 1.
    ''' </summary>
    Friend Sub LoadPlaneZ(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择管廊伟帝飞机标牌数据文件，需增加伟帝电缆飞机标牌的文件名为Z_XXXX*", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入伟帝电缆飞机标牌文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        ' These are cleared first because the reader fills them by reference, and if either is
        ' left unset the step stops.
        HeadList = Nothing
        DataList = Nothing
        WeiDiPlaneA.Random(FileName, HeadList, DataList)
        If HeadList Is Nothing Or DataList Is Nothing Then
            Messenger.AddMsg("伟帝电缆飞机标牌文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg("伟帝电缆飞机标牌文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.PlaneCenter(RouteData)
        Writer.DataType = 0
        Writer.GetData(HeadList, DataList, Nothing)
        Writer.Write()
    End Sub
    ''' <summary>
    ''' This is reached only through the inherited LoadPlane, which runs when no Z_ file exists.
    ''' </summary>
    Friend Overrides Sub ReadPlaneFile(ByVal FileName As String, ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String))
        WeiDiPlaneB.Random(FileName, Arr0, ArrA)
    End Sub
    ''' <summary>
    ''' The inherited LoadVertical, LoadGround, LoadSection and LoadCross call these overrides. Each
    ''' step therefore reads this tool's format while the messages and writers stay shared.
    ''' </summary>
    Friend Overrides Function ReadVerticalFile(ByVal FileName As String) As List(Of String)()
        Return WeiDiZDM.GetZDM(FileName)
    End Function
    Friend Overrides Function ReadGroundFile(ByVal FileName As String) As List(Of String)()
        Return WeiDiDMX.ReadRoute(FileName)
    End Function
    Friend Overrides Function ReadCrossFile(ByVal FileName As String) As List(Of String)()
        Dim Reader As New WeiDiCross(RouteData)
        Return Reader.ReadRoute(FileName)
    End Function
    Friend Overrides Function ReadSectionFile(ByVal FileName As String) As List(Of String)()
        ' The section reader receives the file name when it is constructed, and its method is then
        ' called without arguments.
        Dim qz As New WeiDiSection(FileName)
        Return qz.GetSection()
    End Function
End Class
