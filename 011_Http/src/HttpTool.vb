Imports System.IO
Imports System.Net
Imports System.Text
Public Class HttpTool
    ''' <summary>
    ''' This is evaluated once, when HttpTool is first used, and every request method puts it in
    ''' front of its relative path.
    ''' </summary>
    Public Shared ServerUrl As String = Url.GetServerUrl()

    ''' <summary>
    ''' Along with m_keyname, this is appended to every request as credentials; if unset, VB
    ''' concatenation sends the parameter with an empty value.
    ''' </summary>
    Private Shared m_loginkey As String

    Public Shared Property loginkey() As String
        Get
            Return m_loginkey
        End Get
        Set(ByVal value As String)
            m_loginkey = value
        End Set
    End Property

    Private Shared m_keyname As String

    Public Shared Property keyname() As String
        Get
            Return m_keyname
        End Get
        Set(ByVal value As String)
            m_keyname = value
        End Set
    End Property


    Private Shared m_serverid As Integer

    Public Shared Property serverid() As Integer
        Get
            Return m_serverid
        End Get
        Set(ByVal value As Integer)
            m_serverid = value
        End Set
    End Property

    Public Shared ReadOnly Property testuser() As String
        Get
            Return BmTool.Tool.testuser
        End Get
    End Property

    Public Shared ReadOnly Property datacenteruser() As String
        Get
            Return BmTool.Tool.datacenteruser
        End Get
    End Property

    ''' <summary>
    ''' writeStartPath opens this as a file, not as a directory.
    ''' </summary>
    Public Shared startPathFile As String = "c:\Temp"

    ''' <summary>
    ''' 发送http请求，返回json
    ''' </summary>
    Public Shared Function PostSend(ByVal Url As String, ByVal poststring As String) As String
        Try
            ' Escapes a literal % so that form decoding gives it back unchanged; other characters
            ' in poststring are sent as given.
            poststring = poststring.Replace("%", "%25")
            Url = ServerUrl & Url
            Dim request As HttpWebRequest = HttpWebRequest.Create(Url)
            ' ContentLength uses the UTF-8 byte count, not the character count, e.g. one Chinese
            ' character is 3 bytes.
            Dim postData As Byte() = Encoding.UTF8.GetBytes(poststring & "&loginkey=" & loginkey & "&keyname=" & keyname)
            request.Method = "POST"
            ' With KeepAlive off, the connection closes after each call.
            request.KeepAlive = False
            request.ContentType = "application/x-www-form-urlencoded"

            request.ContentLength = postData.Length

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(postData, 0, postData.Length)
            requestStream.Close()
            ' GetResponse raises WebException for error statuses, so a bad status and a network
            ' failure both end in the Catch and return "".
            Using response As HttpWebResponse = request.GetResponse()
                Using streamReader As New StreamReader(response.GetResponseStream(), System.Text.Encoding.UTF8)
                    Dim responseContent As String = streamReader.ReadToEnd()
                    streamReader.Close()
                    response.Close()
                    Return responseContent
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Delegate Sub CallBack_Delegate(sender As Object, e As System.Net.UploadDataCompletedEventArgs)

    ''' <summary>
    ''' Because this is an instance field, each HttpTool object has its own callback; DoCallBack
    ''' invokes it with no null check, so it must be assigned before PostSendAsync.
    ''' </summary>
    Public Deleg As CallBack_Delegate

    ''' <summary>
    ''' Post方式发送数据
    ''' (异步方法)
    ''' </summary>
    Public Sub PostSendAsync(ByVal Url As String, ByVal poststring As String)
        ' Builds the same body as PostSend, but WebClient sends it without blocking and the reply
        ' comes back through DoCallBack.
        poststring = poststring.Replace("%", "%25")
        Url = ServerUrl & Url
        Dim postData As Byte() = Encoding.UTF8.GetBytes(poststring & "&loginkey=" & loginkey & "&keyname=" & keyname)
        ' 构造WebClient的一个实例，用于向服务器发送数据  
        Dim client As New System.Net.WebClient()
        ' 添加 http 头，(至少需要这个属性)  
        client.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        ' 添加处理完成后的回掉函数，通过回掉函数获取请求返回的数据  
        AddHandler client.UploadDataCompleted, AddressOf DoCallBack
        ' 构建发往后台的url地址  
        Dim uri As New Uri(Url)
        ' Only the start of the upload is guarded; the Uri built above can still throw to the
        ' caller for a malformed address.
        Try
            ' 将http头、提交的数据作为参数，向指定的url发送post请求，等待请求完成后调用回掉函数  
            client.UploadDataAsync(uri, "POST", postData)

        Catch ex As Exception

        End Try

    End Sub

    Public Sub DoCallBack(sender As Object, e As System.Net.UploadDataCompletedEventArgs)
        ' WebClient raises completion on the context captured when the call began, and request
        ' failures arrive in e.Error rather than as exceptions.
        Deleg(sender, e)
    End Sub

    ''' <summary>
    ''' 下载文件
    ''' </summary>
    ''' <param name="targetPath">要下载的文件服务器端路径</param>
    ''' <param name="saveDir">存储到的本地目录</param>
    ''' <param name="IsDirectory">是否是目录，默认下载一个文件</param>
    Public Shared Sub downFile(ByVal targetPath As String, ByVal saveDir As String, Optional ByVal IsDirectory As Boolean = False)
        Try
            Dim url As String = ServerUrl & "Home/DownFile"
            Dim wc As New WebClient()
            ' % is replaced before + so the %2B added next is not escaped again, e.g. "a+b%c"
            ' becomes "a%2Bb%25c".
            targetPath = targetPath.Replace("%", "%25")
            targetPath = targetPath.Replace("+", "%2B")
            targetPath = targetPath.Replace("&", "%26")
            targetPath = targetPath.Replace("#", "%23")
            ' saveDir is a full file path, and its folder is created below so that DownloadFile
            ' can write there.
            Dim localPath As String = getPathByName(saveDir)
            If Not IsDirectory Then
                ' IsDirectory switches the query parameter from path to d_path, and the
                ' credentials follow in both cases.
                url = url & "?path=" & targetPath & "&loginkey=" & loginkey & "&keyname=" & keyname
            Else
                url = url & "?d_path=" & targetPath & "&loginkey=" & loginkey & "&keyname=" & keyname
            End If

            Dim request As WebRequest = WebRequest.Create(url)
            If Not IO.Directory.Exists(localPath) Then
                IO.Directory.CreateDirectory(localPath)
            End If
            ' Downloads synchronously into the saveDir file; every error is swallowed, so callers
            ' cannot tell that a download failed.
            wc.DownloadFile(url, saveDir)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function getNameByPath(ByVal filePath As String) As String
        Dim fileame As String = filePath
        ' With "C:\t\a.bin" this gives "a.bin", and without a backslash the whole string is
        ' returned.
        If Not filePath.LastIndexOf("\"c) < 0 Then
            fileame = filePath.Substring(filePath.LastIndexOf("\"c) + 1)
        End If
        Return fileame
    End Function

    Public Shared Function getPathByName(ByVal filePath As String) As String
        Dim path As String = ""
        Dim fileame As String = getNameByPath(filePath)
        ' With "C:\t\a.bin" this gives "C:\t\", and a bare file name gives "".
        path = filePath.Replace(fileame, "")
        Return path
    End Function

    ''' <summary>
    ''' 上传文件
    ''' </summary>
    Public Shared Function PostFile(ByVal localPath As String, ByVal targetPath As String) As String
        Try
            Dim url As String = ServerUrl & "Home/SaveFile"

            ' Uses the same escaping order as downFile: % first, then +.
            targetPath = targetPath.Replace("%", "%25")
            targetPath = targetPath.Replace("+", "%2B")
            targetPath = targetPath.Replace("&", "%26")
            targetPath = targetPath.Replace("#", "%23")
            Dim client As New WebClient()
            Dim values As New Specialized.NameValueCollection()
            values.Add("loginkey", loginkey)
            values.Add("keyname", keyname)
            values.Add("targetPath", targetPath)

            ' The credentials and the target path travel in the query string, while the file is
            ' posted as the multipart form field "file".
            client.QueryString = values

            Dim fileName = "file"
            Dim result As Byte() = client.UploadFile(url, fileName, localPath)
            ' The server reply is decoded as UTF-8, and any failure returns "".
            Dim responseContent As String = System.Text.Encoding.UTF8.GetString(result)



            Return responseContent
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' 序列化反序列化
    ''' </summary>
    Shared Function JsonToList(ByVal json As String) As List(Of Hashtable)
        Dim list As New List(Of Hashtable)
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer()
        ' Expects a JSON array of objects, each of which becomes a Hashtable from field name to
        ' value; the list created above is replaced by the result.
        list = serializer.Deserialize(Of List(Of Hashtable))(json)


        Return list
    End Function

    Shared Function ListToJson(ByVal list As List(Of Hashtable)) As String
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        ' This is the inverse of JsonToList: Hashtable keys become JSON property names.
        Dim json As String = serializer.Serialize(list)
        Return json
    End Function


    Public Shared Function GetAutoCadVersion() As String
        Dim doc As New System.Xml.XmlDocument()
        ' The relative path is resolved against the process working directory, not the executable
        ' folder.
        doc.Load("Config\AutoCad.xml")
        Dim configEl As System.Xml.XmlElement = CType(doc.SelectSingleNode("/Configs/AutoCadVersion"), System.Xml.XmlElement)
        ' GetAttribute returns "" when Version is absent, while a missing AutoCadVersion element
        ' leaves configEl as Nothing and makes this line throw.
        Return configEl.GetAttribute("Version")
    End Function

    Public Shared Sub writeStartPath()
        ' Every error is ignored, so a failed write leaves no trace.
        On Error Resume Next
        ' Binary mode does not truncate, so the path overwrites the start of any existing file;
        ' file number 3 is fixed and must be free.
        FileOpen(3, startPathFile, OpenMode.Binary)
        FilePutObject(3, Application.StartupPath)
        FileClose(3)
    End Sub

End Class
