Imports DataIO

Public Class FormMain


    Public UserID As String
    ''' <summary>
    ''' UserID is stored before Show so the folder lookup triggered at Load has it; the form then
    ''' becomes a borderless child that fills FormPanel.
    ''' </summary>
    Public Sub New(UserID As String, FormPanel As Panel)
        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
        Me.UserID = UserID

        ' A form must stop being top-level before it can be added to another control's Controls
        ' collection.
        Me.TopLevel = False
        Me.TopMost = False

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None

        FormPanel.Controls.Add(Me)

        Me.Dock = DockStyle.Fill

        Me.Show()
    End Sub


    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Checking this radio raises its CheckedChanged handler, which fills FolderCombo for this
        ' user.
        SecondModeRadio.Checked = True
        '리스트 생성 
        InfoCombo.Items.Clear()
        InfoCombo.Items.Add("전체")
        InfoCombo.Items.Add("사용")

    End Sub

    Private Sub RadioButtonH_CheckedChanged(sender As Object, e As EventArgs) Handles SecondModeRadio.CheckedChanged
        ' Runs on both checking and unchecking; passes False where the other mode's handler passes
        ' True.
        BeamMain.GetFileDir(UserID, False, True, FolderCombo)
    End Sub

    Private Sub RadioButtonR_CheckedChanged(sender As Object, e As EventArgs) Handles FirstModeRadio2.CheckedChanged
        BeamMain.GetFileDir(UserID, True, True, FolderCombo)
    End Sub
End Class
