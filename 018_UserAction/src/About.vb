''' <summary>
''' Main's 关于软件 menu: the program, its client version and the signed-in account.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As New Label
    Friend WithEvents Button1 As New Button

    Public Sub New(ByVal UserID As String, ByVal ClientVersion As String)
        InitializeComponent()
        Label1.Text = "BRM 桥梁设计软件" & vbCrLf & "客户端版本号：" & ClientVersion & vbCrLf & "账号：" & UserID
    End Sub

    Private Sub InitializeComponent()
        Label1.SetBounds(24, 20, 300, 60)
        Button1.SetBounds(134, 90, 75, 23)
        Button1.Text = "确定"
        Me.ClientSize = New Size(340, 128)
        Me.Controls.AddRange({Label1, Button1})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "关于软件"
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
