' Windows form that loads a user's profile from a remote service, lets the user edit it, and posts
' the changes back. On Load the form queries the service with userid and fills the controls from
' the first record returned. When TextBox7 loses focus, its text is checked by the service and the
' outcome is written into Label9. The update handler saves only when Label9 starts with the valid
' marker, so that check has to run first. For the test user, Load disables Button1 and the check
' is skipped, so Label9 never becomes valid for that user.
Imports VBScript_RegExp_55

Public Class UpdateUserMsg
    ''' <summary>
    ''' Login name from the constructor, used as username or logonname in every service request.
    ''' </summary>
    Dim userid As String
    '******************************************************常规函数*************************************************************************
    Public Sub New(ByVal _userid)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        userid = _userid
    End Sub

    'RegExp类，它包含用于执行正则表达式搜索的方法和属性
    Public Function TestRegExp(ByVal myPattern As String, ByVal myString As String) As Boolean
        ' A new RegExp object for each call, so pattern and flags never carry over between calls.
        Dim _regexp As New RegExp
        _regexp.Pattern = myPattern
        '如果要进行不区分大小写的搜索，将IgnoreCase设置为True，
        _regexp.IgnoreCase = True
        '如果希望用regexp对象测试整个字符串，则设置Global值为True
        _regexp.Global = True
        ' Test returns True if the pattern matches anywhere in myString; anchors such as ^ and $
        ' in the pattern are what force a whole-string match.
        If _regexp.Test(myString) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Nothing becomes an empty field. Other values are percent-escaped so that characters such as
    ''' &amp;, = or spaces cannot break the key=value&amp;... body they are concatenated into.
    ''' </summary>
    Private Shared Function FormValue(ByVal value As Object) As String
        If value Is Nothing Then
            Return ""
        End If
        Return Uri.EscapeDataString(value.ToString())
    End Function


    '******************************************************End************************************************************************

    Private Sub UpdateRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Any runtime error skips to the next statement instead of raising, so a failed call does
        ' not stop the handler.
        On Error Resume Next
        If Me.nickname.Text = "" Or Me.nickname.Text = Nothing Then
            MsgBox("请填入姓名", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        If Me.TextBox4.Text = "" Or Me.TextBox4.Text = Nothing Then
            MsgBox("需要填qq号", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        ' Password checks apply only when a new password is typed; a blank TextBox2 means the
        ' password is not being changed.
        If Me.TextBox2.Text.Trim() <> "" Then
            If Me.TextBox2.Text.Length < 6 Or Me.TextBox2.Text.Length > 20 Then
                MsgBox("密码位数少于6位或大于20位", MsgBoxStyle.OkOnly, "提示")
                Exit Sub
            End If
            If Me.TextBox2.Text = "" Or Me.TextBox2.Text = Nothing Then
                MsgBox("输入口令不能为空", MsgBoxStyle.OkOnly, "提示")
                Exit Sub
            End If
            If Me.TextBox2.Text.Length < 6 Or Me.TextBox2.Text.Length > 20 Then
                MsgBox("密码位数少于6位或大于20位", MsgBoxStyle.OkOnly, "提示")
                Exit Sub

            End If
            ' The two entries must match exactly, with no trimming; "abc123" against "abc123 " is
            ' rejected.
            If Me.TextBox2.Text <> Me.TextBox3.Text Then
                MsgBox("输入的口令不相等", MsgBoxStyle.OkOnly, "提示")
                Exit Sub
            End If
            If Me.TextBox3.Text = Nothing Or Me.TextBox3.Text.Trim() = "" Then
                MsgBox("确认口令不能为空", MsgBoxStyle.OkOnly, "提示")
                Exit Sub
            End If
        End If
        If Me.Birth.Text = "" Or Me.Birth.Text = Nothing Then
            MsgBox("生日不能为空", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        '***************************************验证邮箱格式*********************************************************
        If Me.TextBox4.Text = "" Or Me.TextBox4.Text = Nothing Then
            MsgBox("邮箱为空不能继续", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If

        If Me.TextBox5.Text = "" Or Me.TextBox5.Text = Nothing Then
            MsgBox("电话为空不能继续", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        If Me.qq_number.Text = "" Or Me.qq_number.Text = Nothing Then
            MsgBox("毕业院校不能为空", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        If TestRegExp("^[^@\s]+@[^@\s]+\.[^@\s]+$", TextBox4.Text) = False Or Len(TextBox4.Text) > 52 Then
            MsgBox("email地址格式不正确", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If


        If Me.TextBox8.Text = "" Or Me.TextBox8.Text = Nothing Then
            MsgBox("家庭住址不能为空", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        If Me.TextBox1.Text = "" Or Me.TextBox1.Text = Nothing Then
            MsgBox("家庭电话不能为空", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        If Me.TextBox6.Text = "" Or Me.TextBox6.Text = Nothing Then
            MsgBox("工作单位不能为空", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        ' Label9 is set only by TextBox7_Validated, so this gate requires a successful service
        ' check of the validation string.
        If Label9.Text.StartsWith("验证码有效") Then
            Dim userpwd As String   '密码
            Dim sexText As String   '性别男女

            Dim urlstring As String = "http://service.example/sysdata/Dataiop/services/bravilio_startdo.ashx"
            If Me.Sex.Checked = True Then
                sexText = "男"
            Else
                sexText = "女"
            End If
            ' With no new password, TextBox7's text is sent in the userpwd field instead.
            If Me.TextBox2.Text.Trim() = "" Or Me.TextBox2.Text = Nothing Then
                userpwd = Me.TextBox7.Text.Trim()
            Else
                userpwd = Me.TextBox2.Text.Trim()
            End If
            ' The body is built from escaped form fields; it always includes action=add,
            ' dataclass=BravilioUsers and zt=0.
            Dim qurlstring As String = "action=add&method=table&dataclass=BravilioUsers&userpwd=" + FormValue(userpwd) + "&username=" + FormValue(userid) + "&birth=" + FormValue(Birth.Text) + "&sex=" + FormValue(sexText) + "&nickname=" + FormValue(nickname.Text) + "&intro=" + FormValue(RichTextBox1.Text) + "&email=" + FormValue(TextBox4.Text) + "&telphone=" + FormValue(TextBox5.Text) + "&address=" + FormValue(TextBox8.Text) + "&home_telphone=" + FormValue(TextBox6.Text) + "&qq_number=" + FormValue(qq_number.Text) + "&zip_code=" + FormValue(zip_code.Text) + "&graduate_school=" + FormValue(graduate_school.Text) + "&graduate_year=" + FormValue(graduate_year.Text) + "&company=" + FormValue(TextBox1.Text) + "&dostype=pt&zt=0"
            Dim dstr As String = Http.HttpTool.PostSend(urlstring, qurlstring)
            ' Only a reply beginning with "1" is treated as success. Other replies show no
            ' message.
            If dstr.StartsWith("1") Then

                MsgBox("更新资料成功！", MsgBoxStyle.OkOnly, "提示")
            End If



        Else
            MsgBox("验证码不对！", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
    End Sub


    Private Sub UpdateUserMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next    '用于异常处理
        '此处增加测试用户的处理
        If Http.HttpTool.testuser = userid Then
            Button1.Enabled = False
        End If
        On Error Resume Next
        Dim datalist As New List(Of Hashtable)
        Dim _table As New Hashtable
        Dim myuserstring As String = "action=query&method=table&dataclass=BravilioUsers&logonname=" + FormValue(userid) + "&dostype=pt&zt=1"
        Dim mymstring As String = Http.HttpTool.PostSend("http://service.example/sysdata/Dataiop/services/bravilio_startdo.ashx", myuserstring)
        ' An empty reply, "0" or "-1" means no data, and the controls keep their designer
        ' defaults.
        If mymstring = "" Or mymstring = "0" Or mymstring = "-1" Then
            Return
        End If
        datalist = Http.HttpTool.JsonToList(mymstring)
        ' Only the first record is used. Keys absent from the table give Nothing, which leaves the
        ' matching control empty.
        _table = datalist.Item(0)
        Birth.Text = _table("birth")

        nickname.Text = _table("nickname")
        ' Any sex value other than "男" selects RadioButton1.
        If _table("sex") = "男" Then
            Sex.Checked = True
            RadioButton1.Checked = False
        Else
            Sex.Checked = False
            RadioButton1.Checked = True
        End If
        TextBox4.Text = _table("email")
        TextBox5.Text = _table("telphone")

        TextBox8.Text = _table("address")
        TextBox6.Text = _table("home_telphone")
        TextBox1.Text = _table("company")
        qq_number.Text = _table("qq_number")
        zip_code.Text = _table("zip_code")
        graduate_school.Text = _table("graduate_school")
        graduate_year.Text = _table("graduate_year")
        RichTextBox1.Text = _table("intro")


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        On Error Resume Next
        ' The test user never gets a service check, so Label9 stays unchanged.
        If Http.HttpTool.testuser = userid Then
            Exit Sub
        End If
        ' Empty text is not sent, and Label9 keeps its previous value.
        If Me.TextBox7.Text.Length > 0 Then
            Dim yzurlstring As String = "http://service.example/sysdata/Dataiop/services/bravilio_startdo.ashx"
            Dim ydststr As String = Http.HttpTool.PostSend(yzurlstring, "action=query&method=table&dataclass=BravilioUsers&validstring=" + FormValue(TextBox7.Text) + "&logonname=" + FormValue(userid) + "&dostype=pt&zt=0")
            ' Replies beginning with "1" mark the code valid; everything else, including an empty
            ' reply, marks it invalid.
            If ydststr.StartsWith("1") Then
                Label9.Text = "验证码有效"
            Else
                Label9.Text = "验证码无效"
            End If
        End If

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    ''' <summary>
    ''' The two buttons are kept opposite. Changing one fires the other's handler, which sets this
    ''' one to the value it already holds, so the change events stop after one round.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Sex.Checked = False
        Else
            Sex.Checked = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sex.CheckedChanged
        If Sex.Checked = True Then
            RadioButton1.Checked = False
        Else
            RadioButton1.Checked = True
        End If
    End Sub

    Private Sub Label6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' The URL carries the user id and the keys held by HttpTool, plus the current time
        ' formatted to the hour. These values are not escaped here.
        Dim cookiestr As String = Http.Url.GetServerUrl() + "libplus/Passport/getPasskey.aspx?uid=" + userid + "&key=" + Http.HttpTool.loginkey + "&keyname=" + Http.HttpTool.keyname + "&zd=" + DateTime.Now.ToString("yyyyMMddhh")

        Dim bse = New Browser(cookiestr)
        bse.Show()
    End Sub
End Class
