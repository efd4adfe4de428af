Imports DataIO
Imports System.Management
Imports Http
Imports System.Xml.Linq
Partial Public Class 文件管理


    ''' <summary>
    ''' UserName is sent as the key name in every request for the first root and is passed, with
    ''' UserID, to each download helper. The second root's requests use HttpTool.keyname instead.
    ''' </summary>
    Public UserName, UserID As String
    ''' <summary>
    ''' getTreeView joins this Boolean into both SysSelect bodies, where it becomes "True" or
    ''' "False". ContextMenu_ClickA overwrites it on downloads from the second root, so a later tree
    ''' rebuild sends whatever value the last download left.
    ''' </summary>
    Public RailWay As Boolean
    Public Shared RailWay_ As Boolean

    ''' <summary>
    ''' Main's 数据中心 menu opens the browser with the local root, the data-centre account and the
    ''' railway flag.
    ''' </summary>
    Public Sub New(ByVal UserPath As String, ByVal UserName As String, ByVal RailWay As Boolean)
        InitializeComponent()
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.RailWay = RailWay
    End Sub


    Public Structure FileNode
        Dim file_name As String
        Dim lastWriteTime As String
        Dim filetype As String
    End Structure

    ''' <summary>
    ''' Only TreeView1_AfterSelect sets this. Both list dispatchers and both download dispatchers
    ''' read its Tag and Name, so a download acts on the last selected tree node, whatever list the
    ''' selected row came from.
    ''' </summary>
    Public SelectedNode As TreeNode
    ''' <summary>
    ''' Rebuilds the tree from scratch. There are two fixed top-level nodes, each with fixed
    ''' category children, and leaf nodes for the server records whose filepath ends with a category
    ''' key. A leaf shows the record's file_name and stores its filepath as both Name and Tag; the
    ''' dispatchers later match on those values.
    ''' </summary>
    Public Sub getTreeView()


        ' Clearing first stops repeated calls, such as those from the root-node branches of the
        ' dispatchers, from stacking duplicate roots.
        TreeView1.Nodes.Clear()

        '排水专业
        Dim pNode As New TreeNode("排水专业")
        pNode.Name = "排水专业"
        ' getSelectedListView treats this Tag as a request to rebuild the whole tree.
        pNode.Tag = "RailWayS"
        TreeView1.Nodes.Add(pNode)

        '桥墩
        Dim sNode As New TreeNode(pierKey)
        ' A category node's Name and Tag are the key itself. The dispatchers compare with = to
        ' choose the category summary query and with EndsWith to recognise the category's leaves.
        sNode.Name = pierKey
        sNode.Tag = pierKey
        AddChildNodes(pNode, sNode)
        ' One SysSelect reply holds the records for every category of this root; the loops below
        ' split them by filepath suffix.
        Dim pui_value As New List(Of Hashtable)
        Dim pUrl As String = HttpTool.ServerUrl + "/datamanager/SysSelect"
        Dim ret As String = HttpTool.PostSend(pUrl, "주keyType=主墩&主keyname=" & UserName & "&RailWay=" & RailWay & "&ridge_type")
        ' An error reply or an empty string shows the reply and leaves the method, so the second
        ' root is never built and the tree is not expanded. An empty reply shows an empty message
        ' box.
        If ret.StartsWith("error") = True Or ret = "" Then
            MsgBox(ret)
            Exit Sub
        Else
            ' When JsonToList yields Nothing, the If below skips every leaf loop and also the
            ' remaining category nodes, so only the pier category appears under this root.
            pui_value = HttpTool.JsonToList(ret)
        End If
        If pui_value IsNot Nothing Then
            For i = 0 To pui_value.Count - 1
                Dim item = New Hashtable
                item = pui_value.Item(i)
                ' A record is filed by suffix alone: a filepath ending in pierKey becomes a leaf
                ' here, and one ending in no key is dropped. If one key is a suffix of another, a
                ' record can appear under both categories.
                If item("filepath").ToString.EndsWith(pierKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    ' Name becomes the Filepath field of the leaf queries. Tag is compared with
                    ' the sub keys and tested with EndsWith to tell leaves from category nodes.
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(sNode, rNode)
                End If
            Next

            '桥台
            sNode = New TreeNode(abutmentKey)
            sNode.Name = abutmentKey
            sNode.Tag = abutmentKey
            AddChildNodes(pNode, sNode)
            ' The same parsed list is scanned once per category, so each record is tested against
            ' every key in turn.
            For i = 0 To pui_value.Count - 1
                Dim item = New Hashtable
                item = pui_value.Item(i)
                If item("filepath").ToString.EndsWith(abutmentKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(sNode, rNode)
                End If
            Next

            '墩身
            sNode = New TreeNode(pierBodyKey)
            sNode.Name = pierBodyKey
            sNode.Tag = pierBodyKey
            AddChildNodes(pNode, sNode)
            For i = 0 To pui_value.Count - 1
                Dim item = New Hashtable
                item = pui_value.Item(i)
                If item("filepath").ToString.EndsWith(pierBodyKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(sNode, rNode)
                End If
            Next
            ' The system and model categories get no leaves; their lists come only from
            ' whole-category queries.
            sNode = New TreeNode(systemKey)
            sNode.Name = systemKey
            sNode.Tag = systemKey
            AddChildNodes(pNode, sNode)

            ' The model node's Tag is modelKey, which the list dispatcher matches exactly; the
            ' download dispatcher instead tests the Tag with a literal suffix.
            sNode = New TreeNode(modelKey)
            sNode.Name = modelKey
            sNode.Tag = modelKey
            AddChildNodes(pNode, sNode)
        End If


        '排污管线
        Dim mNode As New TreeNode("路基及排水管线")
        ' This root's Tag is RailWayM, which getMeSelectedListView treats as a request to rebuild
        ' the whole tree.
        mNode.Name = "路基及排水管线"
        mNode.Tag = "RailWayM"
        TreeView1.Nodes.Add(mNode)

        '排水管道
        Dim mSNode As New TreeNode(pierKey)
        ' The text comes from pierKey but the Name and Tag are drainKey. Every dispatcher keys on
        ' Tag, so this node behaves as the drain category whatever it displays.
        mSNode.Name = drainKey
        mSNode.Tag = drainKey
        AddChildNodes(mNode, mSNode)
        ' The second root repeats the first root's pattern, with its own parsed list and its own
        ' keys.
        Dim pui_value1 As New List(Of Hashtable)
        Dim pUrl1 As String = HttpTool.ServerUrl + "/datamanager/SysSelect"
        ' This uses the same endpoint and form fields as the first request, but the key name comes
        ' from HttpTool.keyname rather than UserName.
        Dim ret1 As String = HttpTool.PostSend(pUrl1, "주keyType=主墩&主keyname=" & Http.HttpTool.keyname & "&RailWay=" & RailWay & "&ridge_type")
        ' A failure here exits after the first root is complete and this root holds only its first
        ' category. That category has no leaves, and the tree stays collapsed.
        If ret1.StartsWith("error") = True Or ret1 = "" Then
            MsgBox(ret1)
            Exit Sub
        Else
            pui_value1 = HttpTool.JsonToList(ret1)
        End If
        If pui_value1 IsNot Nothing Then
            For i = 0 To pui_value1.Count - 1
                Dim item = New Hashtable
                item = pui_value1.Item(i)
                ' Drain leaves are filtered the same way, by whether the record's filepath ends
                ' with drainKey.
                If item("filepath").ToString.EndsWith(drainKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(mSNode, rNode)
                End If
            Next

            '桥台
            mSNode = New TreeNode(abutmentKey)
            ' As with the drain node, the displayed text is borrowed from a first-root key, while
            ' the Tag drawingKey decides behaviour.
            mSNode.Name = drawingKey
            mSNode.Tag = drawingKey
            AddChildNodes(mNode, mSNode)
            For i = 0 To pui_value1.Count - 1
                Dim item = New Hashtable
                item = pui_value1.Item(i)
                If item("filepath").ToString.EndsWith(drawingKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(mSNode, rNode)
                End If
            Next

            '墩身
            mSNode = New TreeNode(pierBodyKey)
            ' This node shows the pier-body text but acts as the display category through its Tag.
            mSNode.Name = displayKey
            mSNode.Tag = displayKey
            AddChildNodes(mNode, mSNode)
            For i = 0 To pui_value1.Count - 1
                Dim item = New Hashtable
                item = pui_value1.Item(i)
                If item("filepath").ToString.EndsWith(displayKey) Then
                    Dim rNode As New TreeNode(item("file_name"))
                    rNode.Name = item("filepath")
                    rNode.Tag = item("filepath")
                    AddChildNodes(mSNode, rNode)
                End If
            Next

            mSNode = New TreeNode(systemKey)
            mSNode.Name = systemKey
            ' Name is systemKey and Tag meSystemKey, the same 系统: the first root's system branch
            ' lists it, then the meSystemKey branch lists it again under HttpTool.keyname.
            mSNode.Tag = meSystemKey
            AddChildNodes(mNode, mSNode)
        End If

        ' Expands every level so all leaves are visible. This is reached only when both requests
        ' succeed.
        TreeView1.ExpandAll()
    End Sub
    ''' <summary>
    ''' Adds a top-level node whose text and Name are both e, with no Tag set.
    ''' </summary>
    Private Sub AddRootNode(ByVal e As String)
        Dim uND As New TreeNode(e)
        uND.Name = e

        TreeView1.Nodes.Add(uND)
    End Sub
    ''' <summary>
    ''' Appends the second node under the first. Despite the parameter names, both arguments are
    ''' TreeNode objects, not names or text.
    ''' </summary>
    Public Sub AddChildNodes(ByVal ParendNodeName As TreeNode, ByVal ChildNodeText As TreeNode)
        ParendNodeName.Nodes.Add(ChildNodeText)
    End Sub
    ''' <summary>
    ''' Routes the selected node to a list query for the first root. An exact Tag match on a
    ''' category key runs a TaskPush summary. A Tag that ends in a category key without equalling
    ''' it, i.e. a leaf whose Tag is a filepath, runs SingleFileSelect for that path. The system and
    ''' model keys run a whole-category query. The method then hands over to getMeSelectedListView
    ''' unless a branch left early, so both roots' rules are tried on every selection.
    ''' </summary>
    Public Sub getSelectedListView()
        '桥梁

        If SelectedNode.Tag = "RailWayS" Then
            ' Rebuilding clears TreeView1, so SelectedNode then refers to a node that is no longer
            ' in the tree.
            Call getTreeView()
        Else
            If SelectedNode.Tag = pierKey Then
                ' This is the summary request for the pier category. The body always sends
                ' RailWay=rail, whatever the RailWay field holds.
                Dim ret As String = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/TaskPush", "主keyType=主墩&主keyname=" & UserName & "&RailWay=rail")
                ' An error, empty or "[]" reply shows the raw reply and exits, which also skips
                ' the getMeSelectedListView call at the end.
                If ret.StartsWith("error") = True Or ret = "" Or ret = "[]" Then
                    MsgBox(ret)
                    Exit Sub
                Else
                    Dim kl = HttpTool.JsonToList(ret)
                    ' Here the list is cleared before the Nothing check, so an unparsable reply
                    ' leaves an empty list. Most other branches clear only after a successful
                    ' parse and keep the old rows on failure.
                    ListViewA.Items.Clear()
                    If kl Is Nothing Then
                        Exit Sub
                    End If
                    If kl.Count > 0 Then
                        For i = 0 To kl.Count - 1
                            Dim item = New Hashtable
                            item = kl.Item(i)
                            ' Summary rows fill the four columns set by InitListView: file name, a
                            ' fixed type label, lastWriteTime and UserName. This branch sets no
                            ' row Tag.
                            Dim uND As New ListViewItem(item("file_name").ToString)
                            uND.SubItems.Add("桩墩构件")
                            uND.SubItems.Add(item("lastWriteTime"))
                            uND.SubItems.Add(item("UserName"))
                            ListViewA.Items.Add(uND)
                        Next
                    End If
                End If

            Else

                ' This branch handles a leaf under the pier category, whose filepath Tag ends with
                ' pierKey without being the category node itself.
                If SelectedNode.Tag.EndsWith(pierKey) And SelectedNode.Tag.ToString <> pierKey Then

                    Dim ret As String = ""
                    ' The leaf's Tag chooses the storage selector sent as RailWay: pierSubKeyB
                    ' sends local and pierSubKeyA sends personal. The leaf's Name supplies the
                    ' Filepath field.
                    If SelectedNode.Tag = pierSubKeyB Then
                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/rectus/SingleFileSelect", "主keyType=主墩&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=local")
                    ElseIf SelectedNode.Tag = pierSubKeyA Then
                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/rectus/SingleFileSelect", "主keyType=主墩&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=personal")
                    End If
                    ' An error, empty or "[]" reply shows a box and exits, skipping
                    ' getMeSelectedListView.
                    If ret.StartsWith("error") = True Or ret = "" Or ret = "[]" Then
                        MsgBox(ret)
                        Exit Sub
                    Else
                        Dim System As List(Of Hashtable) = HttpTool.JsonToList(ret)
                        If System Is Nothing Then
                            Exit Sub
                        End If
                        ListViewA.Items.Clear()

                        If System.Count > 0 Then
                            For i = 0 To System.Count - 1
                                Dim item = New Hashtable
                                item = System.Item(i)
                                ' Leaf rows put the record's filepath in the first cell and
                                ' Createtime in the time column, unlike summary rows, which use
                                ' file_name and lastWriteTime.
                                Dim uND As New ListViewItem(item("filepath").ToString)
                                uND.SubItems.Add("桩墩")
                                uND.SubItems.Add(item("Createtime"))
                                uND.SubItems.Add(item("UserName"))
                                ListViewA.Items.Add(uND)
                            Next
                        End If
                    End If


                Else


                    ' This is the abutment category summary. On an error, empty or "[]" reply it
                    ' does nothing, so the previous rows stay and control continues to
                    ' getMeSelectedListView.
                    If SelectedNode.Tag = abutmentKey Then
                        Dim Beam As String = HttpTool.PostSend(HttpTool.ServerUrl + "/datamanager/TaskPush", "主keyType=台帽&主keyname=" & UserName & "&RailWay=rail")
                        If Beam.StartsWith("error") = True Or Beam = "[]" Or Beam = "" Then
                        Else
                            Dim Draw = HttpTool.JsonToList(Beam)
                            If Draw Is Nothing Then
                                Exit Sub
                            End If
                            ListViewA.Items.Clear()
                            If Draw.Count > 0 Then
                                For i = 0 To Draw.Count - 1
                                    Dim item = New Hashtable
                                    item = Draw.Item(i)
                                    Dim uND As New ListViewItem(item("file_name").ToString)
                                    uND.SubItems.Add("台帽")
                                    uND.SubItems.Add(item("lastWriteTime"))
                                    uND.SubItems.Add(item("UserName"))
                                    ' Each row's Tag holds Createtime. ContextMenu_Click later
                                    ' compares a row Tag with abutmentSubKeyA to choose the
                                    ' Boolean passed to the download helper.
                                    uND.Tag = item("Createtime")
                                    ListViewA.Items.Add(uND)
                                Next
                            End If
                        End If
                    Else
                        ' For an abutment leaf, sub key B sends rail and sub key A sends local.
                        If SelectedNode.Tag.ToString.EndsWith(abutmentKey) = True And SelectedNode.Tag.ToString <> abutmentKey Then

                            ' This local String hides the form's Boolean RailWay field for the
                            ' rest of the block, so the field is left unchanged here.
                            Dim RailWay As String = ""
                            If (SelectedNode.Tag = abutmentSubKeyB) Then
                                RailWay = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=台帽&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=" & "rail" & "")
                            ElseIf SelectedNode.Tag = abutmentSubKeyA Then
                                RailWay = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=台帽&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=" & "local" & "")
                            End If

                            If (RailWay.StartsWith("error") = True Or RailWay = "[]" Or RailWay = "") Then
                            Else
                                Dim System As List(Of Hashtable) = HttpTool.JsonToList(RailWay)
                                If System Is Nothing Then
                                    Exit Sub
                                End If
                                ListViewA.Items.Clear()
                                If System.Count > 0 Then
                                    For i = 0 To System.Count - 1
                                        Dim Item = New Hashtable
                                        Item = System.Item(i)
                                        Dim SysList As New ListViewItem(Item("filepath").ToString)
                                        ' The type cell shows the leaf's Name, which is the
                                        ' filepath stored on the tree node rather than a fixed
                                        ' label.
                                        SysList.SubItems.Add(SelectedNode.Name)
                                        SysList.SubItems.Add(Item("Createtime"))
                                        SysList.SubItems.Add(Item("UserName"))
                                        SysList.Tag = Item("Createtime")
                                        ListViewA.Items.Add(SysList)
                                    Next
                                End If
                            End If
                        Else
                            ' The pier-body summary has the same shape as the abutment one: silent
                            ' on failure, with rows tagged by Createtime.
                            If SelectedNode.Tag = pierBodyKey Then

                                Dim Beam As String = HttpTool.PostSend(HttpTool.ServerUrl + "/datamanager/TaskPush", "主keyType=墩身&主keyname=" & UserName & "&RailWay=rail")
                                If (Beam.StartsWith("error") = True Or Beam = "[]" Or Beam = "") Then
                                Else
                                    Dim Draw = HttpTool.JsonToList(Beam)
                                    If Draw Is Nothing Then
                                        Exit Sub
                                    End If
                                    ListViewA.Items.Clear()
                                    If Draw.Count > 0 Then
                                        For i = 0 To Draw.Count - 1
                                            Dim item = New Hashtable
                                            item = Draw.Item(i)
                                            Dim uND As New ListViewItem(item("file_name").ToString)
                                            uND.SubItems.Add("墩身")
                                            uND.SubItems.Add(item("lastWriteTime"))
                                            uND.SubItems.Add(item("UserName"))
                                            uND.Tag = item("Createtime")
                                            ListViewA.Items.Add(uND)
                                        Next
                                    End If
                                End If
                            Else
                                ' For a pier-body leaf, sub key B sends rail and sub key A sends
                                ' local.
                                If SelectedNode.Tag.ToString.EndsWith(pierBodyKey) = True And SelectedNode.Tag.ToString <> pierBodyKey Then

                                    Dim Pict As String = ""
                                    If (SelectedNode.Tag = pierBodySubKeyB) Then
                                        Pict = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=墩身&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=" & "rail" & "")
                                    ElseIf (SelectedNode.Tag = pierBodySubKeyA) Then
                                        Pict = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=墩身&主keyname=" & UserName & "&Filepath=" & SelectedNode.Name & "&RailWay=" & "local" & "")
                                    End If

                                    If (Pict.StartsWith("error") = True Or Pict = "[]" Or Pict = "") Then
                                    Else
                                        Dim System As List(Of Hashtable) = HttpTool.JsonToList(Pict)
                                        If System Is Nothing Then
                                            Exit Sub
                                        End If
                                        ListViewA.Items.Clear()
                                        If System.Count > 0 Then
                                            For i = 0 To System.Count - 1
                                                Dim Item = New Hashtable
                                                Item = System.Item(i)
                                                Dim SysList As New ListViewItem(Item("filepath").ToString)
                                                SysList.SubItems.Add(SelectedNode.Name)
                                                SysList.SubItems.Add(Item("Createtime"))
                                                SysList.SubItems.Add(Item("UserName"))
                                                SysList.Tag = Item("Createtime")
                                                ListViewA.Items.Add(SysList)
                                            Next
                                        End If
                                    End If


                                Else
                                    '系统
                                    If SelectedNode.Tag.ToString = systemKey Then

                                        ' The system category sends a SingleFileSelect with no
                                        ' Filepath field. Only a node tagged exactly systemKey
                                        ' gets here, which excludes the second root's system node
                                        ' tagged meSystemKey.
                                        Dim System As String = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=系统&主keyname=" & UserName & "&RailWay=rail")
                                        If (System.StartsWith("error") = True Or System = "[]" Or System = "") Then
                                        Else
                                            Dim System_ As List(Of Hashtable) = HttpTool.JsonToList(System)
                                            If System_ Is Nothing Then
                                                Exit Sub
                                            End If
                                            ListViewA.Items.Clear()
                                            If System_.Count > 0 Then
                                                For i = 0 To System_.Count - 1
                                                    Dim item = New Hashtable
                                                    item = System_.Item(i)
                                                    Dim uND As New ListViewItem(item("filepath").ToString)
                                                    uND.SubItems.Add(SelectedNode.Name)
                                                    uND.SubItems.Add(item("lastWriteTime"))
                                                    uND.SubItems.Add(item("UserName"))
                                                    uND.Tag = item("Createtime")
                                                    ListViewA.Items.Add(uND)
                                                Next
                                            End If
                                        End If
                                    Else
                                        If SelectedNode.Tag.ToString = modelKey Then

                                            ' The model category uses the same whole-category
                                            ' request and row layout as the system branch, with
                                            ' the model key type.
                                            Dim BuildDemo As String = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=模型&主keyname=" & UserName & "&RailWay=rail")
                                            If (BuildDemo.StartsWith("error") = True Or BuildDemo = "[]" Or BuildDemo = "") Then
                                            Else
                                                Dim BuildDemo_ As List(Of Hashtable) = HttpTool.JsonToList(BuildDemo)
                                                If BuildDemo_ Is Nothing Then
                                                    Exit Sub
                                                End If
                                                ListViewA.Items.Clear()
                                                If BuildDemo_.Count > 0 Then
                                                    For i = 0 To BuildDemo_.Count - 1
                                                        Dim item = New Hashtable
                                                        item = BuildDemo_.Item(i)
                                                        Dim uND As New ListViewItem(item("filepath").ToString)
                                                        uND.SubItems.Add(SelectedNode.Name)
                                                        uND.SubItems.Add(item("lastWriteTime"))
                                                        uND.SubItems.Add(item("UserName"))
                                                        uND.Tag = item("Createtime")
                                                        ListViewA.Items.Add(uND)
                                                    Next
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            End If

        End If
        ' This runs for every selection that did not exit early. Its branches match second-root
        ' Tags, so a first-root node normally leaves the list alone here, unless its Tag also
        ' equals or ends with a second-root key.
        getMeSelectedListView()
    End Sub
    ''' <summary>
    ''' These category keys are compared by exact Tag equality to choose a summary list and by
    ''' EndsWith to recognise leaves. A leaf Tag is a filepath that ends in its category's key.
    ''' Each key is the 主keyType that its own branch sends.
    ''' </summary>
    Dim pierKey As String = "主墩"
    Dim abutmentKey As String = "台帽"
    Dim pierBodyKey As String = "墩身"
    Dim systemKey As String = "系统"
    Dim modelKey As String = "模型"
    ''' <summary>
    ''' In each B/A sub-key pair, the sub key a leaf Tag equals picks the RailWay selector in the
    ''' list query and the Boolean in the download. A gives True and B gives False in every download
    ''' dispatch. No file shows their values, so they stay unset.
    ''' </summary>
    Dim abutmentSubKeyB As String
    Dim abutmentSubKeyA As String
    Dim pierSubKeyB As String
    Dim pierSubKeyA As String
    Dim pierBodySubKeyB As String
    Dim pierBodySubKeyA As String
    ''' <summary>
    ''' These keys serve the second root's categories. getMeSelectedListView and ContextMenu_ClickA
    ''' use them in the same equality and suffix tests as the first root's keys.
    ''' </summary>
    Dim drainKey As String = "原始资料"
    Dim drawingKey As String = "成图"
    Dim displayKey As String = "三维展示"
    Dim meSystemKey As String = "系统"
    Dim meModelKey As String = "模型"
    Dim drawingSubKeyB As String
    Dim drawingSubKeyA As String
    ''' <summary>
    ''' The selection is recorded before dispatching because the list queries and the later download
    ''' handler read SelectedNode, not the event arguments.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal e As Object, ByVal o As TreeViewEventArgs) Handles TreeView1.AfterSelect

        SelectedNode = TreeView1.SelectedNode
        getSelectedListView()
    End Sub
    ''' <summary>
    ''' These are the B/A sub keys for drain and display leaves, paired the same way as the first
    ''' root's.
    ''' </summary>
    Dim drainSubKeyB As String
    Dim drainSubKeyA As String
    Dim displaySubKeyB As String
    Dim displaySubKeyA As String

    ''' <summary>
    ''' The order matters. The tree is built first, then the menu is attached, then InitListView
    ''' replaces the columns and clears the rows, so nothing listed before this point survives.
    ''' </summary>
    Private Sub 文件管理_Load(ByVal e As Object, ByVal o As EventArgs) Handles MyBase.Load

        getTreeView()
        SetEvent()

        InitListView()

    End Sub
    ''' <summary>
    ''' Creates a fresh strip with one download entry and attaches it to ListViewA only, so
    ''' right-clicking the tree shows no menu. Calling this again attaches a new strip and handler,
    ''' and the old strip is left without a control.
    ''' </summary>
    Public Sub SetEvent()
        ContextMenu = New ContextMenuStrip
        ContextMenu.Items.Clear()
        ContextMenu.Items.Add("下载文件")
        ListViewA.ContextMenuStrip = ContextMenu
        AddHandler ContextMenu.ItemClicked, AddressOf ContextMenu_Click
    End Sub
    ''' <summary>
    ''' Turns on multi-row, full-row selection and the four-column details view. Every dispatcher
    ''' shapes its rows for this view: a label cell plus three sub-items.
    ''' </summary>
    Friend Sub InitListView()
        Me.ListViewA.AllowDrop = True
        Me.ListViewA.MultiSelect = True
        Me.ListViewA.FullRowSelect = True

        Dim A As New ColumnHeader
        Dim B As New ColumnHeader
        Dim C As New ColumnHeader
        Dim D As New ColumnHeader
        Dim E As New ColumnHeader
        Me.ListViewA.View = View.Details

        A.Text = "文件名"
        B.Text = "文件类型"
        C.Text = "更新时间"
        D.Text = "所属"
        A.TextAlign = HorizontalAlignment.Center
        B.TextAlign = HorizontalAlignment.Center
        C.TextAlign = HorizontalAlignment.Center
        D.TextAlign = HorizontalAlignment.Center
        A.Width = 300
        B.Width = 100
        C.Width = 100
        D.Width = 300

        ' Clearing before adding keeps exactly four columns across repeated calls instead of
        ' growing; the rows are cleared too.
        Me.ListViewA.Columns.Clear()
        Me.ListViewA.Items.Clear()
        Me.ListViewA.Columns.Add(A)
        Me.ListViewA.Columns.Add(B)
        Me.ListViewA.Columns.Add(C)
        Me.ListViewA.Columns.Add(D)
    End Sub
    ''' <summary>
    ''' This property hides the form's inherited ContextMenu member, so inside this class
    ''' ContextMenu means this strip.
    ''' </summary>
    Public Property ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Starts a download for the selected tree node and the first selected list row, then runs
    ''' ContextMenu_ClickA for the second root. A category node passes the row text as the path and
    ''' calls a directory method. A leaf passes the tree node's text, the row text and a Boolean
    ''' from its sub key, then calls a file method.
    ''' </summary>
    Sub ContextMenu_Click(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)

        ' Any runtime error, such as SelectedItems(0) with no row selected, stops the download and
        ' is shown in a message box. An error inside ContextMenu_ClickA, which has no handler of
        ' its own, returns here and is shown the same way.
        On Error GoTo DownloadFailed
        Dim pagetype As String = SelectedNode.Tag
        Dim RailWay_local As Boolean

        ' The strip has only one entry, so this checks that the download entry is the highlighted
        ' item when the click arrives.
        If (ContextMenu.Items.Item(0).Selected) Then
            If SelectedNode.Tag = pierKey Then
                ' Only the first selected row is used, even though the list allows several rows to
                ' be selected.
                Dim RailWay_path As String = Me.ListViewA.SelectedItems(0).Text

                ' The flag is True only when the row's Tag equals pierSubKeyA; any other Tag,
                ' including none, gives False.
                If Me.ListViewA.SelectedItems(0).Tag = pierSubKeyA Then
                    RailWay_local = True

                Else
                    RailWay_local = False
                End If
                Dim DownItemTool As New DownItemTool(UserID, UserName, RailWay_path, "", RailWay_local)
                DownItemTool.DownItemDir()
            Else
                If ((SelectedNode.Tag.ToString.EndsWith(pierKey) = True) And SelectedNode.Tag.ToString <> pierKey) Then
                    ' For a leaf, both the tree node's text, which is the record's file_name, and
                    ' the row's first cell, which is a filepath, go to the helper.
                    Dim item_name As String = TreeView1.SelectedNode.Text
                    Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                    Dim DownItemTool1 As DownItemTool
                    If SelectedNode.Tag.ToString = pierSubKeyA Then
                        DownItemTool1 = New DownItemTool(UserID, UserName, item_name, Filepath, True)
                    ElseIf SelectedNode.Tag.ToString = pierSubKeyB Then
                        DownItemTool1 = New DownItemTool(UserID, UserName, item_name, Filepath, False)
                    End If
                    DownItemTool1.DownRouteFile()
                Else
                    If SelectedNode.Tag = abutmentKey Then
                        Dim RailWay_path_ As String = Me.ListViewA.SelectedItems(0).Text
                        If Me.ListViewA.SelectedItems(0).Tag = abutmentSubKeyA Then
                            RailWay_local = True
                        Else
                            RailWay_local = False
                        End If
                        ' The abutment category uses DownBeamTool with the same row-Tag rule, here
                        ' against abutmentSubKeyA.
                        Dim DownBeamTool As New DownBeamTool(UserID, UserName, RailWay_path_, "", RailWay_local)
                        DownBeamTool.DownBeamDir()
                    Else
                        If (SelectedNode.Tag.ToString.EndsWith(abutmentKey) = True) And (SelectedNode.Tag.ToString <> abutmentKey) Then
                            Dim item_name As String = TreeView1.SelectedNode.Text
                            Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                            Dim DownItemTool1 As DownBeamTool
                            If SelectedNode.Tag.ToString = abutmentSubKeyA Then
                                DownItemTool1 = New DownBeamTool(UserID, UserName, item_name, Filepath, True)
                            ElseIf SelectedNode.Tag.ToString = abutmentSubKeyB Then
                                DownItemTool1 = New DownBeamTool(UserID, UserName, item_name, Filepath, False)
                            End If
                            DownItemTool1.DownBeamFile()
                        Else
                            If (SelectedNode.Tag = pierBodyKey) Then
                                Dim Beam_path As String = Me.ListViewA.SelectedItems(0).Text
                                Dim RailWay_local_ As Boolean
                                If Me.ListViewA.SelectedItems(0).Tag = pierBodySubKeyA Then
                                    RailWay_local_ = True
                                Else
                                    RailWay_local_ = False
                                End If
                                ' The pier-body category uses DownPierTool, with its own local
                                ' flag compared against pierBodySubKeyA.
                                Dim DownPierTool As New DownPierTool(UserID, UserName, Beam_path, "", RailWay_local_)
                                DownPierTool.DownPierDir()
                            Else
                                If ((SelectedNode.Tag.ToString.EndsWith(pierBodyKey) = True) And SelectedNode.Tag.ToString <> pierBodyKey) Then
                                    Dim item_name As String = TreeView1.SelectedNode.Text
                                    Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                                    Dim DownPierTool As DownPierTool
                                    ' Here the download call sits inside each sub-key arm, so a
                                    ' leaf Tag matching neither sub key starts nothing.
                                    If SelectedNode.Tag.ToString = pierBodySubKeyA Then
                                        DownPierTool = New DownPierTool(UserID, UserName, item_name, Filepath, True)
                                        DownPierTool.DownPierFile()
                                    ElseIf SelectedNode.Tag.ToString = pierBodySubKeyB Then
                                        DownPierTool = New DownPierTool(UserID, UserName, item_name, Filepath, False)
                                        DownPierTool.DownPierFile()
                                    End If
                                Else
                                    If (SelectedNode.Tag = systemKey) Then
                                        ' DownSystemTool receives UserID, a fixed type label and
                                        ' UserName. No list row is read, so this branch works even
                                        ' when no row is selected.
                                        Dim File As New DownSystemTool(UserID, "系统", UserName)
                                        File.DownSystemDir()
                                    Else
                                        ' The model node is recognised by a literal suffix on its
                                        ' Tag rather than by modelKey. The row Tag then chooses
                                        ' the Boolean: meSystemKey gives False, systemKey gives
                                        ' True, and anything else downloads nothing.
                                        If ((SelectedNode.Tag.ToString.EndsWith("模型"))) Then
                                            If (Me.ListViewA.SelectedItems(0).Tag.ToString = meSystemKey) Then
                                                Dim DownModelTool As New DownModelTool(UserID, False, UserName)
                                                DownModelTool.DownModel()
                                            ElseIf (Me.ListViewA.SelectedItems(0).Tag.ToString = systemKey) Then
                                                Dim DownModelTool As New DownModelTool(UserID, True, UserName)
                                                DownModelTool.DownModel()
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If

                    End If
                End If
            End If
            ' This runs after the first-root dispatch on every click of the entry. Its branches
            ' match second-root Tags, so usually only one of the two dispatchers acts.
            ContextMenu_ClickA()
        End If

        Exit Sub
DownloadFailed:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Second-root counterpart of getSelectedListView. The RailWayM root rebuilds the tree,
    ''' category Tags fetch summaries and leaf Tags fetch per-path lists, all sending
    ''' HttpTool.keyname as the key name. Rows here show a name, a type, the filepath with "//"
    ''' removed and a time.
    ''' </summary>
    Public Sub getMeSelectedListView()
        '桥梁

        If SelectedNode.Tag = "RailWayM" Then
            Call getTreeView()
        Else
            If SelectedNode.Tag = drainKey Then
                ' On failure this branch shows the reply but does not exit. Nothing follows the If
                ' chain, so the effect is the same as exiting.
                Dim ret As String = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/TaskPush", "主keyType=原始资料&主keyname=" & Http.HttpTool.keyname & "&RailWay=rail")
                If ret.StartsWith("error") = True Or ret = "" Or ret = "[]" Then
                    MsgBox(ret)
                Else
                    Dim pui_value As List(Of Hashtable) = HttpTool.JsonToList(ret)
                    ListViewA.Items.Clear()
                    If pui_value Is Nothing Then
                        Exit Sub
                    End If
                    If pui_value.Count > 0 Then
                        For i = 0 To pui_value.Count - 1
                            Dim item = New Hashtable
                            item = pui_value.Item(i)
                            Dim uND As New ListViewItem(item("file_name").ToString)
                            uND.SubItems.Add("原始资料")
                            ' Replace removes each "//" outright rather than collapsing it to one
                            ' slash, so "a//b.dwg" displays as "ab.dwg".
                            uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                            ' In these rows the fourth column receives Createtime, while the third
                            ' holds the cleaned path.
                            uND.SubItems.Add(item("Createtime"))
                            ListViewA.Items.Add(uND)
                        Next
                    End If
                End If
            Else

                ' For a drain leaf, sub key B sends rail and A sends local, with the leaf's Name
                ' as Filepath. An error, empty or "[]" reply shows a box.
                If SelectedNode.Tag.EndsWith(drainKey) And SelectedNode.Tag.ToString <> drainKey Then
                    Dim ret As String = ""
                    If SelectedNode.Tag = drainSubKeyB Then
                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/rectus/SingleFileSelect", "主keyType=原始资料&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=rail")
                    ElseIf SelectedNode.Tag = drainSubKeyA Then
                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/rectus/SingleFileSelect", "主keyType=原始资料&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=local")
                    End If

                    If (ret.StartsWith("error") = True Or ret = "" Or ret = "[]") Then
                        MsgBox(ret)
                    Else
                        Dim System As List(Of Hashtable) = HttpTool.JsonToList(ret)
                        If System Is Nothing Then
                            Exit Sub
                        End If
                        ListViewA.Items.Clear()
                        If System.Count > 0 Then
                            For i = 0 To System.Count - 1
                                Dim item = New Hashtable
                                item = System.Item(i)
                                Dim uND As New ListViewItem(item("filepath").ToString)
                                uND.SubItems.Add("原始资料")
                                uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                                uND.SubItems.Add(item("Createtime"))
                                ListViewA.Items.Add(uND)
                            Next
                        End If
                    End If


                Else
                    ' This is the drawing category summary, which is silent on failure and tags
                    ' each row with Createtime.
                    If SelectedNode.Tag = drawingKey Then
                        Dim Beam As String = HttpTool.PostSend(HttpTool.ServerUrl + "/datamanager/TaskPush", "主keyType=成图&主keyname=" & Http.HttpTool.keyname & "&RailWay=rail")
                        If Beam.StartsWith("error") = True Or Beam = "[]" Or Beam = "" Then
                        Else
                            Dim Draw = HttpTool.JsonToList(Beam)
                            If Draw Is Nothing Then
                                Exit Sub
                            End If
                            ListViewA.Items.Clear()
                            If Draw.Count > 0 Then
                                For i = 0 To Draw.Count - 1
                                    Dim item = New Hashtable
                                    item = Draw.Item(i)
                                    Dim uND As New ListViewItem(item("file_name").ToString)
                                    uND.SubItems.Add("成图")
                                    uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                                    uND.SubItems.Add(item("lastWriteTime"))
                                    ' Row Tags hold Createtime; ContextMenu_ClickA compares them
                                    ' with drawingSubKeyA to set the RailWay field.
                                    uND.Tag = item("Createtime")
                                    ListViewA.Items.Add(uND)
                                Next
                            End If
                        End If
                    Else
                        ' A drawing leaf queries SelectBuildModelPath with its own key type, not
                        ' SingleFileSelect. B sends rail and A sends local.
                        If (SelectedNode.Tag.ToString.EndsWith(drawingKey) = True) And (SelectedNode.Tag.ToString <> drawingKey) Then
                            Dim ret As String = ""
                            If (SelectedNode.Tag = drawingSubKeyB) Then
                                ret = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/SelectBuildModelPath", "主keyType=建模路径&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=rail")

                            ElseIf (SelectedNode.Tag = drawingSubKeyA) Then
                                ret = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/SelectBuildModelPath", "主keyType=建模路径&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=local")

                            End If
                            If (ret.StartsWith("error") = True Or ret = "[]" Or ret = "") Then
                            Else
                                Dim Path_ As List(Of Hashtable) = HttpTool.JsonToList(ret)
                                If Path_ Is Nothing Then
                                    Exit Sub
                                End If
                                ListViewA.Items.Clear()
                                If Path_.Count > 0 Then
                                    For i = 0 To Path_.Count - 1
                                        Dim item = New Hashtable
                                        item = Path_.Item(i)
                                        Dim uND As New ListViewItem(item("filepath").ToString)
                                        uND.SubItems.Add(SelectedNode.Name)
                                        uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                                        uND.SubItems.Add(item("lastWriteTime"))
                                        uND.Tag = item("Createtime")
                                        ListViewA.Items.Add(uND)
                                    Next
                                End If
                            End If

                        Else
                            ' The display category summary goes to SingleFileSelect with the
                            ' display key type rather than to TaskPush.
                            If (SelectedNode.Tag = displayKey) Then


                                Dim BuildDemo As String = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=三维展示&主keyname=" & Http.HttpTool.keyname & "&RailWay=rail")
                                If BuildDemo.StartsWith("error") = True Or BuildDemo = "[]" Or BuildDemo = "" Then
                                Else
                                    Dim System_ As List(Of Hashtable) = HttpTool.JsonToList(BuildDemo)
                                    If System_ Is Nothing Then
                                        Exit Sub
                                    End If
                                    ListViewA.Items.Clear()
                                    If System_.Count > 0 Then
                                        For i = 0 To System_.Count - 1
                                            Dim item = New Hashtable
                                            item = System_.Item(i)
                                            Dim uND As New ListViewItem(item("filepath").ToString)
                                            uND.SubItems.Add("三维展示")
                                            uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                                            uND.SubItems.Add(item("lastWriteTime"))
                                            uND.Tag = item("Createtime")
                                            ListViewA.Items.Add(uND)
                                        Next
                                    End If
                                End If
                            Else
                                ' A display leaf follows the same pattern as a drawing leaf, with
                                ' the path key type for display records.
                                If (SelectedNode.Tag.ToString.EndsWith(displayKey) = True) And (SelectedNode.Tag.ToString <> displayKey) Then
                                    Dim ret As String = ""
                                    If (SelectedNode.Tag = displaySubKeyB) Then
                                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/SelectBuildModelPath", "主keyType=三维路径&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=rail")

                                    ElseIf (SelectedNode.Tag = displaySubKeyA) Then
                                        ret = HttpTool.PostSend(HttpTool.ServerUrl & "/datamanager/SelectBuildModelPath", "主keyType=三维路径&主keyname=" & Http.HttpTool.keyname & "&Filepath=" & SelectedNode.Name & "&RailWay=local")

                                    End If
                                    If (ret.StartsWith("error") = True Or ret = "[]" Or ret = "") Then
                                    Else
                                        Dim Path_ As List(Of Hashtable) = HttpTool.JsonToList(ret)
                                        If Path_ Is Nothing Then
                                            Exit Sub
                                        End If
                                        ListViewA.Items.Clear()
                                        If Path_.Count > 0 Then
                                            For i = 0 To Path_.Count - 1
                                                Dim item = New Hashtable
                                                item = Path_.Item(i)
                                                Dim uND As New ListViewItem(item("filepath").ToString)
                                                uND.SubItems.Add(SelectedNode.Name)
                                                uND.SubItems.Add(item("filepath").ToString.Replace("//", ""))
                                                uND.SubItems.Add(item("lastWriteTime"))
                                                uND.Tag = item("Createtime")
                                                ListViewA.Items.Add(uND)
                                            Next
                                        End If
                                    End If
                                Else
                                    ' The second root's system node reaches this branch through
                                    ' its meSystemKey Tag. Its rows use the first-root layout,
                                    ' with UserName in the last column and no path cell.
                                    If SelectedNode.Tag.ToString = meSystemKey Then

                                        Dim BuildDemo As String = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=系统&主keyname=" & Http.HttpTool.keyname & "&RailWay=rail")
                                        If (BuildDemo.StartsWith("error") = True Or BuildDemo = "[]" Or BuildDemo = "") Then
                                        Else
                                            Dim System_ As List(Of Hashtable) = HttpTool.JsonToList(BuildDemo)
                                            If System_ Is Nothing Then
                                                Exit Sub
                                            End If
                                            ListViewA.Items.Clear()
                                            If System_.Count > 0 Then
                                                For i = 0 To System_.Count - 1
                                                    Dim item = New Hashtable
                                                    item = System_.Item(i)
                                                    Dim uND As New ListViewItem(item("filepath").ToString)
                                                    uND.SubItems.Add(SelectedNode.Name)
                                                    uND.SubItems.Add(item("lastWriteTime"))
                                                    uND.SubItems.Add(item("UserName"))
                                                    uND.Tag = item("Createtime")
                                                    ListViewA.Items.Add(uND)
                                                Next
                                            End If
                                        End If

                                    Else
                                        ' This model list uses the same request and layout as the
                                        ' system branch, with the model key type.
                                        If SelectedNode.Tag.ToString = meModelKey Then

                                            Dim BuildDemo As String = HttpTool.PostSend(HttpTool.ServerUrl + "/rectus/SingleFileSelect", "主keyType=模型&主keyname=" & Http.HttpTool.keyname & "&RailWay=rail")
                                            If (BuildDemo.StartsWith("error") = True Or BuildDemo = "[]" Or BuildDemo = "") Then
                                            Else
                                                Dim BuildDemo_ As List(Of Hashtable) = HttpTool.JsonToList(BuildDemo)
                                                If BuildDemo_ Is Nothing Then
                                                    Exit Sub
                                                End If
                                                ListViewA.Items.Clear()
                                                If BuildDemo_.Count > 0 Then
                                                    For i = 0 To BuildDemo_.Count - 1
                                                        Dim item = New Hashtable
                                                        item = BuildDemo_.Item(i)
                                                        Dim uND As New ListViewItem(item("filepath").ToString)
                                                        uND.SubItems.Add(SelectedNode.Name)
                                                        uND.SubItems.Add(item("lastWriteTime"))
                                                        uND.SubItems.Add(item("UserName"))
                                                        uND.Tag = item("Createtime")
                                                        ListViewA.Items.Add(uND)
                                                    Next
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Download dispatcher for second-root nodes. It is called only from ContextMenu_Click, so it
    ''' runs under that method's error handler. It chooses a helper by Tag like the
    ''' first-root dispatcher but calls the Me-prefixed methods.
    ''' </summary>
    Sub ContextMenu_ClickA()

        If (SelectedNode.Tag = drainKey) Then

            ' As in the first-root dispatcher, only the first selected row's text is used as the
            ' path.
            Dim path As String = Me.ListViewA.SelectedItems(0).Text

            ' RailWay becomes True only when the row's Tag equals drainSubKeyA. The value is stored
            ' in the form's field, not a local, and getTreeView later sends it.
            If Me.ListViewA.SelectedItems(0).Tag = drainSubKeyA Then
                RailWay = True

            Else
                RailWay = False
            End If
            Dim DownItemTool As New DownItemTool(UserID, UserName, path, "", RailWay)
            DownItemTool.DownMeItemDir()
        Else
            ' For a drain leaf, sub key A gives True and B gives False. The tree node's text and
            ' the row text are passed as in the first-root leaf branches.
            If SelectedNode.Tag.ToString.EndsWith(drainKey) = True And SelectedNode.Tag.ToString <> drainKey Then


                Dim item_name As String = TreeView1.SelectedNode.Text
                Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                Dim DownItemTool1 As DownItemTool
                If SelectedNode.Tag.ToString = drainSubKeyA Then
                    DownItemTool1 = New DownItemTool(UserID, UserName, item_name, Filepath, True)
                ElseIf SelectedNode.Tag.ToString = drainSubKeyB Then
                    DownItemTool1 = New DownItemTool(UserID, UserName, item_name, Filepath, False)
                End If
                DownItemTool1.DownMeRouteFile()
            Else
                ' For the drawing category, the field becomes True only when the row Tag equals
                ' drawingSubKeyA, and DownBeamTool's Me directory method is called.
                If SelectedNode.Tag = drawingKey Then
                    Dim path As String = Me.ListViewA.SelectedItems(0).Text

                    If Me.ListViewA.SelectedItems(0).Tag = drawingSubKeyA Then
                        RailWay = True

                    Else
                        RailWay = False
                    End If
                    Dim DownBeamTool As New DownBeamTool(UserID, UserName, path, "", RailWay)
                    DownBeamTool.DownMeBeamDir()
                Else
                    ' A drawing leaf passes the tree node's text and the row text to
                    ' DownBeamTool's Me file method.
                    If (SelectedNode.Tag.ToString.EndsWith(drawingKey) = True) And (SelectedNode.Tag.ToString <> drawingKey) Then
                        Dim item_name As String = TreeView1.SelectedNode.Text
                        Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                        Dim DownItemTool1 As DownBeamTool
                        If SelectedNode.Tag.ToString = drawingSubKeyA Then
                            DownItemTool1 = New DownBeamTool(UserID, UserName, item_name, Filepath, True)
                        ElseIf SelectedNode.Tag.ToString = drawingSubKeyB Then
                            DownItemTool1 = New DownBeamTool(UserID, UserName, item_name, Filepath, False)
                        End If
                        DownItemTool1.DownMeBeamFile()
                    Else
                        ' For the display category, the row Tag is compared with displaySubKeyA,
                        ' the result is stored in RailWay, and DownPierTool's Me directory method
                        ' is called.
                        If (SelectedNode.Tag = displayKey) Then
                            Dim path As String = Me.ListViewA.SelectedItems(0).Text
                            If Me.ListViewA.SelectedItems(0).Tag = displaySubKeyA Then
                                RailWay = True

                            Else
                                RailWay = False
                            End If
                            Dim DownPierTool As New DownPierTool(UserID, UserName, path, "", RailWay)
                            DownPierTool.DownMePierDir()
                        Else
                            ' For a display leaf the call sits inside each sub-key arm, so a Tag
                            ' matching neither sub key starts no download.
                            If (SelectedNode.Tag.ToString.EndsWith(displayKey) = True) And SelectedNode.Tag.ToString <> displayKey Then
                                Dim item_name As String = TreeView1.SelectedNode.Text
                                Dim Filepath As String = Me.ListViewA.SelectedItems(0).Text
                                Dim DownPierTool As DownPierTool
                                If SelectedNode.Tag.ToString = displaySubKeyA Then
                                    DownPierTool = New DownPierTool(UserID, UserName, item_name, Filepath, True)
                                    DownPierTool.DownMePierFile()
                                ElseIf SelectedNode.Tag.ToString = displaySubKeyB Then
                                    DownPierTool = New DownPierTool(UserID, UserName, item_name, Filepath, False)
                                    DownPierTool.DownMePierFile()

                                End If

                            Else
                                ' The second root's system node uses the same helper and arguments
                                ' as the first root's system branch, but calls its Me directory
                                ' method. No list row is read.
                                If (SelectedNode.Tag = meSystemKey) Then
                                    Dim File As New DownSystemTool(UserID, "系统", UserName)
                                    File.DownMeSystemDir()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub
End Class
