Imports Entity
Imports Block

''' <summary>
''' Holds the pile data, drawing settings and the shared entity list, and lays out the front
''' elevation around FrontSectionCenterX. Drawing is the entry point, and every helper appends
''' its entities to ptList instead of returning them, so ptList and the other fields are all
''' read by the calls that Drawing makes.
''' </summary>
Public Class DrawingFront

    '原始数据
    Private SD As DataIO.DataPile
    Private DimXi() As Double                   '变截面处线的标注
    ''' <summary>
    ''' Shared output list: lines, polylines, hatches, texts and index blocks from every method
    ''' below are appended here in the order they are drawn.
    ''' </summary>
    Private ptList As Entity.List
    Private Layout As LayoutWidth
    ''' <summary>
    ''' Supplies BaseBottomY and MainBarBottomY for hoop placement, and splits the vertical pipe
    ''' edges through GetArcSectionTrimedLine.
    ''' </summary>
    Private frontSection As LayoutHeight
    '中间变量
    Private FrontSectionCenterX As Double        '断面所在X轴位置
    Private LineToCoverY As Double               '第一排钢筋距主筋保护层的距离
    Private PileTopY As Double                   '桩顶面Y坐标
    Private PilebottomY As Double                '桩底面Y坐标
    Private DimToFrontSectionY As Double         '标注所在Y轴位置
    ''' <summary>
    ''' Model lengths, in the same units as SD.Diameter, are multiplied by this to get drawing
    ''' lengths. Bar and pipe diameters are first divided by 1000, so they are taken in
    ''' thousandths of that unit.
    ''' </summary>
    Private BaseSectionScale As Double           '断面放大比例
    Private BaseSectionY As Double
    Private SetData As SystemData.Datas

    Private FrontScale As Double
    Private Const MainBarLayer As String = BeamDataBase.MainBar
    Private Const HoopBarLayer As String = "HoopBar"
    Private Const LineLayer As String = "Line"
    Private Const TextLayer As String = "Text"
    Private Const TextStyle1 As String = "Standard"

    ''' <summary>
    ''' The levels come from LayoutH, as Drawing passes them for the spiral detail: the spiral
    ''' starts at the pile top, the front view is measured from the cap bottom, and its hoops and
    ''' dimensions stop at the main bar bottom and the pile bottom.
    ''' </summary>
    Public Sub New(ByVal pData As DataIO.DataPile, ByVal List As Entity.List, ByVal LayoutW As LayoutWidth, _
                   ByVal LayoutH As LayoutHeight, ByVal MySys As SystemData.Datas)
        SD = pData
        ptList = List
        Layout = LayoutW
        frontSection = LayoutH
        SetData = MySys
        FrontSectionCenterX = LayoutW.FrontSectionCenterX
        BaseSectionScale = MySys.ScaleK
        LineToCoverY = LayoutH.PileTopY
        PileTopY = LayoutH.BaseBottomY
        PilebottomY = LayoutH.PileBottomY
        DimToFrontSectionY = LayoutH.MainBarBottomY
    End Sub

    ''' <summary>
    ''' 画桩身立面图
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Drawing()
        '画出桩身线
        Call FrontOutLine.DrawingPileOutLine(FrontSectionCenterX, SD.Diameter, frontSection, SetData, ptList)

        '画钢筋
        Dim pileBar As New MainBar(SD, frontSection, FrontSectionCenterX, SetData)
        ' GetMainBarXi fills these arrays with bar X offsets from FrontSectionCenterX and sets
        ' arcSectionBarCount. That count is later passed to the spiral bar and to DrawingHoop
        ' as MidDimX.
        Dim BarXi() As Double = Nothing
        Dim BarXi2() As Double = Nothing
        Dim arcSectionBarCount As Double
        '如果有第二排主筋
        pileBar.GetMainBarXi(BarXi, BarXi2, arcSectionBarCount)

        '画断面上第一排主筋
        pileBar.DrawingVerticalBar(BarXi, True, ptList) '根据桩长
        ' The second-row array is drawn only when a second row exists. DimNetCover applies the
        ' same test before it reads BarXi2.
        If SD.SecondBarCount > 0 Then
            pileBar.DrawingVerticalBar(BarXi2, False, ptList) '根据桩长
        End If

        '下面是画顶面和底面的"指引筋"
        pileBar.GuideMainBar(BarXi, BarXi2, ptList)

        '下面是标注主筋保护层
        Call DimNetCover(BarXi, BarXi2)

        '箍筋．

        '画螺旋筋线
        Dim ScrewBarLine As New ScrewBarLine(SD, SetData)
        ScrewBarLine.DrawingCenterX = FrontSectionCenterX
        ScrewBarLine.DrawingScrewBarbar(LineToCoverY, arcSectionBarCount, DimToFrontSectionY, True, ptList, frontSection)
        ScrewBarLine.DimScrewSpace(LineToCoverY, PileTopY, ptList, frontSection)

        ' The arcSectionBarCount from GetMainBarXi becomes MidDimX, the X offset at which each
        ' hoop's index leader starts.
        Call DrawingHoop(arcSectionBarCount)

        '画超声波管
        Call GetUltrasonicPipe()

        '画标注
        Dim frontDim As New DimFront(SD, ptList, SetData, frontSection)
        frontDim.GetDim(Layout.FrontSectionCenterX, PileTopY, PilebottomY, DimToFrontSectionY)

    End Sub

    ''' <summary>
    ''' 画超声波管
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetUltrasonicPipe()
        ' With no pipe type selected, no pipe lines are added at all.
        If SD.UltrasonicPipeType = DataIO.PipeTypeID.无 Then Exit Sub
        '先算出超声波管的位置.
        Dim PipeTopY As Double = PileTopY + (SD.HeadIn + SD.MainBarToPileTop + 0.1) * BaseSectionScale
        Dim PipeBottomY As Double = PilebottomY + (0.1) * BaseSectionScale

        Dim CenterX As Double = 0
        CenterX = FrontSectionCenterX

        ' The first pipe lies on the pile axis.
        GetPipeLine(CenterX, SD.UltrasonicPipeDiameter, PipeTopY, PipeBottomY)

        '设置另一根超声波管.
        CenterX = FrontSectionCenterX + (SD.Diameter / 2.0 - SetData.SetBar.PileNetCover - SD.MainBarDiameter / 1000 - SD.HoopDiameter / 1000 - SD.UltrasonicPipeDiameter / 2000) * BaseSectionScale
        GetPipeLine(CenterX, SD.UltrasonicPipeDiameter, PipeTopY, PipeBottomY)

        '再设置另一根超声波管.
        CenterX = FrontSectionCenterX - (SD.Diameter / 2.0 - SetData.SetBar.PileNetCover - SD.MainBarDiameter / 1000 - SD.HoopDiameter / 1000 - SD.UltrasonicPipeDiameter / 2000) * BaseSectionScale
        GetPipeLine(CenterX, SD.UltrasonicPipeDiameter, PipeTopY, PipeBottomY)

    End Sub

    ''' <summary>
    ''' 画超声波管
    ''' </summary>
    ''' <param name="CenterX">管的中心位置</param>
    ''' <param name="PipeDiameter">管的直径</param>
    ''' <param name="TopY">管顶面位置</param>
    ''' <param name="BottomY">管的底面位置</param>
    ''' <remarks></remarks>
    Public Sub GetPipeLine(ByVal CenterX As Double, ByVal PipeDiameter As Double, ByVal TopY As Double, ByVal BottomY As Double)

        Dim LineTop As New Line
        Dim LineBottom As New Line
        Dim i As Integer = Nothing
        Dim UpLine As New Line
        Dim BottomLine As New Line
        Dim LeftLine As New Line
        Dim RightLine As New Line
        Dim BarLine() As Line
        Dim BarLine2() As Line

        UpLine = New Line
        ' PipeDiameter*scale/2000 is half the pipe width in drawing units. For example, a 50
        ' pipe at scale 20 gives 0.5 on each side of CenterX.
        UpLine.Pt1(0) = CenterX - PipeDiameter * BaseSectionScale / 2000
        UpLine.Pt1(1) = TopY
        UpLine.Pt2(0) = CenterX + PipeDiameter * BaseSectionScale / 2000
        UpLine.Pt2(1) = TopY

        BottomLine = New Line
        BottomLine.Pt1(0) = CenterX - PipeDiameter * BaseSectionScale / 2000
        BottomLine.Pt1(1) = BottomY
        BottomLine.Pt2(0) = CenterX + PipeDiameter * BaseSectionScale / 2000
        BottomLine.Pt2(1) = BottomY

        LeftLine = New Line
        LeftLine.Pt1(0) = CenterX - PipeDiameter * BaseSectionScale / 2000
        LeftLine.Pt1(1) = TopY
        LeftLine.Pt2(0) = CenterX - PipeDiameter * BaseSectionScale / 2000
        LeftLine.Pt2(1) = BottomY

        RightLine = New Line
        RightLine.Pt1(0) = CenterX + PipeDiameter * BaseSectionScale / 2000
        RightLine.Pt1(1) = TopY
        RightLine.Pt2(0) = CenterX + PipeDiameter * BaseSectionScale / 2000
        RightLine.Pt2(1) = BottomY

        ' The top and bottom caps are added unchanged; only the two vertical sides pass
        ' through frontSection.
        ptList.Lines.Add(UpLine)
        ptList.Lines.Add(BottomLine)

        ' GetArcSectionTrimedLine returns each side as an array of pieces, and every returned
        ' piece is added.
        BarLine = frontSection.GetArcSectionTrimedLine(LeftLine, "")
        BarLine2 = frontSection.GetArcSectionTrimedLine(RightLine, "")

        For i = 0 To UBound(BarLine)
            ptList.Lines.Add(BarLine(i))
        Next i

        For i = 0 To UBound(BarLine2)
            ptList.Lines.Add(BarLine2(i))
        Next i

    End Sub

    ''' <summary>
    ''' 首先标注第一排主筋保护层
    ''' </summary>
    ''' <param name="MainBarXi"></param>
    ''' <param name="SecondBarXi"></param>
    ''' <remarks></remarks>
    Public Sub DimNetCover(ByVal MainBarXi() As Double, ByVal SecondBarXi() As Double)
        Dim i As Integer = Nothing
        ' 10000 is the starting bound. After both loops DimDisY holds the smallest bar X
        ' offset, and the cover tick is placed on that bar line. If no offset is below 10000,
        ' the tick stays at 10000.
        Dim DimDisY As Double = 10000

        For i = 0 To UBound(MainBarXi)
            If DimDisY > MainBarXi(i) Then DimDisY = MainBarXi(i)
        Next

        ' BarXi2 is read only when a second row exists.
        If SD.SecondBarCount > 0 Then
            For i = 0 To UBound(SecondBarXi)
                If DimDisY > SecondBarXi(i) Then DimDisY = SecondBarXi(i)
            Next
        End If

        Dim LinePt1(2) As Double
        Dim LinePt2(2) As Double
        Dim TextPt(2) As Double

        LinePt2(0) = FrontSectionCenterX + DimDisY
        ' The tick Y is PileTopY offset by HeadIn minus HoopToPileTop minus half of HoopSpace,
        ' scaled. For example, 0.1, 0.05 and 0.2 at scale 20 give (0.1-0.05-0.1)*20 = -1.
        LinePt2(1) = PileTopY + (SD.HeadIn - SD.HoopToPileTop - SD.HoopSpace / 2) * BaseSectionScale

        ' This is a short slanted tick that ends on the bar, starting 1.2 to the left of and
        ' 0.4 above LinePt2.
        LinePt1(0) = LinePt2(0) - 1.2
        LinePt1(1) = LinePt2(1) + 0.4

        ' The leader runs left from the bar by 5 plus the scaled cover. Meter units shift it 2
        ' further left.
        TextPt(0) = LinePt2(0) - (5 + SetData.SetBar.PileNetCover * BaseSectionScale)
        TextPt(1) = LinePt2(1)

        If SetData.Unit = SystemData.DrawingUnit.mm Then
            TextPt(0) -= 2
        End If

        Dim DimLine As New Line()
        Dim ttext As Entity.Text

        ' The points are cloned because LinePt1 is reused below as the text insertion point.
        ' Sharing the arrays would move the tick along with the text.
        DimLine.Pt1 = LinePt1.Clone
        DimLine.Pt2 = LinePt2.Clone
        DimLine.Layer = MainBarLayer
        ptList.Lines.Add(DimLine)

        DimLine = New Line()
        DimLine.Pt1 = LinePt2.Clone
        DimLine.Pt2 = TextPt.Clone
        DimLine.Layer = TextLayer
        ptList.Lines.Add(DimLine)

        ttext = New Entity.Text()
        ttext.TextString = "主筋保护层为：" & SetData.DimTextReplace(SetData.SetBar.PileNetCover)

        ' The text sits 0.5 to the right of and 0.5 above the leader's left end.
        LinePt1(0) = TextPt(0) + 0.5
        LinePt1(1) = TextPt(1) + 0.5
        ttext.InsertPt = LinePt1

        ttext.TextStyle = TextStyle1
        ttext.Height = 2
        ptList.Texts.Add(ttext)

    End Sub

    ''' <summary>
    ''' 画箍筋
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingHoop(ByVal MidDimX As Double)

        Dim i As Integer = Nothing
        '先把位置计算出来.
        Dim HoopYi() As Double = HoopBar.GetHoopSpreadYi(SD)

        ' This is the half length of each hoop line: half the diameter less the cover, scaled.
        ' Hoops therefore span between the two cover lines.
        Dim HoopcenterX As Double = (SD.Diameter / 2.0) * BaseSectionScale - SetData.SetBar.PileNetCover * BaseSectionScale
        Dim LinePt1(2) As Double
        Dim LinePt2(2) As Double
        Dim XFix As Double
        Dim Cpt As Integer = 0
        Dim TmpY As Double

        XFix = 1.5 + 0.1 * SD.Diameter * BaseSectionScale
        ' BarYY is sized for every position and is trimmed to Cpt entries after the loop.
        Dim BarYY(UBound(HoopYi)) As Double
        For i = 0 To UBound(HoopYi)
            TmpY = (frontSection.BaseBottomY + HoopYi(i) * BaseSectionScale)
            ' The loop stops at the first Y at or below MainBarBottomY, so every later value
            ' is dropped whatever its height. If the first value already fails, Cpt stays 0
            ' and no hoop is drawn.
            If TmpY <= frontSection.MainBarBottomY Then Exit For
            BarYY(Cpt) = TmpY
            Cpt += 1
        Next i

        If Cpt > 0 Then
            ' ReDim Preserve drops the unused trailing zeros, so no hoop is drawn at Y 0.
            ReDim Preserve BarYY(Cpt - 1)
            For i = 0 To UBound(BarYY)
                LinePt1(0) = FrontSectionCenterX - HoopcenterX
                LinePt1(1) = BarYY(i)
                LinePt2(0) = FrontSectionCenterX + HoopcenterX
                LinePt2(1) = BarYY(i)
                drawHoop(LinePt1, LinePt2, MidDimX)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' 画箍筋
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub drawHoop(ByVal ptL() As Double, ByVal ptR() As Double, ByVal MidDimX As Double)

        Dim Line As New Line()

        ' The coordinates are copied into the Line's own point arrays, because DrawingHoop
        ' reuses the same arrays for every hoop.
        Line.Pt1(0) = ptL(0)
        Line.Pt1(1) = ptL(1)
        Line.Pt2(0) = ptR(0)
        Line.Pt2(1) = ptR(1)
        Line.Layer = HoopBarLayer
        ptList.Lines.Add(Line)

        ' The sign of Bx picks the side: negative for the left end, positive for the right. By
        ' sets the detail height; at scale 20 both are 1 unit.
        Dim BX As Double = -0.05 * BaseSectionScale
        Dim BY As Double = 0.05 * BaseSectionScale
        Call DrawingHoopJointBarDetail(ptL, BX, BY, MidDimX)

        BX = 0.05 * BaseSectionScale
        BY = 0.05 * BaseSectionScale
        ' The right-end call also draws the hoop index and spacing note, so these are added
        ' once per hoop line.
        Call DrawingHoopJointBarDetail(ptR, BX, BY, MidDimX)

    End Sub
    ''' <summary>
    ''' 在指定位置画出箍筋的详图.
    ''' </summary>
    ''' <param name="pt">箍筋所在的位置</param>
    ''' <param name="Bx">x方向大小,-1~0表示在左边,1~0表示在右边</param>
    ''' <param name="By">y方向大小</param>
    ''' <param name="MidDimX">居中标注线的X轴位置</param>
    ''' <remarks></remarks>
    Private Sub DrawingHoopJointBarDetail(ByVal pt() As Double, ByVal Bx As Double, ByVal By As Double, ByVal MidDimX As Double)

        Dim LinePt1(2) As Double
        Dim LinePt2(2) As Double
        Dim LinePt3(2) As Double
        Dim LinePt4(2) As Double
        Dim LinePt5(2) As Double
        Dim LinePt6(2) As Double
        Dim Hatch As New Hatch()
        Dim HatchPlines(0) As Pline
        Dim tLine As New Line()
        Dim PL As New Pline
        Dim tText As New Entity.Text()
        Dim pt1 As Entity.Point
        Dim Data As Bar.Data
        Dim BIndex As IndexAtLine

        ' Six points form the joint bracket. It runs vertically from 3By to 2By above pt,
        ' diagonally out to Bx at By, vertically to -By, diagonally back to pt at -2By, then
        ' down to -3By. With By 1 and Bx -1, the Y values are 3, 2, 1, -1, -2, -3, and the
        ' middle stretch sits 1 unit to the left.
        LinePt1(0) = pt(0)
        LinePt1(1) = pt(1) + 3 * By

        LinePt2(0) = pt(0)
        LinePt2(1) = pt(1) + 2 * By

        LinePt3(0) = pt(0) + Bx
        LinePt3(1) = pt(1) + By

        LinePt4(0) = pt(0) + Bx
        LinePt4(1) = pt(1) - By

        LinePt5(0) = pt(0)
        LinePt5(1) = pt(1) - 2 * By

        LinePt6(0) = pt(0)
        LinePt6(1) = pt(1) - 3 * By
        '下面要分别画出箍筋及钢筋在指定点的详图.
        Dim ptt(2) As Double
        Dim ptt2(2) As Double
        Dim ptt3(2) As Double
        ' pti is the length of the horizontal run of the label leader: 4, or 5 for the circle
        ' style.
        Dim pti As Double = 4
        Dim TextPt(2) As Double

        If SetData.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then pti = 5

        ' For this NetCoverSet value the detail becomes a hatched rectangle between pt and
        ' pt+Bx, spanning ±By, instead of the bracket with a cover bar label.
        If SD.NetCoverSet = "酸洗" Then
            HatchPlines(0) = New Pline

            pt1 = New Entity.Point
            pt1.Pt(0) = pt(0) + Bx
            pt1.Pt(1) = pt(1) + By
            HatchPlines(0).Pts.Add(pt1)

            pt1 = New Entity.Point
            pt1.Pt(0) = pt(0) + Bx
            pt1.Pt(1) = pt(1) - By
            HatchPlines(0).Pts.Add(pt1)

            pt1 = New Entity.Point
            pt1.Pt(0) = pt(0)
            pt1.Pt(1) = pt(1) - By
            HatchPlines(0).Pts.Add(pt1)

            pt1 = New Entity.Point
            pt1.Pt(0) = pt(0)
            pt1.Pt(1) = pt(1) + By
            HatchPlines(0).Pts.Add(pt1)

            pt1 = New Entity.Point
            pt1.Pt(0) = pt(0) + Bx
            pt1.Pt(1) = pt(1) + By
            ' The fifth point repeats the first to close the hatch boundary.
            HatchPlines(0).Pts.Add(pt1)

            Dim tlayer As String = "0Z"
            Dim fillMode As Integer = 0
            Dim Brick As Boolean = False

            Hatch = New Hatch()
            Hatch.OutPline = New System.Collections.Generic.List(Of Pline)
            Hatch.OutPlineNum = 1
            Hatch.OutPline.Add(HatchPlines(0))
            Hatch.PatternScale = 0.1
            ptList.Hatchs.Add(Hatch)
            ' The boundary is also added as a visible polyline.
            ptList.PLines.Add(HatchPlines(0))
        Else

            PL = New Pline
            With PL
                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt1(0)
                pt1.Pt(1) = LinePt1(1)
                .Pts.Add(pt1)

                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt2(0)
                pt1.Pt(1) = LinePt2(1)
                .Pts.Add(pt1)

                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt3(0)
                pt1.Pt(1) = LinePt3(1)
                .Pts.Add(pt1)

                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt4(0)
                pt1.Pt(1) = LinePt4(1)
                .Pts.Add(pt1)

                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt5(0)
                pt1.Pt(1) = LinePt5(1)
                .Pts.Add(pt1)

                pt1 = New Entity.Point
                pt1.Pt(0) = LinePt6(0)
                pt1.Pt(1) = LinePt6(1)
                .Pts.Add(pt1)
            End With
            PL.Layer = LineLayer
            ptList.PLines.Add(PL)

            ' The label leader starts midway along the diagonal from LinePt2 to LinePt3. It
            ' rises 2 and moves 2 outward, then runs pti horizontally, away from the pile axis
            ' on either end.
            ptt(0) = (LinePt3(0) + LinePt2(0)) / 2
            ptt(1) = (LinePt3(1) + LinePt2(1)) / 2

            If Bx > 0 Then
                ptt2(0) = ptt(0) + 2
                ptt2(1) = ptt(1) + 2

                ptt3(0) = ptt2(0) + pti
                ptt3(1) = ptt2(1)
            Else
                ptt2(0) = ptt(0) - 2
                ptt2(1) = ptt(1) + 2

                ptt3(0) = ptt2(0) - pti
                ptt3(1) = ptt2(1)
            End If

            Data = New Bar.Data(SetData.SetBar)
            Data.Diameter = SD.CoverBarDiameter
            Data.Index = SD.CoverBarIndex

            If SetData.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                BIndex = New Block.IndexInCircle(ptt, ptt2, ptt3)
            Else
                BIndex = New Block.IndexAtLine(ptt, ptt2, ptt3)
            End If

            ' With BarDiameter 0, only SD.CoverBarIndex is shown. It appears above the line at
            ' the right end and below it at the left end.
            BIndex.BarDiameter = 0
            BIndex.TopTextString = Data.Index

            If Bx > 0 Then
                BIndex.TextSite = Block.TextSite.Top
            Else
                BIndex.TextSite = Block.TextSite.Bottom
            End If
            BIndex.AddTextLine = True
            BIndex.TextHeight = SetData.SetDWG.DimTextH
            BIndex.FaiHeight = SetData.SetDWG.FaiHeight
            BIndex.AddList(ptList)
        End If

        ' Only the right end adds the hoop bar index and the spacing note.
        If Bx > 0 Then
            Data = New Bar.Data(SetData.SetBar)
            Data.Diameter = SD.HoopDiameter
            Data.Index = SD.HoopBarIndex

            ' The leader starts at FrontSectionCenterX minus MidDimX at the hoop level and
            ' drops one scaled ScrewBarSpace. It then runs to 3 text heights outside the
            ' pile's left edge; the circle style goes 1 unit further.
            LinePt1(0) = FrontSectionCenterX - MidDimX
            LinePt1(1) = pt(1)
            LinePt2(0) = LinePt1(0)
            LinePt2(1) = LinePt1(1) - SD.ScrewBarSpace * BaseSectionScale

            LinePt3(0) = FrontSectionCenterX - SD.Diameter / 2 * BaseSectionScale - 3 * SetData.SetDWG.DimTextH
            LinePt3(1) = LinePt2(1)
            '输入起始点，指向点，编号点及直径不为零时的直径数据.
            If SetData.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                LinePt3(0) = LinePt3(0) - 1
                BIndex = New IndexInCircle(LinePt1, LinePt2, LinePt3)
            Else
                BIndex = New IndexAtLine(LinePt1, LinePt2, LinePt3)
            End If

            BIndex.BarDiameter = 0
            BIndex.TopTextString = Data.Index
            BIndex.AddTextLine = True
            BIndex.TextHeight = SetData.SetDWG.DimTextH
            BIndex.FaiHeight = SetData.SetDWG.FaiHeight
            BIndex.ArrowType = SetData.SetBar.GuideArrow
            BIndex.AddList(ptList)

            ' LinePt3 is recomputed without the circle-style shift, so the note is always
            ' measured from the same point left of the pile edge.
            LinePt3(0) = FrontSectionCenterX - SD.Diameter / 2 * BaseSectionScale - 3 * SetData.SetDWG.DimTextH
            LinePt3(1) = pt(1) - SD.ScrewBarSpace * BaseSectionScale

            tText = New Entity.Text()
            tText.TextStyle = TextSTYLE1
            tText.Height = 2
            tText.TextString = "箍筋间距为：" & SetData.DimTextReplace(SD.HoopSpace)

            tText.TextStyle = TextStyle1
            TextPt(0) = LinePt3(0) + 0.5
            ' The note sits below the leader line by the text height plus 0.5, or 0.5 above it
            ' in the circle style.
            TextPt(1) = LinePt3(1) - tText.Height - 0.5

            If SetData.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                TextPt(1) = LinePt3(1) + 0.5
            End If

            tText.InsertPt = TextPt.Clone
            tText.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            ptList.Texts.Add(tText)
        End If

    End Sub

End Class
