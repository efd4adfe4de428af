Imports Shape.Bar
Imports DataIO
Imports SystemData
Imports Block
Imports Shape
''' <summary>
''' Draws the front view of the base. It places a title above the view, a vertical line along the
''' centre, and one closed outline whose sides carry break marks at mid height and whose top edge
''' carries a break mark at the centre.
''' </summary>
Public Class FrontOutLine
    Public Shared Sub OutLinedrawing(ByVal CenterX As Double, _
                                     ByVal FrontSectionWidth As Double, _
                                     ByVal LayoutH As LayoutHeight, _
                                     ByVal MySys As SystemData.Datas, _
                                     ByVal List As Entity.List)
        Dim s As SectionTitle
        Dim TitalPt(2) As Double

        TitalPt(0) = CenterX : TitalPt(1) = LayoutH.TitalY0
        ' The title is anchored at (CenterX, TitalY0). Its scale argument is 1000 / ScaleK, so a
        ' ScaleK of 20 passes 50.
        s = New SectionTitle(TitalPt, LayoutStr(950), 3, 2, 1000 / MySys.ScaleK, 0.6)
        s.TextType = TitleTextType.Up
        s.AddList(List)

        Dim LeftEnd As Double, TopY As Double, BottomY As Double, MidY As Double
        Dim TransitionDisN As Double
        LeftEnd = CenterX
        ' TopY is the base bottom plus the base height. MidY is halfway between TopY and
        ' BaseBottomY, which is where the side break marks go.
        TopY = LayoutH.BaseBottomY + LayoutH.BaseHeight
        BottomY = LayoutH.BaseBottomY
        MidY = (TopY + LayoutH.BaseBottomY) / 2
        TransitionDisN = FrontSectionWidth / 2
        Dim PtH(2) As Double, PtL(2) As Double
        Dim PtR(2) As Double, PtT(2) As Double
        Dim Pt1(2) As Double, Pt2(2) As Double
        Dim Pt3(2) As Double, Pt4(2) As Double
        ' The vertical line runs from 5 units above PileBottomY to 5 units below TopY, so it stops
        ' short of the outline's top edge.
        PtH(0) = LeftEnd : PtH(1) = LayoutH.PileBottomY + 5
        PtL(0) = LeftEnd : PtL(1) = TopY - 5
        Dim L1 As Entity.Line
        L1 = New Entity.Line() : L1.Layer = LayoutStr(960)
        L1.Pt1 = PtH.Clone : L1.Pt2 = PtL.Clone
        List.Lines.Add(L1)
        Dim p As Entity.Pline
        p = New Entity.Pline : p.Layer = LayoutStr(984)
        Dim pt1t As Entity.Point
        pt1t = New Entity.Point
        ' The outline starts at the top-left corner and runs down the left side. Near MidY it
        ' zigzags 4 units out and 4 units in across a 4-unit height to form a break mark, then
        ' reaches the bottom-left corner.
        pt1t.Pt(0) = LeftEnd - TransitionDisN : pt1t.Pt(1) = TopY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - TransitionDisN : pt1t.Pt(1) = MidY + 2
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - TransitionDisN - 4 : pt1t.Pt(1) = MidY + 1
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - TransitionDisN + 4 : pt1t.Pt(1) = MidY - 1
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - TransitionDisN : pt1t.Pt(1) = MidY - 2
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - TransitionDisN : pt1t.Pt(1) = BottomY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        ' The outline crosses the bottom and climbs the right side with the mirror-image zigzag at
        ' MidY.
        pt1t.Pt(0) = LeftEnd + TransitionDisN : pt1t.Pt(1) = BottomY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + TransitionDisN : pt1t.Pt(1) = MidY - 2
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + TransitionDisN + 4 : pt1t.Pt(1) = MidY - 1
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + TransitionDisN - 4 : pt1t.Pt(1) = MidY + 1
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + TransitionDisN : pt1t.Pt(1) = MidY + 2
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + TransitionDisN : pt1t.Pt(1) = TopY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        ' Along the top edge a break mark is drawn at the centre, about 2 units either side of
        ' LeftEnd, rising 4 units above and dipping 4 units below TopY.
        pt1t.Pt(0) = LeftEnd + 2 : pt1t.Pt(1) = TopY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd + 1 : pt1t.Pt(1) = TopY - 4
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - 1 : pt1t.Pt(1) = TopY + 4
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        pt1t.Pt(0) = LeftEnd - 2 : pt1t.Pt(1) = TopY
        p.Pts.Add(pt1t)
        pt1t = New Entity.Point
        ' Repeating the first point as the last point makes the outline end where it began.
        pt1t.Pt(0) = LeftEnd - TransitionDisN : pt1t.Pt(1) = TopY
        p.Pts.Add(pt1t)
        List.PLines.Add(p)
    End Sub
    ''' <summary>
    ''' Draws the pile as a rectangle Diameter * ScaleK wide between PileTopY and PileBottomY. The
    ''' top and bottom edges are added whole. The two side lines are built first but only the pieces
    ''' returned by GetArcSectionTrimedLine are added, so each side is broken where an arc section
    ''' crosses it.
    ''' </summary>
    Public Shared Sub DrawingPileOutLine(ByVal CenterX As Double, _
                                         ByVal Diameter As Double, _
                                         ByVal LayoutH As LayoutHeight, _
                                         ByVal MySys As SystemData.Datas, _
                                         ByVal List As Entity.List)
        Dim OLine(1), LeftLine, RightLine As Entity.Line
        OLine(0) = New Entity.Line
        OLine(1) = New Entity.Line
        LeftLine = New Entity.Line : RightLine = New Entity.Line
        Dim SK As Double
        SK = MySys.ScaleK
        OLine(0).Pt1(0) = CenterX - Diameter * SK / 2
        OLine(0).Pt1(1) = LayoutH.PileTopY
        OLine(0).Pt2(0) = CenterX + Diameter * SK / 2
        OLine(0).Pt2(1) = LayoutH.PileTopY
        OLine(1).Pt1(0) = CenterX - Diameter * SK / 2
        OLine(1).Pt1(1) = LayoutH.PileBottomY
        OLine(1).Pt2(0) = CenterX + Diameter * SK / 2
        OLine(1).Pt2(1) = LayoutH.PileBottomY

        LeftLine.Pt1(0) = CenterX - Diameter * SK / 2
        LeftLine.Pt1(1) = LayoutH.PileTopY
        LeftLine.Pt2(0) = CenterX - Diameter * SK / 2
        LeftLine.Pt2(1) = LayoutH.PileBottomY
        RightLine.Pt1(0) = CenterX + Diameter * SK / 2
        RightLine.Pt1(1) = LayoutH.PileTopY
        RightLine.Pt2(0) = CenterX + Diameter * SK / 2
        RightLine.Pt2(1) = LayoutH.PileBottomY

        List.Lines.Add(OLine(0))
        List.Lines.Add(OLine(1))
        '大端圆弧长度的中心线
        If LayoutH.SectionY2 > 0 Then LayoutH.ArcSec2.AddList(List)
        If LayoutH.SectionY1 > 0 Then LayoutH.ArcSec1.AddList(List)
        If LayoutH.SectionY0 > 0 Then LayoutH.ArcSec0.AddList(List)
        Dim KKK(), mmmm() As Entity.Line
        Dim i As Integer
        KKK = LayoutH.GetArcSectionTrimedLine(LeftLine, "")
        mmmm = LayoutH.GetArcSectionTrimedLine(RightLine, "")
        For i = 0 To UBound(KKK)
            List.Lines.Add(KKK(i))
        Next
        For i = 0 To UBound(mmmm)
            List.Lines.Add(mmmm(i))
        Next
    End Sub
End Class
''' <summary>
''' Draws the hoop reinforcement detail and works out where hoops fall along the pile.
''' </summary>
Public Class HoopBar
    Public Shared Sub DrawingHoopDetail(ByVal pData As DataIO.DataPile, _
                                        ByVal Center() As Double, _
                                        ByVal List As Entity.List, _
                                        ByVal MySys As SystemData.Datas)
        Dim ray As Entity.ARC, ArcP As Entity.Pline
        Dim NewP As Entity.Point, Cir As Entity.Circle
        Dim Marking As Block.DimRadius
        Dim CircleP1#(2), CircleP2#(2), DivideP1#(2), DivideP2#(2)
        Dim sk As Double = MySys.ScaleK, angle As Double, dan As Double, du As Double
        Dim MainB As New Bar.Data, HoopB As New Bar.Data
        MainB.Diameter = pData.MainBarDiameter
        HoopB.Diameter = pData.HoopDiameter
        Dim OutMainBarDi As Integer = MainB.OutDiameter
        Dim OutHoopBarDi As Integer = HoopB.OutDiameter
        Dim PileNetR As Double, HoopConer1 As Double, _
            HoopConer2 As Double
        ' The net radius is half the pile diameter minus the cover, minus one outer main bar
        ' diameter, minus half an outer hoop diameter. Bar diameters are divided by 1000 and 2000.
        ' For example, a diameter of 1.2, cover 0.05, main bar 25 and hoop 10 give 0.6 − 0.05 −
        ' 0.025 − 0.005 = 0.52.
        PileNetR = pData.Diameter / 2 - MySys.SetBar.PileNetCover - OutMainBarDi / 1000 - OutHoopBarDi / 2000
        ' 8·Atan(1) is 2π, so angle is the circumference at the net radius. HoopConer2 adds
        ' HoopHeadLength to it and is rounded to three decimals by FormatNumber.
        angle = PileNetR * 8 * System.Math.Atan(1)
        dan = pData.HoopHeadLength
        HoopConer2 = angle + dan
        HoopConer2 = FormatNumber(HoopConer2, 3)
        ' Rounds the radius to the nearest 0.001 before it is drawn and labelled. For example,
        ' 0.5204 becomes 0.520.
        PileNetR = 0.001 * Int(1000 * PileNetR + 0.5)
        CircleP1(0) = Center(0)
        CircleP1(1) = Center(1)
        Cir = New Entity.Circle : Cir.Center = Center
        Cir.Radius = PileNetR * MySys.ScaleK
        Cir.Layer = LayoutStr(1004)
        List.Circles.Add(Cir)
        ' 0.707 approximates cos 45°, so the radius dimension points to the upper-right of the
        ' circle.
        CircleP1(0) = Center(0) + Cir.Radius * 0.707 : CircleP1(1) = Center(1) + Cir.Radius * 0.707
        Dim txt As String
        txt = LayoutStr(1024) & MySys.DimTextReplace(PileNetR)
        Marking = New DimRadius(MySys, Center, CircleP1, txt, True)
        Marking.AddLList(List, True)

        ray = New Entity.ARC : ray.Center = Center
        ' The arc sits 0.4 drawing units outside the circle and is centred at 6·Atan(1) = 3π/2,
        ' the bottom of the circle. Its half-span in radians is 5 × hoop outer diameter / 1000 /
        ' net radius, so hoop 10 and radius 0.52 give about 0.096 either side.
        ray.Radius = PileNetR * sk + 0.4
        ray.StartAngle = 6 * System.Math.Atan(1) - 5 * OutHoopBarDi / 1000 / PileNetR
        ray.EndAngle = 6 * System.Math.Atan(1) + 5 * OutHoopBarDi / 1000 / PileNetR
        ArcP = ray.GetPLine(0.1) : ArcP.Layer = LayoutStr(1030)
        List.PLines.Add(ArcP)
        ' The leader starts at the bottom of the circle, runs 5 units down-left, then 14 units
        ' left. Text is placed just above and just below the horizontal run.
        CircleP1(0) = Center(0)
        CircleP1(1) = Center(1) - PileNetR * sk
        DivideP1(0) = CircleP1(0) - 5
        DivideP1(1) = CircleP1(1) - 5
        DivideP2(0) = DivideP1(0) - 14
        DivideP2(1) = DivideP1(1)
        Dim l1, l2, l3 As Entity.Line
        l1 = New Entity.Line
        l1.Pt1 = CircleP1.Clone
        l1.Pt2 = DivideP1.Clone
        l1.Layer = LayoutStr(1050)
        List.Lines.Add(l1)
        l1 = New Entity.Line
        l1.Pt1 = DivideP1.Clone
        l1.Pt2 = DivideP2.Clone
        l1.Layer = LayoutStr(1072)
        List.Lines.Add(l1)
        Dim Textas As New Entity.Text
        Textas.TextString = LayoutStr(1094)
        CircleP2(0) = DivideP2(0) + 1.5
        CircleP2(1) = DivideP2(1) + 1
        Textas.InsertPt = CircleP2.Clone
        Textas.Height = 3 * 1
        Textas.TextStyle = LayoutStr(1104)
        List.Texts.Add(Textas)
        Textas = New Entity.Text
        ' A head length above 1 is shown as its whole-number part between two fixed strings.
        ' Otherwise it goes through DimTextReplace.
        If pData.HoopHeadLength > 1 Then
            Textas.TextString = LayoutStr(1112) & Int(pData.HoopHeadLength) & LayoutStr(1122)
        Else
            Textas.TextString = LayoutStr(1128) & MySys.DimTextReplace(pData.HoopHeadLength)
        End If

        CircleP2(0) = DivideP2(0) + 0.2
        CircleP2(1) = DivideP2(1) - 4
        Textas.InsertPt = CircleP2.Clone
        Textas.Height = 3 * 1
        Textas.TextStyle = LayoutStr(1138)
        List.Texts.Add(Textas)

        ' Sin and Cos of Atan(1) place this leader's start at 45° below-right on the circle. From
        ' there it runs 5 units down-right, then 4 units right.
        CircleP1(0) = Center(0) + PileNetR * sk * System.Math.Sin(System.Math.Atan(1))
        CircleP1(1) = Center(1) - PileNetR * sk * System.Math.Cos(System.Math.Atan(1))
        DivideP1(0) = CircleP1(0) + 5
        DivideP1(1) = CircleP1(1) - 5
        DivideP2(0) = DivideP1(0) + 4
        DivideP2(1) = DivideP1(1)
        Dim LTB As Bar.Data
        LTB = New Bar.Data(MySys.SetBar)
        LTB.Diameter = pData.HoopDiameter
        LTB.Index = pData.HoopBarIndex
        Dim IndexTxt As Block.IndexAtLine
        ' With the in-circle style, the horizontal run is widened to three text heights and an
        ' IndexInCircle is stored in the IndexAtLine variable. AutoTextLength is set only for the
        ' plain style.
        If MySys.SetBar.IndexStyle = BarIndexStyle.园圈 Then
            DivideP2(0) = DivideP1(0) + 3 * MySys.SetDWG.DimTextH
            IndexTxt = New Block.IndexInCircle(CircleP1, DivideP1, DivideP2)
        Else
            IndexTxt = New Block.IndexAtLine(CircleP1, DivideP1, DivideP2)
            IndexTxt.AutoTextLength = True
        End If
        IndexTxt.BarDiameter = LTB.Diameter
        IndexTxt.TopTextString = LTB.Index
        IndexTxt.AddTextLine = True
        IndexTxt.TextHeight = MySys.SetDWG.DimTextH
        IndexTxt.FaiHeight = MySys.SetDWG.FaiHeight
        IndexTxt.AddList(List)
    End Sub
    ''' <summary>
    ''' Returns hoop Y positions as negative offsets. The first is HoopToPileTop − HeadIn. Each next
    ''' one is HoopSpace lower, and positions are kept while they stay above −(MainBarLength −
    ''' HeadIn − MainBarLowDY − 0.2). For example, an offset of 0.05, spacing 0.2 and a limit of 9.7
    ''' give −0.05, −0.25, …, −9.65, which is 49 values.
    ''' </summary>
    Public Shared Function GetHoopSpreadYi(ByVal Data As DataIO.DataPile) As Double()
        Dim uBounds1 As Int32, hsY1 As Double()
        Dim i As Integer = 0, Ytemp As Double
        Dim MainBarXianGaoBarLen As Double
        MainBarXianGaoBarLen = Data.MainBarLength - Data.HeadIn - Data.MainBarLowDY - 0.2
        hsY1 = New Double(100) {}
        Ytemp = Data.HoopToPileTop - Data.HeadIn
        hsY1(i) = -Ytemp : i += 1
        ' A HoopSpace of zero or less skips the loop, so the result holds only the first position.
        Do While Data.HoopSpace > 0 AndAlso (hsY1(i - 1) - Data.HoopSpace > -MainBarXianGaoBarLen)
            ' The buffer starts with 101 slots and grows by 100 whenever i passes its upper bound.
            If i > UBound(hsY1) Then ReDim Preserve hsY1(UBound(hsY1) + 100)
            hsY1(i) = hsY1(i - 1) - Data.HoopSpace
            i += 1
        Loop
        uBounds1 = i - 1
        ' Trims the buffer so the array length equals the number of positions found.
        ReDim Preserve hsY1(uBounds1)
        Return hsY1
    End Function
    ''' <summary>
    ''' Returns the hoop count as the number of positions from GetHoopSpreadYi, which is always at
    ''' least 1.
    ''' </summary>
    Public Shared Function GetHoopNum(ByVal Data As DataIO.DataPile) As Integer
        Dim hsY As Double() = GetHoopSpreadYi(Data)
        Return UBound(hsY) + 1
    End Function
    ''' <summary>
    ''' Adds the last (negative) hoop position to MainBarLength − HeadIn − MainBarToPileTop. For
    ''' example, 9.85 + (−9.65) gives 0.2.
    ''' </summary>
    Public Shared Function GetLastHoopSpace(ByVal Data As DataIO.DataPile) As Double
        Dim MainBarXianGaoBarLen As Double
        MainBarXianGaoBarLen = Data.MainBarLength - Data.HeadIn - Data.MainBarToPileTop

        Dim hsY As Double() = GetHoopSpreadYi(Data)
        Return MainBarXianGaoBarLen + hsY(UBound(hsY))
    End Function
End Class
