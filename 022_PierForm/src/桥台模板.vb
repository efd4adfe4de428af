''' <summary>
''' Abutment template dialog (桥台结构's template button): picks, edits, saves or deletes a saved
''' DataIO.ModelAbutment (seven Xi, Yi, Zi plus Dx, Dxy, Dz, Dzy). OK closes the dialog and the
''' caller reads the edited template from FGSE226ufV.
''' </summary>
Public Class 桥台模板
    Inherits System.Windows.Forms.Form

    Dim m_Main As DataIO.PierMain

    Public Sub New(ByVal PierMain As DataIO.PierMain)
        InitializeComponent()
        m_Main = PierMain
    End Sub

    Private Sub 桥台模板_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComboBoxID(True)
    End Sub

    Public ReadOnly Property FileID() As String
        Get
            Return ComboBoxID.Text
        End Get
    End Property

    ''' <summary>
    ''' The template as it stands in the form.
    ''' </summary>
    Public ReadOnly Property FGSE226ufV() As DataIO.ModelAbutment
        Get
            Dim M As New DataIO.ModelAbutment(m_Main.UserID, FileID, m_Main.RailWay)
            ReDim M.Xi(6), M.Yi(6), M.Zi(6)
            For i As Integer = 0 To 6
                M.Xi(i) = Val(ModelGrid.Rows(i).Cells(1).Value)
                M.Yi(i) = Val(ModelGrid.Rows(i).Cells(2).Value)
                M.Zi(i) = Val(ModelGrid.Rows(i).Cells(3).Value)
            Next
            M.Dx = Val(TextBoxDx.Text)
            M.Dxy = Val(TextBoxDxy.Text)
            M.Dz = Val(TextBoxDz.Text)
            M.Dzy = Val(TextBoxDzy.Text)
            Return M
        End Get
    End Property

    Private Sub ComboBoxID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxID.SelectedIndexChanged
        Dim M As New DataIO.ModelAbutment(m_Main.UserID, FileID, m_Main.RailWay)
        M.Input()
        For i As Integer = 0 To 6
            ModelGrid.Rows(i).SetValues(i + 1, M.Xi(i), M.Yi(i), M.Zi(i))
        Next
        TextBoxDx.Text = M.Dx
        TextBoxDxy.Text = M.Dxy
        TextBoxDz.Text = M.Dz
        TextBoxDzy.Text = M.Dzy
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        FGSE226ufV.Write()
        LoadComboBoxID(False)
    End Sub

    Private Sub ButtonDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDel.Click
        m_Main.DeleteAbutmentModel(FileID)
        LoadComboBoxID(True)
    End Sub

    Private Sub LoadComboBoxID(ByVal IsFirst As Boolean)
        ComboBoxID.Items.Clear()
        Dim keys() As String = m_Main.GetAbutmentModelFiles
        If Not keys Is Nothing AndAlso keys.Length > 0 Then
            ComboBoxID.Items.AddRange(keys)
            If IsFirst Then ComboBoxID.SelectedIndex = 0
        End If
    End Sub

    Friend WithEvents ComboBoxID As ComboBox
    Friend WithEvents ModelGrid As DataGridView
    Friend WithEvents TextBoxDx As TextBox
    Friend WithEvents TextBoxDxy As TextBox
    Friend WithEvents TextBoxDz As TextBox
    Friend WithEvents TextBoxDzy As TextBox
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonDel As Button
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button

    Private Sub InitializeComponent()
        Dim Layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 4, .RowCount = 5}
        ComboBoxID = New ComboBox
        ModelGrid = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
        For Each H As String In New String() {"No", "Xi", "Yi", "Zi"}
            ModelGrid.Columns.Add(H, H)
        Next
        For i As Integer = 0 To 6
            ModelGrid.Rows.Add(i + 1, 0, 0, 0)
        Next
        TextBoxDx = New TextBox With {.Text = "0"}
        TextBoxDxy = New TextBox With {.Text = "0"}
        TextBoxDz = New TextBox With {.Text = "0"}
        TextBoxDzy = New TextBox With {.Text = "0"}
        ButtonSave = New Button With {.Text = "保存"}
        ButtonDel = New Button With {.Text = "删除"}
        ButtonOK = New Button With {.Text = "确定", .DialogResult = DialogResult.OK}
        ButtonCancel = New Button With {.Text = "取消", .DialogResult = DialogResult.Cancel}
        Layout.Controls.Add(New Label With {.Text = "模板", .AutoSize = True}, 0, 0)
        Layout.Controls.Add(ComboBoxID, 1, 0)
        Layout.Controls.Add(ModelGrid, 0, 1)
        Layout.SetColumnSpan(ModelGrid, 4)
        Layout.Controls.Add(New Label With {.Text = "Dx", .AutoSize = True}, 0, 2)
        Layout.Controls.Add(TextBoxDx, 1, 2)
        Layout.Controls.Add(New Label With {.Text = "Dxy", .AutoSize = True}, 2, 2)
        Layout.Controls.Add(TextBoxDxy, 3, 2)
        Layout.Controls.Add(New Label With {.Text = "Dz", .AutoSize = True}, 0, 3)
        Layout.Controls.Add(TextBoxDz, 1, 3)
        Layout.Controls.Add(New Label With {.Text = "Dzy", .AutoSize = True}, 2, 3)
        Layout.Controls.Add(TextBoxDzy, 3, 3)
        Layout.Controls.Add(ButtonSave, 0, 4)
        Layout.Controls.Add(ButtonDel, 1, 4)
        Layout.Controls.Add(ButtonOK, 2, 4)
        Layout.Controls.Add(ButtonCancel, 3, 4)
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))
        Me.Controls.Add(Layout)
        Me.AcceptButton = ButtonOK
        Me.CancelButton = ButtonCancel
        Me.ClientSize = New Size(420, 360)
        Me.Text = "桥台模板"
    End Sub
End Class
