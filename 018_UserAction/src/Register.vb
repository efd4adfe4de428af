''' <summary>
''' Validates a registration form field by field in a fixed order, stops at the first failing field
''' with a message box, then posts the values to a server through Http.InitHttpTool.PostSend and
''' reacts to the reply's prefix. On load it first makes an authorization post and closes the form
''' unless the reply matches exactly, then fills TextBox1 with an adapter MAC address and sets
''' defaults. Sex and RadioButton1 mirror each other so one is checked and the other is not, and
''' TestRegExp backs the ID number and email checks.
''' </summary>
Public Class Register

    Private Sub Register_OK_Click(ByVal o As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Any runtime error here jumps to the failure message at the end, including a failed post
        ' or a REGISTER_OK reply with no comma-separated part.
        On Error GoTo RegisterFailed
        ' In VB a string compared with Nothing is treated as empty, so both tests catch the same
        ' empty field.
        If nickname.Text = "" Or nickname.Text = Nothing Then
            MsgBox("登录帐号不能为空", , "lansavan")
            Exit Sub
        End If
        If TextBox4.Text = "" Or TextBox4.Text = Nothing Then
            MsgBox("密码不能为空", , "lansavan")
            Exit Sub
        End If
        ' The range is inclusive: 5 characters are rejected and 20 are accepted.
        If TextBox2.Text.Length < 6 Or TextBox2.Text.Length > 20 Then
            MsgBox("密码长度必须大于等于6位小于等于20位", , "lansavan")
            Exit Sub
        End If
        If TextBox3.Text = "" Or TextBox3.Text = Nothing Then
            MsgBox("重复密码不能为空", , "lansavan")
            Exit Sub
        End If
        If TextBox2.Text <> TextBox3.Text Then
            MsgBox("两次密码输入不一致", , "lansavan")
            Exit Sub
        End If
        If Birth.Text = "" Or Birth.Text = Nothing Then
            MsgBox("出生年月不能为空", , "lansavan")
            Exit Sub
        End If
        If qq_number.Text = "" Or qq_number.Text = Nothing Then
            MsgBox("所在部位不能为空", , "lansavan")
            Exit Sub
        End If
        ' The value must be 15 digits, or 17 digits followed by at most one character from the
        ' bracketed set.
        If TestRegExp("^\d{15}$|^\d{17}[xX&#58;&#45;%]{0,1}$", TextBox7.Text) = False Or Len(TextBox7.Text) > 52 Then
            MsgBox("您输入的身份证号码不规范或不正确，请重新输入", , "lansavan")
            Exit Sub
        End If
        If TestRegExp("^\w[-\w.+]*@([A-Za-z0-9][-A-Za-z0-9]+\.)+[A-Za-z]{2,14}$", TextBox5.Text) = False Then
            MsgBox("Email地址不规范，请重新输入。", , "lansavan")
            Exit Sub
        End If
        If TextBox8.Text = "" Or TextBox8.Text = Nothing Then
            MsgBox("所属部门不能为空", , "lansavan")
            Exit Sub
        End If
        If TextBox6.Text = "" Or TextBox6.Text = Nothing Then
            MsgBox("所在部位不能为空", , "lansavan")
            Exit Sub
        End If
        Dim vp(6) As String
        On Error GoTo RegisterFailed
        Dim sex As String
        If Me.Sex.Checked = True Then
            sex = "男"
        Else
            sex = "女"
        End If
        Dim UrlPost As String
        UrlPost = "http://register.example/Authority/NewAPP/城市物流管理平台.APK"
        ' Each of the fifteen fields is escaped, so a comma typed inside a value becomes %2C and
        ' cannot split the list. The order of the fields is what the server receives.
        Dim pustr As String = "values=" & Uri.EscapeDataString(TextBox2.Text) & "," & Uri.EscapeDataString(qq_number.Text) & "," & Uri.EscapeDataString(zip_code.Text) & "," & Uri.EscapeDataString(graduate_school.Text) & "," & Uri.EscapeDataString(graduate_year.Text) & "," & Uri.EscapeDataString(TextBox7.Text) & "," & Uri.EscapeDataString(Birth.Text) & "," & Uri.EscapeDataString(sex) & "," & Uri.EscapeDataString(nickname.Text) & "," & Uri.EscapeDataString(TextBox4.Text) & "," & Uri.EscapeDataString(RichTextBox1.Text) & "," & Uri.EscapeDataString(TextBox5.Text) & "," & Uri.EscapeDataString(TextBox8.Text) & "," & Uri.EscapeDataString(TextBox6.Text) & "," & Uri.EscapeDataString(TextBox1.Text)
        Dim getstr As String
        getstr = Http.InitHttpTool.PostSend(UrlPost, pustr)
        ' Each prefix is tested on its own. For "REGISTER_OK,42", RegisterOK receives "42".
        If getstr.StartsWith("REGISTER_OK") Then
            Dim RegisterResponse As New RegisterOK(getstr.Split(",")(1))
            RegisterResponse.Show()
            Me.Close()
        End If
        ' A duplicate user name or ID number clears that field for re-entry, but a duplicate email
        ' only warns.
        If getstr.StartsWith("NICKNAME_USER_EXIST") Then
            MsgBox("用户已经存在!请重新输入用户名", , "lansavan")
            nickname.Text = ""
        End If

        If getstr.StartsWith("IDCARD_EXIST") Then
            MsgBox("身份证已经存在", , "lansavan")
            TextBox7.Text = ""
        End If

        If getstr.StartsWith("EMAIL_EXIST") Then
            MsgBox("Email已经存在，请重新输入,或直接登录", , "lansavan")
        End If
        ' Keeps the normal path from falling into the error label.
        Exit Sub
RegisterFailed:
        MsgBox("注册失败，请检查网络后重试", , "lansavan")
    End Sub

    Private Sub Register_Reload(ByVal o As Object, ByVal e As EventArgs) Handles Me.Load
        ' Errors are skipped, so a failed post leaves uuu as Nothing, which fails the check and
        ' closes the form.
        On Error Resume Next
        Dim uuu As String
        uuu = Http.InitHttpTool.PostSend("http://register.example/Authority/APP/城市物流管理平台.APK", "")
        If uuu = "Authority_REG_OK" Then
        Else
            MsgBox("请输入真实信息", , "lansavan")
            Me.Close()
        End If
        ' Each adapter object is disposed by Using. When several adapters are IP-enabled, the last
        ' one enumerated sets TextBox1, which is sent as the final posted field.
        Using wmiQuery = New System.Management.ManagementObjectSearcher("Select * From Win32_NetworkAdapterConfiguration"), wmiResults = wmiQuery.Get()
            For Each mo As System.Management.ManagementObject In wmiResults
                Using mo
                    If CBool(mo("IPEnabled")) Then
                        TextBox1.Text = mo("MacAddress")
                    End If
                End Using
            Next
        End Using
        Birth.Text = "1986/06/16"
        Sex.Checked = True
    End Sub

    Private Sub Button4_Click(ByVal o As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal o As Object, ByVal e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Creates a COM VBScript.RegExp on each call. With IgnoreCase on, letter classes match either
    ''' case, and Test reports whether any match exists.
    ''' </summary>
    Public Function TestRegExp(myPattern As String, myString As String) As Boolean
        Dim regExpObj As VBScript_RegExp_55.RegExp
        Dim clsid As New Guid("3F4DACA7-160D-11D2-A8E9-00104B365C9F")
        regExpObj = CType(CreateObject("VBScript.RegExp"), VBScript_RegExp_55.RegExp)
        regExpObj.Pattern = myPattern
        regExpObj.IgnoreCase = True
        regExpObj.Global = True
        If regExpObj.Test(myString) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Setting RadioButton1 raises its handler, which sets Sex to the value it already holds, so no
    ''' further change events fire and the pair settles.
    ''' </summary>
    Private Sub Sex_CheckedChanged(ByVal o As Object, ByVal e As EventArgs) Handles Sex.CheckedChanged
        If Sex.Checked Then
            RadioButton1.Checked = False
        Else
            RadioButton1.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal o As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Sex.Checked = False
        Else
            Sex.Checked = True
        End If
    End Sub
End Class
