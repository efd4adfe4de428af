Imports ForceForm

Public Class BeamSizePage
    'TabPage1：梁模型数据
    Private _UserID, _BeamDir, _BeamID As String
    Public RailWay As Boolean
    Private TabPage1 As TabPage
    Private MsgPanel As Panel
    Private MainPanel As Panel
    Public MyTree As TreeView
    ''' <summary>
    ''' MainPanel is passed ByRef but is only copied into the field here, so a later reassignment
    ''' inside this class would not reach the caller.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal TabPage1 As TabPage, ByVal MsgPanel As Panel, ByRef MainPanel As Panel)
        _UserID = UserID
        Me.RailWay = RailWay
        Me.TabPage1 = TabPage1
        Me.MsgPanel = MsgPanel
        Me.MainPanel = MainPanel
        ' SetUp must run after the fields are assigned, because it builds the tree inside
        ' TabPage1. The tree therefore exists as soon as construction returns.
        SetUp()
    End Sub
    Public Property BeamDir() As String
        Get
            Return _BeamDir
        End Get
        Set(ByVal Value As String)
            _BeamDir = Value
        End Set
    End Property
    Public Property BeamID() As String
        Get
            Return _BeamID
        End Get
        Set(ByVal Value As String)
            _BeamID = Value
        End Set
    End Property
    Private Sub SetUp()
        ' The seven topic labels are fetched by index from ResourceLookup. Their text must match
        ' the Case labels in TreeViewA_NodeMouseClick, or clicking that topic does nothing.
        Dim Tree() As String = {ResourceLookup.Table.GetString(866), ResourceLookup.Table.GetString(878), ResourceLookup.Table.GetString(888), ResourceLookup.Table.GetString(904), ResourceLookup.Table.GetString(916), ResourceLookup.Table.GetString(928), ResourceLookup.Table.GetString(940)}
        MyTree = FormSet.TreeViewSet.SetTreeView(TabPage1, ResourceLookup.Table.GetString(960), Tree, 12.0)
        ' The handler is attached exactly once here, so clicks are handled for as long as MyTree
        ' lives.
        AddHandler MyTree.NodeMouseClick, AddressOf TreeViewA_NodeMouseClick
    End Sub
    Public Sub TreeViewA_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' In VB, comparing a string to "" with = is also true when it is Nothing. A never-assigned
        ' BeamDir or BeamID therefore triggers the warning and exits, before any message or report
        ' is shown.
        If BeamDir = "" Then MsgBox(ResourceLookup.Table.GetString(972), , ResourceLookup.Table.GetString(1042)) : Exit Sub
        If BeamID = "" Then MsgBox(ResourceLookup.Table.GetString(1050), , ResourceLookup.Table.GetString(1120)) : Exit Sub
        ' GetNodeAt uses the click coordinates. If they land on no node, the handler stops here.
        Dim ClickedNode As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
        If ClickedNode Is Nothing Then Exit Sub
        ' The dispatch goes by the clicked node's display text. Any text outside the seven cases
        ' falls through with no action.
        Select Case e.Node.Text
            Case ResourceLookup.Table.GetString(1128)
                OpenSizeReport()
            Case ResourceLookup.Table.GetString(1140)
                OpenOutSectionReport()
            Case ResourceLookup.Table.GetString(1150)
                OpenGridReport()
            Case ResourceLookup.Table.GetString(1166)
                GetTopDeckForm()
            Case ResourceLookup.Table.GetString(1178)
                GetLowDeckForm()
            Case ResourceLookup.Table.GetString(1190)
                GetWebForm()
            Case ResourceLookup.Table.GetString(1202)
                OpenSegmentReport()
        End Select
    End Sub
    ''' <summary>
    ''' 粘贴板
    ''' </summary>
    Public ReadOnly Property ClipboardTxt() As String
        Get
            ' The value is rebuilt on every read from the current fields, so later changes to
            ' BeamDir or BeamID show up. RailWay is a Boolean and is concatenated as its string
            ' form, True or False.
            Return (_UserID & ResourceLookup.Table.GetString(1222) & _BeamDir & ResourceLookup.Table.GetString(1228) & _BeamID & ResourceLookup.Table.GetString(1234) & RailWay)
        End Get
    End Property
    ''' <summary>
    ''' 截面
    ''' </summary>
    Friend Sub OpenSizeReport()
        ' Every report method follows the same two steps. It first fills MsgPanel with topic
        ' guidance, then opens the workbook whose path comes from ResourceLookup, passing the
        ' user, ClipboardTxt and MainPanel.
        ShowMsg.ShowSizeMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1240)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' 分段特征值
    ''' </summary>
    Friend Sub OpenSegmentReport()
        ShowMsg.ShowSegMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1298)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' 外形
    ''' </summary>
    Friend Sub OpenOutSectionReport()
        ShowMsg.ShowOutSecMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1338)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' This handles the grid topic with the same guidance-then-open sequence as the other report
    ''' methods.
    ''' </summary>
    Friend Sub OpenGridReport()
        ShowMsg.ShowGridMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1378)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' 顶板
    ''' </summary>
    Public Sub GetTopDeckForm()
        ShowMsg.ShowTopDeckMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1414)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' 底板
    ''' </summary>
    Public Sub GetLowDeckForm()
        ShowMsg.ShowLowDeckMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1456)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
    ''' <summary>
    ''' 腹板
    ''' </summary>
    Public Sub GetWebForm()
        ShowMsg.ShowWebMsg(MsgPanel)
        Dim FilePath As String = ResourceLookup.Table.GetString(1504)
        FormSet.FormMethod.OpenExcelFile(_UserID, FilePath, ClipboardTxt, MainPanel)
    End Sub
End Class
