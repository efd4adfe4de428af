Imports System.Windows.Forms
Imports DataIO

Public Class 绘桩基钢筋图
    ''' <summary>
    ''' Kept from the constructor so each draw click can load pile data from this pier and paint
    ''' onto this panel.
    ''' </summary>
    Dim Main1 As PierMain
    Dim MyPanel1 As Panel
    Public Sub New(ByVal PierMain As PierMain, ByVal MyPanel As Panel)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Main1 = PierMain
        MyPanel1 = MyPanel
    End Sub
    Private Sub ButtonDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawing.Click
        Dim yd As New DataIO.DataPile(Main1)
        yd.Input()
        Dim PileDrawA As New Drawing(yd, MyPanel1)
        Dim tx As Double = 0.0
        ' A blank or non-numeric scale leaves tx at 0, which the check below treats as missing.
        If IsNumeric(TextBoxScaleK.Text) Then tx = CDbl(TextBoxScaleK.Text)
        If Not IsNumeric(TextBoxLength.Text) Then
            MsgBox("请输入长度")
            Exit Sub
        End If
        Dim length As Double = CDbl(TextBoxLength.Text)
        ' Stops before drawing, though the pile data has already been loaded.
        If tx = 0.0 Then
            MsgBox("请输入比例")
            Exit Sub
        End If
        ' The scale is set before GetDrawing is called.
        PileDrawA.ScaleK = tx
        PileDrawA.GetDrawing(length)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
