''' <summary>
''' Zooms a picture box with the mouse wheel, keeping the point under the pointer fixed. Load sizes
''' the box to the form and records its height and its width-to-height ratio. Each wheel step then
''' changes the height by a fixed step per scroll line and rebuilds the width from the ratio. It
''' also moves the box centre away from or toward the pointer by the same factor.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' After Load this holds the width-to-height ratio rather than a width.
    ''' </summary>
    Dim ImgOrgW As Double
    ''' <summary>
    ''' Current box height in pixels, updated on every wheel step.
    ''' </summary>
    Dim ImgOrgH As Double

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Top = 0
        PictureBox1.Left = 0
        PictureBox1.Height = Me.Height  '设置图片的大小和窗口一样大
        PictureBox1.Width = Me.Width
        ImgOrgH = PictureBox1.Height  '获取图片原始的大小
        ' A 600 by 300 box gives a ratio of 2.
        ImgOrgW = PictureBox1.Width / ImgOrgH  '获取图片的宽高比
        AddHandler Me.MouseWheel, AddressOf Img_MouseWheel
    End Sub

    Public ReadOnly Property X0 As Double
        Get
            Return PictureBox1.Left + PictureBox1.Width / 2
        End Get
    End Property
    Public ReadOnly Property Y0 As Double
        Get
            Return PictureBox1.Top + PictureBox1.Height / 2
        End Get
    End Property
    Private Sub Img_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim MousePositionX = e.X
        Dim MousePositionY = e.Y
        '获取原来 横纵坐标中心 的比例
        Dim X0 = Me.X0
        Dim Y0 = Me.Y0
        '获得滚动的方向
        Dim WheelDelta As Integer = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)
        Dim ScrollLines As Integer = SystemInformation.MouseWheelScrollLines
        Dim Scale As Double = WheelDelta * 5
        '放大比例
        Dim Mag = Math.Max(ImgOrgH + Scale, 50) / ImgOrgH
        '根据日志X0比例计算的当前图片变化后左边笔记
        X0 = MousePositionX + (X0 - MousePositionX) * Mag
        '根据日志y0比例计算的当前图片变化后上边距离
        Y0 = MousePositionY + (Y0 - MousePositionY) * Mag
        '当前图片的宽度和高度
        ImgOrgH = ImgOrgH + Scale
        ' Keeps the box at least 50 pixels high when zooming out.
        ImgOrgH = Math.Max(ImgOrgH, 50)
        Dim ImgW = ImgOrgW * ImgOrgH

        PictureBox1.Height = ImgOrgH
        PictureBox1.Width = ImgW
        '当前e.X的左边
        PictureBox1.Left = X0 - PictureBox1.Width / 2
        '当前e.Y的左边
        PictureBox1.Top = Y0 - PictureBox1.Height / 2

        If ScrollLines <> 0 Then
            Dim M As New System.Drawing.Drawing2D.Matrix
            M.Translate(0, ScrollLines)
        End If
    End Sub


    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
    End Sub
End Class
