Imports System.Windows.Forms
Imports FormSet
Imports BeamData

''' <summary>
''' Builds a two-entry table tree on the given tab page. A node click shows the matching
''' instructions in the message panel, then opens a spreadsheet through FormMethod.OpenExcelFile.
''' </summary>
Public Class FormPrestress
    Private UserID As String
    Public RailWay As Boolean
    Private TabPage1 As TabPage
    Private msgpnl As Panel
    Private BtnPanel As SetButtonPanel
    Private RightPanel As Panel
    Private MainPanel As Panel
    Public MyTree As TreeView

    ''' <summary>
    ''' TabPage1 must be stored before TreeA_Set runs, because TreeA_Set reads it. The ByRef panels
    ''' are copied into fields once, so a later reassignment of the caller's variables does not
    ''' reach this object.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal TabPage1 As TabPage, _
             ByVal BtnPanel As SetButtonPanel, ByVal MsgPanel As Panel, _
             ByRef RightPanel As Panel, ByRef MainPanel As Panel)
        Me.UserID = UserID
        Me.RailWay = RailWay
        Me.TabPage1 = TabPage1
        Me.msgpnl = MsgPanel
        Me.BtnPanel = BtnPanel
        Me.RightPanel = RightPanel
        Me.MainPanel = MainPanel
        TreeA_Set()
    End Sub

    ''' <summary>
    ''' Both stay Nothing until the caller sets them. The click handler's = "" tests count Nothing
    ''' as empty, so it refuses to export.
    ''' </summary>
    Private _BeamDir As String
    Private _BeamID As String

    Public Property BeamDir() As String
        Get
            Return _BeamDir
        End Get
        Set(ByVal value As String)
            _BeamDir = value
        End Set
    End Property

    Public Property BeamID() As String
        Get
            Return _BeamID
        End Get
        Set(ByVal value As String)
            _BeamID = value
        End Set
    End Property

    Private Sub TreeA_Set()
        Dim BtnNames As String() = {"预应力筋表", "预应力筋编号及理论伸长量"}
        ' The click handler compares node text against these same literals, so renaming a caption
        ' here means changing it there too.
        MyTree = TreeViewSet.SetTreeView(TabPage1, "预应力筋管-轴线定位表DB", BtnNames, 12)
        AddHandler MyTree.NodeMouseClick, AddressOf TreeViewA_NodeMouseClick
    End Sub
    '树状单击事件
    Public Sub TreeViewA_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' The group check runs before the component check, so with both unset the user sees only
        ' the group prompt.
        If BeamDir = "" Then
            MsgBox("请先选择或新建构件归属！", , "提示")
            Exit Sub
        End If
        If BeamID = "" Then
            MsgBox("请先选择或新建构件！", , "提示")
            Exit Sub
        End If

        ' A click that lands outside any node ends here without opening anything.
        Dim myNode As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
        If myNode Is Nothing Then
            Return
        End If
        ' Text matching neither caption, such as the tree's root, falls through with no action.
        Dim BtnTxt As String = e.Node.Text
        If BtnTxt = "预应力筋表" Then
            ExportPrestress()
        ElseIf BtnTxt = "预应力筋编号及理论伸长量" Then
            ExportLoadReport()
        End If
    End Sub
    Public ReadOnly Property ClipboardTxt As String
        Get
            ' Values are read when exported, so the current selection is used. RailWay is rendered
            ' as True or False, e.g. "u1;D1;B1;False".
            Return UserID & ";" & BeamDir & ";" & BeamID & ";" & RailWay
        End Get
    End Property
    Friend Sub ExportPrestress()
        '表头信息
        MessagePrestressfQuery(msgpnl)
        Dim strFolNam As String = "AS"
        Dim ClipTxt As String = ClipboardTxt
        FormMethod.OpenExcelFile(UserID, strFolNam, ClipTxt, MainPanel)
    End Sub
    Friend Sub ExportLoadReport()
        '表头信息
        MessagePrestressfElong(msgpnl)
        Dim strFolNam As String = "AT"
        Dim ClipTxt As String = ClipboardTxt
        FormMethod.OpenExcelFile(UserID, strFolNam, ClipTxt, MainPanel)
    End Sub

    Private Sub MessagePrestressfQuery(ByVal e As Panel)
        Dim msg As New FormSet.ShowMsg(e, False, 11)
        Dim Prompt As String() = {"操作方法：先选择预应力筋编号，精确到某构件。", _
                                   "          输入预应力筋标号及直径、锚具宽度、锚垫板、定位网片号。", _
                                   "          输入曲线要素点桩号及偏离值。", _
                                   "          选择固定端或张拉端及确认是否设置抗震措施。", _
                                   Nothing}
        msg.AddMsg(Prompt)
    End Sub

    Private Sub MessagePrestressfElong(ByVal e As Panel)
        Dim msg As New FormSet.ShowMsg(e, False, 11)
        Dim Prompt As String() = {"操作方法：选择预应力筋编号，精确到某构件。", _
                                   "          输入预应力筋标号及直径、钢筋束长度、伸长值及实测伸长值。", _
                                   Nothing}
        msg.AddMsg(Prompt)
    End Sub


End Class
