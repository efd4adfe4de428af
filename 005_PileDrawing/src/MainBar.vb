Imports Entity

''' <summary>
''' 桩钢筋绘图类
''' </summary>
Public Class MainBar
    Private pData As DataIO.DataPile '桩数据
    ''' <summary>
    ''' Supplies the Y levels of the elevation (BaseBottomY, MainBarBottomY, SecondBarFootY,
    ''' SectionY1 and others) and the trimming of vertical bars in GetArcSectionTrimedLine. All
    ''' X positions are worked out in this class instead.
    ''' </summary>
    Private LayoutH As LayoutHeight '桩高度及相对位置
    ''' <summary>
    ''' The X offsets from GetMainBarXi are relative to zero. This value is added only when
    ''' drawing, so the same offsets serve both main and secondary bars.
    ''' </summary>
    Private DrawingCenterX As Double '绘图中心线X坐标
    Private Sys As SystemData.Datas
    ''' <summary>
    ''' Taken from Sys.ScaleK once, in the constructor. DrawingVerticalBar reads Sys.ScaleK
    ''' again directly, so the two agree only while ScaleK is left unchanged after construction.
    ''' </summary>
    Private mDrawingScale As Double
    ''' <summary>
    ''' 桩绘图类
    ''' </summary>
    ''' <param name="pData">桩数据</param>
    ''' <param name="LayoutH">桩高度及相对位置</param>
    ''' <param name="DrawingCenterX">绘图中心线X坐标</param>
    ''' <param name="MySys">系统数据集合</param>
    Public Sub New(ByVal pData As DataIO.DataPile, _
                   ByVal LayoutH As LayoutHeight, ByVal DrawingCenterX As Double, _
                   ByVal MySys As SystemData.Datas)
        ' Only stores its arguments. Nothing is computed until GetMainBarXi or a drawing
        ' method runs, and those read the pile data at the time of the call.
        Me.pData = pData
        Me.LayoutH = LayoutH
        Me.DrawingCenterX = DrawingCenterX
        Me.Sys = MySys
        Me.mDrawingScale = MySys.ScaleK
    End Sub

    ''' <summary>
    ''' 得到主筋断面坐标
    ''' </summary>
    ''' <param name="MainBarXi">主筋布置</param>
    ''' <param name="SecondBarXi">副筋布置  1布置，2不布置</param>
    ''' <param name="MidDimX">钢筋中心标注</param>
    Public Sub GetMainBarXi(ByRef MainBarXi As Double(), ByRef SecondBarXi As Double(), _
                            ByRef MidDimX As Double)
        ' Projects bars, equally spaced on the reinforcement circle, onto the elevation. Each
        ' bar's X offset is R·cos of its angle, and only bars on the lower half of the circle
        ' (sine below 0.001) are kept. MainBarXi receives those offsets, doubled into pairs
        ' for double main bars. SecondBarXi receives the secondary offsets. MidDimX receives
        ' the midpoint of a gap between neighbouring bars on the right, used to centre a
        ' dimension.
        Dim BarAng, DeltaA, R, D As Double '弧度,角度,半径，直径
        Dim MainBarX(2), SecondBarX(2) As Double '主筋1、2 副筋坐标
        Dim MainBarY(2), SecondBarY(2) As Double '主筋1、2 副筋坐标
        Dim MainBarCover(2), SecondBarCover(2) As Double
        Dim Mnx, Mny, Kzx, Kzy As Double
        Dim TDistance As Double
        Dim ZX, ZY As Double
        Dim Ni As Integer
        Dim Pts(1000) As Entity.Point
        Dim Back As Double

        ' Radius of the circle through the bar centres: pile radius, less net cover, less half
        ' a bar, times the scale. MainBarDiameter is in millimetres, so dividing by 2000 gives
        ' half of it in metres. Example: diameter 1.0, cover 0.05, 20 mm bars, scale 50 → (0.5
        ' − 0.05 − 0.01)·50 = 22.
        R = (pData.Diameter / 2 - Sys.SetBar.PileNetCover - pData.MainBarDiameter / 2000) * Me.mDrawingScale
        ' Despite its name, D is the pile radius in drawing units.
        D = pData.Diameter / 2 * Me.mDrawingScale
        Mnx = 0.3 * D
        TDistance = ((0.5 * D) ^ 2 + Mnx ^ 2) ^ 0.5
        Back = 0
        Kzx = pData.MainBarLowDX : Kzy = pData.MainBarLowDY
        R = (pData.Diameter / 2 - Sys.SetBar.PileNetCover - pData.MainBarDiameter / 2000) * Me.mDrawingScale
        D = pData.Diameter / 2 * Me.mDrawingScale
        ' Atn(1) is π/4, so the start angle is −π/2. The first bar therefore sits at the
        ' bottom of the circle, at X offset 0.
        Dim StartAng As Double = -2 * Atn(1)

        ' Angular pitch is 2π/MainBarCount. At least three positions must survive the filter
        ' below, because Xs(1) and Xs(2) are read. Four or more main bars meet that; two or
        ' three bars leave only one position and the index fails.
        BarAng = (8 * Atn(1)) / pData.MainBarCount
        Mny = 0 '主筋钢筋搭接范围内布置加强钢筋 系数
        If pData.MainBarDouble = -1 Or (pData.SecondBarCount > 0 And pData.SecondBarSite = BeamDataBase.MiddleDistance) Then
            Mny = 0.03 * mDrawingScale / R / 2
        End If
        '主筋布置位置(缠绕)
        MainBarX(0) = 0
        MainBarX(1) = 0
        MainBarX(2) = 0
        Dim YX As Double
        Dim Xs(1000) As Double
        Dim YY, YI As Double
        Dim Np As Integer = 0
        ' Worked case, 8 bars: the angles are −90°, −45°, 0°, 45° and so on up to 225°. Sines
        ' below 0.001 keep bars 0, 1, 2, 6 and 7, giving X = 0, 0.707R, R, −R, −0.707R in that
        ' order. The array is therefore not sorted by X.
        For Ni = 0 To pData.MainBarCount - 1
            YX = R * Math.Cos(BarAng * Ni + StartAng)
            YY = R * Math.Sin(BarAng * Ni + StartAng)
            ' The tolerance keeps bars lying exactly on the horizontal diameter. For those,
            ' the sine of π comes out as a tiny nonzero value rather than zero.
            If YY < 0.001 Then
                Xs(Np) = YX
                Np += 1
            End If
        Next
        ' Trims the 1001-slot buffer down to the positions actually found.
        ReDim Preserve Xs(Np - 1)
        ' ZX and ZY are the second and third kept positions; in the 8-bar example they are
        ' 0.707R and R. MidDimX ends up halfway between them unless a secondary bar lies
        ' closer.
        ZX = Xs(1)
        ZY = Xs(2)
        ' A value of −1 in MainBarDouble turns every position into a pair of bars.
        If pData.MainBarDouble = -1 Then
            ReDim MainBarXi(2 * Np - 1)
            For Ni = 0 To UBound(Xs)
                ' Each pair straddles the computed position by 0.3·scale/50. At scale 50 the
                ' two bars sit 0.3 units either side, 0.6 apart. The pair for Xs(i) takes
                ' indices 2i and 2i+1.
                MainBarXi(2 * Ni) = Xs(Ni) - 0.3 * mDrawingScale / 50
                MainBarXi(2 * Ni + 1) = Xs(Ni) + 0.3 * mDrawingScale / 50
            Next
            ' Moves ZX onto the right bar of its pair and ZY onto the left bar of its pair, so
            ' the measured gap lies between facing bars. Their midpoint is unchanged.
            ZX += 0.3 * mDrawingScale / 50
            ZY -= 0.3 * mDrawingScale / 50
        Else
            MainBarXi = Xs.Clone()
        End If
        '副筋布置
        If pData.SecondBarCount > 0 Then
            DeltaA = (8 * Atn(1)) / pData.SecondBarCount
            Np = 0
            ' A 1001-slot buffer, trimmed after filling. It uses the same lower-half filter as
            ' the main bars.
            ReDim SecondBarXi(1000)

            ' Top site: secondary bars share the main bars' angles, and the two sets are
            ' pulled apart sideways by the same 0.3·scale/50. Main bars move left and
            ' secondary bars move right, and ZX is moved right by that amount.
            If pData.SecondBarSite = BeamDataBase.Top Then
                ZX += 0.3 * mDrawingScale / 50
                For Ni = 0 To UBound(MainBarXi)
                    MainBarXi(Ni) = MainBarXi(Ni) - 0.3 * mDrawingScale / 50
                Next
                For Ni = 0 To pData.SecondBarCount - 1
                    YX = R * Math.Cos(DeltaA * Ni + StartAng) + 0.3 * mDrawingScale / 50
                    YY = R * Math.Sin(DeltaA * Ni + StartAng)
                    If YY < 0.001 Then
                        SecondBarXi(Np) = YX
                        Np += 1
                    End If
                Next
            Else
                ' Other sites: secondary angles are rotated by half a main pitch, which places
                ' them between main bars when the two counts match.
                For Ni = 0 To pData.SecondBarCount - 1
                    YX = R * Math.Cos(DeltaA * Ni + StartAng + BarAng / 2)
                    YY = R * Math.Sin(DeltaA * Ni + StartAng + BarAng / 2)
                    If YY < 0.001 Then
                        SecondBarXi(Np) = YX
                        Np += 1
                    End If
                Next
            End If
            ' With no kept positions the array becomes empty, and the loop below does nothing.
            ReDim Preserve SecondBarXi(Np - 1)
            '副筋偏向
            YI = ZY - ZX
            For Ni = 0 To UBound(SecondBarXi)
                If SecondBarXi(Ni) > ZX Then
                    If YI > SecondBarXi(Ni) - ZX Then
                        YI = SecondBarXi(Ni) - ZX
                        ZY = SecondBarXi(Ni)
                    End If
                End If
            Next
        End If
        '中心线
        MidDimX = (ZX + ZY) / 2
    End Sub

    ''' <summary>
    ''' 绘制桩纵筋到图元列表
    ''' </summary>
    ''' <param name="Xi">主筋坐标</param>
    ''' <param name="MainBar">true绘图主筋；false绘图副筋</param>
    Public Sub DrawingVerticalBar(ByVal Xi As Double(), ByVal MainBar As Boolean, ByVal List As Entity.List)
        ' For each offset in Xi, draws the flared head from the head-in level up to the bar
        ' top, then its end hook, then the straight shaft down to the foot. Main bars also get
        ' the optional foot kink. Everything goes into List on the MainBar or SecondBar layer.
        Dim SBY, ThLB, Lb, Dd, XCd, XCi, ANG As Double
        Dim D, D3, D4 As Double
        Dim BarL, TheLine As Entity.Line
        Dim LineL() As Entity.Line '线，不绘制上半封闭
        Dim MO, MF, LbX As Double '桩钢筋坐标
        Dim NX, Ni, Nj As Integer
        Dim PL As Entity.Pline
        Dim vBelowXi(), vHookTopXi(), vHookEndXi(), vHookCenter(), vHeadToe(), vHeadToeEnd() As Double
        Dim A, A2 As Double
        Dim HookArc As ARC

        ' MO plus HeadIn is the level where the head starts. MF is the level of the main-bar
        ' foot.
        MO = LayoutH.BaseBottomY : MF = LayoutH.MainBarBottomY
        Dim Ds As Double = Me.Sys.ScaleK
        ' Vertical rise of the flared head segment, in drawing units.
        SBY = pData.MainBarToPileTop * Ds
        ' Same radius as R in GetMainBarXi. XCi = |Xi|/Dd is therefore 1 for a bar at the
        ' section edge and 0 for one on the centreline, and slightly above 1 for the outer bar
        ' of a double pair.
        Dd = (pData.Diameter / 2 - Me.Sys.SetBar.PileNetCover - pData.MainBarDiameter / 2000) * Ds
        D = pData.Diameter / 2 * Ds
        ReDim vBelowXi(2), vHookTopXi(2), vHookEndXi(2), vHookCenter(2), vHeadToe(2), vHeadToeEnd(2)
        TheLine = New Entity.Line
        NX = 0
        For Ni = 0 To UBound(Xi)
            XCi = Math.Abs(Xi(Ni) / Dd)
            XCd = (D4 ^ 2 - (Math.Abs(Xi(Ni)) - D / 2) ^ 2) ^ 0.5 - D3
            ' Horizontal spread of the head as seen in elevation: the full spread
            ' SBY·tan(angle), scaled by XCi. Example: SBY 40, tan 0.25, XCi 0.707 →
            ' 40·0.25·0.707 ≈ 7.07 outward.
            ThLB = SBY * Math.Tan(pData.MainBarHeadAngleR) * XCi
            If Xi(Ni) + ThLB > Lb Then
                Lb = Xi(Ni) + ThLB
                LbX = Xi(Ni)
            End If
            ' Inclination of the head segment from vertical. With MainBarToPileTop zero, both
            ' ThLB and SBY are 0 and the ratio is NaN.
            ANG = Math.Atan(Math.Abs(ThLB) / SBY)
            ' The diameter is in millimetres. Bars of 12 and above get a straight end leg;
            ' smaller bars get a semicircular hook.
            If pData.MainBarDiameter >= 12 Then
                '主筋大于中12绘制弯钩
                vBelowXi(0) = DrawingCenterX + Xi(Ni) + ThLB * Math.Sign(Xi(Ni))
                vBelowXi(1) = MO + pData.HeadIn * Ds + SBY
                vBelowXi(2) = 0.0 ' 底部主筋点
                vHookTopXi(0) = DrawingCenterX + Xi(Ni)
                vHookTopXi(1) = MO + pData.HeadIn * Ds
                vHookTopXi(2) = 0.0 ' 顶部主筋点
                ' The end leg leaves the top perpendicular to the head, turned outward and
                ' down. Its length is 4.25 bar diameters in drawing units, scaled by XCi, so
                ' the centreline bar gets none. Example: 25 mm, scale 50, XCi 1 →
                ' 4.25·0.025·50 ≈ 5.31.
                vHookEndXi(0) = vBelowXi(0) + XCi * 4.25 * pData.MainBarDiameter / 1000 * Math.Cos(ANG) * Math.Sign(Xi(Ni)) * Ds
                vHookEndXi(1) = vBelowXi(1) - XCi * 4.25 * pData.MainBarDiameter / 1000 * Math.Sin(ANG) * Ds
                BarL = New Entity.Line
                ' The point arrays are reused for every bar, so each line must receive clones.
                ' Sharing the arrays would leave every line at the last bar's coordinates.
                BarL.Pt1 = vBelowXi.Clone() : BarL.Pt2 = vHookTopXi.Clone()
                BarL.Layer = BeamDataBase.MainBar
                List.Lines.Add(BarL)
                BarL = New Entity.Line
                BarL.Pt1 = vBelowXi.Clone() : BarL.Pt2 = vHookEndXi.Clone()
                BarL.Layer = BeamDataBase.MainBar
                List.Lines.Add(BarL)
            Else
                vBelowXi(0) = DrawingCenterX + Xi(Ni) + ThLB * Math.Sign(Xi(Ni))
                vBelowXi(1) = MO + pData.HeadIn * Ds + SBY
                vBelowXi(2) = 0.0
                vHookTopXi(0) = DrawingCenterX + Xi(Ni)
                vHookTopXi(1) = MO + pData.HeadIn * Ds
                vHookTopXi(2) = 0.0
                ' Small bars: the straight head stops 0.5 units (unscaled) short of the top,
                ' measured back along the head direction.
                vHookEndXi(0) = vBelowXi(0) - 0.5 * Math.Sin(ANG) * Math.Sign(Xi(Ni))
                vHookEndXi(1) = vBelowXi(1) - 0.5 * Math.Cos(ANG)
                ' The toe point lies one unit across, perpendicular to the head and outward.
                ' The hook centre is midway between the two points, giving a semicircle of
                ' radius 0.5 over the top. For Xi = 0, Math.Sign gives 0, so both points
                ' coincide with the centre.
                vHeadToe(0) = vHookEndXi(0) + 1 * Math.Cos(ANG) * Math.Sign(Xi(Ni))
                vHeadToe(1) = vHookEndXi(1) - 1 * Math.Sin(ANG)
                BarL = New Entity.Line
                BarL.Pt1 = vHookTopXi.Clone() : BarL.Pt2 = vHookEndXi.Clone()
                BarL.Layer = BeamDataBase.MainBar
                List.Lines.Add(BarL)
                vHookCenter(0) = (vHookEndXi(0) + vHeadToe(0)) / 2
                vHookCenter(1) = (vHookEndXi(1) + vHeadToe(1)) / 2
                ' The arc angles make the semicircle bulge upward along the head. For a bar on
                ' the right, the end point lies at π − ANG from the centre and the toe at
                ' −ANG. On the left or at the centre, they lie at ANG and π + ANG.
                A2 = ANG
                A = 4 * Atn(1) + ANG
                If Xi(Ni) > 0 Then
                    A2 = -ANG
                    A = 4 * Atn(1) - ANG
                End If
                HookArc = New ARC
                With HookArc
                    .Layer = BeamDataBase.MainBar
                    .Center(0) = vHookCenter(0)
                    .Center(1) = vHookCenter(1)
                    .Radius = 0.5
                    .StartAngle = A2
                    .EndAngle = A
                End With
                ' The arc is converted to a polyline (argument 0.1) because it goes into
                ' List.PLines.
                PL = HookArc.GetPLine(0.1)
                PL.Layer = BeamDataBase.MainBar
                List.PLines.Add(PL)
                ' Return leg of one unit, running from the toe back down parallel to the head.
                vBelowXi(0) = vHeadToe(0) - 1 * Math.Sin(ANG) * Math.Sign(Xi(Ni))
                vBelowXi(1) = vHeadToe(1) - 1 * Math.Cos(ANG)
                BarL = New Entity.Line
                BarL.Pt1 = vBelowXi.Clone() : BarL.Pt2 = vHeadToe.Clone()
                BarL.Layer = BeamDataBase.MainBar
                List.Lines.Add(BarL)
            End If
            ' Main bar shaft, from the head-in level to the foot (raised by MainBarLowDY when
            ' a kink is set). LayoutH.GetArcSectionTrimedLine splits it into pieces, and empty
            ' slots in the returned array are skipped.
            If MainBar Then
                TheLine.Pt1(0) = DrawingCenterX + Xi(Ni) : TheLine.Pt1(1) = MO + pData.HeadIn * Ds
                TheLine.Pt2(0) = DrawingCenterX + Xi(Ni) : TheLine.Pt2(1) = MF + pData.MainBarLowDY * Ds
                LineL = LayoutH.GetArcSectionTrimedLine(TheLine, BeamDataBase.MainBar)
                For Nj = 0 To UBound(LineL)
                    If LineL(Nj) IsNot Nothing Then
                        LineL(Nj).Layer = BeamDataBase.MainBar
                        List.Lines.Add(LineL(Nj))
                    End If
                Next
                ' Foot kink, drawn only when both offsets are positive. It runs from the
                ' raised foot down to MF, stepping inward toward the centreline by
                ' MainBarLowDX scaled by XCi. Example: LowDX 0.1, scale 50, XCi 0.5 → 2.5
                ' units inward.
                If pData.MainBarLowDY > 0 And pData.MainBarLowDX > 0 Then
                    ThLB = pData.MainBarLowDX * Ds * Math.Abs(Xi(Ni) / Dd)
                    BarL = New Entity.Line
                    BarL.Pt1(0) = DrawingCenterX + Xi(Ni) : BarL.Pt1(1) = MF + pData.MainBarLowDY * Ds
                    BarL.Pt2(0) = DrawingCenterX + Xi(Ni) - ThLB * Math.Sign(Xi(Ni)) : BarL.Pt2(1) = MF
                    BarL.Layer = BeamDataBase.MainBar
                    List.Lines.Add(BarL)
                End If
            Else
                ' Secondary bars run down to LayoutH.SecondBarFootY and have no foot kink.
                TheLine.Pt1(0) = DrawingCenterX + Xi(Ni) : TheLine.Pt1(1) = MO + pData.HeadIn * Ds
                TheLine.Pt2(0) = DrawingCenterX + Xi(Ni) : TheLine.Pt2(1) = LayoutH.SecondBarFootY
                LineL = LayoutH.GetArcSectionTrimedLine(TheLine, BeamDataBase.SecondBar)
                For Nj = 0 To UBound(LineL)
                    If LineL(Nj) IsNot Nothing Then
                        LineL(Nj).Layer = BeamDataBase.SecondBar
                        List.Lines.Add(LineL(Nj))
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' 绘制指引线
    ''' </summary>
    ''' <param name="MainBarXi">主筋布置</param>
    ''' <param name="SecondBarXi">副筋布置  1布置，2不布置</param>
    ''' <param name="List">图元列表</param>
    Public Sub GuideMainBar(ByVal MainBarXi() As Double, ByVal SecondBarXi() As Double, ByVal List As Entity.List)
        ' Builds label leaders. Vertical construction lines through each bar X are handed,
        ' together with a horizontal leader, to Block.GuideLines, which adds the leader
        ' graphics to List. One main-bar leader is placed near the top, and a second when
        ' LayoutH.SectionY1 is positive. Up to two secondary-bar leaders are added when
        ' secondary bars exist.
        Dim ZxL(), zxl2() As Entity.Line
        Dim H2, Hp As Double
        Dim Bar As Bar.Data
        Dim L1, L2 As Entity.Line
        Dim SecondBarXi2(100), Con(100), L3 As Double
        Dim Ni As Integer
        Dim xl0 As Entity.Line

        Dim MO As Double = LayoutH.BaseBottomY
        Dim MF As Double = LayoutH.MainBarBottomY
        zxl2 = Nothing
        L1 = New Entity.Line : L2 = New Entity.Line
        ' Each construction line spans Y −1000 to 1000 in absolute drawing coordinates. Bars
        ' must lie within that band for the leaders to cross them.
        ReDim ZxL(UBound(MainBarXi))
        For Ni = UBound(MainBarXi) To 0 Step -1
            ZxL(Ni) = New Entity.Line
            ZxL(Ni).Pt1(0) = MainBarXi(Ni) + DrawingCenterX
            ZxL(Ni).Pt1(1) = -1000
            ZxL(Ni).Pt2(0) = MainBarXi(Ni) + DrawingCenterX
            ZxL(Ni).Pt2(1) = 1000
        Next
        If pData.SecondBarCount > 0 Then
            ReDim zxl2(UBound(SecondBarXi))
            For Ni = UBound(SecondBarXi) To 0 Step -1
                Con(Ni) = SecondBarXi(Ni) + DrawingCenterX
                zxl2(Ni) = New Entity.Line
                zxl2(Ni).Pt1(0) = SecondBarXi(Ni) + DrawingCenterX
                zxl2(Ni).Pt1(1) = -1000
                zxl2(Ni).Pt2(0) = SecondBarXi(Ni) + DrawingCenterX
                zxl2(Ni).Pt2(1) = 1000
            Next
        End If
        ' Main-bar leader height. The dense-spacing branch applies only when the dense zone is
        ' longer than 6.25 dense spacings (e.g. range 1.0 and spacing 0.1: 1.0 > 0.625). It
        ' then sits 4.25 dense spacings below the hoop-top reference; otherwise it sits 2.25
        ' normal spacings below.
        If pData.ScrewBarDenseRange > 0 Then
            If pData.ScrewBarDenseRange > 6.25 * pData.ScrewBarDenseSpace Then
                H2 = MO + (pData.HeadIn - pData.HoopToPileTop) * Me.mDrawingScale - 4.25 * pData.ScrewBarDenseSpace * Me.mDrawingScale
            Else
                H2 = MO + (pData.HeadIn - pData.HoopToPileTop) * Me.mDrawingScale - 2.25 * pData.ScrewBarSpace * Me.mDrawingScale
            End If
        Else
            H2 = MO + (pData.HeadIn - pData.HoopToPileTop) * Me.mDrawingScale - 2.25 * pData.ScrewBarSpace * Me.mDrawingScale
        End If

        ' Right end of every leader: the pile edge plus 5 units. Each leader runs 1000 units
        ' left from there.
        L3 = DrawingCenterX + pData.Diameter / 2 * Me.mDrawingScale + 5
        Bar = New Bar.Data(Me.Sys.SetBar)
        Bar.Diameter = pData.MainBarDiameter
        Bar.Index = pData.MainBarIndex
        L1.Pt1(0) = L3 : L1.Pt1(1) = H2
        L1.Pt2(0) = L3 - 1000 : L1.Pt2(1) = H2
        xl0 = New Entity.Line
        xl0.Pt1(0) = L3 - 5 : xl0.Pt1(1) = H2
        xl0.Pt2(0) = L3 : xl0.Pt2(1) = H2
        ' Arrow direction −1, with the text on the right and the bar index as the label.
        Dim Gl As New Block.GuideLines(Me.Sys.SetBar, Nothing)
        Gl.ArrowDir = -1
        Gl.TextLineSite = Block.TextSite.Right
        Gl.BarIndex = Bar.Index
        ' GetGuides receives the construction lines and leader L1, and AddList then writes the
        ' result into List.
        Gl.GetGuides(ZxL, L1, 1)
        Gl.AddList(List, Nothing, Nothing)
        ' Second main-bar label, placed 3.25 spiral spacings above the height returned by
        ' LayoutH.V2ghqJaFyR.
        If LayoutH.SectionY1 > 0 Then
            Hp = LayoutH.GetScrewHoopLastY()
            H2 = Hp + 3.25 * pData.ScrewBarSpace * Me.mDrawingScale
            L1.Pt1(0) = L3 : L1.Pt1(1) = H2
            L1.Pt2(0) = L3 - 1000 : L1.Pt2(1) = H2
            xl0.Pt1(0) = L3 - 5 : xl0.Pt1(1) = H2
            xl0.Pt2(0) = L3 : xl0.Pt2(1) = H2
            Gl = New Block.GuideLines(Me.Sys.SetBar, Nothing)
            Gl.ArrowDir = -1
            Gl.TextLineSite = Block.TextSite.Right
            Gl.BarIndex = Bar.Index
            Gl.GetGuides(ZxL, L1, 1)
            Gl.AddList(List, Nothing, Nothing)
        End If
        If Not (pData.SecondBarCount <= 0) Then
            ' The secondary leader sits below MO by half a hoop spacing plus 6.75 dense
            ' spacings when the dense range exceeds half the hoop spacing. Otherwise it uses
            ' 3.75 normal spacings.
            If pData.ScrewBarDenseRange > pData.HoopSpace / 2 Then
                H2 = MO - (pData.HoopSpace * 0.5 + 6.75 * pData.ScrewBarDenseSpace) * Me.mDrawingScale
            Else
                H2 = MO - (pData.HoopSpace * 0.5 + 3.75 * pData.ScrewBarSpace) * Me.mDrawingScale
            End If
            ' Bar is reused; its diameter and index now describe the secondary bars.
            Bar.Diameter = pData.SecondBarDiameter
            Bar.Index = pData.SecondBarIndex
            L2.Pt1(0) = L3 : L2.Pt1(1) = H2
            L2.Pt2(0) = L3 - 1000 : L2.Pt2(1) = H2
            xl0.Pt1(0) = L3 - 5 : xl0.Pt1(1) = H2
            xl0.Pt2(0) = L3 : xl0.Pt2(1) = H2
            Gl = New Block.GuideLines(Me.Sys.SetBar, Nothing)
            Gl.ArrowDir = -1
            Gl.BarIndex = Bar.Index
            Gl.TextLineSite = Block.TextSite.Right
            Gl.GetGuides(zxl2, L2, 1)
            Gl.AddList(List, Nothing, Nothing)
            ' Lower secondary label, drawn only when a section exists above the spiral drawing
            ' foot.
            If LayoutH.SectionY1 > 0 And LayoutH.ScrewBarDrawingFootY < LayoutH.SectionY1 Then
                Do
                    ' Ni enters here at −1, left over from the downward For loop over
                    ' SecondBarXi, so the first candidate is 0.75 spacing below the last-hoop
                    ' reference. Candidates then step up one spiral spacing at a time. The
                    ' loop ends at the first height above SectionY1 − 0.3·Diameter·scale − 10,
                    ' and never ends if ScrewBarSpace or the scale is zero.
                    H2 = MF + (LayoutH.LastHoopToPileBottom + (Ni + 0.25) * pData.ScrewBarSpace) * Me.mDrawingScale
                    If H2 > LayoutH.SectionY1 - 0.3 * pData.Diameter * Me.mDrawingScale - 10 Then
                        Exit Do
                    End If
                    Ni += 1
                Loop
                ' Drawn only if that height is above the secondary bar foot, so the leader
                ' actually meets the bars.
                If H2 > LayoutH.SecondBarFootY Then
                    L2.Pt1(0) = L3 : L2.Pt1(1) = H2
                    L2.Pt2(0) = L3 - 1000 : L2.Pt2(1) = H2
                    xl0.Pt1(0) = L3 - 5 : xl0.Pt1(1) = H2
                    xl0.Pt2(0) = L3 : xl0.Pt2(1) = H2
                    Gl = New Block.GuideLines(Me.Sys.SetBar, Nothing)
                    Gl.ArrowDir = -1
                    Gl.TextLineSite = Block.TextSite.Right
                    Gl.BarIndex = Bar.Index
                    Gl.GetGuides(zxl2, L2, 1)
                    Gl.AddList(List, Nothing, Nothing)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 桩主筋示意图
    ''' </summary>
    ''' <param name="H">主筋底部高度</param>
    ''' <param name="BasePoint">基点(X[0],Y[1])</param>
    ''' <param name="List">图元集合</param>
    Public Sub MainBarDetail(ByVal H As Double, ByVal BasePoint() As Double, ByVal List As Entity.List)
        Dim Lb, Kzx, kzy As Double
        Dim Bar As Bar.Data
        Dim Dim1 As Entity.DimAligned
        Dim HeadA, H1 As Double
        Dim ArrowLine As Entity.Line
        Dim TopL As Entity.Line = Nothing
        Dim XY(), xy2(), XY3() As Double
        Dim vIndexAtLine As Block.IndexAtLine

        Dim Pl As Entity.Pline
        ' Draws the main-bar detail sketch at BasePoint: the shape from GetMainBarDetail,
        ' scaled and moved, plus dimensions and a bar index label at the head. HeadA converts
        ' the head angle from degrees to radians, since 4·Atn(1) is π.
        HeadA = pData.MainBarHeadAngle * 4 * Atn(1) / 180
        ' H1 is the straight length in real units: H, minus the head-in and head rise in
        ' drawing units, divided back by the scale. Example: H 600, HeadIn 0.1,
        ' MainBarToPileTop 0.8, scale 50 → (600 − 5 − 40)/50 = 11.1.
        H1 = (H - pData.HeadIn * Me.mDrawingScale - pData.MainBarToPileTop * Me.mDrawingScale) / Me.mDrawingScale
        Kzx = pData.MainBarLowDX : kzy = pData.MainBarLowDY
        Bar = New Bar.Data(Me.Sys.SetBar)
        Bar.StartHookHead = pData.MainBarHookLength
        Bar.Diameter = pData.MainBarDiameter
        ' The shape is built in real units with the foot corner at the origin. TopL receives
        ' the head segment through ByRef.
        Pl = GetMainBarDetail(pData, Bar, H1, Kzx, kzy, TopL)
        ReDim XY(2), xy2(2)
        XY(0) = 0 : XY(1) = 0
        ' Scaling about the origin and then moving the origin to BasePoint places the foot
        ' corner at BasePoint. TopL gets the same transform, so its midpoint matches the drawn
        ' head.
        Pl = Pl.Scale(XY, Me.mDrawingScale)
        Pl = Pl.Move(XY, BasePoint)
        TopL = TopL.Scale(XY, Me.mDrawingScale)
        TopL = TopL.Move(XY, BasePoint)
        Pl.Layer = BeamDataBase.MainBar
        List.PLines.Add(Pl)
        ArrowLine = New Entity.Line
        ' X of the vertical dimension column, two units right of the head's tip.
        Lb = BasePoint(0) + pData.MainBarToPileTop * Math.Tan(HeadA) * Me.mDrawingScale + 2
        ' Foot-kink dimensions, drawn only when both offsets exceed 0.001, the same threshold
        ' GetMainBarDetail uses.
        If Kzx > 0.001 And kzy > 0.001 Then
            ArrowLine.Pt1(0) = BasePoint(0) - Kzx * Me.mDrawingScale : ArrowLine.Pt1(1) = BasePoint(1)
            ArrowLine.Pt2(0) = BasePoint(0) : ArrowLine.Pt2(1) = BasePoint(1)
            Dim1 = New Entity.DimAligned(Me.Sys)
            ' Copy is needed because ArrowLine is reused for every following dimension.
            Dim1.BaseLine = ArrowLine.Copy()
            Dim1.TextReplace = Me.Sys.DimTextReplace(Kzx)
            Dim1.TextDistance = 8
            List.Adims.Add(Dim1)
            ArrowLine.Pt1(0) = Lb : ArrowLine.Pt1(1) = BasePoint(1)
            ArrowLine.Pt2(0) = Lb : ArrowLine.Pt2(1) = BasePoint(1) + kzy * Me.mDrawingScale
            Dim1 = New Entity.DimAligned(Me.Sys)
            Dim1.BaseLine = ArrowLine.Copy()
            Dim1.TextReplace = Me.Sys.DimTextReplace(kzy)
            Dim1.TextDistance = 10
            List.Adims.Add(Dim1)
        End If
        ArrowLine.Pt1(0) = Lb : ArrowLine.Pt1(1) = BasePoint(1) + kzy * Me.mDrawingScale
        ' Straight part, from the kink top to the head start. The text shows MainBarMinLength
        ' + HeadIn − kzy rather than the drawn length, so the label comes from the data, not
        ' from H.
        ArrowLine.Pt2(0) = Lb : ArrowLine.Pt2(1) = BasePoint(1) + kzy * Me.mDrawingScale + (H1 + pData.HeadIn - kzy) * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarMinLength + pData.HeadIn - kzy)
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
        ' Head rise, labelled with MainBarToPileTop.
        ArrowLine.Pt1(0) = Lb : ArrowLine.Pt1(1) = BasePoint(1) + kzy * Me.mDrawingScale + (H1 + pData.HeadIn - kzy) * Me.mDrawingScale
        ArrowLine.Pt2(0) = Lb : ArrowLine.Pt2(1) = BasePoint(1) + kzy * Me.mDrawingScale + (H1 + pData.HeadIn - kzy) * Me.mDrawingScale + pData.MainBarToPileTop * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarToPileTop)
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
        ' Horizontal head spread along the top, MainBarToPileTop·tan(head angle).
        ArrowLine.Pt1(0) = BasePoint(0) : ArrowLine.Pt1(1) = BasePoint(1) + kzy * Me.mDrawingScale + (H1 + pData.HeadIn - kzy) * Me.mDrawingScale
        ArrowLine.Pt2(0) = BasePoint(0) + pData.MainBarToPileTop * Math.Tan(HeadA) * Me.mDrawingScale : ArrowLine.Pt2(1) = BasePoint(1) + kzy * Me.mDrawingScale + (H1 + pData.HeadIn - kzy) * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarToPileTop * Math.Tan(HeadA))
        Dim1.TextDistance = 8
        List.Adims.Add(Dim1)
        Bar.Diameter = pData.MainBarDiameter
        Bar.Index = pData.MainBarIndex
        ReDim XY3(2), xy2(2)
        ' Label leader: starts at the midpoint of the drawn head and goes 3 left and 4 up. It
        ' then goes a further 4 left, or three text heights for the circled style.
        Dim XY0 As Double() = TopL.MidPoint.Clone()
        XY3(0) = XY0(0) - 3
        XY3(1) = XY0(1) + 4
        xy2(0) = XY3(0) - 4
        xy2(1) = XY3(1)
        ' IndexStyle 1 selects the circled index, which is held in the IndexAtLine variable.
        If Me.Sys.SetBar.IndexStyle = 1 Then
            xy2(0) = XY3(0) - 3 * Me.Sys.SetDWG.DimTextH
            vIndexAtLine = New Block.IndexInCircle(XY0, XY3, xy2)
        Else
            vIndexAtLine = New Block.IndexAtLine(XY0, XY3, xy2)
            vIndexAtLine.AutoTextLength = True
        End If
        ' Fix truncates the diameter to a whole number for the label.
        vIndexAtLine.BarDiameter = CInt(Fix(Bar.Diameter)) : vIndexAtLine.TopTextString = Bar.Index
        vIndexAtLine.AddTextLine = True
        vIndexAtLine.TextHeight = Me.Sys.SetDWG.DimTextH
        vIndexAtLine.FaiHeight = Me.Sys.SetDWG.FaiHeight
        vIndexAtLine.AddList(List)
    End Sub
    ''' <summary>
    ''' 桩副筋示意图
    ''' </summary>
    ''' <param name="H">副筋底部高度</param>
    ''' <param name="BasePoint">基点(X[0],Y[1])</param>
    ''' <param name="List">图元集合</param>
    Friend Sub AltMainBarDetail(ByVal H As Double, ByVal BasePoint() As Double, ByVal List As Entity.List)
        Dim Lb As Double
        Dim Bar As Bar.Data
        Dim Dim1 As Entity.DimAligned
        Dim HeadA, H1 As Double
        Dim ArrowLine As Entity.Line
        Dim vIndexAtLine As Block.IndexAtLine
        Dim XY0(2), Xy(2) As Double, Xy2(2), Xy3(2) As Double

        Dim Pl As Entity.Pline
        ' Same sketch as MainBarDetail, but for secondary bars: no foot kink and the SecondBar
        ' layer. The head uses the main-bar head angle and MainBarToPileTop, and the length
        ' label uses MainBarMinLength + HeadIn.
        HeadA = pData.MainBarHeadAngle * 4 * Atn(1) / 180
        H1 = (H - pData.HeadIn * Me.mDrawingScale - pData.MainBarToPileTop * Me.mDrawingScale) / Me.mDrawingScale
        Bar = New Bar.Data(Me.Sys.SetBar)
        Bar.StartHookHead = pData.SecondBarHookLength
        Bar.Diameter = pData.SecondBarDiameter
        Bar.Index = pData.SecondBarIndex
        Dim TopL As Entity.Line = Nothing
        ' Passing zero offsets makes GetMainBarDetail end the shape at the origin.
        Pl = GetMainBarDetail(pData, Bar, H1, 0, 0, TopL)
        Xy(0) = 0 : Xy(1) = 0
        Pl = Pl.Scale(Xy, Me.mDrawingScale)
        Pl = Pl.Move(Xy, BasePoint)
        Pl.Layer = BeamDataBase.SecondBar
        List.PLines.Add(Pl)
        TopL = TopL.Scale(Xy, Me.mDrawingScale)
        TopL = TopL.Move(Xy, BasePoint)
        ArrowLine = New Entity.Line
        Lb = BasePoint(0) + pData.MainBarToPileTop * Math.Tan(HeadA) * Me.mDrawingScale + 2
        ArrowLine.Pt1(0) = Lb : ArrowLine.Pt1(1) = BasePoint(1)
        ArrowLine.Pt2(0) = Lb : ArrowLine.Pt2(1) = BasePoint(1) + (H1 + pData.HeadIn) * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarMinLength + pData.HeadIn)
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
        ArrowLine.Pt1(0) = Lb : ArrowLine.Pt1(1) = BasePoint(1) + (H1 + pData.HeadIn) * Me.mDrawingScale
        ArrowLine.Pt2(0) = Lb : ArrowLine.Pt2(1) = BasePoint(1) + (H1 + pData.HeadIn) * Me.mDrawingScale + pData.MainBarToPileTop * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarToPileTop)
        Dim1.TextDistance = 10
        List.Adims.Add(Dim1)
        ArrowLine.Pt1(0) = BasePoint(0) : ArrowLine.Pt1(1) = BasePoint(1) + (H1 + pData.HeadIn) * Me.mDrawingScale
        ArrowLine.Pt2(0) = BasePoint(0) + pData.MainBarToPileTop * Math.Tan(HeadA) * Me.mDrawingScale : ArrowLine.Pt2(1) = BasePoint(1) + (H1 + pData.HeadIn) * Me.mDrawingScale
        Dim1 = New Entity.DimAligned(Me.Sys)
        Dim1.BaseLine = ArrowLine.Copy()
        Dim1.TextReplace = Me.Sys.DimTextReplace(pData.MainBarToPileTop * Math.Tan(HeadA))
        Dim1.TextDistance = 8
        List.Adims.Add(Dim1)
        ReDim Xy2(2), Xy3(2)
        XY0 = TopL.MidPoint.Clone()
        Xy2(0) = XY0(0) - 3
        Xy2(1) = XY0(1) + 4
        Xy3(0) = Xy2(0) - 4
        Xy3(1) = Xy2(1)
        If Me.Sys.SetBar.IndexStyle = 1 Then
            Xy3(0) = Xy2(0) - 3 * Me.Sys.SetDWG.DimTextH
            vIndexAtLine = New Block.IndexInCircle(XY0, Xy2, Xy3)
        Else
            vIndexAtLine = New Block.IndexAtLine(XY0, Xy2, Xy3)
            vIndexAtLine.AutoTextLength = True
            ' TextSite 0 is set only for the line style.
            vIndexAtLine.TextSite = 0
        End If
        vIndexAtLine.BarDiameter = CInt(Fix(Bar.Diameter)) : vIndexAtLine.TopTextString = Bar.Index
        vIndexAtLine.AddTextLine = True
        vIndexAtLine.TextHeight = Me.Sys.SetDWG.DimTextH
        vIndexAtLine.FaiHeight = Me.Sys.SetDWG.FaiHeight
        vIndexAtLine.AddList(List)
    End Sub
    ''' <summary>
    ''' 主筋示意图多义线
    ''' </summary>
    ''' <param name="pData">桩数据</param>
    ''' <param name="BarI">主筋钢筋数据</param>
    ''' <param name="MainLength">主筋长度</param>
    ''' <param name="LowDX">低方DX</param>
    ''' <param name="LowDY">低方DY</param>
    ''' <param name="TopLine">顶部边直线</param>
    Public Shared Function GetMainBarDetail(ByVal pData As DataIO.DataPile, ByVal BarI As Bar.Data, ByVal MainLength As Double, ByVal LowDX As Double, ByVal LowDY As Double, Optional ByRef TopLine As Entity.Line = Nothing) As Entity.Pline
        ' Returns the bar outline in real units with the origin at the foot. Point 0 is the
        ' head top at (MainBarToPileTop·tan, MainLength + MainBarToPileTop + HeadIn). Point 1
        ' is the head start at (0, MainLength + HeadIn), followed by the foot. Example:
        ' MainBarToPileTop 0.8, tan 0.25, MainLength 11.1, HeadIn 0.1 → (0.2, 12.0), then (0,
        ' 11.2).
        Dim Pl As Entity.Pline
        Dim Pt As Entity.Point
        Dim BarL As Bar.BarLine

        Pl = New Entity.Pline
        Pt = New Entity.Point
        Pt.Pt(0) = pData.MainBarToPileTop * Math.Tan(pData.MainBarHeadAngleR)
        Pt.Pt(1) = MainLength + pData.MainBarToPileTop + pData.HeadIn
        Pl.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = 0
        Pt.Pt(1) = MainLength + pData.HeadIn
        Pl.Pts.Add(Pt)
        ' With both offsets above 0.001, the foot drops to (0, LowDY) and then slants to
        ' (−LowDX, 0). Otherwise it ends at the origin.
        If LowDX > 0.001 And LowDY > 0.001 Then
            Pt = New Entity.Point
            Pt.Pt(0) = 0
            Pt.Pt(1) = LowDY
            Pl.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = -LowDX
            Pt.Pt(1) = 0
            Pl.Pts.Add(Pt)
        Else
            Pt = New Entity.Point
            Pt.Pt(0) = 0
            Pt.Pt(1) = 0
            Pl.Pts.Add(Pt)
        End If
        ' TopLine copies the first two points, the head segment, which callers use to place
        ' the index label.
        TopLine = New Entity.Line
        TopLine.Pt1 = Pl.Pts(0).Pt.Clone()
        TopLine.Pt2 = Pl.Pts(1).Pt.Clone()
        ' Bar.BarLine with HookStyle 直线 turns the centreline into the returned detail. The
        ' hook length that callers set in StartHookHead is carried in BarI.
        BarL = New Bar.BarLine(BarI)
        BarL.HookStyle = Bar.HookEnum.直线
        Dim pl2 As Entity.Pline = BarL.GetDetail(Pl)
        Return pl2
    End Function
End Class
