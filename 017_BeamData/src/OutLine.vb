Imports DataIO
Imports Maths
Imports Shape
Imports Entity

''' <summary>
''' Holds one beam cross-section in section coordinates: x runs across the section with the left
''' flange tip at -LeftL and the right at RightL, and Pt(1) is height. GetOutPLine must run before
''' the outline and corner fields below are read, because the constructor sets only OutSec, BeamH
''' and TopLine.
''' </summary>
Public Class OutLine
    Public OutSec As DataOutSec             '所对应的原始布剖面数据
    Public OutPLine As Pline                '梁外轮廓
    ''' <summary>
    ''' Passed to ForOutLine.GetBottomCornerLine, so it sets where the bottom line sits below the
    ''' top surface.
    ''' </summary>
    Public BeamH As Double                  '梁高        
    Public TopLine As Pline                 '顶面所在的线
    Public BottomLine As Pline              '底所在的线
    ''' <summary>
    ''' This field and the other corner, line and centre fields below stay Nothing until GetOutPLine
    ''' fills them.
    ''' </summary>
    Public LeftTopCorner() As Double        '左边腹板与顶面的角点位置
    Public RightTopCorner() As Double       '右侧腹板与顶面的角点位置
    Public LeftLowCorner() As Double        '左底板
    Public RightLowCorner() As Double
    ''' <summary>
    ''' Pt1 and Pt2 hold the same arrays as LeftLowCorner and LeftTopCorner, not copies, so changing
    ''' a corner's elements also moves the web line.
    ''' </summary>
    Public LeftWebSide As Line              '左侧腹板
    Public RightWebSide As Line
    Public LeftArmLowLine As Pline          '左侧翼展底面在线
    Public RightArmLowLine As Pline
    Public LeftArmSide As Pline             '左侧翼展侧面线
    Public RightArmSide As Pline
    Public LeftArmMidPt() As Double         '左翼中间点，用于扣圆心
    Public RightArmMidPt() As Double
    ''' <summary>
    ''' Filled only when the matching fillet radius is above 0.01; otherwise it keeps its earlier
    ''' value, which is Nothing on a new instance.
    ''' </summary>
    Public LeftTopArcCenter() As Double     '左上圆角扣圆心
    Public RightTopArcCenter() As Double
    Public LeftLowArcCenter() As Double     '左下圆角扣圆心
    Public RightLowArcCenter() As Double
    Public LeftLastArmSide As Line          '最后单元的左翼展侧板
    Public RightLastArmSide As Line
    Public LeftLastArmLowLine As Pline      '最后单元的左翼展侧板
    Public RightLastArmLowLine As Pline
    ''' <summary>
    ''' When OutSec is Nothing the constructor returns at once and every field stays Nothing. Later
    ''' members then need a real section, since the fillet properties and the arm helpers all read
    ''' OutSec.
    ''' </summary>
    Public Sub New(ByVal OutSec As DataOutSec, ByVal BeamHeight As Double)
        If OutSec Is Nothing Then Exit Sub
        Me.OutSec = OutSec
        BeamH = BeamHeight

        ' Starts as the raw top polyline; GetOutPLine replaces it with the line from
        ' ForOutLine.GetTrueTopLine.
        TopLine = OutSec.TopPLine

    End Sub
    ''' <summary> 将截面数据，转化为轮廓线 </summary>
    ''' <returns></returns>
    Public Function GetCornerPt() As Curve
        '原始数据，上面已赋值（截面高度）
        '组成梁所应用的数据，复制过来
        Dim CornerPt As New Curve
        CornerPt = New Curve()


        '1输入顶面的点，(可能为曲面，故应是多个点组成)
        Dim PL As Pline = GetTrueTopLine(Me.OutSec)
        ' The top points are read in reverse order, so the closed ring starts at the far end of
        ' the top line and turns down the left side next.
        For i As Integer = PL.PtNum - 1 To 0 Step -1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt.Clone

            CornerPt.Corner.Add(Pt)
        Next

        '2左边面上的点(侧面)
        PL = GetLeftArmSide(Me.OutSec)
        For i As Integer = 0 To PL.PtNum - 1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt.Clone

            CornerPt.Corner.Add(Pt)
        Next

        '3添加翼缘底部点集
        Dim Arc As Shape.Curve = ForOutLine.GetLeftArmLowPts(Me.OutSec, LeftTopFilletR)
        For i As Integer = 0 To Arc.Corner.Count - 1
            CornerPt.Corner.Add(Arc.Corner(i))
        Next


        '3添加腹板处点集(低部)
        PL = ForOutLine.GetBottomCornerLine(Me.OutSec, BeamH)
        For i As Integer = 0 To PL.Pts.Count - 1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt.Clone

            ' Only the two web corners at the ends of the bottom line are rounded, each with its
            ' own side's radius, as in the half outlines.
            If i = 0 Then
                Pt.Radius = LeftLowFilletR
            ElseIf i = PL.Pts.Count - 1 Then
                Pt.Radius = RightLowFilletR
            End If
            CornerPt.Corner.Add(Pt)
        Next

        Arc = ForOutLine.GetRightArmLowPts(Me.OutSec, RightTopFilletR)
        For i As Integer = 0 To Arc.Corner.Count - 1
            CornerPt.Corner.Add(Arc.Corner(i))
        Next

        '6右侧侧边的点
        PL = ForOutLine.GetRightArmSide(Me.OutSec)

        ' The right side is read in reverse so that the ring climbs back up to where the top line
        ' began.
        For i As Integer = PL.PtNum - 1 To 0 Step -1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt


            CornerPt.Corner.Add(Pt)
        Next
        '清理点集，即删除相邻重合点
        CornerPt = CornerPt.ClearPt

        ' Closing joins the last right-side point back to the first top point, so the top line
        ' needs no repeated end point.
        CornerPt.Closed = True
        CornerPt.Hollow = False
        Return CornerPt
    End Function
    ''' <summary> 获取外轮廓 </summary>
    Public Sub GetOutPLine()


        ' The outline is built from GetCornerPt first; the remaining fields come straight from the
        ' same OutSec through the ForOutLine helpers, so they are independent of the outline's
        ' point order.
        Dim Curve As Curve = Me.GetCornerPt
        OutPLine = Curve.GetPLine

        TopLine = ForOutLine.GetTrueTopLine(Me.OutSec)
        BottomLine = ForOutLine.GetBottomCornerLine(Me.OutSec, BeamH)

        LeftTopCorner = ForOutLine.GetLeftTopCornerPt(Me.OutSec)

        RightTopCorner = ForOutLine.GetRightTopCornerPt(Me.OutSec)

        ' The web corners at the bottom are the first and last points of the bottom line. Their
        ' arrays are cloned, so editing BottomLine later does not move them.
        LeftLowCorner = BottomLine.Pt1.Clone
        RightLowCorner = BottomLine.Pt2.Clone

        LeftWebSide = New Line
        LeftWebSide.Pt1 = LeftLowCorner
        LeftWebSide.Pt2 = LeftTopCorner

        RightWebSide = New Line
        RightWebSide.Pt1 = RightLowCorner
        RightWebSide.Pt2 = RightTopCorner

        LeftArmLowLine = ForOutLine.GetLeftArmLowPLine(Me.OutSec)
        RightArmLowLine = ForOutLine.GetRightArmLowPLine(Me.OutSec)

        LeftArmSide = ForOutLine.GetLeftArmSide(Me.OutSec)
        RightArmSide = ForOutLine.GetRightArmSide(Me.OutSec)

        LeftArmMidPt = ForOutLine.GetLeftArmMidPt(Me.OutSec)
        RightArmMidPt = ForOutLine.GetRightArmMidPt(Me.OutSec)

        LeftLastArmSide = ForOutLine.GetLeftLastArmSide(Me.OutSec)
        RightLastArmSide = ForOutLine.GetRightLastArmSide(Me.OutSec)

        LeftLastArmLowLine = ForOutLine.GetLeftLastArmLowLine(Me.OutSec)
        RightLastArmLowLine = ForOutLine.GetRightLastArmLowLine(Me.OutSec)

        ' A top fillet centre needs three points: a point on the flange, the top corner and the
        ' bottom corner. The 0.01 threshold skips radii that are zero or too small to matter.
        If LeftTopFilletR > 0.01 Then
            Dim PtArc As Double()
            ' When the flange has no middle point, the end of the arm side line stands in as the
            ' third point for the fillet geometry.
            If LeftArmMidPt Is Nothing Then
                PtArc = LeftArmSide.Pt2
            Else
                PtArc = LeftArmMidPt
            End If
            LeftTopArcCenter = Geometry.GetArcMidPt(PtArc, LeftTopCorner, LeftLowCorner, LeftTopFilletR)
        End If


        If RightTopFilletR > 0.01 Then
            Dim PtArc As Double()
            If RightArmMidPt Is Nothing Then
                PtArc = RightArmSide.Pt2
            Else
                PtArc = RightArmMidPt
            End If
            RightTopArcCenter = Geometry.GetArcMidPt(PtArc, RightTopCorner, RightLowCorner, RightTopFilletR)
        End If


        ' A bottom fillet is placed between the web line and the bottom line, so its three points
        ' are the top corner, the bottom corner and the opposite bottom corner.
        If LeftLowFilletR > 0.01 Then
            LeftLowArcCenter = Geometry.GetArcMidPt(LeftTopCorner, LeftLowCorner, RightLowCorner, LeftLowFilletR)
        End If


        If RightLowFilletR > 0.01 Then
            RightLowArcCenter = Geometry.GetArcMidPt(RightTopCorner, RightLowCorner, LeftLowCorner, RightLowFilletR)
        End If

    End Sub
    ''' <summary> 获取左侧外轮廓 </summary>
    ''' <returns></returns>
    Public Function GetLeftSidePLine() As Pline
        Dim CornerPt As New Curve
        CornerPt = New Curve()

        '1左边面上的点(侧面)
        Dim PL As Pline = GetLeftArmSide(Me.OutSec)
        For i As Integer = 0 To PL.PtNum - 1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt.Clone

            CornerPt.Corner.Add(Pt)
        Next

        '2添加翼缘底部点集,不需要圆弧
        Dim Arc As Shape.Curve = ForOutLine.GetLeftArmLowPts(Me.OutSec, LeftTopFilletR)
        For i As Integer = 0 To Arc.Corner.Count - 1
            CornerPt.Corner.Add(Arc.Corner(i))
        Next


        ' The bottom line is cut at the line from Line.GetVLine(0), so this half holds only its
        ' own share of the bottom, unlike GetCornerPt, which takes the whole bottom line.
        Dim VLine As Line = Line.GetVLine(0)

        Dim BottomPline As Pline = ForOutLine.GetBottomCornerLine(Me.OutSec, BeamH)
        Dim LeftPline As Pline = GetTrim.TrimRight(BottomPline, VLine)

        '3添加腹板处点集(低部)
        For i As Integer = 0 To LeftPline.Pts.Count - 1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = LeftPline.Pts(i).Pt.Clone
            ' Only the first bottom point, the left web corner, is rounded; the cut end at the
            ' split line stays sharp.
            If i = 0 Then
                Pt.Radius = LeftLowFilletR
            End If
            CornerPt.Corner.Add(Pt)
        Next
        CornerPt = CornerPt.ClearPt

        Return CornerPt.GetPLine
    End Function

    ''' <summary> 获取右侧外轮廓 </summary>
    ''' <returns></returns>
    Public Function GetRightSidePLine() As Pline
        Dim CornerPt As New Curve
        CornerPt = New Curve()

        Dim VLine As Line = Line.GetVLine(0)

        Dim BottomPline As Pline = ForOutLine.GetBottomCornerLine(Me.OutSec, BeamH)
        ' Mirrors GetLeftSidePLine: the bottom is cut at the same split line, and the ring runs
        ' from the bottom out to the right side.
        Dim RightPline As Pline = GetTrim.TrimLeft(BottomPline, VLine)
        '1添加腹板处点集(低部)
        For i As Integer = 0 To RightPline.Pts.Count - 1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = RightPline.Pts(i).Pt.Clone
            ' Here the last trimmed bottom point is the right web corner, so it alone gets
            ' RightLowFilletR.
            If i = RightPline.Pts.Count - 1 Then
                Pt.Radius = RightLowFilletR
            End If

            CornerPt.Corner.Add(Pt)
        Next


        '2添加翼缘底部点集
        Dim Arc As Shape.Curve = ForOutLine.GetRightArmLowPts(Me.OutSec, RightTopFilletR)
        For i As Integer = 0 To Arc.Corner.Count - 1
            CornerPt.Corner.Add(Arc.Corner(i))
        Next
        '3右侧侧边的点
        Dim PL As Pline = GetRightArmSide(Me.OutSec)

        ' Read in reverse, as in GetCornerPt, so the polyline ends at the upper end of the right
        ' side.
        For i As Integer = PL.PtNum - 1 To 0 Step -1

            Dim Pt As New Shape.CornerPt

            Pt.Pt = PL.Pts(i).Pt


            CornerPt.Corner.Add(Pt)
        Next

        CornerPt = CornerPt.ClearPt
        Dim FP As Pline = CornerPt.GetPLine
        Return FP
    End Function
    ''' <summary>
    ''' The four fillet radii are read live from OutSec on every call, so any change to the section
    ''' data is seen without rebuilding.
    ''' </summary>
    Public ReadOnly Property LeftTopFilletR() As Double
        Get
            Return Me.OutSec.LeftR1
        End Get
    End Property
    Public ReadOnly Property RightTopFilletR() As Double
        Get
            Return Me.OutSec.RightR1
        End Get
    End Property
    Public ReadOnly Property LeftLowFilletR() As Double
        Get
            Return Me.OutSec.LeftR2
        End Get
    End Property
    Public ReadOnly Property RightLowFilletR() As Double
        Get
            Return Me.OutSec.RightR2
        End Get
    End Property

    ''' <summary>
    ''' Default property: an OutLine value can be indexed by x to get the top height there, for
    ''' example outline(-2.5). Before GetOutPLine it reads the raw TopPLine; after GetOutPLine it
    ''' reads the true top line.
    ''' </summary>
    Default Public ReadOnly Property TopYi(ByVal ToLeftSideX As Double) As Double
        Get
            Return TopLine.GetMidYFromX(ToLeftSideX)
        End Get
    End Property
    ''' <summary> 得到顶面点的最大URCS坐标 </summary>
    ''' <returns></returns>
    Public Function MaxTopY() As Double
        Dim BeamTop As Pline = Me.OutSec.TopPLine
        ' Starts at -1000, so a top polyline with no points returns -1000. The local name hides
        ' the default property inside this function.
        Dim TopYi As Double = -1000
        For i As Integer = 0 To BeamTop.PtNum - 1
            If TopYi < BeamTop.Pts(i).Pt(1) Then
                TopYi = BeamTop.Pts(i).Pt(1)
            End If
        Next
        Return TopYi
    End Function
    ''' <summary> 获取左侧翼缘顶部 </summary>
    ''' <returns></returns>
    Public Function GetLeftArmTopPt() As Double()
        Dim Pt(2) As Double
        Pt(0) = -Me.OutSec.LeftL
        ' Reads OutSec.TopPLine, while the last-unit helpers below read TopLine; the two differ
        ' only after GetOutPLine has replaced TopLine.
        Pt(1) = Me.OutSec.TopPLine.GetMidYFromX(Pt(0))
        Return Pt
    End Function
    ''' <summary> 获取右侧翼缘顶部 </summary>
    ''' <returns></returns>
    Public Function GetRightArmTopPt() As Double()
        Dim Pt(2) As Double
        Pt(0) = Me.OutSec.RightL
        Pt(1) = Me.OutSec.TopPLine.GetMidYFromX(Pt(0))
        Return Pt
    End Function

    ''' <summary> 获取左侧最后单元 </summary>
    ''' <returns></returns>
    Public Function GetLeftLastUnit() As Pline
        Dim Pline As New Pline

        ' With no last unit (LeftD0 below 0.001) the function returns Nothing, so callers must
        ' check for it.
        If Me.OutSec.LeftD0 < 0.001 Then Return Nothing
        Dim Pt As New Point
        Pt.Pt(0) = -Me.OutSec.LeftL

        Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0))
        Pline.Pts.Add(Pt)

        Pt = New Point
        ' The last unit lies outside the flange tip. Example: with LeftL 5 and LeftD0 0.6 the
        ' outer top point is at x = -5.6, and both bottom points sit LeftH1 below their top
        ' points.
        Pt.Pt(0) = Pline.Pts(0).Pt(0) - Me.OutSec.LeftD0
        Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0))

        Pline.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = Pline.Pts(1).Pt(0)
        Pt.Pt(1) = Pline.Pts(1).Pt(1) - Me.OutSec.LeftH1

        Pline.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = Pline.Pts(0).Pt(0)
        Pt.Pt(1) = Pline.Pts(0).Pt(1) - Me.OutSec.LeftH1

        Pline.Pts.Add(Pt)
        ' Four points, tip top, outer top, outer bottom and tip bottom, with no repeated first
        ' point and no closed flag.
        Return Pline
    End Function

    ''' <summary> 获取左侧最后单元翼缘顶部 </summary>
    ''' <returns></returns>
    Public Function GetLeftLastUnitTopPt() As Double()
        Dim Pt(2) As Double
        ' Same x as the outer edge of GetLeftLastUnit, so this and the low point below are its
        ' outer top and bottom corners.
        Pt(0) = -Me.OutSec.LeftL - Me.OutSec.LeftD0
        Pt(1) = TopLine.GetMidYFromX(Pt(0))
        Return Pt
    End Function
    ''' <summary> 获取左侧最后单元翼缘低部 </summary>
    ''' <returns></returns>
    Public Function GetLeftLastUnitLowPt() As Double()
        Dim Pt(2) As Double
        Pt(0) = -Me.OutSec.LeftL - Me.OutSec.LeftD0
        Pt(1) = TopLine.GetMidYFromX(Pt(0)) - Me.OutSec.LeftH1
        Return Pt
    End Function

    ''' <summary> 获取右侧最后单元 </summary>
    ''' <returns></returns>
    Public Function GetRightLastUnit() As Pline
        ' Mirror of GetLeftLastUnit with x measured rightward: the outer edge is at RightL +
        ' RightD0.
        Dim Pline As New Pline
        If Me.OutSec.RightD0 < 0.001 Then Return Nothing
        Dim Pt As New Point
        Pt.Pt(0) = Me.OutSec.RightL

        Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0))
        Pline.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = Pline.Pts(0).Pt(0) + Me.OutSec.RightD0
        Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0))

        Pline.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = Pline.Pts(1).Pt(0)
        Pt.Pt(1) = Pline.Pts(1).Pt(1) - Me.OutSec.RightH1

        Pline.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = Pline.Pts(0).Pt(0)
        Pt.Pt(1) = Pline.Pts(0).Pt(1) - Me.OutSec.RightH1

        Pline.Pts.Add(Pt)
        Return Pline
    End Function

    ''' <summary> 获取右侧最后单元翼缘顶部 </summary>
    ''' <returns></returns>
    Public Function GetRightLastUnitTopPt() As Double()
        Dim Pt(2) As Double
        Pt(0) = Me.OutSec.RightL + Me.OutSec.RightD0
        Pt(1) = TopLine.GetMidYFromX(Pt(0))
        Return Pt
    End Function
    ''' <summary> 获取右侧最后单元翼缘低部 </summary>
    ''' <returns></returns>
    Public Function GetRightLastUnitLowPt() As Double()
        Dim Pt(2) As Double
        Pt(0) = Me.OutSec.RightL + Me.OutSec.RightD0
        Pt(1) = TopLine.GetMidYFromX(Pt(0)) - Me.OutSec.RightH1
        Return Pt
    End Function
    ''' <summary> 获取3d形状 </summary>
    ''' <param name="Edge"></param>
    ''' <returns></returns>
    Public Overloads Shared Function Get3dSection(ByVal Edge As PlaneSide) As Pline()
        ' Collects section stations as route mileages, builds one 3D ring at each station that
        ' falls on this beam, and returns Nothing when none do.
        Dim SecXi() As Double   '梁分段加截面名
        '从中心线获取分段名
        SecXi = Edge.RouteData.GetDividedMileage(Edge.PlaneCenter.CenterOffset, Edge.RouteData.SEG, 2)
        ' The beam's start and end mileages are added so that both end faces always get a section.
        SecXi = Maths.Array.AddArray(SecXi, New Double() {0 + Edge.Datas.BeamStartSideX, Edge.Datas.SizeData.SumL + Edge.Datas.BeamStartSideX})

        Maths.Array.MintoMax(SecXi)

        Dim CurX As Double
        Dim Sec3d(UBound(SecXi)) As Pline
        Dim j As Integer
        ' Example: BeamStartSideX 100 and SumL 30 with divisions 95, 105 and 120 give sorted
        ' stations 95, 100, 105, 120, 130. The local x values are -5, 0, 5, 20, 30, and the four
        ' that lie within 0..30 are kept.
        For i As Integer = 0 To UBound(SecXi)
            CurX = SecXi(i) - Edge.Datas.BeamStartSideX
            ' The 0.0001 tolerance keeps the end stations even after rounding in the mileage
            ' arithmetic.
            If CurX > -0.0001 And CurX < Edge.Datas.SizeData.SumL + 0.0001 Then
                Sec3d(j) = Get3dSection(Edge, CurX)
                j += 1
            End If
        Next
        ' Sec3d was sized for every station, so it is shrunk to the j sections actually built.
        If j > 0 Then
            ReDim Preserve Sec3d(j - 1)
        Else
            Sec3d = Nothing
        End If


        Return Sec3d
    End Function
    ''' <summary> 将截面进行点的转化，即将点按UARS坐标系转到UCS下的坐标 </summary>
    ''' <param name="Edge"></param>
    ''' <param name="Xi"></param>
    ''' <returns></returns>
    Public Overloads Shared Function Get3dSection(ByVal Edge As PlaneSide, ByVal Xi As Double) As Pline
        ' Xi is local to the beam (0 at its start); the centre curve and the offset data below
        ' take the route mileage Xi + EdgeOffset.
        Dim HNow As Double = Edge.Datas.vSection.GetBeamHeight(Xi)

        '后面的立面会改变平面的数值，而这里坐标对应排列，用同样的变量要加个存储
        Dim SecData As DataOutSec = BeamData.OutSec.GetMidOutSecData(Xi, Edge)

        ' A fresh OutLine is built for each station, so the height and the section data can vary
        ' along the beam; GetOutPLine must run before OutPLine is read.
        Dim Edge_OutSec As OutLine = New OutLine(SecData, HNow)  '传入梁高，将实际体积转换成中心线所在位置
        Edge_OutSec.GetOutPLine()
        Dim LeftSidePt() As Double
        Dim EdgeOffset As Double = Edge.Datas.BeamStartSideX

        Dim L1 As Pline = SecData.TopPLine  '用于确定高度
        Dim LeftSideX1 As Double = SecData.ToCenter
        ' Two plan points at the same mileage, at offsets ToCenter and ToCenter + 100, set the
        ' direction across the road at this station. Their z is zeroed so that only plan position
        ' counts.
        Dim LeftSide1() As Double = Edge.PlaneCenter.CenterCurve.GetSidePoint(Xi + EdgeOffset, LeftSideX1)
        LeftSide1(2) = 0
        LeftSidePt = Edge.PlaneCenter.CenterCurve.GetSidePoint(Xi + EdgeOffset, LeftSideX1 + 100)
        LeftSidePt(2) = 0
        '求平面起始位置
        Dim Sec3d As New Pline

        ' MidOffset shifts each section x into the same offset frame that LeftSide1 and LeftSidePt
        ' use.
        Dim MidOffset As Double = DataIO.OffsetData.GetMidOffset(Edge.BeamSite.CenterOffset, EdgeOffset + Xi)

        For i As Integer = 0 To Edge_OutSec.OutPLine.PtNum - 1
            Dim LeftSide As Double = Edge_OutSec.OutPLine.Pts(i).Pt(0) + MidOffset
            Dim H As Double = Edge_OutSec.OutPLine.Pts(i).Pt(1)
            ' Geometry.PointAtLine receives the lateral value and the two plan points, and its
            ' result gives the plan x and y of the point.
            Dim Pt() As Double = Geometry.PointAtLine(LeftSide, LeftSidePt, LeftSide1)

            Dim Pt3d As New Entity.Point
            ' Plan x goes to X, section height to Y and plan y to Z, so the 3D points use Y as the
            ' vertical axis.
            Pt3d.Pt(0) = Pt(0)
            Pt3d.Pt(1) = H
            Pt3d.Pt(2) = Pt(1)
            Sec3d.Pts.Add(Pt3d)
        Next
        Return Sec3d
    End Function


    ''' <summary> 获取左侧翼缘下面第一条线 </summary>
    ''' <returns></returns>
    Public ReadOnly Property LeftArmLowStartLine() As Pline
        Get
            Dim Pline As New Pline

            Dim LeftSide As Double = -Me.OutSec.LeftL

            Dim H As Double = TopLine.GetMidYFromX(LeftSide)
            '1找到上面点的位置
            Dim ArmPline As Pline = TopLine.Extend(10, 10)

            ' The outer start point exists only when there is a last unit. It uses the top line
            ' extended by 10 at each end, since x = -LeftL - LeftD0 may lie beyond the top line's
            ' own points.
            If Me.OutSec.LeftD0 > 0.001 Then
                Dim Pt As New Point
                Pt.Pt(0) = LeftSide - Me.OutSec.LeftD0
                ' Like the tip point below, it is LeftH1 under the top surface, so the last unit's
                ' underside follows the top surface.
                Pt.Pt(1) = ArmPline.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.LeftH1
                Pline.Pts.Add(Pt)
            End If

            Dim P1 As New Point
            P1.Pt(0) = LeftSide
            P1.Pt(1) = H - Me.OutSec.LeftH1
            Pline.Pts.Add(P1)

            ' A two-segment flange needs LeftD2 above zero and strictly less than LeftD1. Example:
            ' LeftL 5, D1 2, D2 0.5 gives a break at x -4.5 at depth LeftH2; with D2 equal to D1
            ' the line goes straight to x -3 at depth LeftH3.
            If Me.OutSec.LeftD2 > 0.001 And Me.OutSec.LeftD1 - Me.OutSec.LeftD2 > 0.001 Then
                Dim Pt As New Point
                Pt.Pt(0) = LeftSide + Me.OutSec.LeftD2
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.LeftH2
                Pline.Pts.Add(Pt)
            Else
                Dim Pt As New Point
                Pt.Pt(0) = LeftSide + Me.OutSec.LeftD1
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.LeftH3
                Pline.Pts.Add(Pt)
            End If
            Return Pline
        End Get
    End Property
    ''' <summary> 获取翼缘下面最后一条线,截面时的准备 </summary>
    Public ReadOnly Property LeftArmLowEndLine() As Pline
        Get
            Dim Pline As New Pline

            Dim LeftSide As Double = -Me.OutSec.LeftL

            Dim H As Double = TopLine.GetMidYFromX(LeftSide)
            '1找到上面点的位置
            If Me.OutSec.LeftD2 > 0.001 And Me.OutSec.LeftD1 - Me.OutSec.LeftD2 > 0.001 Then
                ' Starts where the start line ends (the break point, or the tip for a one-segment
                ' flange), so the two lines share that point.
                Dim Pt As New Point
                Pt.Pt(0) = LeftSide + Me.OutSec.LeftD2
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.LeftH2
                Pline.Pts.Add(Pt)
            Else
                Dim Pt As New Point
                Pt.Pt(0) = LeftSide
                Pt.Pt(1) = H - Me.OutSec.LeftH1
                Pline.Pts.Add(Pt)
            End If


            '1端部多一个点
            Dim P0 As New Point
            ' The end point is always at the flange root, LeftD1 inside the tip and LeftH3 below
            ' the top.
            P0.Pt(0) = LeftSide + Me.OutSec.LeftD1
            P0.Pt(1) = TopLine.GetMidYFromX(P0.Pt(0)) - Me.OutSec.LeftH3
            Pline.Pts.Add(P0)

            Return Pline
        End Get
    End Property
    ''' <summary> 获取截面左侧边线 </summary>
    ''' <returns></returns>
    Public Function GetLaseLeftSideLine() As Line
        Dim Line As New Line

        ' A vertical line from y -100 to 100 at the outer edge of the last unit; when LeftD0 is 0
        ' it sits at the flange tip.
        Line.Pt1(0) = -Me.OutSec.LeftL - Me.OutSec.LeftD0
        Line.Pt1(1) = -100

        Line.Pt2(0) = -Me.OutSec.LeftL - Me.OutSec.LeftD0
        Line.Pt2(1) = 100

        Return Line
    End Function
    ''' <summary> 获取截面右侧边线 </summary>
    ''' <returns></returns>
    Public Function GetLaseRightSideLine() As Line
        Dim Line As New Line
        ' Mirror of the left edge line, at x = RightL + RightD0.
        Line.Pt1(0) = Me.OutSec.RightL + Me.OutSec.RightD0
        Line.Pt1(1) = -100
        Line.Pt2(0) = Me.OutSec.RightL + Me.OutSec.RightD0
        Line.Pt2(1) = 100

        Return Line
    End Function

    Public ReadOnly Property RightArmLowStartLine() As Pline
        Get
            Dim RigthSide As Double = Me.OutSec.RightL
            Dim H As Double = TopLine.GetMidYFromX(RigthSide)
            '以下很有意义，以前这里以上面为基准，将加一个临时的点，是为了数据表现的一致性，当前考虑，只要求数据方便易读，修改，删除，圆角等。
            '1顶面综合线
            Dim Top As Pline = TopLine.Extend(10, 10)   '延长10米，超过所有，计算出指定点的高度

            '2形成点集
            Dim ArmPline As New Pline

            '3是否有水平线段
            If Me.OutSec.RightD0 > 0.001 Then
                ' The right-hand mirror of LeftArmLowStartLine: the outer point sits RightD0
                ' beyond the tip, and its height is taken from the extended top line.
                Dim Pt As New Point
                Pt.Pt(0) = RigthSide + Me.OutSec.RightD0
                Pt.Pt(1) = Top.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.RightH1

                ArmPline.Pts.Add(Pt)
            End If

            ' The tip point is RightH1 below the top, which also puts it level with the bottom of
            ' the right last unit.
            Dim P1 As New Point
            P1.Pt(0) = RigthSide
            P1.Pt(1) = H - Me.OutSec.RightH1
            ArmPline.Pts.Add(P1)

            '5是否存在2段式翼板
            If Me.OutSec.RightD2 > 0.001 And Me.OutSec.RightD1 - Me.OutSec.RightD2 > 0.001 Then
                ' Inner points are measured inward by subtraction. Example: RightL 5 with RightD2
                ' 0.5 gives x 4.5, and with RightD1 2 the root is at x 3.
                Dim Pt As New Point
                Pt.Pt(0) = RigthSide - Me.OutSec.RightD2
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.RightH2
                ArmPline.Pts.Add(Pt)
            Else '1段式
                Dim Pt As New Point
                Pt.Pt(0) = RigthSide - Me.OutSec.RightD1
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.RightH3
                ArmPline.Pts.Add(Pt)
            End If
            Return ArmPline
        End Get
    End Property
    Public ReadOnly Property RightArmLowEndLine() As Pline
        Get

            Dim Pline As New Pline
            Dim RigthSide As Double = Me.OutSec.RightL

            Dim H As Double = TopLine.GetMidYFromX(RigthSide)

            '有2段时
            If Me.OutSec.RightD2 > 0.001 And Me.OutSec.RightD1 - Me.OutSec.RightD2 > 0.001 Then
                ' Starts at the break point when the flange has two segments, otherwise at the
                ' tip, matching the last point of RightArmLowStartLine.
                Dim Pt As New Point
                Pt.Pt(0) = RigthSide - Me.OutSec.RightD2
                Pt.Pt(1) = TopLine.GetMidYFromX(Pt.Pt(0)) - Me.OutSec.RightH2
                Pline.Pts.Add(Pt)
            Else '1段式
                Dim Pt As New Point
                Pt.Pt(0) = RigthSide
                Pt.Pt(1) = H - Me.OutSec.RightH1
                Pline.Pts.Add(Pt)
            End If


            '后面的TrimLeft会自动把小于右端点的删除
            Dim P0 As New Point
            ' The root point is RightD1 inside the tip and RightH3 below the top, matching the end
            ' of the one-segment start line.
            P0.Pt(0) = RigthSide - Me.OutSec.RightD1
            P0.Pt(1) = TopLine.GetMidYFromX(P0.Pt(0)) - Me.OutSec.RightH3
            Pline.Pts.Add(P0)


            Return Pline


        End Get
    End Property
End Class
