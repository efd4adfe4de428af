' Runs a login window. On load it restores saved credentials from a binary file, builds a text
' description of the client machine, and asks the server whether the client version is current.
' Login posts the credentials to a route service to get a server address, writes that address to
' the file at ServerUrlPath, then posts the full login to ServerUrl. On success it can save the
' credentials with the password protected for the current Windows user, and copies the user ID,
' server ID and key into Main and the imported keyname, loginkey and serverid fields. It then
' clears leftover Excel processes, hides itself and shows Main. A second class stores a working
' folder per keyname.
Imports Http
Imports Http.HttpTool
Imports FormSet

Public Class 用户登录
    ''' <summary>
    ''' Relative path, so it is resolved against the current directory. It holds four objects in a
    ''' fixed order: name, password, line index and remember flag. Load and User_Login must keep
    ''' that order.
    ''' </summary>
    Dim StartPath As String = "oAfh4emxE8.dat"
    ''' <summary>
    ''' Captured when the form is created. User_Login writes the route server's address here.
    ''' </summary>
    Dim userpath As String = ServerUrlPath
    Private path_user As String '用户名临时变量
    Dim UserName As String
    Private path_pwd As String '用户密码临时变量
    ''' <summary>
    ''' Declared as String but used as a number. Load puts the saved combo index here, while
    ''' User_Login stores the index plus 4. For example, combo index 1 gives "5", which is sent as
    ''' BossID, and 1 is saved back.
    ''' </summary>
    Private path_line As String '用户线路临时变量
    Private path_remember As Boolean '记住密码临时变量
    Dim loginMsg As String
    Public clientmsg As String
    Dim ClientVersion As String = Main.ClientVersion

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub 用户登录_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClearLinkLabel.Visible = False
        If IO.File.Exists(StartPath) Then
            ' Reads from byte 1 in the same order User_Login writes. A missing file leaves every
            ' field at its default.
            FileOpen(21, StartPath, OpenMode.Binary)
            Seek(21, 1)
            FileGetObject(21, path_user)
            FileGetObject(21, path_pwd)
            FileGetObject(21, path_line)
            FileGetObject(21, path_remember)
            FileClose(21)
        End If
        If path_user IsNot Nothing Then
            UsernameTextBox.Text = path_user
        End If
        If path_pwd IsNot Nothing Then
            ' The password is kept protected for this user; a file written before that holds it as plain text.
            Try
                path_pwd = System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(path_pwd), Nothing, DataProtectionScope.CurrentUser))
            Catch ex As Exception
            End Try
            ' If Base64 decoding or Unprotect throws, the empty catch leaves path_pwd as read from
            ' the file, and the box shows that string.
            PasswordTextBox.Text = path_pwd
        End If
        ' With no saved file, path_line is Nothing and the first line is selected.
        If path_line IsNot Nothing Then
            ServerComboBox.SelectedIndex = path_line
        Else
            ServerComboBox.SelectedIndex = 0
        End If
        RememberCheckBox.Checked = path_remember
        ' The clear link appears only when a user name was restored.
        If Not (UsernameTextBox.Text Is Nothing Or UsernameTextBox.Text = "") Then
            ClearLinkLabel.Visible = True
        End If
        ' clientmsg must be filled before login. CheckVersion may end the application.
        clientmsg = GetClientInfo()
        CheckVersion()
    End Sub
    ''' <summary>
    ''' Builds one label and value pair per CRLF-terminated line. If a property throws, the lines
    ''' built so far are returned.
    ''' </summary>
    Function GetClientInfo() As String
        Dim str1 As String
        str1 = ""
        Try
            str1 = str1 & "客户端版本号：" & ClientVersion & vbCrLf
            str1 = str1 & "客户端名称：" & My.Computer.Name & vbCrLf
            str1 = str1 & "操作系统的全名称：" & My.Computer.Info.OSFullName & vbCrLf
            str1 = str1 & "操作系统的版本号：" & My.Computer.Info.OSVersion & vbCrLf
            str1 = str1 & "操作系统：" & My.Computer.Info.OSPlatform & vbCrLf
            str1 = str1 & "用户区域性设置：" & My.Computer.Info.InstalledUICulture.DisplayName & vbCrLf
            str1 = str1 & "物理内存总量：" & My.Computer.Info.TotalPhysicalMemory & vbCrLf
            str1 = str1 & "可用物理内存：" & My.Computer.Info.AvailablePhysicalMemory & vbCrLf
            str1 = str1 & "虚拟内容总量：" & My.Computer.Info.TotalVirtualMemory & vbCrLf
            str1 = str1 & "可用虚拟内存：" & My.Computer.Info.AvailableVirtualMemory & vbCrLf
        Catch ex As Exception
        End Try
        Return str1
    End Function

    ''' <summary>
    ''' A reply starting with "0" opens the version dialog with fields 1, 2 and 4, plus field 3 as
    ''' the fourth argument. For example, "0|p|q|r|s" gives Version("p","q","s","r"). An empty reply
    ''' exits the application, and any other reply lets the login continue.
    ''' </summary>
    Public Sub CheckVersion()
        loginMsg = InitHttpTool.PostSend(ServerRouteUrl, "ClientName=" & "检查版本" & "&ClientVersion=" & Main.ClientVersion)
        If loginMsg.StartsWith("0") Then
            Dim a, b, c As String
            a = loginMsg.Split("|")(1)
            b = loginMsg.Split("|")(2)
            c = loginMsg.Split("|")(4)
            Dim ver As New UserAction.Version(a, b, c, loginMsg.Split("|")(3))
            ver.ShowDialog()
        ElseIf loginMsg = "" Then
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Forgets the saved credentials both on disk and in the controls. The link itself stays
    ''' visible.
    ''' </summary>
    Private Sub ClearLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ClearLinkLabel.LinkClicked
        If IO.File.Exists(StartPath) Then
            IO.File.Delete(StartPath)
        End If
        UsernameTextBox.Text = ""
        PasswordTextBox.Text = ""
        ServerComboBox.SelectedIndex = 0
        RememberCheckBox.Checked = False
    End Sub
    ''' <summary>
    ''' Returns the first object stored in its own relative file. It returns an empty string when
    ''' the file is missing or the read fails. User_Login sends the result as Timestamp.
    ''' </summary>
    Public Function GetOldTimeStamp() As String
        Dim path As String = "oci9fvlbs.dat"
        Dim OldTimeStamp As String = ""
        Try
            If IO.File.Exists(path) Then
                FileOpen(22, path, OpenMode.Binary)
                Seek(22, 1)
                FileGetObject(22, OldTimeStamp)
                FileClose(22)
            End If
        Catch ex As Exception

        End Try
        Return OldTimeStamp
    End Function


    ''' <summary>
    ''' Runs two requests in order: first the route lookup, then the login itself. The second
    ''' request depends on the address file written between them.
    ''' </summary>
    Sub User_Login()
        path_user = UsernameTextBox.Text
        path_pwd = PasswordTextBox.Text
        path_line = ServerComboBox.SelectedIndex + 4
        path_remember = RememberCheckBox.Checked
        ' Blocks the request when either the name or the password is empty.
        If path_user = "" Or path_pwd = "" Or path_user Is Nothing Or path_pwd Is Nothing Then
            MsgBox("请完善登录信息！", , "提示")
        Else

            Dim serverurl As String
            Dim mystring As String
            ' The route request escapes the name and password.
            mystring = InitHttpTool.PostSend(ServerRouteUrl, "ClientName=" & "获取登录线路" & "&UserID=" & Uri.EscapeDataString(path_user) & "&Password=" & Uri.EscapeDataString(path_pwd) & "&BossID=" & path_line.ToString() & "")
            ' Here a leading "0" means failure, and field 1 carries the message. In the login
            ' reply below, "0" means success instead.
            If mystring.StartsWith("0") Then
                MsgBox(mystring.Split("|")(1).ToString)
            Else
                If mystring <> "" Then
                    ' Field 0 is the server address. When it is empty, the address from
                    ' Url.GetInintServerUrl is used.
                    serverurl = mystring.Split("|")(0)
                    If serverurl = "" Then
                        serverurl = Url.GetInintServerUrl()
                    End If
                    ' Binary mode does not truncate, so deleting first stops a longer old address
                    ' from leaving stray bytes.
                    If IO.File.Exists(userpath) Then
                        IO.File.Delete(userpath)
                    End If
                    FileOpen(11, userpath, OpenMode.Binary)
                    FilePutObject(11, serverurl)
                    FileClose(11)
                ElseIf mystring = "" Then
                    ' An empty route reply stops the login without any message.
                    Exit Sub
                End If
                ServerUrl = Url.GetServerUrl

                ' LinkUrl carries the whole route reply, not just field 0.
                loginMsg = PostSend(ServerUrl, "ClientName=" & "登陆" & "&UserID=" & path_user & "&Password=" & path_pwd & "&BossID=" & path_line.ToString & "&ClientVersion=" & ClientVersion & "&ClientInfo=" & clientmsg & "&LinkUrl=" & mystring & "&LinkVersion=" & GetAutoCadVersion() & "&Timestamp=" & GetOldTimeStamp & "")

                If loginMsg <> "" Then
                    ' On success, field 2 is the server ID and field 3 is the login key.
                    If loginMsg.StartsWith("0") Then
                        If path_remember = True Then
                            FileOpen(11, StartPath, OpenMode.Binary)
                            FilePutObject(11, path_user)
                            FilePutObject(11, Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(path_pwd), Nothing, DataProtectionScope.CurrentUser)))
                            ' Subtracting 4 turns the line back into the combo index that Load
                            ' restores.
                            FilePutObject(11, path_line - 4)
                            FilePutObject(11, path_remember)
                            FileClose(11)
                        End If
                        Main.UserID = path_user
                        Main.ServerID = loginMsg.Split("|")(2)
                        Main.LoginKey = loginMsg.Split("|")(3)
                        keyname = path_user
                        loginkey = loginMsg.Split("|")(3)
                        ' Integer.Parse throws if field 2 is not numeric.
                        serverid = Integer.Parse(loginMsg.Split("|")(2))
                        keyname = path_user
                        loginkey = loginMsg.Split("|")(3)
                        UserName = loginMsg.Split("|")(2)
                        writeStartPath()

                        StatusLabel.Visible = True 'myloge 验证信息
                        StatusLabel.Font = New System.Drawing.Font("宋体", 11, FontStyle.Regular, GraphicsUnit.Point, CType(134, Byte))
                        ' KillExcel runs before Prepare. A failure in Prepare only shows a
                        ' message, and the login still completes.
                        Call FormMethod.KillExcel()
                        StatusLabel.Text = "检测到EXCEL残留程序，正在清除！"
                        Try
                            Call FormMethod.Prepare()
                        Catch ex As Exception
                            MsgBox("后台清除失败，您可能需要自行关闭电脑上的EXCEL程序！")
                        End Try
                        StatusLabel.Text = "欢迎用户，"
                        ' Lets the status label repaint before the form hides.
                        Application.DoEvents()
                        Me.Visible = False
                        Main.Show()
                    ElseIf loginMsg.StartsWith("1") Then '密码或用户名不存在
                        MsgBox(loginMsg, , "提示")
                    End If
                ElseIf loginMsg = "" Then '网络连接失败
                    ' An empty login reply is treated as a network failure.
                    MsgBox("检测不到网络，可能是网络连接不稳定或者该服务器忙，稍后再试！", , "提示")
                End If
            End If
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub LoginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        User_Login()
    End Sub
    Private Sub RegisterLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles RegisterLinkLabel.LinkClicked
        Dim register As New UserAction.Register
        register.Show()
    End Sub

    Private Sub HelpLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HelpLinkLabel.LinkClicked
        ' Opens the help site through Explorer with a maximized, focused window.
        Shell("explorer.exe http://fund.bradeVel.com/", vbMaximizedFocus)
    End Sub
End Class
''' <summary>
''' Lets the user choose a working folder and keeps that choice between openings of the window. On
''' load, the folder saved in the settings file is shown, or a default under the startup path is
''' shown when no file exists. Confirm checks that the folder exists, sets the same user path in
''' Http.InitUserPath and MainForm.Main, calls InitPath, then saves WorkDir. Input and Write share
''' the filename built in the constructor.
''' </summary>
Public Class 项目路径
    ''' <summary>
    ''' Holds the folder the user chose, without the "\BringHtml" suffix, so a reload shows the same
    ''' folder.
    ''' </summary>
    Public WorkDir As String
    ''' <summary>
    ''' Set once in the constructor, so a later change to keyname does not move this file.
    ''' </summary>
    Public filename As String
    Public Sub New()
        ' The name includes keyname, so each keyname value gets its own settings file.
        filename = Application.StartupPath & "\Setting" & Http.HttpTool.keyname & ".css"
        '此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.FolderBrowserDialog1.ShowDialog()
        ' An empty selection leaves the text box unchanged.
        If Me.FolderBrowserDialog1.SelectedPath = "" Then Exit Sub
        Me.TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' Without a settings file, the suggested folder is "BringHtml" under the startup path.
    ''' </summary>
    Private Sub 项目路径_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not System.IO.File.Exists(filename) Then
            TextBox1.Text = Application.StartupPath & "\BringHtml"
        Else
            Me.Input()
            TextBox1.Text = WorkDir
        End If
    End Sub

    Sub Input()
        ' If the read fails, WorkDir keeps its old value, which is Nothing on first use.
        On Error Resume Next
        If Not System.IO.File.Exists(filename) Then Exit Sub
        ' The read starts at byte 1, where Write stores the object.
        FileOpen(2, filename, OpenMode.Binary)
        Seek(2, 1)
        FileGetObject(2, WorkDir)
        FileClose(2)
    End Sub

    Sub Write()
        ' Write and close errors are ignored, so a failed save passes silently and the next load
        ' shows the old or default folder.
        On Error Resume Next
        FileOpen(3, filename, OpenMode.Binary)
        ' This writes the same binary object format that Input reads back from position 1.
        FilePutObject(3, WorkDir)
        FileClose(3)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is saved or applied until the typed folder exists.
        If Not System.IO.Directory.Exists(Me.TextBox1.Text) Then
            MsgBox("不存在工作路径", MsgBoxStyle.OkOnly, "提示")
        Else
            ' For example, D:\Work becomes D:\Work\BringHtml followed by keyname.
            Http.InitUserPath.UserPath = Me.TextBox1.Text & "\BringHtml" & Http.HttpTool.keyname
            ' UserPath must be set before InitPath runs.
            Http.InitUserPath.InitPath()
            MainForm.Main.UserPath = Me.TextBox1.Text & "\BringHtml" & Http.HttpTool.keyname
            WorkDir = Me.TextBox1.Text
            Me.Write()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closing here keeps the saved WorkDir and the current user paths unchanged.
        Me.Close()
    End Sub
End Class
