''' <summary>
''' Embeds the form in a host panel and edits the pile cap reinforcement held in the shared PierMain
''' object. On load it fills the steel-type list and calls InputData, which builds a DataIO.DataBase
''' over PierData, calls InputSize and InputBar, and copies the Bar array to the screen. Save goes
''' the other way: a new DataBase gets its Bar filled from the screen and then WriteBar is called.
''' In Bar, rows 0 to 9 are the ten grid layers, with Bar columns 0 to 4 going to grid cells 1 to 5,
''' and row 10 holds the six distribution fields. AutoData only changes the screen; nothing is
''' stored until Save.
''' </summary>
Public Class 承台钢筋
    '说明：承台钢筋
    '日期：2014/07/10

    Dim PierData As DataIO.PierMain

    '窗体初始化
    Public Sub New(ByVal DataMain As DataIO.PierMain, ByVal FormPanel As Windows.Forms.Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        PierData = DataMain '获取数据

        ' TopLevel must be False before Controls.Add, because Windows Forms refuses to add a
        ' top-level form as a child control.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    Private Sub 承台钢筋_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first stops repeated loads from duplicating items. The item order matters
        ' because Bar(10,2) stores the index: 0 is the first item and 1 is the second.
        ComboBoxYWd.Items.Clear()
        ComboBoxYWd.Items.Add("高韧性635Mpa")
        ComboBoxYWd.Items.Add("A3钢310Mpa")
        ComboBoxYWd.SelectedIndex = 0

        '鼠标的右键菜单
        RebarGrid.ContextMenuStrip = GridContextMenu

        '输入承台配筋
        InputData()

    End Sub

    '输入承台配筋
    Private Sub InputData()
        ' A fresh DataBase is built on the shared PierData each time, so the grid shows whatever
        ' InputBar reads at this moment.
        Dim DataBAC As New DataIO.DataBase(PierData)
        DataBAC.InputSize()
        DataBAC.InputBar()
        '显示
        DispDataToDataGridViews(DataBAC)
    End Sub

    '清除承台的钢筋数据
    Private Sub ClearDataBar_ZTGJ()
        '清除桥墩桩的钢筋数据
        SystemData.EditDataGridView.Clear(RebarGrid, Nothing)

        ' The ten rows are fixed, with 0 to 4 for the upper layers and 5 to 9 for the lower. The
        ' labels in cell 0 are never copied into Bar.
        RebarGrid.RowCount = 10
        RebarGrid.Rows(0).Cells(0).Value = "上排小里层"
        RebarGrid.Rows(1).Cells(0).Value = "上排小外层"
        RebarGrid.Rows(2).Cells(0).Value = "上排大内层"
        RebarGrid.Rows(3).Cells(0).Value = "上排大外层"
        RebarGrid.Rows(4).Cells(0).Value = "上排大分布筋"

        RebarGrid.Rows(5).Cells(0).Value = "下排小里层"
        RebarGrid.Rows(6).Cells(0).Value = "下排小外层"
        RebarGrid.Rows(7).Cells(0).Value = "下排大内层"
        RebarGrid.Rows(8).Cells(0).Value = "下排大外层"
        RebarGrid.Rows(9).Cells(0).Value = "下排大分布筋"

    End Sub

    '把承台钢筋的信息显示到DataGridViews上
    Private Sub DispDataToDataGridViews(ByVal DataBAC As DataIO.DataBase)
        ClearDataBar_ZTGJ() '清除阶段的钢筋数据

        ' Any failing read is skipped and the loop goes on, so a missing Bar entry leaves its cell
        ' or field as the clear step left it.
        On Error Resume Next

        With DataBAC
            For ikk As Integer = 0 To 9
                For ii As Integer = 0 To 4
                    ' The offset skips the label column; for example, Bar(3,2) lands in row 3,
                    ' cell 3.
                    RebarGrid.Rows(ikk).Cells(ii + 1).Value = .Bar(ikk, ii)
                Next
            Next

            TextBoxYD.Text = .Bar(10, 0)
            TextBoxYW.Text = .Bar(10, 1)
            ' An index outside 0 to 1 throws and is skipped, so the selection stays at 0 as set in
            ' Load.
            ComboBoxYWd.SelectedIndex = CInt(.Bar(10, 2))

            TextBoxSX.Text = .Bar(10, 3)
            TextBoxSZ.Text = .Bar(10, 4)

            TextBoxHL.Text = .Bar(10, 5)

        End With

    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        ' Disposing removes the form from its panel without saving.
        Me.Dispose()
    End Sub

    Private Sub ButtonBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim DataBAC As New DataIO.DataBase(PierData)
        InputDataFromDataGridViews(DataBAC)
        DataBAC.WriteBar()
    End Sub

    '从Datagridviews上读取承台钢筋信息
    Private Sub InputDataFromDataGridViews(ByRef DataBAC As DataIO.DataBase)
        On Error Resume Next

        With DataBAC
            ' ReDim makes an 11 by 6 array (indices 0 to 10 by 0 to 5) and throws away earlier
            ' contents, so only the values copied below reach WriteBar.
            ReDim .Bar(10, 5)
            For ikk As Integer = 0 To 9
                For ii As Integer = 0 To 4
                    .Bar(ikk, ii) = RebarGrid.Rows(ikk).Cells(ii + 1).Value
                Next
            Next

            .Bar(10, 0) = TextBoxYD.Text
            .Bar(10, 1) = TextBoxYW.Text
            ' The list index is stored rather than its text, which matches the CInt read in
            ' DispDataToDataGridViews.
            .Bar(10, 2) = ComboBoxYWd.SelectedIndex
            .Bar(10, 3) = TextBoxSX.Text
            .Bar(10, 4) = TextBoxSZ.Text

            .Bar(10, 5) = TextBoxHL.Text

        End With


    End Sub

    Private Sub ButtonAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAuto.Click
        AutoData()
    End Sub

    '自动求参
    Public Sub AutoData()
        ' The numbers are turned into text when assigned, so for example TextBoxYW shows "0.3".
        TextBoxYD.Text = 12
        TextBoxYW.Text = 0.3

        ComboBoxYWd.SelectedIndex = 0
        TextBoxSX.Text = 0.6
        TextBoxSZ.Text = 0.6

        TextBoxHL.Text = -1

        '清除桥墩桩的钢筋数据
        SystemData.EditDataGridView.Clear(RebarGrid, Nothing)
        ' This row count and these labels repeat ClearDataBar_ZTGJ; both must keep the same row
        ' order as Bar.
        RebarGrid.RowCount = 10
        RebarGrid.Rows(0).Cells(0).Value = "上排小里层"
        RebarGrid.Rows(1).Cells(0).Value = "上排小外层"
        RebarGrid.Rows(2).Cells(0).Value = "上排大内层"
        RebarGrid.Rows(3).Cells(0).Value = "上排大外层"
        RebarGrid.Rows(4).Cells(0).Value = "上排大分布筋"

        RebarGrid.Rows(5).Cells(0).Value = "下排小里层"
        RebarGrid.Rows(6).Cells(0).Value = "下排小外层"
        RebarGrid.Rows(7).Cells(0).Value = "下排大内层"
        RebarGrid.Rows(8).Cells(0).Value = "下排大外层"
        RebarGrid.Rows(9).Cells(0).Value = "下排大分布筋"

        ' Rows 0 to 3 get 22, 1, 0.12, -1 and 0, and rows 4 and 5 get 12, 1, 0.15, -1 and 0.
        RebarGrid.Rows(0).Cells(1).Value = 22
        RebarGrid.Rows(0).Cells(2).Value = 1
        RebarGrid.Rows(0).Cells(3).Value = 0.12
        RebarGrid.Rows(0).Cells(4).Value = -1
        RebarGrid.Rows(0).Cells(5).Value = 0

        RebarGrid.Rows(1).Cells(1).Value = 22
        RebarGrid.Rows(1).Cells(2).Value = 1
        RebarGrid.Rows(1).Cells(3).Value = 0.12
        RebarGrid.Rows(1).Cells(4).Value = -1
        RebarGrid.Rows(1).Cells(5).Value = 0

        RebarGrid.Rows(2).Cells(1).Value = 22
        RebarGrid.Rows(2).Cells(2).Value = 1
        RebarGrid.Rows(2).Cells(3).Value = 0.12
        RebarGrid.Rows(2).Cells(4).Value = -1
        RebarGrid.Rows(2).Cells(5).Value = 0

        RebarGrid.Rows(3).Cells(1).Value = 22
        RebarGrid.Rows(3).Cells(2).Value = 1
        RebarGrid.Rows(3).Cells(3).Value = 0.12
        RebarGrid.Rows(3).Cells(4).Value = -1
        RebarGrid.Rows(3).Cells(5).Value = 0

        RebarGrid.Rows(4).Cells(1).Value = 12
        RebarGrid.Rows(4).Cells(2).Value = 1
        RebarGrid.Rows(4).Cells(3).Value = 0.15
        RebarGrid.Rows(4).Cells(4).Value = -1
        RebarGrid.Rows(4).Cells(5).Value = 0

        RebarGrid.Rows(5).Cells(1).Value = 12
        RebarGrid.Rows(5).Cells(2).Value = 1
        RebarGrid.Rows(5).Cells(3).Value = 0.15
        RebarGrid.Rows(5).Cells(4).Value = -1
        RebarGrid.Rows(5).Cells(5).Value = 0

        ' Rows 6 to 9 are set to zero in every column.
        For ikk As Integer = 6 To 9
            RebarGrid.Rows(ikk).Cells(1).Value = 0
            RebarGrid.Rows(ikk).Cells(2).Value = 0
            RebarGrid.Rows(ikk).Cells(3).Value = 0
            RebarGrid.Rows(ikk).Cells(4).Value = 0
            RebarGrid.Rows(ikk).Cells(5).Value = 0
        Next

    End Sub
End Class
