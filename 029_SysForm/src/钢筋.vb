Imports SystemData
Imports FormSet


''' <summary>
''' Settings page meant to be hosted inside a caller-supplied panel; it stays blank until the user
''' picks a grade, which then fills the read-only value boxes.
''' </summary>
Public Class 钢筋
    Private m_UserId As String
    Private RailwayDesign As Boolean
    Public Sub New(UserID As String, RailWay As Boolean, FormPanel As Panel)
        MyBase.New()
        ' Controls must exist before the constructor configures anything or Load runs StartForm.
        Me.InitializeComponent()
        m_UserId = UserID
        RailwayDesign = RailWay
        '重载FORM必加内容!!
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    Public ReadOnly Property MatID() As String
        Get
            ' Before any pick, this returns the placeholder text set in StartForm, not a grade.
            Return ComboBoxC1.Text
        End Get
    End Property
    Private Sub CustomerInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StartForm()
    End Sub

    Private Sub ComboBoxC1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxC1.SelectedIndexChanged
        Me.ShowData()
    End Sub
    '以下内容是添加的!!
    Public Overridable Sub StartForm()
        If RailwayDesign = True Then
            Label8.Text = "抗拉强度设计值fsd(MPa)" '铁路规范
            Label9.Text = "抗压强度设计值fsd'(MPa)" '铁路规范
        End If
        ComboBoxC1.Items.Clear()
        ComboBoxC1.Items.Add("HPB300")
        ComboBoxC1.Items.Add("HRB335/HRBF335")
        ' The placeholder matches no item, so SelectedIndex stays at -1 and ShowData runs only
        ' after a real selection.
        ComboBoxC1.Text = "材料编号"
    End Sub

    Public Overridable Sub ShowData()

        ' A new Reinforce is built on each pick from the railway flag and grade text.
        Dim P As New Reinforce(RailwayDesign, MatID)
        With P
            TextBoxEc.Text = .Es
            TextBoxGc.Text = .G
            TextBoxGama.Text = .Gama
            TextBoxPosong.Text = .PoSong
            TextBoxAlf.Text = .Alf
            TextBoxT1.Text = .fsk
            TextBoxT2.Text = .fsd
            TextBoxT3.Text = .fsd_
        End With
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class
