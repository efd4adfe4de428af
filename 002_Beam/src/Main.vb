Public Class Main

    Private mUserKey As String


    Dim mExtraPanel, mMsgPanel, mDrawPanel As Panel

    Dim mFormMain As FormMain
    Dim mButtonPanel As Global.FormSet.SetButtonPanel

    ''' <summary>
    ''' Builds the module screen: FormMain (combos, mode radios, five tabs) fills FormPanel, the page
    ''' buttons go into its command row, the area under the tabs takes the page forms and hints
    ''' (mDrawPanel) and RightPanel the large views (mMsgPanel). LoadForm must follow.
    ''' </summary>
    Public Sub New(ByVal UserPath As String, ByVal FormPanel As Panel, ByVal RightPanel As Panel)
        mUserKey = UserPath
        Global.FormSet.FormMethod.ClearPanel(FormPanel)
        Global.FormSet.FormMethod.ClearPanel(RightPanel)
        mFormMain = New FormMain(UserPath, FormPanel)
        mButtonPanel = New Global.FormSet.SetButtonPanel(mFormMain.CommandPanel)
        mButtonPanel.SetControl()
        mDrawPanel = mFormMain.MainSplit.Panel2
        mMsgPanel = RightPanel
    End Sub

    Public myBeamDir As String

    Public myBeamID As String

    Public ReadOnly Property RailWay As Boolean
        Get
            ' RailWay is true exactly when the second mode radio button on the main form is
            ' checked. Every page, path lookup and saved user record below takes this flag, so
            ' switching modes changes which folders and beams are listed.
            Return mFormMain.FirstModeRadio2.Checked
        End Get
    End Property

    Private mItemDir As String
    Public Property ItemDir() As String
        Get
            Return mItemDir
        End Get
        Set(ByVal value As String)
            mItemDir = value
        End Set
    End Property

    Private mLoadCount As Integer
    Private mOnlineHours As Integer
    ''' <summary>
    ''' The five pages must be built before any handler is attached or LoadBeamDirs runs. Selecting
    ''' a folder raises FolderCombo_SelectedIndexChanged, which can select a beam and raise
    ''' PathCombo_SelectedIndexChanged, and that handler writes into mBeamSizePage, mReinforcePage,
    ''' mPrestressPage, mForceMain and mResultMain.
    ''' </summary>
    Public Sub LoadForm(ByVal LoadCount As Integer, ByVal OnlineHours As Integer)

        mLoadCount = LoadCount
        mOnlineHours = OnlineHours

        mBeamSizePage = New BeamSizePage(mUserKey, RailWay, mFormMain.FirstTab, mDrawPanel, mMsgPanel)
        mReinforcePage = New Reinfroce(mUserKey, RailWay, mFormMain.SecondTab, mButtonPanel, mDrawPanel, mMsgPanel, mMsgPanel)
        mPrestressPage = New FormPrestress(mUserKey, RailWay, mFormMain.ThirdTab, mButtonPanel, mDrawPanel, mMsgPanel, mMsgPanel)
        mForceMain = New ForceForm.MainFrom(mFormMain.FourthTab2, mButtonPanel, mDrawPanel, mMsgPanel)
        mResultMain = New ForceForm.ResultMain(mFormMain.InfoPanel, mFormMain.InfoCombo, mButtonPanel, mDrawPanel, mMsgPanel, mMsgPanel)

        AddHandler mFormMain.FolderCombo.SelectedIndexChanged, AddressOf FolderCombo_SelectedIndexChanged
        AddHandler mFormMain.PathCombo2.SelectedIndexChanged, AddressOf PathCombo_SelectedIndexChanged


        AddHandler mFormMain.FirstTab.Enter, AddressOf FirstTab_Enter
        AddHandler mFormMain.SecondTab.Enter, AddressOf SecondTab_Enter
        AddHandler mFormMain.ThirdTab.Enter, AddressOf ThirdTab_Enter
        AddHandler mFormMain.FourthTab2.Enter, AddressOf FourthTab_Enter
        AddHandler mFormMain.FifthTab2.Enter, AddressOf FifthTab_Enter

        AddHandler mButtonPanel.Button1.Click, AddressOf Button1_Click
        AddHandler mButtonPanel.Button2.Click, AddressOf Button2_Click
        AddHandler mButtonPanel.Button3.Click, AddressOf Button3_Click
        AddHandler mButtonPanel.Button4.Click, AddressOf Button4_Click

        AddHandler mButtonPanel.PictureBox.Click, AddressOf PictureBox_Click


        ' Folders are loaded before ShowPage1 so that BeamDir and BeamID, read from the combo
        ' texts, are already filled when they are handed to the size page.
        LoadBeamDirs(True)
        ShowPage1()
        ShowStartMessage()
    End Sub

    Public ReadOnly Property BeamDirCount As Integer
        Get
            ' Zero is returned when the combo holds no item collection, so the start-up checks can
            ' compare counts without a null test.
            If mFormMain.FolderCombo.Items Is Nothing Then
                Return 0
            Else
                Return mFormMain.FolderCombo.Items.Count
            End If
        End Get
    End Property


    Public ReadOnly Property BeamFileCount As Integer
        Get
            If mFormMain.PathCombo2.Items Is Nothing Then
                Return 0
            Else
                Return mFormMain.PathCombo2.Items.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the combo's displayed Text, not a looked-up item. Every path built from BeamDir
    ''' follows whatever the folder combo currently shows.
    ''' </summary>
    Public ReadOnly Property BeamDir As String
        Get
            Return mFormMain.FolderCombo.Text
        End Get
    End Property

    Public ReadOnly Property BeamID() As String
        Get
            Return mFormMain.PathCombo2.Text
        End Get
    End Property


    ''' <summary>
    ''' Clicking the picture re-runs the current page's Show routine, which resets the button
    ''' captions, the splitter and the page's beam. While TabPageID is still 0, before any page is
    ''' shown, nothing happens.
    ''' </summary>
    Private Sub PictureBox_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Select Case TabPageID
            Case 1
                ShowPage1()
            Case 2
                ShowPage2()
            Case 3
                ShowPage3()
            Case 4
                ShowPage4()
            Case 5
                ShowPage5()
        End Select

    End Sub


    Private Sub ShowPage1()

        SetPage1Buttons()
        ' 1.5 * 160 is the Double 240, which is converted implicitly to the integer splitter
        ' distance 240. Page 5 does the same with 200 * 1.6 = 320.
        mFormMain.MainSplit.SplitterDistance = 1.5 * 160
        ' DirTreeAct is set true only by the 布筋图配置 action. Every page switch turns it off again.
        DirTreeAct = False
        mBeamSizePage.BeamDir = BeamDir
        mBeamSizePage.BeamID = BeamID

        TabPageID = 1
    End Sub

    ''' <summary>
    ''' Runs once after start-up. When at most one folder exists and the user's data1 directory is
    ''' absent, a starter package is downloaded from the data-center user. The download is logged,
    ''' unpacked into that directory and then deleted, and the folder list is reloaded.
    ''' </summary>
    Private Sub ShowStartMessage()

        If BeamDirCount <= 1 Then
            Dim dir As String = DataIO.BeamMain.GetDirPath(mUserKey, False) & "data1"
            If System.IO.Directory.Exists(dir) = False Then
                Dim remoteFile As String = Http.InitUserPath.GetFilePath(Http.HttpTool.datacenteruser, "downdata1", False)

                ' The archive name is appended to dir with no separator, so the archive lands
                ' beside the group folder, in the beam root, until it is deleted below.
                Dim FrameFile As String = dir & "data1.xy"
                Http.HttpTool.downFile(remoteFile, FrameFile, True)
                Http.HttpTool.PostSend("ServiceBeam/Device/DownLog", "operate=down&user=" & Http.HttpTool.datacenteruser & "&file=" & remoteFile & "&obj=")
                Http.DataDeCompress.UncompressFile(dir, FrameFile, True)
                System.IO.File.Delete(FrameFile)
            End If
            LoadBeamDirs(True)
        End If

        ' Or does not short-circuit, so both sides are always evaluated. The inner AndAlso still
        ' stops before Items(0) when the count is 0, so an empty list never reaches the index.
        If BeamDirCount = 0 Or (BeamDirCount = 1 AndAlso mFormMain.FolderCombo.Items(0) = "数据导入") Then

            ' The first-run hint depends on the load count: 1 to 10 shows message A, 11 to 50
            ' message B and 51 to 100 message C. Above 100 nothing is shown; for example, 30 gives
            ' B and 150 shows no hint.
            If Me.mLoadCount <= 10 Then
                ShowMsg.ShowPage1MsgA(Me.mMsgPanel)
            ElseIf mLoadCount > 10 And mLoadCount <= 50 Then
                ShowMsg.ShowPage1MsgB(Me.mMsgPanel)
            ElseIf mLoadCount > 50 And mLoadCount <= 100 Then
                ShowMsg.ShowPage1MsgC(Me.mMsgPanel)
            ElseIf mLoadCount > 100 Then
            End If
        Else
            ShowMsg.ShowPage1MsgD(mMsgPanel)
        End If

    End Sub



    ''' <summary>
    ''' Pages 2 and 3 receive the current folder and beam on every show. Pages 4 and 5 only change
    ''' buttons and layout, because their page objects are given data through
    ''' PathCombo_SelectedIndexChanged.
    ''' </summary>
    Private Sub ShowPage2()
        SetPage2Buttons()
        mFormMain.MainSplit.SplitterDistance = 180
        DirTreeAct = False

        mReinforcePage.BeamDir = BeamDir
        mReinforcePage.BeamID = BeamID
        TabPageID = 2

    End Sub


    Private mBeamSizePage As BeamSizePage
    Private Sub ShowPage3()

        SetPage3Buttons()
        mFormMain.MainSplit.SplitterDistance = 120
        DirTreeAct = False

        mPrestressPage.BeamDir = BeamDir
        mPrestressPage.BeamID = BeamID
        TabPageID = 3
    End Sub

    Private Sub ShowPage4()

        SetPage4Buttons()
        mFormMain.MainSplit.SplitterDistance = 160
        DirTreeAct = False
        TabPageID = 4
    End Sub

    Private Sub ShowPage5()

        SetPage5Buttons()
        DirTreeAct = False
        mFormMain.MainSplit.SplitterDistance = 200 * 1.6
        TabPageID = 5
    End Sub

    ''' <summary>
    ''' DoButton1 to DoButton4 dispatch on each button's Name, not its caption. The Name strings set
    ''' here must therefore match the Case labels in those routines exactly.
    ''' </summary>
    Private Sub SetPage1Buttons()

        mButtonPanel.Get4Button("预设置", "参数输入", "力输入", "结果输出", False)
        mButtonPanel.Button1.Name = "预设置"

        mButtonPanel.Button2.Name = "参数输入"

        mButtonPanel.Button3.Name = "力输入"
        mButtonPanel.Button4.Name = "结果输出"
    End Sub

    Private Sub SetPage2Buttons()
        mButtonPanel.Get2Button("布筋图配置", "布筋出图", False)
        mButtonPanel.Button1.Name = "布筋图配置"
        mButtonPanel.Button2.Name = "布筋出图"

    End Sub

    Private Sub SetPage3Buttons()
        mButtonPanel.Get3Button("预应力钢筋", "普通钢筋数量表", "力筋定位图", False)

        mButtonPanel.Button1.Name = "预应力钢筋"
        mButtonPanel.Button2.Name = "普通钢筋数量表"
        mButtonPanel.Button3.Name = "力筋定位图"
    End Sub

    Private Sub SetPage4Buttons()

        mButtonPanel.Get3Button("模板图", "预埋件图", "横隔板图", False)

        mButtonPanel.Button1.Name = "模板图"
        mButtonPanel.Button2.Name = "预埋件图"
        mButtonPanel.Button3.Name = "横隔板图"
    End Sub

    Private Sub SetPage5Buttons()

        mButtonPanel.Get1Button("构造图", False)
        mButtonPanel.Button1.Name = "构造图"
    End Sub

    ''' <summary>
    ''' Holds the page last shown, 1 to 5. It starts at 0, so the first Enter of any tab always
    ''' runs.
    ''' </summary>
    Public Property TabPageID As Integer


    ''' <summary>
    ''' Leaving early when the page is already current keeps the message panel from being cleared
    ''' and rewritten when focus re-enters the same tab.
    ''' </summary>
    Private Sub FirstTab_Enter(ByVal e As Object, ByVal o As System.EventArgs)
        If TabPageID = 1 Then
            Exit Sub
        End If
        Global.FormSet.FormMethod.Clear(mMsgPanel)
        ShowMsg.ShowPage1Msg0(mMsgPanel)
        ShowPage1()
    End Sub

    Private Sub SecondTab_Enter(ByVal e As Object, ByVal o As System.EventArgs)
        If TabPageID = 2 Then
            Exit Sub
        End If
        Global.FormSet.FormMethod.Clear(mMsgPanel)
        ShowMsg.ShowPage2Msg(mMsgPanel)
        ShowPage2()
    End Sub

    Private Sub ThirdTab_Enter(ByVal e As Object, ByVal o As System.EventArgs)
        If TabPageID = 3 Then
            Exit Sub
        End If
        FormSet.FormMethod.Clear(mMsgPanel)
        ShowMsg.ShowPage3Msg(mMsgPanel)
        ShowPage3()

    End Sub
    Private Sub FourthTab_Enter(ByVal e As Object, ByVal o As System.EventArgs)
        If TabPageID = 4 Then
            Exit Sub
        End If
        Global.FormSet.FormMethod.Clear(mMsgPanel)
        ShowMsg.ShowPage4Msg(mMsgPanel)
        ShowPage4()
        TabPageID = 4
    End Sub

    Private Sub FifthTab_Enter(ByVal e As Object, ByVal o As System.EventArgs)
        If TabPageID = 5 Then
            Exit Sub
        End If
        Global.FormSet.FormMethod.Clear(mMsgPanel)
        ShowMsg.ShowPage5Msg(mMsgPanel)
        ShowPage5()
        TabPageID = 5
    End Sub


    ''' <summary>
    ''' GetFileDir fills the folder combo, with e passed straight through. If myBeamDir matches an
    ''' entry, that entry is selected, which raises FolderCombo_SelectedIndexChanged and so loads
    ''' that folder's beam IDs. With no match, the selection GetFileDir left is kept.
    ''' </summary>
    Friend Sub LoadBeamDirs(ByVal e As Boolean)

        DataIO.BeamMain.GetFileDir(mUserKey, RailWay, e, mFormMain.FolderCombo)

        If myBeamDir Is Nothing = False Then
            For i As Integer = 0 To mFormMain.FolderCombo.Items.Count - 1
                If myBeamDir = mFormMain.FolderCombo.Items(i) Then
                    mFormMain.FolderCombo.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub FolderCombo_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs)
        LoadBeamIDs()
    End Sub

    ''' <summary>
    ''' Mirrors LoadBeamDirs one level down. Selecting the remembered myBeamID raises
    ''' PathCombo_SelectedIndexChanged, which loads that beam.
    ''' </summary>
    Private Sub LoadBeamIDs()

        DataIO.BeamMain.GetFileID(mUserKey, BeamDir, RailWay, True, mFormMain.PathCombo2)

        If myBeamID Is Nothing = False Then
            For i As Integer = 0 To mFormMain.PathCombo2.Items.Count - 1
                If myBeamID = mFormMain.PathCombo2.Items(i) Then
                    mFormMain.PathCombo2.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes the chosen beam current everywhere. It writes the default-beam file, rereads mSize,
    ''' and passes folder, ID and mode to the three input pages and the size to the force and result
    ''' pages. It then saves the choice into the user's record.
    ''' </summary>
    Private Sub PathCombo_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs)

        Dim defaultFile As New BeamDeaultFile(mUserKey, BeamDir, BeamID, RailWay)
        defaultFile.Write()

        ' mSize has to be refreshed before it is handed to mForceMain and mResultMain, otherwise
        ' they would hold the previous beam's data.
        Me.mSize = ReadBeamSize()

        mBeamSizePage.BeamDir = BeamDir
        mBeamSizePage.BeamID = BeamID
        mBeamSizePage.RailWay = RailWay
        mReinforcePage.BeamDir = BeamDir
        mReinforcePage.BeamID = BeamID
        mReinforcePage.RailWay = RailWay
        mPrestressPage.BeamDir = BeamDir
        mPrestressPage.BeamID = BeamID
        mPrestressPage.RailWay = RailWay

        mForceMain.Size = mSize
        mResultMain.Size = mSize


        Dim userInfo As New DataIO.UserData(mUserKey)
        ' Input loads the stored record first, so only the three beam fields change when it is
        ' written back and the user's other settings are kept.
        userInfo.Input()
        userInfo.BeamRailWay = RailWay
        userInfo.BeamDir = BeamDir
        userInfo.BeamID = BeamID
        userInfo.Write()
    End Sub

    ''' <summary>
    ''' The four click handlers only forward the click. What a button does depends on the Name the
    ''' current page gave it.
    ''' </summary>
    Private Sub Button1_Click(ByVal e As Object, ByVal o As System.EventArgs)
        DoButton1()
    End Sub

    Private Sub Button2_Click(ByVal e As Object, ByVal o As System.EventArgs)
        DoButton2()
    End Sub

    Private Sub Button3_Click(ByVal e As Object, ByVal o As System.EventArgs)
        DoButton3()
    End Sub

    Private Sub Button4_Click(ByVal e As Object, ByVal o As System.EventArgs)
        DoButton4()
    End Sub
    Public Property DirTreeAct As Boolean


    ''' <summary>
    ''' Each action builds its worker object and discards it. Any drawing or dialog work happens
    ''' inside those constructors or in the forms they open.
    ''' </summary>
    Private Sub DoButton1()

        Select Case mButtonPanel.Button1.Name

            Case "布筋图配置"
                Global.FormSet.FormMethod.Clear(mMsgPanel)

                ' The directory tree gets both combos so it can act on the folder and beam
                ' selection directly.
                Dim dirTree As New FormSet.SetDirTree(mUserKey, RailWay, mMsgPanel, _
                                       mFormMain.FolderCombo, mFormMain.PathCombo2)
                DirTreeAct = True
            Case "预应力钢筋"

                Try

                    ' The button stays disabled while the beam folder is packed and posted, so a
                    ' second click cannot start another upload.
                    mButtonPanel.Button1.Enabled = False

                    Dim rand As New System.Random

                    Dim localDataPath As String = DataIO.BeamMain.GetDataPath(mUserKey, Me.BeamDir, Me.BeamID, Me.RailWay)

                    ' The remote path is built by the same GetDataPath routine, with keyname plus
                    ' "datacenter" as the user. The upload file name from FormDns is then
                    ' appended.
                    Dim remotePath As String = DataIO.BeamMain.GetDataPath(Http.HttpTool.keyname & "datacenter", Me.BeamDir, Me.BeamID, Me.RailWay) & "\" & FormSet.FormDns.datacenterUpFile

                    Dim BeamPack As String = localDataPath & "\Pack.xy"

                    ' The archive is written inside the folder being packed and removed again once
                    ' the upload has returned.
                    Http.DataDeCompress.PackageFolder(localDataPath, BeamPack, True)
                    Dim msg As String = Http.HttpTool.PostFile(BeamPack, remotePath)

                    ' Only a reply starting with "ok" produces a confirmation. Any other reply,
                    ' and any exception caught below, ends silently.
                    If msg.StartsWith("ok") Then
                        MsgBox("已经发送给““上部预应力钢筋数量表””程序", MsgBoxStyle.OkOnly, "提示")
                    End If

                    If System.IO.File.Exists(BeamPack) Then System.IO.File.Delete(BeamPack)

                    mButtonPanel.Button1.Enabled = True
                Catch ex As Exception

                End Try

            Case "构造图"
                mFormMain.MainSplit.SplitterDistance = 160
                Global.FormSet.FormMethod.Clear(mMsgPanel)
                ' Here the draw panel is emptied with ClearPanel, not Clear as elsewhere, before
                ' the structure drawing is built into it.
                Global.FormSet.FormMethod.ClearPanel(mDrawPanel)
                mSize = ReadBeamSize()
                Dim structureDrawing As New 绘箱梁构造图(mSize, mDrawPanel, mMsgPanel)
            Case "计算书"

                ' Actions reread the beam from disk rather than trusting mSize, so edits saved by
                ' other pages are seen.
                mSize = ReadBeamSize()
                Dim autoMsg As New FormSet.ShowMsg(mDrawPanel, False, 11)
                autoMsg.MaxLineCount = 16
                Dim autoData As New ForceForm.自动生成数据(mSize, autoMsg)
                autoData.Show()
                autoData.TopMost = True

            Case "模板图"
                Global.FormSet.FormMethod.Clear(mMsgPanel)
                mSize = ReadBeamSize()
                Dim templateMsg As New FormSet.ShowMsg(mDrawPanel, False, 11)
                ' A DataID of 0 selects 等高度梁模板; any other value selects 变高度梁模板. Both receive the
                ' same size and the same two message targets.
                If mSize.DataID = 0 Then
                    Dim constantTemplate As New 等高度梁模板(mSize, mMsgPanel, templateMsg)
                Else
                    Dim variableTemplate As New 变高度梁模板(mSize, mMsgPanel, templateMsg)
                End If

            Case "校核计算"

                mSize = ReadBeamSize()
                mFormMain.MainSplit.SplitterDistance = 140
                FormSet.FormMethod.Clear(mMsgPanel)
                FormSet.FormMethod.Clear(mDrawPanel)

                Dim actionsPane As New ForceForm.ActionsPaneA(Me.ItemDir, mSize, mDrawPanel, mMsgPanel)

        End Select

    End Sub

    Private Sub DoButton2()

        Select Case mButtonPanel.Button2.Name

            Case "布筋出图"

                Global.FormSet.FormMethod.Clear(mMsgPanel)
                Dim rebarSetting As New SysForm.钢筋图设置(mUserKey, RailWay, mMsgPanel)
            Case "预应力钢筋图"

                Global.FormSet.FormMethod.Clear(mMsgPanel)

                Dim prestressSetting As New SysForm.预应力图设置(mUserKey, RailWay, mMsgPanel)
            Case "布图"

                mSize = ReadBeamSize()
                mFormMain.MainSplit.SplitterDistance = 140
                Global.FormSet.FormMethod.Clear(mMsgPanel)
                FormSet.FormMethod.Clear(mDrawPanel)
                Dim rebarDrawing As New 绘箱梁钢筋图(mSize, mDrawPanel, mMsgPanel)
            Case "普通钢筋数量表"

                Global.FormSet.FormMethod.Clear(mMsgPanel)
                mSize = ReadBeamSize()
                ' JiSuan reads mSize for its request, so mSize is refreshed just before the call.
                JiSuan()
        End Select

    End Sub

    Private Sub DoButton3()

        Select Case mButtonPanel.Button3.Name
            Case "力筋定位图"
                mFormMain.MainSplit.SplitterDistance = 140
                Global.FormSet.FormMethod.Clear(mMsgPanel)
                FormSet.FormMethod.Clear(mDrawPanel)
                mSize = ReadBeamSize()
                Dim tendonPosition As New 箱梁定位(mSize, mDrawPanel, mMsgPanel)
            Case "力筋图"
                mFormMain.MainSplit.SplitterDistance = 120
                Global.FormSet.FormMethod.Clear(mMsgPanel)
                mSize = ReadBeamSize()
                Dim prestressDrawing As New 绘预应力图(mSize, mDrawPanel, mMsgPanel)
            Case "dbs"

                Dim dbsMsg As New FormSet.ShowMsg(mDrawPanel, False, 11)
                dbsMsg.MaxLineCount = 16

                Dim saveDialog As New System.Windows.Forms.SaveFileDialog
                ' From here on, a runtime error in this routine skips to the next statement
                ' instead of being raised.
                On Error Resume Next
                saveDialog.Filter = "*.Dbs文件|*.dbs"
                ' The suggested name uses mSize as last read by an earlier action. mSize is
                ' refreshed only after the user has chosen a file.
                saveDialog.FileName = mSize.BeamDir & "\" & mSize.BeamID

                If saveDialog.ShowDialog = DialogResult.Cancel Then
                    Exit Sub
                End If
                Dim fileName As String = saveDialog.FileName
                If fileName = "" Then
                    Exit Sub
                End If
                mSize = ReadBeamSize()

                Dim outDbs As New ForceForm.OutDBS(mSize, dbsMsg)
                Dim dbs() As String = outDbs.GetDbs

                ' GetDbs returns Nothing when the beam lacks the data needed. The user is told and
                ' no file is written.
                If dbs Is Nothing Then
                    dbsMsg.AddMsg("数据不够", False)
                    Exit Sub
                End If
                ' Each array element becomes one line, written in the GB2312 encoding.
                System.IO.File.WriteAllLines(fileName, dbs, System.Text.Encoding.GetEncoding("gb2312"))
                dbsMsg.AddMsg("写入dbs文件完毕", False)

        End Select
    End Sub

    Private Sub DoButton4()

        Select Case Me.mButtonPanel.Button4.Name
        End Select

    End Sub

    ''' <summary>
    ''' Holds the last beam read by ReadBeamSize. JiSuan and the upload callback both work from it,
    ''' so it must stay unchanged while a calculation runs.
    ''' </summary>
    Private mSize As DataIO.BeamSize

    ''' <summary>
    ''' Builds a fresh BeamMain from the current combo texts and mode and hands it the new size
    ''' object through SetData. It then runs Input and finally GetData on the size, so the result
    ''' always follows whatever beam is selected at call time.
    ''' </summary>
    Private Function ReadBeamSize() As DataIO.BeamSize

        Dim size As New DataIO.BeamSize
        Dim BeamMain As New DataIO.BeamMain(mUserKey, BeamDir, BeamID, RailWay)
        BeamMain.SetData(size)
        BeamMain.Input()
        size.GetData()
        Return size
    End Function

    Private mReinforcePage As Reinfroce

    Private mPrestressPage As FormPrestress
    Private mForceMain As ForceForm.MainFrom

    Private mResultMain As ForceForm.ResultMain

    ''' <summary>
    ''' A per-calculation name that the server uses for its progress messages. The same value is
    ''' polled by the timer and later passed to DeleteFile.ashx.
    ''' </summary>
    Public MsgFile As String
    Public Timer1 As Timer
    Private mMsg As FormSet.ShowMsg

    ''' <summary>
    ''' Each call creates a new 30-line message view on the message panel and a new one-second
    ''' timer. The timer's Tick polls the server for progress.
    ''' </summary>
    Public Sub SetControl()

        Me.mMsg = New FormSet.ShowMsg(Me.mMsgPanel, True, 11)
        Me.mMsg.MaxLineCount = 30
        Me.Timer1 = New System.Windows.Forms.Timer

        Me.Timer1.Interval = 1000
        AddHandler Me.Timer1.Tick, New System.EventHandler(AddressOf Me.Timer1_Tick)
    End Sub

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so the reply can be written straight
    ''' into the message view.
    ''' </summary>
    Public Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim msg As String = Http.HttpTool.PostSend("Beam/Handler/GetMsg.ashx", "user=" & Http.HttpTool.keyname & "&file=" & Me.MsgFile)
        Me.mMsg.ShowMsg(msg, True)
    End Sub


    ''' <summary>
    ''' Starts a remote calculation. It builds a JSON request for the current beam and disables
    ''' Button2, then checks the server files. It starts the progress poll and posts the request
    ''' asynchronously; UploadDataCallback_Node finishes the work.
    ''' </summary>
    Public Overridable Sub JiSuan()

        SetControl()

        Dim rand As New System.Random

        ' The timestamp format uses hh, a 12-hour clock, and has no seconds: 13:05 and 123 ms
        ' gives "0105123". The random suffix from Next(10000, 99999) lies between 10000 and 99998
        ' and separates runs that share that stamp.
        Me.MsgFile = DateTime.Now.ToString("yyyyMMddhhmmfff") & rand.[Next](10000, 99999)

        ' Every later error in this routine is skipped, so the request is still posted even if a
        ' step such as the file check fails.
        On Error Resume Next
        Dim UserData As New System.Collections.Generic.List(Of System.Collections.Hashtable)
        Dim UserItem As New System.Collections.Hashtable
        UserItem.Add("BeamDir", Me.mSize.BeamDir)
        UserItem.Add("BeamID", Me.mSize.BeamID)
        UserItem.Add("userid", Http.HttpTool.serverid)
        UserItem.Add("file", Me.MsgFile)
        UserItem.Add("railway", Me.mSize.RailWay)
        UserData.Add(UserItem)
        Dim jsonstr As String = Http.HttpTool.ListToJson(UserData)
        DisableButtons()

        Dim CheckFile As New ForceForm.CheckSerFile(mSize, Me.mMsg, jsonstr)
        CheckFile.CheckFile(True)
        Me.Timer1.Start()

        Dim client As New Http.HttpTool

        ' The callback receives the upload's completion arguments when the async post ends.
        client.Deleg = AddressOf Me.UploadDataCallback_Node
        client.PostSendAsync("Beam/Handler/GetForceResult.ashx", "keyname=" & Http.HttpTool.keyname & "&data=" & jsonstr)
    End Sub

    Public Overridable Sub UploadDataCallback_Node(ByVal sender As Object, ByVal e As System.Net.UploadDataCompletedEventArgs)

        Dim remotePath As String = ""
        ' Polling stops first, so no more progress requests are sent whatever the outcome.
        Me.Timer1.Stop()
        Try

            ' Reading e.Result throws when the upload failed or was cancelled, which sends control
            ' to the Catch block.
            Dim content As String = System.Text.Encoding.UTF8.GetString(e.Result)
            Me.EnableButtons()
            ' An empty, "null" or "err"-prefixed reply counts as a failed calculation. The user is
            ' told to check the force input and nothing is downloaded.
            If content = "" Or content = "null" Or content = Nothing Or content.StartsWith("err") Then

                Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  计算失败，请检查力输入文件设置是否正确", True)

                Exit Sub
            End If

            ' The force input is fetched before the results, and both use the same mSize.
            Me.DownForceInput(Me.mSize)


            Dim localPath As String = DataIO.BeamMain.GetForceResultPath(mSize.UserID, mSize.BeamDir, mSize.BeamID, mSize.RailWay)
            remotePath = DataIO.BeamMain.GetForceResultPath(Http.HttpTool.keyname, mSize.BeamDir, mSize.BeamID, mSize.RailWay)
            Dim resultFile As String = localPath & "\data1.xy"


            Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  开始下载结果文件", True)
            Http.HttpTool.downFile(remotePath, resultFile, True)
            Http.HttpTool.PostSend("/ServiceBeam/Device/DownLog", "operate=down&user=" & Http.HttpTool.keyname & "&file=" & remotePath & "&obj=")
            Http.HttpTool.PostSend("Beam/Handler/DeleteFile.ashx", "keyname=" & Http.HttpTool.keyname & "&file=" & Me.MsgFile)
            Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  结果文件下载完成", True)

            If System.IO.Directory.Exists(localPath) Then System.IO.Directory.Delete(localPath, True)
            Http.DataDeCompress.UncompressFile(localPath, resultFile, True)
            System.IO.File.Delete(resultFile)



        Catch ex As Exception
            Me.EnableButtons()
            Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  计算失败：" & ex.Message, True)

            ' On any exception the download is still logged and the server's message file deleted.
            ' remotePath is still "" if the failure came before it was set.
            Http.HttpTool.PostSend("/ServiceBeam/Device/DownLog", "operate=down&user=" & Http.HttpTool.keyname & "&file=" & remotePath & "&obj=")
            Http.HttpTool.PostSend("Beam/Handler/DeleteFile.ashx", "keyname=" & Http.HttpTool.keyname & "&file=" & Me.MsgFile)

        End Try
    End Sub

    ''' <summary>
    ''' Downloads the server's force input archive for the beam, logs the download and deletes the
    ''' server message file. It then unpacks the archive into the local force input folder and
    ''' copies one data file from the remote beam data folder. The downloaded archive is deleted
    ''' last.
    ''' </summary>
    Public Sub DownForceInput(ByVal MySize As DataIO.BeamSize)
        Dim remoteDataFile, remoteInputPath As String

        Dim localInputPath As String = DataIO.BeamMain.GetForceInputPath(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay)
        remoteInputPath = DataIO.BeamMain.GetForceInputPath(Http.HttpTool.keyname, MySize.BeamDir, MySize.BeamID, MySize.RailWay)

        Dim inputFile As String = localInputPath & "\data1.xy"
        Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  开始下载力输入文件", True)
        Http.HttpTool.downFile(remoteInputPath, inputFile, True)
        Http.HttpTool.PostSend("/ServiceBeam/Device/DownLog", "operate=down&user=" & Http.HttpTool.keyname & "&file=" & remoteInputPath & "&obj=")
        Http.HttpTool.PostSend("Beam/Handler/DeleteFile.ashx", "keyname=" & Http.HttpTool.keyname & "&file=" & Me.MsgFile)
        Me.mMsg.AddMsg(DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & "  力输入文件下载完成", True)

        If System.IO.Directory.Exists(localInputPath) Then System.IO.Directory.Delete(localInputPath, True)
        Http.DataDeCompress.UncompressFile(localInputPath, inputFile, True)
        Dim localDataFile As String = DataIO.BeamMain.GetDataPath(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay) & "\xy寸"
        remoteDataFile = DataIO.BeamMain.GetDataPath(Http.HttpTool.keyname, MySize.BeamDir, MySize.BeamID, MySize.RailWay) & "\xy寸"
        Http.HttpTool.downFile(remoteDataFile, localDataFile, False)

        System.IO.File.Delete(inputFile)
    End Sub



    ''' <summary>
    ''' Only Button2 is toggled; JiSuan disables it and the upload callback enables it again.
    ''' </summary>
    Public Sub DisableButtons()
        Me.mButtonPanel.Button2.Enabled = False

    End Sub
    Public Sub EnableButtons()
        Me.mButtonPanel.Button2.Enabled = True
    End Sub

End Class
