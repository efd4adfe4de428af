Public Class 设置图框
    Public UserID As String
    Public UserPc_dir As String
    Private globleList As New Entity.List
    Private DrawPanel As Panel
    ''' <summary>
    ''' The panel is kept for the drawing button, which renders the frame onto it instead of onto
    ''' this form.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal UserPc_dir As String, ByVal MyPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.UserID = UserID
        Me.UserPc_dir = UserPc_dir
        DrawPanel = MyPanel
    End Sub
    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The block list is filled before the settings are read, because ReadXData builds its
        ' Border from the combo box text.
        GetDwg_Block(True)
        ReadXData()
    End Sub
    Public ReadOnly Property BlockID() As String
        Get
            ' The combo box text is returned as typed or selected, so it can name a block that is
            ' not in the list, or be empty when the folder has no blocks.
            Dim Name As String = ComboBoxBlock.Text
            Return Name
        End Get
    End Property

    Public Overridable ReadOnly Property BlockFile() As String
        Get
            Dim FileName As String = UserID & "\block\" & BlockID & ".dwg"
            Return FileName
        End Get
    End Property
    ''' <summary>
    ''' 显示图块名
    ''' </summary>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub GetDwg_Block(ByVal b As Boolean)
        ' Items are cleared first so that a refresh after a deletion does not keep stale names.
        ComboBoxBlock.Items.Clear()
        Maths.Files.GetFiles(UserID & "\block", ".dwg", ComboBoxBlock, b)
        ' Clearing the text keeps BlockID from still naming a block that is no longer listed.
        If ComboBoxBlock.Items.Count = 0 Then ComboBoxBlock.Text = ""
    End Sub
    ''' <summary>
    ''' 读取扩展数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadXData()
        If SystemData.Zone.NTD Then
            Dim B As New Entity.Border(UserID, BlockID)
            ' At load, globleList is still the empty list created with the form, since the read
            ' button has not yet replaced it.
            Call B.Input(globleList)
            With B
                OutLength.Text = .OutLength
                OutHeight.Text = .OutHeight
                LeftSide.Text = .LeftSide
                TopSide.Text = .TopSide
                ' Unit 0, 1 and 2 check millimetres, centimetres and metres; any other value
                ' leaves all three unchecked.
                RadioButtonMM.Checked = .Unit = 0
                RadioButtonCM.Checked = .Unit = 1
                RadioButtonM.Checked = .Unit = 2
            End With
            B = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 写入扩展数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteXData()
        If SystemData.Zone.NTD Then
            If Not (IsNumeric(OutLength.Text) AndAlso IsNumeric(OutHeight.Text) AndAlso IsNumeric(LeftSide.Text) AndAlso IsNumeric(TopSide.Text)) Then
                MessageBox.Show("图框尺寸必须为数字,参数未保存。")
                Exit Sub
            End If
            ' From here on, a failing statement is skipped and the next one runs; non-numeric
            ' sizes have already stopped the write above.
            On Error Resume Next
            Dim B As New Entity.Border(UserID, BlockID)
            With B
                .OutLength = OutLength.Text
                .OutHeight = OutHeight.Text
                .LeftSide = LeftSide.Text
                .TopSide = TopSide.Text
                ' If no unit is checked, Unit is not assigned.
                If RadioButtonMM.Checked = True Then .Unit = SystemData.DrawingUnit.MM
                If RadioButtonCM.Checked = True Then .Unit = SystemData.DrawingUnit.CM
                If RadioButtonM.Checked = True Then .Unit = SystemData.DrawingUnit.M
            End With
            B.WriteBlockID()
            Call B.WriteEntity(globleList)
            Call B.WriteTextFontStyle(globleList)
        End If
    End Sub

    ''' <summary>
    ''' 关闭窗体
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseWindow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' Unlike the save button, this writes even when no entities have been read.
        WriteXData() '关闭窗体前,保存参数到扩展数据
        Dim B = New Entity.Border(UserID, BlockID)
        B.WriteBlockID()
        Me.Close()
    End Sub
    ''' <summary>
    ''' 保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BorderSave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Or is used rather than OrElse, but each operand guards its own null with AndAlso, so a
        ' null collection is never counted. For example, 3 lines and no polylines are enough to
        ' save.
        If (globleList.Lines IsNot Nothing AndAlso globleList.Lines.Count > 0) Or (globleList.PLines IsNot Nothing AndAlso globleList.PLines.Count > 0) Or (globleList.Texts IsNot Nothing AndAlso globleList.Texts.Count > 0) Then
            WriteXData() '保存,将参数写入扩展数据
        End If
    End Sub
    ''' <summary>
    ''' 绘制
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub drawing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawing.Click
        Dim sd As New SystemData.Datas(UserID)
        sd.GetData()
        ' The text boxes are not passed here, so unsaved edits reach the drawing only through what
        ' Border holds for this block.
        Dim B As New Entity.Border(UserID, BlockID)
        Call B.Input(globleList)
        Dim EntityList As New Entity.List
        B.GetEntity(EntityList, 1.0#)
        Dim D = New Entity.Drawing(DrawPanel, sd, True, True)
        D.DrawingEntity(EntityList)
        sd = Nothing
    End Sub
    ''' <summary>
    ''' 读取
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Read(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRead.Click
        Dim r As New Entity.ReadDrawing(Me)
        ' The read result replaces the whole list, and it is what later saves and drawings use.
        globleList = r.ReadingEntities
    End Sub
    ''' <summary>
    ''' 编辑
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub EditText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click
        Dim frm As New 图框文字编辑(Me.UserID, BlockID)
        ' Show is not modal, so this dialog stays usable while the editor is open.
        frm.Show()
        frm.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' 删除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Delete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDEL.Click
        Maths.Files.DeleteFile(UserID & "\block", BlockID, ".dwg", "", "", True)
        ' The list is refreshed so that the deleted block no longer appears.
        GetDwg_Block(True)
    End Sub
End Class
