Imports DataIO
Imports SystemData
Partial Public Class 桩基输入
    ''' <summary>
    ''' Kept from the constructor; every load, save and default-fill builds its own DataPile from
    ''' this object, so it is the one link between the form and the stored project.
    ''' </summary>
    Dim DataM As DataIO.PierMain
    ''' <summary>
    ''' Builds the form as a child panel rather than a window: it docks into FormPanel and shows
    ''' itself, so the caller only has to construct it.
    ''' </summary>
    Public Sub New(ByVal DataMain As PierMain, ByVal FormPanel As Panel)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DataM = DataMain
        ' TopLevel must be False before the form is added to another control's Controls
        ' collection, since Windows Forms refuses to nest a top-level form.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        FormPanel.Controls.Add(Me)
        ' Showing the form raises Load, so the stored pile data is already read and displayed when
        ' the constructor returns.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills every drop-down list first and only then loads the stored values, because DataToForm
    ''' sets SelectedIndex on two of these lists and needs their items to exist.
    ''' </summary>
    Private Sub TabulationLayoutPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PileTypeBox.Items.Add(My.Resources.str8)
        PileTypeBox.Items.Add(My.Resources.str9)
        PierConstructionBox.Items.Add(My.Resources.str7)
        PierConstructionBox.Items.Add(My.Resources.str6)
        PierConstructionBox.Items.Add(My.Resources.str10)
        SecondBarSiteBox.Items.Add(My.Resources.str11)
        SecondBarSiteBox.Items.Add(My.Resources.str16)
        NetCoverSetBox.Items.Add(My.Resources.str12)
        NetCoverSetBox.Items.Add(My.Resources.str13)
        NetCoverSetBox.Items.Add(My.Resources.str14)
        NetCoverSetBox.Items.Add(My.Resources.str15)
        NetCoverSetBox.Items.Add(My.Resources.str17)
        NetCoverSetBox.Items.Add(My.Resources.str18)
        NetCoverSetBox.Items.Add(My.Resources.str19)
        NetCoverSetBox.Items.Add("")
        NetCoverSetBox.Items.Add("")
        UltrasonicPipeTypeBox.Items.Add(My.Resources.str20)
        UltrasonicPipeTypeBox.Items.Add(My.Resources.str21)
        UltrasonicPipeTypeBox.Items.Add(My.Resources.str22)
        ' The concrete grades come from SystemData, so the stored Concrete index and the default
        ' index 1 both point into whatever list AddConcreteID supplies.
        SystemData.Properties.AddConcreteID(Me.ConcreteTypeBox)
        ' Preset index 2 stays selected only if DataToForm cannot apply the stored Concrete index;
        ' otherwise the stored value replaces it.
        Me.ConcreteTypeBox.SelectedIndex = 2
        ' Input fills the new DataPile from DataM before it is copied into the controls.
        Dim DataPile As DataPile = New DataPile(DataM)
        DataPile.Input()
        DataToForm(DataPile)
    End Sub
    ''' <summary>
    ''' 设置为新项目时重新设置数据
    ''' </summary>
    Public Sub NewData()
        ' Resets the panel for a new project: a few fields get fixed starting values and the rest
        ' are blanked; nothing is written until the user saves.
        PileTypeBox.Text = My.Resources.str23
        PierConstructionBox.Text = My.Resources.str24
        ' Numbers assigned to Text are converted to strings implicitly, using the current
        ' culture's number format.
        HeadInBox.Text = 0.15
        DiameterBox.Text = ""
        HoleDiameterBox.Text = ""
        LayerHeightBox.Text = My.Resources.str25
        CutTopHBox.Text = 1
        MainBarDoubleBox.Text = 1
        MainBarDiameterBox.Text = ""
        MainBarCountBox.Text = ""
        MainBarLengthBox.Text = ""
        MainBarHookLengthBox.Text = ""
        SecondBarDiameterBox.Text = ""
        SecondBarCountBox.Text = ""
        SecondBarLengthBox.Text = ""
        SecondBarSiteBox.Text = ""
        SecondBarHookLengthBox.Text = ""
        MainBarToPileTopBox.Text = ""
        MainBarHeadAngleBox.Text = ""
        MainBarLowDxBox.Text = ""
        MainBarLowDyBox.Text = ""
        HoopDiameterBox.Text = ""
        HoopSpaceBox.Text = ""
        HoopHeadLengthBox.Text = ""
        HoopToPileTopBox.Text = ""
        ScrewBarDiameterBox.Text = ""
        ScrewBarSpaceBox.Text = ""
        ScrewBarDenseRangeBox.Text = ""
        ScrewBarDenseSpaceBox.Text = ""
        NetCoverSetBox.Text = ""
        UltrasonicPipeTypeBox.Text = ""
        UltrasonicPipeDiameterBox.Text = ""
        UltrasonicPipeThicknessBox.Text = ""
        Me.ConcreteTypeBox.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' Copies every DataPile property into its control, turning values into text, and the two
    ''' index-based properties into list selections.
    ''' </summary>
    Private Sub DataToForm(ByVal Dp As DataIO.DataPile)
        ' Any assignment that throws, such as an out-of-range index, is skipped, and the copy goes
        ' on with the next field, leaving that control as it was.
        On Error Resume Next
        With Dp
            Me.ConcreteTypeBox.SelectedIndex = .Concrete
            Me.PileTypeBox.Text = .PileType
            Me.PierConstructionBox.Text = .PierConstruction
            Me.HeadInBox.Text = .HeadIn
            Me.DiameterBox.Text = .Diameter
            Me.HoleDiameterBox.Text = .HoleDiameter
            Me.LayerHeightBox.Text = .BaseLowH
            Me.CutTopHBox.Text = .CutTopH
            Me.MainBarDoubleBox.Text = .MainBarDouble
            Me.MainBarDiameterBox.Text = .MainBarDiameter
            Me.MainBarCountBox.Text = .MainBarCount
            Me.MainBarLengthBox.Text = .MainBarLength
            Me.MainBarHookLengthBox.Text = .MainBarHookLength
            Me.SecondBarDiameterBox.Text = .SecondBarDiameter
            Me.SecondBarCountBox.Text = .SecondBarCount
            Me.SecondBarLengthBox.Text = .SecondBarLength
            Me.SecondBarSiteBox.Text = .SecondBarSite
            Me.SecondBarHookLengthBox.Text = .SecondBarHookLength
            Me.MainBarToPileTopBox.Text = .MainBarToPileTop
            Me.MainBarHeadAngleBox.Text = .MainBarHeadAngle
            Me.MainBarLowDxBox.Text = .MainBarLowDX
            Me.MainBarLowDyBox.Text = .MainBarLowDY
            Me.HoopDiameterBox.Text = .HoopDiameter
            Me.HoopSpaceBox.Text = .HoopSpace
            Me.HoopHeadLengthBox.Text = .HoopHeadLength
            Me.HoopToPileTopBox.Text = .HoopToPileTop
            Me.ScrewBarDiameterBox.Text = .ScrewBarDiameter
            Me.ScrewBarSpaceBox.Text = .ScrewBarSpace
            Me.ScrewBarDenseRangeBox.Text = .ScrewBarDenseRange
            Me.ScrewBarDenseSpaceBox.Text = .ScrewBarDenseSpace
            Me.NetCoverSetBox.Text = .NetCoverSet
            ' Setting the index raises SelectedIndexChanged, so the diameter and thickness boxes
            ' are shown or hidden to match the loaded pipe type.
            Me.UltrasonicPipeTypeBox.SelectedIndex = .UltrasonicPipeType
            Me.UltrasonicPipeDiameterBox.Text = .UltrasonicPipeDiameter
            Me.UltrasonicPipeThicknessBox.Text = .UltrasonicPipeThickness
        End With
    End Sub
    ''' <summary>
    ''' Mirror of DataToForm: reads each control back into Dp and then stores it, so the two lists
    ''' must be kept in step when a field is added.
    ''' </summary>
    Private Sub FormToData(ByVal Dp As DataIO.DataPile)
        ' A text that cannot be converted to its property's type is skipped, leaving that property
        ' as the fresh DataPile had it, and the save still goes ahead.
        On Error Resume Next
        With Dp
            .Concrete = Me.ConcreteTypeBox.SelectedIndex
            .PileType = Me.PileTypeBox.Text
            .PierConstruction = Me.PierConstructionBox.Text
            .HeadIn = Me.HeadInBox.Text
            .Diameter = Me.DiameterBox.Text
            .HoleDiameter = Me.HoleDiameterBox.Text
            .BaseLowH = Me.LayerHeightBox.Text
            .CutTopH = Me.CutTopHBox.Text
            .MainBarDouble = Me.MainBarDoubleBox.Text
            .MainBarDiameter = Me.MainBarDiameterBox.Text
            .MainBarCount = Me.MainBarCountBox.Text
            .MainBarLength = Me.MainBarLengthBox.Text
            .MainBarHookLength = Me.MainBarHookLengthBox.Text
            .SecondBarDiameter = Me.SecondBarDiameterBox.Text
            .SecondBarCount = Me.SecondBarCountBox.Text
            .SecondBarLength = Me.SecondBarLengthBox.Text
            .SecondBarHookLength = Me.SecondBarHookLengthBox.Text
            .SecondBarSite = Me.SecondBarSiteBox.Text
            .MainBarToPileTop = Me.MainBarToPileTopBox.Text
            .MainBarHeadAngle = Me.MainBarHeadAngleBox.Text
            .MainBarLowDX = Me.MainBarLowDxBox.Text
            .MainBarLowDY = Me.MainBarLowDyBox.Text
            .HoopDiameter = Me.HoopDiameterBox.Text
            .HoopSpace = Me.HoopSpaceBox.Text
            .HoopToPileTop = Me.HoopToPileTopBox.Text
            .HoopHeadLength = Me.HoopHeadLengthBox.Text
            .ScrewBarDiameter = Me.ScrewBarDiameterBox.Text
            .ScrewBarSpace = Me.ScrewBarSpaceBox.Text
            .ScrewBarDenseRange = Me.ScrewBarDenseRangeBox.Text
            .ScrewBarDenseSpace = Me.ScrewBarDenseSpaceBox.Text
            .NetCoverSet = Me.NetCoverSetBox.Text
            .UltrasonicPipeType = Me.UltrasonicPipeTypeBox.SelectedIndex
            .UltrasonicPipeDiameter = Me.UltrasonicPipeDiameterBox.Text
            .UltrasonicPipeThickness = Me.UltrasonicPipeThicknessBox.Text
            ' If NetCoverSet holds a string, VB's = also treats an empty string as Nothing, so a
            ' blank net-cover box is stored as the resource default.
            If .NetCoverSet = Nothing Then
                .NetCoverSet = My.Resources.str26
            End If
        End With
        ' Write still runs after skipped fields; the resume-next handler is switched off first so
        ' that an error it raises reaches the caller.
        On Error GoTo 0
        Dp.Write()
    End Sub
    ''' <summary>
    ''' Pipe type index 0 hides the pipe diameter and thickness boxes; any other index, including -1
    ''' for no selection, shows both.
    ''' </summary>
    Private Sub UltrasonicPipeTypeBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltrasonicPipeTypeBox.SelectedIndexChanged
        UltrasonicPipeDiameterBox.Visible = True
        UltrasonicPipeThicknessBox.Visible = True
        If UltrasonicPipeTypeBox.SelectedIndex = 0 Then
            UltrasonicPipeDiameterBox.Visible = False
            UltrasonicPipeThicknessBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Saves into a new DataPile built from DataM without calling Input, so every stored field is
    ''' taken from the form.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim BadBox As Control = FindBadNumberBox()
        If BadBox IsNot Nothing Then
            MessageBox.Show("数值格式不正确")
            BadBox.Focus()
            Exit Sub
        End If
        Dim NewDp As DataIO.DataPile = New DataIO.DataPile(DataM)
        Try
            FormToData(NewDp)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function FindBadNumberBox() As Control
        For Each Box As Control In New Control() {HeadInBox, DiameterBox, HoleDiameterBox, CutTopHBox, _
                MainBarDiameterBox, MainBarCountBox, MainBarLengthBox, MainBarHookLengthBox, _
                SecondBarDiameterBox, SecondBarCountBox, SecondBarLengthBox, SecondBarHookLengthBox, _
                MainBarToPileTopBox, MainBarHeadAngleBox, MainBarLowDxBox, MainBarLowDyBox, _
                HoopDiameterBox, HoopSpaceBox, HoopToPileTopBox, HoopHeadLengthBox, _
                ScrewBarDiameterBox, ScrewBarSpaceBox, ScrewBarDenseRangeBox, ScrewBarDenseSpaceBox, _
                UltrasonicPipeDiameterBox, UltrasonicPipeThicknessBox}
            If Box.Text.Trim() <> "" AndAlso Not IsNumeric(Box.Text) Then Return Box
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Closing does not save; edits reach DataM only through SaveButton.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the form with a standard set of values held in a DataPile that is never written, so
    ''' nothing is stored until Save is pressed.
    ''' </summary>
    Private Sub FillDefaultsButton_Click(sender As Object, e As EventArgs) Handles FillDefaultsButton.Click
        Dim Dp As DataPile = New DataPile(DataM)
        With Dp
            .PileType = My.Resources.str40
            .PierConstruction = My.Resources.str42
            ' Used as ConcreteTypeBox.SelectedIndex, so 1 selects the second grade in the list.
            .Concrete = 1
            .HeadIn = 0.2
            .Diameter = 1.2
            ' Reads back the Diameter set just above, so it must stay after that line and always
            ' comes out 0.1 larger than the stored diameter.
            .HoleDiameter = .Diameter + 0.1
            .BaseLowH = 0.2
            .CutTopH = 0.5
            .MainBarDouble = 1
            .MainBarDiameter = 25
            .MainBarCount = 32
            .MainBarLength = 18
            .MainBarHookLength = -1
            .SecondBarDiameter = 0
            .SecondBarCount = 0
            .SecondBarLength = 0
            .SecondBarHookLength = 0
            .SecondBarSite = 0
            .MainBarToPileTop = 1.2
            .MainBarHeadAngle = 15
            .MainBarLowDX = 0.2
            .MainBarLowDY = 0.2
            .HoopDiameter = 22
            .HoopSpace = 2
            .HoopToPileTop = 1
            .HoopHeadLength = 0.2
            .ScrewBarDiameter = 10
            .ScrewBarSpace = 0.2
            .ScrewBarDenseRange = 1
            .ScrewBarDenseSpace = 0.1
            .NetCoverSet = My.Resources.str43
            ' Index 2 selects the third pipe type, which is not 0, so the pipe diameter of 100 and
            ' thickness of 5 stay visible.
            .UltrasonicPipeType = 2
            .UltrasonicPipeDiameter = 100
            .UltrasonicPipeThickness = 5
            If .NetCoverSet = Nothing Then
                .NetCoverSet = My.Resources.str44
            End If
        End With
        ' Goes through the same resume-next copy as loading, so a value a control cannot take is
        ' skipped and the rest still appear.
        DataToForm(Dp)
    End Sub
End Class
