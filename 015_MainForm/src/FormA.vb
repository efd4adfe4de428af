Public Class FormA
    Private UserPath As String
    Public Sub New(UserPath As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.UserPath = UserPath
    End Sub

    ''' <summary>
    ''' Only a check writes anything: a UserMsg for UserPath has Input called, KnowMsg set True,
    ''' then Write; unchecking stores nothing.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Dim userMsg As New UserMsg(UserPath)
            userMsg.Input()
            userMsg.KnowMsg = True
            userMsg.Write()
        End If
    End Sub

End Class
