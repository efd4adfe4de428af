Imports Entity
Imports Block
Imports DataIO
Imports SystemData

''' <summary>
''' 螺旋筋线数据，及绘制函数
''' </summary>
''' <remarks></remarks>
Public Class ScrewBarLine
    ''' <summary>
    ''' Builds the elevation drawing of a bored pile's spiral bar: its turns, the trims at
    ''' section breaks, leaders, spacing dimensions and, separately, its total length.
    ''' DrawingScrewBarbar drives the drawing. It takes the pile-head turns from
    ''' GetTopScrewBarLines and the dense and normal zone turns from GetMidScrewBarLines, cuts
    ''' those at the LayoutHeight arcs through TrimByPline, and labels them with
    ''' DrawScrewBarStringAtDense. Each turn is a front stroke on the bar layer and a back
    ''' stroke on the copy layer, meeting at a point mirrored across the centre line.
    ''' DrawingCenterX must be set before drawing or dimensioning; GetScrewBarLength needs only
    ''' the pile data.
    ''' </summary>
    Private PileData As DataIO.DataPile
    ''' <summary>
    ''' Supplies the drawing scale, the bar net cover used for the bar centre-line offset,
    ''' dimension text formatting and text height.
    ''' </summary>
    Private MySys As SystemData.Datas
    ''' <summary>
    ''' Drawing scale taken from MySys.ScaleK when the object is built; model lengths are
    ''' multiplied by it to get drawing units, and a later change to ScaleK is not seen here.
    ''' </summary>
    Private K As Double
    ''' <summary>
    ''' 螺旋筋绘图中点位置X
    ''' </summary>
    ''' <remarks></remarks>
    Private m_DrawingCenterX As Double

    ''' <summary>
    ''' Only keeps the pile data and settings; nothing is drawn until DrawingScrewBarbar or
    ''' DimScrewSpace is called.
    ''' </summary>
    Public Sub New(ByVal pData As DataPile, ByVal MySys As SystemData.Datas)
        MyBase.New()

        Me.PileData = pData
        Me.MySys = MySys
        Me.K = MySys.ScaleK
    End Sub
    ''' <summary>
    ''' 桩顶处的螺旋筋间距
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TopSpace() As Double
        Get
            ' A dense spacing of 0.05 or less counts as no dense zone, so the head then uses
            ' the normal spacing; GetTopScrewBarLines and DimScrewSpace both read this, so the
            ' drawn turns and the dimension text agree.
            If Me.PileData.ScrewBarDenseSpace > 0.05 Then Return Me.PileData.ScrewBarDenseSpace Else Return Me.PileData.ScrewBarSpace
        End Get
    End Property
    Public ReadOnly Property Diam1() As Double
        Get
            ' Bar centre-line diameter at the top of the flared head: the pile diameter
            ' widened on each side by MainBarToPileTop times the tangent of the head angle,
            ' less twice the offset of net cover minus half the bar diameter (diameter divided
            ' by 2000).
            Diam1 = PileData.Diameter + 2 * PileData.MainBarToPileTop * Math.Tan(PileData.MainBarHeadAngleR) - 2 * (Me.MySys.SetBar.PileNetCover - Me.PileData.ScrewBarDiameter / 2000.0#)
        End Get
    End Property
    Public ReadOnly Property Diam2() As Double
        Get
            ' Bar centre-line diameter in the straight shaft, with the same offset as Diam1
            ' but no flare; half of it times K is the X distance from the centre line to the
            ' right ends of the drawn turns.
            Diam2 = PileData.Diameter - 2 * (Me.MySys.SetBar.PileNetCover - Me.PileData.ScrewBarDiameter / 2000.0#)
        End Get
    End Property
    ''' <summary>
    ''' Pile centre line X in the drawing; it starts at 0 and must be assigned before
    ''' DrawingScrewBarbar or DimScrewSpace, since both place everything relative to it.
    ''' </summary>
    Public Property DrawingCenterX() As Double
        Get
            Return Me.m_DrawingCenterX
        End Get
        Set(ByVal Value As Double)
            Me.m_DrawingCenterX = Value
        End Set
    End Property
    ''' <summary>
    ''' 计算桩顶处的螺旋筋竖线坐标
    ''' </summary>
    ''' <param name="CenterPt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetTopScrewBarLines(ByVal CenterPt() As Double) As Line()
        Dim LinePt1() As Double, LinePt2() As Double, LinePt4() As Double, n As Integer
        Dim PtX As Double, PtY As Double, Diam As Double, BottomY As Double
        Dim OffSet As Double, PileSecSpace As Double, Num As Integer, PtXs() As Double, PtYs() As Double

        ReDim LinePt1(2)
        ReDim LinePt2(2)
        ReDim LinePt4(3)

        ' Kept in model units; it is compared below against offsets that are already
        ' multiplied by Me.K.
        BottomY = Me.PileData.MainBarToPileTop
        OffSet = Me.MySys.SetBar.PileNetCover - Me.PileData.ScrewBarDiameter / 2000.0#
        ReDim PtXs(1000)
        ReDim PtYs(1000)
        Num = 0
        ' Steps upward from the pile top by one TopSpace per turn and moves X outward along
        ' the head angle, so the points follow the flared main bars; when MainBarToPileTop is
        ' not negative the first point, at the pile top on Diam2, is always kept.
        For n = 0 To 1000
            '桩顶处Diam2
            PtX = CenterPt(0) + Me.Diam2 / 2 * Me.K + n * TopSpace * Me.K * Math.Tan(PileData.MainBarHeadAngleR)
            PtY = CenterPt(1) + n * TopSpace * Me.K
            ' The 0.001 tolerance keeps a point that lands on the head height despite
            ' rounding. Example: TopSpace 0.1 and MainBarToPileTop 0.35 give offsets of 0,
            ' 0.1, 0.2 and 0.3 times K; the fifth, 0.4 times K, exits, so Num is 4.
            If PtY - CenterPt(1) > BottomY * Me.K + 0.001 Then Exit For
            PtXs(Num) = PtX
            PtYs(Num) = PtY
            Num += 1
        Next
        ' One extra slot is kept and filled with a copy of the last point, so the span loop
        ' can read index n + 1 for the last point as well.
        ReDim Preserve PtXs(Num)
        ReDim Preserve PtYs(Num)
        Dim LastIndex As Integer
        Dim ScrewBarYInPile As Double
        Dim PsY0 As Double
        ' Inside this function K is the local output counter and hides the field; the scale is
        ' read explicitly as Me.K.
        Dim K As Integer

        LastIndex = Num
        PtXs(Num) = PtXs(Num - 1)
        PtYs(Num) = PtYs(Num - 1)
        ScrewBarYInPile = PtYs(0)
        PsY0 = PtYs(Num)

        K = 0
        ' Each point yields at most two lines, so 2·Num + 1 slots are enough; the array is cut
        ' to the filled count at the end.
        Dim TopLines(2 * Num + 1) As Line
        For n = 0 To Num - 1
            '俯图上的圆弧J形筋，直的部分,角度180度
            LinePt2(0) = 2 * CenterPt(0) - (PtXs(n) + PtXs(n + 1)) / 2
            LinePt2(1) = (PtYs(n + 1) + PtYs(n)) / 2

            ' Front stroke on the bar layer, from the far-side point to this point; for the
            ' last point the next point is its copy, so this stroke runs horizontally across
            ' the pile.
            LinePt4(0) = PtXs(n)
            LinePt4(1) = PtYs(n)
            TopLines(K) = New Line()
            TopLines(K).Pt1 = CType(LinePt2.Clone, System.Double())
            TopLines(K).Pt2 = CType(LinePt4.Clone, System.Double())
            TopLines(K).Layer = ConstStr.CEL.PileBarDraw
            K += 1
            ' Every point but the last also gets a back stroke on the copy layer, with line
            ' type scale K/100 so its pattern grows with the scale. With Num = 4 that is 4
            ' front and 3 back strokes, seven lines in all.
            If n < Num - 1 Then
                LinePt1(0) = PtXs(n + 1)
                LinePt1(1) = PtYs(n + 1)
                TopLines(K) = New Line()
                TopLines(K).Pt1 = CType(LinePt1.Clone, System.Double())
                TopLines(K).Pt2 = CType(LinePt2.Clone, System.Double())
                TopLines(K).Layer = ConstStr.CEL.CopyLine
                TopLines(K).LineTypeScale = 0.5 * Me.K / 50
                K += 1
            End If
        Next
        ReDim Preserve TopLines(K - 1)
        Return TopLines

    End Function
    ''' <summary>
    ''' 获取单肢钢筋在俯视图上的可以画线的内部中点,不是以桩中线为对称
    ''' </summary>
    ''' <param name="CenterX"></param>
    ''' <param name="Dense"></param>
    ''' <param name="AtBottom"></param>
    ''' <param name="TopY"></param>
    ''' <param name="BottomY"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMidScrewBarLines(ByVal CenterX As Double, ByVal Dense As Boolean, ByVal AtBottom As Boolean, _
                                        ByVal TopY As Double, ByVal BottomY As Double) As Pline()
        Dim PLine1() As Double, PLine2() As Double, PLine3() As Double
        Dim TempPLine1() As Double, TempPLine2() As Double
        Dim Diam1 As Double, Diam2 As Double, LineCount As Integer, n As Integer
        Dim PtXs() As Double, PtYs() As Double, BarCount As Integer, TmpLine As Line, plScale As Double
        Dim PItem As Object, bS As Double, bC As Double

        ReDim PLine1(2)
        ReDim PLine2(2)
        ReDim PLine3(2)
        ReDim TempPLine1(2)
        ReDim TempPLine2(2)

        'Diam1的数据和桩身上横向钢筋的Diam1，以及上部的钢筋的Diam1不同
        Dim BarSpace As Double
        ' Spacing in model units; it must be positive, because with zero the Y never drops
        ' below BottomY and the 1001-slot point arrays overflow.
        BarSpace = PileData.ScrewBarDenseSpace
        If Dense = False Then BarSpace = PileData.ScrewBarSpace
        bC = MySys.SetBar.PileNetCover - Me.PileData.ScrewBarDiameter / 2000.0#
        ' Same value as the Diam2 property.
        Diam2 = Me.PileData.Diameter - 2 * bC

        LineCount = 0
        ReDim PtXs(1000)
        ReDim PtYs(1000)
        ' Each pass stores a point before testing it, so the first point below BottomY - 0.001
        ' is written but not counted, and the trim after the loop drops it. Example: TopY 100,
        ' BottomY 80 and spacing·K 5 keep 100, 95, 90, 85 and 80; 75 is discarded.
        Do
            PtYs(LineCount) = TopY - LineCount * BarSpace * Me.K
            PtXs(LineCount) = CenterX + Diam2 / 2 * Me.K
            If PtYs(LineCount) < BottomY - 0.001 Then Exit Do
            LineCount += 1
        Loop
        ' With fewer than two kept points the span loop does nothing and an empty array comes
        ' back.
        ReDim Preserve PtXs(LineCount - 1)
        ReDim Preserve PtYs(LineCount - 1)

        plScale = 0.5 * K / 50
        BarCount = 0
        Dim MidLines(1000) As Pline
        ' Each pair of adjacent points is one turn: a front stroke on the bar layer from the
        ' right point to the mirrored far-side midpoint, then a back stroke on the copy layer
        ' to the next right point. The five points in the example give four turns, eight
        ' plines.
        For n = 0 To UBound(PtXs) - 1
            PLine1(0) = PtXs(n)
            PLine1(1) = PtYs(n)
            PLine2(0) = 2 * CenterX - (PtXs(n) + PtXs(n + 1)) / 2
            PLine2(1) = (PtYs(n) + PtYs(n + 1)) / 2
            PLine3(0) = PtXs(n + 1)
            PLine3(1) = PtYs(n + 1)
            TmpLine = New Entity.Line
            TmpLine.Pt1 = CType(PLine1.Clone, System.Double())
            TmpLine.Pt2 = CType(PLine2.Clone, System.Double())
            MidLines(BarCount) = TmpLine.ToPline
            MidLines(BarCount).Layer = ConstStr.CEL.PileBarDraw
            BarCount += 1
            TmpLine = New Entity.Line
            TmpLine.Pt1 = CType(PLine2.Clone, System.Double())
            TmpLine.Pt2 = CType(PLine3.Clone, System.Double())
            MidLines(BarCount) = TmpLine.ToPline
            MidLines(BarCount).Layer = ConstStr.CEL.CopyLine
            MidLines(BarCount).LineTypeScale = 0.5 * K / 50
            BarCount += 1
            ' Only the last turn of a zone that ends at the bottom gets a closing horizontal
            ' line at BottomY. It also gets a link from the last right point down to that
            ' line's left end, but only when the point lies more than 0.01·K above BottomY, so
            ' no zero-length link is made.
            If n = UBound(PtXs) - 1 And AtBottom = True Then
                TempPLine1(0) = PLine1(0)
                TempPLine1(1) = BottomY
                TempPLine2(0) = PLine2(0)
                TempPLine2(1) = BottomY
                TmpLine = New Entity.Line
                TmpLine.Pt1 = CType(TempPLine1.Clone, System.Double())
                TmpLine.Pt2 = CType(TempPLine2.Clone, System.Double())
                MidLines(BarCount) = TmpLine.ToPline
                MidLines(BarCount).Layer = ConstStr.CEL.CopyLine
                BarCount += 1
                If PLine3(1) - TempPLine1(1) > 0.01 * K Then
                    TmpLine = New Entity.Line
                    TmpLine.Pt1 = CType(PLine3.Clone, System.Double())
                    TmpLine.Pt2 = CType(TempPLine2.Clone, System.Double())
                    MidLines(BarCount) = TmpLine.ToPline
                    MidLines(BarCount).Layer = ConstStr.CEL.CopyLine
                    BarCount += 1
                End If
            End If
        Next
        ' Up to 1001 plines fit; the array is cut to the filled count.
        ReDim Preserve MidLines(BarCount - 1)
        Return MidLines

    End Function
    ''' <summary>
    ''' 用上下两条多段线剪切螺旋筋的多段线
    ''' </summary>
    ''' <param name="PLines"></param>
    ''' <param name="LowPline">为Nothing时不做左侧剪切</param>
    ''' <param name="TopPline">为Nothing时不做右侧剪切</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function TrimByPline(ByVal PLines() As Pline, ByVal LowPline As Pline, ByVal TopPline As Pline) As Pline()
        Dim i As Integer, j As Integer, m As Integer, Count As Integer
        Dim TmpPline As Pline, LeftPlines() As Pline, RightPlines() As Pline, Result() As Pline

        LeftPlines = Nothing
        RightPlines = Nothing
        ReDim Result(10000)
        Count = 0
        ' Each pline is handled as a copy. Without LowPline the copy passes through whole;
        ' otherwise the pieces come from MultipleTrimLeft against LowPline, and a Nothing
        ' result drops that pline.
        For i = 0 To UBound(PLines)
            TmpPline = PLines(i).Copy(False)
            If LowPline IsNot Nothing Then
                LeftPlines = GetMultpTrim.MultipleTrimLeft(TmpPline, LowPline, False)
            Else
                ReDim LeftPlines(0)
                LeftPlines(0) = TmpPline.Copy(False)
            End If
            If LeftPlines IsNot Nothing Then
                ' Each surviving piece is then trimmed against TopPline with
                ' MultipleTrimRight; Nothing pieces are skipped, so the result holds only real
                ' pieces, in input order.
                If TopPline IsNot Nothing Then
                    For j = 0 To UBound(LeftPlines)
                        RightPlines = GetMultpTrim.MultipleTrimRight(LeftPlines(j), TopPline, False)
                        If RightPlines IsNot Nothing Then
                            For m = 0 To UBound(RightPlines)
                                If RightPlines(m) IsNot Nothing Then
                                    Result(Count) = RightPlines(m).Copy(False)
                                    Count += 1
                                End If
                            Next
                        End If
                    Next
                Else
                    For m = 0 To UBound(LeftPlines)
                        If LeftPlines(m) IsNot Nothing Then
                            Result(Count) = LeftPlines(m).Copy(False)
                            Count += 1
                        End If
                    Next
                End If
            End If
        Next
        ' Room is made for 10001 pieces; when none survive, Count is 0 and an empty array is
        ' returned, which the callers' loops pass over.
        ReDim Preserve Result(Count - 1)
        Return Result
    End Function
    ''' <summary>
    ''' 在螺旋筋上绘制引线和文字
    ''' </summary>
    ''' <param name="PLines"></param>
    ''' <param name="CenterX"></param>
    ''' <param name="DimX">引线相对于中心的X偏移</param>
    ''' <param name="TextY">文本定位点的Y坐标</param>
    ''' <param name="List"></param>
    ''' <param name="SysData"></param>
    ''' <remarks></remarks>
    Friend Sub DrawScrewBarStringAtDense(ByVal PLines() As Pline, ByVal CenterX As Double, ByVal DimX As Double, _
                                         ByVal TextY As Double, ByVal List As Entity.List, ByVal SysData As SystemData.Datas)
        Dim i As Integer, MidY As Double, Count As Integer
        Dim DimLine As Entity.Line, SelPLines() As Pline
        Dim GuideLine As Block.GuideLines, TextLine As Entity.Line

        ' A TextY of 0.1 or less means no label; callers pass an arc centre Y or a point below
        ' the main bar bottom.
        If TextY > 0.1 Then
            ReDim SelPLines(1000)
            Count = 0
            ' Only strokes on the bar layer whose Pt1 Y lies above TextY get leaders; back
            ' strokes on the copy layer are ignored. Up to 1001 are collected.
            For i = 0 To UBound(PLines)
                MidY = (PLines(i).Pt1(1) + PLines(i).Pt1(1)) / 2
                If MidY > TextY And PLines(i).Layer = ConstStr.CEL.PileBarDraw Then
                    SelPLines(Count) = PLines(i)
                    Count += 1
                End If
            Next
            ' With nothing to point at, no leader or text is added.
            If Count = 0 Then Exit Sub
            ReDim Preserve SelPLines(Count - 1)
            ' The text line runs horizontally at TextY from the leader X to 5 drawing units
            ' beyond the pile's right face.
            TextLine = New Entity.Line
            TextLine.Pt1(0) = CenterX + DimX
            TextLine.Pt1(1) = TextY
            TextLine.Pt2(0) = CenterX + Me.PileData.Diameter / 2 * SysData.ScaleK + 5
            TextLine.Pt2(1) = TextY
            ' Vertical leader at CenterX + DimX rising from TextY by five scaled normal
            ' spacings; GuideLines gets it together with the selected strokes and the bar
            ' index, and adds the result to List.
            DimLine = New Entity.Line
            DimLine.Pt1(0) = CenterX + DimX
            DimLine.Pt1(1) = TextY
            DimLine.Pt2(0) = CenterX + DimX
            DimLine.Pt2(1) = TextY + 5 * Me.PileData.ScrewBarSpace * SysData.ScaleK
            GuideLine = New Block.GuideLines(SysData.SetBar, TextLine)
            GuideLine.BarIndex = Me.PileData.ScrewBarIndex
            GuideLine.TextLineSite = Block.TextSite.Right
            GuideLine.GetGuides(SelPLines, DimLine, 1)
            GuideLine.AddTextLine = True
            GuideLine.AddList(List, Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' 获取螺旋筋的长度，单根
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetScrewBarLength(ByVal Data As DataPile) As Double
        ' Sums unrolled helix turns. Each turn is a straight line whose horizontal leg is the
        ' circumference π·D of the bar centre circle and whose vertical leg is the pitch, so
        ' its length is the root of the sum of their squares.
        Dim Diam1Length As Double, Diam2Length As Double, Rcir As Double
        Dim OffSetWidth As Double, Dist0 As Double, Total As Double, DenseSpace As Double
        Dim Diam1DenseLength As Double, Diam2DenseLength As Double, BarNum As Integer
        Dim BarNum1 As Integer, MidBarNum As Double
        Dim Diam1BottomBarLength As Double, Diam2BottomBarLength As Double
        Dim SpaceArr() As Double

        '桩顶D1处的长度
        Diam1Length = Data.Diameter - 2 * Data.ScrewBarCenterToOutLine + 2 * (Data.HeadIn - 0.1) * Math.Tan(Data.MainBarHeadAngleR)
        '桩顶D2处的长度
        Diam2Length = Data.Diameter - 2 * Data.ScrewBarCenterToOutLine
        ' The head uses the average of the flared and straight diameters, and 4·Atan(1) is π.
        ' Example: diameters 0.98 and 0.88 average to 0.93, the circumference is about 2.922,
        ' and with pitch 0.1 one turn is about 2.923.
        Rcir = (Diam1Length + Diam2Length) / 2
        '圆周率
        OffSetWidth = Rcir * 4 * Math.Atan(1.0#)
        '桩顶处的竖直筋中心线长度，单根
        Dist0 = Data.PileTopScrewBarSpace
        Total = Math.Pow((OffSetWidth ^ 2 + Dist0 ^ 2), 0.5)
        '所有桩顶加密区的竖直筋根数
        BarNum = ((Data.MainBarToPileTop - 0.1) / Dist0)
        BarNum += 2
        Total = Total * BarNum
        '桩身内的加密范围长度
        Diam1DenseLength = 0
        ' Dense shaft zone: turns on the straight diameter at the dense pitch, spanning HeadIn
        ' plus the dense range and rounded the same way; skipped when the range is 0.001 or
        ' less.
        If Data.ScrewBarDenseRange > 0.001 Then
            '俯视图上展开，转为直线的多半径圆心角
            Rcir = Diam2Length * 4 * Math.Atan(1.0#)
            DenseSpace = Data.ScrewBarDenseSpace
            Diam1DenseLength = Math.Pow(Rcir ^ 2 + DenseSpace ^ 2, 0.5)
            BarNum = ((Data.HeadIn + Data.ScrewBarDenseRange) / DenseSpace)
            Diam1DenseLength = Diam1DenseLength * BarNum
        End If
        ' Normal zone: one turn at the normal pitch for each entry returned by
        ' Data.GetScrewBarSpace.
        SpaceArr = Data.GetScrewBarSpace
        '俯视图上展开，转为直线的多半径圆心角
        Rcir = Diam2Length * 4 * Math.Atan(1.0#)
        DenseSpace = Data.ScrewBarSpace
        Diam2DenseLength = Math.Pow(Rcir ^ 2 + DenseSpace ^ 2, 0.5)
        BarNum = (UBound(SpaceArr) + 1)
        Diam2DenseLength = Diam2DenseLength * BarNum

        Diam1BottomBarLength = 0
        ' A positive MainBarLowDY adds a single last turn whose pitch is MainBarLowDY.
        MidBarNum = Data.MainBarLowDY
        If MidBarNum > 0.001 Then
            '俯视图上展开，转为直线的多半径圆心角
            Rcir = Diam2Length * 4 * Math.Atan(1.0#)
            DenseSpace = MidBarNum
            Diam1BottomBarLength = Math.Pow(Rcir ^ 2 + DenseSpace ^ 2, 0.5)
            BarNum = 1
            Diam1BottomBarLength = Diam1BottomBarLength * BarNum
        End If
        GetScrewBarLength = Total + Diam1DenseLength + Diam2DenseLength + Diam1BottomBarLength
    End Function
    ''' <summary>
    ''' 标注螺旋筋间距
    ''' </summary>
    ''' <param name="PileTopY"></param>
    ''' <param name="BaseBottomY">底部基础的纵筋的位置</param>
    ''' <remarks></remarks>
    Public Sub DimScrewSpace(ByVal PileTopY As Double, ByVal BaseBottomY As Double, ByVal List As Entity.List, _
                             ByVal LayoutH As LayoutHeight)
        Dim DimX As Double, BaseLine As Entity.Line
        Dim Dim1 As DimAligned, DimTextReplace As String, DimText As String, DimV As Double
        Dim DistN As Integer, Space As Double, BarNum As Integer

        ' All three dimensions stand 3 drawing units right of the widest point of the flared
        ' head.
        DimX = DrawingCenterX + Me.PileData.Diameter / 2 * K + Me.PileData.MainBarToPileTop * Math.Tan(PileData.MainBarHeadAngleR) * K + 3
        '桩顶处标注信息
        Space = Me.TopSpace
        ' The 0.01 absorbs floating error before Int truncates: 0.3 / 0.1 evaluates just under
        ' 3, and without it the count would be 2.
        DistN = Int(Me.PileData.MainBarToPileTop / Space + 0.01)
        DimTextReplace = Me.MySys.DimTextReplace(Space)
        ' The head dimension spans exactly DistN spacings upward from PileTopY, so its drawn
        ' length matches its text even when the head height is not a whole multiple of the
        ' spacing.
        DimV = PileTopY + (Me.TopSpace * DistN * K)

        BaseLine = New Entity.Line()
        BaseLine.Pt1(0) = DimX
        BaseLine.Pt1(1) = PileTopY
        BaseLine.Pt2(0) = DimX
        BaseLine.Pt2(1) = DimV
        Dim1 = New DimAligned(Me.MySys)
        Dim1.BaseLine = BaseLine.Copy
        Dim1.TextReplace = DistN & "×" & DimTextReplace
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
        '桩身内的标注信息
        '加密区的，如果有就标注，如果没有，就不标注
        If Me.PileData.ScrewBarDenseRange > 0.001 Then
            Space = Me.PileData.ScrewBarDenseSpace
            DimTextReplace = Me.MySys.DimTextReplace(Space)
            DimText = CInt(Me.PileData.ScrewBarDenseRange / Me.PileData.ScrewBarDenseSpace) & "×" & DimTextReplace

            ' The same BaseLine object is moved for each dimension, and each DimAligned
            ' receives its Copy first.
            BaseLine.Pt1(0) = DimX
            BaseLine.Pt1(1) = BaseBottomY - LayoutH.ScrewDenseRange
            BaseLine.Pt2(0) = DimX
            BaseLine.Pt2(1) = BaseBottomY + Me.PileData.HeadIn * K
            Dim1 = New DimAligned(Me.MySys)
            Dim1.BaseLine = BaseLine.Copy
            Dim1.TextReplace = DimText
            Dim1.TextDistance = 10
            List.Adims.Add(Dim1)
        End If

        '非加密区的做同样的标注
        Space = Me.PileData.ScrewBarSpace
        ' The Double result is rounded on assignment to the Integer; the text reads count ×
        ' spacing, then the sign and the total of count times spacing.
        BarNum = PileData.GetScrewBarNormalRange / (PileData.ScrewBarSpace) + 0.01
        DimTextReplace = Me.MySys.DimTextReplace(Space)
        DimText = Me.MySys.DimTextReplace(BarNum * PileData.ScrewBarSpace)
        DimText = BarNum & "×" & DimTextReplace & ConstStr.CharStr.Sign & DimText

        BaseLine.Pt1(0) = DimX
        ' The normal zone dimension sits directly below the dense zone's, spanning
        ' ScrewNomaleRange.
        BaseLine.Pt1(1) = BaseBottomY - LayoutH.ScrewDenseRange - LayoutH.ScrewNomaleRange
        BaseLine.Pt2(0) = DimX
        BaseLine.Pt2(1) = BaseBottomY - LayoutH.ScrewDenseRange
        Dim1 = New DimAligned(Me.MySys)
        Dim1.BaseLine = BaseLine.Copy
        Dim1.TextReplace = DimText
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
    End Sub
    ''' <summary>
    ''' 绘制螺旋筋的在不同段的竖线和相关标注
    ''' </summary>
    ''' <param name="PileTopY"></param>
    ''' <param name="MidDimX">0表示不要标注信息，其他值，表示标注的X坐标位置</param>
    ''' <param name="MainBarBottomY"></param>
    ''' <param name="ArcTrim">圆弧剪切标志</param>
    ''' <param name="List"></param>
    ''' <param name="LayoutH"></param>
    ''' <remarks></remarks>
    Public Sub DrawingScrewBarbar(ByVal PileTopY As Double, ByVal MidDimX As Double, ByVal MainBarBottomY As Double, _
                                  ByVal ArcTrim As Boolean, ByVal List As Entity.List, ByVal LayoutH As LayoutHeight)

        Dim MidBarStart As Double, ArcSecBottom As Double, ArcSecTop As Double
        Dim CenterPt(2) As Double, Lines() As Line, i As Integer, TextBase() As Double
        Dim PileBase() As Double, TStr As String, HStr As String, ShowSpace As Boolean
        Dim PLines() As Pline, TPLines() As Pline, BPLines() As Pline
        Dim PileDim As Double, Dist As Double, Y0 As Double, Y1 As Double

        '画螺旋筋的短线
        CenterPt(0) = Me.DrawingCenterX
        CenterPt(1) = PileTopY
        Lines = Me.GetTopScrewBarLines(CenterPt)
        If Lines Is Nothing = False Then
            For i = 0 To UBound(Lines)
                List.Lines.Add(Lines(i))
            Next
        End If
        TPLines = Nothing : BPLines = Nothing : PLines = Nothing
        '折线的，圆弧部分不要打断，直接剪切，直线的才要打断
        Dist = 0
        PileDim = Me.PileData.Diameter * K / 2 + 2 * Me.MySys.SetDWG.DimTextH - MidDimX
        '间距处的多段线
        '如果有加密，才要算加密的范围
        If Me.PileData.ScrewBarDenseRange > 0.01 Then
            Y0 = PileTopY
            Y1 = LayoutH.ScrewBarDenseY0
            PLines = GetMidScrewBarLines(Me.DrawingCenterX, True, False, Y0, Y1)

            '直接全部剪切
            If LayoutH.SectionY2 > 0.1 And ArcTrim Then
                TPLines = TrimByPline(PLines, Nothing, LayoutH.ArcSec2.TopWholePline)
                For i = 0 To UBound(TPLines)
                    List.PLines.Add(TPLines(i))
                Next
                '尺寸文本的文本定位点
                ArcSecTop = LayoutH.ArcSec2.CenterY + Dist
                DrawScrewBarStringAtDense(TPLines, Me.DrawingCenterX, MidDimX, ArcSecTop, List, Me.MySys)
                '下半个
                BPLines = TrimByPline(PLines, LayoutH.ArcSec2.LowWholePline, Nothing)
                For i = 0 To UBound(BPLines)
                    List.PLines.Add(BPLines(i))
                Next
            Else
                For i = 0 To UBound(PLines)
                    List.PLines.Add(PLines(i))
                Next
            End If
        End If

        ' The normal zone starts where the dense zone ended and ends at the bottom, so it gets
        ' the closing line.
        Y0 = LayoutH.ScrewBarDenseY0
        Y1 = Y0 - LayoutH.ScrewNomaleRange
        PLines = GetMidScrewBarLines(Me.DrawingCenterX, False, True, Y0, Y1)

        ' The same two-sided trim is applied at the lower break, ArcSec1, when SectionY1 is
        ' above 0.1.
        If LayoutH.SectionY1 > 0.1 And ArcTrim Then
            TPLines = TrimByPline(PLines, Nothing, LayoutH.ArcSec1.TopWholePline)
            For i = 0 To UBound(TPLines)
                List.PLines.Add(TPLines(i))
            Next
            '尺寸文本的文本定位点
            ArcSecTop = LayoutH.ArcSec1.CenterY + Dist
            '非加密区的，没有尺寸引线，在绘制捆扎线的时候，一起绘制
            If MidDimX <> 0 Then DrawScrewBarStringAtDense(TPLines, Me.DrawingCenterX, MidDimX, ArcSecTop, List, Me.MySys)
            BPLines = TrimByPline(PLines, LayoutH.ArcSec1.LowWholePline, Nothing)
            For i = 0 To UBound(BPLines)
                List.PLines.Add(BPLines(i))
            Next
        Else
            For i = 0 To UBound(PLines)
                List.PLines.Add(PLines(i))
            Next
        End If

        ' The last label goes 6 drawing units below the main bar bottom. It uses the untrimmed
        ' normal-zone plines still held in PLines, so it is placed whether or not that zone
        ' was trimmed.
        ArcSecBottom = MainBarBottomY - 6 + Dist
        '顺便标注螺旋筋的文字信息
        '非加密区的，没有尺寸引线，在绘制捆扎线的时候，一起绘制
        If MidDimX <> 0 Then DrawScrewBarStringAtDense(PLines, Me.DrawingCenterX, MidDimX, ArcSecBottom, List, Me.MySys)

    End Sub
End Class
