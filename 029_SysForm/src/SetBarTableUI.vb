Imports SystemData

Partial Public Class 钢筋表设置

    ''' <summary>
    ''' User key handed to SetBarTable both when reading and when writing, so each user loads and
    ''' saves their own settings.
    ''' </summary>
    Private lsUserID As String
    Dim mRailWay As Boolean
    ''' <summary>
    ''' Embeds the form as a borderless child inside FormPanel and shows it at once, so Load and
    ''' therefore ReadParas run before the constructor returns.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        MyBase.New()

        '此调用是 Windows 窗体设计器所必需的。
        Me.InitializeComponent()
        Me.lsUserID = UserID
        Me.mRailWay = RailWay
        ' TopLevel must be False before the form is added to FormPanel.Controls, because WinForms
        ' refuses to add a top-level form to another control's collection.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    '窗体载入
    Private Sub 钢筋表设置_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Item order is part of the saved data: SelectedIndex is stored as BarOrder, so 0, 1 and 2
        ' mean ascending, descending and keep order, and reordering these lines would change the
        ' meaning of saved values.
        ComboOrder.Items.Clear()
        ComboOrder.Items.Add("号数由小到大")
        ComboOrder.Items.Add("号数由大到小")
        ComboOrder.Items.Add("保持原序")
        ' ConcreteAmount is likewise stored as an index into these three items, in this order.
        ComboBoxC.Items.Clear()
        ComboBoxC.Items.Add("按设计砼数量计")
        ComboBoxC.Items.Add("按各工程结构砼数量计")
        ComboBoxC.Items.Add("按各工程结构砼与现浇支撑梁和横隔板数量之和计")
        CheckBox1.BringToFront()
        ReadParas()
    End Sub

    '读取保存的钢筋表设置
    Private Sub ReadParas()
        Dim pBarTable As New SetBarTable(lsUserID)
        pBarTable.Input()
        Me.TextBoxT1.Text = pBarTable.IndexWidth
        Me.TextBoxT2.Text = pBarTable.SampleWidth
        Me.TextBoxT3.Text = pBarTable.DiamWidth
        Me.TextBoxT4.Text = pBarTable.OneLengthWidth
        Me.TextBoxT5.Text = pBarTable.CountWidth
        Me.TextBoxT6.Text = pBarTable.SumLengthWidth
        Me.TextBoxT7.Text = pBarTable.PerWeightWidth
        Me.TextBoxT8.Text = pBarTable.SumWeightWidth
        Me.TextBoxT9.Text = pBarTable.TotleAmountWidth
        Me.TextBoxT10.Text = pBarTable.RemarksWidth
        Me.TextBoxT11.Text = pBarTable.TableWidth
        Me.TextBoxT12.Text = pBarTable.RowHeight
        Me.TextBoxT13.Text = pBarTable.SampleHeight
        Me.TextBoxT14.Text = pBarTable.TableTextH
        ' The saved index must be between -1 and 2 here, since any other value makes SelectedIndex
        ' throw.
        Me.ComboOrder.SelectedIndex = pBarTable.BarOrder
        Me.CheckBox1.Checked = pBarTable.WeightForDiameter
        Me.TextBoxAdd.Text = pBarTable.AddPercent
        Me.ComboBoxC.SelectedIndex = pBarTable.ConcreteAmount

        ' The ten column-width boxes share one handler that recomputes the total; row height,
        ' sample height and text height are not part of the sum and get no handler.
        AddHandler Me.TextBoxT1.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT2.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT3.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT4.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT5.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT6.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT7.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT8.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT9.LostFocus, AddressOf TextBoxT1_LostFocus
        AddHandler Me.TextBoxT10.LostFocus, AddressOf TextBoxT1_LostFocus
        ' Replaces the stored TableWidth with a fresh sum, so the total shown always matches the
        ' width boxes just loaded.
        Me.TextBoxT11.Text = Me.GetSumWidth()
    End Sub
    Public ReadOnly Property SumWidth() As Double
        Get
            Return GetSumWidth()
        End Get
    End Property
    ''' <summary>
    ''' Under On Error Resume Next, a box whose text cannot convert skips its assignment and counts
    ''' as 0, so widths "8", "30" and "abc" with the rest empty add up to 38.
    ''' </summary>
    Public Function GetSumWidth() As Double
        On Error Resume Next
        Dim T1 As Double = Me.TextBoxT1.Text
        Dim T2 As Double = Me.TextBoxT2.Text
        Dim T3 As Double = Me.TextBoxT3.Text
        Dim T4 As Double = Me.TextBoxT4.Text
        Dim T5 As Double = Me.TextBoxT5.Text
        Dim T6 As Double = Me.TextBoxT6.Text
        Dim T7 As Double = Me.TextBoxT7.Text
        Dim T8 As Double = Me.TextBoxT8.Text
        Dim T9 As Double = Me.TextBoxT9.Text
        Dim T10 As Double = Me.TextBoxT10.Text

        Return T1 + T2 + T3 + T4 + T5 + T6 + T7 + T8 + T9 + T10
    End Function


    ''' <summary>
    ''' TextBoxT2 raises this handler as well as the shared one, which leaves TextBoxT2 to this
    ''' handler; a zero or empty sample width shows a warning, otherwise the last line sets
    ''' TextBoxT11 to the sum.
    ''' </summary>
    Private Sub TextBoxChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxT2.LostFocus
        On Error Resume Next
        If TextBoxT2.Text = 0 Or TextBoxT2.Text = "" Then
            TextBoxT11.Text = "样本不允许为零"
            Exit Sub
        Else
            Dim T10 As Double = Me.TextBoxT10.Text
            If T10 < 10 Then T10 = 10
            Me.TextBoxT11.Text = T10
        End If
        Me.TextBoxT11.Text = Me.GetSumWidth()
    End Sub

    ''' <summary>
    ''' Builds a new SetBarTable for this user, copies every control into it and writes it; under On
    ''' Error Resume Next, a value that fails to convert is skipped, and if any value failed the
    ''' user is warned and nothing is written.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSave.Click
        On Error Resume Next
        Dim pBarTable As New SetBarTable(lsUserID)
        pBarTable.IndexWidth = Me.TextBoxT1.Text
        pBarTable.SampleWidth = Me.TextBoxT2.Text
        pBarTable.DiamWidth = Me.TextBoxT3.Text
        pBarTable.OneLengthWidth = Me.TextBoxT4.Text
        pBarTable.CountWidth = Me.TextBoxT5.Text
        pBarTable.SumLengthWidth = Me.TextBoxT6.Text
        pBarTable.PerWeightWidth = Me.TextBoxT7.Text
        pBarTable.SumWeightWidth = Me.TextBoxT8.Text
        pBarTable.TotleAmountWidth = Me.TextBoxT9.Text
        pBarTable.RemarksWidth = Me.TextBoxT10.Text
        ' The saved table width is whatever total TextBoxT11 holds, which was last recomputed when
        ' a width box lost focus.
        pBarTable.TableWidth = Me.TextBoxT11.Text
        pBarTable.RowHeight = Me.TextBoxT12.Text
        pBarTable.SampleHeight = Me.TextBoxT13.Text
        pBarTable.TableTextH = Me.TextBoxT14.Text
        pBarTable.BarOrder = Me.ComboOrder.SelectedIndex
        pBarTable.WeightForDiameter = Me.CheckBox1.Checked
        pBarTable.AddPercent = Me.TextBoxAdd.Text
        pBarTable.ConcreteAmount = Me.ComboBoxC.SelectedIndex
        If Err.Number <> 0 Then
            MsgBox("输入的数值无效，设置未保存")
            Exit Sub
        End If
        pBarTable.Write()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub TextBoxT1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TextBoxChanged already handles TextBoxT2.
        If sender Is Me.TextBoxT2 Then Exit Sub
        Me.TextBoxT11.Text = Me.GetSumWidth()
    End Sub

End Class
