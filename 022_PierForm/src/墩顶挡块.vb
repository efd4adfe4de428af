''' <summary>
''' Pier-top stop-block input (tab-1 node 墩顶挡块): the left and right blocks of DataIO.SideBlock,
''' one grid row per dimension. Unless 左右不相等 is checked, the right block is saved equal to the
''' left one.
''' </summary>
Public Class 墩顶挡块
    Inherits System.Windows.Forms.Form

    Dim PierData As DataIO.PierMain

    Public Sub New(ByVal DataMain As DataIO.PierMain, ByVal FormPanel As Panel)
        InitializeComponent()
        PierData = DataMain
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    Private Sub 墩顶挡块_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Data As New DataIO.SideBlock(PierData)
        Data.Input()
        CheckBoxMirror.Checked = Data.SideBlolckMirror
        ShowSide(Data.LeftTopSide, 1)
        ShowSide(Data.RightTopSide, 2)
    End Sub

    Private Sub ShowSide(ByVal S As DataIO.DataSideBlock, ByVal Col As Integer)
        If S Is Nothing Then Exit Sub
        Dim V() As Double = {S.SideZ, S.LengthX, S.Height, S.WidthTop, S.WidthBottom, S.SideDZ, S.CornerChamferDY, S.CornerChamferDZ}
        For i As Integer = 0 To 7
            BlockGrid.Rows(i).Cells(Col).Value = V(i)
        Next
    End Sub

    Private Function GetSide(ByVal Col As Integer, ByVal LeftSide As Boolean) As DataIO.DataSideBlock
        Dim S As New DataIO.DataSideBlock
        With BlockGrid
            S.SideZ = Val(.Rows(0).Cells(Col).Value) : S.LengthX = Val(.Rows(1).Cells(Col).Value)
            S.Height = Val(.Rows(2).Cells(Col).Value) : S.WidthTop = Val(.Rows(3).Cells(Col).Value)
            S.WidthBottom = Val(.Rows(4).Cells(Col).Value) : S.SideDZ = Val(.Rows(5).Cells(Col).Value)
            S.CornerChamferDY = Val(.Rows(6).Cells(Col).Value) : S.CornerChamferDZ = Val(.Rows(7).Cells(Col).Value)
        End With
        S.LeftSide = LeftSide
        Return S
    End Function

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim Data As New DataIO.SideBlock(PierData)
        Data.SideBlolckMirror = CheckBoxMirror.Checked
        Data.LeftTopSide = GetSide(1, True)
        Data.RightTopSide = GetSide(If(CheckBoxMirror.Checked, 2, 1), False)
        Data.Write()
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        Me.Dispose()
    End Sub

    Friend WithEvents BlockGrid As DataGridView
    Friend WithEvents CheckBoxMirror As CheckBox
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonQuit As Button

    Private Sub InitializeComponent()
        Dim Layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .RowCount = 3}
        BlockGrid = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
        BlockGrid.Columns.Add("Item", "参数")
        BlockGrid.Columns.Add("Left", "左侧")
        BlockGrid.Columns.Add("Right", "右侧")
        BlockGrid.Columns(0).ReadOnly = True
        For Each H As String In New String() {"SideZ", "LengthX", "Height", "WidthTop", "WidthBottom", "SideDZ", "CornerChamferDY", "CornerChamferDZ"}
            BlockGrid.Rows.Add(H)
        Next
        CheckBoxMirror = New CheckBox With {.Text = "左右不相等", .AutoSize = True}
        ButtonSave = New Button With {.Text = "保存"}
        ButtonQuit = New Button With {.Text = "关闭"}
        Layout.Controls.Add(CheckBoxMirror, 0, 0)
        Layout.Controls.Add(BlockGrid, 0, 1)
        Layout.SetColumnSpan(BlockGrid, 3)
        Layout.Controls.Add(ButtonSave, 0, 2)
        Layout.Controls.Add(ButtonQuit, 1, 2)
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))
        Me.Controls.Add(Layout)
        Me.ClientSize = New Size(380, 330)
        Me.Text = "墩顶挡块"
    End Sub
End Class
