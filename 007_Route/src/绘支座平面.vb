Imports DataIO
''' <summary>
''' Reads a 1:N drawing scale from the text box and passes it to General.Main, which draws the
''' supports and returns a DXF file name that Entity.Drawing opens in the panel given to the
''' constructor.
''' </summary>
Public Class 绘支座平面
    Dim RouteMain As RouteMain
    Dim DwgPanel As Panel
    Dim Data As SystemData.Datas

    Public Sub New(ByVal RouteMain As RouteMain, ByVal DwgPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.RouteMain = RouteMain
        Me.DwgPanel = DwgPanel
        ' Data is loaded once, when the dialog is built, and is reused by the drawing each time.
        Data = New SystemData.Datas(RouteMain.UserID)
        Data.GetData()
    End Sub

    Private Sub 绘支座平面_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TextBoxScale.Text = 200
    End Sub

    Private Sub ButtonPlane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlane.Click
        Hide()
        ' Until the scale is set, any error goes on to the next statement, so text that CDbl
        ' cannot convert skips the scale assignment and the drawing still goes ahead.
        On Error Resume Next
        Dim Main As New General.Main(RouteMain)
        Main.ScaleK = CDbl(TextBoxScale.Text)
        ' Entering "0" gives a 1:500 drawing.
        If Main.ScaleK = 0 Then Main.ScaleK = 500
        On Error GoTo DrawFailed
        Dim FileName = Main.DrawingSupport()
        Dim Drawing = New Entity.Drawing(DwgPanel, Data, False, True)
        Drawing.OpenDxfFile(FileName)
        Close()
        Exit Sub
DrawFailed:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Close()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Close()
    End Sub
End Class
