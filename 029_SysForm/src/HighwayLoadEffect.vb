''' <summary>
''' Highway counterpart of 铁路荷载组合系数: embeds itself in the given panel and shows, read-only,
''' the built-in action list of SystemData.LoadIDHeightWay (group, action, the two partial factors)
''' and its combination factors.
''' </summary>
Public Class 公路荷载效应
    Inherits System.Windows.Forms.Form
    Public UserID As String ' 用户账号
    Private Rai As Boolean ' False 公路, True 铁路
    Private Hw As SystemData.LoadIDHeightWay
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents DataGridView2 As DataGridView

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
        Me.DataGridView1 = New DataGridView()
        Me.DataGridView2 = New DataGridView()
        Me.DataGridView1.Columns.Add("Column1", "序号")
        Me.DataGridView1.Columns.Add("Column2", "作用分类")
        Me.DataGridView1.Columns.Add("Column3", "作用名称")
        Me.DataGridView1.Columns.Add("Column4", "分项系数γQ")
        Me.DataGridView1.Columns.Add("Column5", "分项系数γQ(有利)")
        Me.DataGridView1.Location = New Point(12, 12)
        Me.DataGridView1.Size = New Size(620, 400)
        Me.DataGridView2.Columns.Add("Column1", "系数")
        Me.DataGridView2.Columns.Add("Column2", "取值")
        Me.DataGridView2.Location = New Point(12, 420)
        Me.DataGridView2.Size = New Size(620, 150)
        Me.DataGridView2.Columns(0).Width = 300
        Me.ClientSize = New Size(860, 582)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.DataGridView2})
        Me.Text = "公路荷载效应"
    End Sub

    Private Sub 公路荷载效应_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.ReadOnly = True
        DataGridView2.AllowUserToAddRows = False
        DataGridView2.ReadOnly = True
        Hw = New SystemData.LoadIDHeightWay()
        Hw.GetData()
        DataGridView1.RowCount = Hw.LoadType.Length
        For i As Integer = 0 To Hw.LoadType.Length - 1
            DataGridView1.Rows(i).Cells(0).Value = i + 1
            DataGridView1.Rows(i).Cells(1).Value = Hw.GroupType(i).ToString
            DataGridView1.Rows(i).Cells(2).Value = Hw.LoadType(i).ToString
            DataGridView1.Rows(i).Cells(3).Value = Hw.YQ(i)
            DataGridView1.Rows(i).Cells(4).Value = Hw.YQ_(i)
        Next
        DataGridView2.Rows.Add("结构重要性系数γ0", Hw.Y0)
        DataGridView2.Rows.Add("组合系数ψ1", Hw.Y1)
        DataGridView2.Rows.Add("组合系数ψ2", Hw.Y2)
        DataGridView2.Rows.Add("组合系数ψ3", Hw.Y3)
        DataGridView2.Rows.Add("组合系数ψ4", Hw.Y4)
    End Sub
End Class
