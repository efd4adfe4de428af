Imports System.ComponentModel
Imports System.IO
Imports Http
Imports Http.HttpTool
Imports System.Text
Imports Entity
Imports SystemData

''' <summary>
''' Lets the user edit scales, ranges, section-composition text and a grid of section positions, and
''' stores them through BeamData.BeamPreDwgSet for the current beam. On load the combo lists are
''' filled before the saved settings are applied, and four pop-up checked lists are built to edit
''' the composition text boxes. Drawing first saves the settings, then sends the beam identity as
''' JSON to the server asynchronously while a one-second timer polls for progress messages. The
''' completion callback stops the timer, downloads the result, moves the returned DXF into the
''' drawing folder under a beam-specific name and opens it on mShowPanel.
''' </summary>
Public Class 绘预应力图
    ''' <summary>
    ''' When True, Drwing returns at once and nothing is sent to the server.
    ''' </summary>
    Private mDataErr As Boolean
    Public Property DataErr() As Boolean
        Get
            Return mDataErr
        End Get
        Set(ByVal value As Boolean)
            mDataErr = value
        End Set
    End Property
    ''' <summary>
    ''' Beam identity whose BeamDir, BeamID and RailWay go into the request and into the saved DXF
    ''' file name.
    ''' </summary>
    Dim mBeam As DataIO.BeamSize
    Private mShowPanel As Panel
    ''' <summary>
    ''' Four pop-up lists, one per composition text box; each is matched to its box by its Name in
    ''' DataA_MouseLeave.
    ''' </summary>
    Private WithEvents CheckedListBox1 As CheckedListBox
    Private WithEvents CheckedListBox2 As CheckedListBox
    Private WithEvents CheckedListBox3 As CheckedListBox
    Private WithEvents CheckedListBox4 As CheckedListBox

    ''' <summary>
    ''' Embeds the form in FormPanel; messages and the opened drawing use MainPanel (as 绘箱梁构造图).
    ''' Show raises Load.
    ''' </summary>
    Public Sub New(ByVal BeamSize As DataIO.BeamSize, ByVal FormPanel As Panel, ByVal MainPanel As Panel)
        InitializeComponent()
        mBeam = BeamSize
        mShowPanel = MainPanel
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = FormBorderStyle.None
        FormPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub

    Private Sub 绘预应力图_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Column 1 takes the group box width less 90, never below 0; at the designed width of 434
        ' that gives 344.
        DataGridView1.Columns(1).Width = Math.Max(0, GroupBoxA.Width - 90)
        CheckedListBox1 = CreateCheckedListBox("CheckedListBox1")
        CheckedListBox2 = CreateCheckedListBox("CheckedListBox2")
        CheckedListBox3 = CreateCheckedListBox("CheckedListBox3")
        CheckedListBox4 = CreateCheckedListBox("CheckedListBox4")
        CheckedListBox1.Hide()
        CheckedListBox2.Hide()
        CheckedListBox3.Hide()
        CheckedListBox4.Hide()
        ' The combo items must exist before LoadSettings sets SelectedIndex, or the stored indexes
        ' would have no item to select.
        NewData()
        LoadSettings()
        ' This message object is replaced by a fresh one each time Drwing runs.
        mShowMsg = New FormSet.ShowMsg(mShowPanel, False, 11.0)
        mShowMsg.AddMsg("————<动态信息>————", False)
        mShowMsg.AddMsg("双击生成钢筋图", False)
        mShowMsg.AddMsg("————<程序说明>————", False)
        mShowMsg.AddMsg("1.剖面位置设定完成后,点击竖向绘图,程序", False)
        mShowMsg.AddMsg("自动生成预应力钢筋图,", False)
        mShowMsg.AddMsg("2.参数保存按钮可以保存本次设定,方便", False)
        ' The pop-up lists commit their checks back into the text box when the mouse leaves them,
        ' not when an item is clicked.
        AddHandler CheckedListBox1.MouseLeave, New System.EventHandler(AddressOf DataA_MouseLeave)
        AddHandler CheckedListBox2.MouseLeave, New System.EventHandler(AddressOf DataA_MouseLeave)
        AddHandler CheckedListBox3.MouseLeave, New System.EventHandler(AddressOf DataA_MouseLeave)
        AddHandler CheckedListBox4.MouseLeave, New System.EventHandler(AddressOf DataA_MouseLeave)
        AddHandler Me.GroupBoxA.SizeChanged, New EventHandler(AddressOf GroupBoxA_SizeChanged)
        GetForm1()
    End Sub

    Private Function CreateCheckedListBox(ByVal name As String) As CheckedListBox
        ' Item order is fixed: index 0, 1 and 2 are the ones ShowCheckList checks for each
        ' matching character.
        Dim items As String() = {"上", "下", "塔"}
        Dim box As New CheckedListBox
        box.FormattingEnabled = True
        ' Parenting to GroupBoxA puts the list in the same coordinate space as the text boxes it
        ' is placed under.
        box.Parent = GroupBoxA
        box.Items.AddRange(items)
        box.Location = New System.Drawing.Point(151, 112)
        box.Name = name
        box.Size = New Size(120, 68)
        box.CheckOnClick = True
        box.Height = 56
        box.ScrollAlwaysVisible = False
        Return box
    End Function

    Private Sub GroupBoxA_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        DataGridView1.Columns(1).Width = Math.Max(0, GroupBoxA.Width - 90)
    End Sub

    ''' <summary>
    ''' Item positions here are the index values that LoadSettings and SaveData read and write
    ''' through SelectedIndex.
    ''' </summary>
    Public Sub NewData()
        ComboBoxR1.Items.Clear()
        ComboBoxR1.Items.Add("上部结构")
        ComboBoxR1.Items.Add("下部结构")
        ComboBoxR2.Items.Clear()
        ComboBoxR2.Items.Add("横梁以上")
        ComboBoxR2.Items.Add("横梁以下")
        ComboBoxR3.Items.Clear()
        ComboBoxR3.Items.Add("横梁以上")
        ComboBoxR3.Items.Add("横梁以下")
        ComboBoxR4.Items.Clear()
        ComboBoxR4.Items.Add("横梁以上")
        ComboBoxR4.Items.Add("横梁以下")
        ComboBoxSec.Items.Clear()
        ComboBoxSec.Items.Add("纵向")
    End Sub

    Private Sub LoadSettings()
        ' A failure in Input or an out-of-range SelectedIndex is skipped and the next line runs,
        ' so the defaults below are still applied.
        On Error Resume Next
        Dim preDwgSet =
        New BeamData.BeamPreDwgSet(mBeam)
        preDwgSet.Input()

        With preDwgSet
            ComboBoxR1.SelectedIndex = .VerticalRange
            ComboBoxR2.SelectedIndex = .TopRange
            ComboBoxR3.SelectedIndex = .BottomRange
            ComboBoxR4.SelectedIndex = .DetailRange
            ComboBoxSec.SelectedIndex = .SecRange
            TextBoxS1.Text = .VerticalBounchType
            TextBoxS2.Text = .TopBounchType
            TextBoxS3.Text = .BottomBounchType
            TextBoxS4.Text = .DetailBounchType
            ScaleV.Text = .VerticalScaleK
            ScaleP.Text = .PlaneScaleK
            ScaleS.Text = .SectionScaleK
        End With
        If TextBoxS1.Text = "" Then
            TextBoxS1.Text = "普通钢筋+预应力+混凝土"
        End If
        If TextBoxS2.Text = "" Then
            TextBoxS2.Text = "普通钢筋+混凝土"
        End If
        If TextBoxS3.Text = "" Then
            TextBoxS3.Text = "普通钢筋+混凝土"
        End If
        If TextBoxS4.Text = "" Then
            TextBoxS4.Text = "普通钢筋+混凝土"
        End If
        ' A blank or zero scale is shown as 25.
        If ScaleV.Text = "" Or ScaleV.Text = "0" Then
            ScaleV.Text = "25"
        End If
        If ScaleP.Text = "" Or ScaleP.Text = "0" Then
            ScaleP.Text = "25"
        End If
        If ScaleS.Text = "" Or ScaleS.Text = "0" Then
            ScaleS.Text = "25"
        End If

        ' Fills the section position grid from the stored list; GetSecLocation in SaveData reads
        ' it back.
        DataIO.SecSite.ShowSecLocation(preDwgSet.SecLocation, DataGridView1)
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSave.Click
        Try
            SaveData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SaveData()

        Dim preDwgSet =
            New BeamData.BeamPreDwgSet(mBeam)
        On Error Resume Next
        ' Text that is not a number fails conversion, the error is skipped, the variable keeps 0,
        ' and the check below then turns it into 100.
        Dim dxtext As Integer = ScaleV.Text
        Dim kdtext As Integer = ScaleP.Text
        Dim jctext As Integer = ScaleS.Text
        Dim pdtext As Integer
        Dim bbtext As Integer

        ' Any scale below 5 is saved as 100; for example, 3 becomes 100 while 5 is kept.
        If dxtext < 5 Then
            dxtext = 100
        End If
        If kdtext < 5 Then
            kdtext = 100
        End If
        If pdtext < 5 Then
            pdtext = 100
        End If

        If bbtext < 5 Then
            bbtext = 100
        End If
        If jctext < 5 Then
            jctext = 100
        End If

        With preDwgSet
            ' An unselected combo gives SelectedIndex -1, which is stored as it stands.
            .VerticalRange = ComboBoxR1.SelectedIndex
            .TopRange = ComboBoxR2.SelectedIndex
            .BottomRange = ComboBoxR3.SelectedIndex
            .DetailRange = ComboBoxR4.SelectedIndex
            .SecRange = ComboBoxSec.SelectedIndex
            .VerticalBounchType = TextBoxS1.Text
            .TopBounchType = TextBoxS2.Text
            .BottomBounchType = TextBoxS3.Text
            .DetailBounchType = TextBoxS4.Text
            .VerticalScaleK = dxtext
            .PlaneScaleK = kdtext
            .SectionScaleK = jctext

        End With
        preDwgSet.SecLocation =
            DataIO.SecSite.GetSecLocation(DataGridView1)
        ' Write is called last, after every field and the section list have been copied from the
        ' form.
        On Error GoTo 0
        preDwgSet.Write()
    End Sub

    Dim mTextBoxIndex As Integer
    ''' <summary>
    ''' Set to 1 through 4 by the matching text box click handler.
    ''' </summary>
    Public Property TextBoxIndex() As Integer
        Get
            Return mTextBoxIndex
        End Get
        Set(ByVal value As Integer)
            mTextBoxIndex = value
        End Set
    End Property
    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClose.Click
        ' Disposing closes the form and releases its controls, including the pop-up lists parented
        ' to GroupBoxA.
        Me.Dispose()
    End Sub

    Private Sub TextBoxS1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxS1.MouseClick
        TextBoxIndex = 1
        ShowCheckList(TextBoxS1, CheckedListBox1)
    End Sub

    Private Sub TextBoxS2_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxS2.MouseClick
        TextBoxIndex = 2
        ShowCheckList(TextBoxS2, CheckedListBox2)
    End Sub

    Private Sub TextBoxS3_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxS3.MouseClick
        TextBoxIndex = 3
        ShowCheckList(TextBoxS3, CheckedListBox3)
    End Sub

    Private Sub TextBoxS4_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxS4.MouseClick
        TextBoxIndex = 4
        ShowCheckList(TextBoxS4, CheckedListBox4)
    End Sub
    Private Sub ShowCheckList(ByVal box As TextBox, ByVal list As CheckedListBox)
        With list
            .Show()
            .ClearSelected()
            .BringToFront()
            ' Placed relative to the clicked text box and given the same width, so each list
            ' appears near its own row.
            .Left = box.Left + 5
            .Top = box.Top + 60
            .Width = box.Width
        End With
        Dim boxText As String
        boxText = box.Text
        Dim length As Int16
        Dim ch As Char
        Dim i As Integer
        length = Len(boxText)
        With list
            ' Checks set on an earlier showing are cleared, so the list follows the box text.
            .ClearSelected()
            For i = 0 To .Items.Count - 1
                .SetItemChecked(i, False)
            Next
            If length = 0 Then
            Else
                ' Each character is tested on its own, so "上塔" checks items 0 and 2; the default
                ' text "普通钢筋+混凝土" holds none of the three characters and checks nothing.
                For i = 1 To length
                    ch = Mid(boxText, i, 1)
                    If ch = "上" Then
                        .SetItemChecked(0, True)
                    End If
                    If ch = "下" Then
                        .SetItemChecked(1, True)
                    End If
                    If ch = "塔" Then
                        .SetItemChecked(2, True)
                    End If
                Next
            End If
        End With
    End Sub

    Public Overridable Sub DataA_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim checkText As String = ""
        Dim index As Integer
        Dim state As Integer
        ' sender is late-bound, so the list's Items, GetItemChecked and Name are resolved at run
        ' time.
        Dim lastIndex As Integer = sender.Items.Count - 1
        For index = 0 To lastIndex
            If sender.getitemchecked(index) Then
                state = index
            Else
                state = -1
            End If
            If state = 0 Then
                checkText = checkText + "上"
            End If
            If state = 1 Then
                checkText = checkText + "下"
            End If
            If state = 2 Then
                checkText = checkText + "塔"
            End If
        Next
        Dim listName As String = sender.Name()
        ' Only the list whose Name matches gets its text written back and is hidden; any other
        ' sender is ignored.
        Select Case listName
            Case "CheckedListBox1"
                TextBoxS1.Text = checkText
                CheckedListBox1.Hide()
            Case "CheckedListBox2"
                TextBoxS2.Text = checkText
                CheckedListBox2.Hide()
            Case "CheckedListBox3"
                TextBoxS3.Text = checkText
                CheckedListBox3.Hide()
            Case "CheckedListBox4"
                TextBoxS4.Text = checkText
                CheckedListBox4.Hide()
        End Select
    End Sub

    Private Sub ButtonVerticalDrawing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonVerticalDrawing.Click
        ' Saving first means the stored settings match what is on screen when the server is asked
        ' for the drawing.
        Try
            SaveData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        FormSet.FormMethod.Clear(mShowPanel)
        Drwing()
    End Sub

    Public Sub GetForm1()

        Dim richText As New RichTextBox
        Dim menuStrip = New System.Windows.Forms.ContextMenuStrip
        Me.DataGridView1.ContextMenuStrip = menuStrip
        ' Binds a context menu and editor to the section grid.
        Dim editor = New EditDataGridView(menuStrip, richText)
        Dim toolTip As New System.Windows.Forms.ToolTip
        With toolTip
            .AutoPopDelay = 5000
            .InitialDelay = 1000
            .ReshowDelay = 100
            .ShowAlways = True
            .SetToolTip(ScaleV, "出图时以每米的钢筋数量来标注，1:25表示在图纸上1厘米代表25厘米")
            .SetToolTip(ScaleP, "出图时以每米的钢筋数量来标注，1:25表示在图纸上1厘米代表25厘米")
            .SetToolTip(ScaleS, "出图时以每米的钢筋数量来标注，1:25表示在图纸上1厘米代表25厘米")
        End With
    End Sub

    Public Sub Timer1_Tick(sender As Object, e As EventArgs)

        ' Each tick asks GetMsg.ashx for the progress text recorded under MsgFile and shows it.
        Dim message As String = PostSend(WebServer + "GetMsg.ashx", "keyname=" + keyname + "&UploadDataFileName=" + MsgFile)
        mShowMsg.ShowMsg(message, True)
    End Sub
    Public MsgFile As String
    Public Timer1 As System.Windows.Forms.Timer

    Public Sub SetControl()
        ' A new timer is built on every Drwing call; it must exist before Drwing starts it and
        ' UploadDataCallback stops it.
        Timer1 = New System.Windows.Forms.Timer()
        Timer1.Interval = 1000
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
    End Sub

    Dim mShowMsg As FormSet.ShowMsg
    Public Overridable Sub Drwing()

        If DataErr Then
            Return
        End If
        Dim json As String
        mShowMsg = New FormSet.ShowMsg(mShowPanel, False, 11.0)
        mShowMsg.Clear()
        SetControl()
        ' Disabled here and enabled again in UploadDataCallback, so one request runs at a time.
        ButtonVerticalDrawing.Enabled = False
        Dim rd As Object = New Random()
        ' A 14-digit timestamp followed by a random number from 10000 to 99998, since the upper
        ' bound of Next is excluded; this name links the poll, status and follow-up requests to
        ' this run.
        MsgFile = Date.Now.ToString("yyyyMMddHHmmss") & rd.Next(10000, 99999)
        On Error Resume Next
        Dim checker As CheckSerFile
        Dim dataList As List(Of Hashtable) = New List(Of Hashtable)
        Dim ht As Hashtable = New Hashtable()

        ht.Add("BeamDir", mBeam.BeamDir)
        ht.Add("BeamID", mBeam.BeamID)
        ht.Add("serverid", serverid)
        ht.Add("msgfile", MsgFile)
        ht.Add("RailWay", mBeam.RailWay)

        ' The single table is wrapped in a list before conversion, so the JSON holds a one-element
        ' array.
        dataList.Add(ht)
        json = ListToJson(dataList)
        checker = New CheckSerFile(mBeam, mShowMsg, json)

        ' When the check fails the method returns before the timer starts and before anything is
        ' posted.
        If checker.CheckFile() = False Then
            ButtonVerticalDrawing.Enabled = True
            Return
        End If

        Timer1.Start()

        Dim tool As New HttpTool()
        ' The callback runs when the asynchronous upload completes.
        tool.Deleg = AddressOf UploadDataCallback

        tool.PostSendAsync(WebServer + "BeamTop.ashx", "keyname=" + keyname + "&SecData=" + json)

    End Sub

    Public Overridable Sub UploadDataCallback(
                ByVal sender As Object,
                ByVal e As System.Net.UploadDataCompletedEventArgs)

        Timer1.Stop()
        ButtonVerticalDrawing.Enabled = True
        If e.Error IsNot Nothing Then
            mShowMsg.AddMsg(Date.Now.ToString("HH:mm:ss") + e.Error.Message, True)
            Return
        End If
        Dim result As String
        ' The server reply is read as UTF-8 text and used both as a status marker and as a remote
        ' path.
        result = System.Text.Encoding.UTF8.GetString(e.Result)

        If keyname = testuser Then
            ButtonSave.Enabled = False
        End If

        ' Empty replies and the listed marker values mean no drawing is ready: a message is shown
        ' and UpDataStatus.ashx is told for this MsgFile.
        If result = "" Or result = "HKCXltNsyL8" Or result = Nothing Or result.StartsWith("gn6puGEwtA====") Or result.StartsWith("g+uLs7R2rA==") Then
            If result.StartsWith("gn6puGEwtA==") Then
                mShowMsg.AddMsg(Date.Now.ToString("HH:mm:ss") + result + "<br>", True)
            End If
            mShowMsg.AddMsg(Date.Now.ToString("HH:mm:ss") + "暂时没有资料！", True)
            PostSend(WebServer + "UpDataStatus.ashx", "keyname=" + keyname + "&msgFile=" + MsgFile)
        Else
            mShowMsg.AddMsg(Date.Now.ToString("HH:mm:ss") + "正在下载资料，请稍候！", True)
            Dim userPath As String
            userPath = InitUserPath.UserPath
            Dim drawingPath As String
            drawingPath = InitUserPath.drawingpath
            If Not System.IO.Directory.Exists(drawingPath) Then
                System.IO.Directory.CreateDirectory(drawingPath)
            End If

            Dim localFile As String
            ' The local archive name uses the time to the second, so two downloads in the same
            ' second share a name.
            localFile = drawingPath + "\" + Date.Now.ToString("yyyyMMddHHmmss") + ".rar"
            downFile(result + ".rar", localFile, False)
            Dim dxfName As String
            dxfName = (result & ".dxf")
            Dim remoteName As String
            remoteName = (result)
            Dim sourceFile As String
            ' Takes the third backslash-separated segment of the reply as the file name inside the
            ' drawing folder.
            sourceFile = (drawingPath & "\" & result.Split("\")(2))
            ' GetFullPath resolves ".." first, so a segment of ".." points at the parent folder,
            ' fails the prefix test and clears sourceFile.
            If Not IsInsideFolder(drawingPath, sourceFile) Then
                sourceFile = ""
            End If
            Dim targetPath As String
            targetPath = drawingPath + "\finsh.txt"
            Dim archiveFile As String
            archiveFile = localFile
            DataDeCompress.UncompressFile(targetPath, archiveFile, True)
            System.IO.File.Delete(archiveFile)
            ' Three follow-up posts tell the server, in turn, about the remote path, the DXF name
            ' and the message file.
            PostSend(WebServer + "SendNextMsg.ashx", "msgfile1=movetop&keyname=" + keyname + "&datapath=" + remoteName)
            PostSend(WebServer + "SendNextMsg.ashx", "msgfile1=top&keyname=" + keyname + "&datapath=" + dxfName)
            PostSend(WebServer + "SendNextMsg.ashx", "msgfile1=qitafile&keyname=" + keyname + "&datapath=" + MsgFile)
            mShowMsg.AddMsg(Date.Now.ToString("HH:mm:ss") + "资料下载完毕！", True)

            ' With no usable source file the download messages still appear but no drawing is
            ' opened.
            If sourceFile = Nothing Or sourceFile = "" Then
                Return
            End If

            Dim drawing As Entity.Drawing
            Dim dxfFile As String

            ' The new name adds BeamDir, BeamID and a day-to-second stamp, so drawings of
            ' different beams do not collide.
            dxfFile = drawingPath + "\BeamDwg_" + mBeam.BeamDir + "_" + mBeam.BeamID + "_" + Date.Now.ToString("ddHHmmss") + ".dxf"
            ' Copy then Delete moves the file; Copy fails if the target name already exists.
            System.IO.File.Copy(sourceFile,
                       dxfFile)
            System.IO.File.Delete(sourceFile)

            drawing = New Entity.Drawing(mShowPanel, Nothing, False, False)
            drawing.OpenDxfFile(dxfFile)
        End If

    End Sub

    Private Function IsInsideFolder(ByVal folder As String, ByVal file As String) As Boolean
        Try
            ' A separator is appended to the base so that a file under a sibling such as "C:\d2"
            ' does not match the base "C:\d".
            Dim baseFull As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fileFull As String = Path.GetFullPath(file)
            Return fileFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any path that GetFullPath cannot resolve is treated as outside the folder.
            Return False
        End Try
    End Function
End Class
