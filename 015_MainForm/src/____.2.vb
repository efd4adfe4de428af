''' <summary>
''' Lets the user choose a working folder and keeps that choice between openings of the window. On
''' load, the folder saved in the settings file is shown, or a default under the startup path is
''' shown when no file exists. Confirm checks that the folder exists, sets the same user path in
''' Http.InitUserPath and MainForm.Main, calls InitPath, then saves WorkDir. Input and Write share
''' the filename built in the constructor.
''' </summary>
Public Class 项目路径
    Public WorkDir As String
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
        FileOpen(2, filename, OpenMode.Binary)
        Seek(2, 1)
        FileGetObject(2, WorkDir)
        FileClose(2)
    End Sub

    Sub Write()
        On Error Resume Next
        FileOpen(3, filename, OpenMode.Binary)
        ' This writes the same binary object format that Input reads back from position 1.
        FilePutObject(3, WorkDir)
        FileClose(3)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not System.IO.Directory.Exists(Me.TextBox1.Text) Then
            MsgBox("不存在工作路径", MsgBoxStyle.OkOnly, "提示")
        Else
            ' For example, D:\Work becomes D:\Work\BringHtml followed by keyname.
            Http.InitUserPath.UserPath = Me.TextBox1.Text & "\BringHtml" & Http.HttpTool.keyname
            Http.InitUserPath.InitPath()
            MainForm.Main.UserPath = Me.TextBox1.Text & "\BringHtml" & Http.HttpTool.keyname
            WorkDir = Me.TextBox1.Text
            Me.Write()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
