''' <summary>The session of the login form and Main: sign-in, start-up, heartbeat, registration and profile (015_MainForm, 018_UserAction) against the server stand-in.</summary>
<Collection("Server")>
Public Class SessionTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
        ' The route server of the setting RouteServerConfigUrl, here on the fixture's port.
        GetType(Http.InitHttpTool).GetField("sqlActionUrl", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Server.Url)
    End Sub

    Shared Function TempDir() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "brmsession" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    Shared Sub Raise(C As Control, Name As String)
        C.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {EventArgs.Empty})
    End Sub

    ''' <summary>Signing in opens Main with its menu; closing it runs Logout, which uploads the usage record one start higher.</summary>
    <Fact>
    Public Sub SignInOpensMainAndClosingUploadsRecord()
        IO.File.WriteAllLines(IO.Path.Combine(Server.Root, "demo.txt"), {"3", "0", "0", "0", "", "", "True"})
        Dim Cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = TempDir()
        IO.Directory.CreateDirectory("config")
        IO.File.WriteAllText(IO.Directory.CreateDirectory("Config").FullName & "/AutoCad.xml", "<Configs><AutoCadVersion Version=""17""/></Configs>")
        Http.InitUserPath.UserPath = TempDir()
        Dim Login As New MainForm.用户登录
        Login.Show()
        SysFormTests.Find(Of TextBox)(Login, "tbx_username").Text = "demo"
        SysFormTests.Find(Of TextBox)(Login, "tbx_pwd").Text = "demo"
        SysFormTests.Find(Of Button)(Login, "btn_login").PerformClick()
        Dim M As MainForm.Main = Application.OpenForms.OfType(Of MainForm.Main)().Single()
        Assert.True(M.Visible)
        Assert.Equal(5, SysFormTests.Find(Of MenuStrip)(M, "MenuStrip2").Items.Count)
        M.Close()
        ' Logout's Application.Exit leaves a quit message that would end the next test's first dialog at once: take it here.
        Application.DoEvents()
        Environment.CurrentDirectory = Cwd
        Assert.Equal("4", IO.File.ReadAllLines(IO.Path.Combine(Server.Root, "demo.txt"))(0))
    End Sub

    ''' <summary>记住密码 keeps the password in the login's data file protected, not as typed; the next login form fills it in again.</summary>
    <Fact>
    Public Sub RememberedPasswordIsProtectedAndFilledIn()
        IO.File.AppendAllText(IO.Path.Combine(Server.Root, "accounts.txt"), "keeper=pw4321" & vbLf)
        IO.File.WriteAllLines(IO.Path.Combine(Server.Root, "keeper.txt"), {"3", "0", "0", "0", "", "", "True"})
        Dim Cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = TempDir()
        IO.Directory.CreateDirectory("config")
        IO.File.WriteAllText(IO.Directory.CreateDirectory("Config").FullName & "/AutoCad.xml", "<Configs><AutoCadVersion Version=""17""/></Configs>")
        Http.InitUserPath.UserPath = TempDir()
        Dim Login As New MainForm.用户登录
        Login.Show()
        SysFormTests.Find(Of TextBox)(Login, "tbx_username").Text = "keeper"
        SysFormTests.Find(Of TextBox)(Login, "tbx_pwd").Text = "pw4321"
        SysFormTests.Find(Of CheckBox)(Login, "Remember").Checked = True
        SysFormTests.Find(Of Button)(Login, "btn_login").PerformClick()
        Application.OpenForms.OfType(Of MainForm.Main)().Single().Close()
        Application.DoEvents()
        Dim Saved As String = IO.File.ReadAllText("oAfh4emxE8.dat")
        Dim Again As New MainForm.用户登录
        Again.Show()
        Dim Filled As String = SysFormTests.Find(Of TextBox)(Again, "tbx_pwd").Text
        Again.Close()
        Environment.CurrentDirectory = Cwd
        Assert.DoesNotContain("pw4321", Saved)
        Assert.Equal("pw4321", Filled)
    End Sub

    ''' <summary>First start: an empty user folder receives the system data package from the server.</summary>
    <Fact>
    Public Sub FirstStartReceivesSystemData()
        Http.InitUserPath.UserPath = TempDir()
        Http.InitUserPath.InitPath()
        Assert.True(IO.File.Exists(IO.Path.Combine(Http.InitUserPath.UserPath, "System", "Params", "CADStyle.txt")))
    End Sub

    ''' <summary>Main's heartbeat: the server's "1" sets the title to connected.</summary>
    <Fact>
    Public Sub HeartbeatKeepsTitleConnected()
        Dim M As New MainForm.Main With {.UserID = "demo", .ServerID = "1"}
        GetType(MainForm.Main).GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(M, {Nothing, EventArgs.Empty})
        For i As Integer = 1 To 100
            Application.DoEvents()
            If M.Text.Contains("服务器连接正常") Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.Contains("服务器连接正常", M.Text)
    End Sub

    ''' <summary>The register form's button creates the account on the server.</summary>
    <Fact>
    Public Sub RegisterCreatesAccount()
        Dim R As New UserAction.Register
        R.Show()
        For Each F In {"nickname=u3", "TextBox4=u3", "TextBox2=secret1", "TextBox3=secret1", "qq_number=x", "TextBox7=123456789012345", "TextBox5=abc@mail.cn", "TextBox8=d", "TextBox6=p"}
            SysFormTests.Find(Of TextBox)(R, F.Split("="c)(0)).Text = F.Split("="c)(1)
        Next
        SysFormTests.Find(Of Button)(R, "Button1").PerformClick()
        Assert.Contains("u3=secret1", IO.File.ReadAllLines(IO.Path.Combine(Server.Root, "accounts.txt")))
    End Sub

    ''' <summary>A comma, an ampersand and a plus sign in the free text reach the server in their own field and shift no other.</summary>
    <Fact>
    Public Sub RegisterKeepsPunctuationInItsField()
        Dim R As New UserAction.Register
        R.Show()
        For Each F In {"nickname=u4", "TextBox4=u4", "TextBox2=secret1", "TextBox3=secret1", "qq_number=x", "TextBox7=123456789012345", "TextBox5=abc@mail.cn", "TextBox8=d", "TextBox6=p", "RichTextBox1=a,b&c+d"}
            SysFormTests.Find(Of Control)(R, F.Split("="c)(0)).Text = F.Split("="c)(1)
        Next
        SysFormTests.Find(Of Button)(R, "Button1").PerformClick()
        Dim V = IO.File.ReadAllText(IO.Path.Combine(Server.Root, "_profiles", "u4.reg")).Split(","c).Select(Function(x) Uri.UnescapeDataString(x)).ToArray()
        Assert.Equal({"a,b&c+d", "abc@mail.cn", "d"}, {V(10), V(11), V(12)})
    End Sub

    ''' <summary>With a valid code, 更新 sends the profile, which the server keeps.</summary>
    <Fact>
    Public Sub ProfileUpdateIsStored()
        Dim U As New UserAction.UpdateUserMsg("demo")
        U.Show()
        For Each F In {"nickname=zhang", "TextBox4=a@b.cn", "TextBox5=139", "qq_number=123", "TextBox8=addr", "TextBox1=ABC", "TextBox6=010", "TextBox7=1234"}
            SysFormTests.Find(Of Control)(U, F.Split("="c)(0)).Text = F.Split("="c)(1)
        Next
        Raise(SysFormTests.Find(Of TextBox)(U, "TextBox7"), "OnValidated")
        ' Closes the success message box from inside its modal loop.
        Dim T As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler T.Tick, Sub() Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Modal).ToList().ForEach(Sub(x) x.Close())
        SysFormTests.Find(Of Button)(U, "Button1").PerformClick()
        T.Dispose()
        Assert.Contains("""company"":""ABC""", IO.File.ReadAllText(IO.Path.Combine(Server.Root, "_profiles", "demo.json")))
    End Sub

End Class
