''' <summary>
''' The 总体 module, embedded in the main window's left pane like SysForm.MainForm. The 工程 tab holds
''' the project and route trees (SetDirTree), whose clicks fill the two combo boxes; the 属性 tab
''' holds the route and project properties that SetProperty reads and saves; the 数据 tab holds the
''' route data tree (Tree1), which opens its sheets in the right pane; the 出图 tab holds the drawing
''' tree (SetDrawing). Help text goes to the panel under the tabs.
''' </summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form
    Friend DataPath As String
    Private Panel3 As Panel
    Private Panel2 As Panel
    Private Panel1 As Panel
    Private DirTree As SetDirTree
    Private DataTree As Tree1
    Private DrawingTree As SetDrawing
    Private DrawTree As Tree2
    Private PropertySet As SetProperty

    ''' <summary>
    ''' Embeds the module in TreePanel; the route data sheets go to RightPanel.
    ''' </summary>
    Public Sub New(ByVal UserPath As String, ByVal TreePanel As Panel, ByVal RightPanel As Panel)
        InitializeComponent()
        DataPath = UserPath
        Panel3 = TreePanel
        Panel2 = RightPanel
        Panel1 = SplitContainerA.Panel2
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FormSet.FormMethod.ClearPanel(Panel3)
        FormSet.FormMethod.ClearPanel(Panel2)
        Panel3.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub

    Public ReadOnly Property UserID As String
        Get
            Return DataPath
        End Get
    End Property
    ''' <summary>
    ''' True while the railway radio button is checked; Load checks the highway one.
    ''' </summary>
    Public ReadOnly Property RailWay As Boolean
        Get
            Return RadioButtonR.Checked
        End Get
    End Property
    ''' <summary>
    ''' The project folder and route shown in the combo boxes, which the tree clicks keep in step.
    ''' </summary>
    Public ReadOnly Property ItemDir As String
        Get
            Return ComboBoxItem.Text
        End Get
    End Property
    Public ReadOnly Property RouteID As String
        Get
            Return ComboBoxRoute.Text
        End Get
    End Property

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The type names are gone: the stored type numbers are listed as they are.
        For i As Integer = 0 To 9
            comboBoxItemType.Items.Add(CStr(i))
            ItemType.Items.Add(CStr(i))
        Next
        PropertySet = New SetProperty(Me)
        DataTree = New Tree1(TreeData, Nothing, Panel1, Panel2)
        DrawingTree = New SetDrawing(UserID, TabPage4)
        ' The drawing dialogs hang under the output tree's nodes; Tree2 opens the clicked one.
        DrawingTree.MyTree.Nodes("断面").Nodes.Add("导入线路", "导入线路")
        For Each Text As String In New String() {"绘桥型图", "绘支座平面", "绘桩位平面", "绘墩台构造图"}
            DrawingTree.MyTree.Nodes("总图").Nodes.Add(Text, Text)
        Next
        DrawTree = New Tree2(DrawingTree.MyTree, Nothing, Panel1, Panel2)
        RadioButtonH.Checked = True
        ShowMsg.ShowGeneralMsg(Panel1)
    End Sub

    ''' <summary>
    ''' Switching between highway and railway rebuilds the trees from the other data folder.
    ''' </summary>
    Private Sub RadioButtonH_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonH.CheckedChanged
        ComboBoxItem.Text = "" : ComboBoxRoute.Text = ""
        DirTree = New SetDirTree(UserID, RailWay, PanelDir, ComboBoxItem, ComboBoxRoute)
        ShowRoute()
    End Sub

    Private Sub ComboBoxRoute_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxRoute.TextChanged
        ShowRoute()
    End Sub

    ''' <summary>
    ''' Hands the chosen route to the data tree and the drawing tree and shows its properties.
    ''' </summary>
    Private Sub ShowRoute()
        If PropertySet Is Nothing Then Exit Sub
        DataTree.DataMain = New DataIO.RouteMain(UserID, ItemDir, RouteID, RailWay)
        DrawTree.DataMain = DataTree.DataMain
        DrawingTree.ItemDir = ItemDir
        DrawingTree.RouteID = RouteID
        PropertySet.InputRouteInfo()
        PropertySet.InputItemInfo()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab Is TabPage2 Then
            ShowMsg.ShowRouteMsg(Panel1)
        Else
            ShowMsg.ShowGeneralMsg(Panel1)
        End If
    End Sub

    Friend WithEvents SplitContainerA As SplitContainer
    Friend WithEvents RadioButtonH As RadioButton
    Friend WithEvents RadioButtonR As RadioButton
    Friend WithEvents ComboBoxItem As ComboBox
    Friend WithEvents ComboBoxRoute As ComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents PanelDir As Panel
    Friend WithEvents TreeData As TreeView
    Friend WithEvents ItemDrawingNo As TextBox
    Friend WithEvents ItemName As TextBox
    Friend WithEvents DwgName As TextBox
    Friend WithEvents comboBoxItemType As ComboBox
    Friend WithEvents EngName As TextBox
    Friend WithEvents Item As TextBox
    Friend WithEvents Company As TextBox
    Friend WithEvents Department As TextBox
    Friend WithEvents CalPerson As TextBox
    Friend WithEvents CheckPerson As TextBox
    Friend WithEvents ItemType As ComboBox

    Private Sub InitializeComponent()
        SplitContainerA = New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .SplitterDistance = 420}
        Dim Top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 60}
        RadioButtonH = New RadioButton With {.Name = "RadioButtonH", .Text = "公路", .AutoSize = True}
        RadioButtonR = New RadioButton With {.Name = "RadioButtonR", .Text = "铁路", .AutoSize = True}
        ComboBoxItem = New ComboBox With {.Name = "ComboBoxItem", .Width = 120}
        ComboBoxRoute = New ComboBox With {.Name = "ComboBoxRoute", .Width = 120}
        Top.Controls.AddRange(New Control() {RadioButtonH, RadioButtonR, ComboBoxItem, ComboBoxRoute})
        TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        TabPage1 = New TabPage("工程")
        TabPage2 = New TabPage("属性")
        TabPage3 = New TabPage("数据")
        TabPage4 = New TabPage("出图")
        TabControl1.TabPages.AddRange(New TabPage() {TabPage1, TabPage2, TabPage3, TabPage4})
        PanelDir = New Panel With {.Dock = DockStyle.Fill}
        TabPage1.Controls.Add(PanelDir)

        Dim Table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
        ItemDrawingNo = New TextBox : ItemName = New TextBox : DwgName = New TextBox
        comboBoxItemType = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        EngName = New TextBox : Item = New TextBox : Company = New TextBox : Department = New TextBox
        CalPerson = New TextBox : CheckPerson = New TextBox
        ItemType = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Dim Names() As String = {"图号", "路线名称", "中文名称", "路线类别", "工程名称", "项目", "设计单位", "部门", "计算", "复核", "工程类别"}
        Dim Boxes() As Control = {ItemDrawingNo, ItemName, DwgName, comboBoxItemType, EngName, Item, Company, Department, CalPerson, CheckPerson, ItemType}
        Dim BoxNames() As String = {"ItemDrawingNo", "ItemName", "DwgName", "comboBoxItemType", "EngName", "Item", "Company", "Department", "CalPerson", "CheckPerson", "ItemType"}
        For i As Integer = 0 To UBound(Boxes)
            Table.Controls.Add(New Label With {.Text = Names(i), .AutoSize = True}, 0, i)
            Boxes(i).Dock = DockStyle.Fill : Boxes(i).Name = BoxNames(i)
            Table.Controls.Add(Boxes(i), 1, i)
        Next
        TabPage2.Controls.Add(Table)

        TreeData = New TreeView With {.Name = "TreeData", .Dock = DockStyle.Fill}
        For Each Text As String In New String() {"Ⅰ.道岔建筑中心及数据", "Ⅱ.区间建筑中心及数据", "Ⅲ.车站及大里程单元中心", "Ⅳ.桥梁及隧道中心", "Ⅴ.基建工程"}
            TreeData.Nodes.Add(Text, Text)
        Next
        TabPage3.Controls.Add(TreeData)

        SplitContainerA.Panel1.Controls.Add(TabControl1)
        SplitContainerA.Panel1.Controls.Add(Top)
        Me.Controls.Add(SplitContainerA)
        Me.Text = "总体"
    End Sub
End Class
