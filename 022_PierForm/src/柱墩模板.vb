Public Class 柱墩模板
    ''' <summary>
    ''' 1 means a pier type without chamfers: ParaDefault hides the chamfer group and the second
    ''' width, and SetCharmferPara always collapses the chamfer parameter row.
    ''' </summary>
    Private gPierType As DataIO.PierType
    Private gPierMain As DataIO.PierMain

    ''' <summary>
    ''' Both values are stored only after InitializeComponent, because the Load handler and every
    ''' later handler read them.
    ''' </summary>
    Public Sub New( _
        ByVal PierMain As DataIO.PierMain, _
        ByVal Type As DataIO.PierType)


        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        gPierMain = PierMain
        gPierType = Type
    End Sub

    ''' <summary>
    ''' Defaults are set first; when template files exist, selecting item 0 fires
    ''' SelectedIndexChanged, and the stored template then overwrites those defaults.
    ''' </summary>
    Private Sub 柱墩模板_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ParaDefault()

        LoadModelColumnList(True)
    End Sub

    ''' <summary>
    ''' This can be a name typed into the combo rather than picked from the list, and that name is
    ''' what Save writes to and Delete removes.
    ''' </summary>
    Public ReadOnly Property FileID() As String
        Get
            Try
                Return ComboBoxID.Text
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property


    ''' <summary>
    ''' The numbers are assigned to Text through implicit conversion, so they display as "1", "0",
    ''' "1.5" and "2".
    ''' </summary>
    Private Sub ParaDefault()

        TextBoxNum.Text = 1
        TextBoxSpace.Text = 0

        If gPierType = 1 Then
            GroupBoxChrm.Visible = False
            LabelB1.Text = "坡角线距边线距离"
            TextBoxB1.Text = 1.5
            LabelB1a.Visible = False
            TextBoxB1A.Visible = False
        Else
            GroupBoxChrm.Visible = True
            TextBoxB1.Text = 1.5

            TextBoxB1A.Text = 2

            ' Checking this fires CheckedChanged only if it was unchecked, so the explicit
            ' SetCharmferPara call below covers the case where it was already checked.
            RadioButton0.Checked = True
            LabelB1a.Visible = True
            TextBoxB1A.Visible = True

            SetCharmferPara()
        End If

    End Sub
    ''' <summary>
    ''' 选择柱墩模型
    ''' </summary>
    Private Sub ComboBoxID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxID.SelectedIndexChanged
        SelectModelColumn()
    End Sub
    ''' <summary>
    ''' 保存模板
    ''' </summary>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click

        Dim PierModel As DataIO.ModelColumn
        For Each Box As Control In New Control() {TextBoxNum, TextBoxSpace, TextBoxB1, TextBoxB1A, TextBoxDX1, TextBoxDX2, TextBoxDY1, TextBoxDY2}
            If Not Box.Text = "" AndAlso Not IsNumeric(Box.Text) Then
                MessageBox.Show("请输入有效的数值。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Box.Focus()
                Exit Sub
            End If
        Next
        ' Every field comes from the form at click time, so unsaved edits are included; the reload
        ' passes False so no selection change reloads the form from disk.
        PierModel = BuildColumnModel()
        PierModel.Write()

        LoadModelColumnList(False)

    End Sub

    ''' <summary>
    ''' 选择模型
    ''' </summary>
    Private Sub SelectModelColumn()
        Dim PierModel As DataIO.ModelColumn
        ' The template is identified by user, the current FileID and the railway of the main pier
        ' data.
        PierModel = New DataIO.ModelColumn(gPierMain.UserID, FileID, gPierMain.RailWay)
        PierModel.Input()

        With PierModel

            TextBoxNum.Text = .ColumnNum
            TextBoxSpace.Text = .SpaceZ
            TextBoxB1.Text = .B1
            TextBoxB1A.Text = .B1A

            ' A CharmferID outside 0 to 2 leaves whichever radio button was checked before.
            If .CharmferID = 0 Then RadioButton0.Checked = True
            If .CharmferID = 1 Then RadioButton1.Checked = True
            If .CharmferID = 2 Then RadioButton2.Checked = True

            TextBoxDX1.Text = .DX1
            TextBoxDY1.Text = .DY1

            TextBoxDX2.Text = .DX2
            TextBoxDY2.Text = .DY2
        End With

        ' For an arc chamfer (ID 2) this rerun resets DX1 and DX2 to 0 after they were loaded, so
        ' only the radii survive.
        SetCharmferPara()
    End Sub

    Friend Function BuildColumnModel() As DataIO.ModelColumn
        ' A failed conversion, such as CInt on "abc", skips only that assignment and leaves the
        ' property as the new ModelColumn holds it.
        On Error Resume Next
        BuildColumnModel = New DataIO.ModelColumn( _
             gPierMain.UserID, FileID, gPierMain.RailWay)

        With BuildColumnModel
            ' The height is fixed at 30 for every saved template, whatever the form shows.
            .H = 30
            .Type = gPierType

            .ColumnNum = CInt(TextBoxNum.Text)
            .SpaceZ = TextBoxSpace.Text

            ' Empty boxes are skipped rather than converted.
            If Not TextBoxB1.Text = "" Then
                .B1 = TextBoxB1.Text
            End If

            If Not TextBoxB1A.Text = "" Then
                .B1A = TextBoxB1A.Text
            End If

            If RadioButton0.Checked = True Then .CharmferID = 0
            If RadioButton1.Checked = True Then .CharmferID = 1
            If RadioButton2.Checked = True Then .CharmferID = 2

            If Not TextBoxDX1.Text = "" Then
                .DX1 = TextBoxDX1.Text
            End If

            If Not TextBoxDX2.Text = "" Then
                .DX2 = TextBoxDX2.Text
            End If

            If Not TextBoxDY1.Text = "" Then
                .DY1 = TextBoxDY1.Text
            End If

            If Not TextBoxDY2.Text = "" Then
                .DY2 = TextBoxDY2.Text
            End If

        End With
    End Function

    Private Sub RadioButtonCharmfer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton0.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        SetCharmferPara()
    End Sub

    Private Sub SetCharmferPara()
        ' Both row styles are percentages, so 100/0 collapses the offset row and leaves only the
        ' radio row visible.
        If RadioButton0.Checked Or gPierType = 1 Then
            TableCharmfer0.RowStyles(0).Height = 100
            TableCharmfer0.RowStyles(1).Height = 0
        Else
            TableCharmfer0.RowStyles(0).Height = 50
            TableCharmfer0.RowStyles(1).Height = 50
        End If

        If RadioButton1.Checked Then
            TableCharmfer1.ColumnStyles(0).Width = 90
            TableCharmfer1.ColumnStyles(1).Width = 25
            TableCharmfer1.ColumnStyles(2).Width = 90
            TableCharmfer1.ColumnStyles(3).Width = 25
            TableCharmfer1.ColumnStyles(4).Width = 90
            TableCharmfer1.ColumnStyles(5).Width = 25
            TableCharmfer1.ColumnStyles(6).Width = 90
            TableCharmfer1.ColumnStyles(7).Width = 25

            LabelDZ1.Text = "Y 偏 移 1"
            LabelDZ2.Text = "Y 偏 移 2"

        ElseIf RadioButton2.Checked Then
            TableCharmfer1.ColumnStyles(0).Width = 0
            TableCharmfer1.ColumnStyles(1).Width = 0
            TableCharmfer1.ColumnStyles(2).Width = 90
            TableCharmfer1.ColumnStyles(3).Width = 50
            TableCharmfer1.ColumnStyles(4).Width = 0
            TableCharmfer1.ColumnStyles(5).Width = 0
            TableCharmfer1.ColumnStyles(6).Width = 90
            TableCharmfer1.ColumnStyles(7).Width = 50

            LabelDZ1.Text = "R 半 径 1"
            LabelDZ2.Text = "R 半 径 2"

            TextBoxDX1.Text = 0
            TextBoxDX2.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' 删除模板
    ''' </summary>
    Private Sub ButtonDel_Click(sender As Object, e As EventArgs) Handles ButtonDel.Click
        ' After deleting, the list is rebuilt and its first entry is selected, which reloads the
        ' form from that template.
        gPierMain.DeletePierModel(FileID)

        LoadModelColumnList(True)
    End Sub

    Private Sub LoadModelColumnList(ByVal IsLoadFirst As Boolean)
        ComboBoxID.Items.Clear()

        ' A Nothing result leaves the list empty and keeps the form's current values.
        Dim arrayFile() As String = gPierMain.GetColumnModelFiles
        If arrayFile Is Nothing Then Exit Sub

        For i As Integer = 0 To UBound(arrayFile)
            ComboBoxID.Items.Add(arrayFile(i))
        Next
        If IsLoadFirst Then
            ComboBoxID.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' ButtonCancel already carries DialogResult.Cancel, so the dialog returns Cancel when it
    ''' closes here.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

End Class
