Imports System.Windows.Forms
Imports VSDrawing
''' <summary>
''' Builds a preview of a pier: the front or side entry computes the pier geometry, takes its
''' outline polyline and passes it to one shared routine. That routine shifts the outline by an
''' offset taken from its bounding box, loads the user's drawing settings and overrides some of
''' them, then renders the outline into the picture box.
''' </summary>
Public Class Drawing
    ''' <summary>Declared nowhere in the recovered code; its shipped value is unknown, so it stays 0.</summary>
    Private Shared NO As Integer

    Public Shared Sub DrawingPierFront(DataMain As DataIO.PierMain, PictureBox1 As PictureBox)
        Dim mg As New DataIO.PierFront(DataMain)
        Call mg.GetGeometry()
        Dim Outline As Entity.Pline
        Outline = mg.GetOutLine()
        Call Drawing(DataMain.UserID, Outline, PictureBox1)
    End Sub
    Public Shared Sub DrawingPierLateral(DataMain As DataIO.PierMain, PictureBox1 As PictureBox)
        Dim mg As New DataIO.PierLateral(DataMain)
        Call mg.GetGeometry()
        Dim eList As New Entity.List
        Dim Outline As Entity.Pline
        Outline = mg.GetOutLine()
        Call Drawing(DataMain.UserID, Outline, PictureBox1)
    End Sub
    Private Shared Sub Drawing(ByVal UserID As String, ByVal Outline As Entity.Pline, ByVal PictureBox1 As PictureBox)
        ' Nothing is drawn, and the picture box is left as it was, when NO is zero.
        If NO = 0 Then Exit Sub
        '-----------------------------------------------------------------------------------
        Dim Der As Double
        Dim BasePt() As Double
        Dim LowerLeftPt() As Double = Nothing
        Dim UpperRightPt() As Double = Nothing
        Call Outline.GetBoundingBox(LowerLeftPt, UpperRightPt)

        ' BasePt gets three elements; only the first two are set, so the third stays 0.
        ReDim BasePt(2)
        Der = 2
        ' The offset comes from the bounding box: with a lower-left x of -3 and a top y of 10,
        ' BasePt is (5, -11, 0).
        BasePt(0) = Der + System.Math.Abs(LowerLeftPt(0))
        BasePt(1) = -1 - UpperRightPt(1)
        '-----------------------------------------------------------------------------------
        Dim SData As SystemData.Datas
        SData = New SystemData.Datas(UserID)
        ' The values assigned below replace whatever GetData loaded, so the preview always uses
        ' these text and scale settings.
        Call SData.GetData()
        SData.TextScale = 0.2 '文字比例
        SData.SetDWG.DimTextH = 1
        SData.ScaleK = 1
        SData.BasePt = BasePt
        Outline = Entity.Pline.ChangeCoordinates(Outline, SData.ScaleK, SData.BasePt)
        Outline.Layer = NoName.Layer(0)
        Dim EList As New Entity.List '创建实体集
        EList.PLines.Add(Outline)
        '-----------------------------------------------------------------------------------
        Dim mDraw As VSDrawing.Main
        mDraw = New VSDrawing.Main(SData, 3, 5)
        mDraw.ScaleK = 40
        mDraw.PicWideth = PictureBox1.Width
        mDraw.PicHeight = PictureBox1.Height
        mDraw.GetPicture(PictureBox1, EList)
    End Sub
End Class
