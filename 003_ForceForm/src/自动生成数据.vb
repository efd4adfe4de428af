Imports ElementForce
Imports FormSet
Imports Http
Imports System.Threading
Imports System.IO
Imports DataIO

''' <summary>
''' Load fills the lists and defaults, then overlays stored values through ReadAutoData. The
''' generate button saves the fields, asks for confirmation and starts AutoData. The server's reply
''' arrives in UploadDataCallback_Node, while Timer1 polls the server log each second.
''' </summary>
Public Class 自动生成数据

    ''' <summary>
    ''' Falls back to 5 whenever CDbl throws, e.g. for an empty box or text like "abc".
    ''' </summary>
    Public ReadOnly Property MaxEleLength() As Double
        Get
            Try
                Return CDbl(TextBoxL.Text)
            Catch ex As Exception
                Return 5
            End Try
        End Get
    End Property

    Private BeamS As BeamSize

    ''' <summary>
    ''' Edits the force-model settings of Size; Msg shows the server's progress.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize, ByVal Msg As ShowMsg)
        InitializeComponent()
        BeamS = Size
        vrShowMsg = Msg
        AddHandler Me.FormClosed, AddressOf ShowResult
    End Sub

    ''' <summary>
    ''' Input runs before WriteAutoData, so the fields this form edits overwrite what Input loaded,
    ''' and every other DataMain value is written back as loaded.
    ''' </summary>
    Private Sub ShowResult(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim ss As New DataMain(BeamS)
        ss.Input()
        WriteAutoData(ss)
    End Sub


    Private Sub 自动生成数据_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ComboBoxB.Items.Clear()
        Me.ComboBoxB.Items.Add("普通车道")
        Me.ComboBoxB.Items.Add("中带")
        Me.ComboBoxC.Items.Clear()
        Me.ComboBoxC.Items.Add("一级")
        Me.ComboBoxC.Items.Add("二级")
        Me.ComboBoxC.Items.Add("三级")
        ' Index 0 selects 普通车道 and 一级; the stored CalModel and SafeDegree are these list
        ' positions.
        Me.ComboBoxB.SelectedIndex = 0
        Me.ComboBoxC.SelectedIndex = 0
        Me.ComboBoxB.Enabled = False
        ' These defaults stay visible only for fields that ReadAutoData fails to overwrite.
        Me.TextBoxL.Text = 3
        Me.TextBoxD.Text = 2
        Me.TextBoxWk.Text = 1.04
        Me.CheckBoxPre2.Checked = True
        Me.CheckBoxAddBar.Checked = True


        ' Must follow the list filling, because ReadAutoData sets SelectedIndex from stored
        ' values, and an index past the item count throws.
        ReadAutoData()


    End Sub

    Private Sub ReadAutoData()
        ' A failing line, such as an out-of-range stored index, is skipped and the remaining
        ' fields still load.
        On Error Resume Next
        Dim datap As New ElementForce.DataMain(Me.BeamS)
        datap.Input()
        Me.ComboBoxB.SelectedIndex = datap.CalModel
        Me.ComboBoxC.SelectedIndex = datap.SafeDegree
        Me.TextBoxL.Text = datap.MaxElementLength
        Me.TextBoxD.Text = datap.MaxInfluenceLength
        Me.TextBoxWk.Text = datap.WeightK
        Me.TextBoxRH.Text = datap.RH
        ' With DataID 0 both prestress boxes show 0 and are locked, so WriteAutoData saves 0 for
        ' ForceValue and ForceXi.
        If Me.BeamS.DataID = 0 Then
            Me.TextBoxForce.Text = 0
            Me.TextBoxForceX.Text = 0
            Me.TextBoxForce.Enabled = False
            Me.TextBoxForceX.Enabled = False
        Else
            Me.TextBoxForce.Text = datap.ForceValue
            Me.TextBoxForceX.Text = datap.ForceXi
        End If

        Me.CheckBoxPre2.Checked = datap.AddPreStress2
        Me.CheckBoxAddBar.Checked = datap.AddBar
    End Sub

    Private Sub WriteAutoData(ByVal datap As ElementForce.DataMain)
        ' A failed conversion, e.g. an empty box, skips only that assignment and leaves the
        ' DataMain value unchanged; Write still runs.
        On Error Resume Next
        datap.CalModel = Me.ComboBoxB.SelectedIndex
        datap.SafeDegree = Me.ComboBoxC.SelectedIndex
        datap.MaxElementLength = CDbl(Me.TextBoxL.Text)
        datap.MaxInfluenceLength = CDbl(Me.TextBoxD.Text)
        datap.WeightK = CDbl(Me.TextBoxWk.Text)
        ' CInt rounds to a whole number, so "0.85" is stored as 1 and "2.5" as 2 (banker's
        ' rounding).
        datap.RH = CInt(Me.TextBoxRH.Text)
        datap.ForceValue = CDbl(Me.TextBoxForce.Text)
        datap.ForceXi = CDbl(Me.TextBoxForceX.Text)
        datap.AddPreStress2 = Me.CheckBoxPre2.Checked
        datap.AddBar = Me.CheckBoxAddBar.Checked
        datap.Write()

    End Sub

    ''' <summary>
    ''' Settings are saved before the confirmation, so answering No still keeps the edits; the form
    ''' is only hidden at that point.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAuto.Click
        Dim dd As New DataMain(Me.BeamS)
        WriteAutoData(dd)
        Me.Hide()

        ' DefaultButton2 makes No the default, since going on deletes all prestressed and
        ' non-prestressed bars.
        Dim result As MsgBoxResult = MsgBox("该操作会删除所有预应力筋和非预应力筋，确定要执行吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "警告")
        If result = MsgBoxResult.No Then
            Return
        End If

        AutoData()
        Me.Dispose()


    End Sub


    ''' <summary>
    ''' 先列出一些变量
    ''' 1 是一个计时器 Timer1 和一个消息控制 vrShowMsg  还有一个随机字符串MsgFile
    ''' </summary>
    ''' <remarks></remarks>
    Public MsgFile As String
    ''' <summary>
    ''' Each SetControl call creates a new timer, so every AutoData run gets its own.
    ''' </summary>
    Public Timer1 As System.Windows.Forms.Timer
    Private vrShowMsg As ShowMsg
    Public Sub SetControl()
        Me.Timer1 = New System.Windows.Forms.Timer
        ' Ticks once a second until the callback stops the timer.
        Me.Timer1.Interval = 1000
        AddHandler Me.Timer1.Tick, AddressOf Me.Timer1_Tick
    End Sub
    Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only messages logged under this run's MsgFile are fetched and shown.
        Dim A As String = HttpTool.PostSend("GetSendLog_KF.aspx", "serid=" & HttpTool.keyname & "&MsgFile=" & Me.MsgFile)
        vrShowMsg.ShowMsg(A, True)
    End Sub
    ''' <summary>
    ''' 开始自动生成数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub AutoData()

        ''首先创建一个定时器 
        SetControl()
        ''然后创建一个关于（消息文件的文件的路径和名称）
        Dim ram As New Random()
        ' Next(10000, 99999) returns 10000 to 99998, so the name is the date text followed by five
        ' digits.
        Me.MsgFile = DateTime.Now.ToString("yyyy-MM-dd") & ram.Next(10000, 99999)

        ''以下为正式的代码
        On Error Resume Next
        '准备数据
        Dim listJson As New List(Of Hashtable)
        ' One Hashtable in a list, so the server receives a JSON array holding one object with the
        ' beam and option values.
        Dim jsonItem As New Hashtable
        jsonItem.Add("BeamDir", BeamS.BeamDir)
        jsonItem.Add("BeamID", BeamS.BeamID)
        jsonItem.Add("IsLoadForce", Me.CheckBoxAddBar.Checked)
        jsonItem.Add("SerID", Http.HttpTool.serverid)
        jsonItem.Add("MsgFile", Me.MsgFile)
        jsonItem.Add("RailWay", BeamS.RailWay)
        listJson.Add(jsonItem)
        Dim dataJson As String = Http.HttpTool.ListToJson(listJson)
        '禁用按钮
        DisableButtons()
        '先创建检查同步脚本的文件
        Dim tool As New CheckSerFile(Me.BeamS, vrShowMsg, dataJson)
        ' Runs before the timer starts and before the request is posted.
        tool.CheckFile(False)
        Me.Timer1.Start()
        Dim hp As New HttpTool
        hp.Deleg = New HttpTool.CallBack_Delegate(AddressOf UploadDataCallback_Node)
        ' Returns at once; the server's answer is handled in UploadDataCallback_Node.
        hp.PostSendAsync("PostGen_ForceData_KF.aspx", "serid=" & Http.HttpTool.keyname & "&JsonText=" & dataJson)
    End Sub


    Public Overridable Sub UploadDataCallback_Node(ByVal sender As Object, ByVal e As System.Net.UploadDataCompletedEventArgs)
        ' Polling stops first, so no tick runs during the download and unpack steps.
        Me.Timer1.Stop()
        Dim serserverpath As String = ""
        Try
            Dim text As String = System.Text.Encoding.UTF8.GetString(e.Result)
            EnableButtons()
            ' An empty reply or any reply starting with "False" counts as failure; the button is
            ' re-enabled before this check so the user can retry.
            If text = "" Or text = "False" Or text = Nothing Or text.StartsWith("False") = True Then
                vrShowMsg.AddMsg(DateTime.Now.ToString("yyyy.MM.dd HH:mm:ss") & "  自动生成数据时出现未知异常", True)
                Return
            End If

            ' The same path builder serves both sides: UserID gives the local folder and keyname
            ' gives the server copy.
            Dim localzippath As String = BeamMain.GetForceInputPath(Me.BeamS.UserID, Me.BeamS.BeamDir, Me.BeamS.BeamID, Me.BeamS.RailWay) '本地用户目录
            serserverpath = BeamMain.GetForceInputPath(HttpTool.keyname, Me.BeamS.BeamDir, Me.BeamS.BeamID, Me.BeamS.RailWay)
            Dim localtozipfile As String = localzippath & "ForceData.zip"


            vrShowMsg.AddMsg(DateTime.Now.ToString("yyyy.MM.dd HH:mm:ss") & "  正在下载服务器上的初始化的力的数据压缩包", True)

            HttpTool.downFile(serserverpath, localtozipfile, True)

            '调用远程程序解压
            HttpTool.PostSend("PostDe_ForceData_KF.aspx", "serid=" & HttpTool.keyname & "&serverpath=" & serserverpath & "&MsgFile=")
            ' The returned log text is not used here.
            HttpTool.PostSend("GetSendLog_KF.aspx", "serid=" & HttpTool.keyname & "&MsgFile=" & Me.MsgFile)


            vrShowMsg.AddMsg(DateTime.Now.ToString("yyyy.MM.dd HH:mm:ss") & " 正在将初始化的数据解压到本地目录", True)
            ' Clears the old unpacked data so only the downloaded set remains.
            If IO.Directory.Exists(localzippath) Then
                IO.Directory.Delete(localzippath, True)                  '删除目录及其全部子目录 
            End If

            DataDeCompress.UncompressFile(localzippath, localtozipfile, True)


            ' z5output.txt is fetched on its own into the data path, not taken from the zip.
            Dim serfilepath As String = BeamMain.GetDataPath(Me.BeamS.UserID, Me.BeamS.BeamDir, Me.BeamS.BeamID, Me.BeamS.RailWay) & "\z5output.txt"

            Dim serfileserverpath As String = BeamMain.GetDataPath(HttpTool.keyname, Me.BeamS.BeamDir, Me.BeamS.BeamID, Me.BeamS.RailWay) & "\z5output.txt"

            HttpTool.downFile(serfileserverpath, serfilepath, False)

            '删除下载的压缩包
            IO.File.Delete(localtozipfile)

        Catch ex As Exception
            EnableButtons()
            vrShowMsg.AddMsg(DateTime.Now.ToString("yyyy.MM.dd HH:mm:ss") & "  自动生成数据时出现异常：" & ex.Message, True)
            '调用远程程序解压
            HttpTool.PostSend("PostDe_ForceData_KF.aspx", "serid=" & HttpTool.keyname & "&serverpath=" & serserverpath & "&MsgFile=")
            ' As on the success path, the log is fetched after the decompress request;
            ' serserverpath is still empty if the failure came before the server path was built.
            HttpTool.PostSend("GetSendLog_KF.aspx", "serid=" & HttpTool.keyname & "&MsgFile=" & Me.MsgFile)
        End Try


    End Sub

    ''' <summary>
    ''' 禁用该窗口的所有按钮
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisableButtons()
        ' ButtonAuto is the only button, so this blocks a second run while a request is pending.
        Me.ButtonAuto.Enabled = False

    End Sub
    ''' <summary>
    ''' 使得该窗口所有按钮可以用
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnableButtons()
        Me.ButtonAuto.Enabled = True

    End Sub

    ''' <summary>
    ''' Ensures one subfolder per stage plus 999; with StageCount 3 it creates \1, \2, \3 and \999,
    ''' and with StageCount 0 only \999.
    ''' </summary>
    Private Sub CheckForceFile(ByVal ss As ElementForce.DataMain)
        '考虑索引不一的问题
        Dim str1 As String = BeamMain.GetForceInputPath(Me.BeamS.UserID, Me.BeamS.BeamDir, Me.BeamS.BeamID, Me.BeamS.RailWay)
        For i As Integer = 1 To ss.StageCount
            If Not IO.Directory.Exists(str1 & "\" & CStr(i)) Then
                My.Computer.FileSystem.CreateDirectory(str1 & "\" & CStr(i))
            End If
        Next
        If Not IO.Directory.Exists(str1 & "\" & CStr(999)) Then
            My.Computer.FileSystem.CreateDirectory(str1 & "\" & CStr(999))
        End If
    End Sub


End Class
