Imports DataIO
Imports Table
Imports Entity
Imports Bar
Imports Block
Imports DrawingBlock

Partial Public Class 绘承台钢筋图
    Inherits System.Windows.Forms.Form
    Dim myPierMain As DataIO.PierMain
    Dim MyPanel As Panel

    Public Sub New(ByVal PierMain As DataIO.PierMain, ByVal MyPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        myPierMain = PierMain
        Me.MyPanel = MyPanel
    End Sub

    Private Sub ButtonDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawing.Click
        Dim V As DataBase = New DataBase(myPierMain)
        V.InputSize()
        V.InputBar()

        Dim MyDrawing As New DrawingBase(V, MyPanel)

        ' The group box caption gives the bar scale as 100*K, so this value is the multiplier K,
        ' and text that is not a number is rejected.
        Dim K As Double
        If Not Double.TryParse(Me.TextBoxScaleK.Text, K) Then
            MsgBox("单筋比例必须为数字")
            Exit Sub
        End If

        ' A zero K is rejected and the dialog stays open so the value can be corrected; negative
        ' values are not checked here.
        If K = 0 Then
            MsgBox("单筋比例不能为零")
            Exit Sub
        End If
        MyDrawing.ScaleK = K

        MyDrawing.GetDrawing()

        ' The dialog closes only after GetDrawing returns, so a closed dialog means the panel has
        ' been drawn.
        Me.Close()

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

End Class
