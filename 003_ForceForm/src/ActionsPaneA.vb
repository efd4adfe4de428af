Imports FormSet.FormMethod

Imports DataIO
Imports VSDrawing.Word
Imports System.Windows.Forms
Imports FormSet
Imports Shape

Partial Public Class ActionsPaneA
    '内部变量
    Dim BeamSize As DataIO.BeamSize
    ''' <summary>
    ''' Floating font-name picker that CBFontInit creates and DataGridViewA_CellClick places over a
    ''' cell in column 1 of DataGridViewA; it writes its text back to that cell and hides again.
    ''' </summary>
    Dim FontsComboBoxEx1Form As ComboBox    '设置文本
    ''' <summary>
    ''' Passed with BeamSize to Cover and OpenWord, so the cover and the opened document use the
    ''' same sheet names.
    ''' </summary>
    Dim SheetNames As String

    ''' <summary>
    ''' Output target for every ShowMsg created here (InfoWrite, ButtonNewPic_Click,
    ''' ButtonOpen_Click); each caller sets its own line limit.
    ''' </summary>
    Dim PanelMsg As Panel '信息输出类

    ''' <summary>
    ''' Shows the pane inside DrawPanel for the beam Size of the item ItemDir; messages go to
    ''' MsgPanel.
    ''' </summary>
    Public Sub New(ByVal ItemDir As String, ByVal Size As DataIO.BeamSize, ByVal DrawPanel As Panel, ByVal MsgPanel As Panel)
        InitializeComponent()
        SheetNames = ItemDir
        BeamSize = Size
        PanelMsg = MsgPanel
        Me.TopLevel = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Fill
        DrawPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    '窗体加载事件
    Private Sub ActionsPaneA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '创建自动选择
        ComboBoxSA.Items.Clear() '         起始大小设置
        ComboBoxSB.Items.Clear()
        Dim i As Int32
        ' Title sizes run from 15 to 25 and text sizes from 10 to 20; SelectedIndex 0 picks 15 and
        ' 10 as defaults until WinA overwrites them with stored values.
        For i = 15 To 25
            ComboBoxSA.Items.Add(i)
        Next
        For i = 10 To 20
            ComboBoxSB.Items.Add(i)
        Next
        ComboBoxSA.SelectedIndex = 0
        ComboBoxSB.SelectedIndex = 0
        '设置好默认的五号宋体字
        ComboBoxTA.Text = "宋体"
        ComboBoxTB.Text = "黑体"
        '初始化字体选择
        CBFontInit()
        '初始化数据
        MainPart()
        ' Order matters: CBFontInit must run before MainPart, because it sets DataGridViewA to 8
        ' rows and creates the floating combo that PartE and CellClick rely on.
        InfoWrite()
    End Sub

    Private Sub CBFontInit()
        Dim MyFont As System.Drawing.Text.InstalledFontCollection
        Dim MyFamilies As FontFamily()

        MyFont = New System.Drawing.Text.InstalledFontCollection
        MyFamilies = MyFont.Families
        ' Eight rows are allocated, but only rows 0 to 5 get labels here and are read and written
        ' by PartE and WriteA.
        DataGridViewA.RowCount = 8


        DataGridViewA.Columns(0).ReadOnly = True
        DataGridViewA.Columns(0).DefaultCellStyle.BackColor = Color.Azure

        DataGridViewA.Rows(0).Cells(0).Value = "工程名称"
        DataGridViewA.Rows(1).Cells(0).Value = "项目名称"
        DataGridViewA.Rows(2).Cells(0).Value = "梁名称"
        DataGridViewA.Rows(3).Cells(0).Value = "图纸名称"
        DataGridViewA.Rows(4).Cells(0).Value = "单位名称"
        DataGridViewA.Rows(5).Cells(0).Value = "日期"

        ' One hidden combo is shared by all cells; it is parented to the grid so CellClick can
        ' place it using the grid's cell rectangles.
        FontsComboBoxEx1Form = New ComboBox
        FontsComboBoxEx1Form.Visible = False
        Me.Controls.Add(FontsComboBoxEx1Form)
        FontsComboBoxEx1Form.Height = DataGridViewA.PreferredSize.Height + 2
        FontsComboBoxEx1Form.Width = 160
        FontsComboBoxEx1Form.Parent = DataGridViewA
        FontsComboBoxEx1Form.Visible = False
        FontsComboBoxEx1Form.Items.Clear()

        ' Every installed font family is offered in the floating combo and in both title and text
        ' font combos, so all three show the same list.
        For Each k As FontFamily In MyFamilies
            FontsComboBoxEx1Form.Items.Add(k.Name)
            ComboBoxTA.Items.Add(k.Name)
            ComboBoxTB.Items.Add(k.Name)
        Next
        MyFont.Dispose()
        ' Both events commit the combo's text to the current cell and hide it, so leaving the
        ' combo with the mouse also saves the choice.
        AddHandler FontsComboBoxEx1Form.TextChanged, AddressOf FontsComboBoxEx1Form_TextChanged
        AddHandler FontsComboBoxEx1Form.MouseLeave, AddressOf FontsComboBoxEx1Form_MouseLeave
    End Sub

    ''' <summary>
    ''' Loads the stored Part1, Part2 and Part3 settings into their tabs, then the cover grid; each
    ''' part is built from BeamSize and filled by Input before it is shown.
    ''' </summary>
    Private Sub MainPart()
        '第一部分：初始化封面
        Dim Part1 As New Part1(BeamSize)
        Part1.Input()
        WinA(Part1)
        '第二部分
        Dim Part2 As New Part2(BeamSize)
        Part2.Input()
        WinB(Part2)
        '第三部分
        Dim Part3 As New Part3(BeamSize)
        Part3.Input()
        WinC(Part3)
        '第五部分
        PartE()
    End Sub


    '第五部分
    Private Sub PartE()
        Dim Cover As New Cover(SheetNames, BeamSize)
        Cover.Input()
        '新建数据
        If Cover.EngName = "" And Cover.ItemName = "" And Cover.BeamName = "" Then
            Cover.AutoData()
        End If
        With Cover
            ' Stored values replace the row labels that CBFontInit put in column 0; column 1 gets
            ' each item's font name, which WriteA reads back from the same cells.
            DataGridViewA.Rows(0).Cells(0).Value = .EngName
            DataGridViewA.Rows(1).Cells(0).Value = .ItemName
            DataGridViewA.Rows(2).Cells(0).Value = .BeamName
            DataGridViewA.Rows(3).Cells(0).Value = .Title
            DataGridViewA.Rows(4).Cells(0).Value = .Department
            DataGridViewA.Rows(5).Cells(0).Value = .DateID

            DataGridViewA.Rows(0).Cells(1).Value = .EngName_Font_Name
            DataGridViewA.Rows(1).Cells(1).Value = .ItemName_Font_Name
            DataGridViewA.Rows(2).Cells(1).Value = .BeamName_Font_Name
            DataGridViewA.Rows(3).Cells(1).Value = .Title_Font_Name
            DataGridViewA.Rows(4).Cells(1).Value = .Department_Font_Name
            DataGridViewA.Rows(5).Cells(1).Value = .Date_Font_Name
        End With
    End Sub

    '初始化封面信息
    Private Sub WinA(ByVal Part1 As Part1)
        ' Pairs with WriteB: each Part1 field set here is read back there from the same control.
        With Part1
            ComboBoxTA.Text = .PageTitleFont
            ComboBoxSA.Text = .PageTitleSize
            ComboBoxTB.Text = .PageTextFont
            ComboBoxSB.Text = .PageTextSize
            RichTextBox1_1.Text = Part1.TextA
            ' When NumB is 0 the grid is left as it is. With NumB = 3, rows 0 to 2 receive TextB1
            ' in column 0 and TextB2 in column 1.
            If .NumB > 0 Then
                DataGridViewB.RowCount = .NumB
                Dim i As Int32
                For i = 0 To .NumB - 1
                    DataGridViewB.Rows(i).Cells(0).Value = .TextB1(i)
                    DataGridViewB.Rows(i).Cells(1).Value = .TextB2(i)
                Next
            End If

            CheckBoxStagePic.Checked = .InsertStagePic
            TextBox1_6.Text = .TextEleSecIDStr
        End With
    End Sub

    '初始化单元支座反力
    Private Sub WinB(ByVal Part2 As Part2)
        ' Pairs with WriteC, which saves the same Part2 fields from these controls.
        With Part2
            TextBoxStage.Text = .StageSTR
            RichTextBox1_7.Text = .StageText
            TextBoxForce.Text = .ForceSTR
            TextBoxStress.Text = .StressSTR
            TextBoxDis.Text = .DisSTR
            CheckBoxStageSupport.Checked = .OutSuportR
            CheckBoxF.Checked = .DwgForce
            CheckBoxS.Checked = .DwgStress
            CheckBoxD.Checked = .DwgDis
        End With
    End Sub

    '第三部分
    Private Sub WinC(ByVal Part3 As Part3)
        ' Pairs with WriteD, which saves the same Part3 fields from these controls.
        With Part3
            CheckBoxUnitF.Checked = .OutUnitLoad
            CheckBoxSupport.Checked = .OutSuportR
            TextBoxGroup.Text = .GroupSTR
            TextBoxForceL.Text = .ForceSTR
            TextBoxStrength.Text = .StrengthSTR
            TextBoxStressL.Text = .StressSTR
            TextBoxDisL.Text = .DisSTR
            TextBoxCrack.Text = .CrackSTR
            TextBoxBind.Text = .PreStressSTR

            CheckBoxForce.Checked = .DwgForce
            CheckBoxStress.Checked = .DwgStress
            CheckBoxDis.Checked = .DwgDis
            CheckBoxStrength.Checked = .DwgStrength
            CheckBoxCrack.Checked = .DwgCrack
        End With
    End Sub
    '绑定数据
    Private Sub DataGridViewA_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewA.CellClick
        '自动创建对话框
        On Error Resume Next
        ' On Error Resume Next skips any line that throws, for example when there is no current
        ' cell.
        Dim Row1 As Int32 = DataGridViewA.CurrentCell.RowIndex
        Dim Column1 As Int32 = DataGridViewA.CurrentCell.ColumnIndex
        Dim Val1 As String = DataGridViewA.Rows(Row1).Cells(0).Value
        Dim Val2 As String = DataGridViewA.Rows(Row1).Cells(1).Value



        ' Only the font column gets the overlay. It takes the cell's displayed left, top and
        ' column width, and starts with the cell value; & "" turns a Nothing value into an empty
        ' string.
        If Column1 = 1 Then
            FontsComboBoxEx1Form.Left = DataGridViewA.GetCellDisplayRectangle(Column1, Row1, True).Left
            FontsComboBoxEx1Form.Top = DataGridViewA.GetCellDisplayRectangle(Column1, Row1, True).Top
            FontsComboBoxEx1Form.Width = DataGridViewA.Columns(Column1).Width
            FontsComboBoxEx1Form.Text = DataGridViewA.Rows(Row1).Cells(Column1).Value & ""
            FontsComboBoxEx1Form.Visible = True
            '置顶
            FontsComboBoxEx1Form.BringToFront()
        End If
    End Sub

    Private Sub FontsComboBoxEx1Form_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        FontsComboBoxEx1Form_TextChanged()
    End Sub

    Private Sub FontsComboBoxEx1Form_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        FontsComboBoxEx1Form_TextChanged()
    End Sub

    ''' <summary>
    ''' Writes the combo text into the current cell only while the current cell is in column 1, then
    ''' always hides the combo. Any text change, including one caused by CellClick setting the text,
    ''' runs this.
    ''' </summary>
    Private Sub FontsComboBoxEx1Form_TextChanged()
        On Error Resume Next
        Dim Row1 As Int32 = DataGridViewA.CurrentCell.RowIndex
        Dim Column1 As Int32 = DataGridViewA.CurrentCell.ColumnIndex
        If Column1 = 1 Then DataGridViewA.Rows(Row1).Cells(Column1).Value = "" & FontsComboBoxEx1Form.Text
        FontsComboBoxEx1Form.Visible = False
    End Sub

    ''' <summary>
    ''' Builds a Cover from the six grid rows, values from column 0 and font names from column 1,
    ''' and saves it with Write; PartE reads the same cells in the same order.
    ''' </summary>
    Private Sub WriteA()
        '封面信息
        Dim Cover As New Cover(SheetNames, BeamSize)
        With Cover
            .EngName = DataGridViewA.Rows(0).Cells(0).Value
            .ItemName = DataGridViewA.Rows(1).Cells(0).Value
            .BeamName = DataGridViewA.Rows(2).Cells(0).Value
            .Title = DataGridViewA.Rows(3).Cells(0).Value
            .Department = DataGridViewA.Rows(4).Cells(0).Value
            .DateID = DataGridViewA.Rows(5).Cells(0).Value
            .EngName_Font_Name = DataGridViewA.Rows(0).Cells(1).Value
            .ItemName_Font_Name = DataGridViewA.Rows(1).Cells(1).Value
            .BeamName_Font_Name = DataGridViewA.Rows(2).Cells(1).Value
            .Title_Font_Name = DataGridViewA.Rows(3).Cells(1).Value
            .Department_Font_Name = DataGridViewA.Rows(4).Cells(1).Value
            .Date_Font_Name = DataGridViewA.Rows(5).Cells(1).Value
        End With
        Cover.Write()
    End Sub

    Private Sub WriteB()
        '第二部分
        Dim Part1 As New Part1(BeamSize)
        With Part1
            .PageTitleFont = ComboBoxTA.Text
            .PageTitleSize = ComboBoxSA.Text
            .PageTextFont = ComboBoxTB.Text
            .PageTextSize = ComboBoxSB.Text
            Part1.TextA = RichTextBox1_1.Text
            ' Reading starts at row 0 and goes up to NumB - 1. For example, a count of 3 resizes
            ' both arrays to indices 0 to 2 before they are filled.
            .NumB = SystemData.EditDataGridView.GetDataRowCount(DataGridViewB, 0)
            If .NumB > 0 Then
                ReDim .TextB1(0 To .NumB - 1)
                ReDim .TextB2(0 To .NumB - 1)
                Dim i As Int32
                For i = 0 To .NumB - 1
                    .TextB1(i) = DataGridViewB.Rows(i).Cells(0).Value
                    .TextB2(i) = DataGridViewB.Rows(i).Cells(1).Value
                Next
            End If
            .InsertStagePic = CheckBoxStagePic.Checked
            .TextEleSecIDStr = TextBox1_6.Text
        End With
        ' Nothing is saved until Write runs; the edits stay only in the controls before that.
        Part1.Write()
    End Sub

    Private Sub WriteC()
        '单元支座反力
        Dim Part2 As New Part2(BeamSize)
        With Part2
            .StageSTR = TextBoxStage.Text
            .StageText = RichTextBox1_7.Text
            .ForceSTR = TextBoxForce.Text
            .StressSTR = TextBoxStress.Text
            .DisSTR = TextBoxDis.Text
            .OutSuportR = CheckBoxStageSupport.Checked
            .DwgForce = CheckBoxF.Checked
            .DwgStress = CheckBoxS.Checked
            .DwgDis = CheckBoxD.Checked
        End With
        ' Saves the construction stage tab: stage text, result strings and the drawing check
        ' boxes.
        Part2.Write()
    End Sub

    Private Sub WriteD()
        '第三部分
        Dim Part3 As New Part3(BeamSize)
        With Part3
            .OutUnitLoad = CheckBoxUnitF.Checked
            .OutSuportR = CheckBoxSupport.Checked
            .GroupSTR = TextBoxGroup.Text
            .ForceSTR = TextBoxForceL.Text
            .StrengthSTR = TextBoxStrength.Text
            .StressSTR = TextBoxStressL.Text
            .DisSTR = TextBoxDisL.Text
            .CrackSTR = TextBoxCrack.Text
            .PreStressSTR = TextBoxBind.Text

            .DwgForce = CheckBoxForce.Checked
            .DwgStress = CheckBoxStress.Checked
            .DwgDis = CheckBoxDis.Checked
            .DwgStrength = CheckBoxStrength.Checked
            .DwgCrack = CheckBoxCrack.Checked
        End With
        ' Saves the drawing settings tab: output check boxes and the group, force, strength,
        ' stress, deflection, crack and stiffness strings.
        Part3.Write()
    End Sub

    '打开文件
    Private Sub ButtonOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOpen.Click
        '结束word
        KillWord()

        ' All four parts are saved before OpenWord is built, so the document is produced from what
        ' is on screen; Word processes are ended first by KillWord.
        WriteB()
        WriteC()
        WriteD()
        WriteA()
        Dim field As New FormSet.ShowMsg(PanelMsg, False, 11)
        field.MaxLineCount = 25
        Dim Open1 As New OpenWord(SheetNames, BeamSize, field)
        Open1.AddWord(PanelMsg)
    End Sub

    '设置Grid的宽度,否则难以访问
    Private Sub XY_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Scroll
        ' Widths follow the form width with a floor of 200. With the designer width of 413, column
        ' 0 of DataGridViewA gets 273 and column 0 of DataGridViewB gets 263; with 300 both get
        ' 200. The second columns are fixed at 100.
        Dim ScrollW As Double = Me.Width
        DataGridViewA.Columns(0).Width = CInt(Math.Max(ScrollW - 140, 200))
        DataGridViewA.Columns(1).Width = 100

        DataGridViewB.Columns(0).Width = CInt(Math.Max(ScrollW - 150, 200))
        DataGridViewB.Columns(1).Width = 100
    End Sub

    ''' <summary>
    ''' Builds values from analysis results instead of stored settings. ForceData must be read by
    ''' Input before GetModel1 and AutoPart2 use it. The results only fill the controls; nothing is
    ''' saved and the cover grid is left unchanged.
    ''' </summary>
    Private Sub MainRun2()
        Dim BeamDatas As BeamData.Datas    '创建BeamData实体
        Dim ForceData As ElementForce.DataMain
        Dim WordModel As New WordModel()
        ForceData = New ElementForce.DataMain(BeamSize)
        '输入两个数据信息
        ForceData.Input()
        WordModel.GetModel1(ForceData)
        BeamDatas = New BeamData.Datas(BeamSize)
        Dim PartA As Part1 = WordModel.AutoPart1(BeamDatas)
        Dim PartB As Part2 = WordModel.AutoPart2(ForceData, BeamSize)
        Dim PartC As Part3 = WordModel.AutoPart3(BeamSize)
        WinA(PartA)
        WinB(PartB)
        WinC(PartC)
    End Sub

    Private Sub ButtonAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAuto.Click
        ' The button text selects the action. The first click fills the fields and relabels the
        ' button; the label is never set back, so every later click saves all four parts.
        If ButtonAuto.Text = "自动获取" Then
            MainRun2()
            ButtonAuto.Text = "重置模板"
        Else
            '写数据，提醒只对模板进行操作
            WriteA()
            WriteB()
            WriteC()
            WriteD()

        End If
    End Sub


    ''' <summary>
    ''' Saves the three report parts but not the cover, then draws and saves the diagrams, with
    ''' messages limited to 6 lines.
    ''' </summary>
    Private Sub ButtonNewPic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNewPic.Click
        WriteB()
        WriteC()
        WriteD()
        Dim field As New FormSet.ShowMsg(PanelMsg, False, 11)
        field.MaxLineCount = 6
        Dim AddPicture1 As New AddPicture(BeamSize, field)
        AddPicture1.SavePicture()
    End Sub
    ''' <summary>
    ''' Shows a fixed block of text in PanelMsg when the pane loads, with up to 30 lines kept.
    ''' </summary>
    Private Sub InfoWrite()
        Dim field As New FormSet.ShowMsg(PanelMsg, False, 11)
        field.MaxLineCount = 30
        field.AddMsg(New String() {"任务：在已经删除掉4个封面表、3个计算书表格后，对3个表格进行改造。",
        "表格1：图纸目录",
        "表格2：材料表",
        "表格3：标准组合内力_挠度",
        "海尔达索",
        "三个大名鼎鼎的表达式"})
    End Sub
End Class
