''' <summary>
''' Embeds itself in the given panel and lists, read-only, the built-in bearing sizes of
''' SystemData.Support for the SupportType chosen in the combo: highway types for highway,
''' railway types for railway.
''' </summary>
Public Class 支座数据
    Inherits System.Windows.Forms.Form
    Public UserID As String ' 用户账号
    Private Rai As Boolean ' False 公路, True 铁路
    Private Sp As SystemData.Support
    Friend WithEvents ComboBoxType As ComboBox
    Friend WithEvents DataGridView1 As DataGridView

    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        InitializeComponent()
        Me.UserID = UserID
        Rai = RailWay
        TopLevel = False
        TopMost = False
        FormBorderStyle = FormBorderStyle.None
        Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Show()
    End Sub

    Private Sub InitializeComponent()
        Me.ComboBoxType = New ComboBox()
        Me.DataGridView1 = New DataGridView()
        Me.ComboBoxType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBoxType.Location = New Point(12, 12)
        Me.ComboBoxType.Size = New Size(300, 20)
        Me.DataGridView1.Columns.Add("Column1", "编号")
        Me.DataGridView1.Columns.Add("Column2", "宽度X")
        Me.DataGridView1.Columns.Add("Column3", "长度Z")
        Me.DataGridView1.Columns.Add("Column4", "高度Y")
        Me.DataGridView1.Columns.Add("Column5", "Rck")
        Me.DataGridView1.Location = New Point(12, 44)
        Me.DataGridView1.Size = New Size(620, 500)
        Me.ClientSize = New Size(860, 560)
        Me.Controls.AddRange(New Control() {Me.ComboBoxType, Me.DataGridView1})
        Me.Text = "支座数据"
    End Sub

    Private Sub 支座数据_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.ReadOnly = True
        Sp = New SystemData.Support()
        ComboBoxType.Items.Clear()
        ' SupportType 0 to 3 are the highway bearings, 4 and 5 the railway ones.
        For i As Integer = If(Rai, 4, 0) To If(Rai, 5, 3)
            ComboBoxType.Items.Add(CType(i, SystemData.SupportType))
        Next
        ComboBoxType.SelectedIndex = 0
    End Sub

    Private Sub ComboBoxType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxType.SelectedIndexChanged
        Dim Lst As List(Of SystemData.SpData) = Sp.Data(CInt(ComboBoxType.SelectedItem))
        DataGridView1.RowCount = Lst.Count
        For i As Integer = 0 To Lst.Count - 1
            DataGridView1.Rows(i).Cells(0).Value = Lst(i).ID
            DataGridView1.Rows(i).Cells(1).Value = Lst(i).WidthX
            DataGridView1.Rows(i).Cells(2).Value = Lst(i).LengthZ
            DataGridView1.Rows(i).Cells(3).Value = Lst(i).HeightY
            DataGridView1.Rows(i).Cells(4).Value = Lst(i).Rck
        Next
    End Sub
End Class
