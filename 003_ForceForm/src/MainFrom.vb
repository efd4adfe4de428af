Imports FormSet
Imports System.Windows
Imports System.Runtime.InteropServices.Marshal


''' <summary>
''' Builds the left-hand tree for locomotive traction input. On a right-click of a node it shows
''' help text in the message panel and opens an Excel sheet in the right panel.
''' </summary>
Public Class MainFrom
    Dim _TabPage As TabPage
    Dim _MsgPanel As Panel
    Dim _BtnPanel As SetButtonPanel
    Dim _RightPanel As Panel
    Public MyTree As TreeView
    ''' <summary>
    ''' SetTree runs here, so MyTree exists and its click handler is attached as soon as the object
    ''' is constructed. RightPanel is passed ByRef, but only its reference is stored.
    ''' </summary>
    Public Sub New(ByVal TabPage1 As TabPage,
                         ByVal BtnPanel As SetButtonPanel,
                         ByVal MsgPanel As Panel,
                         ByRef RightPanel As Panel)
        _TabPage = TabPage1
        _MsgPanel = MsgPanel
        _BtnPanel = BtnPanel
        _RightPanel = RightPanel
        Me.SetTree()
    End Sub
    Private mySize As DataIO.BeamSize
    Private ExcelApp As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Size must be assigned before any node is opened. The click handler checks it, but
    ''' ClipboardTxt and the Open methods read it directly.
    ''' </summary>
    Public Property Size As DataIO.BeamSize
        Get
            Return mySize
        End Get
        Set(ByVal value As DataIO.BeamSize)
            mySize = value
        End Set
    End Property

#Region "左侧树"
    Private Sub SetTree()
        ' SubNodes(3) holds four entries, indexes 0 to 3. Their texts must match the Case labels
        ' in TreeViewA_NodeMouseClick exactly, or clicking that node does nothing.
        Dim SubNodes(3) As String
        SubNodes(0) = "GYF文件输入"
        SubNodes(1) = "机车特性参数输入"
        SubNodes(2) = "线路数据"
        SubNodes(3) = "工况"
        MyTree = FormSet.TreeViewSet.SetTreeView(_TabPage, "机车牵引特性输入", SubNodes, 12)
        AddHandler MyTree.NodeMouseClick, AddressOf TreeViewA_NodeMouseClick
    End Sub
    Public Sub TreeViewA_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        ' Only right-clicks act. If Size is Nothing, both strings stay empty and the vehicle-type
        ' message is shown. In VB a Nothing BeamDir also compares equal to an empty string, so it
        ' takes the same branch.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim BeamDir As String = ""
            Dim BeamID As String = ""
            If Size IsNot Nothing Then
                BeamDir = Size.BeamDir
                BeamID = Size.BeamID
            End If
            If BeamDir = "" Then
                Dim ms As New ShowMsg(Me._MsgPanel, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                      " 没有选择车型，请先选择车型信息。",
                                                                      Nothing})
            ElseIf BeamID = "" Then
                Dim ms As New ShowMsg(Me._MsgPanel, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                      " 没有选择进行计算的梁，请先选择对应的进行计算的梁。",
                                                                      Nothing})
            Else
                ' GetNodeAt guards against a click outside any node, while the dispatch below uses
                ' e.Node. The root node's text matches no Case, so right-clicking the root does
                ' nothing.
                Dim ML As TreeNode = Me.MyTree.GetNodeAt(e.X, e.Y)
                If ML Is Nothing Then Exit Sub
                Select Case e.Node.Text
                    Case "GYF文件输入"
                        ShowMsg1(Me._MsgPanel)
                        OpenFirstExcelFile()
                    Case "机车特性参数输入"
                        ShowMsg2(Me._MsgPanel)
                        OpenSecondExcelFile()
                    Case "线路数据"
                        ShowMsg3(Me._MsgPanel)
                        OpenThirdExcelFile()
                    Case "工况"
                        ShowMsg4(Me._MsgPanel)
                        OpenFourthExcelFile()
                End Select
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Joins the four beam fields with five spaces between each; for example u1, D, B1 and R give
    ''' "u1     D     B1     R". It throws if Size is Nothing, which the click handler rules out
    ''' before calling the Open methods.
    ''' </summary>
    Public ReadOnly Property ClipboardTxt As String
        Get
            Return Size.UserID & "     " & Size.BeamDir & "     " & Size.BeamID & "     " & Size.RailWay
        End Get
    End Property

#Region "选中MainTree后的处理程序"
    ''' <summary>
    ''' All four Open methods pass the same table name and arguments to FormMethod.OpenExcelFile, so
    ''' the sheet that appears does not depend on the clicked node. To give one node a different
    ''' sheet, change its Table value here.
    ''' </summary>
    Friend Sub OpenFirstExcelFile()
        Dim Table As String = "机车牵引特性输入"
        FormSet.FormMethod.OpenExcelFile(Size.UserID, Table, ClipboardTxt, Me._RightPanel)
    End Sub
    Friend Sub OpenSecondExcelFile()
        Dim Table As String = "机车牵引特性输入"
        FormSet.FormMethod.OpenExcelFile(Size.UserID, Table, ClipboardTxt, Me._RightPanel)
    End Sub

    Friend Sub OpenThirdExcelFile()
        Dim Table As String = "机车牵引特性输入"
        FormSet.FormMethod.OpenExcelFile(Size.UserID, Table, ClipboardTxt, Me._RightPanel)
    End Sub
    Friend Sub OpenFourthExcelFile()
        Dim Table As String = "机车牵引特性输入"
        FormSet.FormMethod.OpenExcelFile(Size.UserID, Table, ClipboardTxt, Me._RightPanel)
    End Sub

    ''' <summary>
    ''' Shared, so it can clear the right panel without an instance; the ByRef parameter is never
    ''' reassigned.
    ''' </summary>
    Public Shared Sub SetPanel(ByRef RightPanel As Panel)
        FormSet.FormMethod.Clear(RightPanel)
    End Sub

    ''' <summary>
    ''' Each ShowMsg helper creates a new ShowMsg on the given panel with the same settings as the
    ''' click handler's warnings. Every message array in this class ends with Nothing, and new lines
    ''' should keep that.
    ''' </summary>
    Public Shared Sub ShowMsg1(ByVal PanelA As Panel)
        Dim ms As New ShowMsg(PanelA, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                        " 显示的是GYF文件输入的信息。",
                                                                        " ",
                                                                        " 右键点击节点可以进行信息输入或修改激活的行信息，修改截至记录位置的信息，增加行信息",
                                                                        Nothing})
    End Sub
    Public Shared Sub ShowMsg2(ByVal PanelA As Panel)
        Dim ms As New ShowMsg(PanelA, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                        " 显示的是机车特性参数输入的信息。",
                                                                        " ",
                                                                        " 机车特性参数输入，只需在 Excel 表格中填写数据，即可添加机车特性数据信息，没有用的输入参数的可以不用管",
                                                                        Nothing})
    End Sub
    Public Shared Sub ShowMsg3(ByVal PanelA As Panel)
        Dim ms As New ShowMsg(PanelA, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                        " 显示的是线路数据的信息。",
                                                                        " ",
                                                                        " 右键点击列表可以进行信息输入或修改激活的行信息，修改截至记录位置的信息，增加行信息",
                                                                        Nothing})
    End Sub
    ''' <summary>
    ''' The only helper with an extra line, which explains how to write a working condition by
    ''' copying existing rows, deleting unwanted ones and renumbering the Id column.
    ''' </summary>
    Public Shared Sub ShowMsg4(ByVal PanelA As Panel)
        Dim ms As New ShowMsg(PanelA, False, 11) : ms.AddMsg(New String() {" 信息消息",
                                                                        " 显示的是工况的信息。",
                                                                        " ",
                                                                        " 右键点击列表可以进行信息输入或修改激活的行信息，修改截至记录位置的信息，增加行信息", _
                                                                        " 编写工况,将现有的工况复制粘贴到表格，删除不需要的行，更改Id号按照下面的顺序,工况里面的所有数据都可以使用。因此，一个列车类型针对一个区段，就是一种工况",
                                                                        Nothing})
    End Sub

#End Region


End Class
