' Server.vb: loopback stand-in for BRM's remote server: file transfer, sign-in, version and account calls, the data-center
' file tree, and the logging and browser calls; remote computing gives the failure reply the client shows.
' Listens on 127.0.0.1 only.
' Start: mono Server.exe [port] [data-center root]   (defaults 9001 (the port of Http.My.Settings.RouteServerConfigUrl) and DataCenter beside Server.exe)
' Root: accounts.txt ("name=password" a line), _sysmsg\<MsgID>.txt (first line title, rest body),
' _profiles, _system\270|310|320 (the start-up packages), and one tree per account as the client sends it.
' config\server.xml (FilePutObject string "http://127.0.0.1:9001/") and config\AutoCad.xml beside this file are
' sample client files: copy them into the client's working folder so that Http.Url.GetServerUrl points here.

Module Program
    Dim Root, Base As String
    ReadOnly Json As New JavaScriptSerializer
    ReadOnly Lock As New Object
    ' Remote computing and its polls: the reply the client takes as failure / "nothing yet".
    ReadOnly Compute As New Dictionary(Of String, String) From {{"GetForceResult.ashx", "err"},
        {"PostGen_ForceData_KF.aspx", "False"}, {"Draw_Reinforced_Concrete_Beam_Cross_Section", "No_UserOperation"},
        {"BeamBarCommand", ""}, {"BeamTop.ashx", "HKCXltNsyL8"}, {"GetMsg.ashx", ""}, {"Get_Timer_Text", ""},
        {"GetSendLog_KF.aspx", ""}, {"api", "[]"}, {"Concise", "[]"}}

    Sub Main(args As String())
        Base = "http://127.0.0.1:" & If(args.Length > 0, args(0), "9001") & "/"
        Root = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DataCenter")))
        SeedSystem()
        If Not File.Exists(InRoot("accounts.txt")) Then File.WriteAllText(InRoot("accounts.txt"), "demo=demo" & vbLf)
        Dim l As New HttpListener
        l.Prefixes.Add(Base)
        l.Start()
        Console.WriteLine("BRM server stand-in on " & Base & " root " & Root)
        Do
            Dim c = l.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Handle(c))
        Loop
    End Sub

    Sub Handle(c As HttpListenerContext)
        Dim rq = c.Request, b As Byte() = Nothing
        Try
            ' Route on the path suffix: drop the query, every "scheme://host" prefix and extra slashes.
            Dim p = HttpUtility.UrlDecode(rq.RawUrl.Split("?"c)(0))
            p = Regex.Replace(p, "^(/*[A-Za-z]+:/+[^/]*)*", "").Trim("/"c)
            Dim body = "", s = "ok"
            If Not p.EndsWith("Home/SaveFile") Then body = New StreamReader(rq.InputStream, Encoding.UTF8).ReadToEnd()
            Dim f = ParseForm(body), k = p.Substring(p.LastIndexOf("/"c) + 1)
            If f.ContainsKey("ClientName") Then
                s = SignIn(f)
            ElseIf p.EndsWith("sad.dll") Then
                s = "<cfg><url path=""" & Base & """/></cfg>"
            ElseIf p.EndsWith("Home/DownFile") Then
                s = Nothing : b = Down(rq.QueryString)
            ElseIf p.EndsWith("Home/SaveFile") Then
                s = Save(rq)
            ElseIf p.EndsWith("heartcheck.do") Then
                s = "1"
            ElseIf p.EndsWith("getsysmsg.do") Then
                s = Messages()
            ElseIf p.EndsWith("dealsysmsg.do") Then
                Dim m = InRoot("_sysmsg/" & G(f, "MsgID") & ".txt")
                If m IsNot Nothing Then File.Delete(m)
            ElseIf p.Contains("Authority/APP/") Then
                s = "Authority_REG_OK"
            ElseIf p.Contains("Authority/NewAPP/") Then
                s = Register(Regex.Match(body, "(?:^|&)values=([^&]*)").Groups(1).Value)
            ElseIf p.EndsWith("bravilio_startdo.ashx") Then
                s = Profile(f)
            ElseIf p.StartsWith("datamanager/") OrElse p.StartsWith("rectus/") Then
                s = Browse(f)
            ElseIf p = "修改文件夹名" Then
                FolderEdit(body)
            ElseIf k = "Draw_Reinforced_Concrete_Beam_Cross_Section" Then
                s = GirderDrawing.Draw(Root, G(f, "keyname"), G(f, "PostString"))
            ElseIf k = "Get_Timer_Text" Then
                s = GirderDrawing.ProgressText(G(f, "MsgFile"))
            ElseIf k = "Remove_MsgFile_Text" Then
                GirderDrawing.RemoveProgress(G(f, "MsgFile"))
            ElseIf Compute.ContainsKey(k) Then
                s = Compute(k)
            End If
            If s IsNot Nothing Then b = Encoding.UTF8.GetBytes(s)
        Catch ex As Exception
            Console.WriteLine(rq.RawUrl & ": " & ex.Message)
            b = Encoding.UTF8.GetBytes("")
        End Try
        Try
            If b Is Nothing Then c.Response.StatusCode = 404 : b = {}
            c.Response.ContentLength64 = b.Length
            c.Response.OutputStream.Write(b, 0, b.Length)
            c.Response.Close()
        Catch
        End Try
    End Sub

    ' UTF-8 form data; the first value of a repeated key wins.
    Function ParseForm(body As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each kv In body.Split("&"c)
            Dim i = kv.IndexOf("="c)
            If i > 0 AndAlso Not d.ContainsKey(HttpUtility.UrlDecode(kv.Substring(0, i))) Then d(HttpUtility.UrlDecode(kv.Substring(0, i))) = HttpUtility.UrlDecode(kv.Substring(i + 1))
        Next
        Return d
    End Function

    Function G(f As Dictionary(Of String, String), k As String) As String
        Dim v = ""
        f.TryGetValue(k, v)
        Return v
    End Function

    ' A remote path ("\" or "/") below the root; Nothing for rooted paths and "..".
    Function InRoot(p As String) As String
        p = p.Replace("\"c, "/"c).Trim("/"c)
        If Path.IsPathRooted(p) OrElse p.Split("/"c).Contains("..") Then Return Nothing
        Return Path.Combine(Root, p)
    End Function

    Function Accounts() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each l In File.ReadAllLines(InRoot("accounts.txt"))
            If l.IndexOf("="c) > 0 Then d(l.Substring(0, l.IndexOf("="c))) = l.Substring(l.IndexOf("="c) + 1)
        Next
        Return d
    End Function

    ' 检查版本 offers the update of Offer; 获取登录线路 gives this server as the main server; 登陆 gives ServerID 1 and a key.
    Function SignIn(f As Dictionary(Of String, String)) As String
        If G(f, "ClientName") = "检查版本" Then Return Offer(G(f, "ClientVersion"))
        Dim pw As String = Nothing, ok = Accounts().TryGetValue(G(f, "UserID"), pw) AndAlso pw = G(f, "Password")
        If G(f, "ClientName") = "获取登录线路" Then Return If(ok, Base & "|1", "0|用户名或密码错误")
        Return If(ok, "0|ok|1|" & Guid.NewGuid.ToString("N"), "1|用户名或密码错误")
    End Function

    ' The newest client installer _update\<version>.msi (<version>.forced.msi: a forced update) above the client's
    ' version, as "0|<download address>|<version>|<forced: true/false>|<size>k"; "1" (no update) when there is none.
    Function Offer(client As String) As String
        Dim r = "1", newest = New Version(client)
        For Each fi In Directory.CreateDirectory(InRoot("_update")).GetFiles("*.msi")
            Dim m = Regex.Match(fi.Name, "^(\d+(\.\d+)+)(\.forced)?\.msi$")
            If Not m.Success OrElse New Version(m.Groups(1).Value) <= newest Then Continue For
            newest = New Version(m.Groups(1).Value)
            r = String.Join("|", "0", Base & "Home/DownFile?path=_update/" & fi.Name, newest, If(m.Groups(3).Success, "true", "false"), fi.Length \ 1024 & "k")
        Next
        Return r
    End Function

    ' values = password, ..., [8] nickname (the account), ... as Register sends them, each field escaped and split before
    ' it is decoded (a comma in a field stays in it); kept as sent.
    Function Register(values As String) As String
        Dim v = (values & New String(","c, 14)).Split(","c).Select(Function(x) HttpUtility.UrlDecode(x)).ToArray()
        SyncLock Lock
            If v(8) = "" OrElse v(8).Contains("=") OrElse Accounts().ContainsKey(v(8)) Then Return "NICKNAME_USER_EXIST"
            File.AppendAllText(InRoot("accounts.txt"), v(8) & "=" & v(0) & vbLf)
        End SyncLock
        File.WriteAllText(InRoot("_profiles/" & v(8) & ".reg"), values)
        Return "REGISTER_OK," & v(8)
    End Function

    ' bravilio_startdo.ashx: add stores the fields, query gives them back as a one-item list, a code check passes.
    Function Profile(f As Dictionary(Of String, String)) As String
        Dim u = Uri.UnescapeDataString(If(G(f, "logonname") = "", G(f, "username"), G(f, "logonname")))
        Dim fn = InRoot("_profiles/" & u & ".json")
        If G(f, "action") = "add" Then
            File.WriteAllText(fn, Json.Serialize(f.ToDictionary(Function(x) x.Key, Function(x) Uri.UnescapeDataString(x.Value))))
            Return "1"
        End If
        If f.ContainsKey("validstring") Then Return "1"
        Return If(File.Exists(fn), "[" & File.ReadAllText(fn) & "]", "0")
    End Function

    Function Messages() As String
        Dim l As New List(Of Dictionary(Of String, String))
        For Each m In Directory.GetFiles(InRoot("_sysmsg"), "*.txt")
            Dim t = File.ReadAllText(m).Split({vbLf}, 2, StringSplitOptions.None)
            l.Add(New Dictionary(Of String, String) From {{"MsgID", Path.GetFileNameWithoutExtension(m)}, {"Hear", t(0).Trim()}, {"body", If(t.Length > 1, t(1), "")}})
        Next
        Return Json.Serialize(l)
    End Function

    ' /datamanager/*, /rectus/*: the entries of Filepath (or of the account 主keyname) in the tree.
    Function Browse(f As Dictionary(Of String, String)) As String
        Dim rel = If(G(f, "Filepath") = "", G(f, "主keyname"), G(f, "Filepath")), d = InRoot(rel)
        Dim l As New List(Of Dictionary(Of String, String))
        If d IsNot Nothing AndAlso Directory.Exists(d) Then
            For Each e In Directory.GetFileSystemEntries(d)
                ' A category query (主keyType without Filepath) gets the records filed under it, by name suffix as the client files them.
                If G(f, "Filepath") = "" AndAlso Not e.EndsWith(G(f, "主keyType") & "") Then Continue For
                l.Add(New Dictionary(Of String, String) From {{"file_name", Path.GetFileName(e)}, {"filepath", rel & "\" & Path.GetFileName(e)},
                    {"lastWriteTime", File.GetLastWriteTime(e).ToString("yyyy-MM-dd HH:mm:ss")}, {"Createtime", File.GetCreationTime(e).ToString("yyyy-MM-dd HH:mm:ss")}, {"UserName", G(f, "主keyname")}})
            Next
        End If
        Return Json.Serialize(l)
    End Function

    ' 修改文件夹名: "用户名=k目录=<dir>删除旧目录=<name>" or "…目录=<dir>旧目录=<old>新目录=<dir>修改新目录名=<new>".
    Sub FolderEdit(b As String)
        b = Uri.UnescapeDataString(b.Split({"&loginkey="}, StringSplitOptions.None)(0))
        Dim m = Regex.Match(b, "目录=(.*?)(删除旧目录=(.+)|旧目录=(.+?)新目录=.*?修改新目录名=(.+))$")
        If Not m.Success Then Return
        Dim a = InRoot(m.Groups(1).Value & "\" & If(m.Groups(3).Success, m.Groups(3).Value, m.Groups(4).Value)), n = InRoot(m.Groups(1).Value & "\" & m.Groups(5).Value)
        If a Is Nothing OrElse Not Directory.Exists(a) Then Return
        If m.Groups(3).Success Then Directory.Delete(a, True) Else If n IsNot Nothing AndAlso Not Directory.Exists(n) Then Directory.Move(a, n)
    End Sub

    ' path= the file; d_path= the folder packed with Http.DataDeCompress (".270/.310/.320" fall back to _system); Nothing = 404.
    Function Down(q As Specialized.NameValueCollection) As Byte()
        If q("path") IsNot Nothing Then
            Dim f = InRoot(q("path"))
            Return If(f IsNot Nothing AndAlso File.Exists(f), File.ReadAllBytes(f), Nothing)
        End If
        Dim d = InRoot(If(q("d_path"), ""))
        If d IsNot Nothing AndAlso Not Directory.Exists(d) AndAlso Path.GetExtension(d) <> "" Then d = InRoot("_system/" & Path.GetExtension(d).Substring(1))
        If d Is Nothing OrElse Not Directory.Exists(d) Then Return Nothing
        ' PackageFolder renames "-" on disk while it packs, so it packs a copy.
        Dim t = Path.Combine(Path.GetTempPath(), "brm" & Guid.NewGuid.ToString("N")), z = t & ".zip"
        Try
            FileIO.FileSystem.CopyDirectory(d, t)
            Global.Http.DataDeCompress.PackageFolder(t, z, True)
            Return File.ReadAllBytes(z)
        Finally
            If Directory.Exists(t) Then Directory.Delete(t, True)
            File.Delete(z)
        End Try
    End Function

    ' Verb "file", raw body, stored at targetPath; "<p>.zip" is unpacked into <p>, "<dir>\App.zip" into <dir>.
    Function Save(rq As HttpListenerRequest) As String
        Dim f = InRoot(If(rq.QueryString("targetPath"), ""))
        If f Is Nothing OrElse f = Root Then Return ""
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        Using o = File.Create(f)
            rq.InputStream.CopyTo(o)
        End Using
        If f.EndsWith(".zip", StringComparison.OrdinalIgnoreCase) Then
            Try
                Global.Http.DataDeCompress.UncompressFile(If(Path.GetFileName(f).ToLower() = "app.zip", Path.GetDirectoryName(f), f.Substring(0, f.Length - 4)), f, True)
            Catch ex As Exception
                Console.WriteLine(f & ": " & ex.Message)
            End Try
        End If
        ' 发送意见 (029_SysForm MainForm.Button1) posts "<account>.zip.res" and looks for a status line; the other uploads look for "ok".
        Return If(f.EndsWith(".res"), "HTTP/1.1 200 OK", "ok")
    End Function

    ' The start-up packages: _system\270 becomes the client's <UserPath>\System (what SystemData reads below
    ' DataPath), 310 and 320 its GongluModel and TieluModel (empty). Written once, as the writers of 020_SystemData do.
    Sub SeedSystem()
        For Each d In {"_sysmsg", "_profiles", "_system/310", "_system/320", "_system/270/Params", "_system/270/Data/Prestresstypes"}
            Directory.CreateDirectory(InRoot(d))
        Next
        ' The first-start package <dcu>\gonglu\downdata1 (Beam.Main.ShowStartMessage unpacks it as the user's beam group
        ' data1): one beam whose size record xy寸 holds a new constant-height beam, in the order of BeamSize.Write.
        Dim b = InRoot(Global.Http.HttpTool.datacenteruser & "/gonglu/downdata1/B1")
        If Not File.Exists(b & "/xy寸") Then
            Directory.CreateDirectory(b)
            Put(b & "/xy寸", "0", 0, 0, 0, "", 10.0, 0.0, 0.0, 0.0, 0.0, 0.0, 0.05, 0.05, 0.0, 0.0, 0.0, 0.0, 0.0, 0.0, "", 0.0, 0)
        End If
        Dim s = InRoot("_system/270") & "/"
        If File.Exists(s & "Params/CADStyle.txt") Then Return
        ' SetDWG.Write: 23 strings in the order SetDWG.Input maps them, with the values of SetDWG.InitialValues.
        Put(s & "Params/CADStyle.txt", "1", "2", "3", "4", "5", "6", "7", "8", "箭头", "2", "1", "1", "0", "0.7", "2", "3", "gbeitc.shx", "gbhfcsd.shx", "2", "4", "0", "0.2", "")
        ' SetDivide.Write: the defaults of SetDivide.Partition.
        Put(s & "Params/DivideParams.txt", 0.5, 1.0, 0.5, 0.001, 0.5, 0.1, 0.5, 0.5)
        ' SetPrestress.Write: the defaults of SetPrestress.Input.
        Put(s & "Params/PrestressParams.txt", 0.1, 0.1, 0.1, 0.7, 0.5, 0.5, "A", 2.0, 0, 0)
        ' Prestress.Write: one tendon type with the defaults the material form of 029_SysForm writes.
        Put(s & "Data/Prestresstypes/12-7-12.7.Prestress", "OVM15型夹片锚系统", 0, CShort(12), 1.0, 0.35, 0.003, "12-7-12.7",
            1860.0, 1395.0, 1260.0, 390.0, 195000.0, "Steel", 6.0, 1.0, 1.0, False, False)
        ' 图框设置 lists the frames System\<id>.dxf and reads System\BlocksLibrary\Border\<id>.frm: one frame "A3",
        ' Border's default sheet with a 180 x 56 title block (four lines), written by Entity.Border in a scratch user folder.
        File.WriteAllText(s & "A3.dxf", "0" & vbLf & "EOF" & vbLf)
        Dim U = InRoot("_system/frame"), C = {New Double() {0, 0, 0}, New Double() {180, 0, 0}, New Double() {180, 56, 0}, New Double() {0, 56, 0}}, Frame As New Global.Entity.List
        For i = 0 To 3
            Frame.Lines.Add(New Global.Entity.Line With {.Pt1 = C(i), .Pt2 = C((i + 1) Mod 4)})
        Next
        Directory.CreateDirectory(U & "/System/BlocksLibrary/Border")
        Dim A3 As New Global.Entity.Border(U, "A3") With {.OutLength = 420, .OutHeight = 297, .LeftSide = 25, .TopSide = 10}
        A3.WriteEntity(Frame)
        Directory.Move(U & "/System/BlocksLibrary", s & "BlocksLibrary")
        Directory.Delete(U, True)
    End Sub

    Sub Put(f As String, ParamArray v() As Object)
        FileOpen(9, f, OpenMode.Binary)
        For Each x In v
            FilePutObject(9, x)
        Next
        FileClose(9)
    End Sub
End Module
