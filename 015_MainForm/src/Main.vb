Imports System.Drawing.Printing
Imports System.Text
Imports System.Net

Public Class Main
    ''' <summary>
    ''' Project directory; shown in the title and passed to the upper-structure module.
    ''' </summary>
    Public Property ItemDir As String
    Public Property UserID As String
    Public Property RailWay As Boolean

    ''' <summary>
    ''' Set when the form loads; Logout subtracts it from the logout time to get the session length.
    ''' </summary>
    Public Property LoadTime As Date


    ''' <summary>
    ''' Sent with every heartbeat and with the logout request.
    ''' </summary>
    Public Property ServerID As String


    Public Property LoginKey As String

    Public ReadOnly Property ClientVersion As String
        Get
            Return "2.0"
        End Get
    End Property


    ''' <summary>
    ''' Base folder shared by every module and dialog this form opens, and by the usage-record file.
    ''' </summary>
    Public UserPath As String
    ''' <summary>
    ''' Connection flag. True shows the connected title and lets Timer1_Tick fetch system messages.
    ''' UploadDataCallback sets it from each heartbeat reply.
    ''' </summary>
    Private ALI As Boolean

    ''' <summary>
    ''' Resolves UserPath in three cases. If the saved project-path file is missing, the default
    ''' path from InitPath is used. If the file names a work folder that no longer exists, the user
    ''' is warned and the path dialog opens. Otherwise UserPath becomes that folder plus keyname,
    ''' and InitPath runs again on it.
    ''' </summary>
    Private Sub Main_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Http.InitUserPath.InitPath()

        Dim fm As New MainForm.项目路径
        fm.Input()

        If System.IO.File.Exists(fm.filename) = False Then

            UserPath = Http.InitUserPath.UserPath

        Else
            If System.IO.Directory.Exists(fm.WorkDir) = False Then
                MsgBox("用户绑定的工作路径已经不存在", MsgBoxStyle.OkOnly, "注意")
                fm.ShowDialog()
                UserPath = Http.InitUserPath.UserPath
            Else
                UserPath = fm.WorkDir & "\BringHtml" & Http.HttpTool.keyname
                Http.InitUserPath.UserPath = fm.WorkDir & "\BringHtml" & Http.HttpTool.keyname
                Http.InitUserPath.InitPath()

            End If


        End If


        Me.WindowState = FormWindowState.Maximized


        ' The title shows connected until the first heartbeat reply decides otherwise.
        Me.ALI = True
        Me.setTitle(Me.UserID, ItemDir)
        ' LoadTime must be set before the timer starts, so Logout always has a start time.
        Me.LoadTime = Now
        Me.LoadUserMsg()
        ' The designer sets Interval to 10000 ms, so a heartbeat goes out every 10 seconds.
        Me.Timer1.Start()


    End Sub
    ''' <summary>
    ''' Usage record loaded at startup. The upper-structure menu reads its LoadCount and
    ''' OnlineHours.
    ''' </summary>
    Dim fMsg As UserMsg
    Dim PictureBox0 As PictureBox
    Dim Label0 As Label
    ''' <summary>
    ''' Kept as a field, unlike the other modules, which live only in local variables.
    ''' </summary>
    Dim RouteForm As Route.MainForm

    Private Sub LoadUserMsg()

        ' Any failure below, such as a failed download or an unreadable file, skips to the next
        ' statement instead of stopping startup.
        On Error Resume Next

        fMsg = New UserMsg(UserPath)


        ' Fetches the server copy named UserID.txt into the local record file, then reads it. This
        ' is the same name Logout uploads to.
        Http.HttpTool.downFile(Me.UserID & ".txt", fMsg.FileName, False)
        fMsg.Input()

        Me.SplitContainerV0.SplitterDistance = 320

        PictureBox0 = New PictureBox
        PictureBox0.BackColor = Color.PowderBlue
        PictureBox0.Parent = Me.SplitContainerV0.Panel2
        PictureBox0.Dock = DockStyle.Fill
        If IO.File.Exists(Application.StartupPath & "\BRM.bmp") Then
            PictureBox0.Image = Image.FromFile(Application.StartupPath & "\BRM.bmp")
        End If

        PictureBox0.SizeMode = PictureBoxSizeMode.CenterImage
        PictureBox0.Visible = True
        PictureBox0.BringToFront()

        ' Welcome tips are written into the lower panel of the left splitter.
        Dim sm As New FormSet.ShowMsg(Me.SplitContainer1.Panel2, False, 11)
        sm.AddMsg("尊敬的用户,您好！", False)
        ' LoadCount picks one tier of tips: 0–4, 5–9, 10–19, 20–49, or 50 and up. For example, a
        ' count of 7 shows the second tier.
        If fMsg.LoadCount < 5 Then
            sm.AddMsg("欢迎使用本桥梁测试软件。", False)
            sm.AddMsg("购买咨询联系：李明QQ100000001,13000000000", False)
            sm.AddMsg("为了尽快的全面了解本系统的功能请查看官方网站上相关案例http://www.appsite.example/。", False)
        ElseIf fMsg.LoadCount >= 5 And fMsg.LoadCount < 10 Then
            sm.AddMsg("有用过本系统的桥梁工程师同事吗？", False)
            sm.AddMsg("界面枯燥哪个设计软件有大片？", False)
            sm.AddMsg("一个人做设计一点不交流如何进步？", False)
        ElseIf fMsg.LoadCount >= 10 And fMsg.LoadCount < 20 Then
            sm.AddMsg("遇到难题，可以QQ群提问，有工程师会帮助解答,加群100000002。", False)
            sm.AddMsg("软件小白在手，天下我有！", False)
            sm.AddMsg("为桥梁工程师代言，为钢筋混泥土代言，想了解更多欢迎进一步询问。", False)
        ElseIf fMsg.LoadCount >= 20 And fMsg.LoadCount < 50 Then
            sm.AddMsg("没有BUG的软件能用的人肯定不多，本软件不断的打BUG，不断修复欢迎提出BUG。", False)
            sm.AddMsg("该软件不断更新，免费更新是建立在收费的基础上的，欢迎收费获得更多更全面的功能。", False)
            sm.AddMsg("购买咨询联系：李明QQ100000001,13000000000，未来几年，希望能每年发布一个大版本更新，为铁路桥梁做出应有的贡献。", False)
        ElseIf fMsg.LoadCount >= 50 Then
            sm.AddMsg("洋人第一个人发明了春晚，我们遍知你有工资，咱们还有过年费。", False)
            sm.AddMsg("学而不思则罔，果然有道理，要学要行才是硬道理。", False)
        End If

        ' Until KnowMsg is set, FormA is shown modal and on top on each start. Any result other
        ' than OK quits the application.
        If fMsg.KnowMsg = False Then

            Dim fm As New FormA(UserPath)
            fm.TopMost = True

            If fm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Else
                Application.Exit()
            End If

        End If


    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim Msg As String = ""
        Dim Neirong As String = ""
        Dim Ht As New Http.HttpTool
        ' The heartbeat is asynchronous, and its reply goes to UploadDataCallback. The message
        ' fetch below is synchronous and uses the ALI value from earlier replies.
        Ht.Deleg = New Http.HttpTool.CallBack_Delegate(AddressOf UploadDataCallback)
        Ht.PostSendAsync("http://www.appsite.example/cgi-bin/heartcheck.do", "UserID=" & UserID & "&ServerID=" & Me.ServerID)

        If ALI Then

            Msg = HttpTool.PostSend("http://www.appsite.example/cgi-bin/getsysmsg.do", "userid=" & Me.UserID)
            ' If the reply is empty or starts with either error prefix, no messages are shown for
            ' this tick.
            If Msg.StartsWith("登陆失效") Or Msg.StartsWith("系统错误") Or Msg = "" Then
                Exit Sub
            End If

            Dim MList As New List(Of Hashtable)
            MList = Http.HttpTool.JsonToList(Msg)

            For i = 0 To MList.Count - 1
                Dim Fm As New Hashtable

                Fm = MList(i)

                Dim fm1 As String

                ' Window key built from the current millisecond, UserID and MsgID. For example,
                ' millisecond 345, user u1 and message 12 give Msg345_u1_12.
                fm1 = "Msg" & Now.Millisecond & "_" & Me.UserID & "_" & Fm.Item("MsgID")
                Dim sys As New UserAction.MessageForm(Fm("Hear"), Fm("body"), fm1)
                sys.Show()

                ' Each message is reported back by its MsgID right after its window opens.
                Neirong = HttpTool.PostSend("http://www.appsite.example/cgi-bin/dealsysmsg.do", "MsgID=" & Fm.Item("MsgID"))

            Next

        End If


    End Sub


    Public Overridable Sub UploadDataCallback(ByVal sender As Object, ByVal e As _
         System.Net.UploadDataCompletedEventArgs)
        Dim str As String
        Try
            ' Reading Result throws when the upload failed. The empty string then switches the
            ' form to offline mode.
            str = Encoding.UTF8.GetString(e.Result)
        Catch ex As Exception
            str = ""
        End Try

        If str = "" Then
            Me.ALI = False
            Me.setTitle(Me.UserID, ItemDir)
        ElseIf str.StartsWith("登陆失效") Then
            ' Each session or account error stops Timer1 before showing its modal error, so no
            ' more heartbeats go out. A reply that matches no prefix changes nothing.
            Me.Timer1.Stop()
            Dim erm As New UserAction.SystemError("登陆失效，相同账号已经在另外的设备登陆了，请确保这是您自己的行为。")
            erm.ShowDialog()
        ElseIf str.StartsWith("_data") Then
            Me.Timer1.Stop()
            Dim erm As New UserAction.SystemError("账号数据错误。")
            erm.ShowDialog()
        ElseIf str.StartsWith("系统操作错误") Then
            Me.Timer1.Stop()
            Dim erm As New UserAction.SystemError("系统程序错误=>https://code.example/project/Main.vb")
            erm.ShowDialog()


        ElseIf str.StartsWith("1") Then
            Me.ALI = True
            Me.setTitle(Me.UserID, ItemDir)
        ElseIf str.StartsWith("无数据写入新数据库") Then
            Me.Timer1.Stop()
            Dim erm As New UserAction.SystemError("有人初始化了您的账号密码。")
            erm.ShowDialog()


        End If


    End Sub
    Public Sub setTitle(ByVal UserID As String, ByVal ItemDir As String)

        ' Only the local parameter is replaced with the display name; the UserID property is
        ' unchanged.
        If UserID = Http.HttpTool.testuser Then
            UserID = "BRM临时用户"
        End If
        If Me.ALI Then
            Me.Text = "BRM（" & "服务器连接正常" & "，账号：" & UserID
        ElseIf Me.ALI = False Then
            Me.Text = "BRM（" & "服务器断开，单机模式" & "）"
        End If

    End Sub
    Private Sub MainForm1_MdiChildActivate(sender As Object, e As System.EventArgs)

    End Sub
    Private Sub Main_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Logout()
    End Sub
    Public Sub Logout()


        Dim Tover As Date = Now
        ' The full dates and times are compared. For example, a load at 09:15:30 and a
        ' logout at 11:20:45 give 2:05:15.
        Dim ts As TimeSpan = New TimeSpan(Hour(Me.LoadTime), Minute(Me.LoadTime), Second(Me.LoadTime))
        Dim tsOver As New TimeSpan(Hour(Tover), Minute(Tover), Second(Tover))
        Dim ts1 As TimeSpan = Tover.Subtract(Me.LoadTime)

        ' Rereads the record from disk rather than using the copy loaded at startup.
        fMsg = New UserMsg(UserPath)
        fMsg.Input()

        If fMsg.FirstLoadDate = "" Then
            fMsg.FirstLoadDate = Me.LoadTime
        End If

        fMsg.LastLeaveDate = Tover


        Dim hr As Integer = ts1.Days * 24 + ts1.Hours + fMsg.OnlineHours
        Dim mi As Integer = ts1.Minutes + fMsg.OnlineMinutes
        Dim se As Integer = ts1.Seconds + fMsg.OnlineSeconds


        ' The TimeSpan constructor carries overflow upward. For example, a stored 1:50:40 plus a
        ' session of 0:20:30 gives New TimeSpan(1, 70, 70), which is 2:11:10.
        ts1 = New TimeSpan(hr, mi, se)

        fMsg.OnlineHours = ts1.Days * 24 + ts1.Hours
        fMsg.OnlineMinutes = ts1.Minutes
        fMsg.OnlineSeconds = ts1.Seconds

        fMsg.LoadCount = fMsg.LoadCount + 1
        ' The record is written and uploaded before exit, so the next LoadUserMsg download sees
        ' the higher LoadCount.
        fMsg.Write()

        ' The upload result is not checked.
        Dim st As String = Http.HttpTool.PostFile(fMsg.FileName, Me.UserID & ".txt")

        FormSet.FormMethod.KillExcel()
        FormSet.FormMethod.Clear(Me.SplitContainerV0.Panel2)
        If Me.UserID = Http.HttpTool.testuser Then

            Application.Exit()
            Exit Sub
        End If
        Dim msg As String
        ' Tells the server this session ended, using the same UserID and ServerID as the
        ' heartbeat.
        msg = HttpTool.PostSend("http://www.appsite.example/cgi-bin/personlogout.do", "userid=" & Me.UserID & "&ServerID=" & Me.ServerID)
        Application.Exit()


    End Sub

    Private Sub Main_Click(sender As Object, e As System.EventArgs)

    End Sub


    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click
        Shell("notepad.exe", AppWinStyle.MaximizedFocus)
    End Sub
    Public Sub New()
        MyBase.New()
        ' Clears the connection flag before InitializeComponent builds the controls; Main_Load
        ' sets it again.
        ALI = False
        Me.InitializeComponent()

    End Sub
    Private Sub 设计资料ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 设计资料ToolStripMenuItem1.Click
        On Error Resume Next

        ' Each module opener widens the left pane to 320 and hands the module the form's right
        ' pane and the lower panel of the left splitter.
        Me.SplitContainerV0.SplitterDistance = 320


        Dim fm As New SysForm.MainForm(UserPath, Me.SplitContainer1.Panel2, Me.SplitContainerV0.Panel2)

    End Sub

    Private Sub ToolStripMenuItem37_Click(sender As Object, e As System.EventArgs) Handles 上部ToolStripMenuItem.Click

        On Error Resume Next

        Me.SplitContainerV0.SplitterDistance = 320
        Dim fm As New Beam.Main(UserPath, Me.SplitContainer1.Panel2, Me.SplitContainerV0.Panel2)
        fm.ItemDir = Me.ItemDir
        ' Uses fMsg from LoadUserMsg, so this depends on startup having loaded the record.
        fm.LoadForm(fMsg.LoadCount, fMsg.OnlineHours)

    End Sub

    Private Sub ToolStripMenuItem38_Click(sender As Object, e As System.EventArgs) Handles 下部ToolStripMenuItem.Click

        On Error Resume Next
        Me.SplitContainerV0.SplitterDistance = 320
        Dim fm As New PierForm.FormMain(UserPath, Me.SplitContainer1.Panel2, Me.SplitContainerV0.Panel2)
    End Sub


    Private Sub ToolStripMenuItem39_Click(sender As Object, e As System.EventArgs) Handles 总体ToolStripMenuItem.Click
        On Error Resume Next
        Me.SplitContainerV0.SplitterDistance = 320
        RouteForm = New Route.MainForm(UserPath, Me.SplitContainer1.Panel2, Me.SplitContainerV0.Panel2)
    End Sub

    Private Sub 数据中心ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 数据中心ToolStripMenuItem.Click

        ' Opens the data centre as a modal dialog for the data-centre user, passing the RailWay
        ' flag.
        Dim fm As New UserAction.文件管理(UserPath, Http.HttpTool.datacenteruser, RailWay)
        fm.ShowDialog()

    End Sub

    Private Sub 项目路径ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 项目路径ToolStripMenuItem1.Click

        Dim fm As New 项目路径
        fm.ShowDialog()
    End Sub

    Private Sub 账号管理ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 账号管理ToolStripMenuItem1.Click

        Dim fm As New UserAction.UpdateUserMsg(Me.UserID)
        fm.ShowDialog()

    End Sub

    Private Sub 关于软件ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 关于软件ToolStripMenuItem1.Click
        Dim fm As New UserAction.About(Me.UserID, Me.ClientVersion)
        fm.ShowDialog()
    End Sub

    Private Sub 帮助ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 帮助ToolStripMenuItem1.Click
        Shell("notepad.exe 桥梁测试软件简易帮助.txt", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub 退出ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 退出ToolStripMenuItem1.Click

        Dim ms As MsgBoxResult

        ms = MsgBox("你确定要关闭吗，是否保证已经保存，正确关闭软件是防止档案损坏的保证？", MsgBoxStyle.OkCancel, "注意")

        ' Any choice except Cancel runs Logout, which saves usage and quits the application.
        If ms = ms.Cancel Then
            Exit Sub
        Else

            Me.Close()
        End If

    End Sub


End Class
