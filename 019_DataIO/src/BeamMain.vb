Imports System.IO
''' <summary>
''' Ties one beam, identified by user account, beam group, beam number and road-or-rail flag, to the
''' folders and plate-data objects that hold its sections. A SetData overload writes these four
''' values onto a data object and keeps it as MyData. Input, GetArray and WriteArray then pass
''' DataID into that object, run its read or write, and copy DataID back where they read. The shared
''' functions build the folder tree UserID\钢梁 (or 钢梁(铁路))\group\number with its input, result and
''' drawing subfolders, creating missing folders on the way. Instance methods list or delete files
''' by extension, either in the beam's data folder or in the user's flat model folder.
''' </summary>
Public Class BeamMain
    ''' <summary>
    ''' 单号，钢梁唯一代码，由UserID,BeamDir,BeamID 三个字符串合并而成。
    ''' </summary>
    ''' <remarks></remarks>
    Public DataID As String
    ''' <summary>
    ''' 状态断面数据，每一行是个钢板的多个数据，每行代表此钢板的一个参数
    ''' </summary>
    ''' <remarks>钢板数据是二阶数据，每个钢板有多个参数</remarks>
    Public Arr0 As List(Of String)
    ''' <summary>
    ''' A截面处数据。列表长度是钢板数量。每一项是个个钢板的多个数据，每行代表此钢板的一个参数
    ''' </summary>
    ''' <remarks>钢板数据是二阶数据，每个钢板有多个参数</remarks>
    Public ArrA() As List(Of String)
    ''' <summary>
    ''' B截面处数据。列表长度是钢板数量。每一项是个个钢板的多个数据，每行代表此钢板的一个参数
    ''' </summary>
    ''' <remarks>钢板数据是二阶数据，每个钢板有多个参数</remarks>
    Public ArrB() As List(Of String)
    ''' <summary>
    ''' <para>数据文件</para>
    ''' <para>对于输入数据，数据包括：</para>
    ''' <para>OutSec 虚拟断面组成钢板信息,DataOutSec</para>
    ''' <para>ModelOutSec 断面在模型中的位置，ModelOutSec</para>
    ''' <para>DataGrid 分格线位置,DataGrid</para>
    ''' <para>ModelGrid 分格线在模型中的位置,ModelGrid</para>
    ''' <para>TopDeck 顶板,ModelTopDeck</para>
    ''' <para>ModelTopDeck 顶板在模型中的位置,ModelTopDeck</para>
    ''' <para>LowDeck 底板,DataLowDeck</para>
    ''' <para>ModelLowDeck 底板在模型中的位置,ModelLowDeck</para>
    ''' <para>DataWeb 腹板,DataWeb</para>
    ''' <para>ModelWeb 腹板在模型中的位置,ModelWeb</para>
    ''' <para>Holes 人孔洞口,DataHoles</para>
    ''' <para>PreSite 钢板编号和长宽比记录,PreSite</para>
    ''' <para>对于输出数据，数据包括：</para>
    ''' <para>DataOutSec 虚拟断面组成钢板信息,DataOutSec</para>
    ''' <para>ModelOutSec 断面在模型中的位置，ModelOutSec</para>
    ''' <para>DataGrid 分格线位置,DataGrid</para>
    ''' <para>ModelGrid 分格线在模型中的位置,ModelGrid</para>
    ''' <para>Holes 人孔洞口,DataHoles</para>
    ''' <para>PreSite 钢板编号和长宽比记录,PreSite</para>
    ''' </summary>
    ''' <remarks></remarks>
    Dim MyData As IData
    ''' <summary>
    ''' 用户ID
    ''' </summary>
    ''' <remarks></remarks>
    Public UserID As String
    ''' <summary>
    ''' 钢梁分组
    ''' </summary>
    ''' <remarks></remarks>
    Public FileDir As String
    ''' <summary>
    ''' 钢梁编号
    ''' </summary>
    ''' <remarks></remarks>
    Public FileID As String
    ''' <summary>
    ''' 是否为铁路钢梁
    ''' </summary>
    ''' <remarks></remarks>
    Public RailWay As Boolean


    ''' <summary>
    ''' 创建对象时必须赋值用户账号、钢梁分组、编号等信息
    ''' </summary>
    ''' <param name="UserID"></param>
    ''' <param name="FileDir"></param>
    ''' <param name="FileID"></param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal UserID As String, ByVal FileDir As String, ByVal FileID As String, ByVal RailWay As Boolean)
        ' Only stores the four keys: no folder is touched and MyData stays Nothing, so Input,
        ' GetArray and WriteArray do nothing until a SetData overload has been called.
        Me.UserID = UserID
        Me.FileDir = FileDir
        Me.FileID = FileID
        Me.RailWay = RailWay
    End Sub

    ''' <summary>
    ''' Every SetData overload makes the same four assignments for a different plate-data type, so
    ''' the object reads and writes under this beam's user, group, number and track. A Nothing
    ''' argument leaves the previously set MyData in place rather than clearing it.
    ''' </summary>
    Public Sub SetData(ByVal MyData As BeamSize)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        ' Stored through the IData field, which lets Input, GetArray and WriteArray work with
        ' whichever overloaded type was set.
        Me.MyData = MyData
    End Sub
    ''' <summary>
    ''' Later calls replace MyData, so only the most recently set data object is read or written.
    ''' </summary>
    Public Sub SetData(ByVal MyData As DataOutSec)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As ModelOutSec)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As DataGrid)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As ModelGrid)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub



    Public Sub SetData(ByVal MyData As DataTopDeck)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As ModelTopDeck)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub


    Public Sub SetData(ByVal MyData As DataLowDeck)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As ModelLowDeck)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub


    Public Sub SetData(ByVal MyData As DataWeb)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As ModelWeb)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As Holes)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    Public Sub SetData(ByVal MyData As PreSite)
        If MyData Is Nothing Then Exit Sub
        MyData.UserID = Me.UserID
        MyData.BeamDir = Me.FileDir
        MyData.BeamID = Me.FileID
        MyData.RailWay = Me.RailWay
        Me.MyData = MyData
    End Sub

    ''' <summary>
    ''' 读取数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Input()

        ' Exits silently when no SetData call has supplied an object, leaving DataID unchanged.
        If Me.MyData Is Nothing Then Exit Sub
        ' DataID is pushed into the object before reading and taken back afterwards, so whatever
        ' identifier the read leaves in the object becomes this object's DataID.
        Me.MyData.DataID = Me.DataID
        Me.MyData.Input()
        Me.DataID = Me.MyData.DataID
    End Sub

    ''' <summary>
    ''' 数据数组化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetArray()
        ' All three arrays are reset first, so that when MyData is Nothing callers see Nothing
        ' rather than the arrays left by an earlier call.
        Me.Arr0 = Nothing
        Me.ArrA = Nothing
        Me.ArrB = Nothing
        If Me.MyData Is Nothing Then Exit Sub
        Me.MyData.DataID = Me.DataID
        ' The array overload of Input receives the three fields, and DataID is exchanged with the
        ' object exactly as in Input.
        Me.MyData.Input(Me.Arr0, Me.ArrA, Me.ArrB)
        Me.DataID = Me.MyData.DataID
    End Sub
    
    ''' <summary>
    ''' 将数组数据写入文件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteArray()
        ' Writes the three arrays as they currently stand under this object's DataID; unlike Input
        ' and GetArray, DataID is not copied back afterwards.
        If Me.MyData Is Nothing Then Exit Sub
        Me.MyData.DataID = Me.DataID
        Me.MyData.Write(Me.Arr0, Me.ArrA, Me.ArrB)
    End Sub

    ''' <summary>
    ''' 获取临时文件夹路径
    ''' </summary>
    ''' <param name="UserID">用户名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetTempPath(ByVal UserID As String) As String

        ' In VB a Nothing string compares equal to "", so a Nothing UserID also returns Nothing
        ' here. The same guard, on an empty or "Dralavio" account, opens every path function
        ' below.
        If UserID = "" Or UserID = "Dralavio" Then Return Nothing

        ' UserID is the leading path segment, so the folder is relative to the process's working
        ' directory unless UserID is itself rooted; for UserID "u1" the result is "u1\Temp\".
        Dim TempPath As String = UserID & "\Temp\"

        ' CreateDirectory also builds any missing parent folders, so the first call for a new
        ' account creates the account folder as well.
        If Not System.IO.Directory.Exists(TempPath) Then _
            My.Computer.FileSystem.CreateDirectory(TempPath)

        Return TempPath

    End Function

    ''' <summary>
    ''' 获取目录路径
    ''' </summary>
    ''' <param name="UserID">用户名</param>
    ''' <param name="RailWay">是否为铁路钢梁</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetForceDirPath(ByVal UserID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Then Return Nothing

        Dim MainPath As String = UserID & "\"

        ' Builds the same track folder string as GetDirPath: the road folder by default, replaced
        ' by the rail folder when RailWay is True. Nothing is created on disk here.
        Dim file As String = UserID & "\钢梁\"

        If RailWay Then file = UserID & "\钢梁(铁路)\"

        Return file

    End Function
    ''' <summary>
    ''' Beam folder for one group and number. Unlike the three-argument public overload, this one
    ''' also takes BeamID and creates the whole group\number chain on disk. For "u1", "G1", "B1" on
    ''' road it concatenates "u1\钢梁\" &amp; "\" &amp; "G1" &amp; "\" &amp; "B1".
    ''' </summary>
    Private Shared Function GetFilePath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Or BeamID = "" Then Return Nothing

        Dim DirPath As String = GetForceDirPath(UserID, RailWay)

        Dim InputPath As String = DirPath & "\" & BeamDir & "\" & BeamID


        If Not System.IO.Directory.Exists(InputPath) Then _
            My.Computer.FileSystem.CreateDirectory(InputPath)

        Return InputPath

    End Function

    ''' <summary>
    ''' The input, result and drawing folders hang below the beam folder built by the private
    ''' GetFilePath. Each call makes sure both the beam folder and the subfolder exist, so callers
    ''' can write into the returned path straight away.
    ''' </summary>
    Public Shared Function GetForceInputPath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Or BeamID = "" Then Return Nothing
        Dim FilePath As String = GetFilePath(UserID, BeamDir, BeamID, RailWay)
        Dim InputPath As String = FilePath & "\输入数据文件夹"
        If Not System.IO.Directory.Exists(InputPath) Then _
             My.Computer.FileSystem.CreateDirectory(InputPath)

        Return InputPath

    End Function

    ''' <summary>
    ''' Same pattern as GetForceInputPath, ending in the results subfolder instead.
    ''' </summary>
    Public Shared Function GetForceResultPath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Or BeamID = "" Then Return Nothing
        Dim FilePath As String = GetFilePath(UserID, BeamDir, BeamID, RailWay)
        Dim InputPath As String = FilePath & "\结果文件夹"
        If Not System.IO.Directory.Exists(InputPath) Then _
             My.Computer.FileSystem.CreateDirectory(InputPath)

        Return InputPath

    End Function

    ''' <summary>
    ''' Same pattern again, ending in the 联合出图文件夹 subfolder.
    ''' </summary>
    Public Shared Function GetForceBookPath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Or BeamID = "" Then Return Nothing
        Dim FilePath As String = GetFilePath(UserID, BeamDir, BeamID, RailWay)
        Dim InputPath As String = FilePath & "\联合出图文件夹"
        If Not System.IO.Directory.Exists(InputPath) Then _
             My.Computer.FileSystem.CreateDirectory(InputPath)

        Return InputPath

    End Function


    ''' <summary>
    ''' Root of all beam groups for one account and track. It is returned with a trailing backslash
    ''' and is not created here, so GetBeamDir may be pointed at a folder that does not exist yet.
    ''' </summary>
    Public Shared Function GetDirPath(ByVal UserID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Then Return Nothing

        Dim MainPath As String = UserID & "\钢梁\"

        If RailWay Then MainPath = UserID & "\钢梁(铁路)\"

        Return MainPath

    End Function

    ''' <summary>
    ''' Group folder only: this overload stops at BeamDir, and it creates that folder, which
    ''' GetBeamID and GetDataPath then build on.
    ''' </summary>
    Public Shared Function GetFilePath(ByVal UserID As String, ByVal BeamDir As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Then Return Nothing

        Dim InputPath As String = GetDirPath(UserID, RailWay) & "\" & BeamDir

        If Not System.IO.Directory.Exists(InputPath) Then _
            My.Computer.FileSystem.CreateDirectory(InputPath)

        Return InputPath

    End Function

    ''' <summary>
    ''' Appends BeamID to the group folder without creating the beam folder, so the list and delete
    ''' methods below may address a beam folder that is absent. The group folder itself is created
    ''' as a side effect of GetFilePath.
    ''' </summary>
    Public Shared Function GetDataPath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Or BeamID = "" Then Return Nothing
        Dim FilePath As String = GetFilePath(UserID, BeamDir, RailWay)
        Return FilePath & "\" & BeamID
    End Function
    ''' <summary>
    ''' 获取用钢梁分组
    ''' </summary>
    ''' <param name="UserID">用户账号名</param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBeamDir(ByVal UserID As String, ByVal RailWay As Boolean) As String()

        If UserID = "" Or UserID = "Dralavio" Then Return Nothing

        Dim DirPath As String = GetDirPath(UserID, RailWay)

        ' Returns whatever Method.GetDirName reports for the track folder, used as the list of
        ' group names.
        Return Method.GetDirName(DirPath)

    End Function
    ''' <summary>
    ''' 获取用钢梁编号
    ''' </summary>
    ''' <param name="UserID">用户账号名</param>
    ''' <param name="BeamDir">钢梁分组</param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBeamID(ByVal UserID As String, ByVal BeamDir As String, ByVal RailWay As Boolean) As String()

        If UserID = "" Or UserID = "Dralavio" Or BeamDir = "" Then Return Nothing

        Dim FilePath As String = GetFilePath(UserID, BeamDir, RailWay)

        ' Calling GetFilePath here creates the group folder if it was missing, so listing the beam
        ' numbers of a new group leaves an empty folder behind.
        Return Method.GetDirName(FilePath)

    End Function

    ''' <summary>
    ''' 获取用户目录
    ''' </summary>
    ''' <param name="UserID">用户账号名</param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <param name="ShowFirstItem">如果为真，则表示在下拉菜单的第一行显示符号“--”</param>
    ''' <param name="ComboBoxDir">下拉菜单控件</param>
    ''' <remarks></remarks>
    Public Shared Sub GetFileDir(ByVal UserID As String, ByVal RailWay As Boolean, ByVal ShowFirstItem As Boolean, ByRef ComboBoxDir As System.Windows.Forms.ComboBox)

        ' Leaves the combo box untouched for the guarded accounts. Otherwise the group names go to
        ' Method.AddComboboxDir together with the ShowFirstItem choice.
        If UserID = "" Or UserID = "Dralavio" Then Exit Sub

        Dim file() As String = GetBeamDir(UserID, RailWay)

        Method.AddComboboxDir(file, ShowFirstItem, ComboBoxDir)

    End Sub
    ''' <summary>
    ''' 获取用户目录下钢梁编号
    ''' </summary>
    ''' <param name="UserID">用户账号名</param>
    ''' <param name="FileDir">钢梁目录</param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <param name="ShowFirstItem">如果为真，则表示在下拉菜单的第一行显示符号“--”</param>
    ''' <param name="ComboBoxID">下拉菜单控件</param>
    ''' <remarks></remarks>
    Public Shared Sub GetFileID(ByVal UserID As String, ByVal FileDir As String, ByVal RailWay As Boolean, ByVal ShowFirstItem As Boolean, ByRef ComboBoxID As System.Windows.Forms.ComboBox)

        ' Also exits when no group is given, so an empty group selection leaves the number list as
        ' it was.
        If UserID = "" Or UserID = "Dralavio" Or FileDir = "" Then Exit Sub

        Dim file() As String = GetBeamID(UserID, FileDir, RailWay)

        Method.AddComboboxDir(file, ShowFirstItem, ComboBoxID)

    End Sub
    ''' <summary>
    ''' 获取所有虚拟断面数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOutSecFiles() As String()
        ' The path comes from the instance's four keys, and the extension is a dot plus
        ' EXOutSecData, so only that kind of file in the beam folder is listed.
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)

        Dim FileEx As String = "." & EXOutSecData
        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 删除虚拟断面数据
    ''' </summary>
    ''' <param name="DataID">虚拟断面名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteOutSec(ByVal DataID As String)

        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim Ex As String = "." & EXOutSecData
        ' The last argument is fixed to True here, while DeletePreShape passes its Ask parameter
        ' in that position. The two empty strings fill the slots that DeletePreShape names Ex1 and
        ' Ex2.
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub
    ''' <summary>
    ''' 获取所有断面大样数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPreShapeFiles() As String()
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)

        Dim FileEx As String = "*." & EXPreShapeData

        Return Method.GetFiles(DataPath, FileEx)

    End Function

    ''' <summary>
    ''' 删除断面大样数据文件
    ''' </summary>
    ''' <param name="DataID">断面大样名称</param>
    ''' <remarks></remarks>
    Public Sub DeletePreShape(ByVal DataID As String, ByVal Ask As Boolean)

        ' Uses the same folder and extension as GetPreShapeFiles, so a name returned there can be
        ' passed back here as DataID.
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim Ex As String = "." & EXPreShapeData
        Dim Ex1 As String = ""
        Dim Ex2 As String = ""

        Method.DeleteFile(DataPath, DataID, Ex, Ex1, Ex2, Ask)
    End Sub

    ''' <summary>
    ''' 获取所有料单号
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPreMaterialID() As String()
        ''预处理数据中钢板编号长宽比
        Dim DataPath As String = SystemData.Main.DataPath(Me.UserID)
        ' Unlike the other lists, this one looks in SystemData.Main.DataPath for the account
        ' rather than in the beam folder, so the result does not depend on FileDir, FileID or
        ' RailWay.
        Dim Ex As String = "." & EXPreSiteID
        Return Method.GetFiles(DataPath, Ex)

    End Function

    ''' <summary>
    ''' 获取所有钢板锯齿数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetJaggedFiles() As String()
        ' GetJaggedFiles and DeleteJaggedBlock share the beam folder and the EXJaggedBlock
        ' extension, so they address the same set of files.
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim FileEx As String = "." & EXJaggedBlock
        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 删除锯齿数据文件
    ''' </summary>
    ''' <param name="DataID">联合名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteJaggedBlock(ByVal DataID As String)

        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim Ex As String = "." & EXJaggedBlock
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)

    End Sub
    ''' <summary>
    ''' 获取所有钢板下料图数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSideAnchorFiles() As String()
        ' Pairs with DeleteSideAnchorBlock through the shared EXSideAnchor extension and beam
        ' folder.
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim FileEx As String = "." & EXSideAnchor
        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 删除下料图数据文件
    ''' </summary>
    ''' <param name="DataID">联合名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteSideAnchorBlock(ByVal DataID As String)
        Dim DataPath As String = GetDataPath(Me.UserID, Me.FileDir, Me.FileID, Me.RailWay)
        Dim Ex As String = "." & EXSideAnchor
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub

#Region "模型数据文件"
    ''' <summary>
    ''' 获取用户模型数据目录
    ''' </summary>
    ''' <param name="UserID">账号名</param>
    ''' <param name="RailWay">是否铁路钢梁</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetModelPath(ByVal UserID As String, ByVal RailWay As Boolean)
        ' Model files are kept in one flat folder per account and track, not per beam group or
        ' number. The model list and delete methods below therefore see the models of every beam
        ' of this account on the same track. The path is not created here.
        Dim ModelPath As String = UserID & "\钢梁模型\"

        If RailWay Then ModelPath = UserID & "\钢梁模型(铁路)\"

        Return ModelPath
    End Function

    ''' <summary>
    ''' 删除虚拟断面模型
    ''' </summary>
    ''' <param name="DataID">虚拟断面名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteOutSecModel(ByVal DataID As String)
        ' Only UserID and RailWay choose the folder; FileDir and FileID play no part in deleting
        ' models.
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim Ex As String = "." & EXOutSecModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub

    ''' <summary>
    ''' 删除分格线模型
    ''' </summary>
    ''' <param name="DataID">分格线名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteGridModel(ByVal DataID As String)
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)
        Dim Ex As String = "." & EXGridModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub


    ''' <summary>
    ''' 删除顶板模型
    ''' </summary>
    ''' <param name="DataID">顶板名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteTopDeckModel(ByVal DataID As String)
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)
        Dim Ex As String = "." & EXTopDeckModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub

    ''' <summary>
    ''' 删除底板模型
    ''' </summary>
    ''' <param name="DataID">底板模型</param>
    ''' <remarks></remarks>
    Public Sub DeleteLowDeckModel(ByVal DataID As String)
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)
        Dim Ex As String = "." & EXLowDeckModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub

    ''' <summary>
    ''' 删除腹板模型
    ''' </summary>
    ''' <param name="DataID">腹板名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteWebModel(ByVal DataID As String)
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)
        Dim Ex As String = "." & EXWebModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub
    ''' <summary>
    ''' 删除钢板分隔件模型
    ''' </summary>
    ''' <param name="DataID">钢板分隔件名称</param>
    ''' <remarks></remarks>
    Public Sub DeleteBarModel(ByVal DataID As String)
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)
        Dim Ex As String = "." & EXBarModel
        Method.DeleteFile(DataPath, DataID, Ex, "", "", True)
    End Sub

    ''' <summary>
    ''' 获取所有虚拟断面模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOutSecModelFiles() As String()
        ' Returns names from the shared model folder. Because GetModelPath does not create that
        ' folder, on a first run the result is whatever Method.GetFiles returns for a missing
        ' folder.
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXOutSecModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 获取所有分格线模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetGridModelFiles() As String()
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXGridModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function
    ''' <summary>
    ''' 获取所有顶板模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTopDeckModelFiles() As String()
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXTopDeckModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 获取所有底板模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLowDeckModelFiles() As String()
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXLowDeckModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 获取所有腹板模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetWebModelFiles() As String()
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXWebModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function

    ''' <summary>
    ''' 获取所有钢板分隔件模型数据文件名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBarModelFiles() As String()
        ' Lists with the same extension that DeleteBarModel removes, so names from this list can
        ' be passed straight to that method.
        Dim DataPath As String = GetModelPath(Me.UserID, Me.RailWay)

        Dim FileEx As String = "." & EXBarModel

        Return Method.GetFiles(DataPath, FileEx)
    End Function


#End Region


End Class
