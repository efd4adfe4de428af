Imports SystemData
Imports DataIO

''' <summary>
''' Hosts the pad-stone editor as a child of a panel. Load reads the stored Pad into two grids, A
''' and B, whose six columns are Zi, Wx, Lz, support type, support model and Hz. Floating combo
''' boxes are laid over the type and model cells for editing, and SavePadSettings writes the grids
''' back through a new Pad.
''' </summary>
Public Class 支座垫石

    ''' <summary>
    ''' Stays hidden. It is only passed, together with the context menu the two grids share, to the
    ''' EditDataGridView helper.
    ''' </summary>
    Private mRichEdit As RichTextBox
    ''' <summary>
    ''' Floats over column 3. Its items are the type index followed by the type name, so the first
    ''' character of a type cell always gives back the index that Left(…, 1) reads.
    ''' </summary>
    Friend _cellComboA As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Floats over column 4. Its items are model IDs, refilled by BindDataList from the type in the
    ''' clicked row each time a model cell is clicked.
    ''' </summary>
    Friend _cellComboB As System.Windows.Forms.ComboBox
    Private mDataMain As DataIO.PierMain
    ''' <summary>
    ''' Holds the grid last clicked. UpdateCellFromComboBox writes into this grid, so
    ''' SelectCellComboBox must have set it first.
    ''' </summary>
    Private mDataGridVA As DataGridView

    ''' <summary>
    ''' Created in Load. Data is indexed by support type index and gives lists of SpData, each
    ''' carrying an ID and a HeightY in mm.
    ''' </summary>
    Private mSupportHeightTable As SystemData.Support


    Public Sub New(ByVal DataMain As DataIO.PierMain, ByVal FormPanel As Panel)
        MyBase.New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' Must be assigned before Show below, because Show raises Load, and Load builds a Pad from
        ' mDataMain.
        mDataMain = DataMain

        ' A form can be added to another control's Controls only when it is not top-level, so this
        ' must come before FormPanel.Controls.Add.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        '
        Me.Dock = DockStyle.Left
        FormPanel.Controls.Add(Me)
        Me.Show()

    End Sub

    Public Property DataGridVA() As DataGridView
        Get
            Return mDataGridVA
        End Get
        Set(ByVal value As DataGridView)
            mDataGridVA = value
        End Set
    End Property


    Private Sub FormPadPara_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' In calculate mode the form stays empty: no height table, no combo lists and no loaded
        ' data. Save, BindDataList and the cell click handler return early too.
        If GlobeSettings.CalculateMode Then
            Exit Sub
        End If

        mSupportHeightTable = New Support

        Me.ComboBoxP.Items.Clear()
        Me.ComboBoxP.Items.Add("横     向")
        Me.ComboBoxP.Items.Add("纵(桥向)")
        Me.ComboBoxP.Items.Add("横向+纵向")
        ' The order of these three items is the PadHeightType value stored in Pad, so the list
        ' must not be reordered.
        Me.ComboBoxP.SelectedIndex = 0

        Dim i As Integer
        For i = 0 To 5
            Me.DataGridViewA.Columns(i).DefaultCellStyle.BackColor = Color.AliceBlue
            Me.DataGridViewB.Columns(i).DefaultCellStyle.BackColor = Color.AliceBlue
        Next
        SystemData.Properties.AddConcreteID(Me.ComboBoxConcrete)
        ' This is only a starting choice; LoadDataFromPadData replaces it with the stored
        ' ConcreteID.
        Me.ComboBoxConcrete.SelectedIndex = 4

        '支座类型列表
        _cellComboA = New ComboBox
        _cellComboA.Width = 160
        ' Must be bound before LoadDataFromPadData runs, because that method looks up each row's
        ' type text in _cellComboA.Items by its SupportType index.
        BindSupportTypeList(_cellComboA)

        '支座名称列表
        _cellComboB = New ComboBox
        _cellComboB.Width = 160

        Dim ContentMS As ContextMenuStrip = New ContextMenuStrip
        mRichEdit = New RichTextBox
        mRichEdit.Visible = False

        Me.DataGridViewA.ContextMenuStrip = ContentMS
        Me.DataGridViewB.ContextMenuStrip = ContentMS
        Dim EDGV As EditDataGridView = New EditDataGridView(ContentMS, mRichEdit)

        NewData()

        Dim LPD As Pad = New Pad(mDataMain)
        LPD.Input()
        LoadDataFromPadData(LPD)
        ' CheckedChanged does not fire when the value does not change, so CheckBox1Changed is
        ' called directly to collapse the layout row.
        Me.CheckBox1.Checked = False
        CheckBox1Changed()

        ' From here on, every text change in a floating combo writes into the current cell. This
        ' includes the text that SelectCellComboBox sets itself.
        AddHandler _cellComboA.TextChanged, AddressOf TextContentChanged
        AddHandler _cellComboA.MouseLeave, AddressOf CellComboMouseLeave
        AddHandler _cellComboB.TextChanged, AddressOf TextContentChanged
        AddHandler _cellComboB.MouseLeave, AddressOf CellComboMouseLeave

        AddHandler DataGridViewA.CellMouseClick, AddressOf SelectCellComboBox
        AddHandler DataGridViewB.CellMouseClick, AddressOf SelectCellComboBox
    End Sub


    ''' <summary>
    ''' Clears both grids and the height boxes and shows the height controls again; stored data is
    ''' not touched.
    ''' </summary>
    Public Overridable Sub NewData()

        TextBoxPH.Text = ""
        TextBoxDH.Text = ""


        Call SystemData.EditDataGridView.Clear(DataGridViewA, Nothing)
        Call SystemData.EditDataGridView.Clear(DataGridViewB, Nothing)

        LabelA.Visible = True
        ComboBoxP.Visible = True
        LabelB.Visible = True
        TextBoxPH.Visible = True
        LabelC.Visible = True
        TextBoxDH.Visible = True
        CheckBoxPadMirror.Visible = True

    End Sub


    ''' <summary>
    ''' Copies the pad-wide settings into the controls, then fills grid A from PadDataA and grid B
    ''' from PadDataB.
    ''' </summary>
    Private Sub LoadDataFromPadData(ByVal Pad As DataIO.Pad)

        Me.ComboBoxConcrete.SelectedIndex = Pad.ConcreteID
        Me.CheckBoxPadMirror.Checked = Pad.PadMirror
        Me.ComboBoxP.SelectedIndex = Pad.PadHeightType
        Me.TextBoxPH.Text = Pad.PadMinHeight
        Me.TextBoxDH.Text = Pad.TopDH
        LoadDataFromPadData(Pad.PadDataA, Me.DataGridViewA)
        LoadDataFromPadData(Pad.PadDataB, Me.DataGridViewB)
    End Sub


    Private Sub LoadDataFromPadData(ByVal PadData As System.Collections.Generic.List(Of DataIO.PadData), ByVal Data As DataGridView)

        ' A failing statement for one cell is skipped and the rest are still filled. For example,
        ' a SupportType outside 0–5 leaves the type and Hz cells empty.
        On Error Resume Next

        Call SystemData.EditDataGridView.Clear(Data, Nothing)
        ' Hz comes only from the type and model lookup, so users cannot edit it.
        Data.Columns(5).ReadOnly = True
        If Not PadData Is Nothing AndAlso PadData.Count > 0 Then
            Data.RowCount = PadData.Count
            Dim idx As Integer
            For idx = 0 To PadData.Count - 1
                Dim temPadData As DataIO.PadData = PadData(idx)
                Data.Rows(idx).Cells(0).Value = temPadData.Zi
                Data.Rows(idx).Cells(1).Value = temPadData.WidthX
                Data.Rows(idx).Cells(2).Value = temPadData.LengthZ

                Dim supportType As String = CStr(_cellComboA.Items(temPadData.SupportType))
                Data.Rows(idx).Cells(3).Value = supportType
                Data.Rows(idx).Cells(4).Value = temPadData.SupportID

                ' For example, SupportType 2 shows the text "2" plus the type name, and the height
                ' is looked up in the list for type 2.
                Data.Rows(idx).Cells(5).Value = GetSupportHeight(supportType, temPadData.SupportID)
                temPadData = Nothing
            Next
        End If


    End Sub
    ''' <summary>
    ''' Empty height boxes are set to 0 first, so the CDbl conversions below succeed.
    ''' </summary>
    Friend Sub SavePadSettings()

        If GlobeSettings.CalculateMode Then
            Exit Sub
        End If

        On Error Resume Next

        If Me.TextBoxPH.Text = "" Then
            Me.TextBoxPH.Text = 0
        End If
        If Me.TextBoxDH.Text = "" Then
            Me.TextBoxDH.Text = 0
        End If
        If Not IsNumeric(Me.TextBoxPH.Text) OrElse Not IsNumeric(Me.TextBoxDH.Text) Then
            MessageBox.Show("高度必须为数字")
            Exit Sub
        End If
        Dim TempPad As Pad = New Pad(mDataMain)
        TempPad.ConcreteID = Me.ComboBoxConcrete.SelectedIndex
        TempPad.PadMirror = Me.CheckBoxPadMirror.Checked
        TempPad.PadHeightType = Me.ComboBoxP.SelectedIndex
        TempPad.PadMinHeight = CDbl(TextBoxPH.Text)
        TempPad.TopDH = CDbl(TextBoxDH.Text)

        TempPad.PadDataA = CollectPadData(DataGridViewA)

        ' Grid B is saved only when the new Pad reports two columns. With mirroring on, B receives
        ' a second collection of grid A instead.
        If TempPad.PadColumnCount = 2 Then
            If TempPad.PadMirror Then
                TempPad.PadDataB = CollectPadData(DataGridViewA)
            Else
                TempPad.PadDataB = CollectPadData(DataGridViewB)
            End If
        Else
            TempPad.PadDataB = Nothing
        End If

        TempPad.Write()


    End Sub
    ''' <summary>
    ''' Fills a combo with "0"…"5", each followed by its SupportType name. The index stays one
    ''' digit, so Left(…, 1) recovers it.
    ''' </summary>
    Private Sub BindSupportTypeList(ByRef CBX As System.Windows.Forms.ComboBox)

        Dim ST As SupportType

        CBX.Items.Clear()
        For intI As Integer = 0 To 5
            ST = intI
            CBX.Items.Add(intI & ST.ToString)
        Next
        CBX.SelectedIndex = 0

    End Sub


    Private Sub BindDataList(ByVal Reference As String, ByRef mSupportName As ComboBox)

        If GlobeSettings.CalculateMode Then Exit Sub

        On Error Resume Next

        Dim supportType As Integer
        Dim dataList As List(Of SpData)
        ' The first character is converted to Integer. If it is not a digit, the error is skipped,
        ' supportType stays 0, and the list for type 0 is loaded.
        supportType = Microsoft.VisualBasic.Left(Reference, 1)
        dataList = mSupportHeightTable.Data(supportType)

        mSupportName.Items.Clear()
        If Not dataList Is Nothing Then
            Dim i As Integer
            For i = 0 To dataList.Count - 1
                mSupportName.Items.Add(dataList.Item(i).ID)
            Next
        End If

    End Sub


    '通过支座类型、支座型号查支座高度
    Private Function GetSupportHeight(ByVal SupportTypeString As String, ByVal SupportID As String) As Double

        ' GetSupportHeight has no error handling of its own. Errors from a bad type text or a
        ' missing list reach its callers, which both use On Error Resume Next.
        Dim supportType As Integer
        Dim dataList As List(Of SpData)
        supportType = Microsoft.VisualBasic.Left(SupportTypeString, 1)
        dataList = mSupportHeightTable.Data(supportType)

        Dim V As Double = 0
        ' The loop keeps the last matching ID and returns 0 if none matches. HeightY is in mm and
        ' is divided by 1000 for the ▲ m column, so 52 becomes 0.052.
        For i As Integer = 0 To dataList.Count - 1
            If dataList.Item(i).ID = SupportID Then
                V = dataList.Item(i).HeightY / 1000
            End If
        Next

        Return V

    End Function

    Private Sub TextContentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateCellFromComboBox()
    End Sub

    Private Sub CellComboMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateCellFromComboBox()
    End Sub

    ''' <summary>
    ''' Copies combo text into the current cell of the last clicked grid. Model changes also
    ''' recompute Hz. Both combos are then hidden.
    ''' </summary>
    Private Sub UpdateCellFromComboBox()

        ' Also covers the case where no grid has been clicked yet, so DataGridVA is Nothing.
        On Error Resume Next

        Dim colIndex As Integer
        Dim height As Double
        Dim rowIndex As Integer = DataGridVA.CurrentCell.RowIndex
        colIndex = DataGridVA.CurrentCell.ColumnIndex
        If colIndex = 3 Then
            DataGridVA.Rows(rowIndex).Cells(colIndex).Value = _cellComboA.Text
        ElseIf colIndex = 4 Then
            DataGridVA.Rows(rowIndex).Cells(colIndex).Value = _cellComboB.Text
            If DataGridVA.Rows(rowIndex).Cells(3).Value IsNot DBNull.Value Then
                Dim supportType As String = CStr(DataGridVA.Rows(rowIndex).Cells(3).Value)
                Dim supportID As String = CStr(DataGridVA.Rows(rowIndex).Cells(4).Value)
                height = GetSupportHeight(supportType, supportID)
                DataGridVA.Rows(rowIndex).Cells(5).Value = height
            End If
        End If
        _cellComboA.Visible = False
        _cellComboB.Visible = False

    End Sub

    ''' <summary>
    ''' sender is used late-bound as a DataGridView. Each click on a type or model cell moves the
    ''' matching combo over that cell.
    ''' </summary>
    Private Sub SelectCellComboBox(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        If GlobeSettings.CalculateMode Then
            Exit Sub
        End If

        '设置编辑行号 这个是为了 不同的场合使用不同不同的datagridview
        Me.mDataGridVA = sender

        On Error Resume Next

        Dim rowIndex As Integer = sender.CurrentCell.RowIndex
        Dim colIndex As Integer = sender.CurrentCell.ColumnIndex

        '如果是点击支座类型列，那么显示支座类型下拉列表以及活动下拉列表
        If colIndex = 3 Then
            _cellComboA.Parent = sender
            _cellComboA.Focus()
            _cellComboA.Left = sender.GetCellDisplayRectangle(colIndex, rowIndex, True).Left
            _cellComboA.Top = sender.GetCellDisplayRectangle(colIndex, rowIndex, True).Top
            ' Setting Text fires TextContentChanged, which hides both combos. Visible must
            ' therefore be set after Text, or the combo would vanish at once.
            _cellComboA.Text = sender.Rows(rowIndex).Cells(colIndex).FormattedValue & ""
            _cellComboA.Visible = True
            _cellComboA.BringToFront()

        ElseIf colIndex = 4 Then
            _cellComboB.Parent = sender
            Dim cellValue As String = sender.Rows(rowIndex).Cells(3).Value
            ' Unset cells read as "", so a model list appears only after a type is chosen.
            If cellValue = "" Then Exit Sub
            BindDataList(cellValue, _cellComboB)
            _cellComboB.Focus()
            _cellComboB.Left = sender.GetCellDisplayRectangle(colIndex, rowIndex, True).Left
            _cellComboB.Top = sender.GetCellDisplayRectangle(colIndex, rowIndex, True).Top
            _cellComboB.Text = sender.Rows(rowIndex).Cells(colIndex).FormattedValue & ""
            _cellComboB.Visible = True
            _cellComboB.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Counts rows with EditDataGridView.GetDataRowCount on column 0. It returns Nothing, not an
    ''' empty list, when there are no rows. Cells that fail to convert leave PadData defaults.
    ''' </summary>
    Private Function CollectPadData(ByVal Data As DataGridView) As List(Of DataIO.PadData)

        On Error Resume Next

        Dim ret As List(Of DataIO.PadData) = Nothing
        Dim dataRow As DataIO.PadData

        Dim dataCount As Integer
        dataCount = EditDataGridView.GetDataRowCount(Data, 0)

        If dataCount > 0 Then

            ret = New List(Of DataIO.PadData)()
            Dim idx As Integer
            For idx = 0 To dataCount - 1
                dataRow = New DataIO.PadData

                dataRow.Zi = Data.Rows(idx).Cells(0).Value
                dataRow.WidthX = Data.Rows(idx).Cells(1).Value
                dataRow.LengthZ = Data.Rows(idx).Cells(2).Value


                Dim supportType As String = Data.Rows(idx).Cells(3).Value
                ' Keeps only the leading index digit of the "index+name" text.
                dataRow.SupportType = Microsoft.VisualBasic.Left(supportType, 1)

                dataRow.SupportID = Data.Rows(idx).Cells(4).Value

                ret.Add(dataRow)
            Next

        End If



        Return ret

    End Function


    Private Sub CheckBoxPadMirror_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PadMirrorChanged()
    End Sub
    Private Sub PadMirrorChanged()
        If CheckBoxPadMirror.Checked Then
            Me.GroupBoxA2.Text = "梁底、内底垫石配筋"
            DataGridViewB.Visible = False
        Else
            GroupBoxA2.Text = "垫石配筋"
            DataGridViewB.ReadOnly = True
        End If
    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim Nx As Integer
        Dim S, Wx, Lz As Double
        Dim SetParaDirect As String
        Dim SetParaIndirect As String

        ' These are the equal-spacing inputs; text that is not numeric is rejected before CInt and
        ' CDbl run.
        If Not IsNumeric(Me.TextBoxN.Text) OrElse Not IsNumeric(Me.TextBoxS.Text) OrElse _
           Not IsNumeric(Me.TextBoxWx.Text) OrElse Not IsNumeric(Me.TextBoxLz.Text) Then
            MessageBox.Show("布置参数必须为数字")
            Exit Sub
        End If
        Nx = CInt(Me.TextBoxN.Text)
        S = CDbl(Me.TextBoxS.Text)
        Wx = CDbl(Me.TextBoxWx.Text)
        Lz = CDbl(Me.TextBoxLz.Text)
        SetParaDirect = Me.ComboBoxA0.Text
        SetParaIndirect = Me.ComboBoxB0.Text
        SetPadParaToForm(Nx, S, Wx, Lz, SetParaDirect, SetParaIndirect)
    End Sub
    ''' <summary>
    ''' Builds an unsaved Pad with equally spaced pads centred on Zi = 0 and loads it into the form;
    ''' nothing is stored until Save.
    ''' </summary>
    Private Sub SetPadParaToForm(ByVal Nx As Integer, ByVal S As Double, ByVal Wx As Double, ByVal Lz As Double, ByVal SetParaDirect As String, ByVal SetParaIndirect As String)

        Dim TempPad As Pad = New Pad(mDataMain)
        TempPad.PadMirror = True
        TempPad.PadHeightType = 0
        TempPad.PadMinHeight = 0.2
        TempPad.PadDataA = New System.Collections.Generic.List(Of DataIO.PadData)
        TempPad.PadColumnCount = Nx

        '横向布置
        Dim idx As Integer
        Dim InitPosition As Double = 0
        ' The first position is -(Nx-1)·S/2. For Nx=2, S=4 the pads sit at -2 and 2; for Nx=3 they
        ' sit at -4, 0 and 4.
        InitPosition = (0 - (Nx - 1)) * S / 2
        For idx = 0 To Nx - 1
            Dim DataA As DataIO.PadData = New DataIO.PadData
            DataA.Zi = InitPosition + idx * S
            DataA.WidthX = Wx
            DataA.LengthZ = Lz
            DataA.SupportType = Microsoft.VisualBasic.Left(SetParaDirect, 1)
            DataA.SupportID = SetParaIndirect
            TempPad.PadDataA.Add(DataA)
        Next
        ' Also sets mirroring on, height type 0 and minimum height 0.2 in the controls, along with
        ' whatever the new Pad holds for concrete and PadDataB.
        LoadDataFromPadData(TempPad)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        CheckBox1Changed()

    End Sub

    Private Sub ButtonSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        SavePadSettings()
    End Sub
    ''' <summary>
    ''' The layout inputs sit in row 1 of TableLayoutPanel1. A height of 0 hides them, and 150 shows
    ''' them.
    ''' </summary>
    Private Sub CheckBox1Changed()

        If Me.CheckBox1.Checked Then
            Me.TableLayoutPanel1.RowStyles(1).Height = 150
            SetDefaultPadLayout()
        Else
            Me.TableLayoutPanel1.RowStyles(1).Height = 0
        End If

    End Sub


    Private Sub SetDefaultPadLayout()

        ' Rebinding sets index 0, which raises SelectedIndexChanged and refills the model list for
        ' type 0. Only empty boxes receive the defaults.
        Me.BindSupportTypeList(Me.ComboBoxA0)
        If Me.TextBoxN.Text = "" Then
            Me.TextBoxN.Text = 2
        End If
        If Me.TextBoxS.Text = "" Then
            Me.TextBoxS.Text = 4
        End If
        If Me.TextBoxWx.Text = "" Then
            Me.TextBoxWx.Text = 0.8
        End If
        If Me.TextBoxLz.Text = "" Then
            Me.TextBoxLz.Text = 1.2
        End If

    End Sub


    Private Sub ComboBoxA0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxA0.SelectedIndexChanged
        Dim SP1 As String = ComboBoxA0.Text

        ' BindDataList reads the type index from the first character of the selected text.
        Me.BindDataList(SP1, ComboBoxB0)
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        ' Disposing the embedded form removes it from its host panel. Nothing is saved.
        Call Me.Dispose()
    End Sub

End Class
