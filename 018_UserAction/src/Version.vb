' Shows an available update and, on request, downloads its installer and hands it to msiexec.
' Button1 starts an asynchronous WebClient download. Its progress events update the labels and
' progress bar, and its completion event launches the installer and exits. The running client is
' kept in downClient so that closing the form can cancel it. When the forced flag is "true",
' cancelling or closing ends the whole application.
Imports System.Net

Public Class Version

    Private downLoadUrl As String
    Private newVersion As String
    Private fileSize As String
    Private forcibly As String
    Private downSavePath As String
    ''' <summary>
    ''' Guards the completion callback so the installer is launched at most once.
    ''' </summary>
    Private bool As Boolean = False '判断文件是否下载完毕
    Private downClient As WebClient '正在进行的下载

    ''' <summary>
    ''' 用户登录.CheckVersion passes fields 1, 2 and 4 of the version reply, then field 3, the forced flag
    ''' ("true"/"false"). The installer is saved under its own name in the temp folder, where Button1
    ''' downloads it and msiexec runs it.
    ''' </summary>
    Public Sub New(ByVal downLoadUrl As String, ByVal newVersion As String, ByVal fileSize As String, ByVal forcibly As String)
        InitializeComponent()
        Me.downLoadUrl = downLoadUrl
        Me.newVersion = newVersion
        Me.fileSize = fileSize
        Me.forcibly = forcibly
        ' The file name is the last path segment of the URL, so the saved installer keeps the
        ' server's name.
        Me.downSavePath = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileName(downLoadUrl))
    End Sub

    '取消
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only the exact lowercase "true" forces an exit; any other value closes only this form.
        If forcibly = "true" Then
            Me.Close()
            Application.Exit()
        Else
            Me.Close()
        End If
    End Sub

    '展示
    Private Sub Version_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ProgressBar1.Visible = False
        Label3.Text = newVersion
        If forcibly = "false" Then Label5.Text = "发现新版本，建议升级！" '判断是否强制更新
        ' Strips lowercase "k" only, then trims long text: a 35-character value shows its first 30
        ' characters followed by "....".
        Dim str As String = fileSize.Replace("k", "") '判读大小
        If str.Length > 30 Then
            Label6.Text = str.Substring(0, 30) + "...."
        Else
            Label6.Text = str
        End If
    End Sub

    '关闭按钮
    Private Sub Version_closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Cancelling makes the completion callback run with Cancelled set, which disposes the
        ' client and skips the installer.
        If downClient IsNot Nothing Then downClient.CancelAsync()
        If forcibly = "true" Then
            Application.Exit()
        End If
    End Sub

    '立即更新
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Enabled = False
        ProgressBar1.Visible = True
        DownLoadFileInBackground(downLoadUrl, downSavePath)
    End Sub

    '下载文件
    Public Sub DownLoadFileInBackground(ByVal address As String, ByVal savedir As String)
        Dim webclient As New WebClient '调用下载文件的.net类
        '用webclient.downloadfile(address,savedir)会假死
        '用DownloadFileAsync会后台异步下载
        AddHandler webclient.DownloadProgressChanged, AddressOf DownloadProgressCallback '后台异步下载进度归还函数
        AddHandler webclient.DownloadFileCompleted, AddressOf DownloadFileCompletedCallback '下载完成归还函数
        downClient = webclient
        Dim uri As New System.Uri(address)
        webclient.DownloadFileAsync(uri, savedir) '异步下载
    End Sub


    '进度显示
    Public Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ' Bytes are divided by 1024 twice to show megabytes, so 1572864 received bytes display as
        ' 1.50.
        Label7.Text = "下载进度: " & FormatNumber(e.BytesReceived / 1024 / 1024, 2) & " / " & FormatNumber(e.TotalBytesToReceive / 1024 / 1024, 2) & " MB"
        Label4.Text = e.ProgressPercentage & "%"
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    '下载完成
    Private Sub DownloadFileCompletedCallback(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Dim webclient As WebClient = CType(sender, WebClient)
        RemoveHandler webclient.DownloadProgressChanged, AddressOf DownloadProgressCallback
        RemoveHandler webclient.DownloadFileCompleted, AddressOf DownloadFileCompletedCallback
        ' Handlers are removed and the client is disposed before any outcome check, so a cancel,
        ' an error and a success all release it.
        webclient.Dispose()
        downClient = Nothing
        If e.Cancelled Then Return
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            ' Re-enabling the button lets the user retry after an error.
            Button1.Enabled = True
            Return
        End If
        If bool = False Then
            bool = True
            ' The path is quoted so a temp folder with spaces reaches msiexec as one argument.
            ' Because downClient is already Nothing, the FormClosed handler triggered by Close
            ' cancels nothing.
            Shell("msiexec.exe /i """ & downSavePath & """", AppWinStyle.MaximizedFocus)
            Me.Close()
            Application.Exit()
        End If
    End Sub

End Class
