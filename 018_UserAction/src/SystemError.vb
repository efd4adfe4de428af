Public Class SystemError

    ''' <summary>
    ''' Puts the caller's message into the label after designer setup, replacing the "Label1"
    ''' placeholder text.
    ''' </summary>
    Sub New(str As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Label1.Text = str

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub WrongForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
