''' <summary>
''' Register shows this when the server answers "REGISTER_OK,<account>": it names the new account,
''' with which the login form signs in.
''' </summary>
Public Class RegisterOK
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As New Label
    Friend WithEvents Button1 As New Button

    Public Sub New(ByVal UserName As String)
        InitializeComponent()
        Label1.Text = "注册成功！您的登录帐号：" & UserName
    End Sub

    Private Sub InitializeComponent()
        Label1.SetBounds(24, 24, 300, 36)
        Button1.SetBounds(134, 72, 75, 23)
        Button1.Text = "确定"
        Me.ClientSize = New Size(340, 110)
        Me.Controls.AddRange({Label1, Button1})
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "注册成功"
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
