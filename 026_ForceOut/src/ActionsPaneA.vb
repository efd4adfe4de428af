Imports DataIO
Imports Maths
Imports System.Drawing.Text
Imports BeamData
Imports ElementForce
Imports SystemData
Imports FormSet

<System.ComponentModel.ToolboxItem(False)>
Partial Public Class ActionsPaneA
    Inherits UserControl
    ''' <summary>
    ''' Beam size handed to every Part1, Part2, Part3, Cover, AddPicture and OpenWord built here.
    ''' Only the two-argument constructor sets it, so after the parameterless constructor Load
    ''' passes Nothing to all of them.
    ''' </summary>
    Private MBeamSize As BeamSize
    ''' <summary>
    ''' Floating font list laid over the font column of DataGridViewA. InitFontList creates it, a
    ''' cell click shows it, and LoseFont writes its text back and hides it.
    ''' </summary>
    Private MListFontName As ComboBox
    ''' <summary>
    ''' Job directory passed to Cover and to OpenWord.AddWord. Like MBeamSize, it is set only by the
    ''' two-argument constructor.
    ''' </summary>
    Private DirJob As String
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal ItemDir As String, ByVal BeamSize As BeamSize)
        InitializeComponent()
        MBeamSize = BeamSize
        DirJob = ItemDir
    End Sub
    ''' <summary>
    ''' InitFontList must run before LoadParts, because ShowCover writes into rows that InitFontList
    ''' creates. The defaults set above it are overwritten whenever ShowPart1 loads stored values.
    ''' </summary>
    Private Sub ActionsPaneA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ComboBoxSA.Items.Clear()
        Me.ComboBoxSB.Items.Clear()
        ' SA gets sizes 15 to 25 and SB gets 10 to 20, so index 0 selects 15 and 10.
        For i = 15 To 25
            Me.ComboBoxSA.Items.Add(i)
        Next
        For i = 10 To 20
            Me.ComboBoxSB.Items.Add(i)
        Next
        Me.ComboBoxSA.SelectedIndex = 0
        Me.ComboBoxSB.SelectedIndex = 0
        ' These are set as text rather than as a selection, so they hold even though the font
        ' names are added to the lists only afterwards.
        Me.ComboBoxTA.Text = "宋体"
        Me.ComboBoxTB.Text = "Times New Roman"
        Me.InitFontList()
        Me.LoadParts()
        Me.ShowAutoRules()
    End Sub
    Private Sub InitFontList()
        Dim spFonts = New InstalledFontCollection()
        Dim ffls As FontFamily()
        ffls = spFonts.Families

        ' There are eight rows but only rows 0 to 5 get captions. ShowCover then replaces these
        ' captions in column 0 with the stored cover values, and getCover1 reads back only rows 0
        ' to 5.
        Me.DataGridViewA.RowCount = 8
        Me.DataGridViewA.Columns(0).ReadOnly = True
        Me.DataGridViewA.Columns(0).DefaultCellStyle.BackColor = Color.Azure
        Me.DataGridViewA.Rows(0).Cells(0).Value = "英文题目"
        Me.DataGridViewA.Rows(1).Cells(0).Value = "项目名称"
        Me.DataGridViewA.Rows(2).Cells(0).Value = "构件名称"
        Me.DataGridViewA.Rows(3).Cells(0).Value = "图标题"
        Me.DataGridViewA.Rows(4).Cells(0).Value = "部门名称"
        Me.DataGridViewA.Rows(5).Cells(0).Value = "图日期"
        Me.MListFontName = New ComboBox
        MListFontName.Visible = False
        ' The list is reparented to the grid two lines down, so the Left and Top taken from
        ' GetCellDisplayRectangle are in grid coordinates.
        Me.Controls.Add(MListFontName)
        MListFontName.Height = Me.DataGridViewA.PreferredSize.Height + 2
        MListFontName.Width = 160
        MListFontName.Parent = Me.DataGridViewA
        MListFontName.Visible = False
        MListFontName.Items.Clear() '清空列表
        ' The same installed families fill the overlay list and both page font combo boxes.
        For Each aFont As FontFamily In ffls
            MListFontName.Items.Add(aFont.Name)
            Me.ComboBoxTA.Items.Add(aFont.Name)
            Me.ComboBoxTB.Items.Add(aFont.Name)
        Next
        spFonts.Dispose()
        ' Both typing or picking a name and moving the mouse off the list commit through LoseFont,
        ' so one change closes the list.
        AddHandler Me.MListFontName.TextChanged, AddressOf OnListFontTextChanged
        AddHandler Me.MListFontName.MouseLeave, AddressOf ListFont_MouseLeave
    End Sub

    ''' <summary>
    ''' Each part is built on MBeamSize, reads its stored settings with Input, and is copied into
    ''' the controls. The cover is loaded last.
    ''' </summary>
    Private Sub LoadParts()
        Dim P1 As New Part1(Me.MBeamSize)
        P1.Input()
        Me.ShowPart1(P1)
        Dim P2 As New Part2(Me.MBeamSize)
        P2.Input()
        Me.ShowPart2(P2)
        Dim P3 As New Part3(Me.MBeamSize)
        P3.Input()
        Me.ShowPart3(P3)
        Me.ShowCover()
    End Sub

    Private Sub ShowCover()
        Dim cv = New Cover(DirJob, MBeamSize)
        cv.Input()
        ' AutoData runs only when EngName, ItemName and BeamName are all empty. A saved value in
        ' any one keeps the stored cover as it is.
        If cv.EngName = "" And cv.ItemName = "" And cv.BeamName = "" Then
            Call cv.AutoData()
        End If
        With cv
            ' Column 0 holds the cover text and column 1 its font name. This row order must match
            ' getCover1.
            Me.DataGridViewA.Rows(0).Cells(0).Value = .EngName
            Me.DataGridViewA.Rows(1).Cells(0).Value = .ItemName
            Me.DataGridViewA.Rows(2).Cells(0).Value = .BeamName
            Me.DataGridViewA.Rows(3).Cells(0).Value = .Title
            Me.DataGridViewA.Rows(4).Cells(0).Value = .Department
            Me.DataGridViewA.Rows(5).Cells(0).Value = .DateID

            Me.DataGridViewA.Rows(0).Cells(1).Value = .EngName_Font_Name
            Me.DataGridViewA.Rows(1).Cells(1).Value = .ItemName_Font_Name
            Me.DataGridViewA.Rows(2).Cells(1).Value = .BeamName_Font_Name
            Me.DataGridViewA.Rows(3).Cells(1).Value = .Title_Font_Name
            Me.DataGridViewA.Rows(4).Cells(1).Value = .Department_Font_Name
            Me.DataGridViewA.Rows(5).Cells(1).Value = .Date_Font_Name
        End With
    End Sub
    Private Sub ShowPart1(ByVal P1 As Part1)
        With P1
            Me.ComboBoxTA.Text = .PageTitleFont
            Me.ComboBoxSA.Text = .PageTitleSize
            Me.ComboBoxTB.Text = .PageTextFont
            Me.ComboBoxSB.Text = .PageTextSize
            Me.RichTextBox1_1.Text = P1.TextA
            ' When NumB is 0 the grid is not resized, so it keeps whatever rows it already shows.
            If .NumB > 0 Then
                Me.DataGridViewB.RowCount = .NumB
                For i = 0 To .NumB - 1
                    Me.DataGridViewB.Rows(i).Cells(0).Value = .TextB1(i)
                    Me.DataGridViewB.Rows(i).Cells(1).Value = .TextB2(i)
                Next
            End If
            Me.CheckBoxStagePic.Checked = .InsertStagePic
            Me.TextBox1_6.Text = .TextEleSecIDStr
        End With
    End Sub
    Private Sub ShowPart2(ByVal P2 As Part2)
        With P2
            Me.TextBoxStage.Text = .StageSTR
            Me.RichTextBox1_7.Text = .StageText
            Me.TextBoxForce.Text = .ForceSTR
            Me.TextBoxStress.Text = .StressSTR
            Me.TextBoxDis.Text = .DisSTR
            Me.CheckBoxStageSupport.Checked = .OutSuportR
            Me.CheckBoxF.Checked = .DwgForce
            Me.CheckBoxS.Checked = .DwgStress
            Me.CheckBoxD.Checked = .DwgDis
        End With
    End Sub
    ''' <summary>
    ''' TextBoxBind carries PreStressSTR, and getPart3 writes the same box back to that field.
    ''' </summary>
    Private Sub ShowPart3(ByVal P3 As Part3)
        With P3
            Me.CheckBoxUnitF.Checked = .OutUnitLoad
            Me.CheckBoxSupport.Checked = .OutSuportR
            Me.TextBoxGroup.Text = .GroupSTR
            Me.TextBoxForceL.Text = .ForceSTR
            Me.TextBoxStrength.Text = .StrengthSTR
            Me.TextBoxStressL.Text = .StressSTR
            Me.TextBoxDisL.Text = .DisSTR
            Me.TextBoxCrack.Text = .CrackSTR

            Me.TextBoxBind.Text = .PreStressSTR

            Me.CheckBoxForce.Checked = .DwgForce
            Me.CheckBoxStress.Checked = .DwgStress
            Me.CheckBoxDis.Checked = .DwgDis
            Me.CheckBoxStrength.Checked = .DwgStrength
            Me.CheckBoxCrack.Checked = .DwgCrack
        End With
    End Sub

    Private Sub DataGridViewA_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewA.CellClick
        ' Errors are skipped, for example when CurrentCell is Nothing, so the handler then simply
        ' does nothing visible.
        On Error Resume Next
        Dim col As Integer
        Dim Row As Integer
        Dim Text0 As String
        Dim Text1 As String
        Row = Me.DataGridViewA.CurrentCell.RowIndex
        col = Me.DataGridViewA.CurrentCell.ColumnIndex
        Text0 = Me.DataGridViewA.Rows(Row).Cells(0).Value
        Text1 = Me.DataGridViewA.Rows(Row).Cells(1).Value
        ' Only the font column opens the list. It is sized and placed exactly over the clicked
        ' cell.
        If col = 1 Then
            MListFontName.Left = Me.DataGridViewA.GetCellDisplayRectangle(col, Row, True).Left
            MListFontName.Top = Me.DataGridViewA.GetCellDisplayRectangle(col, Row, True).Top
            MListFontName.Width = Me.DataGridViewA.Columns(col).Width
            ' Appending an empty string turns a Nothing cell into an empty string. Text is set
            ' before Visible becomes True on purpose: any TextChanged this raises runs LoseFont,
            ' which hides the list, and the next line shows it again.
            MListFontName.Text = Me.DataGridViewA.Rows(Row).Cells(col).Value & ""
            MListFontName.Visible = True
            MListFontName.BringToFront()
        End If
    End Sub
    Private Sub OnListFontTextChanged(sender As Object, e As EventArgs)
        Call LoseFont()
    End Sub
    Private Sub ListFont_MouseLeave(sender As Object, e As EventArgs)
        Call LoseFont()
    End Sub
    ''' <summary>
    ''' The list text is committed only to a cell in column 1, but the list is always hidden. Errors
    ''' are skipped as in the click handler.
    ''' </summary>
    Private Sub LoseFont()
        On Error Resume Next
        Dim Row As Integer
        Dim col As Integer
        Row = Me.DataGridViewA.CurrentCell.RowIndex
        col = Me.DataGridViewA.CurrentCell.ColumnIndex
        If col = 1 Then
            Me.DataGridViewA.Rows(Row).Cells(col).Value = "" & MListFontName.Text
        End If
        MListFontName.Visible = False
    End Sub

    ''' <summary>
    ''' A fresh Cover is filled from grid rows 0 to 5, text and then fonts, and written out. Cell
    ''' values are plain objects assigned with late conversion.
    ''' </summary>
    Private Sub getCover1()
        Dim cv = New Cover(DirJob, MBeamSize)
        With cv
            .EngName = Me.DataGridViewA.Rows(0).Cells(0).Value
            .ItemName = Me.DataGridViewA.Rows(1).Cells(0).Value
            .BeamName = Me.DataGridViewA.Rows(2).Cells(0).Value
            .Title = Me.DataGridViewA.Rows(3).Cells(0).Value
            .Department = Me.DataGridViewA.Rows(4).Cells(0).Value
            .DateID = Me.DataGridViewA.Rows(5).Cells(0).Value


            .EngName_Font_Name = Me.DataGridViewA.Rows(0).Cells(1).Value
            .ItemName_Font_Name = Me.DataGridViewA.Rows(1).Cells(1).Value
            .BeamName_Font_Name = Me.DataGridViewA.Rows(2).Cells(1).Value
            .Title_Font_Name = Me.DataGridViewA.Rows(3).Cells(1).Value
            .Department_Font_Name = Me.DataGridViewA.Rows(4).Cells(1).Value
            .Date_Font_Name = Me.DataGridViewA.Rows(5).Cells(1).Value
        End With
        cv.Write()
    End Sub

    Private Sub getPart1()
        Dim P1 As New Part1(Me.MBeamSize)
        With P1
            .PageTitleFont = Me.ComboBoxTA.Text
            .PageTitleSize = Me.ComboBoxSA.Text
            .PageTextFont = Me.ComboBoxTB.Text
            .PageTextSize = Me.ComboBoxSB.Text
            P1.TextA = Me.RichTextBox1_1.Text
            ' Rows 0 to NumB-1 are copied. The count is therefore treated as the number of leading
            ' rows to keep, and the arrays are resized to exactly that length.
            .NumB = SystemData.EditDataGridView.GetDataRowCount(DataGridViewB, 0)
            If .NumB > 0 Then
                ReDim .TextB1(.NumB - 1)
                ReDim .TextB2(.NumB - 1)
                For i = 0 To .NumB - 1
                    .TextB1(i) = Me.DataGridViewB.Rows(i).Cells(0).Value
                    .TextB2(i) = Me.DataGridViewB.Rows(i).Cells(1).Value
                Next
            End If
            .InsertStagePic = Me.CheckBoxStagePic.Checked
            .TextEleSecIDStr = Me.TextBox1_6.Text
        End With
        P1.Write()
    End Sub

    ''' <summary>
    ''' Each field here mirrors a line of ShowPart2, so the two methods must change together.
    ''' </summary>
    Private Sub getPart2()
        Dim P2 As New Part2(Me.MBeamSize)
        With P2
            .StageSTR = Me.TextBoxStage.Text
            .StageText = Me.RichTextBox1_7.Text
            .ForceSTR = Me.TextBoxForce.Text
            .StressSTR = Me.TextBoxStress.Text
            .DisSTR = Me.TextBoxDis.Text
            .OutSuportR = Me.CheckBoxStageSupport.Checked
            .DwgForce = Me.CheckBoxF.Checked
            .DwgStress = Me.CheckBoxS.Checked
            .DwgDis = Me.CheckBoxD.Checked
        End With
        P2.Write()
    End Sub

    ''' <summary>
    ''' Each field here mirrors a line of ShowPart3, including PreStressSTR from TextBoxBind.
    ''' </summary>
    Private Sub getPart3()
        Dim P3 As New Part3(Me.MBeamSize)
        With P3

            .OutUnitLoad = Me.CheckBoxUnitF.Checked
            .OutSuportR = Me.CheckBoxSupport.Checked

            .GroupSTR = Me.TextBoxGroup.Text
            .ForceSTR = Me.TextBoxForceL.Text
            .StrengthSTR = Me.TextBoxStrength.Text
            .StressSTR = Me.TextBoxStressL.Text
            .DisSTR = Me.TextBoxDisL.Text
            .CrackSTR = Me.TextBoxCrack.Text

            .PreStressSTR = Me.TextBoxBind.Text


            .DwgForce = Me.CheckBoxForce.Checked
            .DwgStress = Me.CheckBoxStress.Checked
            .DwgDis = Me.CheckBoxDis.Checked
            .DwgStrength = Me.CheckBoxStrength.Checked
            .DwgCrack = Me.CheckBoxCrack.Checked
        End With
        P3.Write()
    End Sub

    Private Sub ButtonOpen_Click(sender As Object, e As EventArgs) Handles ButtonOpen.Click
        ' All four writes come first because AddWord receives only DirJob and MBeamSize, not the
        ' controls.
        Call getPart1()
        Call getPart2()
        Call getPart3()
        Call getCover1()
        ' Progress messages go to PanelM below the splitter, capped at six lines. ShowAutoRules
        ' uses the same panel with 30 lines.
        Dim sm = New ShowMsg(Me.PanelM, False, 11)
        sm.MaxLineCount = 6
        Dim ow = New OpenWord(MBeamSize, sm)
        ow.AddWord(DirJob, MBeamSize)
    End Sub

    Private Sub ActionsPaneA_Layout(sender As Object, e As EventArgs) Handles Me.Layout
        ' Column 0 takes the width left over, with a floor of 200. For example, at W = 420 grid A
        ' gets 280 and grid B gets 270; at W = 300 both get 200.
        Dim W As Double = Me.Width
        Me.DataGridViewA.Columns(0).Width = CInt(Math.Max(W - 140, 200))
        Me.DataGridViewA.Columns(1).Width = 100

        Me.DataGridViewB.Columns(0).Width = CInt(Math.Max(W - 150, 200))
        Me.DataGridViewB.Columns(1).Width = 100

    End Sub

    ''' <summary>
    ''' GetModel1 loads the element force model into WModel before the three Auto calls use it. The
    ''' results are only shown, not written; they are saved on a later save click.
    ''' </summary>
    Private Sub AutoGenerate()
        Dim WModel As New WordModel
        Dim EF1 As New ElementForce.DataMain(Me.MBeamSize)
        EF1.Input()
        WModel.GetModel1(EF1)
        Dim beam1 As New BeamData.Datas(Me.MBeamSize)
        Dim P1 As Part1 = WModel.AutoPart1(beam1)
        Dim P2 As Part2 = WModel.AutoPart2(EF1, Me.MBeamSize)
        Dim P3 As Part3 = WModel.AutoPart3(MBeamSize)
        Me.ShowPart1(P1)
        Me.ShowPart2(P2)
        Me.ShowPart3(P3)
    End Sub

    Private Sub ButtonAuto_Click(sender As Object, e As EventArgs) Handles ButtonAuto.Click
        ' The designer starts this button at 自动生成, so the first click runs AutoGenerate and
        ' relabels the button 直接编辑; the label is never set back, so every later click saves
        ' the cover and all three parts.
        If Me.ButtonAuto.Text = "自动生成" Then
            Me.AutoGenerate()
            Me.ButtonAuto.Text = "直接编辑"
        Else
            Call getCover1()
            Call getPart1()
            Call getPart2()
            Call getPart3()
        End If
    End Sub

    Private Sub ButtonNewPic_Click(sender As Object, e As EventArgs) Handles ButtonNewPic.Click
        ' Parts 1 to 3 are written before SavePicture, but the cover is not.
        Call getPart1()
        Call getPart2()
        Call getPart3()
        Dim sm = New ShowMsg(Me.PanelM, False, 11)
        sm.MaxLineCount = 6
        Dim ap = New AddPicture(MBeamSize, sm)
        ap.SavePicture()
    End Sub
    Private Sub ShowAutoRules()
        Dim sm = New ShowMsg(Me.PanelM, False, 11)
        ' The array has seven slots, and slots 5 and 6 stay Nothing when the whole array is passed
        ' to AddMsg.
        Dim Msg(6) As String
        With sm
            .MaxLineCount = 30
            Msg(0) = "自动生成细则！"
            Msg(1) = "1、根据计算模型，计算杆件的内力和应力"
            Msg(2) = "软件自动假设T型截面，螺栓双排排列的情况下，确定所有计算截面的FL,求出各截面的孔截面的参数，"
            Msg(3) = "并求出质心轴和惯性矩。依据截面的内力，求出内力的强度验算、"
            Msg(4) = "以及应力值。根据所有杆件的强度、应力值的最大值，组成表2的内容"
            .AddMsg(Msg)
        End With
    End Sub


End Class
