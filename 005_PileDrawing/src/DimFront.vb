Imports DataIO
Imports Entity
Public Class DimFront
    Dim pData As DataIO.DataPile
    Dim MySys As SystemData.Datas
    Dim ScaleK As Double
    Dim List As Entity.List
    Dim LayoutH As LayoutHeight

    Sub New(pData As DataIO.DataPile, List As Entity.List, MySys As SystemData.Datas, LayoutH As LayoutHeight)
        Me.pData = pData
        Me.List = List
        Me.MySys = MySys
        Me.LayoutH = LayoutH
        ScaleK = MySys.ScaleK
    End Sub
    ''' <summary>
    ''' Entry point for the front-view annotations. LeftDimBaseX is computed once and passed on, so
    ''' the pile-length and stirrup chains share one vertical line. BaseBottomY is the reference
    ''' level, and the pile-top level is always HeadIn * ScaleK above it.
    ''' </summary>
    Sub GetDim(DrawingCenterX As Double, BaseBottomY As Double, PileBottomY As Double, MainBarBottomY As Double)
        Dim LeftDimBaseX As Double = Me.LeftDimBaseX(DrawingCenterX)
        GeDimOfPileType(DrawingCenterX, BaseBottomY, PileBottomY)
        GetDimOfPileL(LeftDimBaseX, BaseBottomY, PileBottomY)
        GetDimOfHoopBarNum(DrawingCenterX, LeftDimBaseX, BaseBottomY, PileBottomY)
        GetDimOfMainBar(DrawingCenterX, BaseBottomY, MainBarBottomY)

    End Sub
    '绘制桩型的高程标注
    Private Sub GeDimOfPileType(ByVal DrawingCenterX As Double, ByVal BaseBottomY As Double, ByVal PileBottomY As Double)
        ' This group is skipped when GetVersion(32) is True, while GetDimOfPileL and GetDimOfMainBar
        ' draw only when their key is present.
        If GetVersion(32) Then
            Exit Sub
        End If

        Dim mAlt As Block.Altitude
        Dim mLine As Entity.Line
        Dim Pt(2) As Double
        Dim Pt1(2) As Double
        Dim Pt2(2) As Double
        ' The first marker is at the right edge of the pile, at pile-top level. Example:
        ' DrawingCenterX 100, Diameter 1.2, ScaleK 20 gives an edge at 112, a triangle base at 116
        ' and a leader from 112 to 120.
        Pt(0) = DrawingCenterX + pData.Diameter / 2 * ScaleK
        Pt(1) = BaseBottomY + pData.HeadIn * ScaleK
        Pt1(0) = Pt(0) + 4
        Pt1(1) = Pt(1)
        Pt2(0) = Pt(0) + 8
        Pt2(1) = Pt(1)
        mAlt = New Block.Altitude(2)
        mAlt.BasePoint = Pt1
        mAlt.Size = 3
        mAlt.TextString = LayoutStr(298)
        mAlt.TextMoveY = 1
        ' The triangle and its text are added to List as separate entities, and the text height is
        ' forced to 3 after GetText.
        Dim mText As Entity.Text = mAlt.GetText()
        mText.Height = 3
        List.PLines.Add(mAlt.Triangle)
        List.Texts.Add(mText)

        mLine = New Entity.Line
        ' The arrays are cloned because Pt, Pt1 and Pt2 are overwritten below for the later
        ' markers.
        mLine.Pt1 = CType(Pt.Clone, Double())
        mLine.Pt2 = CType(Pt2.Clone, Double())
        mLine.Layer = LayoutStr(306)
        List.Lines.Add(mLine)

        ' The marker at BaseBottomY is placed 13 units left of the pile's left edge and gets no
        ' leader line.
        Pt1(0) = DrawingCenterX - pData.Diameter / 2 * ScaleK - 13
        Pt1(1) = BaseBottomY
        mAlt = New Block.Altitude(2)
        mAlt.BasePoint = Pt1
        mAlt.Size = 3
        mAlt.TextString = LayoutStr(326)
        mAlt.TextMoveY = 1
        mText = mAlt.GetText()
        mText.Height = 3
        List.PLines.Add(mAlt.Triangle)
        List.Texts.Add(mText)

        ' The marker at PileBottomY is placed on the right edge with the same 4 and 8 offsets as
        ' the pile-top marker.
        Pt(0) = DrawingCenterX + pData.Diameter / 2 * ScaleK
        Pt(1) = PileBottomY
        Pt1(0) = Pt(0) + 4
        Pt1(1) = Pt(1)
        Pt2(0) = Pt(0) + 8
        Pt2(1) = Pt(1)
        mAlt = New Block.Altitude(2)
        mAlt.BasePoint = Pt1
        mAlt.Size = 3
        mAlt.TextString = LayoutStr(336)
        mAlt.TextMoveY = 1
        mText = mAlt.GetText()
        mText.Height = 3
        List.PLines.Add(mAlt.Triangle)
        List.Texts.Add(mText)
        mLine = New Entity.Line
        mLine.Pt1 = CType(Pt.Clone, Double())
        mLine.Pt2 = CType(Pt2.Clone, Double())
        mLine.Layer = LayoutStr(344)
        List.Lines.Add(mLine)

    End Sub
    '桩左边集中标注点
    ReadOnly Property LeftDimBaseX(ByVal DrawingCenterX As Double) As Double
        Get
            ' The base X is one unit further out than the left altitude marker at 13. Example: 100
            ' - 1.2 / 2 * 20 - 14 = 74.
            LeftDimBaseX = DrawingCenterX - pData.Diameter / 2 * ScaleK - 14
        End Get
    End Property
    '地坪上下头长度
    Private Sub GetDimOfPileL(ByVal LeftDimBaseX As Double, ByVal BaseBottomY As Double, ByVal PileBottomY As Double)
        ' This group is drawn only when GetVersion(36) is True.
        If GetVersion(36) Then
            Dim PileLineBase As New Entity.Line
            ' All three dimensions share this negative text offset, which grows with
            ' MySys.DimSpace. For example, DimSpace 2 gives -8.
            Dim DimTextDistance As Double = -6 - MySys.DimSpace
            PileLineBase.Pt1(0) = LeftDimBaseX
            PileLineBase.Pt1(1) = PileBottomY
            PileLineBase.Pt2(0) = LeftDimBaseX
            PileLineBase.Pt2(1) = BaseBottomY
            Dim PileLine As Entity.DimHV
            PileLine = New Entity.DimHV(MySys)
            ' PileLineBase is reused for every dimension, so each DimHV gets its own Copy of the
            ' line.
            PileLine.BaseLine = PileLineBase.Copy()
            ' For the full pile length, lengths equal within 0.001 give one value, as with 20 and
            ' 20. A MinPileL near zero gives the fixed LayoutStr(364) text. Otherwise the text is
            ' "min", then LayoutStr(372), then "max", as with 18 and 22.
            If Math.Abs(pData.MaxPileL - pData.MinPileL) < 0.001 Then
                PileLine.TextReplace = MySys.DimTextReplace(pData.MaxPileL)
            ElseIf pData.MinPileL < 0.001 Then
                PileLine.TextReplace = LayoutStr(364)
            Else
                PileLine.TextReplace = MySys.DimTextReplace(pData.MinPileL) + LayoutStr(372) + MySys.DimTextReplace(pData.MaxPileL)
            End If

            PileLine.TextDistance = DimTextDistance
            List.HVdims.Add(PileLine)

            ' This dimension spans only the HeadIn segment, so its text is left empty.
            PileLineBase.Pt1(0) = LeftDimBaseX
            PileLineBase.Pt1(1) = BaseBottomY
            PileLineBase.Pt2(0) = LeftDimBaseX
            PileLineBase.Pt2(1) = BaseBottomY + pData.HeadIn * ScaleK
            PileLine = New Entity.DimHV(MySys)
            PileLine.BaseLine = PileLineBase.Copy()
            PileLine.TextReplace = ""
            PileLine.TextDistance = DimTextDistance
            List.HVdims.Add(PileLine)

            ' This dimension runs from pile-top level upward by pData.MainBarToPileTop scaled to
            ' drawing units.
            PileLineBase.Pt1(0) = LeftDimBaseX
            PileLineBase.Pt1(1) = BaseBottomY + pData.HeadIn * ScaleK
            PileLineBase.Pt2(0) = LeftDimBaseX
            PileLineBase.Pt2(1) = BaseBottomY + (pData.HeadIn + pData.MainBarToPileTop) * ScaleK
            PileLine = New Entity.DimHV(MySys)
            PileLine.BaseLine = PileLineBase.Copy()
            PileLine.TextReplace = ""
            PileLine.TextDistance = DimTextDistance
            List.HVdims.Add(PileLine)
        End If
    End Sub
    Private Sub GetDimOfHoopBarNum(ByVal DrawingCenterX As Double, ByVal LeftDimBaseX As Double, ByVal BaseBottomY As Double, ByVal PileBottomY As Double)
        ' The stirrup group is skipped when GetVersion(40) is True.
        If GetVersion(40) Then
            Exit Sub
        End If

        Dim DimBaseLine As New Entity.Line
        ' The reference Y lies below BaseBottomY by HoopToPileTop - HeadIn. Example: HoopToPileTop
        ' 2, HeadIn 0.1, ScaleK 20 and BaseBottomY 0 give -38, so this first dimension spans -38
        ' to 2.
        Dim HoopBarBaseY As Double = BaseBottomY - (pData.HoopToPileTop - pData.HeadIn) * ScaleK '箍筋基准标注点
        DimBaseLine.Pt1(0) = LeftDimBaseX
        DimBaseLine.Pt1(1) = HoopBarBaseY
        DimBaseLine.Pt2(0) = LeftDimBaseX
        DimBaseLine.Pt2(1) = BaseBottomY + pData.HeadIn * ScaleK
        Dim DimHV As Entity.DimHV
        DimHV = New Entity.DimHV(MySys)
        DimHV.BaseLine = DimBaseLine.Copy()
        DimHV.TextReplace = ""
        DimHV.TextDistance = -6
        List.HVdims.Add(DimHV)

        ' The stirrup chain runs from VariableSectionY up to HoopBarBaseY. The LayoutH values are
        ' used unscaled.
        Dim VariableSectionY As Double = LayoutH.GetScrewHoopLastY()
        ' Num is the hoop count minus one, which is the number of spaces. Example: 11 hoops at 0.2
        ' give Num 10 and LastSpace 2, and the text joins 10, 0.2 and 2 with LayoutStr(378) and
        ' LayoutStr(384).
        Dim Num As Integer = HoopBar.GetHoopNum(pData) - 1
        Dim LastSpace As Double = Num * pData.HoopSpace
        Dim SpaceLast As String = MySys.DimTextReplace(LastSpace)
        Dim Space As String = MySys.DimTextReplace(pData.HoopSpace)

        DimBaseLine.Pt1(0) = LeftDimBaseX
        DimBaseLine.Pt1(1) = VariableSectionY
        DimBaseLine.Pt2(0) = LeftDimBaseX
        DimBaseLine.Pt2(1) = HoopBarBaseY
        DimHV = New Entity.DimHV(MySys)
        DimHV.BaseLine = DimBaseLine.Copy()
        DimHV.TextReplace = Num & LayoutStr(378) & Space & LayoutStr(384) & SpaceLast
        DimHV.TextDistance = -6
        List.HVdims.Add(DimHV)

        ' This dimension closes the chain between the pile-top height below the base and the
        ' variable section, with no text.
        DimBaseLine.Pt1(0) = LeftDimBaseX
        DimBaseLine.Pt1(1) = BaseBottomY - LayoutH.PileTopH
        DimBaseLine.Pt2(0) = LeftDimBaseX
        DimBaseLine.Pt2(1) = VariableSectionY
        DimHV = New Entity.DimHV(MySys)
        DimHV.BaseLine = DimBaseLine.Copy()
        DimHV.TextReplace = ""
        DimHV.TextDistance = -6
        List.HVdims.Add(DimHV)

        ' The lower segment is PileLowH tall and sits directly beneath the PileTopH band.
        DimBaseLine.Pt1(0) = LeftDimBaseX
        DimBaseLine.Pt1(1) = BaseBottomY - LayoutH.PileTopH - LayoutH.PileLowH
        DimBaseLine.Pt2(0) = LeftDimBaseX
        DimBaseLine.Pt2(1) = BaseBottomY - LayoutH.PileTopH

        ' LowerLength is the shortest pile length minus the part of the main bar below pile top.
        ' Example: MinPileL 20, MainBarLength 8 and HeadIn 0.1 give 11.9. MinPileL is used even
        ' when pile lengths vary.
        Dim LowerLength As Double = pData.MinPileL - (pData.MainBarLength - pData.HeadIn)
        Dim DimUp As String = MySys.DimTextReplace(LowerLength)
        DimHV = New Entity.DimHV(MySys)
        DimHV.BaseLine = DimBaseLine.Copy()
        DimHV.TextReplace = DimUp
        DimHV.TextDistance = -6
        List.HVdims.Add(DimHV)

        ' A horizontal dimension across the full pile width sits 1 unit below the lower segment.
        ' Its text offset of 2 plus twice DimTextH scales with the text height.
        DimBaseLine.Pt1(0) = DrawingCenterX - pData.Diameter / 2 * ScaleK
        DimBaseLine.Pt1(1) = BaseBottomY - LayoutH.PileTopH - LayoutH.PileLowH - 1
        DimBaseLine.Pt2(0) = DrawingCenterX + pData.Diameter / 2 * ScaleK
        DimBaseLine.Pt2(1) = BaseBottomY - LayoutH.PileTopH - LayoutH.PileLowH - 1
        DimHV = New Entity.DimHV(MySys)
        DimHV.BaseLine = DimBaseLine.Copy()
        DimHV.TextReplace = ""
        DimHV.TextDistance = 2 + 2 * MySys.SetDWG.DimTextH
        List.HVdims.Add(DimHV)
    End Sub
    '桩筋长度
    Private Sub GetDimOfMainBar(ByVal DrawingCenterX As Double, ByVal BaseBottomY As Double, ByVal MainBarBottomY As Double)
        ' This group is drawn only when GetVersion(44) is True.
        If GetVersion(44) Then
            Dim DimLine As Entity.Line
            ' This local value comes from LayoutH heights, which are already in drawing units. It
            ' is separate from pData.MainBarToPileTop, which DimX uses scaled.
            Dim MainBarToPileTop As Double = LayoutH.PileTopH - LayoutH.ScrewDenseRange - LayoutH.ScrewNomaleRange
            ' X is the pile's right edge, plus the horizontal run of the angled bar head (Math.Tan
            ' of a radian angle), plus 3. Example: edge 112, MainBarToPileTop 1, tangent 0.25,
            ' ScaleK 20 give 112 + 5 + 3 = 120.
            Dim DimX = DrawingCenterX + pData.Diameter / 2 * ScaleK + pData.MainBarToPileTop * Math.Tan(pData.MainBarHeadAngleR) * ScaleK + 3
            DimLine = New Entity.Line
            Dim DimMainBarLength As String
            Dim DimHV As Entity.DimHV
            ' The short dimension is drawn only when the value exceeds 0.01, so a zero or negative
            ' band adds nothing.
            If MainBarToPileTop > 0.01 Then
                DimLine.Pt1(0) = DimX
                DimLine.Pt1(1) = MainBarBottomY
                DimLine.Pt2(0) = DimX
                DimLine.Pt2(1) = MainBarBottomY + MainBarToPileTop
                DimHV = New Entity.DimHV(MySys)
                DimHV.BaseLine = DimLine.Copy()
                DimHV.TextReplace = ""
                DimHV.TextDistance = 10
                List.HVdims.Add(DimHV)
            End If
            ' The full-bar dimension reuses DimLine and spans from MainBarBottomY up to pile-top
            ' level. It is labelled with MainBarLength, and its text offset of 14 keeps it outside
            ' the short dimension's offset of 10.
            DimHV = New Entity.DimHV(MySys)
            DimMainBarLength = MySys.DimTextReplace(pData.MainBarLength)
            DimLine.Pt1(0) = DimX
            DimLine.Pt1(1) = MainBarBottomY
            DimLine.Pt2(0) = DimX
            DimLine.Pt2(1) = BaseBottomY + pData.HeadIn * ScaleK
            DimHV.BaseLine = DimLine.Copy()
            DimHV.TextReplace = DimMainBarLength
            DimHV.TextDistance = 14
            List.HVdims.Add(DimHV)
        End If
    End Sub
End Class
