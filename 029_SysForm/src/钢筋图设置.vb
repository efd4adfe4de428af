''' <summary>
''' Settings page that fills its drop-downs with fixed choice lists, loads one user's stored drawing
''' options into the controls and writes them back on save. The constructor embeds the form as a
''' borderless child of a host panel and shows it, which raises Load. Load builds every item list
''' first and only then calls GetFromDB, because indexes can be applied only once the items exist.
''' strUserID, set in the constructor, keys both the read in GetFromDB and the write in SaveToDB.
''' Each drop-down is stored either as its display text or as its item index, so the list contents
''' and their order are the stored format.
''' </summary>
Public Class 钢筋图设置
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' User key passed to SystemData.SetBar on every load and save; it is set once, in the
    ''' constructor.
    ''' </summary>
    Dim strUserID As String
    Dim systemSet As Boolean

    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        MyBase.New()

        InitializeComponent()

        strUserID = UserID
        systemSet = RailWay
        ' A top-level form cannot be added to another control's Controls collection, so it must
        ' stop being top-level before the Add below.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        ' An embedded form stays hidden until it is shown; showing it here raises Load, which
        ' fills the lists and reads the settings.
        Me.Show()
    End Sub


    Private Sub 钢筋图设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '基本信息设定
        '梁、柱帽、柱全长方向保护层净长设定
        ComboBoxBeamNetCover.Items.Clear()
        ' The four cover lists are saved by their Text, so these strings are the stored values;
        ' rewording one means a previously saved value no longer matches an item.
        ComboBoxBeamNetCover.Items.Add("无交错")
        ComboBoxBeamNetCover.Items.Add("向左交错")
        ComboBoxBeamNetCover.Items.Add("向右交错")
        ComboBoxBeamNetCover.Items.Add("两侧放宽")
        ComboBoxBeamNetCover.Items.Add("两侧放宽(乘2)")
        '柱保护层净长设定
        ComboBoxPierNetCover.Items.Clear()
        ComboBoxPierNetCover.Items.Add("无交错")
        ComboBoxPierNetCover.Items.Add("向左交错")
        ComboBoxPierNetCover.Items.Add("向右交错")
        ComboBoxPierNetCover.Items.Add("两侧放宽")
        ComboBoxPierNetCover.Items.Add("两侧放宽(乘2)")
        '承台保护层净长设定
        ComboBoxBaseNetCover.Items.Clear()
        ComboBoxBaseNetCover.Items.Add("无交错")
        ComboBoxBaseNetCover.Items.Add("向左交错")
        ComboBoxBaseNetCover.Items.Add("向右交错")
        ComboBoxBaseNetCover.Items.Add("两侧放宽")
        ComboBoxBaseNetCover.Items.Add("两侧放宽(乘2)")
        '桩保护层净长设定
        ComboBoxPileNetCover.Items.Clear()
        ComboBoxPileNetCover.Items.Add("无交错")
        ComboBoxPileNetCover.Items.Add("向左交错")
        ComboBoxPileNetCover.Items.Add("向右交错")
        ComboBoxPileNetCover.Items.Add("两侧放宽")
        ComboBoxPileNetCover.Items.Add("两侧放宽(乘2)")
        ComboBoxPileNetCover.Items.Add("外侧交错-上下外放")
        ComboBoxPileNetCover.Items.Add("外侧交错-上放下缩")
        ComboBoxPileNetCover.Items.Add("外侧交错-上缩下放")
        '直选筋间距
        NetSpace.Items.Clear()
        ' NetSpace is also saved by text, so its wording is part of the stored value.
        NetSpace.Items.Add("取引出标注指定值")
        NetSpace.Items.Add("5或5的倍数")
        NetSpace.Items.Add("取指定数的倍数")
        NetSpace.Items.Add("10或10的倍数")
        NetSpace.Items.Add("25或25的倍数")
        NetSpace.Items.Add("25的倍数或半倍数")
        NetSpace.Items.Add("50或50的倍数")
        NetSpace.Items.Add("取75或75的倍数(三等分)")
        '主筋孔数限定
        BarSymbol.Items.Clear()
        BarSymbol.Items.Add("每边放")
        BarSymbol.Items.Add("每排放")
        '延长线对齐动作
        BarAlign.Items.Clear()
        ' From here on, lists are saved by SelectedIndex, so item order is the stored code. For
        ' BarAlign, index 2 means "最左、最右两钢筋外侧对齐"; inserting an entry above it would shift the
        ' meaning of every saved 2.
        BarAlign.Items.Add("无")
        BarAlign.Items.Add("除最左、最右两钢筋外中间所有钢筋对齐")
        BarAlign.Items.Add("最左、最右两钢筋外侧对齐")
        BarAlign.Items.Add("各排钢筋最外侧对齐")
        '重叠钢筋分离方法
        DrawingHook.Items.Clear()
        DrawingHook.Items.Add("附箭头引出线")
        DrawingHook.Items.Add("不带箭头的引出线")
        DrawingHook.Items.Add("钢筋附近无引出线")
        WebXBar.Items.Clear()
        WebXBar.Items.Add("不成对出图")
        WebXBar.Items.Add("成对出图")
        InWebXDivide.Items.Clear()
        InWebXDivide.Items.Add("全部弯曲筋出引出线")
        InWebXDivide.Items.Add("同上和下筋只出一个引出线")
        TopLowInWebXDivide.Items.Clear()
        TopLowInWebXDivide.Items.Add("上下设不出引出线")
        TopLowInWebXDivide.Items.Add("上下设定出引出线")
        GuideArrow.Items.Clear()
        GuideArrow.Items.Add("不带箭头")
        GuideArrow.Items.Add("完全引线")
        GuideArrow.Items.Add("算孔数的引线")
        GuideArrow.Items.Add("部分引线（两侧）")
        OverlapType.Items.Clear()
        OverlapType.Items.Add("与钢筋型式对应")
        OverlapType.Items.Add("标准(800mm时)")
        BarGuide.Items.Clear()
        BarGuide.Items.Add("与钢筋型式对应")
        BarGuide.Items.Add("全部钢筋出导出线")
        ComboBoxLeftArmBar.Items.Clear()
        ComboBoxLeftArmBar.Items.Add("直线型")
        ComboBoxLeftArmBar.Items.Add("折线型")
        ComboBoxLeftArmBar.Items.Add("弯角筋")
        ComboBoxRightArmBar.Items.Clear()
        ComboBoxRightArmBar.Items.Add("直线型")
        ComboBoxRightArmBar.Items.Add("折线型")
        ComboBoxRightArmBar.Items.Add("弯角筋")
        ' These three lists get index 0 before loading, so they keep showing their first entry if
        ' the stored index cannot be applied; the other index-saved lists stay at -1 with nothing
        ' selected.
        ComboBoxRightArmBar.SelectedIndex = 0
        ComboBoxDoubleHoop.Items.Clear()
        ComboBoxDoubleHoop.Items.Add("矩形箍筋")
        ComboBoxDoubleHoop.Items.Add("多边形箍筋")
        ComboBoxDoubleHoop.SelectedIndex = 0
        ComboBoxVerticalDoubleHoop.Items.Clear()
        ComboBoxVerticalDoubleHoop.Items.Add("按单个构件绘制")
        ComboBoxVerticalDoubleHoop.Items.Add("按总体绘制")
        ComboBoxVerticalDoubleHoop.SelectedIndex = 0
        ComboBoxDwgStyle.Items.Clear()
        ComboBoxDwgStyle.Items.Add("单列并排")
        ComboBoxDwgStyle.Items.Add("双列对齐")
        ComboBoxDwgStyle.Items.Add("双列交错")
        ' Must run after every list is filled, because setting SelectedIndex on an empty list
        ' raises an out-of-range error.
        GetFromDB()
    End Sub


    Private Sub GetFromDB()
        ' In the designer there is no user whose settings could be read, so loading is skipped.
        If Me.DesignMode Then Return
        ' A failing assignment below is skipped and the next one still runs. For example, a stored
        ' DrawingHook of 5 against its three entries raises an out-of-range error, DrawingHook
        ' stays at -1, and later fields still load.
        On Error Resume Next
        Dim UserSet As New SystemData.SetBar(strUserID)
        UserSet.Input()
        With UserSet
            ' With the default DropDown style, text that matches an item selects it, and unmatched
            ' text is shown as typed.
            ComboBoxBeamNetCover.Text = .BeamNetCover
            ComboBoxPierNetCover.Text = .PierNetCover
            ComboBoxBaseNetCover.Text = .BaseNetCover
            ComboBoxPileNetCover.Text = .PileNetCover
            NetSpace.Text = .NetSpace
            BarSymbol.SelectedIndex = .IndexStyle
            BarAlign.SelectedIndex = .XBarAlign
            OverlapType.SelectedIndex = .OverlapType
            GuideArrow.SelectedIndex = .GuideArrow
            BarGuide.SelectedIndex = .BarGuide
            DrawingHook.SelectedIndex = .DrawingHook
            WebXBar.SelectedIndex = .WebXBarStyle
            InWebXDivide.SelectedIndex = .InWebXBarDivide
            TopLowInWebXDivide.SelectedIndex = .TopLowInWebXbarDivide
            TextBoxD1.Text = .SampleMaxLength
            TextBoxD2.Text = .SampleMinLength
            TextBoxD3.Text = .SampleHGap
            TextBoxD4.Text = .SampleVGap
            TextBoxDL.Text = .ExtendLengthDx
            TextBoxD6.Text = .ExtendLengthX
            zBarAtGrid.Checked = .ZBarAtGrid
            WebBarAtGrid.Checked = .WebBarAtGrid
            ComboBoxLeftArmBar.SelectedIndex = .LeftArmCornerType
            ComboBoxRightArmBar.SelectedIndex = .RightArmCornerType
            ComboBoxDoubleHoop.SelectedIndex = .DoubleHoopStyle
            ComboBoxVerticalDoubleHoop.SelectedIndex = .VerticalDoubleHoopDwg
            ComboBoxDwgStyle.SelectedIndex = .DrawingStyle
            CheckBoxDwgOverlap.Checked = .DwgOverlap
        End With
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        SaveToDB()
    End Sub

    Private Sub SaveToDB()
        ' A fresh SetBar keyed by the same user; every field that GetFromDB reads is assigned here
        ' before Write.
        Dim UserSet As New SystemData.SetBar(strUserID)

        With UserSet
            .BeamNetCover = ComboBoxBeamNetCover.Text
            .PierNetCover = ComboBoxPierNetCover.Text
            .BaseNetCover = ComboBoxBaseNetCover.Text
            .PileNetCover = ComboBoxPileNetCover.Text
            .NetSpace = NetSpace.Text
            ' A list with no selection returns -1, and that -1 is what gets stored.
            .IndexStyle = BarSymbol.SelectedIndex
            .XBarAlign = BarAlign.SelectedIndex
            .OverlapType = OverlapType.SelectedIndex
            ' AutoSpace is always written as True; no control on this page sets it.
            .AutoSpace = True
            .GuideArrow = GuideArrow.SelectedIndex
            .BarGuide = BarGuide.SelectedIndex
            .DrawingHook = DrawingHook.SelectedIndex
            .WebXBarStyle = WebXBar.SelectedIndex
            .InWebXBarDivide = InWebXDivide.SelectedIndex
            .TopLowInWebXbarDivide = TopLowInWebXDivide.SelectedIndex
            ' Sample sizes and extension lengths are passed on as the raw typed text, with no
            ' parsing on this page.
            .SampleMaxLength = TextBoxD1.Text
            .SampleMinLength = TextBoxD2.Text
            .SampleHGap = TextBoxD3.Text
            .SampleVGap = TextBoxD4.Text
            .ExtendLengthDx = TextBoxDL.Text
            .ExtendLengthX = TextBoxD6.Text
            .ZBarAtGrid = zBarAtGrid.Checked
            .WebBarAtGrid = WebBarAtGrid.Checked
            .LeftArmCornerType = ComboBoxLeftArmBar.SelectedIndex
            .RightArmCornerType = ComboBoxRightArmBar.SelectedIndex
            .DoubleHoopStyle = ComboBoxDoubleHoop.SelectedIndex
            .VerticalDoubleHoopDwg = ComboBoxVerticalDoubleHoop.SelectedIndex
            .DrawingStyle = ComboBoxDwgStyle.SelectedIndex
            .DwgOverlap = CheckBoxDwgOverlap.Checked
        End With

        UserSet.Write()

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' Closing writes nothing, so edits are kept only if Save was pressed first.
        Me.Close()
    End Sub
End Class
