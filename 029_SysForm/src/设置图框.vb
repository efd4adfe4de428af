''' <summary>
''' Edits and stores one user's standard drawing frames. On load it lists the saved frame names in
''' the combo box, shows the selected frame's size, margins and unit, and hides the text grid. Every
''' read and write goes through an Entity.Border built from UserID and the combo text. ITE holds the
''' frame's entities: it is passed to Border.Input and the Write methods, and ButtonRead replaces it
''' with entities captured from the drawing. Edit fills the grid from the stored frame's texts and
''' sets EditText, so Save then also writes the grid back; Return hides the grid and clears that
''' flag.
''' </summary>
Public Class 设置图框

    '用户标识
    Public UserID As String
    Dim m_hideClosing As Boolean
    Dim pnlWn As Panel

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        InitializeComponent()
        Me.UserID = UserID
        pnlWn = FormPanel
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub


    ''' <summary>
    ''' Must be created before ReadCurrentBlock runs. ButtonSave writes it only when it holds at
    ''' least one line, polyline or text.
    ''' </summary>
    Dim ITE As Entity.List

    ''' <summary>
    ''' Selecting index 0 inside ReadAllBlockFiles raises SelectedIndexChanged, so the frame is read
    ''' and the system settings are saved once before the explicit ReadCurrentBlock call.
    ''' </summary>
    Private Sub 设置图框_Load(sender As Object, e As EventArgs) Handles Me.Load

        ITE = New Entity.List
        ReadAllBlockFiles(True)
        ReadCurrentBlock()
        QuitFirstEdit()
    End Sub

    '修改状态
    Private m_edittext As Boolean
    Public Property EditText() As Boolean
        Get
            Return m_edittext
        End Get
        Set(ByVal value As Boolean)
            m_edittext = value
        End Set
    End Property

    '标准自定义图框
    Public ReadOnly Property BlockID() As String
        Get
            Return Me.ComboBoxBlock.Text
        End Get
    End Property

    '标准自定义图框绝对名
    Public Overridable ReadOnly Property BlockFile() As String
        Get
            ' Example: UserID "U1" and BlockID "A3" give "U1定制标准图框_A30.dwg".
            Return Me.UserID & "定制标准图框_" & Me.BlockID & "0.dwg"
        End Get
    End Property

    '读取所有标准图框
    Private Sub ReadAllBlockFiles(ByVal Display As Boolean)

        ' Empty names are skipped. If the result is Nothing, the list stays empty and nothing is
        ' selected. With Display False the list is refilled but no index is set.
        Dim StrBlocks() As String = SystemData.Main.GetBorderFiles(Me.UserID)
        Me.ComboBoxBlock.Items.Clear()
        Dim i As Integer
        If StrBlocks IsNot Nothing Then
            For i = 0 To UBound(StrBlocks)
                If StrBlocks(i) <> "" Then
                    Me.ComboBoxBlock.Items.Add(StrBlocks(i))
                End If
            Next
            If Display AndAlso Me.ComboBoxBlock.Items IsNot Nothing AndAlso Me.ComboBoxBlock.Items.Count > 0 Then
                Me.ComboBoxBlock.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub ComboBoxBlock_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxBlock.SelectedIndexChanged
        ' Reading first updates the radio buttons, so SaveSystemSet stores the new frame's unit
        ' together with its ID.
        ReadCurrentBlock()                          '标准自定义图框设置
        SaveSystemSet()
    End Sub

    '读取当前图框设置
    Private Sub ReadCurrentBlock()
        Dim mBorder As New Entity.Border(UserID, BlockID)
        mBorder.Input(ITE)
        With mBorder
            Me.OutLength.Text = .OutLength
            Me.OutHeight.Text = .OutHeight
            Me.LeftSide.Text = .LeftSide
            Me.TopSide.Text = .TopSide
            ' Changing Checked raises CheckedChanged, and each of those handlers calls
            ' SaveSystemSet again.
            Me.RadioButtonMM.Checked = .Unit = SystemData.DrawingUnit.MM
            Me.RadioButtonCM.Checked = .Unit = SystemData.DrawingUnit.CM
            Me.RadioButtonM.Checked = .Unit = SystemData.DrawingUnit.M
        End With

    End Sub

    '保存当前设置
    Private Sub SaveSetting()
        If Not (IsNumeric(OutLength.Text) AndAlso IsNumeric(OutHeight.Text) AndAlso IsNumeric(LeftSide.Text) AndAlso IsNumeric(TopSide.Text)) Then
            MessageBox.Show("图框尺寸必须为数字,参数未保存。")
            Exit Sub
        End If
        ' From here on, a failing assignment or write is skipped and the remaining steps still run;
        ' non-numeric sizes have already stopped the save above.
        On Error Resume Next
        Dim mBorder As New Entity.Border(UserID, BlockID)
        With mBorder
            .OutLength = Me.OutLength.Text
            .OutHeight = Me.OutHeight.Text
            .LeftSide = Me.LeftSide.Text
            .TopSide = Me.TopSide.Text
            ' If no radio button is checked, Unit keeps whatever value the new Border already
            ' holds.
            If Me.RadioButtonMM.Checked Then .Unit = SystemData.DrawingUnit.MM
            If Me.RadioButtonCM.Checked Then .Unit = SystemData.DrawingUnit.CM
            If Me.RadioButtonM.Checked Then .Unit = SystemData.DrawingUnit.M
        End With
        mBorder.WriteBlockID()
        mBorder.WriteEntity(ITE)
        mBorder.WriteTextFontStyle(ITE)
        SaveSystemSet()
        ' Refreshes the names so a newly saved frame appears, without changing the current
        ' selection.
        ReadAllBlockFiles(False)
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs)
        '新图元 2016 01 20
        SaveSetting()                           '保存设置
        Dim mBorder As New Entity.Border(UserID, BlockID)       '定义显示图幅
        mBorder.WriteBlockID()                               '保存实体
        Me.Close()                              '关闭
    End Sub

    '保存
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        If (ITE.Lines IsNot Nothing AndAlso ITE.Lines.Count > 0) Or (ITE.PLines IsNot Nothing AndAlso ITE.PLines.Count > 0) Or (ITE.Texts IsNot Nothing AndAlso ITE.Texts.Count > 0) Then
            SaveSetting()
        End If

        ' Runs after SaveSetting, so the grid texts are written over the texts just stored from
        ' ITE.
        If EditText Then        '状态下进行存盘
            WriteTextValue()                    '内文修改
        End If
    End Sub

    '出图
    Private Sub ButtonDrawing_Click(sender As Object, e As EventArgs) Handles ButtonDrawing.Click
        Dim mySysData As New SystemData.Datas(Me.UserID)               '定义绘制数据
        mySysData.GetData()

        Dim mBorder As New Entity.Border(UserID, BlockID)       '定义显示图幅
        Dim mIte As New Entity.List
        mBorder.GetEntity(mIte, 1)                              '载入实体
        Dim mdrs As New Entity.Drawing(Nothing, mySysData, True, True)
        mdrs.DrawingEntity(mIte)                                '输出到AutoCAD
    End Sub

    Private Sub ButtonRead_Click(sender As Object, e As EventArgs) Handles ButtonRead.Click
        Dim ReadTstObj As New Entity.ReadDrawing(Me)
        ' The captured entities stay only in memory until Save writes them.
        ITE = ReadTstObj.ReadingEntities()
    End Sub

    Private Sub ButtonDEL_Click(sender As Object, e As EventArgs) Handles ButtonDEL.Click
        ' The combo box keeps showing the deleted name until the list is read again.
        SystemData.Main.DeleteBorderFile(UserID, BlockID)
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the Cancel button. It disposes the form without saving
    ''' anything.
    ''' </summary>
    Private Sub ButtonQuit_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Dispose()
    End Sub

    '保存系统设置
    Private Sub SaveSystemSet()
        Dim myUserData As New DataIO.UserData(Me.UserID)
        myUserData.Input()
        ' SystemUnit codes are 0, 1 and 2 for MM, CM and M.
        If Me.RadioButtonMM.Checked Then myUserData.SystemUnit = 0
        If Me.RadioButtonCM.Checked Then myUserData.SystemUnit = 1
        If Me.RadioButtonM.Checked Then myUserData.SystemUnit = 2
        ' The combo text is written, so a typed name that is not in the list is stored too.
        myUserData.SystemBorderID = Me.ComboBoxBlock.Text
        myUserData.Write()
    End Sub

    '单位修改  2016 01 20
    Private Sub RadioButtonMM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonMM.CheckedChanged
        ' Switching units raises CheckedChanged on both the old and the new button, so the
        ' settings are written twice.
        SaveSystemSet()
    End Sub

    Private Sub RadioButtonCM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCM.CheckedChanged
        SaveSystemSet()
    End Sub

    Private Sub RadioButtonM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonM.CheckedChanged
        SaveSystemSet()
    End Sub

    Private Sub DataGridHLoad()
        Dim markPline As Entity.List = Nothing
        Dim myBorder As Object = New Entity.Border(UserID, BlockID)
        ' The line after this relies on Input assigning markPline; if it stays Nothing, reading
        ' Texts fails.
        myBorder.Input(markPline)
        Dim mRowCount As Integer
        ' With no texts, the grid is emptied so no rows of an earlier frame remain.
        If markPline.Texts.Count = 0 Then
            Me.DataGridView1.Rows.Clear()
            Exit Sub
        End If
        mRowCount = markPline.Texts.Count
        Me.DataGridView1.RowCount = mRowCount
        Dim i As Integer
        For i = 0 To mRowCount - 1
            ' The first column is a 1-based position; for example, the third text gets 3.
            Me.DataGridView1.Rows(i).Cells(0).Value = i + 1
            Me.DataGridView1.Rows(i).Cells(1).Value = markPline.Texts(i).TextString
        Next
    End Sub

    Private Sub WriteTextValue()
        ' Any failing step stops the steps after it, writes included, and the error is shown.
        Try
        Dim markPline As Entity.List = Nothing
        Dim myBorder As Entity.Border = New Entity.Border(UserID, BlockID)
        myBorder.Input(markPline)
        Dim memoText As Integer
        Dim ROWCOUNT As Integer
        memoText = markPline.Texts.Count
        ROWCOUNT = SystemData.EditDataGridView.GetDataRowCount(Me.DataGridView1, 0)      '有效行数
        ' Example: 5 stored texts and 3 filled grid rows mean only texts 0 to 2 are updated. A
        ' blank cell keeps the stored text.
        Dim mrows As Integer = Math.Min(memoText, ROWCOUNT)
        Dim NewStr As String
        Dim i As Integer
        For i = 0 To mrows - 1
            NewStr = Me.DataGridView1.Rows(i).Cells(1).Value
            If NewStr <> "" Then
                markPline.Texts(i).TextString = NewStr
            End If
        Next
        myBorder.WriteEntity(markPline)
        myBorder.WriteTextFontStyle(markPline)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        FirstEdit()
    End Sub

    Private Sub ButtonQuit_Click_1(sender As Object, e As EventArgs) Handles ButtonQuit.Click
        QuitFirstEdit()
    End Sub

    Private Sub FirstEdit()
        DataGridHLoad()
        ' ButtonSave writes the grid back only while this flag is set.
        EditText = True                         '编辑状态
        Me.TableLayoutB1.Visible = True         '显示退出

    End Sub

    Private Sub QuitFirstEdit()
        EditText = False                        '退出状态
        ' Hiding the panel leaves the grid's rows in place.
        Me.TableLayoutB1.Visible = False        '显示执行

    End Sub
End Class
