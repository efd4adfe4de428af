Public Class ServerStatus
    ''' <summary>
    ''' Set once by the constructor and appended as is to the body of every request, from both the
    ''' button and the timer.
    ''' </summary>
    Dim ServerID As String
    Public Sub New(ByVal _serverid As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ServerID = _serverid
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GetStatusNow()
    End Sub
   
    ''' <summary>
    ''' Each call creates a new HttpTool and sets UploadDataCallback as its completion delegate, so
    ''' the reply reaches ShowMsg; this path asks for the GetBoundServerDebug action.
    ''' </summary>
    Public Sub GetStatusNow()
        Dim WebAPI As New Http.HttpTool
        WebAPI.Deleg = New Http.HttpTool.CallBack_Delegate(AddressOf Me.UploadDataCallback)
        WebAPI.PostSendAsync("http://status.example:13000/api/", "type=25&code=YOUR_API_CODE&action=GetBoundServerDebug&ServerID=" & ServerID)
    End Sub

    ''' <summary>
    ''' Stopping the timer keeps further ticks from posting requests once the form is closing.
    ''' </summary>
    Private Sub ServerStatus_FormClosing(sender As Object, e As EventArgs) Handles MyBase.FormClosing
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' The timer starts before the first request, so the first tick comes five seconds after this
    ''' immediate query.
    ''' </summary>
    Private Sub ServerStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Start()
        GetStatusNow()
    End Sub

    Public Sub ShowMsg(ByVal s As String)
        Dim jsonstr As String = ""
        ' Empty text or "[]" leaves jsonstr empty, which clears the text box.
        If (s = "" Or s = "[]") Then
        ElseIf s = "[error]" Then
            jsonstr = DateTime.Now.ToString & " 状态:[error] 服务器错误"
        Else
            Dim ResultList As New List(Of Hashtable)
            Dim TarDic As New Hashtable
            ResultList = Http.HttpTool.JsonToList(s)
            If ResultList.Count > 0 Then
                TarDic = ResultList.Item(0)
                jsonstr = DateTime.Now.ToString & " 状态:" & TarDic("msg") & " 在线玩家：" & TarDic("TOLplayersnum")
                ' Items after the first each start a new line indented by three spaces; every line
                ' is stamped with the local time at display, so three items give three lines with
                ' the same time.
                For i As Integer = 1 To ResultList.Count - 1
                    TarDic = ResultList.Item(i)
                    jsonstr += vbCrLf & "   " & DateTime.Now.ToString & " 状态:" & TarDic("msg") & " 在线玩家：" & TarDic("TOLplayersnum")
                Next
            End If
        End If
        TextBox1.Text = jsonstr
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same as GetStatusNow, but it posts the GetBoundServer action to a different endpoint; both
    ''' replies land in ShowMsg.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim WebAPI As New Http.HttpTool
        WebAPI.Deleg = New Http.HttpTool.CallBack_Delegate(AddressOf Me.UploadDataCallback)
        WebAPI.PostSendAsync("http://status.example:14000/Concise/", "type=25&code=YOUR_API_CODE&action=GetBoundServer&ServerID=" & ServerID)
    End Sub

    Public Overridable Sub UploadDataCallback(ByVal sender As Object, ByVal e As System.Net.UploadDataCompletedEventArgs)
        ' Reading e.Result raises an exception when the upload failed or was cancelled, so such
        ' uploads are shown as [error] and only completed replies are read.
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            ShowMsg("[error]")
            Return
        End If
        Dim webPageContents As String = System.Text.Encoding.UTF8.GetString(e.Result)
        ShowMsg(webPageContents)
    End Sub
End Class
