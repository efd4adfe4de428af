Option Explicit On
Imports DataIO.DataIO
Imports Microsoft.VisualBasic.Strings
Imports System.Drawing.Text
Imports System.IO
Imports System.Windows.Forms
Public Class FolderEdit
    ''' <summary>
    ''' Menu whose items are created by GetToolStripMenuItem_ClickEvent and addressed afterwards
    ''' only by position, so the order of the Add calls there decides which item each index refers
    ''' to.
    ''' </summary>
    Public ContextMenu As ContextMenuStrip
    Public TreeA As TreeView
    Dim CurrentPath As String
    Dim ComboBoxA As ComboBox
    Dim GroupBox1 As GroupBox
    Public WithEvents TextBox As TextBox
    ''' <summary>
    ''' Server-side folder path sent as the 目录 value with every rename and delete post.
    ''' </summary>
    Public ServerFilePath As String
    Public Property CurrentNode As TreeNode
    ''' <summary>
    ''' Edits the folders under Path through the tree: a hidden text box over the tree takes new
    ''' names (committed by SetDir when it loses focus), and the tree's context menu offers the
    ''' folder actions. The combo box is kept in step with the folders.
    ''' </summary>
    Public Sub New(ByVal GroupBoxA As GroupBox, ByVal Tree As TreeView, ByVal Path As String, ByVal PathComboBox As ComboBox)
        GroupBox1 = GroupBoxA
        TreeA = Tree
        CurrentPath = Path
        ComboBoxA = PathComboBox
        TextBox = New TextBox
        TextBox.Visible = False
        TextBox.Parent = TreeA
        AddHandler TextBox.LostFocus, AddressOf TextBox_LostFocus
        ContextMenu = New ContextMenuStrip
        TreeA.ContextMenuStrip = ContextMenu
        GetToolStripMenuItem_ClickEvent()
    End Sub
    ''' <summary>
    ''' Must run once ContextMenu has been assigned and before the menu is shown, because the Opened
    ''' and ItemClicked handlers index into the items it adds.
    ''' </summary>
    Public Overridable Sub GetToolStripMenuItem_ClickEvent()
        ContextMenu.Items.Clear()
        ContextMenu.Items.Add("重载")
        ContextMenu.Items.Add("新建根节点")
        ContextMenu.Items.Add("正在重分类")
        ContextMenu.Items.Add("新建子节点")
        ContextMenu.Items.Add("复制节点")
        ContextMenu.Items.Add("重命名节点")
        ContextMenu.Items.Add("删除")
        ContextMenu.Items.Add("新建兄弟节点")
        ContextMenu.Items.Add("粘贴节点")
        AddHandler ContextMenu.Opened, AddressOf ContextMenuStrip1_Opened
        AddHandler ContextMenu.ItemClicked, AddressOf ContextMenu_Click
    End Sub
    Private Sub ContextMenuStrip1_Opened(ByVal e As System.Object, ByVal o As System.EventArgs)
        ' Items 3 to 6 are usable only when a node is current and its text is not empty.
        If Not (Not (CurrentNode Is Nothing) AndAlso CurrentNode.Text <> "") Then
            ContextMenu.Items(3).Enabled = False
            ContextMenu.Items(4).Enabled = False
            ContextMenu.Items(5).Enabled = False
            ContextMenu.Items(6).Enabled = False
        Else
            ContextMenu.Items(3).Enabled = True
            ContextMenu.Items(4).Enabled = True
            ContextMenu.Items(5).Enabled = True
            ContextMenu.Items(6).Enabled = True
        End If
        ' Item 8 is enabled only when the clipboard text matches the name of a top-level node,
        ' because GetClipText returns "" otherwise.
        Dim s As String = GetClipText()
        If s = "" Then
            ContextMenu.Items(8).Enabled = False
        Else
            ContextMenu.Items(8).Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Dispatch is by the Selected state of items at fixed positions 0, 1, 3, 4, 5, 6 and 8, so
    ''' inserting or reordering items in GetToolStripMenuItem_ClickEvent changes which action runs.
    ''' Each branch exits after its action.
    ''' </summary>
    Public Overridable Sub ContextMenu_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        If ContextMenu.Items(0).Selected Then
            ReSetNode()
            Exit Sub
        End If
        If ContextMenu.Items(1).Selected Then
            NewParentFolder()
            Exit Sub
        End If
        If ContextMenu.Items(3).Selected Then
            Exit Sub
        End If
        If ContextMenu.Items(4).Selected Then
            CopyCurrentNodeToClip()
            Exit Sub
        End If
        If ContextMenu.Items(5).Selected Then
            ModifyFolder()
            Exit Sub
        End If
        If ContextMenu.Items(6).Selected Then
            DeleteCurrentNode()
            Exit Sub
        End If
        If ContextMenu.Items(8).Selected Then
            NewBrotherFolder()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' LastDir, NewDir and CopyDir carry one edit from the method that opens the text box to
    ''' ChangeDir. LastDir holds the old name for a rename, CopyDir holds the source name for a
    ''' copy, and both are "" for a new folder.
    ''' </summary>
    Public Property LastDir As String
    Public Property NewDir As String
    Public Property CopyDir As String

    Private Sub ReSetNode() '项目全部展开
        ' Rebuilds the tree from the local directory, using the group box and combo box together
        ' with it.
        TreeViewSet.SetTreeView(CurrentPath, GroupBox1, ComboBoxA, TreeA, 12)
        TreeA.ExpandAll()
    End Sub
    Private Sub NewParentFolder()
        Dim nd As TreeNode = New TreeNode()

        nd.Checked = True
        TreeA.Nodes.Add(nd)
        ' The new empty node becomes current so that SetDir writes the typed name into it. With
        ' CopyDir and LastDir cleared, ChangeDir then creates a directory.
        CurrentNode = nd
        CopyDir = ""
        LastDir = ""
        ShowTextBox(nd, "")
    End Sub
    Private Sub ModifyFolder() '重命名节点
        CopyDir = ""
        ' The old name is kept here so that ChangeDir can locate the existing directory after the
        ' node text has been overwritten.
        LastDir = CurrentNode.Text
        ShowTextBox(CurrentNode, LastDir)
    End Sub
    Private Sub NewBrotherFolder()     '新建兄弟节点
        Dim CopyString As String = GetClipText() '如果无数据返回""
        If CopyString = "" Then Exit Sub '没有复制节点，不能创建兄弟节点
        '创建兄弟节点
        CopyDir = CopyString
        LastDir = ""
        Dim nd As TreeNode = New TreeNode()
        nd.Checked = True
        TreeA.Nodes.Add(nd)
        CurrentNode = nd
        ' The suggested name is the copied name followed by 的副本, and it is placed in a new
        ' top-level node.
        ShowTextBox(nd, CopyString + " 的副本")
    End Sub
    Private Sub CopyCurrentNodeToClip() '复制当前节点
        Dim SelectString As String = CurrentNode.Text
        Clipboard.SetText(SelectString, TextDataFormat.Text)
    End Sub
    Private Sub DeleteCurrentNode() '删除当前节点
        Dim nd, CopyString As String
        Dim DeleteFinished As Boolean
        nd = CurrentNode.Text
        DeleteFinished = False
        ' The delete only goes ahead when a node with non-empty text is current, and the tree and
        ' server are updated only if DeleteDir reports success.
        If Not (CurrentNode Is Nothing Or nd = "") Then
            CopyDir = ""
            CopyString = CurrentPath + "\" + nd
            If Directory.Exists(CopyString) Then DeleteDir(CopyString, nd, DeleteFinished)
            If DeleteFinished Then '删除和移动服务器上的文件夹
                ' Refreshes the combo box and selects its first entry before the node is removed
                ' from the tree.
                GetDir(CurrentPath, ComboBoxA, True)
                CurrentNode.Remove()
                TreeA.ExpandAll()
                Dim strURL As String = "修改文件夹名"
                ' The parameters are joined into one string with no separators between pairs.
                Dim paramsArray() As String = New String() {"用户名=", Http.HttpTool.keyname, "目录=", ServerFilePath, "删除旧目录=", nd}
                Http.HttpTool.PostSend(strURL, String.Concat(paramsArray))
            End If
        End If
    End Sub

    Private Sub ShowTextBox(ByVal Node As TreeNode, ByVal DefaultString As String)
        ' No text box is shown without a node. The edit takes effect later, when SetDir runs.
        If Node Is Nothing Then Exit Sub   '如果没有选择节点，则不显示文本框
        Dim r As Rectangle = Node.Bounds
        TextBox.Left = r.Left
        TextBox.Top = r.Top
        TextBox.Height = r.Height
        Dim NewString As String = ""
        If DefaultString = "" Then
            ' An empty default means a new folder, so a numbered name that is unused among
            ' top-level nodes is proposed instead.
            NewString = NewNumberInDir '获取一个新的文件夹名称
        Else
            NewString = DefaultString
        End If
        Dim MaxLength As Integer = Math.Max(Len(NewString), Len(DefaultString))
        TextBox.Text = NewString
        ' The width allows 25 pixels per character. For example, 新文件夹3 has 5 characters, which
        ' gives 125 pixels.
        TextBox.Width = MaxLength * 25
        TextBox.BackColor = Drawing.Color.Azure
        TextBox.BringToFront()
        TextBox.Visible = True
    End Sub
    Private Sub TextBox_LostFocus(ByVal e As System.Object, ByVal o As System.EventArgs)
        SetDir()
    End Sub

    ''' <summary>
    ''' Commits the text box into the current node, hides the box, then applies the change on disk.
    ''' NewDir must be set before ChangeDir reads it.
    ''' </summary>
    Public Sub SetDir() '设置当前节点的文本内容，同时保存到NewDir
        If CurrentNode IsNot Nothing Then
            CurrentNode.Text = TextBox.Text
            NewDir = CurrentNode.Text   '表示重命名后的名称
        End If
        TextBox.Text = ""
        TextBox.Visible = False
        ChangeDir()
    End Sub

    ''' <summary>
    ''' Only top-level nodes are scanned. For nodes named 新文件夹2, 新文件夹x and 新文件夹, the numeric
    ''' suffixes parse to 2, 0 and 0, because CInt throws on "x" and on "". The maximum is 2, so the
    ''' result is 新文件夹3.
    ''' </summary>
    Private Function NewNumberInDir() As Object
        '生成一个新文件夹名称，不可以和已有的节点名相同
        Dim NewDir As String
        Dim MaxNumber As Integer = 0
        Dim CopyString As String
        For Each Dir As TreeNode In TreeA.Nodes
            CopyString = Dir.Text
            Dim CopyFlag As Integer = 0
            If Left(CopyString, 4) = "新文件夹" Then
                Dim RemainderString As String = Right(CopyString, Len(CopyString) - 4)
                Try
                    CopyFlag = CInt(RemainderString)
                Catch ex As Exception
                    CopyFlag = 0
                End Try

                MaxNumber = Math.Max(MaxNumber, CopyFlag)
            End If
        Next
        NewDir = "新文件夹" + CStr(MaxNumber + 1)
        Return NewDir
    End Function
    ''' <summary>
    ''' Compares only the text of top-level nodes, and the comparison is case-sensitive.
    ''' </summary>
    Private Function FolderTreeNodeExist(ByVal DirName As String) As Boolean '查询旧的文件夹节点是否已创建，没有则返回false
        Dim Exist As Boolean = False
        For Each Dir As TreeNode In TreeA.Nodes
            If Dir.Text = DirName Then
                Exist = True
                Exit For
            End If
        Next
        Return Exist
    End Function
    ''' <summary>
    ''' Returns the clipboard text only when it equals the text of a top-level node, so any other
    ''' clipboard content counts as nothing copied.
    ''' </summary>
    Private Function GetClipText() As String
        Dim SourceText As String = ""     '获取Clipboard.GetText
        Dim CopyString As String = Clipboard.GetText
        For Each Dir As TreeNode In TreeA.Nodes
            If Dir.Text = CopyString Then
                SourceText = CopyString
            End If
        Next
        Return SourceText
    End Function

    Private Sub ChangeDir()
        '更改文件夹目录
        Dim NewCurrentDir As String = CurrentPath & "\" & NewDir
        Dim DirExist, SourceDirExist As Boolean
        ' An empty NewDir means nothing was typed, so no directory or combo box change is made.
        If NewDir <> "" Then    '过滤掉重命名过程中，created属性中出现的No Text
            If CopyDir = "" Then '不是复制节点，将LastDir, NewDir用于重命名
                ' Creating a new folder does nothing on disk if a directory with that name already
                ' exists.
                If LastDir = "" Then '创建新节点, NewDir
                    DirExist = Directory.Exists(NewCurrentDir)
                    If Not (DirExist) Then
                        My.Computer.FileSystem.CreateDirectory(NewCurrentDir)
                    End If
                Else '修改旧节点名称
                    Dim OldCurrentDir As String = CurrentPath & "\" & LastDir
                    SourceDirExist = Directory.Exists(OldCurrentDir)
                    ' A rename runs only when the name changed and the old directory exists. The
                    ' server is notified only after the local rename succeeds.
                    If (NewDir <> LastDir) And SourceDirExist Then
                        Try
                            ' RenameDirectory takes the bare new name, not a full path.
                            My.Computer.FileSystem.RenameDirectory(OldCurrentDir, NewDir)  '修改本地文件夹名
                            Dim strURL As String = "修改文件夹名"
                            Dim paramsArray() As String = New String() {"用户名=", Http.HttpTool.keyname, "目录=", ServerFilePath, "旧目录=", LastDir, "新目录=", ServerFilePath, "修改新目录名=", NewDir}
                            Http.HttpTool.PostSend(strURL, String.Concat(paramsArray))
                        Catch Ex As Exception
                            MsgBox("重命名文件夹失败" + NewDir + "已存在")
                        End Try

                    End If
                End If
            Else '复制节点
                Dim CopyCurrentDir As String = CurrentPath & "\" & CopyDir
                ' The copy runs from the source folder to the new name under the same root path.
                Try
                    My.Computer.FileSystem.CopyDirectory(CopyCurrentDir, NewCurrentDir)
                Catch Ex As Exception
                    MsgBox("复制文件夹失败" + NewDir + "已存在或" + CopyDir + "无法读取")
                End Try
            End If
            ' The combo box is refilled without auto-selecting, and its text is then set to the
            ' new or renamed folder.
            GetDir(CurrentPath, ComboBoxA, False)
            ComboBoxA.Text = NewDir
            TreeA.ExpandAll()
        End If

    End Sub

    ''' <summary>
    ''' 将文件夹下所有子文件夹放入combobox中
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <param name="ComboBoxA"></param>
    ''' <param name="ShowFirstItem"></param>
    Public Shared Sub GetDir(ByVal Path As String, ByVal ComboBoxA As ComboBox, ByVal ShowFirstItem As Boolean)
        ' The list is always cleared first. When the path has no subfolders or cannot be read, the
        ' text is blanked instead.
        ComboBoxA.Items.Clear()
        Dim DirName As String() = GetDirName(Path)
        If Not (DirName Is Nothing) AndAlso DirName.Length > 0 Then
            For i As Integer = 0 To UBound(DirName)
                ComboBoxA.Items.Add(DirName(i))
            Next
            If ShowFirstItem Then ComboBoxA.SelectedIndex = 0
        Else
            ComboBoxA.Text = ""
        End If
    End Sub
    Public Shared Sub DeleteDir(ByVal Dir As String, ByVal DirName As String, ByRef DeleteFinished As Boolean)
        '文件夹检查
        DeleteFinished = False
        ' An empty DirName skips the confirmation. Otherwise the user must confirm, with No as the
        ' default button.
        If Not (DirName = "") Then
            Dim FName As String = DirName
            Dim Prompt As String = "删除文件夹" + FName + "包括其下的所有文件?"
            Dim Result As MsgBoxResult = MsgBox(Prompt, vbCritical Or vbYesNo Or vbDefaultButton2, "删除文件夹")
            If Result = vbNo Then
                Exit Sub
            End If
        End If
        Try
            Dim IsDirExist As Boolean = Directory.Exists(Dir)
            If IsDirExist Then
                ' Deletes the folder and everything under it. DeleteFinished becomes True only
                ' after this succeeds, because a thrown error leaves it False.
                My.Computer.FileSystem.DeleteDirectory(Dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                DeleteFinished = True
            End If
        Catch ex As Exception
            '删除失败，不处理
        End Try
    End Sub
    Public Shared Function GetDirName(ByVal ItemPath As String) As String()
        '获取指定目录内所有子目录的名称
        On Error Resume Next
        Dim DirInfo As DirectoryInfo = New DirectoryInfo(ItemPath)
        Dim All As DirectoryInfo() = DirInfo.GetDirectories
        Dim DirStr(UBound(All)) As String
        Dim i As Integer
        For i = 0 To UBound(All)
            DirStr(i) = All(i).Name
        Next
        Return DirStr
    End Function


End Class
