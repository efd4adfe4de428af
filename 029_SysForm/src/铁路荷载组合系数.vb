Public Class 铁路荷载组合系数

    Public UserID As String ' 用户账号
    ''' <summary>
    ''' Both LoadID and Ratio return without filling anything when this is False, so the grids stay
    ''' empty.
    ''' </summary>
    Private Rai As Boolean ' False 公路, True 铁路
    Private Rail As SystemData.LoadIDRailWay

    ''' <summary>
    ''' TopLevel is set to False before the form is added to FormPanel.Controls, because a top-level
    ''' form cannot be added as a child control. Show then raises Load, which fills the grids.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.UserID = UserID
        Rai = RailWay
        TopLevel = False
        TopMost = False
        FormBorderStyle = FormBorderStyle.None
        Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Show()
    End Sub

    Private Sub 铁路荷载组合系数_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '设置参数
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.ReadOnly = True
        DataGridView2.AllowUserToAddRows = False
        DataGridView2.ReadOnly = True
        ' Rail must be created and GetData run before LoadID and Ratio, because both read its
        ' values.
        Rail = New SystemData.LoadIDRailWay()
        Rail.GetData()
        Call LoadID()
        Call Ratio()
    End Sub

    Private Sub LoadID()
        If Rai Then
            ' There are 26 rows for indices 0 to 25, so Rail.Type and Rail.LoadType must each hold
            ' at least 26 entries.
            DataGridView1.RowCount = 26
            Dim i As Integer
            ' Rows 0–5 and 14–19 (shown as numbers 1–6 and 15–20) are shaded WhiteSmoke to set
            ' those groups apart.
            For i = 0 To 5
                DataGridView1.Rows(i).Cells(0).Style.BackColor = Color.WhiteSmoke
                DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.WhiteSmoke
                DataGridView1.Rows(i).Cells(2).Style.BackColor = Color.WhiteSmoke
            Next
            For i = 14 To 19
                DataGridView1.Rows(i).Cells(0).Style.BackColor = Color.WhiteSmoke
                DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.WhiteSmoke
                DataGridView1.Rows(i).Cells(2).Style.BackColor = Color.WhiteSmoke
            Next
            For i = 0 To 25
                ' The shown number is one-based, so row index 0 displays 1.
                DataGridView1.Rows(i).Cells(0).Value = i + 1
                DataGridView1.Rows(i).Cells(1).Value = Rail.Type(i)
                DataGridView1.Rows(i).Cells(2).Value = Rail.LoadType(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rows 0–2 show each stored coefficient divided by Rail.AmpK. For example, if K_zhu is 2.4 and
    ''' AmpK is 2, the main-girder cell shows 1.2.
    ''' </summary>
    Private Sub Ratio()
        If Rai = False Then Exit Sub
        DataGridView2.RowCount = 4
        DataGridView2.Rows(0).Cells(0).Value = "荷载组合系数"
        DataGridView2.Rows(0).Cells(1).Value = ""
        DataGridView2.Rows(0).Cells(2).Value = Rail.K_zhu / Rail.AmpK
        DataGridView2.Rows(0).Cells(3).Value = Rail.K_fu / Rail.AmpK
        DataGridView2.Rows(0).Cells(4).Value = Rail.K_an / Rail.AmpK

        DataGridView2.Rows(1).Cells(0).Value = "偏载作用下荷载组合系数"
        DataGridView2.Rows(1).Cells(1).Value = ""
        DataGridView2.Rows(1).Cells(2).Value = Rail.K1_zhu / Rail.AmpK
        DataGridView2.Rows(1).Cells(3).Value = Rail.K1_fu / Rail.AmpK
        DataGridView2.Rows(1).Cells(4).Value = Rail.K1_an / Rail.AmpK

        DataGridView2.Rows(2).Cells(0).Value = "荷载制动系数"
        DataGridView2.Rows(2).Cells(1).Value = ""
        DataGridView2.Rows(2).Cells(2).Value = Rail.K2_zhu / Rail.AmpK
        DataGridView2.Rows(2).Cells(3).Value = Rail.K2_fu / Rail.AmpK
        DataGridView2.Rows(2).Cells(4).Value = Rail.K2_an / Rail.AmpK

        ' The special combination row is shown as stored, without dividing by AmpK, and it is the
        ' only row with a unit.
        DataGridView2.Rows(3).Cells(0).Value = "特殊荷载组合系数"
        DataGridView2.Rows(3).Cells(1).Value = "KN"
        DataGridView2.Rows(3).Cells(2).Value = Rail.Kt_zhu
        DataGridView2.Rows(3).Cells(3).Value = Rail.Kt_fu
        DataGridView2.Rows(3).Cells(4).Value = Rail.Kt_an
    End Sub

    ''' <summary>
    ''' Closing this form disposes it, which also removes it from the host panel.
    ''' </summary>
    Private Sub KTCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class
