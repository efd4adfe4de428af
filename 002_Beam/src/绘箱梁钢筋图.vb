Imports Http
Imports Http.HttpTool
Imports FormSet
''' <summary>
''' Reuses the layout and flow of 绘箱梁构造图 and overrides only what differs for reinforcement drawings:
''' the button caption, heading, item list, field defaults, data read/write calls and the server
''' command that builds the drawing.
''' </summary>
Public Class 绘箱梁钢筋图
    Inherits 绘箱梁构造图

    Public Sub New(ByVal beamSize As DataIO.BeamSize, ByVal FormPanel As System.Windows.Forms.Panel, ByVal MainPanel As System.Windows.Forms.Panel)
        ' MyBase.New must come first, so the base form and its controls exist before GetDwgButton
        ' is used to change the caption.
        MyBase.New(beamSize, FormPanel, MainPanel)
        GetDwgButton().Text = "下载DWG图"
    End Sub


    Public Overrides Sub ShowText()

        GetMainGroupBox().Text = "显示内容：" & _beamSize.BeamDir & "" & _beamSize.BeamID & "钢筋图"
    End Sub


    Public Overrides ReadOnly Property DwgItem() As String()
        Get
            ' Nine labels, three for each of piers 3, 4 and 5.
            Return {"3#墩主筋", "3#墩水平筋", "3#墩钢筋", "4#墩主筋", "4#墩水平筋", "4#墩钢筋", "5#墩主筋", "5#墩水平筋", "5#墩钢筋"}
        End Get

    End Property


    ''' <summary>
    ''' Only exact long-form values are swapped for their short codes, and other text is left as
    ''' typed. A blank block field becomes "#1", which SetDataA turns into a check on item 8.
    ''' </summary>
    Friend Overrides Sub SetData()
        If Me.GetBlockTextBox().Text = "" Then Me.GetBlockTextBox().Text = "#1"
        If Me.GetVerticalScaleBox().Text = "圆形" Then Me.GetVerticalScaleBox().Text = "O"
        If Me.GetPlaneScaleBox().Text = "矩形截面左右墩" Then Me.GetPlaneScaleBox().Text = "矩"
        If Me.GetSectionScaleBox().Text = "矩形埋入式左右墩" Then Me.GetSectionScaleBox().Text = "矩埋"

    End Sub

    Public Overrides Sub Input(ByRef MyData As BeamData.BeamDwgSet)
        MyData.InputBeamBarDWG()
    End Sub

    Public Overrides Sub Write(ByVal MyData As BeamData.BeamDwgSet)
        MyData.WriteBeamBarDWG()
    End Sub
    ''' <summary>
    ''' Rebuilds the check states from the block text. Characters '3' to '9' map to indices 0 to 6,
    ''' 'A' maps to 7 and '1' maps to 8, and any other character is ignored. For example, "#1"
    ''' checks only index 8, and "35A" checks 0, 2 and 7. Repeated characters just set the same
    ''' check again.
    ''' </summary>
    Public Overrides Sub SetDataA()
        _checkList.Height = 160
        Dim myCChar As Char
        Dim myCstring As String = Me.GetBlockTextBox().Text
        Dim MyLen As Int16 = Len(myCstring)
        Dim I As Integer
        _checkList.ClearSelected()
        For I = 0 To _checkList.Items.Count - 1 : _checkList.SetItemChecked(I, False) : Next
        If MyLen = 0 Then
            Exit Sub
        Else

            ' Mid is 1-based, so the loop runs from 1 to the length.
            For I = 1 To MyLen
                myCChar = Mid(myCstring, I, 1)
                If myCChar = "3" Then _checkList.SetItemChecked(0, True)
                If myCChar = "4" Then _checkList.SetItemChecked(1, True)
                If myCChar = "5" Then _checkList.SetItemChecked(2, True)
                If myCChar = "6" Then _checkList.SetItemChecked(3, True)
                If myCChar = "7" Then _checkList.SetItemChecked(4, True)
                If myCChar = "8" Then _checkList.SetItemChecked(5, True)
                If myCChar = "9" Then _checkList.SetItemChecked(6, True)
                If myCChar = "A" Then _checkList.SetItemChecked(7, True)
                If myCChar = "1" Then _checkList.SetItemChecked(8, True)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Does the reverse of SetDataA, writing one character per checked index in ascending index
    ''' order. For example, checked indices 0 and 7 give "3A". The whole text is replaced, so
    ''' characters with no index, such as the '#' in "#1", are dropped.
    ''' </summary>
    Public Overrides Sub DataA_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        _checkList.Visible = False
        Dim I As Integer
        Dim ItmV As Integer
        Dim txtDatas As String = ""
        For I = 0 To _checkList.CheckedIndices.Count - 1
            ItmV = _checkList.CheckedIndices.Item(I)
            If ItmV = 0 Then txtDatas = txtDatas & "3"
            If ItmV = 1 Then txtDatas = txtDatas & "4"
            If ItmV = 2 Then txtDatas = txtDatas & "5"
            If ItmV = 3 Then txtDatas = txtDatas & "6"
            If ItmV = 4 Then txtDatas = txtDatas & "7"
            If ItmV = 5 Then txtDatas = txtDatas & "8"
            If ItmV = 6 Then txtDatas = txtDatas & "9"
            If ItmV = 7 Then txtDatas = txtDatas & "A"
            If ItmV = 8 Then txtDatas = txtDatas & "1"
        Next
        Me.GetBlockTextBox().Text = txtDatas

    End Sub
    ''' <summary>
    ''' The button stays disabled until UploadDataCallback turns it back on, or the file check fails. MsgFile tags this
    ''' request in the logs: month, day and 12-hour time plus a random number from 10000 to 99998,
    ''' for example "0315-021530" followed by "48213".
    ''' </summary>
    Public Overrides Sub Drwing1()
        Dim currentList As New List(Of Hashtable)
        GetDwgButton().Enabled = False
        SetControl()
        MsgFile = Date.Now.ToString("MMdd-hhmmss") & New Random().Next(10000, 99999)
        ' From here on, a statement that fails is skipped and the next one runs; statements above
        ' this line still raise errors.
        On Error Resume Next
        Dim MyDic As Hashtable
        MyDic = New Hashtable
        MyDic.Add("projectdir", _beamSize.BeamDir)
        MyDic.Add("beamtype", _beamSize.BeamID)
        MyDic.Add("serverid", HttpTool.serverid)
        MyDic.Add("drwpath", MsgFile)
        MyDic.Add("railway", _beamSize.RailWay)
        currentList.Add(MyDic)
        Dim SbItemJSON As String
        SbItemJSON = HttpTool.ListToJson(currentList)
        Dim ChkSerFile As New CheckSerFile(_beamSize, Msg, SbItemJSON)
        ' When the file check fails, nothing is sent and the timer is never started.
        If ChkSerFile.CheckFile = False Then GetDwgButton().Enabled = True : Exit Sub
        '与服务器交互，服务器完成计算
        Timer1.Start()
        ' The post runs asynchronously. The server's reply arrives in UploadDataCallback, which
        ' also stops the timer started above.
        Dim httpSender As New Http.HttpTool
        httpSender.Deleg = AddressOf Me.UploadDataCallback
        httpSender.PostSendAsync(serverURL & "/BeamBarCommand/", usridURL & keyname & "&curDicstr=" & SbItemJSON)
    End Sub


    Public Overrides Sub UploadDataCallback(ByVal sender As Object, ByVal e As System.Net.UploadDataCompletedEventArgs)
        Me.Timer1.Stop()
        Me.GetDwgButton().Enabled = True
        ' The reply text is treated as a server-side path to the generated drawing.
        Dim back As String = If(e.Error Is Nothing AndAlso Not e.Cancelled, System.Text.Encoding.UTF8.GetString(e.Result), "")
        If keyname = testuser Then Me.GetSaveButton().Enabled = False
        ' An empty reply, or one starting with errUstr, goes to the failure branch. Replies
        ' starting with errUstr also get a message that includes the server text.
        If back = "" Or back = vbNullString Or back = Nothing Or back.StartsWith(errUstr) Then
            If back.StartsWith(errUstr) Then
                Msg.AddMsg(Date.Now.ToString("(MM月dd日 HH:mm)") & back & "生成DWG文件失败，操作取消。", True)
            End If
            Msg.AddMsg(Date.Now.ToString("(MM月dd日 HH:mm)") & "生成DWG文件失败，操作取消。", True)
            ' Failures are logged with isNormal=0 and the MsgFile tag from Drwing1.
            PostSend(serverURL & "/SysLogs/", usridURL & keyname & "&isNormal=0&logStr=" & MsgFile)
        Else
            Msg.AddMsg(Date.Now.ToString("(MM月dd日 HH:mm)") & "生成DWG文件成功", True)
            Dim UserPath As String = InitUserPath.UserPath
            Dim DwgFileDir As String = InitUserPath.drawingpath
            If System.IO.Directory.Exists(DwgFileDir) = False Then
                System.IO.Directory.CreateDirectory(DwgFileDir)
            End If
            ' The file name is built from the local time, so at 14:30 on 15 March DwgGzPath is
            ' "<dir>\03151430钢筋加工图.dwg.down". The download target appends a further ".down", and
            ' SaveFile names that downloaded file.
            Dim DwgGzPath As String = DwgFileDir & "\" & Date.Now.ToString("MMddHHmm") & "钢筋加工图.dwg.down"
            HttpTool.downFile(back & ".down", DwgGzPath & ".down", False)
            Dim DwgPath As String = back & ".dwg"
            Dim DwgFileName As String = back
            ' Takes the third backslash-separated part of the reply; for "a\b\c.dwg" this gives
            ' "c.dwg".
            Dim DwgLocalFile As String = DwgFileDir & "\" & back.Split("\"c)(2)
            Dim FileNametxt As String = DwgFileDir & "\fp1.txt"
            Dim SaveFile As String = DwgGzPath & ".down"
            ' The downloaded archive holds that file: it is unpacked into DwgFileDir, where DwgLocalFile looks for it.
            DataDeCompress.UncompressFile(DwgFileDir, SaveFile, True)
            ' The compressed file is removed once it has been unpacked.
            System.IO.File.Delete(SaveFile)
            ' Two success entries record the reply path and its ".dwg" form. The third entry logs
            ' MsgFile with isNormal=1.
            HttpTool.PostSend(serverURL & "/SysLogs/" _
                              , usridURL & keyname & "&isNormal=1&logStr=" & DwgFileName)

            HttpTool.PostSend(serverURL & "/SysLogs/" _
                            , usridURL & keyname & "&isNormal=1&logStr=" & DwgPath)
            HttpTool.PostSend(serverURL & "/SysLogs/" _
                             , usridURL & keyname & "&isNormal=1&logStr=" & MsgFile)

            Msg.AddMsg(Date.Now.ToString("(MM月dd日 HH:mm)") & "生成DWG文件成功，准备为你打开CAD并显示构造图。", True)
            If DwgLocalFile = Nothing Or DwgLocalFile = "" Then Exit Sub
            ' The readable name is directory + beam ID + 钢筋加工图 + MMddHHmm + ".dwg". Copying and
            ' then deleting the source leaves a single file under this name.
            Dim DiwgfileName1 As String = DwgFileDir & "\" & _beamSize.BeamDir & "" & _beamSize.BeamID & "钢筋加工图" & Date.Now.ToString("MMddHHmm") & ".dwg"
            System.IO.File.Copy(DwgLocalFile, DiwgfileName1, True)
            System.IO.File.Delete(DwgLocalFile)
            ' Opens the renamed file through Apps so it appears in CAD.
            Dim drw As New Entity.Drawing(PanelForm, Nothing, False, False)
            drw.OpenDxfFile(DiwgfileName1)
        End If
    End Sub
End Class
