''' <summary>
''' Cap-beam input (tab-1 node 盖梁结构): the standard sections of DataIO.DataBeam, one grid row per
''' section, with concrete grade and offsets Ex, Ez. The form sits inside the panel it is given.
''' </summary>
Public Class 盖梁结构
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

    Private Sub 盖梁结构_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SystemData.Properties.AddConcreteID(ComboBoxC)
        Dim Data As New DataIO.DataBeam(PierData)
        Data.Input()
        On Error Resume Next
        ComboBoxC.SelectedIndex = Data.ConcreteID
        TextBoxEx.Text = Data.Ex
        TextBoxEz.Text = Data.Ez
        If Data.SecCount > 0 Then
            SectionGrid.RowCount = Data.SecCount + 1
            For i As Integer = 0 To Data.SecCount - 1
                With Data.InputSec(i)
                    SectionGrid.Rows(i).SetValues(.X0, .Y0, .Z0, .Width0, .Height0, .Dx0, .Dz0, .Slope0)
                End With
            Next
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim Data As New DataIO.DataBeam(PierData)
        Data.SecCount = SystemData.EditDataGridView.GetDataRowCount(SectionGrid, 0)
        Data.InputSec = New List(Of DataIO.TopBeamSecton)
        For i As Integer = 0 To Data.SecCount - 1
            Dim Sec As New DataIO.TopBeamSecton
            With SectionGrid.Rows(i)
                Sec.X0 = Val(.Cells(0).Value) : Sec.Y0 = Val(.Cells(1).Value) : Sec.Z0 = Val(.Cells(2).Value)
                Sec.Width0 = Val(.Cells(3).Value) : Sec.Height0 = Val(.Cells(4).Value)
                Sec.Dx0 = Val(.Cells(5).Value) : Sec.Dz0 = Val(.Cells(6).Value) : Sec.Slope0 = Val(.Cells(7).Value)
            End With
            Data.InputSec.Add(Sec)
        Next
        Data.ConcreteID = ComboBoxC.SelectedIndex
        Data.Ex = Val(TextBoxEx.Text)
        Data.Ez = Val(TextBoxEz.Text)
        Data.Write()
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        Me.Dispose()
    End Sub

    Friend WithEvents SectionGrid As DataGridView
    Friend WithEvents ComboBoxC As ComboBox
    Friend WithEvents TextBoxEx As TextBox
    Friend WithEvents TextBoxEz As TextBox
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonQuit As Button

    Private Sub InitializeComponent()
        Dim Layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 6, .RowCount = 3}
        SectionGrid = New DataGridView With {.Dock = DockStyle.Fill}
        For Each H As String In New String() {"X0", "Y0", "Z0", "宽", "高", "Dx", "Dz", "坡度"}
            SectionGrid.Columns.Add(H, H)
            SectionGrid.Columns(SectionGrid.ColumnCount - 1).Width = 50
        Next
        ComboBoxC = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        TextBoxEx = New TextBox
        TextBoxEz = New TextBox
        ButtonSave = New Button With {.Text = "保存"}
        ButtonQuit = New Button With {.Text = "关闭"}
        Layout.Controls.Add(New Label With {.Text = "混凝土", .AutoSize = True}, 0, 0)
        Layout.Controls.Add(ComboBoxC, 1, 0)
        Layout.Controls.Add(New Label With {.Text = "Ex", .AutoSize = True}, 2, 0)
        Layout.Controls.Add(TextBoxEx, 3, 0)
        Layout.Controls.Add(New Label With {.Text = "Ez", .AutoSize = True}, 4, 0)
        Layout.Controls.Add(TextBoxEz, 5, 0)
        Layout.Controls.Add(SectionGrid, 0, 1)
        Layout.SetColumnSpan(SectionGrid, 6)
        Layout.Controls.Add(ButtonSave, 1, 2)
        Layout.Controls.Add(ButtonQuit, 3, 2)
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))
        Me.Controls.Add(Layout)
        Me.ClientSize = New Size(460, 420)
        Me.Text = "盖梁结构"
    End Sub
End Class
