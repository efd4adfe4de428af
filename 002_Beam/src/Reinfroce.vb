Imports System.Windows.Forms
Imports FormSet

''' <summary>
''' Follows the same pattern as FormPrestress, with a single table entry. It passes the folder code
''' and the selection text to FormMethod.OpenExcelFile.
''' </summary>
Public Class Reinfroce
    Public UserID As String
    Public RailWay As Boolean
    Private TabPage1 As TabPage
    Private msgpnl As Panel
    Private BtnPanel As SetButtonPanel
    Private RightPanel As Panel
    Private MainPanel As Panel
    Public MyTree As TreeView
    ''' <summary>
    ''' The fields are set before TreeA_Set because it reads TabPage1. The ByRef panel arguments are
    ''' copied once, not tracked.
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
    ''' Unset values are Nothing, which the click handler's = "" tests treat as empty.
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
        Dim BtnNames As String() = {"钢筋表"}
        ' The caption must match the literal compared in the click handler.
        MyTree = TreeViewSet.SetTreeView(TabPage1, "构件钢筋表DB", BtnNames, 12)
        AddHandler MyTree.NodeMouseClick, AddressOf TreeViewA_NodeMouseClick
    End Sub
    '树状单击事件
    Public Sub TreeViewA_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' The group is checked before the component, and either one missing stops the query with a
        ' message box.
        If BeamDir = "" Then
            MsgBox("请先选择或新建构件归属！", , "提示")
            Exit Sub
        End If
        If BeamID = "" Then
            MsgBox("请先选择或新建构件！", , "提示")
            Exit Sub
        End If

        ' Clicks outside any node return here.
        Dim myNode As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
        If myNode Is Nothing Then
            Return
        End If

        ' Only the exact caption triggers the query; the root node and any other text are ignored.
        Dim BtnTxt As String = e.Node.Text
        If BtnTxt = "钢筋表" Then
            Rebar_Query()
        End If
    End Sub
    Friend Sub Rebar_Query()
        '表头信息
        MessageRebarQuery(msgpnl)
        Dim strFolNam As String = "AU"
        ' Uses the same semicolon-separated layout as FormPrestress.ClipboardTxt, e.g.
        ' "u1;D1;B1;True". It is built at query time, so it reflects the current selection.
        Dim strClip As String = UserID & ";" & BeamDir & ";" & BeamID & ";" & RailWay
        FormMethod.OpenExcelFile(UserID, strFolNam, strClip, MainPanel)
    End Sub

    Private Sub MessageRebarQuery(ByVal e As Panel)
        Dim msg As New FormSet.ShowMsg(e, False, 11)
        Dim Prompt As String() = {"操作方法：先选择钢筋编号，精确到某构件。", "          输入钢筋标号及直径、长度、根数。", "", "", "", Nothing}
        msg.AddMsg(Prompt)
    End Sub

End Class
