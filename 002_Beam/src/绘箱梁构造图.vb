''' <summary>
''' Lets the user edit one beam's drawing settings and asks the server to draw them. The form runs
''' embedded inside a host panel, not as its own window.
''' </summary>
Public Class 绘箱梁构造图

    ''' <summary>
    ''' Identifies the beam. BeamDir, BeamID and RailWay go into the title and the draw request, and
    ''' the whole object is passed to BeamDwgSet to load and save the settings.
    ''' </summary>
    Friend _beamSize As DataIO.BeamSize
    ''' <summary>
    ''' Holds the MainPanel argument, not the panel that hosts the form. Progress messages, clearing
    ''' and the opened drawing all go to this panel.
    ''' </summary>
    Friend PanelForm As Panel
    Dim BeamDir As String
    Const Msg1 As Integer = 5
    ''' <summary>
    ''' Floating picker built in GetForm. Its six items map in order to the circled digits ① to ⑥
    ''' that are kept in TextBoxBlock.
    ''' </summary>
    Friend _checkList As CheckedListBox


    ''' <summary>
    ''' TopLevel must be False before a form can be added to another control's Controls. Show raises
    ''' Load, so GetForm and ShowText run inside this constructor, after _beamSize has been set.
    ''' </summary>
    Public Sub New(ByVal BeamSize As DataIO.BeamSize, ByVal FormPanel As Panel, ByVal MainPanel As Panel)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._beamSize = BeamSize
        Me.PanelForm = MainPanel

        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = FormBorderStyle.None
        FormPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub

    Private Sub 绘箱梁构造图_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.GetForm()
        '顺序不能错   显示信息在最后 
        Me.ShowText()
    End Sub

    Public Overridable Sub ShowText()
        Me.GroupBox1.Text = "参数设置(" & Me._beamSize.BeamDir & "," & Me._beamSize.BeamID & ")"
    End Sub

    ''' <summary>
    ''' Returns a new six-element array on each call. Its order fixes which circled digit each item
    ''' stands for in SetDataA and DataA_MouseLeave, so reordering it changes what a saved block
    ''' string means.
    ''' </summary>
    Public Overridable ReadOnly Property DwgItem() As String()
        Get
            Dim mData As String() = New String(5) {"截面方向尺寸", "截面中与桥中心线对齐尺寸", "纵向主筋半径", "分段中心线尺寸", "桥中心线尺寸", "连接钢筋尺寸"}
            Return mData
        End Get
    End Property

#Region "  信息载入 "

    ''' <summary>
    ''' Fills the choice lists and selects index 0 in each before ShowData runs, so every combo has
    ''' a valid selection even if loading fails partway. Handlers are wired and getForm1 runs only
    ''' after the data has been shown.
    ''' </summary>
    Public Overridable Sub GetForm()
        '--------------------------
        Me._checkList = New CheckedListBox()
        Me._checkList.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._checkList.FormattingEnabled = True
        Me._checkList.Parent = Me.GroupBox1
        Dim Str1() As String = Me.DwgItem
        Me._checkList.Items.AddRange(Str1)
        ' This is only the starting place; each click on TextBoxBlock moves and resizes the list.
        Me._checkList.Location = New System.Drawing.Point(151, 112)
        Me._checkList.Name = "CheckedListBox1"
        Me._checkList.Size = New System.Drawing.Size(120, 68)
        Me._checkList.TabIndex = 0
        Me._checkList.CheckOnClick = True
        '---
        Me.ComboBoxLayout.Items.Clear()
        Me.ComboBoxLayout.Items.Add("跟随计算值")
        Me.ComboBoxV1.Items.Clear()
        Me.ComboBoxV1.Items.Add("自动")
        Me.ComboBoxV1.Items.Add("全部纵向范围")
        Me.ComboBoxV1.Items.Add("指定跨")
        Me.ComboBoxV1.Items.Add("按分段")
        Me.ComboBoxP1.Items.Clear()
        Me.ComboBoxP1.Items.Add("顶部钢筋;::左右错开")
        Me.ComboBoxP1.Items.Add("底部钢筋;::")
        Me.ComboBoxP1.Items.Add("顶底钢筋;对称布置::")
        Me.ComboBoxP1.Items.Add("顶底钢筋;独立布置::")

        '------------
        Me.ComboBoxSec.Items.Add("截面信息;::")
        Me.ComboBoxSec.Items.Add("截面形状及变化;::")
        Me.ComboBoxSec.Items.Add("主筋及箍筋信息;;")
        '----------------------------
        Me.ComboBoxLayout.SelectedIndex = 0
        ' Setting this index raises SelectedIndexChanged, which collapses the segment row unless
        ' "按分段" is chosen.
        Me.ComboBoxV1.SelectedIndex = 0
        Me.ComboBoxP1.SelectedIndex = 0
        Me.ComboBoxSec.SelectedIndex = 0
        Call ShowData()

        ' Example: a group box 516 wide gives a column 426 wide. Math.Max keeps the width from
        ' going negative when the box is narrower than 90.
        Me.DataGridView1.Columns(1).Width = Math.Max(0, Me.GroupBoxA.Width - 90)

        AddHandler Me._checkList.MouseLeave, AddressOf Me.DataA_MouseLeave
        AddHandler Me.GroupBoxA.SizeChanged, AddressOf Me.FormSizeChanged

        Me.getForm1()
    End Sub

    Private Sub FormSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DataGridView1.Columns(1).Width = Math.Max(0, Me.GroupBoxA.Width - 90)
    End Sub

    ''' <summary>
    ''' Resets the combos to index 0 first, because On Error Resume Next skips any failing
    ''' statement. A stored range that fails to apply therefore leaves the first item selected.
    ''' </summary>
    Public Sub ShowData()
        On Error Resume Next
        Me.ComboBoxV1.SelectedIndex = 0
        Me.ComboBoxP1.SelectedIndex = 0
        Me.ComboBoxSec.SelectedIndex = 0
        Dim MyData As New BeamData.BeamDwgSet(Me._beamSize)
        Me.Input(MyData)
        '
        Me.ScaleV.Text = CStr(MyData.VerticalScaleK)
        Me.ScaleP.Text = CStr(MyData.PlaneScaleK)
        Me.ScaleS.Text = CStr(MyData.SectionScaleK)
        Me.TextBoxBlock.Text = MyData.DrawingBlockString
        Me.TextBoxSegment.Text = MyData.SegmentString

        ' A stored enum value outside the combo's item count raises an error here, so that line is
        ' skipped.
        Me.ComboBoxV1.SelectedIndex = CInt(MyData.DwgVRange)
        Me.ComboBoxP1.SelectedIndex = CInt(MyData.DwgPRange)
        Me.ComboBoxSec.SelectedIndex = CInt(MyData.DwgSecRange)

        DataIO.SecSite.ShowSecLocation(MyData.SecLocation, Me.DataGridView1)
        Me.SetData()
    End Sub

    ''' <summary>
    ''' Replaces empty or zero-scale values with defaults; for example, "1:0.0" becomes "1:10.0".
    ''' </summary>
    Friend Overridable Sub SetData()
        '-----------------------------
        If Me.TextBoxBlock.Text = "" Then Me.TextBoxBlock.Text = "梁构造详图("
        If Me.ScaleV.Text = "1:0.0" Then Me.ScaleV.Text = "1:10.0"
        If Me.ScaleP.Text = "1:0.0" Then Me.ScaleP.Text = "1:10.0"
        If Me.ScaleS.Text = "1:0.0" Then Me.ScaleS.Text = "1:10.0"
        '-----------------------------
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Call Save()
    End Sub

    ''' <summary>
    ''' Builds a fresh BeamDwgSet and overwrites it from the controls. Under On Error Resume Next, a
    ''' scale text that CDbl cannot convert leaves that field as the constructor set it, and saving
    ''' still goes on.
    ''' </summary>
    Sub Save()
        On Error Resume Next
        Dim MyData As New BeamData.BeamDwgSet(Me._beamSize)
        With MyData
            .VerticalScaleK = CDbl(Me.ScaleV.Text)
            .PlaneScaleK = CDbl(Me.ScaleP.Text)
            .SectionScaleK = CDbl(Me.ScaleS.Text)
            .DrawingBlockString = Me.TextBoxBlock.Text
            .DwgVRange = CType(Me.ComboBoxV1.SelectedIndex, BeamData.DrawingVerticalRange)
            .DwgPRange = CType(Me.ComboBoxP1.SelectedIndex, BeamData.DrawingPlanePart)
            .DwgSecRange = CType(Me.ComboBoxSec.SelectedIndex, BeamData.DrawingSecPart)
            .SegmentString = Me.TextBoxSegment.Text
            ' True only when the vertical range is the first item, "自动".
            .AutoLayout = Me.ComboBoxV1.SelectedIndex = 0
        End With
        MyData.SecLocation = DataIO.SecSite.GetSecLocation(Me.DataGridView1)
        Me.Write(MyData)
        '------------
    End Sub

    ''' <summary>
    ''' Overridable hooks, so a derived form can load or store the settings some other way.
    ''' </summary>
    Public Overridable Sub Input(ByRef MyData As BeamData.BeamDwgSet)
        MyData.InputBeamDWG()
    End Sub

    Public Overridable Sub Write(ByVal MyData As BeamData.BeamDwgSet)
        MyData.WriteBeamDWG()
    End Sub

#End Region


    Private Sub ComboBoxV1_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxV1.SelectedIndexChanged
        Call ComboBoxV1_SelectedIndexChanged()
    End Sub

    ''' <summary>
    ''' Row 4 of TableLayout0 holds the segment row. It shows at 24 pixels only for "按分段" and
    ''' otherwise collapses to 0. The test compares the item's text, so it depends on that exact
    ''' item text.
    ''' </summary>
    Private Sub ComboBoxV1_SelectedIndexChanged()
        If Me.ComboBoxV1.Text = "按分段" Then
            Me.TableLayout0.RowStyles(4).Height = 24
        Else
            Me.TableLayout0.RowStyles(4).Height = 0
        End If
    End Sub

    ''' <summary>
    ''' The list is positioned in GroupBox1 coordinates. TextBoxBlock's Top is 0 inside
    ''' TableLayoutB, which sits at 43 inside TableLayout0, which sits at 17, so adding 60 reaches
    ''' the text box's row.
    ''' </summary>
    Private Sub MyOpenDataGridViewModify(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBlock.Click
        On Error Resume Next
        '----------------------------
        Me._checkList.Visible = True
        Me._checkList.BringToFront()
        Me._checkList.Left = Me.TextBoxBlock.Left + 5
        Me._checkList.Top = Me.TextBoxBlock.Top + 60
        Me._checkList.Width = Me.TextBoxBlock.Width
        Me.SetDataA()
        '----------------------------
    End Sub

    ''' <summary>
    ''' Checks one item for each circled digit found, scanning the text one character at a time with
    ''' 1-based Mid. Other characters are ignored; for example, "①③" checks items 0 and 2.
    ''' </summary>
    Public Overridable Sub SetDataA()
        Me._checkList.Height = 110
        Dim Tmpg As String = Me.TextBoxBlock.Text
        Dim l As Short
        Dim tmpTx As Char, i As Integer
        l = Len(Tmpg)
        Me._checkList.ClearSelected()
        For i = 0 To Me._checkList.Items.Count - 1
            Me._checkList.SetItemChecked(i, False)
        Next
        If l = 0 Then Exit Sub
        For i = 1 To l
            tmpTx = Mid(Tmpg, i, 1)
            If tmpTx = "①" Then Me._checkList.SetItemChecked(0, True)
            If tmpTx = "②" Then Me._checkList.SetItemChecked(1, True)
            If tmpTx = "③" Then Me._checkList.SetItemChecked(2, True)
            If tmpTx = "④" Then Me._checkList.SetItemChecked(3, True)
            If tmpTx = "⑤" Then Me._checkList.SetItemChecked(4, True)
            If tmpTx = "⑥" Then Me._checkList.SetItemChecked(5, True)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the whole text from the checked indices in ascending order, so any other text in
    ''' the box is dropped. For example, checked items 1 and 4 give "②⑤".
    ''' </summary>
    Public Overridable Sub DataA_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        '-------------------------------------------------
        Me._checkList.Visible = False
        Dim tmpG As String = ""
        Dim i As Integer, a As Integer
        For i = 0 To Me._checkList.CheckedIndices.Count - 1
            a = Me._checkList.CheckedIndices(i)
            If a = 0 Then tmpG = tmpG & "①"
            If a = 1 Then tmpG = tmpG & "②"
            If a = 2 Then tmpG = tmpG & "③"
            If a = 3 Then tmpG = tmpG & "④"
            If a = 4 Then tmpG = tmpG & "⑤"
            If a = 5 Then tmpG = tmpG & "⑥"
        Next
        Me.TextBoxBlock.Text = tmpG
    End Sub

    ''' <summary>
    ''' The request built in Drwing1 carries only the beam's identifying keys, not the edited
    ''' values, so the settings are saved before drawing starts.
    ''' </summary>
    Private Sub ButtonDwg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDwg.Click
        Call Save()
        Call FormSet.FormMethod.Clear(Me.PanelForm)
        Call Drwing1()
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        Me.Dispose()
    End Sub


    Private Sub GetCommandPath()

    End Sub

    ''' <summary>
    ''' Gives the grid a new context menu and passes it, with a RichTextBox, to EditDataGridView.
    ''' The tooltips state that each scale must be greater than 0.
    ''' </summary>
    Sub getForm1()
        Dim Drg As New RichTextBox, c1 As New ContextMenuStrip
        Me.DataGridView1.ContextMenuStrip = c1
        Dim DDD1 As New SystemData.EditDataGridView(c1, Drg)
        Dim ToolTip1 As New ToolTip
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 1000
        ToolTip1.ReshowDelay = 100

        ToolTip1.ShowAlways = True
        ToolTip1.SetToolTip(Me.ScaleV, "V表示垂直方向比例、要求大于0、")
        ToolTip1.SetToolTip(Me.ScaleP, "P表示平面比例、要求大于0、一般为1：10")
        ToolTip1.SetToolTip(Me.ScaleS, "S表示断面比例、要求大于0、一般为1：10")
    End Sub

#Region "********************************* "
    ''' <summary>
    ''' Runs every 1000 ms while a draw request is pending. It fetches the server's progress text
    ''' for MsgFile and shows it in Msg.
    ''' </summary>
    Public Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim StrTmp As String = Http.HttpTool.PostSend("Get_Timer_Text", "keyname=" + Http.HttpTool.keyname + "&MsgFile=" + Me.MsgFile)
        Me.Msg.ShowMsg(StrTmp, True)
    End Sub

    ''' <summary>
    ''' Key for this run's progress messages. Drwing1 sets it and sends it with the request, and the
    ''' callback asks the server to remove it.
    ''' </summary>
    Public MsgFile As String
    Public Timer1 As Timer
    Public Msg As FormSet.ShowMsg
    ''' <summary>
    ''' Creates a new message view and timer for each drawing run.
    ''' </summary>
    Sub SetControl()
        Msg = New FormSet.ShowMsg(Me.PanelForm, True, 11)
        Msg.MaxLineCount = 30
        Timer1 = New Timer With {.Interval = 1000}
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
    End Sub

    ''' <summary>
    ''' MsgFile is a 14-digit timestamp followed by Random.Next(10000, 99999), which always has five
    ''' digits, giving 19 characters.
    ''' </summary>
    Public Overridable Sub Drwing1()

        Me.ButtonDwg.Enabled = False
        Call SetControl()
        Dim MyRandom As Object = New Random
        MsgFile = Date.Now.ToString("yyyyMMddHHmmss") & MyRandom.Next(10000, 99999)
        On Error Resume Next
        '-----------------------------
        Dim mKey1 As Collections.Hashtable
        Dim aJson As Collections.Generic.List(Of Collections.Hashtable)
        aJson = New Collections.Generic.List(Of Collections.Hashtable)

        ' The JSON is a one-element list holding a single table of the beam keys, the server id
        ' and MsgFile.
        mKey1 = New Collections.Hashtable
        mKey1.Add("BeamDir", Me._beamSize.BeamDir)
        mKey1.Add("BeamID", Me._beamSize.BeamID)
        mKey1.Add("serverid", Http.HttpTool.serverid)
        mKey1.Add("MsgFile", MsgFile)
        mKey1.Add("RailWay", Me._beamSize.RailWay)
        aJson.Add(mKey1)
        Dim StrJson As String = Http.HttpTool.ListToJson(aJson)

        Dim mCheck As New CheckSerFile(Me._beamSize, Msg, StrJson)
        ' Returns before the timer starts if the check fails, so no polling begins.
        If Not mCheck.CheckFile() Then
            Me.ButtonDwg.Enabled = True
            Exit Sub
        End If

        ' Polling runs only while the request is in flight; UploadDataCallback stops it.
        Timer1.Start()
        Dim mHttpTool As New Http.HttpTool
        ' Deleg is set before the send so that completion reaches UploadDataCallback.
        mHttpTool.Deleg = AddressOf UploadDataCallback
        mHttpTool.PostSendAsync("Draw_Reinforced_Concrete_Beam_Cross_Section", "keyname=" & Http.HttpTool.keyname & "&PostString=" & StrJson)
        '-----------------------------
    End Sub

    ''' <summary>
    ''' Stops polling and re-enables drawing first. An empty or marker reply ends the run after
    ''' removing the progress key. Otherwise the method downloads and uncompresses the file, tells
    ''' the server to load the results, and moves the server-named file into the drawing folder
    ''' before opening it.
    ''' </summary>
    Public Overridable Sub UploadDataCallback(ByVal sender As System.Object, ByVal e As System.Net.UploadDataCompletedEventArgs)
        Timer1.Stop()
        Me.ButtonDwg.Enabled = True
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            Msg.AddMsg(Date.Now.ToString("yyyy年MM月dd日 HH时mm分ss秒") & "绘图请求失败", True)
            Exit Sub
        End If
        Dim Result1 As String = System.Text.Encoding.UTF8.GetString(e.Result)
        ' The test user loses saving after any draw.
        If Http.HttpTool.keyname = Http.HttpTool.testuser Then Me.ButtonSave.Enabled = False
        If Result1 = "" Or Result1 = "ShowMsgCall" Or Result1 = Nothing Or Result1.StartsWith("No_UserOperation") Then
            Msg.AddMsg(Date.Now.ToString("yyyy年MM月dd日 HH时mm分ss秒") & "未操作或保持状态查询", True)
            Http.HttpTool.PostSend("Remove_MsgFile_Text", "keyname=" + Http.HttpTool.keyname + "&MsgFile=" + MsgFile)
            Exit Sub
        End If

        Msg.AddMsg(Date.Now.ToString("yyyy年MM月dd日 HH时mm分ss秒") & "下载图形文件", True)

        Dim Path2 As String = Http.InitUserPath.drawingpath
        If Not IO.Directory.Exists(Path2) Then IO.Directory.CreateDirectory(Path2)
        Dim Path3 As String = Path2 + "Drawing_" + Date.Now.ToString("yyyyMMddHHmmss") + ".drw"


        Http.HttpTool.downFile(Result1 & ".Temp", Path3 & ".Temp", False)
        Dim Temp1 As String = Result1 & ".drw"
        ' Takes the third backslash-separated part of the reply; for example, "a\b\c" gives Path2
        ' & "\c". A reply with fewer than three parts raises an error here.
        Dim tmpPath As String = Path2 & "\" & Result1.Split("\")(2), File1 As String
        ' The downloaded archive holds that file: it is unpacked into Path2, where tmpPath looks for it.
        Dim Path1 As String = Path2, Path5 As String

        Path5 = Path3 & ".Temp"
        Http.DataDeCompress.UncompressFile(Path1, Path5, True)
        IO.File.Delete(Path5)

        Http.HttpTool.PostSend("Load_Reinforced_Concrete_Beam_Cross_Section", "keyname=" + Http.HttpTool.keyname + "&datainfo=" + Result1)
        Http.HttpTool.PostSend("Load_Reinforced_Concrete_Beam_Cross_Section_Temp", "keyname=" + Http.HttpTool.keyname + "&datainfo=" + Temp1)
        Http.HttpTool.PostSend("Remove_MsgFile_Text", "keyname=" + Http.HttpTool.keyname + "&MsgFile=" + MsgFile)

        Msg.AddMsg(Date.Now.ToString("yyyy年MM月dd日 HH时mm分ss秒") & "获取计算数据", True)

        ' Proceeds only if tmpPath resolves inside Path2. A third part of ".." would point above
        ' the folder and is rejected.
        If tmpPath = Nothing Or tmpPath = "" OrElse Not IsInFolder(tmpPath, Path2) Then
            Exit Sub
        End If

        ' The name combines BeamDir, BeamID and the time to the second. Copy then Delete acts as a
        ' move, and Copy fails if that name already exists.
        File1 = Path2 & "\" & Me._beamSize.BeamDir & "_" & Me._beamSize.BeamID & "_" & Date.Now.ToString("yyyyMMddHHmmss") & ".drw"
        IO.File.Copy(tmpPath, File1)
        IO.File.Delete(tmpPath)
        Dim Dwg1 As New Entity.Drawing(Me.PanelForm, Nothing, False, False)

        Dwg1.OpenDxfFile(File1)
        ' Lets the panel repaint after the file is opened.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Trims any trailing separator and then appends exactly one, so "C:\out" does not match
    ''' "C:\output\x". The comparison ignores case. Any exception from GetFullPath, such as invalid
    ''' path characters, returns False.
    ''' </summary>
    Private Shared Function IsInFolder(ByVal filePath As String, ByVal folder As String) As Boolean
        Try
            Dim root As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim full As String = IO.Path.GetFullPath(filePath)
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
#End Region


    ' Controls the rebar-drawing subclass (绘箱梁钢筋图) reaches through accessors.
    Friend Function GetDwgButton() As Button
        Return ButtonDwg
    End Function
    Friend Function GetMainGroupBox() As GroupBox
        Return GroupBox1
    End Function
    Friend Function GetSaveButton() As Button
        Return ButtonSave
    End Function
    Friend Function GetBlockTextBox() As TextBox
        Return TextBoxBlock
    End Function
    Friend Function GetVerticalScaleBox() As TextBox
        Return ScaleV
    End Function
    Friend Function GetPlaneScaleBox() As TextBox
        Return ScaleP
    End Function
    Friend Function GetSectionScaleBox() As TextBox
        Return ScaleS
    End Function
End Class
