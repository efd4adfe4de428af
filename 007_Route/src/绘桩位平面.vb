Imports DataIO
Imports System.Windows.Forms

''' <summary>
''' Both buttons follow the same path: hide the form, generate a file from RouteMain, open that file
''' in a new Entity.Drawing on the panel passed in, then close.
''' </summary>
Public Class 绘桩位平面

    Dim RouteMain As RouteMain
    Dim DwgPanel As Panel      'CAD绘图区域指针
    Dim data As SystemData.Datas

    Public Sub New(ByVal RouteMain As RouteMain, ByVal DwgPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.RouteMain = RouteMain
        Me.DwgPanel = DwgPanel
        ' The user's data is loaded once when the form is built, and both buttons pass it to the
        ' drawing.
        data = New SystemData.Datas(RouteMain.UserID)
        data.GetData()
    End Sub

    Private Sub 绘桩位平面_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxScale.Text = 500
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    '绘制线路桩平面
    Private Sub ButtonPlane_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonPlane.Click

        Me.Hide()

        ' Any failure is reported to the user, and the form still reaches Close.
        Try
            Dim main As New General.Main(RouteMain)
            main.ScaleK = TextBoxScale.Text
            ' A zero scale falls back to 500, the same default the load handler puts in the box.
            If main.ScaleK = 0 Then main.ScaleK = 500
            Dim txtFile As String = main.DrawingBasePilePlane      '生成文本文件
            Dim drawing As New Entity.Drawing(DwgPanel, data, False, True)    'cad 显示
            drawing.OpenDxfFile(txtFile)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub


    Private Sub ButtonTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonTable.Click

        Me.Hide()
        Dim out As New General.TablePile(RouteMain)
        Dim txtFile As String = out.GetTable(data)      '生成文本文件
        Dim drawing As New Entity.Drawing(DwgPanel, data, False, True)    'cad 显示
        drawing.OpenDxfFile(txtFile)
        Me.Close()
    End Sub
End Class
