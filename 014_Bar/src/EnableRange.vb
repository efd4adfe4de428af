Imports SystemData.Datas
Imports Entity
''' <summary>
''' Works along one beam between StartX and EndX. It groups the Xi values where dimensions may sit
''' and finds the blank gaps between those groups. The query functions then pick points inside the
''' gaps. Call the constructor first and GetDimSpace second: the query functions read InRangeXi and
''' LinesBlank, and only GetDimSpace sets them.
''' </summary>
Public Class EnableRange
    ''' <summary>梁的系统信息：系统、层、号</summary>
    Public ScaleSystem As SystemData.Datas
    ''' <summary>获取或设置 梁的起始边缘点</summary>
    Public StartX, EndX As Double
    ''' <summary>获取内部标注点的Xi,当尺寸标注在图形外时不包括边点</summary>
    Public InRangeXi() As Double
    ''' <summary>获取或设置 布置间距</summary>
    Public SpreadSpace As Double
    ''' <summary>获取委托对象</summary>
    Dim Beam As BeamData.Datas
    ''' <summary>
    ''' Sorted runs of Xi values built by AlloowRangeAddDimSpace. After SortRanges, each entry's
    ''' Start and End equal its first and last point, and the entries are ordered by first point.
    ''' </summary>
    Public EnabledDrawingX() As XEabled
    Public MidXi() As Double
    ''' <summary>
    ''' Gaps longer than 3*SpreadSpace: from StartX to the first group, between neighbouring groups,
    ''' and from the last group to EndX. They are listed left to right and set to Nothing when no
    ''' gap qualifies.
    ''' </summary>
    Public LinesBlank() As XBlank
    ''' <summary>
    ''' The widest entry of LinesBlank; on a tie the first one wins. It is updated only when at
    ''' least one blank exists, so otherwise it keeps its earlier value.
    ''' </summary>
    Public MaxLinesBlank As XBlank
    Public MaxDimBlank As XBlank
    ''' <summary>
    ''' A copy of DimX taken as soon as it is built, so later writes into DimX do not change it.
    ''' </summary>
    Friend DimXSnapshot() As Double
    ''' <summary>
    ''' 获取或设置 不允许布置的Xi集合
    ''' </summary>
    Dim NotAtXi() As Double
    ''' <summary>
    ''' Spacings derived from InRangeXi by GetSpread.GetSpaceFromXi in GetDimSpace. DimX is rebuilt
    ''' from them, starting at StartX.
    ''' </summary>
    Public Space() As Double
    Public TextReplace() As String
    Public DimX() As Double
    ''' <summary>
    ''' 取可标注的可均匀间隔标注的Xi值 ,输入的Xi已包含端边缘点
    ''' </summary>
    ''' <param name="Xi">不含暗柱,不含头尾的Xi;端点与最小柱的间距应当在其它柱间距的4倍以上，否则在其附近就不布置;中点至少应当在端点8倍以上</param>
    Public Sub New(Beam As BeamData.Datas, StartSideX As Double, EndSideX As Double, Xi() As Double, Optional SpreadSpace As Double = 0)
        ' When Beam is Nothing every other field keeps its default. NotAtXi then stays Nothing, so
        ' GetDimSpace finds no InRangeXi and stops early.
        Me.Beam = Beam : If Beam Is Nothing Then Exit Sub
        ' A zero spacing is replaced by 0.15. With the default, the blank threshold in
        ' SortLinesBlank is 3*0.15 = 0.45.
        ScaleSystem = Beam.MySys : StartX = StartSideX : EndX = EndSideX : Me.NotAtXi = Xi : Me.SpreadSpace = SpreadSpace : If Me.SpreadSpace = 0 Then Me.SpreadSpace = 0.15
    End Sub
    ''' <summary>获取允许布置的间距</summary>
    ''' <param name="NotAtXm">不允许布置的X集合</param>
    ''' <param name="ArangeGrid">布置标注网格</param>
    ''' <param name="GrideInGrid">布置标注网格在网格上</param>
    Public Sub GetDimSpace(NotAtXm() As Double, ArangeGrid As Boolean, GrideInGrid As Boolean)
        '----------------------------------------------------------------判断是否可在梁上区域上布置标注
        InRangeXi = GetRangeNotAtNoXi(NotAtXi, StartX - 0.001, EndX + 0.001)
        ' The 0.001 widening lets points lying exactly on StartX or EndX count, because
        ' GetRangeNotAtNoXi keeps only points strictly inside its bounds. With no points, every
        ' other result keeps its previous value.
        If InRangeXi Is Nothing Then Exit Sub
        '----------------------------------------------------------------获取变化的Space和对应的Xi
        Space = GetSpread.GetSpaceFromXi(InRangeXi) : Dim LDim As Double = InRangeXi(0) - StartX, RDim As Double = EndX - InRangeXi(UBound(InRangeXi))
        GetSpread.ChangeTextReplace(LDim, RDim, Space, TextReplace, ScaleSystem, False, False)
        DimX = GetSpread.GetXiFromSpace(StartX, Space, True, True)
        If DimX IsNot Nothing Then DimXSnapshot = DimX.Clone()
        '----------------------------------------------------------------获取可以布置的区域
        EnabledDrawingX = AlloowRangeAddDimSpace(NotAtXm, ArangeGrid, GrideInGrid)
        SortLinesBlank()
    End Sub
    ''' <summary>获取标注空白区域的中部点或按区分得到均布的点</summary>
    Public Function GetFristBlankMidXi(GetNum As Integer) As Double
        ' The branch depends on how many blanks exist. InRangeXi must already be set by
        ' GetDimSpace, since the first branch indexes it.
        Dim X1, X2 As Double : If LinesBlank Is Nothing Then '无空白有墙时
            ' With no blanks, the point is 1/(GetNum+1) of the way across the whole point span and
            ' is then passed through GetSpread.GetMidXi. For example, span 0..6 with GetNum 2
            ' gives 2.
            X1 = InRangeXi(0) : X2 = InRangeXi(UBound(InRangeXi)) : GetFristBlankMidXi = X1 + (X2 - X1) / (GetNum + 1) : GetFristBlankMidXi = GetSpread.GetMidXi(InRangeXi, GetFristBlankMidXi)
        ElseIf UBound(LinesBlank) = 0 Then '标注区域为起头到第一柱子
            ' A single blank is divided from its start. For example, blank 1..5 with GetNum 3
            ' gives 1 + 4/4 = 2.
            X1 = LinesBlank(0).Start : X2 = LinesBlank(0).End : GetFristBlankMidXi = X1 + (X2 - X1) / (GetNum + 1)
        ElseIf UBound(LinesBlank) = 1 Then '只有一个墙体区域时(至少有两个柱)
            ' With two blanks only the first is used: a division point when GetNum > 2, otherwise
            ' its midpoint. For example, blank 2..4 with GetNum 2 gives 3.
            X1 = LinesBlank(0).Start : X2 = LinesBlank(0).End : If GetNum > 2 Then : GetFristBlankMidXi = X1 + (X2 - X1) / (GetNum + 1) : Else : GetFristBlankMidXi = (X1 + X2) / 2 : End If
        ElseIf UBound(LinesBlank) > 1 Then
            ' With three or more blanks the midpoint of the first blank is returned, whatever
            ' GetNum is.
            X1 = LinesBlank(0).Start : X2 = LinesBlank(0).End : GetFristBlankMidXi = (X1 + X2) / 2 '大于
        End If
    End Function
    ''' <summary>获取X1至X2之间的空白中间最接近原点的点</summary>
    Public Function GetBlankMidXi(StartX As Double, EndX As Double) As Double
        ' The StartX and EndX parameters hide the beam edge fields of the same names. MinLx starts
        ' at 10000, so a blank whose midpoint lies further than that from the target is never
        ' chosen.
        Dim MinLx As Double = 10000, MidX, MidXi, InnerX1, InnerX2, IndexX As Double
        ' The fallback result is GetSpread.GetMidXi applied to the midpoint of the range. A blank
        ' replaces it only if its midpoint lies strictly inside the range.
        MidX = (StartX + EndX) / 2 : MidXi = GetSpread.GetMidXi(InRangeXi, MidX)
        If LinesBlank IsNot Nothing Then
            For i = 0 To UBound(LinesBlank)
                InnerX1 = LinesBlank(i).Start : InnerX2 = LinesBlank(i).End : Dim LMid = Math.Abs((InnerX1 + InnerX2) / 2 - MidX)      '相对偏移
                IndexX = (InnerX1 + InnerX2) / 2
                ' Keeps the blank whose midpoint is nearest the range midpoint. For example, range
                ' 0..10 has target 5; blanks 1..3 (offset 3) and 6..8 (offset 2) give 7.
                If MinLx > LMid And IndexX > StartX And IndexX < EndX Then MinLx = LMid : MidXi = IndexX
            Next
        End If
        Return MidXi
    End Function
    ''' <summary>获取X1至X2之间的空白中间最接近原点的点</summary>
    Public Function GetBlankMidLeftXi(StartX As Double, EndX As Double) As Double
        Dim MinLx As Double = 10000, MidX, MidXi, InnerX1, InnerX2, IndexX As Double
        ' The target is the quarter point of the range. For example, range 0..8 gives 2.
        MidX = StartX + (EndX - StartX) / 4 : MidXi = GetSpread.GetMidXi(InRangeXi, MidX)
        If LinesBlank IsNot Nothing Then
            For i = 0 To UBound(LinesBlank)
                InnerX1 = LinesBlank(i).Start : InnerX2 = LinesBlank(i).End : Dim LMid = Math.Abs((InnerX1 + InnerX2) / 2 - MidX)      '相对偏移
                ' Blanks are ranked by how far their midpoint is from the target, but the
                ' candidate returned is the blank's own quarter point. For example, blank 1..5 has
                ' offset |3-2| = 1 and returns 2.
                IndexX = InnerX1 + (InnerX2 - InnerX1) / 4
                If MinLx > LMid And IndexX > StartX And IndexX < EndX Then MinLx = LMid : MidXi = IndexX
            Next
        End If
        Return MidXi
    End Function
    ''' <summary>获取X1至X2之间的空白中间最接近原点的点</summary>
    Public Function GetBlankMidRightXi(StartX As Double, EndX As Double) As Double
        Dim MinLx As Double = 10000, MidX, MidXi, InnerX1, InnerX2, IndexX As Double
        ' Same search as GetBlankMidLeftXi, with the target and the returned candidate both at
        ' three quarters.
        MidX = StartX + 3 * (EndX - StartX) / 4 : MidXi = GetSpread.GetMidXi(InRangeXi, MidX)
        If LinesBlank IsNot Nothing Then
            For i = 0 To UBound(LinesBlank)
                InnerX1 = LinesBlank(i).Start : InnerX2 = LinesBlank(i).End : Dim LMid = Math.Abs((InnerX1 + InnerX2) / 2 - MidX)      '相对偏移
                IndexX = InnerX1 + 3 * (InnerX2 - InnerX1) / 4
                If MinLx > LMid And IndexX > StartX And IndexX < EndX Then MinLx = LMid : MidXi = IndexX
            Next
        End If
        Return MidXi
    End Function
    ''' <summary>
    ''' With no blanks it returns the midpoint of the InRangeXi span through GetSpread.GetMidXi.
    ''' With fewer than three blanks it returns a point stepped back from the end of the first
    ''' blank. Otherwise it returns the midpoint of the third blank.
    ''' </summary>
    Public Function Get3thBlankMidXi(GetNum As Integer) As Double
        Dim X1, X2 As Double : If LinesBlank Is Nothing Then '无空白有墙时

            X1 = InRangeXi(0) : X2 = InRangeXi(UBound(InRangeXi)) : Get3thBlankMidXi = (X1 + X2) / 2 : Get3thBlankMidXi = GetSpread.GetMidXi(InRangeXi, Get3thBlankMidXi)
        ElseIf UBound(LinesBlank) < 2 Then '标注区域为起头到第一柱子
            ' For example, blank 1..5 with GetNum 3 gives 5 - 4/4 = 4.
            X1 = LinesBlank(0).Start : X2 = LinesBlank(0).End : Get3thBlankMidXi = X2 - (X2 - X1) / (GetNum + 1)
        Else
            X1 = LinesBlank(2).Start : X2 = LinesBlank(2).End : Get3thBlankMidXi = (X1 + X2) / 2 '大于
        End If
    End Function
    ''' <summary>
    ''' 获取空白断开区域
    ''' </summary>
    Friend Function AlloowRangeAddDimSpace(NotAtDrawing() As Double, ArangeGrid As Boolean, GrideInGrid As Boolean) As XEabled()
        '------------------------------------------------------------------先由边梁轴线限定可布置范围redraw
        Dim HandRange As Boolean = False, Indexi As Integer, reDrawing() As XEabled  '，当某标注点在梁墙内时重新布置
        ' With ArangeGrid set, the groups come from the windows around grid lines. When no grid
        ' line lies on the beam, the end runs of InRangeXi are used instead.
        If ArangeGrid Then
            '=================================================================重新布置时是点重新布置
            reDrawing = AlloowLeadDim(GrideInGrid)
            If reDrawing Is Nothing Then reDrawing = GetDrawingNotAtNoXi(InRangeXi)   '否则就不考虑轴线，按Xi布置
        Else '----'================================================================随机布置时只能取出之标注点
            reDrawing = GetDrawingNotAtNoXi(InRangeXi)
        End If
        If reDrawing Is Nothing Then Return Nothing
        '------------------------------------------------------------------获取不允许X1和X2之间布置的区间
        Dim ReXi(1000) As XEabled, IndexN As Integer, MinIndexX, MaxIndexX As Double
        For i = 0 To UBound(reDrawing)
            ' Copies every non-empty base group in order, so empty windows leave no slot behind.
            If reDrawing(i).Points IsNot Nothing Then ReXi(IndexN).Points = reDrawing(i).Points.Clone() : IndexN += 1
        Next
        ' With two or more base groups, sub-ranges from GetDimSpaceInXa_Xb are added for each
        ' neighbouring pair. The array is returned untrimmed and unsorted; GetDimSpace's call to
        ' SortLinesBlank runs SortRanges on it.
        If UBound(reDrawing) > 0 Then
            For Indexi = 0 To UBound(reDrawing) - 1
                If reDrawing(Indexi).Points Is Nothing Or reDrawing(Indexi + 1).Points Is Nothing Then Continue For
                Dim Paras() As XEabled = GetDimSpaceInXa_Xb(InRangeXi, reDrawing(Indexi), reDrawing(Indexi + 1))
                If Paras Is Nothing Then Continue For
                For PIndexi = 0 To UBound(Paras)
                    If Paras(PIndexi).Points Is Nothing Then Continue For
                    ReXi(IndexN).Points = Paras(PIndexi).Points.Clone() : IndexN += 1
                Next
            Next
            Return ReXi
        End If
        ' Reached only with a single base group. Its width (last point minus first point) becomes
        ' the yardstick for how large an end gap must be to receive extra points.
        If IndexN = 0 Then Return Nothing
        MinIndexX = ReXi(IndexN - 1).Points(0) : MaxIndexX = ReXi(IndexN - 1).Points(UBound(ReXi(IndexN - 1).Points))
        ' For example, StartX 0 with one group 4..5 (width 1): the gap of 4 exceeds 1. Midx is
        ' then 2, and the NotAtXi values strictly inside (0, 2) form a new group.
        If ReXi(0).Points(0) - StartX > MaxIndexX - MinIndexX Then
            '-------------------------------------------------='面宽X1,X2之间放不下两个
            Dim Midx As Double = (StartX + MinIndexX) / 2
            ReXi(IndexN).Points = GetRangeNotAtNoXi(NotAtXi, StartX, Midx) : IndexN += 1
            Dim Paras() As XEabled = GetDimSpaceInXa_Xb(InRangeXi, ReXi(IndexN - 1), ReXi(0))
            If Paras IsNot Nothing Then
                For i = 0 To UBound(Paras)
                    If Paras(i).Points Is Nothing Then Continue For
                    ReXi(IndexN).Points = Paras(i).Points.Clone() : IndexN += 1
                Next
            End If
        End If
        If EndX - MaxIndexX > MaxIndexX - MinIndexX Then
            ' The new end window is at most half the gap and at most one group width. For example,
            ' EndX 10 with group 4..5 gives max(7.5, 9) = 9, so NotAtXi values in (9, 10.001) are
            ' taken.
            Dim Midx As Double = Math.Max((EndX + MaxIndexX) / 2, EndX - (MaxIndexX - MinIndexX))  '='面宽X1,X2之间放不下两个
            ReXi(IndexN).Points = GetRangeNotAtNoXi(NotAtXi, Midx, EndX + 0.001) : IndexN += 1
            Dim Paras() As XEabled = GetDimSpaceInXa_Xb(InRangeXi, ReXi(0), ReXi(IndexN - 1))
            If Paras IsNot Nothing Then
                For i = 0 To UBound(Paras)
                    If Paras(i).Points Is Nothing Then Continue For
                    ReXi(IndexN).Points = Paras(i).Points.Clone() : IndexN += 1
                Next
            End If
        End If
        ' When the single base group is the only entry, it is replaced by a copy of every NotAtXi
        ' value.
        If IndexN = 1 Then ReXi(0).Points = NotAtXi.Clone() : IndexN = 1
        If IndexN > 0 Then
            ' Trims the unused slots and orders the groups by first point, which also fills Start
            ' and End.
            ReDim Preserve ReXi(IndexN - 1)
            SortRanges(ReXi)
        Else
            ReXi = Nothing
        End If
        Return ReXi
    End Function
    ''' <summary>排列空白区域</summary>
    Private Sub SortLinesBlank()
        If EnabledDrawingX Is Nothing Then Exit Sub '无可布置区域时直接退出
        SortRanges(EnabledDrawingX)
        If EnabledDrawingX Is Nothing Then Exit Sub
        ' Room for more entries than the at most one gap per neighbouring pair plus the two end
        ' gaps. The extra slots are trimmed at the end.
        ReDim LinesBlank(UBound(EnabledDrawingX) + 3)
        Dim IndexN As Integer = 0, MaxDims As Double, LeftEndX, RightEndX As Double    '获取可均布的最大布置区域的个标注数
        LeftEndX = StartX : RightEndX = EnabledDrawingX(0).Points(0) '计算首部空白区域
        If RightEndX - LeftEndX > 3 * SpreadSpace Then LinesBlank(IndexN).Start = LeftEndX : LinesBlank(IndexN).End = RightEndX : IndexN += 1
        '中间的墙体
        For i = 1 To UBound(EnabledDrawingX)
            ' Measures from the last point of one group to the first point of the next.
            ' Overlapping groups give a negative length and are skipped.
            LeftEndX = EnabledDrawingX(i - 1).Points(UBound(EnabledDrawingX(i - 1).Points)) : RightEndX = EnabledDrawingX(i).Points(0)
            If RightEndX - LeftEndX > 3 * SpreadSpace Then LinesBlank(IndexN).Start = LeftEndX : LinesBlank(IndexN).End = RightEndX : IndexN += 1
        Next
        '计算最未端的空白区域
        LeftEndX = EnabledDrawingX(UBound(EnabledDrawingX)).Points(UBound(EnabledDrawingX(UBound(EnabledDrawingX)).Points)) : RightEndX = EndX
        If RightEndX - LeftEndX > 3 * SpreadSpace Then LinesBlank(IndexN).Start = LeftEndX : LinesBlank(IndexN).End = RightEndX : IndexN += 1
        If IndexN = 0 Then LinesBlank = Nothing : Exit Sub
        ReDim Preserve LinesBlank(IndexN - 1) : MaxDims = 0 '删除未定义的实体
        For i = 0 To UBound(LinesBlank)
            ' The strict comparison keeps the first of several equally wide blanks.
            If MaxDims < LinesBlank(i).End - LinesBlank(i).Start Then
                '判断是否是最大空白区域
                MaxDims = LinesBlank(i).End - LinesBlank(i).Start
                MaxLinesBlank.Start = LinesBlank(i).Start : MaxLinesBlank.End = LinesBlank(i).End
            End If

        Next
    End Sub
    ''' <summary>
    ''' 获取可标注的间距,主要用于设置距离墙体轴线的距离
    ''' </summary>
    Private Function GetDimSpaceInXa_Xb(InRangeXi() As Double, pXeA As XEabled, pXeB As XEabled) As XEabled()
        Dim Ranges() As XEabled = Nothing : If pXeA.Points Is Nothing Or pXeB.Points Is Nothing Then Return Nothing    '当有空白时才继续
        ' The gap runs from the last point of group A to the first point of group B.
        Dim XA = pXeA.Points(UBound(pXeA.Points)), XB = pXeB.Points(0)
        ' MinX is the gap measured in SpreadSpace steps. For example, with ScaleSystem.ScaleK 20,
        ' ScaleK is 1; a gap of 9 with spacing 0.15 is 60 steps. Over 40 steps gives one middle
        ' range, over 80 gives three, and over 160 gives seven.
        Dim ScaleK = 20 / Me.ScaleSystem.ScaleK, MinX = (XB - XA) / SpreadSpace     '线条太短时
        ' The middle range is the middle few InRangeXi points strictly inside the gap, as chosen
        ' by GetMidPt.
        If MinX > Int(ScaleK * 40) Then : ReDim Ranges(0) : Ranges(0).Points = GetMidBlank(InRangeXi, XA, XB)
            ' The left and right sub-ranges fill the space between the gap ends and the outer
            ' points of the middle range.
            If MinX > ScaleK * 80 AndAlso Ranges(0).Points IsNot Nothing Then : ReDim Preserve Ranges(3)
                Ranges(1).Points = GetMidBlank(Me.InRangeXi, XA, Ranges(0).Points(0))
                Ranges(2).Points = GetMidBlank(Me.InRangeXi, Ranges(0).Points(UBound(Ranges(0).Points)), XB)
                ' Each of the four spaces left between the gap ends and ranges 1, 0 and 2 receives
                ' one more range, for seven in total.
                If MinX > ScaleK * 160 Then '均布9个区域
                    ReDim Preserve Ranges(6)
                    Ranges(3).Points = GetMidBlank(Me.InRangeXi, XA, Ranges(1).Points(0))
                    Ranges(4).Points = GetMidBlank(Me.InRangeXi, Ranges(1).Points(UBound(Ranges(1).Points)), Ranges(0).Points(0))
                    Ranges(5).Points = GetMidBlank(Me.InRangeXi, Ranges(0).Points(UBound(Ranges(0).Points)), Ranges(2).Points(0))
                    Ranges(6).Points = GetMidBlank(Me.InRangeXi, Ranges(2).Points(UBound(Ranges(2).Points)), XB)
                End If
            End If
        End If
        Return Ranges
    End Function
    '----判断Range内有没有不允许布置标注的物体
    Private Function GetDrawingNotAtNoXi(ByVal Xis() As Double) As XEabled()
        Dim Ranges() As XEabled, IndexN As Integer, MaxIndex = UBound(InRangeXi)
        Dim ScaleK# = 20 / Me.ScaleSystem.ScaleK
        ' With few points, for example fewer than 21 when ScaleK is 1, all of InRangeXi forms a
        ' single group.
        If MaxIndex < Int(20 * ScaleK) Then ReDim Ranges(0) : Ranges(0).Points = InRangeXi.Clone() : Return Ranges
        ' Otherwise two groups are made: the first seven and the last seven points. For example,
        ' 30 points give indices 0..6 and 23..29. The count test above guarantees both runs exist.
        ReDim Ranges(1) : ReDim Ranges(0).Points(6)
        ReDim Ranges(1).Points(6) : IndexN = 0
        Do : Ranges(0).Points(IndexN) = InRangeXi(IndexN) : IndexN += 1 : Loop While IndexN <= 6
        IndexN = 0 : Do : Ranges(1).Points(IndexN) = InRangeXi(MaxIndex - 6 + IndexN) : IndexN += 1 : Loop While IndexN <= 6
        Return Ranges
    End Function
    Private Function AlloowLeadDim(GrideInGrid As Boolean) As XEabled()
        '水平线方向不布置标注的区域
        If Me.Beam Is Nothing Then Return Nothing
        Dim cGrids As List(Of DataIO.DataGrid) = Me.Beam.Grids
        Dim LeadRanges(cGrids.Count * 2 + 4) As XEabled, IndexN As Integer = 0, XA, XB As Double        '最多数等于柱子数,如边柱又为内柱的情况
        For Indexi = 0 To cGrids.Count - 1
            ' Only grid lines whose X0 lies within the beam edges, inclusive, produce a window.
            If Not (cGrids(Indexi).X0 >= StartX And cGrids(Indexi).X0 <= EndX) Then Continue For
            If Not GrideInGrid Then
                ' The occupied window is half the thickness plus 6 spacings on each side, or 4
                ' when GrideInGrid is set. For example, X0 5, Thickness 0.2 and spacing 0.15 give
                ' 4.0..6.0.
                XA = cGrids(Indexi).X0 - cGrids(Indexi).Thickness / 2 - 6 * SpreadSpace
                XB = cGrids(Indexi).X0 + cGrids(Indexi).Thickness / 2 + 6 * SpreadSpace
            Else
                XA = cGrids(Indexi).X0 - cGrids(Indexi).Thickness / 2 - 4 * SpreadSpace
                XB = cGrids(Indexi).X0 + cGrids(Indexi).Thickness / 2 + 4 * SpreadSpace
            End If
            ' A window end closer than 6 spacings to a beam edge is pulled out to that edge, so no
            ' thin strip is left beside the edge.
            If XA - StartX < 6 * SpreadSpace Then XA = StartX   '反边则改为不改变的边缘点
            If EndX - XB < 6 * SpreadSpace Then XB = EndX     '反边则改为不改变的边缘点
            ' A window that holds no InRangeXi point stores Nothing, and SortRanges discards it
            ' later.
            LeadRanges(IndexN).Points = GetRangeNotAtNoXi(InRangeXi, XA - 0.001, XB + 0.001) : IndexN += 1
        Next
        If IndexN = 0 Then Return Nothing
        ReDim Preserve LeadRanges(IndexN - 1) : Return LeadRanges
    End Function
    ''' <summary>按距离排列各项</summary>
    Private Sub SortRanges(ByRef Paras() As XEabled)
        If Paras Is Nothing Then Exit Sub
        ' Keeps only the groups that have points, copying each array. When none remain, Paras
        ' becomes Nothing.
        Dim Paras2(UBound(Paras)) As XEabled, Index2 As Integer
        For Indexi = 0 To UBound(Paras2)
            If Paras(Indexi).Points IsNot Nothing AndAlso Paras(Indexi).Points.Length > 0 Then
                Paras2(Index2) = New XEabled
                Paras2(Index2).Points = Paras(Indexi).Points.Clone() : Index2 += 1
            End If
        Next
        If Index2 > 0 Then
            ReDim Preserve Paras2(Index2 - 1)
            Paras = Paras2
        Else : Paras = Nothing : Exit Sub
        End If

        Dim Indexj%, XjDatas#()
        ' Orders the groups by first point by swapping copied arrays. For example, groups starting
        ' at 7, 2 and 5 end up as 2, 5, 7.
        For Indexi = 0 To UBound(Paras) - 1
            For Indexj = Indexi To UBound(Paras)
                If Paras(Indexj).Points(0) < Paras(Indexi).Points(0) Then
                    XjDatas = Paras(Indexi).Points.Clone() : Paras(Indexi).Points = Paras(Indexj).Points.Clone() : Paras(Indexj).Points = XjDatas.Clone()
                End If
            Next
        Next
        ' Start and End are filled only here, so they hold valid values only after this sort.
        For Indexi = 0 To UBound(Paras)
            Paras(Indexi).Start = Paras(Indexi).Points(0) : Paras(Indexi).End = Paras(Indexi).Points(UBound(Paras(Indexi).Points))
        Next
    End Sub
    Private Function MoveOnNeighbour(ByVal Paras() As XEabled, ByVal RightMidX() As Double) As XEabled()
        If Paras Is Nothing Then Return Nothing
        If RightMidX Is Nothing Then Return Paras
        Dim LeaveAtRightMidX(UBound(Paras)) As XEabled : LeaveAtRightMidX = Paras.Clone()
        For Indexj = 0 To UBound(RightMidX)
            Dim XXk As Double = RightMidX(Indexj)
            For Indexi = 0 To UBound(Paras)
                Dim XA As Double = Paras(Indexi).Points(0), XB As Double = Paras(Indexi).Points(UBound(Paras(Indexi).Points))
                If XA < XXk And XB > XXk Then
                    Dim LeftSpace As Double, RightSpace As Double, MinRange As Double
                    If Indexi = 0 Then
                        For IndexXi = 0 To UBound(Paras(Indexi).Points)
                            If Paras(Indexi).Points(IndexXi) - XXk >= 0 And Paras(Indexi).Points(IndexXi) - XXk <= SpreadSpace Then
                                MinRange = 2 * SpreadSpace : LeaveAtRightMidX(Indexi) = AtAddPtRightBlank(Paras(Indexi), IndexXi, 2 * SpreadSpace) : Exit For
                            End If
                        Next
                    ElseIf Indexi = UBound(Paras) Then
                        For IndexXi = 0 To UBound(Paras(Indexi).Points)
                            If XXk - Paras(Indexi).Points(IndexXi) >= 0 And XXk - Paras(Indexi).Points(IndexXi) <= SpreadSpace Then MinRange = 2 * SpreadSpace : LeaveAtRightMidX(Indexi) = AtAddPtLeftBlank(Paras(Indexi), IndexXi, MinRange) : Exit For
                        Next
                    Else
                        For IndexXi = 0 To UBound(Paras(Indexi).Points)
                            If Paras(Indexi).Points(IndexXi) - XXk >= 0 And Paras(Indexi).Points(IndexXi) - XXk <= SpreadSpace Then
                                LeftSpace = Paras(Indexi).Start - Paras(Indexi - 1).End : RightSpace = Paras(Indexi + 1).Start - Paras(Indexi).End
                                If LeftSpace > RightSpace Then : MinRange = Paras(Indexi).End - XXk + 2 * SpreadSpace : LeaveAtRightMidX(Indexi) = AtAddPtLeftBlank(Paras(Indexi), UBound(Paras(Indexi).Points), MinRange)
                                Else : MinRange = XXk - Paras(Indexi).Start + 2 * SpreadSpace : LeaveAtRightMidX(Indexi) = AtAddPtRightBlank(Paras(Indexi), 0, MinRange) : End If : Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Next
        Return LeaveAtRightMidX
    End Function
    ''' <summary>
    ''' 梁墙体上移动在保持间距绝对值不可变的情况下实现平均连续分布，如分布间距为60cm时，在xx之前保证符合30的基础上增加，xx以后的按0.25的定义增加或减少；
    ''' </summary>
    ''' <param name="SpaceValue">保证双边间距的最小值</param>
    Private Function AtAddPtRightBlank(ByVal LeadDims As XEabled, ByVal RightBlankIndex%, ByVal SpaceValue As Double) As XEabled
        Dim IndexN%
        AtAddPtRightBlank.Points = LeadDims.Points.Clone() : Dim HaveNeed1 As Boolean = False '是否需要插入一个点
        For uuI% = 0 To UBound(NotAtXi)
            If NotAtXi(uuI%) - LeadDims.Points(IndexN) > SpaceValue Then IndexN = uuI% : HaveNeed1 = True : Exit For
        Next
        Dim IndexJ% = 0 : For i% = 0 To UBound(LeadDims.Points)
            If i% < RightBlankIndex Then AtAddPtRightBlank.Points(IndexJ) = LeadDims.Points(i%) : IndexJ += 1 : Continue For
            Dim getNewI% = IndexN - RightBlankIndex + i% : If getNewI% < 0 Or getNewI% > UBound(NotAtXi) Then Continue For
            AtAddPtRightBlank.Points(IndexJ) = NotAtXi(getNewI%) : IndexJ += 1
        Next
        If IndexJ > 0 Then
            ReDim Preserve AtAddPtRightBlank.Points(IndexJ - 1) : AtAddPtRightBlank.Start = AtAddPtRightBlank.Points(0)
            AtAddPtRightBlank.End = AtAddPtRightBlank.Points(UBound(AtAddPtRightBlank.Points))
        Else : AtAddPtRightBlank = Nothing
        End If
    End Function
    Private Function AtAddPtLeftBlank(ByVal LeadDims As XEabled, ByVal LeftBlankIndex%, ByVal SpaceValue As Double) As XEabled
        Dim IndexN%    '获取比距离墙板大的XI
        AtAddPtLeftBlank.Points = LeadDims.Points.Clone() : Dim HaveNeed1 As Boolean = False   '是否需要插入一个点
        For uuI% = 0 To UBound(NotAtXi)
            If NotAtXi(uuI%) - LeadDims.Points(LeftBlankIndex) > SpaceValue Then IndexN = uuI% : HaveNeed1 = True : Exit For
        Next      '插入点判断 
        Dim IndexJ% = 0
        For i% = 0 To UBound(LeadDims.Points)        '插入点
            If i% > LeftBlankIndex Then AtAddPtLeftBlank.Points(IndexJ) = LeadDims.Points(i%) : IndexJ += 1 : Continue For
            Dim getNewI% = IndexN - LeftBlankIndex + i% : If getNewI% < 0 Or getNewI% > UBound(NotAtXi) Then Continue For
            AtAddPtLeftBlank.Points(IndexJ) = NotAtXi(getNewI%) : IndexJ += 1
        Next
        If IndexJ > 0 Then
            ReDim Preserve AtAddPtLeftBlank.Points(IndexJ - 1) : AtAddPtLeftBlank.Start = AtAddPtLeftBlank.Points(0)
            AtAddPtLeftBlank.End = AtAddPtLeftBlank.Points(UBound(AtAddPtLeftBlank.Points))
        Else : AtAddPtLeftBlank = Nothing
        End If
    End Function
    Private Function GetMidBlank(InRangeXi() As Double, XA As Double, XB As Double) As Double()
        ' Takes the InRangeXi points strictly between XA and XB and keeps the middle few of them.
        Dim XjDatas#() = GetRangeNotAtNoXi(InRangeXi, XA, XB) : GetMidBlank = GetMidPt(XjDatas)
    End Function
    Private Function GetRangeNotAtNoXi(ByVal InRangeXi() As Double, ByVal XA As Double, ByVal XB As Double) As Double()
        Dim Indexi, IndexN As Integer, Xis() As Double
        If InRangeXi Is Nothing Then Return Nothing
        ' The result can never hold more values than the input, so it is sized to match and
        ' trimmed afterwards.
        ReDim Xis(UBound(InRangeXi))     '最多数等于柱子数
        For Indexi = 0 To UBound(InRangeXi) Step 1
            ' Both bounds are exclusive. Callers widen them by 0.001 when the edge points must be
            ' included.
            If InRangeXi(Indexi) > XA And InRangeXi(Indexi) < XB Then Xis(IndexN) = InRangeXi(Indexi) : IndexN += 1
        Next
        If IndexN > 0 Then
            ReDim Preserve Xis(IndexN - 1)
            ' The kept values pass through Maths.Array.RejectSame with a tolerance of 0.001 and
            ' through Maths.Array.MintoMax.
            Xis = Maths.Array.RejectSame(Xis, 0.001) : Maths.Array.MintoMax(Xis)
        Else : Xis = Nothing
        End If
        Return Xis
    End Function
    Public Shared Function GetMidPt(ByVal Xi() As Double) As Double()
        '----------------------------------------------------逻辑
        If Xi Is Nothing Then Return Nothing
        ' MidIndex is the lower middle index. The default is to keep 8 points with 3 before the
        ' middle.
        Dim Indexi As Integer, MidIndex% = CInt(Int(UBound(Xi) / 2)), IndexN% = 7, pLast% = Math.Min(3, MidIndex%)    '获取中点,主要用于剪切形状
        ' An odd point count keeps 9 points centred on the middle with 4 on each side. For
        ' example, 11 points give indices 1..9, while 12 points give indices 2..9.
        If MidIndex * 2 - UBound(Xi) = 0 Then : IndexN = 8 : pLast = Math.Min(4, MidIndex)
        End If
        ' When there are no more points than would be kept, a copy of the whole array is returned.
        If UBound(Xi) < IndexN Then Return Xi.Clone() '点数不足时就全部布置
        Dim MidPts(IndexN) As Double
        For Indexi = 0 To IndexN
            MidPts(Indexi) = Xi(MidIndex - pLast + Indexi)
        Next
        Return MidPts
    End Function
    ''' <summary>
    ''' 获取在标注点中点的Xi值或已存在的标注点Xi值
    ''' </summary>
    Public Function GetXkAtMidSpace(ByVal Xk As Double) As Double
        ' Returns the midpoint of the first InRangeXi interval containing Xk, with both ends
        ' inclusive; otherwise Xk is returned unchanged. For example, with 0, 2, 4: Xk 3 gives 3
        ' and Xk 2 gives 1. InRangeXi must be set before this is called.
        GetXkAtMidSpace = Xk
        For Indexi = 1 To UBound(InRangeXi)
            If Xk >= InRangeXi(Indexi - 1) And Xk <= InRangeXi(Indexi) Then GetXkAtMidSpace = (InRangeXi(Indexi - 1) + InRangeXi(Indexi)) / 2 : Exit For
        Next
    End Function

    ''' <summary>
    ''' A blank stretch along the beam, given by its two end coordinates.
    ''' </summary>
    Public Structure XBlank
        Public Start As Double
        Public [End] As Double
        Public Function MidX() As Double
            Return (Start + [End]) / 2
        End Function
    End Structure

    ''' <summary>
    ''' A run of points together with the Xi values of its two ends. SortRanges and the AtAddPt
    ''' functions fill Start and End from the first and last points.
    ''' </summary>
    Public Structure XEabled
        Public Start As Double
        Public [End] As Double
        Public Points() As Double
    End Structure

End Class
