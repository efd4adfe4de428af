Imports SystemData
''' <summary>
''' Form keeping eight colour swatch panels and a set of combo and text boxes. Load fills the
''' drop-down lists, then GetSystemColor reads the stored values into the controls through SetDWG.
''' Save reads the controls back into a string array and hands it to SetDWG.Write.
''' </summary>
Public Class 系统变量设置
    ''' <summary>
    ''' Scratch colour triple shared by Save, which fills it for each swatch before asking for an
    ''' index, and ColorPanel_Click, which receives into it the triple for a looked-up index.
    ''' </summary>
    Dim RGB As RGBData
    Dim Index As Integer
    ''' <summary>
    ''' Converter used both ways: GetColorIndex turns an RGB triple or a Color into an index, and
    ''' GetColorRGB turns an index back into a triple.
    ''' </summary>
    Dim FlagColor As New SystemData.ColorIndex
    ''' <summary>
    ''' Slot order here (wide, thin, center, dashed, dim, text, thinnest, hatch) fixes which colour
    ''' index Save writes to PutDim 0 to 7, so reordering it changes which stored colour each swatch
    ''' gets.
    ''' </summary>
    Public ColorBox() As Panel
    ''' <summary>
    ''' Filled by Save in ColorBox order, one colour index per swatch.
    ''' </summary>
    Public ColorIndex() As Integer
    Dim frmColorPan As New ColorPan
    ''' <summary>
    ''' Passed to both SetDWG instances, so loading and saving use the same file name.
    ''' </summary>
    Dim sFileName As String
    Dim bGetFileName As Boolean
    Public Property ButtonIndex() As Short

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        InitializeComponent()
        sFileName = UserID
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    Private Sub 系统变量设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileCount As Integer
        Dim FaiHeightList() As String
        Dim i As Integer
        ' ReDim with upper bound 7 gives eight slots, 0 to 7, one per swatch panel.
        ReDim ColorBox(7)
        ReDim ColorIndex(7)
        ColorBox(0) = WideLineColor
        ColorBox(1) = ThinLineColor
        ColorBox(2) = CenterLineColor
        ColorBox(3) = DashedLineColor
        ColorBox(4) = DimColor
        ColorBox(5) = TextColor
        ColorBox(6) = ThinestLineColor
        ColorBox(7) = HatchColor
        Dim Box As New TextBox
        Dim Box255 As New TextBox
        Dim Box0 As New TextBox
        Dim Box51 As New TextBox
        Dim Box102 As New TextBox
        Dim Box153 As New TextBox
        Dim Box204 As New TextBox
        Box255.Height = 5
        Box255.Width = 5
        Box255.Visible = True
        Box.Text = "0"
        Box255.Text = "1"
        Box0.Text = "2"
        Box51.Text = "3"
        Box102.Text = "4"
        Box153.Text = "5"
        Box204.Text = "6"
        Box.BackColor = Color.White
        Box255.BackColor = Color.Red
        Box0.BackColor = Color.Green
        Box51.BackColor = Color.Blue
        Box102.BackColor = Color.Yellow
        Box153.BackColor = Color.Cyan
        Box204.BackColor = Color.Magenta
        Me.ColorDialog1.SolidColorOnly = True
        DimExtend.Items.Clear()
        DimExtend.Items.Add("Standard")
        DimExtend.Items.Add("CAPITALS")
        DimExtend.Items.Add("CECP")
        DimExtend.Items.Add("CHINESEC")
        DimExtend.Items.Add("GB12")
        DimExtend.Items.Add("GBTEXTC")
        DimExtend.Items.Add("GBTEXT")
        DimExtend.Items.Add("GBE")
        DimExtend.Items.Add("Gothice")
        DimOffset.Items.Clear()
        DimOffset.Items.Add("Standard")
        DimOffset.Items.Add("gbcbig")
        DimOffset.Items.Add("gbenor")
        DimOffset.Items.Add("gbeitc")
        DimOffset.Items.Add("gbenob")
        DimOffset.Items.Add("gbeitt")
        DimOffset.Items.Add("ghoefil")
        DimOffset.Items.Add("gbbig")
        DimOffset.Items.Add("gbitalic")
        ArrowStyle.Items.Clear()
        ArrowStyle.Items.Add("实心闭合")
        ArrowStyle.Items.Add("空心闭合")
        ArrowStyle.Items.Add("斜线")
        ArrowStyle.Items.Add("建筑标记")
        ArrowStyle.Items.Add("小圆点")
        ArrowStyle.Items.Add("小积分")
        ArrowStyle.Items.Add("实心小黑点")
        ArrowStyle.Items.Add("空心小黑点")
        ArrowStyle.Items.Add("空心基于标记")
        ArrowStyle.Items.Add("基于标记")
        ArrowSize.Items.Add("False")
        ArrowSize.Items.Add("True")
        ArrowSize.Items.Add("False")
        ArrowSize.Items.Add("False")
        TextWidth.Items.Add("Standard")
        TextWidth.Items.Add("gbcbig")
        TextWidth.Items.Add("gbenor")
        TextWidth.Items.Add("gbeitc")
        TextWidth.Items.Add("gbenob")
        TextWidth.Items.Add("gbeitt")
        HZTextHeight.Items.Clear()
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        HZTextHeight.Items.Add("")
        TitleHeight.Items.Clear()
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        TitleHeight.Items.Add("")
        AngleUnit.Items.Clear()
        AngleUnit.Items.Add("度/分/秒")
        AngleUnit.Items.Add("度")
        AngleUnit.Items.Add("百分度")
        AngleUnit.Items.Add("弧度")
        AngleUnit.Items.Add("")
        ' With FileCount at its default of 0 the loop below makes no passes, so HZStyle ends up
        ' with only the leading blank item.
        FaiHeightList = Nothing
        HZStyle.Items.Add("")
        For i = 1 To FileCount
            If (FaiHeightList(i) Is Nothing) = False Then
                HZStyle.Items.Add(FaiHeightList(i))
            End If
        Next
        ' Must run after the lists are filled, because the angle unit is shown by picking from
        ' AngleUnit.Items by index.
        GetSystemColor()
    End Sub

    Private Sub GetSystemColor()
        ' Input loads the stored values before the With block copies them into the controls.
        Dim [GET] As New SetDWG(sFileName)
        [GET].Input()
        With [GET]
            WideLineColor.BackColor = .WideLineColor
            ThinLineColor.BackColor = .ThinLineColor
            CenterLineColor.BackColor = .CenterLineColor
            DashedLineColor.BackColor = .DashedLineColor
            DimColor.BackColor = .DimColor
            TextColor.BackColor = .TextColor
            ThinestLineColor.BackColor = .ThinestColor
            HatchColor.BackColor = .HatchColor

            ArrowStyle.Text = .ArrowType
            ArrowSize.Text = .ArrowSize
            SymbolHeight.Text = .DimTextH
            TextWidth.Text = .TextWidth
            FontStyle.Text = .FontFile
            HZStyle.Text = .BigFontFile
            DimExtend.Text = .DimExtend
            DimOffset.Text = .DimOffset
            HZTextHeight.Text = .HZHeight
            ' The stored angle unit is an index into the five items added in Load, e.g. 1 shows
            ' "度"; an index outside 0 to 4 makes the Items indexer throw
            ' ArgumentOutOfRangeException.
            AngleUnit.Text = AngleUnit.Items(.AngleUnit)
            FaiHeight.Text = .FaiHeight
            TitleHeight.Text = .TitleHeight
            TextBoxExtendOut.Text = .DimLineOutExtend
            TextBoxTextGap.Text = .DimTextGap
        End With
        ' Each panel's ForeColor is set to match its BackColor.
        WideLineColor.ForeColor = WideLineColor.BackColor
        ThinLineColor.ForeColor = ThinLineColor.BackColor
        CenterLineColor.ForeColor = CenterLineColor.BackColor
        DashedLineColor.ForeColor = DashedLineColor.BackColor
        DimColor.ForeColor = DimColor.BackColor
        TextColor.ForeColor = TextColor.BackColor
        ThinestLineColor.ForeColor = ThinestLineColor.BackColor
        HatchColor.ForeColor = HatchColor.BackColor
    End Sub
    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Save()
    End Sub
    Private Sub Save()
        Dim i As Integer
        Dim AngleUnit As AngleUnitEnum
        ' Array has slots 0 to 41, but only 0 to 21 are filled below; the rest stay Nothing when
        ' passed to Write.
        Dim PutDim(41) As String
        ' Any failing statement jumps to SaveError, so Write is not reached if a conversion
        ' earlier in the method fails.
        On Error GoTo SaveError
        ' Blank arrow style, arrow size and text width are replaced with defaults in the controls
        ' themselves, so the defaults are both shown and saved.
        If Me.ArrowStyle.Text = "" Then Me.ArrowStyle.Text = "实心闭合"
        If Me.ArrowSize.Text = "" Then Me.ArrowSize.Text = "1"
        If Me.TextWidth.Text = "" Then Me.TextWidth.Text = "1"
        If Me.FontStyle.Text = "" Then Me.FontStyle.Text = ""
        If Me.HZStyle.Text = "" Then Me.HZStyle.Text = ""

        ' Each swatch colour is split into R, G and B in the shared RGB, then turned into an
        ' index. For example, ColorBox(3) is DashedLineColor, so its index ends up in PutDim(3).
        For i = 0 To 7
            RGB.R = ColorBox(i).BackColor.R
            RGB.G = ColorBox(i).BackColor.G
            RGB.B = ColorBox(i).BackColor.B
            ColorIndex(i) = FlagColor.GetColorIndex(RGB)
        Next ' 按照颜色框顺序获取颜色索引

        ' SelectedIndex is -1 when nothing is selected; GetSystemColor later reads the saved value
        ' back as an index into AngleUnit.Items.
        If Me.AngleUnit.SelectedIndex < 0 Then Me.AngleUnit.SelectedIndex = 0
        AngleUnit = CType(Me.AngleUnit.SelectedIndex, AngleUnitEnum)
        PutDim(0) = CStr(ColorIndex(0))
        PutDim(1) = CStr(ColorIndex(1))
        PutDim(2) = CStr(ColorIndex(2))
        PutDim(3) = CStr(ColorIndex(3))
        PutDim(4) = CStr(ColorIndex(4))
        PutDim(5) = CStr(ColorIndex(5))
        PutDim(6) = CStr(ColorIndex(6))
        PutDim(7) = CStr(ColorIndex(7))
        ' Slots 8 to 21 hold the remaining control texts in a fixed order that the reader of the
        ' file must share.
        PutDim(8) = CStr(ArrowStyle.Text)
        PutDim(9) = CStr(ArrowSize.Text)
        PutDim(10) = CStr(DimExtend.Text)
        PutDim(11) = CStr(DimOffset.Text)
        PutDim(12) = CStr(AngleUnit)
        PutDim(13) = CStr(TextWidth.Text)
        PutDim(14) = CStr(SymbolHeight.Text)
        PutDim(15) = CStr(HZTextHeight.Text)
        PutDim(16) = CStr(FontStyle.Text)
        PutDim(17) = CStr(HZStyle.Text)
        PutDim(18) = CStr(FaiHeight.Text)
        PutDim(19) = CStr(TitleHeight.Text)
        PutDim(20) = CStr(TextBoxExtendOut.Text)
        PutDim(21) = CStr(TextBoxTextGap.Text)
        ' A fresh SetDWG on the same sFileName receives the whole array in a single call.
        Dim Arg As New SetDWG(sFileName)
        Arg.Write(PutDim)
        Exit Sub
SaveError:
        MsgBox(Err.Description)


    End Sub

    ''' <summary>
    ''' One handler serves all eight swatches: the clicked panel becomes frmColorPan.ClickPanel, the
    ''' picker is shown, and then the panel's current colour is displayed in it.
    ''' </summary>
    Private Sub PictureBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WideLineColor.Click, CenterLineColor.Click, ThinLineColor.Click, ThinestLineColor.Click, DashedLineColor.Click, DimColor.Click, TextColor.Click, HatchColor.Click
        frmColorPan.ClickPanel = sender
        frmColorPan.Visible = True
        ' sender is typed Object, so BackColor is resolved by late binding at run time.
        ColorPanel_Click(sender.BackColor)
    End Sub

    ''' <summary>
    ''' Shows the colour in the picker preview and looks up its index. The RGB label then shows the
    ''' triple that GetColorRGB returns for that index, not the components of the Color argument.
    ''' </summary>
    Private Sub ColorPanel_Click(ByVal Color As Color)
        ' This local Double hides the ColorIndex field array, so the field is not touched here.
        Dim ColorIndex As Double
        frmColorPan.PictureBox.BackColor = Color
        ColorIndex = FlagColor.GetColorIndex(Color)
        RGB = FlagColor.GetColorRGB(ColorIndex)
        frmColorPan.IndexLabel.Text = "索引号： " & CStr(ColorIndex)
        frmColorPan.RGBLabel.Text = "RGB:" & RGB.R & "," & RGB.G & "," & RGB.B '翻译颜色索引提示

    End Sub

End Class
