Imports DataIO
Imports FormSet
Imports FormSet.FormMethod


''' <summary>
''' Links the category tree to the message panel and the spreadsheet opener. Clicking a category
''' node writes its help text into MsgPanel and then opens that category's spreadsheet in
''' RightPanel.
''' </summary>
Public Class Tree1
    Friend MyTree As TreeView
    Friend MsgPanel As Panel
    Friend BtnPanel As SetButtonPanel
    Friend RightPanel As Panel
    Sub New(MyTree As TreeView, BtnPanel As SetButtonPanel, MsgPanel As Panel, ByRef RightPanel As Panel)
        Me.MyTree = MyTree
        Me.RightPanel = RightPanel
        Me.MsgPanel = MsgPanel
        Me.BtnPanel = BtnPanel
        ' All clicks go through this handler, so DataMain must be assigned before the user clicks.
        ' Until then, every click only shows the warning.
        AddHandler MyTree.NodeMouseClick, AddressOf Me.ClickNode
    End Sub
    Dim _DataMain As DataIO.RouteMain
    Public Property DataMain As DataIO.RouteMain
        Set(value As DataIO.RouteMain)
            _DataMain = value
        End Set
        Get
            Return _DataMain
        End Get
    End Property

    Friend Overridable Sub ClickNode(sender As Object, e As TreeNodeMouseClickEventArgs)
        ' All four checks must pass before anything else runs, because ClipboardTxt and the Arg
        ' subs read DataMain without checking it. On failure, a red message asks for a user and
        ' file.
        If DataMain Is Nothing OrElse DataMain.UserID = "" OrElse
            DataMain.FileDir = "" OrElse DataMain.FileID = "" Then

            Dim A As New FormSet.ShowMsg(MsgPanel, False, 11)
            Dim aA() As String = {"未指定用户或文件！", "请指定正确的用户和文件。", Nothing}
            A.AddMsg(aA)
            A.RichTextBoxA.ForeColor = Color.Red
            Return

        End If

        ' A click on empty space finds no node and is ignored.
        Dim Node As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
        If Node Is Nothing Then Return

        ' Categories are matched by exact comparison with the full node text, roman numeral
        ' included. A renamed node therefore no longer triggers anything, and any other node text
        ' does nothing.
        Dim s As String = e.Node.Text

        If s = "Ⅰ.道岔建筑中心及数据" Then
            ShowMsg1(MsgPanel)
            Arg1()

        ElseIf s = "Ⅱ.区间建筑中心及数据" Then
            ShowMsg2(MsgPanel)
            Arg2()

        ElseIf s = "Ⅲ.车站及大里程单元中心" Then
            ShowMsg3(MsgPanel)
            Arg3()

        ElseIf s = "Ⅳ.桥梁及隧道中心" Then
            ShowMsg4(MsgPanel)
            Arg4()

        ElseIf s = "Ⅴ.基建工程" Then
            ShowMsg5(MsgPanel)
            Arg5()

        End If
    End Sub
    ''' <summary>
    ''' Joins user, directory, file and railway with pipes; for example, user u, directory d, file f
    ''' and railway r give "u|d|f|r". The result is passed to OpenExcelFile together with each
    ''' category.
    ''' </summary>
    ReadOnly Property ClipboardTxt As String
        Get
            Return DataMain.UserID & "|" & DataMain.FileDir & "|" & DataMain.FileID & "|" & DataMain.RailWay
        End Get
    End Property

    ''' <summary>
    ''' The Arg subs differ only in the category title passed as Dirs, which equals the node text
    ''' that selected them.
    ''' </summary>
    Private Sub Arg1()
        Dim Dirs As String = "Ⅰ.道岔建筑中心及数据"
        OpenExcelFile(DataMain.UserID, Dirs, ClipboardTxt, RightPanel)
    End Sub
    Private Sub Arg2()
        Dim Dirs As String = "Ⅱ.区间建筑中心及数据"
        OpenExcelFile(DataMain.UserID, Dirs, ClipboardTxt, RightPanel)

    End Sub
    Private Sub Arg3()
        Dim Dirs As String = "Ⅲ.车站及大里程单元中心"
        OpenExcelFile(DataMain.UserID, Dirs, ClipboardTxt, RightPanel)
    End Sub
    Private Sub Arg4()
        Dim Dirs As String = "Ⅳ.桥梁及隧道中心"
        OpenExcelFile(DataMain.UserID, Dirs, ClipboardTxt, RightPanel)

    End Sub
    Private Sub Arg5()
        Dim Dirs As String = "Ⅴ.基建工程"
        OpenExcelFile(DataMain.UserID, Dirs, ClipboardTxt, RightPanel)

    End Sub

    ''' <summary>
    ''' The ShowMsg subs are shared and take the target panel as a parameter, so they can fill any
    ''' panel without a Tree1 instance. Each one writes a fixed list of lines.
    ''' </summary>
    Public Shared Sub ShowMsg1(PanelA As Panel)
        Dim A As New FormSet.ShowMsg(PanelA, False, 11)
        Dim aA() As String = {
            "Ⅰ.道岔建筑中心及数据为总平面图建筑数据中相关内容。",
            "相关参数列表如下。",
            "  1）里程：车站汇总设备的里程数。",
            "  2）侧线：线路左侧（正）右侧（负）标注。",
            "  3）侧沿：道路水平方向左-右偏距(米)。"
        }
        A.AddMsg(aA)
    End Sub

    Public Shared Sub ShowMsg2(PanelA As Panel)
        Dim A As New FormSet.ShowMsg(PanelA, False, 11)
        Dim aA() As String = {
            "Ⅱ.区间建筑中心及数据为征地平面图线下结构中相关内容。",
            "",
            Nothing
        }
        A.AddMsg(aA)
    End Sub

    Public Shared Sub ShowMsg3(PanelA As Panel)
        Dim A As New FormSet.ShowMsg(PanelA, False, 11)
        Dim aA() As String = {
            "Ⅲ.车站及大里程单元中心为总平面图建筑数据、征地平面图线下、径路图建筑等数据的中的相关建筑部分。",
            "",
            Nothing
        }
        A.AddMsg(aA)
    End Sub

    Public Shared Sub ShowMsg4(PanelA As Panel)
        Dim A As New FormSet.ShowMsg(PanelA, False, 11)
        Dim aA() As String = {
            "Ⅳ.桥梁及隧道中心为总平面图建筑数据、征地平面图线下以及围墙图的桥梁、隧道结构参数等内容。",
            "",
            Nothing
        }
        A.AddMsg(aA)
    End Sub

    Public Shared Sub ShowMsg5(PanelA As Panel)
        Dim A As New FormSet.ShowMsg(PanelA, False, 11)
        Dim aA() As String = {
            "Ⅴ.基建工程为点表迁都、总平面图建建筑、图纸目录、基础附表等数据中非基建部分。",
            "",
            Nothing
        }
        A.AddMsg(aA)
    End Sub

End Class
