''' <summary>
''' Hosts a load-type picker inside a caller's panel and shows the selected type's loads in two
''' grids, a total-weight box and a span value. The constructor stores the user id and the
''' road/railway flag, then embeds and shows the form. Load fills the picker, and setting
''' SelectedIndex raises SelectedIndexChanged, which runs XianShiJieMian for the first time. Any
''' later change of type or span text rebuilds everything from a fresh SystemData.LoadData. The save
''' button copies the grid rows back into a LoadData and writes it under the selected type name.
''' </summary>
Public Class 车辆荷载
    Public ReadOnly Property LoadID As String
        Get
            Return ComboBoxID.Text
        End Get
    End Property
    ''' <summary>
    ''' True selects the railway type list and the railway loaders. False selects the road and city
    ''' list, which uses the span box.
    ''' </summary>
    Private LTZ As Boolean '轨道或路桥
    ''' <summary>
    ''' Passed to every LoadData this form creates, both when reading and when saving.
    ''' </summary>
    Private mID As String
    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        mID = UserID : LTZ = RailWay
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.TopLevel = False '重要
        Me.TopMost = False '重要
        Me.FormBorderStyle = FormBorderStyle.None '重要
        Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub
    Private Sub Form012_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RichTextBox1.Visible = False
        DataGridView1.ContextMenuStrip = ContextMenuStrip1
        Dim MD As New SystemData.EditDataGridView(ContextMenuStrip1, RichTextBox1)
        ComboBoxID.Items.Clear()
        If LTZ = False Then
            ComboBoxID.Items.Add("公路车辆荷载")
            ComboBoxID.Items.Add("城市车辆--汽车")
            ComboBoxID.Items.Add("城市车辆--履带车辆")
            ComboBoxID.Items.Add("城市车辆--平板挂车或履带板车多车")
            TextBoxSL.Enabled = True : TextBoxSL.Text = 50
        Else
            ComboBoxID.Items.Add("铁路中活载ZH")
            ComboBoxID.Items.Add("铁路中活载ZK")
            ComboBoxID.Items.Add("铁中圬工梁ZA")
            ComboBoxID.Items.Add("铁路中活载ZKJ")
            ComboBoxID.Items.Add("铁中圬工梁ZAJ")
            ComboBoxID.Items.Add("纵向水平附加力--制动力、牵引力、断轨力")
        End If
        ComboBoxID.SelectedIndex = 0
    End Sub
    Private Sub ComboBoxID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxID.SelectedIndexChanged
        Call XianShiJieMian()
    End Sub
    Private Sub XianShiJieMian()
        ' Clearing the total and both grids first means a type whose loader fills nothing shows
        ' blanks, not the previous type's values.
        TextBoxKQp.Text = ""
        SystemData.EditDataGridView.Clear(DataGridView1, Nothing)
        SystemData.EditDataGridView.Clear(DataGridView2, Nothing)
        Select Case LoadID
            Case "公路车辆荷载", "城市车辆--平板挂车或履带板车多车", "铁中圬工梁ZAJ", "纵向水平附加力--制动力、牵引力、断轨力"
                ButtonOK.Visible = True
                DataGridView1.Enabled = True : DataGridView2.Enabled = True
                TextBoxKQp.Enabled = True
            Case Else
                ButtonOK.Visible = False
                DataGridView1.Enabled = False : DataGridView2.Enabled = False
                TextBoxKQp.Enabled = False
        End Select
        Dim MD As New SystemData.LoadData(mID)
        Dim SL As Double
        Try
            ' A non-numeric entry such as "abc" throws here. The handler sets SL to 50 and writes
            ' "50" back, which raises TextChanged and runs this method again inside the catch
            ' before the outer call goes on with 50.
            SL = TextBoxSL.Text
        Catch ex As Exception
            SL = 50 : TextBoxSL.Text = 50
        End Try
        If LTZ = False Then
            Select Case LoadID
                Case "城市车辆--汽车"
                    MD.GetLoadHeightWayI(SL)
                Case "城市车辆--履带车辆"
                    MD.GetLoadHeightWayII(SL)
                Case "公路车辆荷载", "城市车辆--平板挂车或履带板车多车"
                    MD.Input(LoadID)
            End Select
        Else
            Select Case LoadID
                Case "铁路中活载ZH"
                    MD.GetLoadRailWayZHZ()
                Case "铁路中活载ZK"
                    MD.GetLoadRailWayZK()
                Case "铁中圬工梁ZA"
                    MD.GetLoadRailWayZHZs()
                Case "铁路中活载ZKJ"
                    MD.GetLoadRailWayZKs()
                Case "铁中圬工梁ZAJ", "纵向水平附加力--制动力、牵引力、断轨力"
                    MD.Input(LoadID)
            End Select
        End If
        TextBoxKQp.Text = MD.KQp
        With MD
            If .NumP > 0 Then
                ' Rows follow the arrays one to one. Column 0 holds a 1-based sequence, so NumP =
                ' 3 gives rows numbered 1, 2 and 3. If the count is zero, the grid keeps the empty
                ' state left by the clear.
                DataGridView1.RowCount = .NumP
                For i As Integer = 0 To .NumP - 1
                    DataGridView1.Rows(i).Cells(0).Value = i + 1
                    DataGridView1.Rows(i).Cells(1).Value = .XP(i)
                    DataGridView1.Rows(i).Cells(2).Value = .P(i)
                Next
            End If
            If .NumQ > 0 Then
                DataGridView2.RowCount = .NumQ
                For i As Integer = 0 To .NumQ - 1
                    DataGridView2.Rows(i).Cells(0).Value = i + 1
                    DataGridView2.Rows(i).Cells(1).Value = .QXi(i)
                    DataGridView2.Rows(i).Cells(2).Value = .QXj(i)
                    DataGridView2.Rows(i).Cells(3).Value = .Q(i)
                Next
            End If
        End With
    End Sub
    Private Sub BrowseSL(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Call SaveToDataBase()
    End Sub
    Private Sub SaveToDataBase()
        ' If a cell fails to convert, that statement is skipped and its element keeps its default.
        ' The loop carries on and Write still runs.
        On Error Resume Next
        Select Case LoadID
            Case "公路车辆荷载", "城市车辆--平板挂车或履带板车多车", "铁中圬工梁ZAJ", "纵向水平附加力--制动力、牵引力、断轨力"
                Dim MD As New SystemData.LoadData(mID)
                With MD
                    ' The row count from the grid sizes the arrays. Each array is redimensioned to
                    ' count minus one, so indices 0 to NumP-1 line up with grid rows.
                    .NumP = SystemData.EditDataGridView.GetDataRowCount(DataGridView1, 0)
                    MD.KQp = TextBoxKQp.Text
                    If .NumP > 0 Then
                        ReDim .XP(.NumP - 1)
                        ReDim .P(.NumP - 1)
                        For i As Integer = 0 To .NumP - 1
                            .XP(i) = DataGridView1.Rows(i).Cells(1).Value
                            .P(i) = DataGridView1.Rows(i).Cells(2).Value
                        Next
                    End If

                    .NumQ = SystemData.EditDataGridView.GetDataRowCount(DataGridView2, 0)
                    If .NumQ > 0 Then
                        ReDim .Q(.NumQ - 1)
                        ReDim .QXi(.NumQ - 1)
                        ReDim .QXj(.NumQ - 1)
                        For i As Double = 0 To .NumQ - 1
                            .QXi(i) = DataGridView2.Rows(i).Cells(1).Value
                            .QXj(i) = DataGridView2.Rows(i).Cells(2).Value
                            .Q(i) = DataGridView2.Rows(i).Cells(3).Value
                        Next
                    End If
                End With
                ' This call is reached only inside the matched case, so any other selected type
                ' writes nothing.
                MD.Write(LoadID)
        End Select
    End Sub
    ''' <summary>
    ''' Each keystroke in the span box reloads the current type with the new span, which discards
    ''' any unsaved grid edits.
    ''' </summary>
    Private Sub TextBoxSL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxSL.TextChanged
        Call XianShiJieMian()
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
