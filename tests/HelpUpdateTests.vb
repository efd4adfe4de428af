''' <summary>帮助 (015_MainForm Main) and the update offer of the login form (018_UserAction Version), through the stand-ins of stubs/Shell and stubs/Server.</summary>
<Collection("Server")>
Public Class HelpUpdateTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        ' The route server of the setting RouteServerConfigUrl, here on the fixture's port.
        GetType(Http.InitHttpTool).GetField("sqlActionUrl", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Server.Url)
    End Sub

    ''' <summary>帮助 hands the help file, which the build puts beside the program, to notepad.exe (stand-in, on the PATH).</summary>
    <Fact>
    Public Sub HelpOpensItsFile()
        Dim Cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(GetType(MainForm.Main).Assembly.Location)
        IO.File.Delete("shell-opened.txt")
        GetType(MainForm.Main).GetMethod("帮助ToolStripMenuItem1_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New MainForm.Main, {Nothing, EventArgs.Empty})
        For i As Integer = 1 To 100
            If IO.File.Exists("shell-opened.txt") AndAlso IO.File.ReadAllText("shell-opened.txt").EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Dim Opened As String = IO.File.ReadAllText("shell-opened.txt").Trim()
        Dim Shipped As Boolean = IO.File.Exists(Opened.Substring(Opened.IndexOf(" "c) + 1))
        Environment.CurrentDirectory = Cwd
        Assert.Equal("notepad.exe 桥梁测试软件简易帮助.txt", Opened)
        Assert.True(Shipped)
    End Sub

    ''' <summary>A newer client in the server's _update is offered at the login form's version check, with its forced flag (here: not forced).</summary>
    <Fact>
    Public Sub NewerClientIsOfferedWithItsFlag()
        IO.File.WriteAllBytes(IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(Server.Root, "_update")).FullName, "2.1.msi"), New Byte(4095) {})
        Dim Cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = SessionTests.TempDir()
        Dim Shown As String = Nothing
        Using Answer As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler Answer.Tick, Sub()
                                        For Each V In Application.OpenForms.OfType(Of UserAction.Version)().ToList()
                                            Shown = SysFormTests.Find(Of Label)(V, "Label3").Text & " " & SysFormTests.Find(Of Label)(V, "Label5").Text
                                            V.Close()
                                        Next
                                    End Sub
            Using Login As New MainForm.用户登录
                Login.Show()
            End Using
        End Using
        Environment.CurrentDirectory = Cwd
        Assert.Equal("2.1 发现新版本，建议升级！", Shown)
    End Sub

    ''' <summary>An update download that fails is reported (the message is answered) and 立即更新 can be pressed again.</summary>
    <Fact>
    Public Sub FailedDownloadIsReportedAndCanBeRetried()
        Using V As New UserAction.Version(Server.Url & "Home/DownFile?path=_update/none.msi", "2.1", "4k", "false"), Answer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler Answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
            V.Show()
            Dim Retry As Button = SysFormTests.Find(Of Button)(V, "Button1")
            Retry.PerformClick()
            For i As Integer = 1 To 100
                Application.DoEvents()
                If Retry.Enabled Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Assert.True(Retry.Enabled)
        End Using
    End Sub

End Class
