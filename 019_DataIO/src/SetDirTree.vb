Imports DataIO
Imports Maths

' Moved here from 024_FormSet to break the DataIO/FormSet cycle: it builds its trees from
' DataIO.BeamMain/RouteMain/PierMain, and keeps its name FormSet.SetDirTree for its callers.
Namespace Global.FormSet

''' <summary>
''' Builds a two-pane view inside the given panel. The left tree lists the component folders under
''' DirPath. The right tree lists the folders under FilePath for the chosen component. Left clicks
''' keep MyDir, FileID and both combo boxes in step with the trees. The constructor stores its
''' arguments before calling SetDirTreeView because that method reads all of them.
''' </summary>
Public Class SetDirTree
    Private MyPanel1 As Panel
    Private MyDirComboBox As ComboBox
    Private MyFileComboBox As ComboBox
    Public UserID As String
    Public RailWay As Boolean
    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, _
                   ByVal PanelA As Panel, ByVal DirComboBox As ComboBox, ByVal FileComboBox As ComboBox)
        Me.UserID = UserID
        Me.RailWay = RailWay
        MyDirComboBox = DirComboBox
        MyFileComboBox = FileComboBox
        MyPanel1 = PanelA
        FormMethod.Clear(MyPanel1)
        SetDirTreeView()
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can point the left tree at another root; the base reads the
    ''' beam folder for UserID and RailWay.
    ''' </summary>
    Public Overridable ReadOnly Property DirPath As String
        Get
            Return BeamMain.GetDirPath(UserID, RailWay)
        End Get
    End Property

    ''' <summary>
    ''' Default property, so an instance indexed by a component folder name gives that component's
    ''' file folder; SetFileDirTreeView reads it this way.
    ''' </summary>
    Default Public Overridable ReadOnly Property FilePath(ByVal BeamDir As String) As String
        Get
            Return BeamMain.GetFilePath(UserID, BeamDir, RailWay)
        End Get
    End Property

    ''' <summary>
    ''' Besides titling the left group box, this text picks which server path FolderEdit gets; any
    ''' text other than the three tested in SetDirTreeView leaves ServerFilePath unset.
    ''' </summary>
    Public Overridable ReadOnly Property DirTreeText As String
        Get
            Return "梁构件"
        End Get
    End Property

    Public Overridable ReadOnly Property FileTreeText As String
        Get
            Return "梁生成文件"
        End Get
    End Property

    ''' <summary>
    ''' Name of the selected component folder, set from the first combo item on build and from each
    ''' left-tree click, and used to build the right tree.
    ''' </summary>
    Public Property MyDir As String
    Public Property FileID As String


    Private WithEvents MySpliter1 As SplitContainer
    Friend WithEvents ItemTree As TreeView
    Friend WithEvents RouteTree As TreeView
    Private MySpliter1GroupBoxA1 As GroupBox
    Private MySpliter1GroupBoxA2 As GroupBox
    Private DirTreeViewAPathBox As FolderEdit
    Private FileTreeViewAPathBox As FolderEdit
    Private ItemTreeRightMenu As ContextMenuStrip
    Private Sub SetDirTreeView()
        '建立一个组合框 将tree titleBox放在其中
        Dim spliter1 As New SplitContainer()
        MySpliter1 = spliter1
        MySpliter1.Show()
        MySpliter1.Parent = MyPanel1
        MySpliter1.Orientation = Orientation.Vertical
        MySpliter1.Size = New Size(200, 600)
        MySpliter1.Dock = DockStyle.Fill

        MySpliter1GroupBoxA1 = New GroupBox
        MySpliter1GroupBoxA1.Text = DirTreeText
        MySpliter1GroupBoxA1.Dock = DockStyle.Fill
        MySpliter1GroupBoxA1.Parent = MySpliter1.Panel1
        MySpliter1.Panel1.BackColor = Color.FromArgb(255, 255, 192)

        MySpliter1GroupBoxA2 = New GroupBox
        MySpliter1GroupBoxA2.Text = ""
        MySpliter1GroupBoxA2.Dock = DockStyle.Fill
        MySpliter1GroupBoxA2.Parent = MySpliter1.Panel2
        MySpliter1.Panel2.BackColor = Color.FromArgb(255, 255, 192)

        '显示tree
        TreeViewSet.SetTreeView(DirPath, MySpliter1GroupBoxA1, MyDirComboBox, ItemTree)
        ' ItemTree is still Nothing at the first build, so SetTreeView above creates it and hands
        ' it back through its ByRef argument, and refills MyDirComboBox with the same folder names
        ' as the nodes.
        DirTreeViewAPathBox = New FolderEdit(MySpliter1GroupBoxA1, ItemTree, DirPath, MyDirComboBox)

        If DirTreeText = "梁构件" Then
            DirTreeViewAPathBox.ServerFilePath = BeamMain.GetDirPath(Http.HttpTool.keyname, RailWay)
        ElseIf DirTreeText = "快速铁路工点工程" Then
            DirTreeViewAPathBox.ServerFilePath = RouteMain.GetRoutePath(Http.HttpTool.keyname, MyDir, RailWay)
        ElseIf DirTreeText = "桥墩(台）信息" Then
            DirTreeViewAPathBox.ServerFilePath = PierMain.GetDirPath(Http.HttpTool.keyname, RailWay)
        End If

        ' Selects the first folder so the right pane is filled on opening; with no folders the
        ' right pane stays empty and RouteTree is never created.
        If MyDirComboBox.Items Is Nothing = False AndAlso MyDirComboBox.Items.Count > 0 Then
            MyDir = MyDirComboBox.Items(0)
            SetFileDirTreeView()
        End If
        ' Both events are wired, so one left click runs ItemTreeMouse twice with the same node.
        AddHandler ItemTree.MouseClick, AddressOf ItemTreeMouse
        AddHandler ItemTree.MouseDown, AddressOf ItemTreeMouse
    End Sub

    ''' <summary>
    ''' Right clicks are ignored. Any visible edit box is committed through SetDir before the
    ''' selection moves. The clicked node then becomes MyDir and the right tree is rebuilt, while a
    ''' click on empty space only clears CurrentNode.
    ''' </summary>
    Private Sub ItemTreeMouse(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        Dim node As TreeNode
        node = sender.GetNodeAt(e.X, e.Y)
        If DirTreeViewAPathBox.TextBox Is Nothing = False Then
            If DirTreeViewAPathBox.TextBox.Visible = True Then
                DirTreeViewAPathBox.SetDir()
            End If
        End If

        If Not node Is Nothing Then
            DirTreeViewAPathBox.CurrentNode = node
            MyDir = node.Text
            SetFileDirTreeView()
        Else
            DirTreeViewAPathBox.CurrentNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Example: with DirTreeText 梁构件 and MyDir B1 the right pane is titled 梁构件：B1对应的 梁生成文件. The
    ''' SetTreeView call below clears MyFileComboBox's items and refills them with the folders under
    ''' FilePath(MyDir), after GetFileID has run.
    ''' </summary>
    Private Sub SetFileDirTreeView()
        '建立一个组合框 将tree titleBox放在其中
        MySpliter1GroupBoxA2.Text = DirTreeText & "：" & MyDir & "对应的 " & FileTreeText
        MyDirComboBox.Text = MyDir
        BeamMain.GetFileID(UserID, MyDir, RailWay, True, MyFileComboBox)
        Dim str As String = Me.FilePath(MyDir)
        TreeViewSet.SetTreeView(str, MySpliter1GroupBoxA2, MyFileComboBox, RouteTree)
        ' A new FolderEdit is made on every rebuild, while RouteTree is reused with its nodes
        ' cleared.
        Me.FileTreeViewAPathBox = New FolderEdit(MySpliter1GroupBoxA2, RouteTree, str, MyFileComboBox)

        If DirTreeText = "梁构件" Then
            FileTreeViewAPathBox.ServerFilePath = BeamMain.GetFilePath(Http.HttpTool.keyname, MyDir, RailWay)
        ElseIf DirTreeText = "快速铁路工点工程" Then
            FileTreeViewAPathBox.ServerFilePath = RouteMain.GetRoutePath(Http.HttpTool.keyname, MyDir, RailWay)
        ElseIf DirTreeText = "桥墩(台）信息" Then
            FileTreeViewAPathBox.ServerFilePath = PierMain.GetFilePath(Http.HttpTool.keyname, MyDir, RailWay)
        End If

        RemoveHandler RouteTree.MouseClick, AddressOf FileTreeMouse
        RemoveHandler RouteTree.MouseDown, AddressOf FileTreeMouse
        AddHandler RouteTree.MouseClick, AddressOf FileTreeMouse
        AddHandler RouteTree.MouseDown, AddressOf FileTreeMouse
    End Sub

    ''' <summary>
    ''' Works like ItemTreeMouse for the right tree: it commits a visible edit box, then copies the
    ''' clicked node's text into FileID and MyFileComboBox.
    ''' </summary>
    Private Sub FileTreeMouse(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        If Me.FileTreeViewAPathBox.TextBox Is Nothing = False Then
            If FileTreeViewAPathBox.TextBox.Visible = True Then
                FileTreeViewAPathBox.SetDir()
            End If
        End If

        Dim node As TreeNode
        node = sender.GetNodeAt(e.X, e.Y)
        If Not node Is Nothing Then
            Me.FileID = node.Text
            Me.MyFileComboBox.Text = FileID
            Me.FileTreeViewAPathBox.CurrentNode = node
        Else
            Me.FileTreeViewAPathBox.CurrentNode = Nothing
        End If

    End Sub
End Class
End Namespace
