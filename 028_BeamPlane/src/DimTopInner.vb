Imports System.Math
Imports Maths.Geometry
Imports BeamData
''' <summary>
''' DimTopInner places dimensions for one drawing range of the top plan: the web thickness
''' across the section and the chamfers where grid lines meet the side webs. Every method reads
''' the PlaneSide, Datas, Sys and List that the constructor stores, so the constructor must run
''' before any of them.
''' </summary>
Public Class DimTopInner
    Friend PlaneSide As PlaneSide
    Friend _topPlane As PlaneTop
    Friend Datas As BeamData.Datas
    Friend _range As DrawingRangeP
    Dim Sys As SystemData.Datas
    ''' <summary>
    ''' Every dimension built here is collected in this List: aligned web dimensions go into
    ''' List.Adims, and chamfer dimensions are added by DimChamfer.GetDim(List).
    ''' </summary>
    Dim List As Entity.List
    Sub New(ByVal PlaneTop As PlaneTop, ByVal Range As DrawingRangeP, ByVal List As Entity.List)
        _topPlane = PlaneTop : _range = Range
        Sys = PlaneTop.Beam.MySys : Me.List = List
        ' PlaneSide is the PlaneTop's Edge, and Datas comes from that edge, so both always
        ' describe the same beam as _topPlane.
        PlaneSide = PlaneTop.Edge : Datas = PlaneSide.Datas
    End Sub

    Private Varegtrim As Boolean
    Property VerticalTrim As Boolean
        Get
            Return Varegtrim
        End Get
        Set(value As Boolean)
            Varegtrim = value
        End Set
    End Property
    ''' <summary>
    ''' Returning Nothing from a Boolean property yields False, so the left web is dimensioned
    ''' on every range part except RightEdge.
    ''' </summary>
    Overridable ReadOnly Property DimLeft As Boolean
        Get
            If _range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
                Return Nothing
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' The right web is dimensioned only on range part 0 or RightEdge, so part 0 gets both
    ''' sides.
    ''' </summary>
    Overridable ReadOnly Property DimRight As Boolean
        Get
            If _range.DwgPRange = 0 Or _range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
                Return True
            Else
                Return Nothing
            End If
        End Get
    End Property
    Sub GetDim(ByVal LeftWebSide As Entity.Pline, ByVal RightWebSide As Entity.Pline)
        ' Web dimensions are created before grid chamfer dimensions, and both are appended to
        ' the same List.
        GetWebDim(LeftWebSide, RightWebSide)
        GetGridDim()
    End Sub
    ''' <summary>标注左右侧腹板宽度</summary>
    Private Sub GetWebDim(ByVal LeftWebSide As Entity.Pline, ByVal RightWebSide As Entity.Pline)


        ' Dimension stations come from GetTopWebDimX for the range. If there are none, a
        ' single station at the range midpoint is used; for example, StartX 10 and EndX 30
        ' give a station at 20.
        Dim Xis() As Double = GetDimXi.GetTopWebDimX(Datas, _range.StartX, _range.EndX)
        If Xis Is Nothing Then
            ReDim Xis(0)
            Xis(0) = (_range.StartX + _range.EndX) / 2
        End If
        Dim Top As TopWebLine = _topPlane.WebLine
        For i As Integer = 0 To UBound(Xis)
            ' The strict comparisons skip any station lying exactly on a range end.
            If Xis(i) > _range.StartX And Xis(i) < _range.EndX Then
                Dim PM As Double
                If DimLeft Then
                    ' The thickness is scaled by sqrt(1 + i²) for the web slope i. For
                    ' example, LeftWEBi 0.75 gives PM 1.25, so a thickness of 0.4 is shown as
                    ' 0.5.
                    PM = (1 + Datas.OutSec(0).LeftWEBi ^ 2) ^ 0.5
                    CreateWebDim(Xis(i), Datas.Web.Webs(0), Top.SideWebLine.LeftPLine0, Top.SideWebLine.LeftWebSide, PM)
                End If
                If DimRight Then
                    PM = (1 + Datas.OutSec(0).RightWEBi ^ 2) ^ 0.5
                    ' The right side uses the last web section and passes RightWebSide as the
                    ' left line and RightPLine0 as the right line. The left side uses the
                    ' first section with LeftPLine0 and LeftWebSide.
                    CreateWebDim(Xis(i), Datas.Web.Webs(UBound(Datas.Web.Webs)), Top.SideWebLine.RightWebSide, Top.SideWebLine.RightPLine0, PM)
                End If
                If Top.MidWebLines IsNot Nothing Then
                    For i2 As Integer = 0 To UBound(Top.MidWebLines)
                        ' A middle web is dimensioned only where the station falls within its
                        ' StartX..EndX, widened by 0.001. It uses factor 1, so no slope
                        ' scaling is applied.
                        If Xis(i) > Top.MidWebLines(i2).StartX - 0.001 And Xis(i) < Top.MidWebLines(i2).EndX + 0.001 Then
                            CreateWebDim(Xis(i), Top.MidWebLines(i2).WebSections, _
                                                 Top.MidWebLines(i2).RightPLine0, _
                                                 Top.MidWebLines(i2).LeftPLine0, 1)
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' CreateWebDim builds one aligned dimension for the web thickness at station Xi, between
    ''' two web edge lines, and adds it to List.
    ''' </summary>
    Private Sub CreateWebDim(ByVal Xi As Double, ByVal Webs As List(Of WebSec), ByVal LeftPLine As Entity.Pline, ByVal RightPLine As Entity.Pline, ByVal PM As Double)
        ' If only one line is missing, the range's HTrim stands in for it further down.
        If LeftPLine Is Nothing And RightPLine Is Nothing Then Exit Sub
        Dim PLine As Entity.Pline '腹板的标注
        Dim PLine2 As Entity.Pline '腹板的标注
        ' The thickness is sampled at Xi and at 0.2 either side to detect whether it changes
        ' around the station.
        Dim W As Double = Web.GetWebThickness(Xi, Webs) * PM
        Dim W1 As Double = Web.GetWebThickness(Xi - 0.2, Webs) * PM
        Dim W2 As Double = Web.GetWebThickness(Xi + 0.2, Webs) * PM

        Dim Deg As Double = 0
        '而两侧夹点处不一样时，1.2斜交部分会变长，或者缩短
        If W1 > W + 0.0000001 Or (W1 < W - 0.001 And Abs(W2 - W) < 0.001) Then
            Deg = Sys.DimSpace
        ElseIf W2 > W + 0.0000001 Or (W2 < W - 0.001 And Abs(W1 - W) < 0.001) Then
            Deg = -Sys.DimSpace
        End If
        ' Each missing side halves W. For example, a width of 0.6 with no left line is
        ' labelled 0.3.
        If LeftPLine Is Nothing Then LeftPLine = _range.HTrim : W = W / 2
        If RightPLine Is Nothing Then RightPLine = _range.HTrim : W = W / 2
        Dim Dimtxt As String = Sys.DimTextReplace(W) '腹板宽度
        '得到底部竖向腹板边线
        PLine = PlaneSide.GetCrossLineAlignGrid(Xi, 0) '对齐左测轴线
        ' Deg is a drawing-scale offset, so it is divided by ScaleK before being added to the
        ' station X.
        PLine2 = PlaneSide.GetCrossLineAlignGrid(Xi + Deg / Sys.ScaleK, 0) '对齐右测轴线 比例换算
        Dim Line1 As New Entity.Line : Dim Line2 As New Entity.Line
        ' Line1 joins both web lines on the cross line at Xi, and Line2 joins them on the
        ' shifted cross line.
        Line1.Pt1 = Entity.Cross.GetIntersection(LeftPLine.Extend(100, 100), PLine)
        Line1.Pt2 = Entity.Cross.GetIntersection(RightPLine.Extend(100, 100), PLine)
        Line2.Pt1 = Entity.Cross.GetIntersection(LeftPLine.Extend(100, 100), PLine2)
        Line2.Pt2 = Entity.Cross.GetIntersection(RightPLine.Extend(100, 100), PLine2)
        Dim LineC As New Entity.Line : LineC.Pt1 = Line1.Pt2 : LineC.Pt2 = Line2.Pt2
        ' LinL runs from the left point on Line1 to the nearest point on LineC, the right web
        ' edge between the two cross lines, so the base line measures square to that edge.
        Dim LinL As New Entity.Line : LinL.Pt1 = Line1.Pt1 : LinL.Pt2 = LineC.GetNearestPt(Line1.Pt1)
        Dim d1 As Double = Distance(Line2.Pt1, LinL.Pt1)
        Dim d2 As Double = Distance(Line2.Pt2, LinL.Pt2)
        '创建标注的长度
        Dim Dim1 As New Entity.DimAligned(Sys)
        '标注线长度设置
        If d1 < d2 Then
            Dim1.RightLineLength = Abs(d2 - d1) / Sys.ScaleK
        Else
            Dim1.LeftLineLength = Abs(d2 - d1) / Sys.ScaleK
        End If
        ' An invalid LinL adds nothing. Otherwise the base line is passed through the range
        ' exchange first and then scaled about BasePt, and the text offset follows Deg.
        If LinL.Valid Then
            LinL = _range.Exchange.CoodinatesExchange(LinL)
            Dim1.BaseLine = Entity.Line.ChangeCoordinates(LinL, Sys.ScaleK, Sys.BasePt) '设置标注对象的基准线
            Dim1.TextReplace = Dimtxt '设置标注文字
            Dim1.TextDistance = Deg
            List.Adims.Add(Dim1)
        End If

    End Sub
    ''' <summary>
    ''' For each grid line inside the range that has a GridSide entry, left chamfers are
    ''' dimensioned from Pts(1) to Pts(0) with text direction R, and right chamfers from Pts(3)
    ''' to Pts(2) with text direction L. Datas.Grids is indexed with the GridSide index, so it
    ''' needs at least as many entries.
    ''' </summary>
    Private Sub GetGridDim()
        Dim bottom() As GridLines = _topPlane.GridSide
        For i As Integer = 0 To UBound(bottom)
            Dim gLine As Entity.Line
            If _range.InRange(Datas.Grids(i).X0) And bottom(i) IsNot Nothing Then
                Dim WDx, Tdx As Double
                WDx = Datas.Grids(i).LeftWDx : Tdx = Datas.Grids(i).LeftTDx
                If _topPlane.GridSide(i).LeftLine0 IsNot Nothing Then
                    For c As Integer = 0 To UBound(bottom(i).LeftLine0)
                        If bottom(i).LeftLine0(c) IsNot Nothing Then
                            ' A left chamfer line needs more than two points, and its first
                            ' two points must not be Nothing.
                            If bottom(i).LeftLine0(c).PtNum > 2 AndAlso bottom(i).LeftLine0(c).Pts(0) IsNot Nothing AndAlso bottom(i).LeftLine0(c).Pts(1) IsNot Nothing Then
                                gLine = New Entity.Line
                                gLine.Pt1 = bottom(i).LeftLine0(c).Pts(1).Pt.Clone
                                gLine.Pt2 = bottom(i).LeftLine0(c).Pts(0).Pt.Clone
                                ' GetHTrim cuts the segment to the range, and a result of
                                ' Nothing skips the dimension.
                                gLine = _range.GetHTrim(gLine)
                                If gLine IsNot Nothing Then CreateGridDimc(gLine.Pt1, gLine.Pt2, WDx, Tdx, Block.DimChamfer.TextDirection.RightHorizontal)
                            End If
                        End If
                    Next
                End If
                WDx = Datas.Grids(i).rightWDx : Tdx = Datas.Grids(i).rightTDx
                If bottom(i).RightLine0 IsNot Nothing Then
                    For c As Integer = 0 To UBound(bottom(i).RightLine0)
                        If bottom(i).RightLine0(c) IsNot Nothing Then
                            If bottom(i).RightLine0(c).PtNum > 3 AndAlso bottom(i).RightLine0(c).Pts(2) IsNot Nothing AndAlso bottom(i).RightLine0(c).Pts(3) IsNot Nothing Then
                                gLine = New Entity.Line
                                gLine.Pt1 = bottom(i).RightLine0(c).Pts(3).Pt.Clone
                                gLine.Pt2 = bottom(i).RightLine0(c).Pts(2).Pt.Clone
                                gLine = _range.GetHTrim(gLine)
                                If gLine IsNot Nothing Then CreateGridDimc(gLine.Pt1, gLine.Pt2, WDx, Tdx, Block.DimChamfer.TextDirection.LeftHorizontal)
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    Private Sub CreateGridDimc(ByVal pt1() As Double, ByVal Pt2() As Double, ByVal W As Double, ByVal Tdx As Double, ByVal TextDirect As Block.DimChamfer.TextDirection)
        ' Both points go through the range exchange and then through ScaleK and BasePt, in the
        ' same order used for the web base line.
        pt1 = _range.Exchange.CoodinatesExchange(pt1)
        Pt2 = _range.Exchange.CoodinatesExchange(Pt2)
        pt1 = Entity.Point.ChangeCoordinates(pt1, Sys.ScaleK, Sys.BasePt)
        Pt2 = Entity.Point.ChangeCoordinates(Pt2, Sys.ScaleK, Sys.BasePt)
        Dim Text As String
        ' The label joins the WDx and TDx values with "|".
        Text = Sys.DimTextReplace(W) & "|" & Sys.DimTextReplace(Tdx)
        Dim Dim2 As New Block.DimChamfer(Sys, pt1, Pt2, 6, Text, TextDirect)
        Dim2.GetDim(List)
    End Sub

End Class
