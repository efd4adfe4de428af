''' <summary>
''' Runs one import pass. LoadAll picks a folder and calls the five Load steps in a fixed order.
''' Each step resolves a short name, reads its file through an overridable Read hook, reports the
''' record count and passes the rows to a DataIO writer bound to RouteData. A subclass changes the
''' file format by overriding Type and the Read hooks, while the reporting and writing stay here.
''' </summary>
Public Class LoadEicad
    Friend RouteData As DataIO.RouteMain
    ''' <summary>
    ''' HeadList and DataList are scratch fields that every Load step reuses. Each step clears them
    ''' before reading, so rows from one step never reach the next step's writer.
    ''' </summary>
    Friend HeadList As List(Of String)
    Friend DataList() As List(Of String)
    Friend Messenger As FormSet.ShowMsg
    Public Sub New(ByVal RouteMain As DataIO.RouteMain, ByVal Msg As FormSet.ShowMsg)
        MyBase.New()
        Me.RouteData = RouteMain
        Messenger = Msg
    End Sub
    ''' <summary>
    ''' This label goes into every progress and error message, so overriding it renames all messages
    ''' at once.
    ''' </summary>
    Public Overridable ReadOnly Property Type() As String
        Get
            Return "恩极电缆"
        End Get
    End Property
    Friend Overridable Sub LoadAll()
        Dim Dialog As New FolderBrowserDialog
        Dialog.ShowDialog()
        Dim WorkPath, FileName As String
        Dim Files() As String
        ' SelectedPath stays empty when the dialog is closed without a choice. The import then
        ' ends with a message before any file is touched.
        WorkPath = Dialog.SelectedPath
        If WorkPath = "" Then
            Messenger.AddMsg("未选择" & Type & "文件目录!", False)
            Exit Sub
        End If
        ' Only the first match of each pattern is used. FileName is reset to an empty string
        ' before each search, so a missing file reaches the loader as empty and is reported there
        ' instead of reloading the previous file.
        Files = System.IO.Directory.GetFiles(WorkPath, "W_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadPlane(WorkPath, FileName)

        Files = System.IO.Directory.GetFiles(WorkPath, "*.wlz")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadVertical(WorkPath, FileName)
        Files = System.IO.Directory.GetFiles(WorkPath, "G_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadGround(WorkPath, FileName)
        Files = System.IO.Directory.GetFiles(WorkPath, "F_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If
        LoadSection(WorkPath, FileName)

        Files = System.IO.Directory.GetFiles(WorkPath, "ZX_*")
        FileName = ""
        If Not Files Is Nothing AndAlso Files.Length > 0 Then
            FileName = Files(0)
        End If

        ' The steps run in the order plane, vertical, ground, section, cross. Each step reports
        ' and skips its own missing or empty file, so one failure does not stop the later steps.
        LoadCross(WorkPath, FileName)
    End Sub
    Friend Sub LoadPlane(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        ' With a folder, the file must resolve to a short name or the step stops with a message.
        ' With an empty folder, the caller's file name is used as it is and these checks are
        ' skipped.
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择" & Type & "飞机标牌数据文件，需增加" & _
                                            Type & "飞机标牌的文件名为SBIAODA_Z", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入" & Type & "飞机标牌文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        ' Both fields are cleared first because ReadPlaneFile fills them by reference. If the
        ' reader leaves either one unset, the check below sees Nothing instead of rows from an
        ' earlier step.
        HeadList = Nothing
        DataList = Nothing
        ReadPlaneFile(FileName, HeadList, DataList)
        If HeadList Is Nothing Or DataList Is Nothing Then
            Messenger.AddMsg(Type & "飞机标牌文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        ' DataList is a zero-based array, so the count is UBound plus one; for example, UBound 4
        ' gives 5 records.
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg(Type & "飞机标牌文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.PlaneCenter(RouteData)
        ' DataType 1 marks rows from this plane format, while LoadWeiDi.LoadPlaneZ sets 0.
        Writer.DataType = 1
        Writer.GetData(HeadList, DataList, Nothing)
        Writer.Write()
    End Sub
    ''' <summary>
    ''' This overridable hook returns the header list and the row array through ByRef arguments.
    ''' </summary>
    Friend Overridable Sub ReadPlaneFile(ByVal FileName As String, ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String))
        EicadICD.GetData(FileName, Arr0, ArrA)
    End Sub
    Friend Sub LoadVertical(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择" & Type & "竖向路径数据文件，需增加" & _
                                            Type & "竖向路径的文件名为wlz*", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入" & Type & "竖向路径文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        ' The reader's result replaces DataList, and a Nothing result ends the step with a no-data
        ' message.
        DataList = Nothing
        DataList = ReadVerticalFile(FileName)
        If DataList Is Nothing Then
            Messenger.AddMsg(Type & "竖向路径文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg(Type & "竖向路径文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.RouteVatical(RouteData)
        Writer.GetData(Nothing, DataList, Nothing)
        Writer.Write()
    End Sub
    ''' <summary>
    ''' Reader hooks return one list per record, and the matching Load step treats a Nothing result
    ''' as no data.
    ''' </summary>
    Friend Overridable Function ReadVerticalFile(ByVal FileName As String) As List(Of String)()
        Return EicadSQX.GetData(FileName)
    End Function

    Friend Sub LoadGround(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择" & Type & "分道中心线数据文件，需增加" & _
                                            Type & "分道中心线的文件名为GROUND_", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入" & Type & "分道中心线文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        DataList = Nothing
        DataList = ReadGroundFile(FileName)
        If DataList Is Nothing Then
            Messenger.AddMsg(Type & "分道中心线文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg(Type & "分道中心线文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.DataGround(RouteData)
        Writer.GetData(Nothing, DataList, Nothing)
        Writer.Write()
    End Sub
    Friend Overridable Function ReadGroundFile(ByVal FileName As String) As List(Of String)()
        Return EicadDMX.GetData(FileName)

    End Function

    Friend Sub LoadCross(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择" & Type & "交叉口数据文件，需增加" & _
                                            Type & "交叉口的文件名为ZX_*", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入" & Type & "交叉口文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        DataList = Nothing
        DataList = ReadCrossFile(FileName)
        If DataList Is Nothing Then
            Messenger.AddMsg(Type & "交叉口文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg(Type & "交叉口文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.DataCross(RouteData)
        Writer.GetData(Nothing, DataList, Nothing)
        Writer.Write()
    End Sub
    ''' <summary>
    ''' Unlike the other hooks, this one builds a reader bound to RouteData instead of passing only
    ''' the file name.
    ''' </summary>
    Friend Overridable Function ReadCrossFile(ByVal FileName As String) As List(Of String)()
        Dim Reader As New EicadCross(RouteData)
        Return Reader.svD_Read(FileName)
    End Function

    Friend Sub LoadSection(ByVal WorkPath As String, ByVal FileName As String)
        Dim ShortName As String
        If WorkPath <> "" Then
            ShortName = GetShortName(WorkPath, FileName)
            If FileName = "" Or ShortName = "" Then
                Messenger.AddMsg("未选择" & Type & "路段连接数据文件，需增加" & _
                                            Type & "路段连接的文件名为F_*", False)
                Exit Sub
            Else
                Messenger.AddMsg("载入" & Type & "路段连接文件为：" & ShortName, False)
            End If
        Else
            ShortName = FileName
        End If
        DataList = Nothing
        DataList = ReadSectionFile(FileName)
        If DataList Is Nothing Then
            Messenger.AddMsg(Type & "路段连接文件" & ShortName & "没有数据，不处理", False)
            Exit Sub
        End If
        Dim Count As Integer = UBound(DataList) + 1
        Messenger.AddMsg(Type & "路段连接文件" & ShortName & "中载入的个数为：" & Count & "个", False)
        Dim Writer As New DataIO.RouteSection(RouteData)
        Writer.GetData(Nothing, DataList, Nothing)
        Writer.Write()
    End Sub
    Friend Overridable Function ReadSectionFile(ByVal FileName As String) As List(Of String)()
        Return EicadSection.GetData(FileName)
    End Function

    ''' <summary>
    ''' Removes the folder and the separator after it, which assumes FileName starts with WorkPath
    ''' as GetFiles returns it. For example, "C:\a" (4 chars) and "C:\a\W_1.txt" (12 chars) give
    ''' NameLength 8, and Right keeps the last 7 characters, "W_1.txt". An empty input returns an
    ''' empty string, which the Load steps report as a missing file.
    ''' </summary>
    Friend Function GetShortName(ByVal WorkPath As String, ByVal FileName As String) As String
        If WorkPath = "" Or FileName = "" Then Return ""
        Dim NameLength As Integer = Len(FileName) - Len(WorkPath.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar))
        Return Right(FileName, NameLength - 1)
    End Function

End Class
