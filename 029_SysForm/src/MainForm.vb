Imports FormSet.FormMethod
Partial Public Class MainForm
    ''' <summary>
    ''' Hosts the settings window: three tree menus each map a clicked node's Name to a settings
    ''' class, which is built with DataPath, the RailWay flag and Panel2. Each click writes help
    ''' text into Panel1 through ShowMsg and empties Panel2 with SetPanel before the chosen class
    ''' receives it. RailWay and ItemDir expose the current code choice and the project name. The
    ''' feedback button packs the data folder into a zip, posts it, and then deletes the zip.
    ''' </summary>
    Friend DataPath As String
    Private Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Emptied on every handled node click and then passed to the chosen settings class.
    ''' </summary>
    Private Panel2 As System.Windows.Forms.Panel
    Private Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Embeds the module in TreePanel (the main window's left pane); the settings pages go to
    ''' RightPanel and the help text to the panel under the trees.
    ''' </summary>
    Public Sub New(ByVal UserPath As String, ByVal TreePanel As System.Windows.Forms.Panel, ByVal RightPanel As System.Windows.Forms.Panel)
        InitializeComponent()
        DataPath = UserPath
        Panel3 = TreePanel
        Panel2 = RightPanel
        Panel1 = SplitContainerA.Panel2
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ClearPanel(Panel3)
        ClearPanel(Panel2)
        Panel3.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub

    ''' <summary>
    ''' True only while the railway radio button is checked, and Load checks the highway one, so it
    ''' starts False. It is read at click time, so switching codes affects only the next node click.
    ''' </summary>
    Public ReadOnly Property RailWay As Boolean
        Get
            Return RadioButtonR.Checked
        End Get
    End Property
    ''' <summary>
    ''' Returns the combo's text, which is "SysData" after Load unless the user types into the
    ''' editable box.
    ''' </summary>
    Public ReadOnly Property ItemDir As String
        Get
            Return ComboBox1.Text
        End Get
    End Property

    Private Sub Form1_load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButtonH.Checked = True

        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("SysData")
        Me.ComboBox1.SelectedIndex = 0
        ' NodeMouseClick fires on every click, even on the node already selected, so clicking it
        ' again rebuilds its panel; AfterSelect would not fire in that case.
        AddHandler TreeViewA.NodeMouseClick, AddressOf TreeViewA_AfterSelect
        AddHandler TreeViewB.NodeMouseClick, AddressOf TreeViewB_AfterSelect
        AddHandler TreeViewC.NodeMouseClick, AddressOf TreeViewC_AfterSelect

    End Sub

    Friend Sub TreeViewA_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' Node.Name must match a case label exactly. The designer sets each Name equal to its
        ' Text, so renaming a node there stops its panel from opening, and an unmatched name does
        ' nothing.
        Dim selectNode = e.Node.Name
        Select Case selectNode
            Case "系统变量设置"
                ShowMsg.ShowAcadMsg(Panel1)
                ' Panel2 is cleared before the constructor receives it, so the old panel's
                ' controls are gone first.
                SetPanel()

                Dim VarCfgFrm As New 系统变量设置(DataPath, RailWay, Panel2)
            Case "图框设置"
                ShowMsg.ShowBorderMsg(Panel1)
                SetPanel()

                Dim BorderSetFrm As New 设置图框(DataPath, RailWay, Panel2)
            Case "系统默认值设置"
                ShowMsg.ShowSysSetMsg(Panel1)
                SetPanel()

                Dim formSysVar As New 系统默认值(DataPath, RailWay, Panel2)

            Case "钢筋编号设置"
                ShowMsg.ShowBarSetMsg(Panel1)
                SetPanel()

                Dim formBar As New 钢筋图设置(DataPath, RailWay, Panel2)

            Case "钢筋表设置"
                ShowMsg.ShowBarTableMsg(Panel1)
                SetPanel()

                Dim BarAccStyle As New 钢筋表设置(DataPath, RailWay, Panel2)

            Case "预应力设置"

                ShowMsg.ShowPreStressSetMsg(Panel1)
                SetPanel()

                Dim PStress As New 预应力图设置(DataPath, RailWay, Panel2)
        End Select
    End Sub
    Friend Sub TreeViewB_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

        Dim selectNode = e.Node.Name
        Select Case selectNode
            Case "结构设计参数"
                ' This case clears Panel2 before showing help, and RailWay picks between the
                ' railway and highway classes, so highway is what opens by default after Load.
                SetPanel()
                If RailWay Then
                    ShowMsg.ShowRailWayLoadType(Panel1)
                    Dim LoadType As New 铁路荷载组合系数(DataPath, RailWay, Panel2)
                Else
                    ShowMsg.ShowHeightLoadType(Panel1)
                    Dim BasicData As New 公路荷载效应(DataPath, RailWay, Panel2)
                End If
            Case "有效宽度"
                ShowMsg.ShowWidthMsg(Panel1)
                SetPanel()

                Dim Cfg As New 有效宽度曲线(DataPath, RailWay, Panel2)

            Case "车辆"
                If RailWay Then ShowMsg.ShowRailWayLoad(Panel1) Else ShowMsg.ShowHeightLoad(Panel1)
                SetPanel()

                Dim VeLoad As New 车辆荷载(DataPath, RailWay, Panel2)
        End Select
    End Sub
    Friend Sub TreeViewC_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim selectNode = e.Node.Name
        Select Case selectNode
            Case "普通钢筋"
                ShowMsg.ShowMatSteel(Panel1)
                SetPanel()

                Dim formBar As New 钢筋(DataPath, RailWay, Panel2)
            Case "混凝土材料"
                ShowMsg.ShowMatConcrete(Panel1)
                SetPanel()

                Dim fc As New 混凝土材料(DataPath, RailWay, Panel2)
            Case "预应力材料"
                ShowMsg.ShowMatPrestress(Panel1)
                SetPanel()

                Dim fc As New 预应力材料(DataPath, RailWay, Panel2)
            Case "竖向预应力材料"
                ShowMsg.ShowMatVPrestress(Panel1)
                SetPanel()

                Dim fc As New 竖向预应力材料(DataPath, RailWay, Panel2)
            Case "支座数据材料"
                ShowMsg.ShowMatSupport(Panel1)
                SetPanel()

                Dim fc As New 支座数据(DataPath, RailWay, Panel2)

        End Select
    End Sub
    Public Sub SetPanel()
        Clear(Panel2)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button is disabled during the blocking zip and upload so that a second click cannot
        ' start another send.
        Me.Button1.Enabled = False
        Dim r As New Random
        Dim strMsg As String
        Dim strFileName As String
        Dim strPackageFile As String
        strFileName = SystemData.Main.DataPath(Me.DataPath)
        strPackageFile = SystemData.Main.DataPath(Http.HttpTool.keyname & ".zip") & ".res"
        ' If DataPath resolves to P, the archive is written to P & ".zip", and the same path is
        ' then posted and deleted.
        strMsg = strFileName.TrimEnd("\"c) & ".zip"

        Http.DataDeCompress.PackageFolder(strFileName, strMsg, True)
        strFileName = Http.HttpTool.PostFile(strMsg, strPackageFile)
        ' Success is judged only by the raw response starting with this status line, so any other
        ' reply shows no message.
        If strFileName.StartsWith("HTTP/1.1 200 OK") Then
            MsgBox("信息已发送给服务器，请等待审核", MsgBoxStyle.OkOnly, "发送信息")
        End If

        ' The zip is deleted whether or not the upload succeeded.
        System.IO.File.Delete(strMsg)
        Me.Button1.Enabled = True
    End Sub

End Class
