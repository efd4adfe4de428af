Imports Entity
Imports DataIO
Imports Maths
Imports Shape

''' <summary>
''' 绘制钢筋箱梁底板斜切块
''' </summary>
''' <remarks></remarks>
Public Class DeckSawBlock
    ''' <summary>
    ''' Supplies the H, L, B0, B1 and DB values exposed by the read-only properties.
    ''' </summary>
    Private mBlock As DataJaggedBlock
    ''' <summary>
    ''' Set by GetVerticlaSawBlock; both are Nothing when VCenterLine is not set.
    ''' </summary>
    Public SawPlineV As Pline, CenterPtV() As Double
    ''' <summary>
    ''' Filled by GetPlaneSawBlock, with one polyline per offset.
    ''' </summary>
    Public SawLineP0(), SawLineP1() As Pline    '垂直方向斜切钢筋
    Public SawBlockP As SawPlane
    Sub New(ByVal Block As DataJaggedBlock)
        mBlock = Block
    End Sub
    Public ReadOnly Property Height As Double
        Get
            Return mBlock.H
        End Get
    End Property
    Public ReadOnly Property Length As Double
        Get
            Return mBlock.L
        End Get
    End Property
    Public ReadOnly Property Width As Double
        Get
            Return mBlock.B0
        End Get
    End Property
    ''' <summary>
    ''' Half the width difference B1 - B0, plus DB here and minus DB in RightDX. For example, B1 =
    ''' 10, B0 = 6 and DB = 0.5 give LeftDX 2.5 and RightDX 1.5.
    ''' </summary>
    Public ReadOnly Property LeftDX As Double
        Get
            Return mBlock.B1 / 2 - mBlock.B0 / 2 + mBlock.DB
        End Get
    End Property
    Public ReadOnly Property RightDX As Double
        Get
            Return mBlock.B1 / 2 - mBlock.B0 / 2 - mBlock.DB
        End Get
    End Property
    Public Property VXLine As Pline    '定位垂直切块切割的下杆件或者母钢筋线
    Public Property StartSide As Boolean '切割块是否在单元/梁段开始位置
    ''' <summary>
    ''' 切割块置于箱梁顶板
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AtTop As Boolean
    ''' <summary>
    ''' 斜切块的顶板/底板长度方向定位线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VCenterLine As Pline
    ''' <summary>
    ''' 定位点所在的Xi
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CenterXi As Double
        Get
            ' Reads the X of VCenterLine's first point on the start side and of its last point
            ' otherwise, so VCenterLine must already be set.
            If StartSide Then
                Return VCenterLine.Pt1(0)
            Else
                Return VCenterLine.Pt2(0)
            End If
        End Get
    End Property
    '箱梁顶板/底板位于垂直方向的斜切块
    ''' <summary>
    ''' 绘制垂直方向斜切平面核心
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetVerticlaSawBlock()
        Dim SawBlock As New SawVertical
        If Not VCenterLine Is Nothing Then
            ' The centre point and the saw line both follow StartSide, so they describe the same
            ' end of VCenterLine.
            CenterPtV = SawBlock.GetCenterPt(StartSide, VCenterLine)
            SawPlineV = SawBlock.GetSawLine(VXLine, VCenterLine, Height, Length, StartSide, AtTop)
        Else
            SawPlineV = Nothing : CenterPtV = Nothing
        End If

    End Sub
    ''' <summary>
    ''' 斜切平面顶板/底板沿Y方向斜切钢筋放置
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetPlaneSawBlock(ByVal Edge As PlaneSide)
        ' Recomputes the vertical cut first, because the half-heights passed to SawPlane are
        ' measured from it.
        GetVerticlaSawBlock()
        Dim OffY() As Double = Nothing
        If SawPlineV Is Nothing Or CenterPtV Is Nothing Then
            SawLineP0 = Nothing : SawLineP1 = Nothing
        Else
            ' HalfH0 is the horizontal gap from the saw line's first vertex (the bar intersection)
            ' to the centre point. HalfH1 is the gap from the centre point to the second vertex.
            ' For example, a centre at X = 100, a first vertex at 100.2 and a second at 100.7 give
            ' 0.2 and 0.7.
            Dim HalfH0 As Double = Math.Abs(SawPlineV.Pts(0).Pt(0) - CenterPtV(0)), HalfH1 As Double = Math.Abs(CenterPtV(0) - SawPlineV.Pts(1).Pt(0))
            Dim Zsaw As SawPlane = New SawPlane(Edge, CenterXi, StartSide, Length, Width, LeftDX, RightDX, HalfH0, HalfH1)
            Zsaw.GetSawLine(OffY)
            SawLineP0 = Zsaw.SawLine0 : SawLineP1 = Zsaw.SawLine1
        End If
    End Sub
    ''' <summary>
    ''' 斜切块垂直面，切割钢筋，需要确定下杆件的位置/腹板的位置
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SawVertical
        ''' <summary>
        ''' 获取斜切块垂直面的定位点
        ''' </summary>
        ''' <param name="StartSide"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetCenterPt(ByVal StartSide As Boolean, ByVal VcenterLine As Pline) As Double()
            If StartSide Then
                Return VcenterLine.Pt1
            Else
                Return VcenterLine.Pt2
            End If
        End Function
        ''' <summary>
        ''' 获取垂直方向的切割钢筋线
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetSawLine(ByVal VXLine As Pline, ByVal VcenterLine As Pline, ByVal Height As Double, ByVal Length As Double, ByVal StartSide As Boolean, ByVal AtTop As Boolean) As Pline
            ' Either line being Nothing yields Nothing, which GetPlaneSawBlock treats as having no
            ' plane cut.
            If VcenterLine Is Nothing Or VXLine Is Nothing Then Return Nothing
            Dim MidPt() As Double = GetMidPoint(VXLine, VcenterLine, StartSide), pt2(2), pt3(2) As Double
            ' The second point moves inward by |Height·tan(angle)|, forward from the start end or
            ' backward from the end end. The third point lies a further Length along. For example,
            ' Height 0.3 with a tangent of 0.5 moves the point by 0.15.
            If StartSide Then
                pt2(0) = MidPt(0) + Math.Abs(Height * Math.Tan(VcenterLine.StartAngle))
                pt3(0) = pt2(0) + Length
            Else
                pt2(0) = MidPt(0) - Math.Abs(Height * Math.Tan(VcenterLine.EndAngle))
                pt3(0) = pt2(0) - Length
            End If
            ' A top-slab cut drops by Height, while a bottom-slab cut rises by Height.
            If AtTop Then
                pt2(1) = MidPt(1) - Height
            Else
                pt2(1) = MidPt(1) + Height
            End If
            ' The third point's Y is read from VXLine, so the cut returns to the bar line.
            pt3(1) = VXLine.GetMidYFromX(pt3(0))
            Dim Tpline As New Pline, TPT As Point = New Point
            ' The vertex order MidPt, pt2, pt3 matters, because GetPlaneSawBlock reads vertices 0
            ' and 1.
            TPT.Pt = MidPt : Tpline.Pts.Add(TPT)
            TPT = New Point : TPT.Pt = pt2 : Tpline.Pts.Add(TPT)
            TPT = New Point : TPT.Pt = pt3 : Tpline.Pts.Add(TPT)
            Return Tpline
        End Function
        ''' <summary>
        ''' Builds a line from Geometry.LeftPoint and RightPoint at distance 10 about VCenterLine's
        ''' first or last segment, then intersects VXLine with it to find where the cut starts.
        ''' </summary>
        Private Function GetMidPoint(ByVal VXLine As Pline, ByVal VCenterLine As Pline, ByVal StartSide As Boolean) As Double()
            Dim CLine1 As Line, CLine As Line, Ptline As Pline
            Ptline = VXLine
            CLine = New Line
            If StartSide Then
                CLine1 = VCenterLine.GetStartLine
                CLine.Pt1 = Geometry.LeftPoint(CLine1.Pt2, CLine1.Pt1, 10)
                CLine.Pt2 = Geometry.RightPoint(CLine1.Pt2, CLine1.Pt1, 10)
            Else
                CLine1 = VCenterLine.GetEndLine
                CLine.Pt1 = Geometry.LeftPoint(CLine1.Pt1, CLine1.Pt2, 10)
                CLine.Pt2 = Geometry.RightPoint(CLine1.Pt1, CLine1.Pt2, 10)
            End If

            Return Cross.GetIntersection(Ptline, CLine)
        End Function
    End Class
    ''' <summary>
    ''' 绘制平面斜切块
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class SawPlane
        ''' <summary>
        ''' One polyline per offset passed to GetSawLine.
        ''' </summary>
        Public SawLine0(), SawLine1() As Pline
        ''' <summary>
        ''' SawWL is used as a full cut width, with half of it applied on each side of the end
        ''' points.
        ''' </summary>
        Private SawWL, IniW, D1, D2, HalfH0, HalfH1 As Double      '斜切块平面几何尺寸
        Private pline2, pline1, pline12, pline0, pline11 As Pline      '左腹板线/右腹板线
        ''' <summary>
        ''' The cut width is the block width B0; D1 and D2 widen it at the anchor line. pline0 is
        ''' the cross line at CenterXi, pline12 the cross line HalfH0 back toward the beam end,
        ''' pline1 the cross line HalfH1 + Length into the beam, and pline11 the centre line.
        ''' </summary>
        Public Sub New(ByVal Edge As PlaneSide, ByVal CenterXi As Double, ByVal StartSide As Boolean, ByVal Length As Double, ByVal Width As Double,
                       ByVal LeftDX As Double, ByVal RightDX As Double, ByVal HalfH0 As Double, ByVal HalfH1 As Double)
            Dim Dir As Double = If(StartSide, 1.0, -1.0)
            SawWL = Width : IniW = Width : D1 = LeftDX : D2 = RightDX
            Me.HalfH0 = HalfH0 : Me.HalfH1 = HalfH1
            pline0 = Edge.GetCrossLine(CenterXi, False)
            pline12 = Edge.GetCrossLine(CenterXi - Dir * HalfH0, False)
            pline1 = Edge.GetCrossLine(CenterXi + Dir * (HalfH1 + Length), False)
            pline11 = Edge.PlaneCenter.CenterHLine
        End Sub
        ''' <summary>
        ''' 获取切割位置
        ''' </summary>
        ''' <param name="OffY"></param>
        ''' <remarks></remarks>
        Public Sub GetSawLine(ByVal OffY() As Double)
            ReDim SawLine0(UBound(OffY)), SawLine1(UBound(OffY))
            Dim LL As New Line
            For i As Integer = 0 To UBound(OffY)
                ' Each offset of pline11 is intersected with pline12 and pline0, giving the two
                ' ends of the SawLine0 cut.
                Dim PP1 As Pline = Offset.Offset(pline11, OffY(i))
                LL.Pt1 = Cross.GetIntersection(PP1, pline12)
                LL.Pt2 = Cross.GetIntersection(PP1, pline0)
                SawLine0(i) = New Pline
                Dim PL1 As New Point
                ' Two points are taken at SawWL / 2 around each end, and a fifth point repeats the
                ' first to close the outline.
                PL1.Pt = Geometry.LeftPoint(LL.Pt2, LL.Pt1, SawWL / 2)
                SawLine0(i).Pts.Add(PL1)

                PL1 = New Point : PL1.Pt = Geometry.RightPoint(LL.Pt2, LL.Pt1, SawWL / 2)
                SawLine0(i).Pts.Add(PL1)
                PL1 = New Point : PL1.Pt = Geometry.LeftPoint(LL.Pt1, LL.Pt2, SawWL / 2)
                SawLine0(i).Pts.Add(PL1)
                PL1 = New Point : PL1.Pt = Geometry.RightPoint(LL.Pt1, LL.Pt2, SawWL / 2)
                SawLine0(i).Pts.Add(PL1)
                PL1 = New Point : PL1.Pt = SawLine0(i).Pts(0).Pt
                SawLine0(i).Pts.Add(PL1)

                ' Pt2 still holds the pline0 intersection, so SawLine1 spans from pline0 to
                ' pline1.
                LL.Pt1 = Cross.GetIntersection(PP1, pline1)
                SawLine1(i) = New Pline
                ' Negative offsets add D1 to the LeftPoint side and D2 to the RightPoint side, and
                ' zero or positive offsets swap them. For example, SawWL 0.2, D1 0.05, D2 0.1 and
                ' OffY -1 give 0.15 and 0.2.
                If OffY(i) < 0 Then
                    PL1 = New Point : PL1.Pt = Geometry.LeftPoint(LL.Pt2, LL.Pt1, SawWL / 2 + D1)
                    SawLine1(i).Pts.Add(PL1)
                    PL1 = New Point : PL1.Pt = Geometry.RightPoint(LL.Pt2, LL.Pt1, SawWL / 2 + D2)
                    SawLine1(i).Pts.Add(PL1)
                Else
                    PL1 = New Point : PL1.Pt = Geometry.LeftPoint(LL.Pt2, LL.Pt1, SawWL / 2 + D2)
                    SawLine1(i).Pts.Add(PL1)
                    PL1 = New Point : PL1.Pt = Geometry.RightPoint(LL.Pt2, LL.Pt1, SawWL / 2 + D1)
                    SawLine1(i).Pts.Add(PL1)
                End If
                PL1 = New Point : PL1.Pt = Geometry.LeftPoint(LL.Pt1, LL.Pt2, SawWL / 2)
                SawLine1(i).Pts.Add(PL1)
                PL1 = New Point : PL1.Pt = Geometry.RightPoint(LL.Pt1, LL.Pt2, SawWL / 2)
                SawLine1(i).Pts.Add(PL1)
                PL1 = New Point : PL1.Pt = SawLine1(i).Pts(0).Pt
                SawLine1(i).Pts.Add(PL1)
            Next

        End Sub
        ''' <summary>
        ''' Returns 0 when Pre is Nothing. A Wait tendon is sampled at step 0.1 and read at X, while
        ''' the other locations read Cline at X.
        ''' </summary>
        Private Shared Function GetPreStressY(ByVal Pre As PreStress, ByVal Cline As Pline, ByVal Location As PreLocation, ByVal X As Double) As Double
            Dim YY As Double
            Dim CoV As Pline
            If Pre Is Nothing Then
                Return 0
            End If
            If Location = PreLocation.顶板纵向束 Then
                CoV = Pre.GetPLine(0.1)
                YY = CoV.GetMidYFromX(X)
            Else
                YY = Cline.GetMidYFromX(X)
            End If
            Return YY
        End Function
    End Class


End Class
