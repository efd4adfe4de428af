''' <summary>
''' Settings dialog whose controls mirror the stored General.SetDwg drawing options and whose
''' drawing buttons render a DXF into DrawingPanel.
''' </summary>
Public Class 绘桥型图
    ''' <summary>
    ''' The same route object is handed to SetDwg for loading and saving options and to Main for
    ''' producing the drawings.
    ''' </summary>
    Private Route As DataIO.RouteMain
    Private DrawingPanel As Panel
    Private Datas As SystemData.Datas
    Private MyMsg As SystemData.Message

    Public Sub New(ByVal Route As DataIO.RouteMain, ByVal DrawingPanel As Panel)
        InitializeComponent()
        Me.Route = Route : Me.DrawingPanel = DrawingPanel
        Datas = New SystemData.Datas(Route.UserID) : Datas.GetData()
    End Sub

    Public Property Msg() As SystemData.Message
        Get
            Return MyMsg
        End Get
        Set(ByVal value As SystemData.Message)
            MyMsg = value
        End Set
    End Property

    Private SelectedTextBoxValue As TextBox
    Public Property SelectedTextBox() As TextBox
        Get
            Return SelectedTextBoxValue
        End Get
        Set(ByVal value As TextBox)
            SelectedTextBoxValue = value
        End Set
    End Property

    ''' <summary>
    ''' When set to True, both ShowData and SaveData return at once, so the controls and the stored
    ''' options are left as they are.
    ''' </summary>
    Private DataErrValue As Boolean
    Public Property DataErr() As Boolean
        Get
            Return DataErrValue
        End Get
        Set(ByVal value As Boolean)
            DataErrValue = value
        End Set
    End Property
    ''' <summary>
    ''' The items must be added before SelectedIndex is set, or index 0 would be out of range; the
    ''' defaults chosen here are then replaced by the stored values in ShowData.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Temp As Object = Nothing
        ComboBoxP.Items.Clear()


        ComboBoxP.Items.Add("上平面")
        ComboBoxP.Items.Add("下平面")
        ComboBoxP.Items.Add("上下平面")
        DimStyle.Items.Add("标注型")
        DimStyle.Items.Add("文字型")
        ComboBoxCenter.Items.Clear()
        ComboBoxCenter.Items.Add("上平面")
        ComboBoxCenter.Items.Add("下平面")

        ComboBoxP.SelectedIndex = 0
        DimStyle.SelectedIndex = 0
        RadioButton1.Checked = True

        ShowData()
    End Sub

    Public Sub ShowData()
        If DataErr = True Then Return
        ' A failing step, such as a stored index outside a combo box's item range, is skipped, and
        ' the remaining controls are still filled.
        On Error Resume Next
        Dim SetDwg As General.SetDwg = New General.SetDwg(Route)
        SetDwg.Input()

        TextBoxScale.Text = SetDwg.ScaleK
        ' Stored indices follow the item order: DimH_Style 0 is 标注型 and 1 is 文字型; PlaneDwg 0, 1
        ' and 2 are 上平面, 下平面 and 上下平面.
        DimStyle.SelectedIndex = SetDwg.DimH_Style
        ComboBoxP.SelectedIndex = SetDwg.PlaneDwg
        If SetDwg.DimAtLeft Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
        ' TiltMile True shows as 上平面 and False as 下平面; SaveData applies the reverse mapping.
        If SetDwg.TiltMile Then
            ComboBoxCenter.Text = "上平面"
        Else
            ComboBoxCenter.Text = "下平面"
        End If
        CheckBox2.Checked = SetDwg.DimPier '桥墩标注
        CheckBox1.Checked = SetDwg.DimBase '基图表格

        ' An empty scale falls back to 500.
        If TextBoxScale.Text = "" Then
            TextBoxScale.Text = 500
        End If
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        SaveData()
    End Sub

    Private Sub SaveData()
        If DataErr = True Then Return
        ' If, for example, the scale text is not numeric, only that assignment is skipped, and the
        ' other options are still written.
        On Error Resume Next
        Dim SetDwg As General.SetDwg = New General.SetDwg(Route)
        SetDwg.ScaleK = TextBoxScale.Text '比例
        SetDwg.DimH_Style = DimStyle.SelectedIndex '坐标风格
        SetDwg.PlaneDwg = ComboBoxP.SelectedIndex '采用的平面
        SetDwg.DimAtLeft = RadioButton1.Checked '尺寸标注位置
        SetDwg.DimPier = CheckBox2.Checked   '桥墩标注
        SetDwg.DimBase = CheckBox1.Checked  '基图表格
        ' Any text other than exactly 上平面, including empty text, saves TiltMile as False.
        If ComboBoxCenter.Text = "上平面" Then
            SetDwg.TiltMile = True
        Else
            SetDwg.TiltMile = False
        End If
        SetDwg.Write()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawing.Click
        SaveData()
        Dim Main As General.Main = New General.Main(Route)
        ' There is no error trap here, so non-numeric scale text raises an exception before
        ' anything is drawn.
        Dim Scale As Double = Me.TextBoxScale.Text
        Main.ScaleK = Scale
        ' The returned string is the DXF file that is then opened in DrawingPanel.
        Dim DxfFile As String = Main.DrawingVertical
        Dim Draw As Entity.Drawing = New Entity.Drawing(DrawingPanel, Datas, False, True)
        Draw.OpenDxfFile(DxfFile)
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel1.Paint
    End Sub

    ''' <summary>
    ''' This follows the same save, scale and open sequence as the cross-section button, but draws
    ''' the pier-bottom plan.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles DrawingPlane.Click
        SaveData()
        Dim Main As General.Main = New General.Main(Route)
        Dim Scale As Double = Me.TextBoxScale.Text
        Main.ScaleK = Scale
        Dim DxfFile As String = Main.DrawingPierBottomPlane()
        Dim Draw As Entity.Drawing = New Entity.Drawing(DrawingPanel, Datas, False, True)
        Draw.OpenDxfFile(DxfFile)
    End Sub
End Class
