Imports System.Math
Imports Entity
Imports Shape
Imports Maths
Imports SystemData
Imports Block

''' <summary>
''' Describes a bar as a straight central span (Length, with the right end raised by DY0) plus up to
''' two hook segments at each end, given as offsets, and turns that shape into a labelled drawing.
''' GetMidLine builds the true-size centre line from these numbers. AddList outlines that line at
''' true size, picks a scale with GetScaleM and GetBoundingPt, then scales the centre line and
''' outline and moves them to the insert point. It then adds the outline, an index label
''' (AddIndexText) and segment length labels (GetLengthTextObj) to the list. TruePLine, DwgMidLine
''' and DwgPLine are set by AddList and read by the label methods, so AddList must run first; the
''' shared Add...Sample functions merge two shapes field by field.
''' </summary>
Public Class SampleU
    ''' <summary>
    ''' Bar data supplying the diameter, index string, text height and hook head lengths; only the
    ''' two-argument constructor assigns it.
    ''' </summary>
    Private mBar As Data
    ''' <summary>
    ''' Taken from the bar and used only to size Rectangle.
    ''' </summary>
    Private TextHeight As Double
    Private mSys As SystemData.Datas
    Private SetBar As SystemData.SetBar

    ''' <summary>
    ''' Comes from SetBar.SampleScale. It caps the scale in GetScaleM and divides the padding in
    ''' GetBoundingPt, so a zero would make that padding unusable.
    ''' </summary>
    Private avesScale As Double

    ''' <summary>
    ''' 生成的钢筋详图中，钢筋图纸坐标
    ''' </summary>
    ''' <remarks></remarks>
    Public TruePLine As Entity.Pline
    ''' <summary>
    ''' 生成的钢筋详图中，钢筋中心线，可用于尺寸标注。
    ''' </summary>
    ''' <remarks></remarks>
    Public DwgMidLine As Curve
    ''' <summary>
    ''' 生成的钢筋详图中，钢筋外形线，可用于布筋。
    ''' </summary>
    ''' <remarks></remarks>
    Public DwgPLine As Pline


    ''' <summary>
    ''' 长度
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Length As Double
    ''' <summary>
    ''' 中央偏移距离
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DY0 As Double
    ''' <summary>
    ''' 是否反置
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UpSidedown As Boolean
    ''' <summary>
    ''' 弯钩是否沿着正方向
    ''' </summary>
    ''' <remarks></remarks>
    Public Property HookDirPositive As Boolean
    ''' <summary>
    ''' 最大绘图长度
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MaxDrawingLength As Double
        Get
            ' A stored value of 0 means unset and falls back to SetBar.SampleMaxLength; that
            ' fallback reads mSys, which only the two-argument constructor assigns.
            Dim MaxL_ As Double
            MaxL_ = _mMaxDrawingLength
            If MaxL_ = 0 Then
                MaxL_ = mSys.SetBar.SampleMaxLength
            End If
            Return MaxL_
        End Get
        Set(value As Double)
            _mMaxDrawingLength = value
        End Set
    End Property
    Private _mMaxDrawingLength As Double

    '真实中线坐标
    Private _TrueMidLine As Curve
    ''' <summary>
    ''' 真实中线坐标
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TrueMidLine As Curve
        Get
            ' A missing line, or one with fewer than two corners, is rebuilt from the current
            ' shape numbers on every read; the rebuilt curve is returned but not stored.
            Dim TML_ As Curve = _TrueMidLine
            If (TML_ Is Nothing) OrElse TML_.Corner.Count <= 1 Then
                TML_ = GetMidLine()
            End If
            Return TML_
        End Get
        Set(value As Curve)
            _TrueMidLine = value
        End Set
    End Property
    ''' <summary>
    ''' 折线的周长
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SumLength As Double
        Get
            ' TruePLine is only assigned in AddList, so this is the true-size outline length from
            ' the most recent AddList call.
            Return TruePLine.Length
        End Get
    End Property
    ''' <summary>
    ''' 布筋基准点位置。
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum GuideLineSite
        StartSite = 0
        MiddleSite = 1
        EndSite = 2
    End Enum
    ''' <summary>
    ''' 布筋基准点在哪个位置。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GuidePtSite As GuideLineSite
    ''' <summary>
    ''' 获取矩形边界
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Rectangle As Shape.Rectangle
        Get
            Dim RT_ As Shape.Rectangle
            RT_ = GetRectangle()
            Return RT_
        End Get
    End Property
    Private Function GetRectangle() As Shape.Rectangle
        Dim RT_ As New Shape.Rectangle
        With RT_
            ' Worked example: Length 1000 and TextHeight 2.5 give a width of 1000 + 10 = 1010 and
            ' a height of 3 + 2.5 + 5 = 10.5.
            .Width = Length + 4 * TextHeight
            .Height = 3 + TextHeight + 2 * TextHeight
        End With
        Return RT_
    End Function
    ''' <summary>
    ''' Bend radii that GetMidLine puts on corners: R0 at the two span ends, R1 at the first hook
    ''' corner on each side.
    ''' </summary>
    Public Property LeftR0 As Double
    Public Property LeftR1 As Double
    Public Property RightR0 As Double
    Public Property RightR1 As Double
    ''' <summary>
    ''' 左1弯钩的偏移x0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LeftDX1 As Double
    ''' <summary>
    ''' 右1弯钩的偏移x0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RightDX1 As Double
    ''' <summary>
    ''' 左1弯钩的偏移y0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LeftDY1 As Double
    ''' <summary>
    ''' 右1弯钩的偏移y0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RightDY1 As Double
    ''' <summary>
    ''' 左2弯钩的偏移x0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LeftDX2 As Double
    ''' <summary>
    ''' 右2弯钩的偏移x0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RightDX2 As Double
    ''' <summary>
    ''' 左2弯钩的偏移y0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LeftDY2 As Double
    ''' <summary>
    ''' 右2弯钩的偏移y0
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RightDY2 As Double

    ''' <summary>
    ''' Leaves mBar, mSys and the scale unset, so such an instance only holds shape numbers, as Copy
    ''' and the Add...Sample functions produce.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal Bar As Data, ByVal MySys As SystemData.Datas)
        Me.mBar = Bar
        Me.mSys = MySys
        Me.SetBar = MySys.SetBar
        avesScale = MySys.SetBar.SampleScale
        Me.TextHeight = Bar.TextHeight
    End Sub
    ''' <summary>
    ''' Copies Length, DY0, the four bend radii and the eight hook offsets into a parameterless
    ''' instance. The hook direction, the guide site and the bar and system
    ''' references are not carried over.
    ''' </summary>
    Public Function Copy() As SampleU
        Dim S_ As New SampleU
        S_.Length = Length
        S_.DY0 = DY0
        S_.LeftR0 = LeftR0
        S_.LeftR1 = LeftR1
        S_.RightR0 = RightR0
        S_.RightR1 = RightR1
        S_.LeftDX1 = LeftDX1
        S_.LeftDY1 = LeftDY1
        S_.LeftDX2 = LeftDX2
        S_.LeftDY2 = LeftDY2
        S_.RightDX1 = RightDX1
        S_.RightDY1 = RightDY1
        S_.RightDX2 = RightDX2
        S_.RightDY2 = RightDY2
        Return S_
    End Function
    ''' <summary>
    ''' Corners run left to right: left hook 2 end, left hook 1, the span ends at (-Length/2, 0) and
    ''' (Length/2, DY0), right hook 1, right hook 2. Offsets accumulate outward: left X offsets are
    ''' subtracted, right X offsets added, and right Y offsets start from DY0. Example: Length 1000
    ''' with LeftDY1 = RightDY1 = 200 and all else 0 gives (-500,200), (-500,0), (500,0), (500,200).
    ''' </summary>
    Public Overridable Function GetMidLine() As Curve
        Dim CA_ As CornerPt
        Dim MidLine_ As New Curve
        '2、左弯钩
        If Abs(LeftDX2) > 0 Or Abs(LeftDY2) > 0 Then
            CA_ = New CornerPt
            CA_.Pt(0) = -Length / 2 - LeftDX1 - LeftDX2
            CA_.Pt(1) = LeftDY1 + LeftDY2
            MidLine_.Corner.Add(CA_)
        End If
        '1、左弯钩
        If Abs(LeftDX1) > 0 Or Abs(LeftDY1) > 0 Then
            CA_ = New CornerPt
            CA_.Pt(0) = -Length / 2 - LeftDX1
            CA_.Pt(1) = LeftDY1
            CA_.Radius = Me.LeftR1
            MidLine_.Corner.Add(CA_)
        End If
        '中央点0
        CA_ = New CornerPt
        CA_.Pt(0) = -Length / 2
        CA_.Pt(1) = 0
        CA_.Radius = Me.LeftR0
        MidLine_.Corner.Add(CA_)
        '中央点1
        CA_ = New CornerPt
        CA_.Pt(0) = Length / 2
        CA_.Pt(1) = Me.DY0
        CA_.Radius = Me.RightR0
        MidLine_.Corner.Add(CA_)
        '1、右弯钩
        If Abs(RightDX1) > 0 Or Abs(RightDY1) > 0 Then
            CA_ = New CornerPt
            CA_.Pt(0) = Length / 2 + RightDX1
            CA_.Pt(1) = DY0 + RightDY1
            CA_.Radius = Me.RightR1
            MidLine_.Corner.Add(CA_)
        End If
        '2、右弯钩
        If Abs(RightDX2) > 0 Or Abs(RightDY2) > 0 Then
            CA_ = New CornerPt
            CA_.Pt(0) = Length / 2 + RightDX1 + RightDX2
            CA_.Pt(1) = DY0 + RightDY1 + RightDY2
            ' The free end of the right hook gets radius 0, while the free end of the left hook
            ' keeps the CornerPt default.
            CA_.Radius = 0
            MidLine_.Corner.Add(CA_)
        End If

        Return MidLine_
    End Function

    ''' <summary>
    ''' 生成详图对象，并把详图对象添加到列表中。
    ''' </summary>
    ''' <param name="List"></param>
    ''' <param name="InsertPt"></param>
    ''' <remarks></remarks>
    Public Sub AddList(ByVal List As List, ByVal InsertPt As Double())
        Dim n2 As Integer
        Dim TextObjList_ As Text()
        '1重新生成详图对象
        Dim bL_ As New BarLine(mBar)
        ' First pass at ScaleK 1 with real hooks, so TruePLine carries true dimensions for the
        ' scale calculation.
        bL_.ScaleK = 1
        bL_.HookStyle = HookEnum.真实弯钩
        bL_.StartHookDown = Me.HookDirPositive
        bL_.EndHookDown = Me.HookDirPositive
        TrueMidLine = GetMidLine()
        TruePLine = bL_.GetDetail(TrueMidLine)
        '计算DwgPLine：用于尺寸标注 
        '用TruePLine中可以得到它的最小点位置。
        Dim oldMaxPt As New Point
        Dim mOldMinPt As New Point
        ' Sk is at most SampleScale and shrinks so the padded extent fits MaxDrawingLength; see
        ' GetScaleM.
        Dim Sk As Double = GetScaleM(TruePLine)
        ' Scaling is about whatever point mOldMinPt holds at this moment, before GetBoundingPt
        ' below replaces it.
        DwgMidLine = TrueMidLine.Scale(mOldMinPt.Pt, Sk)
        ' Second pass: the scaled centre line is outlined with the system drawing scale and the
        ' configured detail hook style.
        bL_.ScaleK = mSys.ScaleK
        bL_.HookStyle = mSys.SetBar.DetailHook
        bL_.StartHookDown = Me.HookDirPositive
        bL_.EndHookDown = Me.HookDirPositive
        DwgPLine = bL_.GetDetail(DwgMidLine)
        ' mOldMinPt becomes the lower-left corner of the padded box, so after the Move that corner
        ' sits on InsertPt.
        GetBoundingPt(DwgPLine, mOldMinPt, oldMaxPt)
        '布置在InsertPt位置
        DwgMidLine = DwgMidLine.Move(mOldMinPt.Pt, InsertPt)
        DwgPLine = DwgPLine.Move(mOldMinPt.Pt, InsertPt)
        DwgPLine.Layer = LayerStrings.BarOutLineLayer
        ' Both label steps that follow read DwgMidLine and DwgPLine, so they must run after the
        ' Move to land at the insert point.
        List.PLines.Add(DwgPLine)
        '2添加编号
        AddIndexText(List)
        '4、加入文字对象
        TextObjList_ = GetLengthTextObj(mSys)
        For n2 = 0 To UBound(TextObjList_)
            List.Texts.Add(TextObjList_(n2))
        Next
    End Sub


    '计算比例尺
    Public Function GetScaleM(ByVal PL As Pline) As Double
        Dim DX_, DY_, YY1 As Double
        Dim cMaxPt As Point = Nothing
        Dim cMinPt As Point = Nothing
        ' Without an outline, one is built from TrueMidLine using BarLine defaults for scale and
        ' hook style.
        If PL Is Nothing Then
            Dim BL_ As New BarLine(mBar)
            BL_.StartHookDown = HookDirPositive
            BL_.EndHookDown = HookDirPositive
            PL = BL_.GetDetail(TrueMidLine)
        End If
        '2、用DwgPLine来计算极限点位置。
        cMaxPt = Nothing
        cMinPt = Nothing
        ' The extents include the padding GetBoundingPt adds above and below the outline.
        GetBoundingPt(PL, cMinPt, cMaxPt)

        DX_ = (cMaxPt.Pt(0) - cMinPt.Pt(0))
        DY_ = (cMaxPt.Pt(1) - cMinPt.Pt(1))

        YY1 = DX_
        If DY_ > DX_ Then
            YY1 = DY_
        End If
        ' The larger of width and height decides. Example: SampleScale 0.05, MaxDrawingLength 60
        ' and a longest padded extent of 1500 give Min(0.05, 0.04) = 0.04; an extent of 500 gives
        ' Min(0.05, 0.12) = 0.05.
        Return Min(avesScale, MaxDrawingLength / YY1)
    End Function

    ''' <summary>
    ''' Chooses where the index leader starts on the drawn centre line and which way its text line
    ''' runs, then hands both to an IndexAtLine or IndexInCircle block.
    ''' </summary>
    Private Sub AddIndexText(ByVal MyList As List)
        Dim i As Integer
        Dim dY As Double
        Dim cp1 As Point
        Dim X2_ As Double, Y2_ As Double, X11_ As Double, X1_ As Double, Y1_ As Double
        Dim pt(), p1() As Double
        Dim PL_ As Pline = DwgPLine.Copy(False)
        Dim dL1_, dL2_ As Double
        Dim ML1_ As Line, ML2_ As Line, PtM As Point
        Dim mCross_ As Line, TextSite_ As Line
        Dim DX_, DY_ As Double, Ang_ As Double
        Dim MidX_ As Double, MidY_ As Double
        If DwgPLine Is Nothing Or PL_ Is Nothing Then
            Exit Sub
        End If
        '2、用DwgPLine来计算极限点位置。
        PtM = PL_.GetMinPt
        cp1 = PL_.GetMaxPt
        DX_ = cp1.Pt(0) - PtM.Pt(0)
        DY_ = cp1.Pt(1) - PtM.Pt(1)
        MidX_ = (cp1.Pt(0) + PtM.Pt(0)) / 2
        MidY_ = (cp1.Pt(1) + PtM.Pt(1)) / 2
        ' ML1_ is horizontal through the outline's mid-height, spanning X from -1000 to 1000; ML2_
        ' is vertical, 3 units left of mid-width.
        ML1_ = New Line
        ML1_.Pt1(0) = -1000
        ML1_.Pt1(1) = MidY_
        ML1_.Pt2(0) = 1000
        ML1_.Pt2(1) = MidY_
        ML2_ = New Line
        ML2_.Pt1(0) = MidX_ - 3
        ML2_.Pt1(1) = -10000
        ML2_.Pt2(0) = ML2_.Pt1(0)
        ML2_.Pt2(1) = 10000
        '3、给出引出线的位置，需要给出第一个交点的坐标
        '遍历时，需要把最后一段圆弧要去掉
        mCross_ = New Line
        dL1_ = -100000
        dL2_ = -100000
        TextSite_ = New Line
        ReDim pt(2)
        ' Each pair of consecutive centre line corners is cut as a straight segment. If no segment
        ' qualifies, pt keeps the zero-filled array from the ReDim above.
        For i = 0 To DwgMidLine.Corner.Count - 2
            mCross_.Pt1 = DwgMidLine.Corner(i).Pt.Clone
            mCross_.Pt2 = DwgMidLine.Corner(i + 1).Pt.Clone
            X11_ = Min(mCross_.Pt1(0), mCross_.Pt2(0))
            X2_ = Max(mCross_.Pt1(0), mCross_.Pt2(0))
            Y1_ = Min(mCross_.Pt1(1), mCross_.Pt2(1))
            Y2_ = Max(mCross_.Pt1(1), mCross_.Pt2(1))
            ' Tall shapes (height more than twice width) use segments strictly straddling
            ' mid-height and keep the rightmost crossing. Other shapes use segments strictly
            ' straddling mid-width and keep the highest crossing on ML2_.
            If DY_ > DX_ * 2 Then
                If (Y1_ < MidY_ And Y2_ > MidY_) _
                    Or (Y2_ < MidY_ And Y1_ > MidY_) Then
                    p1 = Cross.GetIntersection(mCross_, ML1_)
                    If dL1_ < p1(0) Then
                        dL1_ = p1(0)
                        TextSite_ = mCross_.Copy
                        pt = p1.Clone
                    End If
                End If
            Else
                If (X11_ < MidX_ And X2_ > MidX_) Or (X2_ < MidX_ And X11_ > MidX_) Then
                    p1 = Cross.GetIntersection(mCross_, ML2_)
                    If dL2_ < p1(1) Then
                        dL2_ = p1(1)
                        TextSite_ = mCross_.Copy
                        pt = p1.Clone
                    End If
                End If
            End If
        Next
        ' dY is the horizontal shift from pt to the text line start: 3 by default, or 2 when the
        ' outline is narrower than 12. Midpoint - 3 falls left of the quarter point exactly when
        ' width/4 < 3; for width 10, min+2 < min+2.5.
        X1_ = (cp1.Pt(0) + PtM.Pt(0)) / 2 - 3
        dY = 3
        If X1_ < PtM.Pt(0) + (cp1.Pt(0) - PtM.Pt(0)) / 4 Then
            X1_ = PtM.Pt(0) + (cp1.Pt(0) - PtM.Pt(0)) / 4
            dY = 2
        End If
        ' TextSite_ holds the segment carrying the leader. An angle in (0.0001, pi/2)
        ' or (pi, 3pi/2), since Atan(1) = pi/4, flips the text to the left: dY becomes -3/ScaleK,
        ' or -2 when a quarter of the width is under 6/ScaleK.
        Ang_ = TextSite_.Angle
        If (Ang_ > 0.0001 And Ang_ < 2 * Atan(1)) _
            Or (Ang_ > 4 * Atan(1) And Ang_ < 6 * Atan(1)) Then
            dY = -3 / mSys.ScaleK
            X1_ = (cp1.Pt(0) + PtM.Pt(0)) / 2 + 6 / mSys.ScaleK
            If X1_ > cp1.Pt(0) - (cp1.Pt(0) - PtM.Pt(0)) / 4 Then
                X1_ = cp1.Pt(0) - (cp1.Pt(0) - PtM.Pt(0)) / 4
                dY = -2
            End If
        End If
        Dim dT_ As Double = 4
        Dim ML_TextLine As New Line
        ' The text line starts 4 above and dY beside pt. It runs 5 to the right for a positive dY
        ' and 10 to the left otherwise, or 3 text heights either way in the 居中编号 style.
        If dY > 0.01 Then
            ML_TextLine.Pt1(0) = pt(0) + dY
            ML_TextLine.Pt1(1) = pt(1) + dT_
            ML_TextLine.Pt2(0) = ML_TextLine.Pt1(0) + 5
            ML_TextLine.Pt2(1) = ML_TextLine.Pt1(1)
            If mSys.SetBar.IndexStyle = BarIndexStyle.园圈 Then
                ML_TextLine.Pt2(0) = ML_TextLine.Pt1(0) + 3 * mSys.SetDWG.DimTextH
            End If
        Else
            ML_TextLine.Pt1(0) = pt(0) + dY
            ML_TextLine.Pt1(1) = pt(1) + dT_
            ML_TextLine.Pt2(0) = ML_TextLine.Pt1(0) - 10
            ML_TextLine.Pt2(1) = ML_TextLine.Pt1(1)
            If mSys.SetBar.IndexStyle = BarIndexStyle.园圈 Then
                ML_TextLine.Pt2(0) = ML_TextLine.Pt1(0) - 3 * mSys.SetDWG.DimTextH
            End If
        End If
        Dim IndexAt As IndexAtLine
        ' The 居中编号 style draws the index in a circle; other styles use IndexAtLine with
        ' AutoTextLength set.
        If mSys.SetBar.IndexStyle = BarIndexStyle.园圈 Then
            IndexAt = New Block.IndexInCircle(pt, ML_TextLine.Pt1, ML_TextLine.Pt2)
        Else
            IndexAt = New Block.IndexAtLine(pt, ML_TextLine.Pt1, ML_TextLine.Pt2)
            IndexAt.AutoTextLength = True
        End If
        IndexAt.BarDiameter = CInt(mBar.Diameter)
        IndexAt.TopTextString = mBar.Index
        IndexAt.AddTextLine = True
        IndexAt.TextHeight = mSys.SetDWG.DimTextH
        IndexAt.FaiHeight = mSys.SetDWG.FaiHeight
        IndexAt.AddList(MyList)
    End Sub

    ''' <summary>
    ''' 生成中线的尺寸标注。
    ''' </summary>
    ''' <param name="MySys"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLengthTextObj(ByVal MySys As SystemData.Datas) As Text()
        ' With On Error Resume Next, a failing statement is skipped and execution carries on, so
        ' an error here does not reach AddList.
        On Error Resume Next
        Dim i As Integer, ih As Integer, ml As Line
        Dim ptMax(), ptMin(), MidX_ As Double
        ' TLine_ (drawing positions) and TString_ (true lengths from TrueMidLine) are paired by
        ' index, so both centre lines must split into the same pieces in the same order.
        Dim TLine_() As Pline = DwgMidLine.GetPLines(0.01)
        Dim ML1_ As New Line
        Dim TextObj_() As Text

        Dim TString_() As String = GetTextString(MySys)
        '标注文字的时候，用detailpt的位置了，用中线的位置
        '1、获取极限点位置
        ptMin = DwgPLine.GetMinPt.Pt
        ptMax = DwgPLine.GetMaxPt.Pt
        MidX_ = (ptMin(0) + ptMax(0)) / 2
        ' Two spare slots are reserved for the start and end hook head labels, and the array is
        ' trimmed to the count actually used at the end.
        ReDim TextObj_(UBound(TString_) + 2)
        ih = 0
        '3、中线的尺寸标注
        For i = 0 To UBound(TString_)
            ml = New Line
            ml.Pt1 = TLine_(i).Pt1.Clone
            ml.Pt2 = TLine_(i).Pt2.Clone
            ML1_ = GetInsidePosition(ml, MySys.SetDWG.DimTextH, ptMax, ptMin)

            TextObj_(ih) = New Text
            TextObj_(ih).TextString = TString_(i)
            Text.GetTextCenterInsertPt(TextObj_(ih), ML1_, False)
            TextObj_(ih).Height = MySys.SetDWG.DimTextH
            ih += 1
        Next

        '创建3个点。
        ptMin = New Double(2) {}
        ptMax = New Double(2) {}
        ' The start hook label sits beside the first outline edge, with its side chosen against
        ' the box of the first three outline points rather than the whole bar.
        If mBar.StartHookHead > 0.01 Then
            Dim P1 As Double() = DwgPLine.Pts(0).Pt.Clone
            Dim P2 As Double() = DwgPLine.Pts(1).Pt.Clone
            Dim P3 As Double() = DwgPLine.Pts(2).Pt.Clone
            Dim ML_ As New Line
            ML_.Pt1 = DwgPLine.Pts(0).Pt.Clone
            ML_.Pt2 = DwgPLine.Pts(1).Pt.Clone
            ptMin(0) = Min(P1(0), P2(0))
            ptMin(0) = Min(ptMin(0), P3(0))
            ptMin(1) = Min(P1(1), P2(1))
            ptMin(1) = Min(ptMin(1), P3(1))
            ptMax(0) = Max(P1(0), P2(0))
            ptMax(0) = Max(ptMax(0), P3(0))
            ptMax(1) = Max(P1(1), P2(1))
            ptMax(1) = Max(ptMax(1), P3(1))
            ML1_ = GetInsidePosition(ML_, MySys.SetDWG.DimTextH, ptMax, ptMin)

            TextObj_(ih) = New Text
            TextObj_(ih).TextString = MySys.DimTextReplace(mBar.StartHookHead)
            Text.GetTextCenterInsertPt(TextObj_(ih), ML1_, False)
            TextObj_(ih).Height = MySys.SetDWG.DimTextH
            ih += 1
        End If

        If mBar.EndHookHead > 0.01 Then
            ' The end hook uses the last three points, and its line runs from the last point back,
            ' so both hook lines start at the outline's free ends.
            Dim P1 As Double() = DwgPLine.Pts(DwgPLine.Pts.Count - 3).Pt.Clone
            Dim P2 As Double() = DwgPLine.Pts(DwgPLine.Pts.Count - 2).Pt.Clone
            Dim P3 As Double() = DwgPLine.Pts(DwgPLine.Pts.Count - 1).Pt.Clone
            Dim ML_ As New Line
            ML_.Pt1 = P3.Clone
            ML_.Pt2 = P2.Clone
            ptMin(0) = Min(P3(0), P2(0))
            ptMin(0) = Min(ptMin(0), P1(0))
            ptMin(1) = Min(P3(1), P2(1))
            ptMin(1) = Min(ptMin(1), P1(1))
            ptMax(0) = Max(P3(0), P2(0))
            ptMax(0) = Max(ptMax(0), P1(0))
            ptMax(1) = Max(P3(1), P2(1))
            ptMax(1) = Max(ptMax(1), P1(1))

            ML1_ = GetInsidePosition(ML_, MySys.SetDWG.DimTextH, ptMax, ptMin)

            TextObj_(ih) = New Text
            TextObj_(ih).TextString = MySys.DimTextReplace(mBar.EndHookHead)
            Text.GetTextCenterInsertPt(TextObj_(ih), ML1_, False)
            TextObj_(ih).Height = MySys.SetDWG.DimTextH
            ih += 1
        End If
        ' With no labels, ih is 0, and ReDim Preserve to -1 leaves an empty array.
        ReDim Preserve TextObj_(ih - 1)
        GetLengthTextObj = TextObj_
    End Function

    ''' <summary>
    ''' 寻找一个位置放置长度标注文字。
    ''' </summary>
    ''' <param name="ML_"></param>
    ''' <param name="TextHeigh"></param>
    ''' <param name="ptMax"></param>
    ''' <param name="ptMin"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetInsidePosition(ByVal ML_ As Line, ByVal TextHeigh As Double, ByVal ptMax As Double(), ByVal ptMin As Double()) As Line
        ' Mostly horizontal segments are oriented by increasing X and mostly vertical ones by
        ' decreasing Y, so each offset call lands on the same side whichever way the segment was
        ' given.
        Dim DX_ As Double = Abs(ML_.DX)
        Dim DY_ As Double = Abs(ML_.DY)
        Dim aL As New Line
        Dim Ta As New Line
        Dim P0 As Double() = ML_.MidPoint.Clone
        Dim MidX_ As Double = P0(0)
        Dim MidY_ As Double = P0(1)

        If DX_ > DY_ Then
            If ML_.Pt2(0) < ML_.Pt1(0) Then
                aL.Pt1 = ML_.Pt2.Clone
                aL.Pt2 = ML_.Pt1.Clone
            Else
                aL = ML_.Copy
            End If
            ' A midpoint nearer the box's top edge gets OffsetAtLeft by 0.5; otherwise it gets
            ' OffsetAtRight by text height + 1, leaving room for the text's height on that side.
            ' Example: segment (0,0)-(100,0) in a box with Y from -50 to 0 is nearer the top and
            ' gets the 0.5 offset.
            If Math.Abs(MidY_ - ptMax(1)) < Math.Abs(MidY_ - ptMin(1)) Then
                Ta = OffSet.OffsetAtLeft(aL, 0.5)
            Else
                Ta = OffSet.OffsetAtRight(aL, TextHeigh + 1)
            End If
        Else
            If ML_.Pt2(1) > ML_.Pt1(1) Then
                aL.Pt1 = ML_.Pt2.Clone
                aL.Pt2 = ML_.Pt1.Clone
            Else
                aL = ML_.Copy
            End If
            ' Vertical case: a midpoint nearer the box's right edge gets OffsetAtLeft by text
            ' height + 1, otherwise OffsetAtRight by 0.5.
            If Math.Abs(MidX_ - ptMax(0)) < Math.Abs(MidX_ - ptMin(0)) Then
                Ta = OffSet.OffsetAtLeft(aL, TextHeigh + 1)
            Else
                Ta = OffSet.OffsetAtRight(aL, 0.5)
            End If

        End If
        '过点P0做到Ta的垂线。到垂线点交？
        Dim PU As Double() = Ta.MidPoint
        Dim ML1_ As New Line
        ML1_.Pt1 = Geometry.RightPoint(P0, PU, 2)
        ML1_.Pt2 = Geometry.LeftPoint(P0, PU, 2)
        Return ML1_
    End Function
    ''' <summary>
    ''' GetMinPt的基准是：在顶面上方3：TextHeight：2*TextHeight,
    ''' 底面位于截面上方：CoverThick+足够的空间，用于其他钢筋布筋。
    ''' </summary>
    ''' <param name="DetailLine"></param>
    ''' <param name="MinPt"></param>
    ''' <param name="MaxPt"></param>
    ''' <remarks></remarks>
    Public Sub GetBoundingPt(ByVal DetailLine As Pline, ByRef MinPt As Point, ByRef MaxPt As Point)
        ' MinPt and MaxPt are replaced with new Point objects, so the objects the caller passed in
        ' are left unmodified.
        Dim i As Integer
        Dim mList_ As List(Of Point)
        '2、用DwgPLine来计算极限点位置。
        Dim Ml_ As Line
        ' The padding is (AddedSpace_ + 1) / avesScale; with SampleScale 0.05 that is 3.5 / 0.05 =
        ' 70, added above the outline's top.
        Const AddedSpace_ = 2.5 '箍筋要移到上层，要修改为比较大的值了。
        Dim PLine_ As Pline = Nothing
        Dim Mi2_ = DetailLine.GetMinPt
        Dim Ma2_ = DetailLine.GetMaxPt
        MinPt = New Point
        MaxPt = New Point
        MinPt.Pt(0) = Mi2_.Pt(0)
        MinPt.Pt(1) = Mi2_.Pt(1)
        MaxPt.Pt(0) = Ma2_.Pt(0)
        MaxPt.Pt(1) = Ma2_.Pt(1) + (AddedSpace_ + 1) / avesScale
        '增加的点。
        Ml_ = New Line
        ' A vertical line through mid-width finds the outline's lowest crossing; with no crossing
        ' the outline's midpoint is used, with one crossing that point. The bottom then drops to
        ' that Y minus the padding, but only if this lies below the outline's own minimum.
        Ml_.Pt1(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        Ml_.Pt1(1) = -100000
        Ml_.Pt2(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        Ml_.Pt2(1) = 100000
        mList_ = Cross.GetIntersectionPts(Ml_, DetailLine)
        Dim MP(2) As Double
        If mList_ Is Nothing OrElse mList_.Count = 0 Then
            MP = DetailLine.GetMidPoint
        ElseIf mList_.Count = 1 Then
            MP(0) = mList_(0).Pt(0)
            MP(1) = mList_(0).Pt(1)
        Else
            MP(0) = mList_(0).Pt(0)
            MP(1) = mList_(0).Pt(1)
            For i = 1 To mList_.Count - 1
                If MP(1) > mList_(i).Pt(1) Then MP(1) = mList_(i).Pt(1)
            Next
        End If

        '增加底部
        MinPt.Pt(1) = Min(MinPt.Pt(1), MP(1) - (AddedSpace_ + 1) / avesScale)
    End Sub
    ''' <summary>
    ''' 从bars中获取平面详图标注，作为X方向的钢筋，平面标注可以是一样的。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetTextString(ByVal mysys As SystemData.Datas) As String()
        Dim i As Integer
        Dim Maxn_ As Integer
        Dim [aS]() As String = Nothing
        ' Each straight piece of the true-size centre line gives one label, its length formatted
        ' by DimTextReplace, in the order GetLengthTextObj pairs with DwgMidLine's pieces.
        Dim TLine_() As Pline = TrueMidLine.GetPLines(0.01)
        Maxn_ = UBound(TLine_) + 1
        If TLine_ IsNot Nothing Then
            ReDim [aS](UBound(TLine_))
            For i = 0 To UBound(TLine_)
                [aS](i) = mysys.DimTextReplace(TLine_(i).Length)
            Next
        End If
        Return [aS]
    End Function

    ''' <summary>
    ''' If one argument is Nothing, the result is a Copy of the other; if both are, it is Nothing.
    ''' Offsets take the larger magnitude with SA's sign, so -150 and 200 give -200, and a zero in
    ''' SA takes SB's sign. Length and radii use a plain maximum, and no merge sets the
    ''' bar, system data or hook direction.
    ''' </summary>
    Public Shared Function AddMaxSample(ByVal SA As SampleU, ByVal SB As SampleU) As SampleU
        Dim AddedSample As SampleU = Nothing
        If SA IsNot Nothing And SB Is Nothing Then
            AddedSample = SA.Copy
        ElseIf SA Is Nothing And SB IsNot Nothing Then
            AddedSample = SB.Copy
        ElseIf SA IsNot Nothing And SB IsNot Nothing Then
            AddedSample = New SampleU
            AddedSample.Length = Max(SA.Length, SB.Length)
            AddedSample.DY0 = SignOf(SA.DY0, SB.DY0) * Max(Abs(SA.DY0), Abs(SB.DY0))
            AddedSample.LeftDX1 = SignOf(SA.LeftDX1, SB.LeftDX1) * Max(Abs(SA.LeftDX1), Abs(SB.LeftDX1))
            AddedSample.LeftDY1 = SignOf(SA.LeftDY1, SB.LeftDY1) * Max(Abs(SA.LeftDY1), Abs(SB.LeftDY1))
            AddedSample.LeftDX2 = SignOf(SA.LeftDX2, SB.LeftDX2) * Max(Abs(SA.LeftDX2), Abs(SB.LeftDX2))
            AddedSample.LeftDY2 = SignOf(SA.LeftDY2, SB.LeftDY2) * Max(Abs(SA.LeftDY2), Abs(SB.LeftDY2))
            AddedSample.RightDX1 = SignOf(SA.RightDX1, SB.RightDX1) * Max(Abs(SA.RightDX1), Abs(SB.RightDX1))
            AddedSample.RightDY1 = SignOf(SA.RightDY1, SB.RightDY1) * Max(Abs(SA.RightDY1), Abs(SB.RightDY1))
            AddedSample.RightDX2 = SignOf(SA.RightDX2, SB.RightDX2) * Max(Abs(SA.RightDX2), Abs(SB.RightDX2))
            AddedSample.RightDY2 = SignOf(SA.RightDY2, SB.RightDY2) * Max(Abs(SA.RightDY2), Abs(SB.RightDY2))
            AddedSample.LeftR0 = Max(SA.LeftR0, SB.LeftR0)
            AddedSample.LeftR1 = Max(SA.LeftR1, SB.LeftR1)
            AddedSample.RightR0 = Max(SA.RightR0, SB.RightR0)
            AddedSample.RightR1 = Max(SA.RightR1, SB.RightR1)
        End If
        Return AddedSample
    End Function

    Private Shared Function SignOf(ByVal A As Double, ByVal B As Double) As Integer
        If A <> 0 Then Return Sign(A)
        Return Sign(B)
    End Function

    ''' <summary>
    ''' Same rules as AddMaxSample but with the smaller magnitude: -150 and 200 give -150.
    ''' </summary>
    Public Shared Function AddMinSample(ByVal SA As SampleU, ByVal SB As SampleU) As SampleU
        Dim AddedSample As SampleU = Nothing
        If SA IsNot Nothing And SB Is Nothing Then
            AddedSample = SA.Copy
        ElseIf SA Is Nothing And SB IsNot Nothing Then
            AddedSample = SB.Copy
        ElseIf SA IsNot Nothing And SB IsNot Nothing Then
            AddedSample = New SampleU
            AddedSample.Length = Min(SA.Length, SB.Length)
            AddedSample.DY0 = Sign(SA.DY0) * Min(Abs(SA.DY0), Abs(SB.DY0))
            AddedSample.LeftDX1 = Sign(SA.LeftDX1) * Min(Abs(SA.LeftDX1), Abs(SB.LeftDX1))
            AddedSample.LeftDY1 = Sign(SA.LeftDY1) * Min(Abs(SA.LeftDY1), Abs(SB.LeftDY1))
            AddedSample.LeftDX2 = Sign(SA.LeftDX2) * Min(Abs(SA.LeftDX2), Abs(SB.LeftDX2))
            AddedSample.LeftDY2 = Sign(SA.LeftDY2) * Min(Abs(SA.LeftDY2), Abs(SB.LeftDY2))
            AddedSample.RightDX1 = Sign(SA.RightDX1) * Min(Abs(SA.RightDX1), Abs(SB.RightDX1))
            AddedSample.RightDY1 = Sign(SA.RightDY1) * Min(Abs(SA.RightDY1), Abs(SB.RightDY1))
            AddedSample.RightDX2 = Sign(SA.RightDX2) * Min(Abs(SA.RightDX2), Abs(SB.RightDX2))
            AddedSample.RightDY2 = Sign(SA.RightDY2) * Min(Abs(SA.RightDY2), Abs(SB.RightDY2))
            AddedSample.LeftR0 = Min(SA.LeftR0, SB.LeftR0)
            AddedSample.LeftR1 = Min(SA.LeftR1, SB.LeftR1)
            AddedSample.RightR0 = Min(SA.RightR0, SB.RightR0)
            AddedSample.RightR1 = Min(SA.RightR1, SB.RightR1)
        End If
        Return AddedSample
    End Function
    ''' <summary>
    ''' Each field is the count-weighted mean: Length 1000 with NA = 3 and 1200 with NB = 1 gives
    ''' (3000 + 1200) / 4 = 1050. Signs are not aligned, so opposite offsets pull toward zero, and
    ''' NA + NB must be nonzero because 0/0 on Double yields NaN.
    ''' </summary>
    Public Shared Function AddAverageSample(ByVal SA As SampleU, ByVal NA As Integer, ByVal SB As SampleU, ByVal NB As Integer) As SampleU
        Dim AddedSample As SampleU = Nothing
        Dim NC As Integer
        If SA IsNot Nothing And SB Is Nothing Then
            AddedSample = SA.Copy
        ElseIf SA Is Nothing And SB IsNot Nothing Then
            AddedSample = SB.Copy
        ElseIf SA IsNot Nothing And SB IsNot Nothing Then
            AddedSample = New SampleU
            NC = NA + NB
            AddedSample.Length = (SA.Length * NA + SB.Length * NB) / NC
            AddedSample.DY0 = (SA.DY0 * NA + SB.DY0 * NB) / NC
            AddedSample.LeftDX1 = (SA.LeftDX1 * NA + SB.LeftDX1 * NB) / NC
            AddedSample.LeftDY1 = (SA.LeftDY1 * NA + SB.LeftDY1 * NB) / NC
            AddedSample.LeftDX2 = (SA.LeftDX2 * NA + SB.LeftDX2 * NB) / NC
            AddedSample.LeftDY2 = (SA.LeftDY2 * NA + SB.LeftDY2 * NB) / NC
            AddedSample.RightDX1 = (SA.RightDX1 * NA + SB.RightDX1 * NB) / NC
            AddedSample.RightDY1 = (SA.RightDY1 * NA + SB.RightDY1 * NB) / NC
            AddedSample.RightDX2 = (SA.RightDX2 * NA + SB.RightDX2 * NB) / NC
            AddedSample.RightDY2 = (SA.RightDY2 * NA + SB.RightDY2 * NB) / NC
            AddedSample.LeftR0 = (SA.LeftR0 * NA + SB.LeftR0 * NB) / NC
            AddedSample.LeftR1 = (SA.LeftR1 * NA + SB.LeftR1 * NB) / NC
            AddedSample.RightR0 = (SA.RightR0 * NA + SB.RightR0 * NB) / NC
            AddedSample.RightR1 = (SA.RightR1 * NA + SB.RightR1 * NB) / NC
        End If
        Return AddedSample
    End Function
End Class
