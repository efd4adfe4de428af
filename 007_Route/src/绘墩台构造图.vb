Imports DataIO
Imports General
Imports Entity
''' <summary>
''' Dialog that builds a MainPier from the typed pier numbers, the scale factor and the chosen view,
''' then opens the DXF it produces in the shared drawing panel.
''' </summary>
Public Class 绘墩台构造图
    Dim pRouteMain As RouteMain
    Dim pDwgPanel As Panel
    Dim pData As SystemData.Datas

    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="RouteMain"></param>
    ''' <param name="DwgPanel"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal RouteMain As RouteMain, ByVal DwgPanel As Panel)
        Me.InitializeComponent()
        pRouteMain = RouteMain : pDwgPanel = DwgPanel
        ' The settings are loaded once here and reused for every drawing opened from this dialog.
        pData = New SystemData.Datas(RouteMain.UserID) : pData.GetData()
    End Sub

    Private Sub ModifyCaption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Sets the default scale factor to 100. The combo entries must match the "侧面图" text tested
        ' in the drawing click.
        Me.TextBoxScaleK.Text = 100
        Me.ComboBoxP.Items.Clear()
        Me.ComboBoxP.Items.Add("正面图")
        Me.ComboBoxP.Items.Add("侧面图") : Me.ComboBoxP.SelectedIndex = 0
    End Sub

    Private Sub ButtonDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawing.Click
        On Error GoTo DrawFailed

        Dim pierID As String = Me.TextBoxP.Text
        Dim d1 As String
        Dim pier As MainPier = New MainPier(Me.pRouteMain, Maths.Array.ApartString(pierID, True))
        Dim k As Double = Me.TextBoxScaleK.Text
        ' A zero scale factor is rejected before any drawing is built.
        If k = 0 Then MsgBox("缩放系数不能为0") : Exit Sub
        ' Only the exact text "侧面图" selects a half drawing. Anything else, including typed text,
        ' gives the front view.
        If Me.ComboBoxP.Text = "侧面图" Then
            pier.DrawingHalf = True
        Else
            pier.DrawingHalf = False
        End If

        pier.RealPierHeight = 0
        pier.RealPileLength = 0
        pier.ScaleK = k
        d1 = pier.GetDrawing
        ' An empty path opens nothing and keeps the dialog open. Otherwise the DXF is loaded into
        ' the panel and the dialog closes.
        If d1 <> "" Then
            Dim m As Entity.Drawing = New Entity.Drawing(Me.pDwgPanel, Me.pData, False, True)
            m.OpenDxfFile(d1) : Me.Close()
        End If
        Exit Sub
DrawFailed:
        MsgBox("绘图失败：" & Err.Description)
    End Sub
End Class
