''' <summary>
''' Embeds itself in the given panel as a borderless child form, fills a grade list when it loads,
''' and shows read-only values for the chosen grade. On load, StartForm relabels rows for railway
''' mode and lists C20–C60 for railway or C20–C70 otherwise, then preselects C30. Each selection
''' change runs ShowData, which looks up the grade's values through SystemData.Properties. The
''' railway flag set in the constructor drives both steps.
''' </summary>
Public Class 混凝土材料
    Dim RailWay As Boolean
    Dim User As String
    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        User = UserID
        ' Must be set before Show below, because showing the form can raise Load, and StartForm
        ' reads this flag.
        Me.RailWay = RailWay
        TopLevel = False
        TopMost = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Show()
    End Sub
    ''' <summary>
    ''' Returns whatever text the combo holds, including typed text that is not in the list;
    ''' ShowData passes it straight to the lookup.
    ''' </summary>
    ReadOnly Property MatID As String
        Get
            Return ComboBoxC1.Text
        End Get
    End Property
    Private Sub ConcreteMat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StartForm()
    End Sub
    Private Sub ComboBoxC1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxC1.SelectedIndexChanged
        ShowData()
    End Sub
    Public Overridable Sub StartForm()
        If RailWay Then
            Me.LabelB1.Text = "材料编号："
            Me.LabelB2.Text = "弹性模量E："
            Me.LabelB3.Text = "弯曲剪切模量G："
            Me.LabelB4.Text = "Alfa_Tmp:"
        End If
        Me.ComboBoxC1.Items.Clear()
        If RailWay Then
            Me.ComboBoxC1.Items.Add("C20")
            Me.ComboBoxC1.Items.Add("C25")
            Me.ComboBoxC1.Items.Add("C30")
            Me.ComboBoxC1.Items.Add("C35")
            Me.ComboBoxC1.Items.Add("C40")
            Me.ComboBoxC1.Items.Add("C45")
            Me.ComboBoxC1.Items.Add("C50")
            Me.ComboBoxC1.Items.Add("C55")
            Me.ComboBoxC1.Items.Add("C60")
        Else
            Me.ComboBoxC1.Items.Add("C20")
            Me.ComboBoxC1.Items.Add("C25")
            Me.ComboBoxC1.Items.Add("C30")
            Me.ComboBoxC1.Items.Add("C35")
            Me.ComboBoxC1.Items.Add("C40")
            Me.ComboBoxC1.Items.Add("C45")
            Me.ComboBoxC1.Items.Add("C50")
            Me.ComboBoxC1.Items.Add("C55")
            Me.ComboBoxC1.Items.Add("C60")
            Me.ComboBoxC1.Items.Add("C65")
            Me.ComboBoxC1.Items.Add("C70")
        End If
        ' Assigning text that matches an item selects that item, which raises SelectedIndexChanged
        ' and so fills the values.
        Me.ComboBoxC1.Text = "C30"
    End Sub

    Public Overridable Sub ShowData()
        Dim Mat As New SystemData.Properties(SystemData.MaterialType.混凝土, MatID, RailWay)
        With Mat
            Me.ComboBoxC1.Text = .MatID
            Me.TextBoxEc.Text = .E
            Me.TextBoxGc.Text = .G
            Me.TextBoxGama.Text = .Gama
            Me.TextBoxPosong.Text = .PoSong
            Me.TextBoxAlf.Text = .Alf
            Me.TextBoxT1.Text = .fck_fc
            Me.TextBoxT2.Text = .ftk_fct
            ' In railway mode both of the last rows show .na; otherwise TextBoxT4 repeats ftk_fct,
            ' the same value as TextBoxT2.
            If RailWay Then
                Me.TextBoxT3.Text = .na
                Me.TextBoxT4.Text = .na
            Else
                Me.TextBoxT3.Text = .fcd_fs
                Me.TextBoxT4.Text = .ftk_fct
            End If
        End With

    End Sub
    Private Sub Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
