Imports Entity
Imports SystemData
Imports DataIO

Partial Public Class 承台尺寸
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DataMain is stored without a null check, while FormPanel must not be Nothing or the
    ''' Controls.Add call fails.
    ''' </summary>
    Sub New(ByVal DataMain As PierMain, ByVal FormPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._pierMain = DataMain
        ' A Form that is still top-level cannot be added to another control's Controls collection,
        ' so TopLevel must be False before the Add call below.
        Me.TopLevel = False
        Me.TopMost = False
        ' With no border or caption, the form sits flush inside the host panel.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        ' The panel becomes the form's parent, so the form moves, hides and is disposed along with
        ' that panel.
        FormPanel.Controls.Add(Me)
        ' Adding a form to a panel does not make it visible, so Show is still needed.
        Me.Show()
    End Sub


    '初始化控件参数
    Private Sub PopulateComboBoxes(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When FeatureGate.EncryInt(92) is true the form is left with empty lists and no data is
        ' loaded, because everything below, including the load, is skipped.
        If (AppResources.FeatureGate.EncryInt(92)) Then
            Exit Sub
        End If

        '形状
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add(AppResources.FeatureGate.EncryString(13336))
        ComboBox2.Items.Add(AppResources.FeatureGate.EncryString(13344))
        ComboBox2.Items.Add(AppResources.FeatureGate.EncryString(13352))
        ' The lists must be filled before LoadFromPierData runs, since ShowData sets each
        ' SelectedIndex from a stored index and an index past the item count would fail.
        ComboBox2.SelectedIndex = 0

        '类型
        GetGradeCombo.Items.Clear()
        GetGradeCombo.Items.Add(AppResources.FeatureGate.EncryString(13360))
        GetGradeCombo.Items.Add(AppResources.FeatureGate.EncryString(13368))
        GetGradeCombo.SelectedIndex = 0

        ' ComboBox3 gets no SelectedIndex here; ResetInputs sets it to 0, and ShowData then sets
        ' the stored value.
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(AppResources.FeatureGate.EncryString(13380))
        ComboBox3.Items.Add(AppResources.FeatureGate.EncryString(13398))
        ComboBox3.Items.Add(AppResources.FeatureGate.EncryString(13416))
        ComboBox3.Items.Add(AppResources.FeatureGate.EncryString(13434))

        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(AppResources.FeatureGate.EncryString(13452))
        ComboBox4.Items.Add(AppResources.FeatureGate.EncryString(13464))
        ComboBox4.SelectedIndex = 0

        SystemData.Properties.AddConcreteID(ComboBox1)                                             '承台混凝土型号
        ' Index 1 is the default concrete grade, so AddConcreteID must add at least two items;
        ' ShowData later replaces it with the stored BaseConcrete index.
        ComboBox1.SelectedIndex = 1

        LoadFromPierData()
        ' The checkbox is cleared before ApplyColumnLayout so the form always opens with the
        ' collapsed column layout.
        GetAutoCheck.Checked = False
        ApplyColumnLayout()

    End Sub
    '初始化数据
    Private Sub LoadFromPierData()

        Dim MyData As DataIO.DataBase
        MyData = New DataIO.DataBase(_pierMain)
        ' InputSize and InputBar are called in turn before ShowData reads the size and pile fields
        ' from MyData.
        MyData.InputSize()
        MyData.InputBar()

        ShowData(MyData)

    End Sub
    '清空所有控件，设置默认值
    Private Sub ResetInputs()
        ' When EncryInt(96) is true nothing is reset, so ShowData then writes over whatever the
        ' controls already hold.
        If (AppResources.FeatureGate.EncryInt(96)) Then
            Exit Sub
        End If

        ComboBox3.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ' Only these eleven boxes get defaults; TextBox16, TextBox11 and TextBox1 to TextBox7 keep
        ' their old text until ShowData overwrites them.
        TextBox10.Text = AppResources.FeatureGate.EncryString(13476)
        TextBox20.Text = AppResources.FeatureGate.EncryString(13482)
        TextBox18.Text = AppResources.FeatureGate.EncryString(13488)
        TextBox15.Text = AppResources.FeatureGate.EncryString(13494)
        TextBox14.Text = AppResources.FeatureGate.EncryString(13500)
        TextBox17.Text = AppResources.FeatureGate.EncryString(13506)
        TextBox13.Text = AppResources.FeatureGate.EncryString(13512)
        TextBox12.Text = AppResources.FeatureGate.EncryString(13518)
        TextBox19.Text = AppResources.FeatureGate.EncryString(13524)
        TextBox9.Text = AppResources.FeatureGate.EncryString(13530)
        TextBox8.Text = AppResources.FeatureGate.EncryString(13536)

        EditDataGridView.Clear(DataGridView1, Nothing)
        ' Two rows are kept after clearing, and only the first row is blanked by the loop below.
        DataGridView1.RowCount = 2

        Dim j As Integer
        For j = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Rows(0).Cells(j).Value = ""
        Next
    End Sub
    '显示初始化数据
    Private Sub ShowData(ByVal MyData As DataIO.DataBase)
        Dim AllData As DataBase
        Dim i As Integer
        If (AppResources.FeatureGate.EncryInt(100)) Then
            Exit Sub
        End If

        ' From here any failing statement, such as an index outside a combo box's range, is
        ' skipped and the next assignment still runs, so one bad stored value does not stop the
        ' rest of the form from filling.
        On Error Resume Next

        ' ResetInputs runs first so fields the stored data cannot set still hold defaults.
        ResetInputs()
        AllData = MyData
        With AllData
            ComboBox1.SelectedIndex = .BaseConcrete

            ComboBox3.SelectedIndex = .LayerConcrete

            TextBox9.Text = .Ex
            TextBox8.Text = .Ez

            ComboBox2.SelectedIndex = .ShapeID
            GetGradeCombo.SelectedIndex = .BaseType

            TextBox11.Text = .LayerToSide

            TextBox10.Text = .LayerHeight
            TextBox20.Text = .LengthX1
            TextBox18.Text = .WidthY1
            TextBox16.Text = .HeightZ1
            TextBox15.Text = .LengthX2
            TextBox14.Text = .WidthY2
            TextBox17.Text = .HeightZ2
            TextBox13.Text = .LengthX3
            TextBox12.Text = .WidthY3
            TextBox19.Text = .HeightZ3

            TextBox7.Text = .I_Width
            TextBox6.Text = .I_Height
            TextBox3.Text = .I_inWidth
            TextBox2.Text = .I_inHeight
            TextBox4.Text = .I_DX
            TextBox5.Text = .I_DY
            TextBox1.Text = .I_Thickness
            GetOffsetBox.Text = .RoteteAngle

            '总体信息-桩节点
            EditDataGridView.Clear(DataGridView1, Nothing)
            ' PileCenter is indexed (component, pile): row i of the grid shows pile i numbered
            ' from 1, and rows 0 to 3 of PileCenter fill grid columns 1 to 4.
            If (.PileNum > 0) Then
                DataGridView1.RowCount = .PileNum
                For i = 0 To .PileNum - 1
                    DataGridView1.Rows(i).Cells(0).Value = i + 1
                    DataGridView1.Rows(i).Cells(1).Value = .PileCenter(0, i)
                    DataGridView1.Rows(i).Cells(2).Value = .PileCenter(1, i)
                    DataGridView1.Rows(i).Cells(3).Value = .PileCenter(2, i)
                    DataGridView1.Rows(i).Cells(4).Value = .PileCenter(3, i)
                Next

            End If

        End With
    End Sub
    '保存
    Private Sub OnSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim MyData As DataBase
        ' Save fills every size field it writes from the form; the bars, which Save writes back
        ' as they are, are read first so the rebar page's data is kept.
        MyData = New DataBase(_pierMain)
        MyData.InputBar()

        Save(MyData)
    End Sub
    Public Sub Save(ByVal Mydata As DataIO.DataBase)
        Dim i As Integer
        ' The save body runs only when EncryInt(104) is true; otherwise nothing is written.
        If (AppResources.FeatureGate.EncryInt(104)) Then

            On Error Resume Next
            ' Empty dimension boxes get default text before the values are copied, so blank fields
            ' are not saved as empty strings.
            If TextBox10.Text = "" Then TextBox10.Text = AppResources.FeatureGate.EncryString(13542)
            If TextBox20.Text = "" Then TextBox20.Text = AppResources.FeatureGate.EncryString(13548)
            If TextBox18.Text = "" Then TextBox18.Text = AppResources.FeatureGate.EncryString(13554)
            If TextBox16.Text = "" Then TextBox16.Text = AppResources.FeatureGate.EncryString(13560)
            If TextBox15.Text = "" Then TextBox15.Text = AppResources.FeatureGate.EncryString(13566)
            If TextBox14.Text = "" Then TextBox14.Text = AppResources.FeatureGate.EncryString(13572)
            If TextBox17.Text = "" Then TextBox17.Text = AppResources.FeatureGate.EncryString(13578)
            If TextBox13.Text = "" Then TextBox13.Text = AppResources.FeatureGate.EncryString(13584)
            If TextBox12.Text = "" Then TextBox12.Text = AppResources.FeatureGate.EncryString(13590)
            If TextBox19.Text = "" Then TextBox19.Text = AppResources.FeatureGate.EncryString(13596)

            With Mydata
                .BaseConcrete = ComboBox1.SelectedIndex
                .LayerConcrete = ComboBox3.SelectedIndex
                .Ex = CStr(TextBox9.Text)
                .Ez = CStr(TextBox8.Text)

                .ShapeID = ComboBox2.SelectedIndex
                .BaseType = GetGradeCombo.SelectedIndex

                .LayerToSide = TextBox11.Text

                .LayerHeight = CStr(TextBox10.Text)
                .LengthX1 = CStr(TextBox20.Text)
                .WidthY1 = CStr(TextBox18.Text)
                .HeightZ1 = CStr(TextBox16.Text)
                .LengthX2 = CStr(TextBox15.Text)
                .WidthY2 = CStr(TextBox14.Text)
                .HeightZ2 = CStr(TextBox17.Text)
                .LengthX3 = CStr(TextBox13.Text)
                .WidthY3 = CStr(TextBox12.Text)
                .HeightZ3 = CStr(TextBox19.Text)

                .I_Width = CStr(TextBox7.Text)
                .I_Height = CStr(TextBox6.Text)
                .I_inWidth = CStr(TextBox3.Text)
                .I_inHeight = CStr(TextBox2.Text)
                .I_DX = CStr(TextBox4.Text)
                .I_DY = CStr(TextBox5.Text)
                .I_Thickness = CStr(TextBox1.Text)
                .RoteteAngle = CStr(GetOffsetBox.Text)

                ' Only the count comes from EditDataGridView.GetDataRowCount on column 0; rows 0
                ' to PileNum - 1 are then read in order, so counted rows are taken as the leading
                ' grid rows. From here a pile cell that is no number, or a failed write, stops the
                ' save with a message.
                On Error GoTo SaveFailed
                .PileNum = EditDataGridView.GetDataRowCount(DataGridView1, 0)
                If (.PileNum > 0) Then
                    ' PileCenter is sized to four components per pile, matching the four data
                    ' columns that ShowData displays.
                    ReDim .PileCenter(3, .PileNum - 1)
                    For i = 0 To .PileNum - 1
                        .PileCenter(0, i) = CType(DataGridView1.Rows(i).Cells(1).Value, Double)
                        .PileCenter(1, i) = CType(DataGridView1.Rows(i).Cells(2).Value, Double)
                        .PileCenter(2, i) = CType(DataGridView1.Rows(i).Cells(3).Value, Double)
                        .PileCenter(3, i) = CType(DataGridView1.Rows(i).Cells(4).Value, Double)
                    Next
                End If

                ' For the shape whose text matches this entry, a zero length, width or height in
                ' the first block raises a message box, but the data is still written below.
                If (ComboBox2.Text = AppResources.FeatureGate.EncryString(13602)) Then
                    If (.LengthX1 = 0) Or (.WidthY1 = 0) Or (.HeightZ1 = 0) Then
                        MsgBox(AppResources.FeatureGate.EncryString(13614))
                    End If
                End If
            End With
            Mydata.WriteSize()
            Mydata.WriteBar()
        End If
        Exit Sub
SaveFailed:
        MsgBox(Err.Description)
    End Sub
    '阵列桩的数量和间距发生改变
    Private Sub OnGridParamChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetNameBox.TextChanged
        ' All four grid inputs feed the same regeneration, and each regeneration replaces every
        ' row in the pile table, including hand-entered rows.
        GenerateGridFromInputs()
    End Sub
    Private Sub OnGridCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetDepthBox.TextChanged
        GenerateGridFromInputs()
    End Sub
    Private Sub OnGridSpacingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetHeightBox.TextChanged
        GenerateGridFromInputs()
    End Sub
    Private Sub OnGridOriginChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumPierDist_Y.TextChanged
        GenerateGridFromInputs()
    End Sub
    '根据桩的数量和间距计算桩节点坐标
    Private Sub GenerateGridFromInputs()
        Dim nNumX As Double, nNumY As Double, nDistX As Double, nDistY As Double
        ' Empty boxes leave their value at 0, and a zero count in either direction skips
        ' generation, so the table is only rebuilt once both counts are given.
        If (AppResources.FeatureGate.EncryInt(108)) Then
            If (GetNameBox.Text <> "") Then
                Double.TryParse(GetNameBox.Text, nNumX)
            End If
            If (GetDepthBox.Text <> "") Then
                Double.TryParse(GetDepthBox.Text, nNumY)
            End If
            If (GetHeightBox.Text <> "") Then
                Double.TryParse(GetHeightBox.Text, nDistX)
            End If
            If (txtNumPierDist_Y.Text <> "") Then
                Double.TryParse(txtNumPierDist_Y.Text, nDistY)
            End If
            If Not (nNumX = 0) And Not (nNumY = 0) Then
                FillPileGrid(nNumX, nNumY, nDistX, nDistY)
            End If
        End If

    End Sub
    '根据桩的数量和间距计算桩节点坐标
    Private Sub FillPileGrid(ByVal nNumX As Double, ByVal nNumY As Double, ByVal nDistX As Double, ByVal nDistY As Double)
        ' n is the running index into MyPoint and starts at 0 on each call, since locals are
        ' reset.
        Dim i As Integer, j As Integer, GridLineX As Double, GridLineY As Double, PileNum As Integer, n As Integer, MyPoint() As Entity.Point
        If (AppResources.FeatureGate.EncryInt(112)) Then
            ' The grid is centred on the origin: for 3 by 2 piles at spacings 2 and 3, PileNum is
            ' 6, GridLineX is -(3-1)*2/2 = -2 and GridLineY is -(2-1)*3/2 = -1.5.
            PileNum = CInt(nNumX) * CInt(nNumY)
            GridLineX = -(nNumX - 1) * nDistX / 2
            GridLineY = -(nNumY - 1) * nDistY / 2
            ReDim MyPoint(PileNum - 1)
            ' X is the outer loop, so piles are listed column by column; in the 3 by 2 example the
            ' points are (-2,-1.5), (-2,1.5), (0,-1.5), (0,1.5), (2,-1.5) and (2,1.5).
            For i = 0 To CInt(nNumX) - 1
                For j = 0 To CInt(nNumY) - 1
                    MyPoint(n) = New Entity.Point
                    MyPoint(n).Pt(0) = GridLineX + i * nDistX
                    MyPoint(n).Pt(1) = GridLineY + j * nDistY
                    n = n + 1
                Next
            Next
            EditDataGridView.Clear(DataGridView1, Nothing)
            If (PileNum > 0) Then
                DataGridView1.RowCount = PileNum
                For i = 0 To PileNum - 1
                    DataGridView1.Rows(i).Cells(0).Value = i + 1
                    DataGridView1.Rows(i).Cells(1).Value = MyPoint(i).Pt(0)
                    DataGridView1.Rows(i).Cells(2).Value = MyPoint(i).Pt(1)
                    ' Generated piles get 0 in the third and fourth columns, the values Save
                    ' stores as PileCenter(2, i) and PileCenter(3, i).
                    DataGridView1.Rows(i).Cells(3).Value = 0
                    DataGridView1.Rows(i).Cells(4).Value = 0
                Next
            End If
        End If

    End Sub
    '形状改变
    Private Sub OnShapeIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Index 0 hides layout row 2 and shows row 3 at height 80; every other shape shows row 2
        ' at 60 and hides row 3, so only one of the two input groups is visible at a time.
        If (ComboBox2.SelectedIndex = 0) Then
            TableLayoutPanel1.RowStyles(2).Height = 0
            TableLayoutPanel1.RowStyles(3).Height = 80
        Else
            TableLayoutPanel1.RowStyles(2).Height = 60
            TableLayoutPanel1.RowStyles(3).Height = 0
        End If
    End Sub
    Private Sub OnCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetAutoCheck.CheckedChanged
        ApplyColumnLayout()
    End Sub
    '通过和不通过时，对填写框设置
    Private Sub ApplyColumnLayout()
        ' When EncryInt(116) is true the column widths keep their previous values.
        If (AppResources.FeatureGate.EncryInt(116)) Then
            Exit Sub
        End If

        ' Checked spreads the nine columns as a label column plus four pairs of a 76-wide field
        ' and a 16-wide column; unchecked gives column 0 a width of 100 and collapses the other
        ' eight to 0, hiding their inputs.
        If (GetAutoCheck.Checked) Then
            GetMainLayout.ColumnStyles(0).Width = 36
            GetMainLayout.ColumnStyles(1).Width = 76
            GetMainLayout.ColumnStyles(2).Width = 16
            GetMainLayout.ColumnStyles(3).Width = 76
            GetMainLayout.ColumnStyles(4).Width = 16
            GetMainLayout.ColumnStyles(5).Width = 76
            GetMainLayout.ColumnStyles(6).Width = 16
            GetMainLayout.ColumnStyles(7).Width = 76
            GetMainLayout.ColumnStyles(8).Width = 16
        Else
            GetMainLayout.ColumnStyles(0).Width = 100
            GetMainLayout.ColumnStyles(1).Width = 0
            GetMainLayout.ColumnStyles(2).Width = 0
            GetMainLayout.ColumnStyles(3).Width = 0
            GetMainLayout.ColumnStyles(4).Width = 0
            GetMainLayout.ColumnStyles(5).Width = 0
            GetMainLayout.ColumnStyles(6).Width = 0
            GetMainLayout.ColumnStyles(7).Width = 0
            GetMainLayout.ColumnStyles(8).Width = 0
        End If
    End Sub

End Class
