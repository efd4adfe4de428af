Namespace My
    ''' <summary>
    ''' The program starts with the login form; 用户登录 hides itself and shows Main after a
    ''' sign-in, and Main's logout ends the application.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MainForm.用户登录
        End Sub
    End Class
End Namespace
