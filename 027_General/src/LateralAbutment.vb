''' <summary>
''' 横桥向重力式简单桥台
''' </summary>
Public Class LateralAbutment
    Inherits LaterialPier

    ''' <summary>
    ''' Passes the system data and site straight to the base pier constructor; the class
    ''' declares no fields and reads its geometry through the inherited AbutmentSolid, TopBeam
    ''' and height members.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude)
        MyBase.New(MySys, Site)

    End Sub

    ''' <summary>
    ''' 获取桥台的轮廓线
    ''' </summary>
    ''' <param name="PLs">POLY线集合数组</param>
    ''' <param name="Lis">线集合数组</param>
    ''' <param name="TopbeamH">梁高</param>
    Public Overrides Sub GetPierOutLine(ByRef PLs() As System.Collections.Generic.List(Of Entity.Pline), _
                                        ByRef Lis() As System.Collections.Generic.List(Of Entity.Line), _
                                        ByVal TopbeamH As Double)
        ' ReDim without Preserve drops any earlier contents, so both arrays end with exactly
        ' one element, which GeLateralLines fills for the drawn height.
        ReDim Lis(0)
        ReDim PLs(0)
        AbutmentSolid.GeLateralLines(Me.DwgPierHeight, Lis(0), PLs(0))
    End Sub
    ''' <summary>
    ''' 获取桥台的顶面线
    ''' </summary>
    Public Overrides Function GetPierTopLine() As Entity.Line
        Dim Ln As Entity.Line = AbutmentSolid.GetLateralTopline()
        Return Ln
    End Function
    ''' <summary>
    ''' 获取轴线集合
    ''' </summary>
    Public Overrides Function GetlaterialPierCenterLine(ByVal Site As PierAltitude) As List(Of Entity.Line)
        Dim Lis As New List(Of Entity.Line)
        Dim Ln As Entity.Line = Nothing

        If Not TopBeam.Solid Is Nothing Then
            Ln = TopBeam.GetLateralBottomLine()
            Ln = Entity.OffSet.OffsetAtLeft(Ln, 0.2)
        End If
        Dim Vcl As New Entity.Line
        ' The axis runs vertically at x = 0, from 0.2 above zero to 0.3 below the pier depth;
        ' for example, DwgPierHeight = -8 gives y from 0.2 to -8.3, whatever the sign of the
        ' height.
        Vcl.Pt1(0) = 0 : Vcl.Pt1(1) = 0.2
        Vcl.Pt2(0) = 0 : Vcl.Pt2(1) = -Math.Abs(DwgPierHeight) - 0.3
        Vcl.Layer = "轴线-"
        Lis.Add(Vcl)

        Dim MinPt() As Double = Nothing, MaxPt() As Double = Nothing
        ' The top bounding box is used here only to place the water level line, whose start
        ' height comes from MaxPt(2).
        Me.GetTopBoundingBox(MinPt, MaxPt)

        Dim slx As Entity.Line
        slx = New Entity.Line()
        ' The water level x position is AltitudeZ minus CenterZ; for example, CenterZ 100 and
        ' AltitudeZ 97 give x = -3.
        slx.Pt1(0) = -Site.Site.CenterZ + Site.Site.AltitudeZ
        ' Dividing 20 by Project.ScaleK makes the margin above the top depend on the drawing
        ' scale, while the line's lower end stops at half the pier depth plus 0.3.
        slx.Pt1(1) = MaxPt(2) + 20 / Project.ScaleK
        slx.Pt2(0) = slx.Pt1(0)
        slx.Pt2(1) = -Math.Abs(DwgPierHeight) / 2 - 0.3
        slx.Layer = "设计水位线"
        Lis.Add(slx)
        Return Lis
    End Function
    ''' <summary>
    ''' 获取顶部的围图，一般为桥墩顶面，用于绘制平面图。
    ''' </summary>
    ''' <param name="MinPt">最小点</param>
    ''' <param name="MaxPt">最大点</param>
    Public Overrides Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        AbutmentSolid.GetPierTopBoundBox(MinPt, MaxPt)
    End Sub

    ''' <summary>
    ''' 获取底部的围图，一般为桥墩底部，用于计算地坪线
    ''' </summary>
    ''' <param name="MinPts">最小点集合</param>
    ''' <param name="MaxPts">最大点集合</param>
    Public Overrides Sub GetBottomBoundingBox(ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        ' The section is taken at minus the absolute real height, so its sign does not matter,
        ' and GetPierBottomBoundBox turns that section into the MinPts and MaxPts extents.
        Dim SecPLs As List(Of Entity.Pline) = AbutmentSolid.SecData.GetMidSection(-Math.Abs(RealPierHeight))
        AbutmentSolid.GetPierBottomBoundBox(SecPLs, MinPts, MaxPts)
    End Sub


End Class
