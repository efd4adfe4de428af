''' <summary>
''' One system message from the heartbeat (getsysmsg.do): its title Hear, its body text, and the
''' window key Main builds from the time, the user and the MsgID.
''' </summary>
Public Class MessageForm
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents Button1 As New Button

    Public Sub New(ByVal Hear As String, ByVal body As String, ByVal key As String)
        InitializeComponent()
        Me.Name = key
        Me.Text = Hear
        TextBox1.Text = body
    End Sub

    Private Sub InitializeComponent()
        TextBox1.SetBounds(12, 12, 376, 160)
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Vertical
        Button1.SetBounds(313, 180, 75, 23)
        Button1.Text = "关闭"
        Me.ClientSize = New Size(400, 215)
        Me.Controls.AddRange({TextBox1, Button1})
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
