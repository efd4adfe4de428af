''' <summary>
''' Small colour picker shown by 系统变量设置 for the swatch in ClickPanel: the preview shows the
''' colour and the labels its index and RGB. Clicking the preview picks a new colour, which goes to
''' the preview and to ClickPanel; closing only hides the picker so it can be shown again.
''' </summary>
Public Class ColorPan
    Inherits System.Windows.Forms.Form
    Public ClickPanel As Panel
    Friend WithEvents PictureBox As PictureBox
    Friend IndexLabel As Label
    Friend RGBLabel As Label
    Dim ColorDialog1 As ColorDialog

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.PictureBox = New PictureBox()
        Me.IndexLabel = New Label()
        Me.RGBLabel = New Label()
        Me.ColorDialog1 = New ColorDialog()
        Me.ColorDialog1.SolidColorOnly = True
        Me.PictureBox.Location = New Point(12, 12)
        Me.PictureBox.Size = New Size(60, 60)
        Me.PictureBox.BorderStyle = BorderStyle.FixedSingle
        Me.IndexLabel.Location = New Point(84, 16)
        Me.IndexLabel.Size = New Size(150, 20)
        Me.RGBLabel.Location = New Point(84, 44)
        Me.RGBLabel.Size = New Size(150, 20)
        Me.ClientSize = New Size(246, 84)
        Me.Controls.AddRange(New Control() {Me.PictureBox, Me.IndexLabel, Me.RGBLabel})
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Text = "颜色"
    End Sub

    Private Sub PictureBox_Click(sender As Object, e As EventArgs) Handles PictureBox.Click
        ColorDialog1.Color = PictureBox.BackColor
        If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        PictureBox.BackColor = ColorDialog1.Color
        ClickPanel.BackColor = ColorDialog1.Color
        ClickPanel.ForeColor = ColorDialog1.Color
    End Sub

    Private Sub ColorPan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
End Class
