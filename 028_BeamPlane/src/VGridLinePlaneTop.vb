Imports System.Math
Imports DataIO
Imports BeamData
Imports Maths
Imports Entity
''' <summary>
''' Computes, for one vertical grid on a beam plane, its clamped position and rotated centre line at
''' construction, and then the lines derived from it on demand. GetTrimLine builds pick lines offset
''' to the side and chamfer distances. GetLeftLine and GetRightLine use those pick lines with the
''' top and bottom plate curves to produce each side's face line and its upper and lower chamfer
''' lines. GetXLine separately produces four edge lines per hole, trimmed to the grid's faces, and
''' stores their scalar positions. All results live in public fields, so the chamfer properties must
''' be set and GetTrimLine called before the side-line methods read the trimmers.
''' </summary>
Public Class VGridLinePlaneTop
    Public XLineNum As Integer
    ''' <summary>
    ''' One entry per hole, filled by GetXLine; the Top and Low arrays hold the two outer hole
    ''' edges, and the arrays ending in 1 hold those edges moved inward by HoleTopDx or HoleLowDx.
    ''' </summary>
    Public TopXLine0() As Line
    Public TopXLine1() As Line
    Public LowXLine0() As Line
    Public LowXLine1() As Line
    ''' <summary>
    ''' Scalar positions along the hole axis, matching the four edge-line arrays index for index.
    ''' </summary>
    Public TopXLineZ0() As Double
    Public TopXLineZ1() As Double
    Public LowXLineZ0() As Double
    Public LowXLineZ1() As Double
    Public CenterPt() As Double
    ''' <summary>
    ''' 所属的平面的上下表面
    ''' </summary>
    Private Edge As PlaneSide
    ''' <summary>
    ''' 网格线的X坐标
    ''' </summary>
    Public X0 As Double
    ''' <summary>
    ''' 网格线
    ''' </summary>
    Public CenterLine As Pline
    ''' <summary>
    ''' 辅助线，用于拾取顶板,网格线和侧面之间的交线
    ''' </summary>
    Public LeftTrimer0, RightTrimer0, LeftTrimer1, RightTrimer1 As Pline
    '左右上下侧线0为网格宽度，1为设定宽度
    Public LeftLine0, RightLine0, LeftLine1, RightLine1, LeftTopCornerLine, LeftLowCornerLine, RightTopCornerLine, RightLowCornerLine As Pline
    Public XLine() As Line '网格侧边的位置
    Public Datas As BeamData.Datas
    Public Grid As DataGrid
    Public Sub New(ByVal Edge As PlaneSide, ByVal MyGridOne As DataGrid)
        Me.Edge = Edge
        Datas = Edge.Datas
        Grid = MyGridOne
        '纠正网格线的位置，确保X0大于网格宽度的一半，小于梁长-网格宽度的一半
        X0 = Max(Grid.Thickness / 2, Grid.X0)
        X0 = Min(X0, Datas.SizeData.SumL - Grid.Thickness / 2)
        ' GetVLine repeats the same clamp on Grid.X0 itself, so CenterLine and X0 agree.
        CenterLine = GetVLine(Edge, Grid)
    End Sub
    ''' <summary>
    ''' 倒角宽度
    ''' </summary>
    ''' <remarks>包括板宽度</remarks>
    Public Property CharmferWidth As Double
    ''' <summary>
    ''' 倒角的水平方向投影
    ''' </summary>
    Public Property CharmferDX As Double
    ''' <summary>
    ''' 倒角的垂直方向投影
    ''' </summary>
    Public Property CharmferDY As Double
    ''' <summary>
    ''' 左侧面或倒角起点的坐标
    ''' </summary>
    Public ReadOnly Property LeftSideX1 As Double
        Get
            Dim MyReturn As Double
            ' The left face moved out by CharmferWidth and floored at the beam start: X0 500,
            ' Thickness 20 and CharmferWidth 30 give 460, while X0 30 gives 0. Until CharmferWidth
            ' is set it is 0, so this is the face position.
            MyReturn = Max(0, X0 - Grid.Thickness / 2 - CharmferWidth)
            Return MyReturn
        End Get
    End Property
    ''' <summary>
    ''' 右侧面或倒角起点的坐标
    ''' </summary>
    Public ReadOnly Property RightSideX1 As Double
        Get
            Dim MyReturn As Double
            MyReturn = Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2 + CharmferWidth)
            Return MyReturn
        End Get
    End Property
    ''' <summary>
    ''' 左上倒角起点的坐标
    ''' </summary>
    Public Overridable ReadOnly Property LeftCornerX0 As Double
        Get
            Dim MyReturn As Double
            ' Same as LeftSideX1, but it uses the horizontal chamfer projection CharmferDX instead
            ' of CharmferWidth.
            MyReturn = Max(0, X0 - Grid.Thickness / 2 - CharmferDX)
            Return MyReturn
        End Get
    End Property
    ''' <summary>
    ''' 右上倒角起点的坐标
    ''' </summary>
    Public Overridable ReadOnly Property RightCornerX0 As Double
        Get
            Dim MyReturn As Double
            MyReturn = Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2 + CharmferDX)
            Return MyReturn
        End Get
    End Property
    ''' <summary>
    ''' 求某一根根典型网格线的位置
    ''' </summary>
    ''' <param name="Edge">网格线之上或之下的表面</param>
    ''' <param name="Grid">网格对象</param>
    Public Shared Function GetVLine(ByVal Edge As PlaneSide, ByVal Grid As DataGrid) As Pline
        Dim X0 As Double, Angle As Double, Datas As BeamData.Datas, SizeData As BeamSize
        Dim Thickness As Double, ThisLine As Pline
        Datas = Edge.Datas
        SizeData = Datas.SizeData
        X0 = Grid.X0
        Thickness = Grid.Thickness
        If X0 < Thickness / 2 Then
            X0 = Thickness / 2
        End If
        If X0 > SizeData.SumL - Thickness / 2 Then
            X0 = SizeData.SumL - Thickness / 2
        End If
        ' The flag passed to GetCrossLine is True near either beam end. With a first span of 8000,
        ' X0 = 1500 is under 8000 / 4 = 2000 and takes the True branch.
        If X0 < SizeData.SpansL(0) / 4 Or SizeData.SumL - X0 < SizeData.SpansL(UBound(SizeData.SpansL)) / 4 Then
            ThisLine = Edge.GetCrossLine(X0, True)
        Else
            ThisLine = Edge.GetCrossLine(X0, False)
        End If
        Dim TempXY() As Double
        ' The pivot is where the cross line meets the edge's centre line, so rotating the grid
        ' keeps it anchored on that line.
        TempXY = Cross.GetIntersection(Edge.CenterLine, ThisLine)
        ' Degrees to radians, since 4 * Atan(1) is pi: a Grid.Angle of 90 gives pi/2.
        Angle = (Grid.Angle) * (4 * Atan(1)) / 180
        ThisLine = ThisLine.Rotate(TempXY, Angle)
        Return ThisLine
    End Function
    ''' <summary>
    ''' 用于拾取顶板/底板时与侧边求交
    ''' </summary>
    ''' <param name="TopEdge">顶边界</param>
    ''' <param name="LowEdge">底边界</param>
    Public Sub GetTrimLine(ByVal TopEdge As Pline, ByVal LowEdge As Pline)
        '向外延伸一定长度
        Dim NewTopEdge, NewLowEdge As Pline
        ' Lengthening both plate edges keeps them long enough to reach the offset lines even after
        ' those lines are shifted out to the side and chamfer distances.
        NewTopEdge = TopEdge.Extend(100, 100)
        NewLowEdge = LowEdge.Extend(100, 100)
        '左侧拾取面
        Dim DSetLine As Pline, Dx As Double
        ' Offset distance from the centre line; when LeftSideX1 is floored at 0 this equals X0, so
        ' the pick line sits at the beam start.
        Dx = Abs(LeftSideX1 - X0)
        DSetLine = OffSet.OffsetAtLeft(CenterLine, Dx)
        ' Trimming between the plate edges and then extending again gives a pick line that crosses
        ' both plates; GetLeftLine later intersects it with the plate curves.
        LeftTrimer1 = GetTrim.Trim(DSetLine, NewTopEdge, NewLowEdge)
        LeftTrimer1 = LeftTrimer1.Extend(100, 100)
        '右侧拾取面
        Dx = Abs(RightSideX1 - X0)
        DSetLine = OffSet.OffsetAtRight(CenterLine, Dx)
        RightTrimer1 = GetTrim.Trim(DSetLine, NewTopEdge, NewLowEdge)
        RightTrimer1 = RightTrimer1.Extend(10, 10)
        '如果没有倒角则只有一个
        '左下角拾取面
        Dx = Abs(LeftCornerX0 - X0)
        DSetLine = OffSet.OffsetAtLeft(CenterLine, Dx)
        LeftTrimer0 = GetTrim.Trim(DSetLine, NewTopEdge, NewLowEdge)
        LeftTrimer0 = LeftTrimer0.Extend(10, 10)
        '右下角拾取面
        Dx = Abs(RightCornerX0 - X0)
        DSetLine = OffSet.OffsetAtRight(CenterLine, Dx)
        RightTrimer0 = GetTrim.Trim(DSetLine, NewTopEdge, NewLowEdge)
        RightTrimer0 = RightTrimer0.Extend(10, 10)
    End Sub
    ''' <summary>
    ''' 求顶板曲线及底板曲线同网格线脚手架点的左侧线
    ''' </summary>
    ''' <param name="TopLine0">顶板曲线</param>
    ''' <param name="LowLine0">底板曲线</param>
    ''' <param name="TopLine1">和底板相交后的顶板曲线</param>
    ''' <param name="LowLine1">和顶板相交后的底板曲线</param>
    Public Sub GetLeftLine(ByVal TopLine0 As Pline, ByVal LowLine0 As Pline,
                           ByVal TopLine1 As Pline, ByVal LowLine1 As Pline)
        ' GetTrimLine must have run first, because LeftTrimer1 is read below. If either plate
        ' curve is missing, every left-side field keeps its previous value.
        If TopLine0 Is Nothing Or LowLine0 Is Nothing Then Exit Sub
        '求平面1，左侧面与顶底板的交线
        LeftLine0 = GetPline(TopLine0, LowLine0, True)
        If CharmferWidth > 0 And LeftLine0 IsNot Nothing Then
            '平面2，侧边、辅助面与顶板和底板的交线
            LeftLine1 = GetTrim.Trim(LeftTrimer1, TopLine1, LowLine1)
            '左上倒角面,连接在水平获边界上
            LeftTopCornerLine = GetCharmferLine(LeftLine0, LeftTrimer1, TopLine1)
            '左下倒角面，连接在水平底边界上
            LeftLowCornerLine = GetLowCharmferLine(LeftLine0, LeftTrimer1, LowLine1)
        End If
    End Sub
    ''' <summary>
    ''' 求顶板曲线及底板曲线同网格线脚手架点的右侧线
    ''' </summary>
    ''' <param name="TopLine0">顶板曲线</param>
    ''' <param name="LowLine0">底板曲线</param>
    ''' <param name="TopLine1">和底板相交后的顶板曲线</param>
    ''' <param name="LowLine1">和顶板相交后的底板曲线</param>
    Public Sub GetRightLine(ByVal TopLine0 As Pline, ByVal LowLine0 As Pline,
                            ByVal TopLine1 As Pline, ByVal LowLine1 As Pline)
        If TopLine0 Is Nothing Or LowLine0 Is Nothing Then Exit Sub
        '求平面1，右侧面与顶底板的交线
        RightLine0 = GetPline(TopLine0, LowLine0, 1)
        If CharmferWidth > 0 And RightLine0 IsNot Nothing Then
            '平面2，侧边、辅助面与顶板和底板的交线
            RightLine1 = GetTrim.Trim(RightTrimer1, TopLine1, LowLine1)
            '右上倒角面
            RightTopCornerLine = GetCharmferLine(RightLine0, RightTrimer1, TopLine1)
            '右下倒角面，连接在水平底边界上
            RightLowCornerLine = GetLowCharmferLine(RightLine0, RightTrimer1, LowLine1)
        End If
    End Sub
    Private Function GetCharmferLine(ByVal LeftLine0 As Pline, ByVal LeftTrimer1 As Pline,
                                    ByVal LeftTopLine As Pline) As Pline
        Dim MyReturn As Pline, Pt As Point
        ' Widths under 0.002 count as no chamfer. The result runs from the face line's
        ' second-to-last point, through the pick line's crossing with the top plate, to the last
        ' point, which GetPline sets at the chamfer edge's top-plate crossing.
        If CharmferWidth < 0.002 Or (LeftLine0.Pts Is Nothing OrElse LeftLine0.Pts.Count < 2) Then
            Return Nothing
        End If
        MyReturn = New Pline
        Pt = New Point
        Pt.Pt = LeftLine0.Pts(LeftLine0.Pts.Count - 2).Pt
        MyReturn.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt = Cross.GetIntersection(LeftTrimer1, LeftTopLine)
        MyReturn.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt = LeftLine0.Pts(LeftLine0.Pts.Count - 1).Pt
        MyReturn.Pts.Add(Pt)
        Return MyReturn
    End Function
    Private Function GetLowCharmferLine(ByVal LeftLine0 As Pline, ByVal LeftTrimer1 As Pline, ByVal LeftLowLine As Pline) As Pline
        Dim MyReturn As Pline, Pt As Point
        ' The lower counterpart runs from the face line's first point, the bottom-plate crossing,
        ' through the pick line's crossing with the bottom plate, to the second point.
        If CharmferWidth < 0.002 Or (LeftLine0.Pts Is Nothing OrElse LeftLine0.Pts.Count < 2) Then
            Return Nothing
        End If
        MyReturn = New Pline
        Pt = New Point
        Pt.Pt = LeftLine0.Pts(0).Pt
        MyReturn.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt = Cross.GetIntersection(LeftTrimer1, LeftLowLine)
        MyReturn.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt = LeftLine0.Pts(1).Pt
        MyReturn.Pts.Add(Pt)
        Return MyReturn
    End Function
    ''' <summary>
    ''' 求网格侧面与顶底板的交线
    ''' </summary>
    ''' <param name="TopLine0">顶部线</param>
    ''' <param name="LowLine0">底部线</param>
    ''' <param name="Sgn">-1--左侧，1--右侧</param>
    Private Function GetPline(ByVal TopLine0 As Pline, ByVal LowLine0 As Pline, ByVal Sgn As Short) As Pline
        Dim TempPline As Pline, Pt As Point
        Dim EdgeX As Double, EdgeTopLine As Pline, EdgeLowLine As Pline
        Dim Dyc1 As Double, Dyc2 As Double, ExtTopLine As Pline, ExtLowLine As Pline
        Dim ND1 As Pline, NI1 As Pline
        If TopLine0 Is Nothing Or LowLine0 Is Nothing Then Return Nothing
        If Sgn > 0 Then
            EdgeX = Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2)
        Else
            EdgeX = Max(0, X0 - Grid.Thickness / 2)
        End If
        '求顶底板的分隔线，上部为设定段，下部为梁的中线段
        EdgeLowLine = OffSet.Offset(CenterLine, EdgeX - X0)
        If Sgn > 0 Then
            ' The second EdgeX adds CharmferDX, so a CharmferDX of 15 puts the right edge at 525,
            ' an offset of +25.
            EdgeX = Min(Datas.SizeData.SumL, X0 + Grid.Thickness / 2 + CharmferDX)
        Else
            EdgeX = Max(0, X0 - Grid.Thickness / 2 - CharmferDX)
        End If
        ' A chamfer edge that comes within 0.001 of the beam start or end yields no face line.
        If (Sgn < 0 And EdgeX < 0.001) Or (Sgn > 0 And Datas.SizeData.SumL - EdgeX < 0.001) Then Return Nothing
        EdgeTopLine = OffSet.Offset(CenterLine, EdgeX - X0)
        ExtTopLine = TopLine0.Extend(10, 10)
        ExtLowLine = LowLine0.Extend(10, 10)
        ND1 = OffSet.Offset(ExtTopLine, CharmferDY)   '上边线
        NI1 = OffSet.Offset(ExtLowLine, -CharmferDY) '下边线
        ' The face line is trimmed between the plate curves offset by +CharmferDY and -CharmferDY,
        ' so its straight part ends on those offset curves.
        TempPline = GetTrim.Trim(EdgeLowLine, ND1, NI1)
        If TempPline Is Nothing Then TempPline = New Pline
        Pt = New Point
        ' The chamfer edge's top-plate crossing becomes the last point. If there is no crossing,
        ' the current last point is repeated so that the indices read by the chamfer functions
        ' still hold.
        Pt.Pt = Cross.GetIntersection(EdgeTopLine, ExtTopLine)
        If Pt.Pt IsNot Nothing Then
            Dyc1 = Geometry.Distance(Pt.Pt, TempPline.Pt1)
            Dyc2 = Geometry.Distance(Pt.Pt, TempPline.Pt2)
            TempPline.Pts.Add(Pt)
        ElseIf TempPline IsNot Nothing AndAlso TempPline.Pts IsNot Nothing AndAlso TempPline.Pts.Count > 0 Then
            '如果没有交点则取线的末端
            TempPline.Pts.Add(TempPline.Pts(TempPline.Pts.Count - 1))
        End If
        Pt = New Point
        ' The bottom-plate crossing goes first, giving the order bottom crossing, face segment,
        ' top crossing.
        Pt.Pt = Cross.GetIntersection(EdgeTopLine, ExtLowLine)
        If Pt.Pt IsNot Nothing Then
            Dyc1 = Geometry.Distance(Pt.Pt, TempPline.Pt1)
            Dyc2 = Geometry.Distance(Pt.Pt, TempPline.Pt2)
            TempPline.Pts.Insert(0, Pt)
        ElseIf TempPline IsNot Nothing AndAlso TempPline.Pts IsNot Nothing AndAlso TempPline.Pts.Count > 0 Then
            TempPline.Pts.Insert(0, TempPline.Pts(0))
        End If
        If TempPline Is Nothing AndAlso TempPline.Pts IsNot Nothing AndAlso TempPline.Pts.Count > 0 Then
            TempPline = TempPline.Opposite
        End If
        Return TempPline
    End Function
    ''' <summary>
    ''' 取网格线的四根X线
    ''' </summary>
    ''' <param name="CenterLine">顶板的基准线</param>
    Public Sub GetXLine(ByVal CenterLine As Pline)
        With Grid
            ' With Holes either Nothing or empty (UBound -1), all hole arrays keep their previous
            ' contents.
            If IsNothing(.Holes) Then
                Exit Sub
            ElseIf UBound(.Holes) = -1 Then
                Exit Sub
            End If
        End With
        Dim Angle As Double, JZX As Line
        Dim XLine0 As Pline, XLine1 As Pline
        XLine0 = OffSet.OffsetAtLeft(CenterLine, Grid.Thickness / 2)  '顶视图时的顶
        XLine1 = OffSet.OffsetAtRight(CenterLine, Grid.Thickness / 2)
        ' ReDim without Preserve discards the results of any earlier call.
        ReDim TopXLine0(UBound(Grid.Holes))
        ReDim TopXLine1(UBound(Grid.Holes))
        ReDim LowXLine0(UBound(Grid.Holes))
        ReDim LowXLine1(UBound(Grid.Holes))
        ReDim TopXLineZ0(UBound(Grid.Holes))
        ReDim TopXLineZ1(UBound(Grid.Holes))
        ReDim LowXLineZ0(UBound(Grid.Holes))
        ReDim LowXLineZ1(UBound(Grid.Holes))
        For i As Integer = 0 To UBound(Grid.Holes)
            ' The angle is taken at Grid.X0 and is the same for every hole.
            Angle = Edge.GetAlignGridAngle(Grid.X0)
            Dim DataOne As DataIO.Datas
            Dim TempPt1() As Double
            DataOne = Edge.RouteData
            TempPt1 = DataOne.GetSidePoint(X0 + Edge.Datas.BeamStartSideX, Grid.Holes(i).HoleCenterX, Nothing)
            JZX = New Line
            ' JZX spans the grid thickness through the hole point, then is turned by -Angle about
            ' that point.
            JZX.Pt1 = XLine0.GetNearestPt(TempPt1)
            JZX.Pt2 = XLine1.GetNearestPt(TempPt1)
            JZX = JZX.Rotate(TempPt1, -Angle)
            ' Each edge is the axis offset by half the hole width, with the inner edges moved back
            ' by HoleTopDx or HoleLowDx. It is then extended and trimmed to the two faces, so it
            ' spans exactly the grid thickness.
            TopXLine0(i) = OffSet.Offset(JZX, -Grid.Holes(i).HoleWidth / 2)
            TopXLine1(i) = OffSet.Offset(JZX, -Grid.Holes(i).HoleWidth / 2 + Grid.Holes(i).HoleTopDx)
            LowXLine0(i) = OffSet.Offset(JZX, Grid.Holes(i).HoleWidth / 2)
            LowXLine1(i) = OffSet.Offset(JZX, Grid.Holes(i).HoleWidth / 2 - Grid.Holes(i).HoleLowDx)
            TopXLine0(i) = GetTrim.Trim(TopXLine0(i).Extend(10, 10), XLine0, XLine1)
            TopXLine1(i) = GetTrim.Trim(TopXLine1(i).Extend(10, 10), XLine0, XLine1)
            LowXLine0(i) = GetTrim.Trim(LowXLine0(i).Extend(10, 10), XLine0, XLine1)
            LowXLine1(i) = GetTrim.Trim(LowXLine1(i).Extend(10, 10), XLine0, XLine1)
            ' With HoleCenterX 300, HoleWidth 100, HoleTopDx 10 and HoleLowDx 5, these give
            ' TopXLineZ0 250, LowXLineZ0 350, TopXLineZ1 260 and LowXLineZ1 345.
            TopXLineZ0(i) = Grid.Holes(i).HoleCenterX - Grid.Holes(i).HoleWidth / 2
            LowXLineZ0(i) = Grid.Holes(i).HoleCenterX + Grid.Holes(i).HoleWidth / 2
            TopXLineZ1(i) = Grid.Holes(i).HoleCenterX - Grid.Holes(i).HoleWidth / 2 + Grid.Holes(i).HoleTopDx
            LowXLineZ1(i) = Grid.Holes(i).HoleCenterX + Grid.Holes(i).HoleWidth / 2 - Grid.Holes(i).HoleLowDx
        Next
    End Sub
    ''' <summary>
    ''' Builds a segment whose two ends are where JZX crosses Line0 and where it crosses Line1.
    ''' </summary>
    Private Function GetLine(ByVal Line0 As Pline, ByVal Line1 As Pline, ByVal JZX As Line) As Line
        Dim MyReturn As New Line
        MyReturn.Pt1 = Cross.GetIntersection(Line0, JZX)
        MyReturn.Pt2 = Cross.GetIntersection(Line1, JZX)
        Return MyReturn
    End Function
End Class
