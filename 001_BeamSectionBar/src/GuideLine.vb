Imports System.Math

''' <summary>
''' Builds the leader lines and bar-label blocks for every reinforcement group of a box-girder
''' cross-section and appends them to a caller-supplied Entity.List. Dot-bar geometry and the
''' free-space point lists used to slide labels between dots come from the BarDonut. The line bars
''' and hoops the leaders point at come from the BarZLine. GetGuide is the only entry point. Its
''' call order matters: the web hoop routines store the Y of their leaders in LeftWebHoopGuideLineY
''' and RightWebHoopGuideLineY, and the deck routines read those properties afterwards.
''' </summary>
Public Class GuideLine
    ''' <summary>
    ''' Supplies the free-space point lists (AllSpace, ArmSpace, WebSpace, DeckSpaces,
    ''' CharmferSpace) that each label position is snapped into, so text lands between dots rather
    ''' than on them.
    ''' </summary>
    Private xBars As BarDonut
    ''' <summary>
    ''' Supplies the line bars and hoops whose DetailLine each leader arrow is drawn to.
    ''' </summary>
    Private zBars As BarZLine

    ''' <summary>
    ''' Bar set of the BarDonut, read for the spread spacing and outer diameter of dot bars when
    ''' offsets are sized from neighbouring bars.
    ''' </summary>
    Private barsDOUT As Bar.Bars
    ''' <summary>
    ''' Section level passed to deck lookups, so deck thicknesses match the cut being drawn.
    ''' </summary>
    Private midHoopLevel As Double
    ''' <summary>
    ''' Highest index of the web hoop arrays. Webs run 0..hoopsCount, and chamfer bars are labelled
    ''' for boxes 0..hoopsCount-1.
    ''' </summary>
    Private hoopsCount As Integer
    Private InLine As BeamData.InLine
    Private OutLine As BeamData.OutLine
    Private beamDatas As BeamData.Datas
    Private sysDatas As SystemData.Datas

    Public Property MsgSTR As String
    Private guideTextSite As Block.TextSite

    ''' <summary>
    ''' Caches references taken from XBar once. Reassigning those members on XBar after construction
    ''' does not update this instance.
    ''' </summary>
    Sub New(XBar As BarDonut, ZBar As BarZLine)
        xBars = XBar
        zBars = ZBar
        Me.barsDOUT = XBar.柱筋
        Me.beamDatas = XBar.正面.Datas
        Me.sysDatas = Me.beamDatas.MySys
        Me.hoopsCount = XBar.筋数
        Me.midHoopLevel = XBar.宽
        Me.InLine = XBar.箍筋内框
        Me.OutLine = XBar.外包柱框
    End Sub
#Region "轴网数据"
    ''' <summary>
    ''' Entry point. The order is: top bars, the arm underside bars (recording whether each side has
    ''' one), chamfered arm bars, bottom bars, per-box chamfer bars, web hoops, then the armpit deck
    ''' bars. AddWebHoops must run before AddBoxLeftDeck and AddBoxRightDeck because those read the
    ''' hoop leader heights it stores. If the order were reversed they would read 0 or a stale
    ''' value.
    ''' </summary>
    Sub GetGuide(List As Entity.List)
        ' System switch 520 reading True suppresses every label this class draws.
        If sysDatas.GetSystemValue(520) = True Then Exit Sub
        With Me
            Call Me.AddZBAR0(List)
            Call Me.AddZbarTopRight(List)
            Call Me.AddZbarTopLeft(List)
            Dim i As Integer
            ' Stays True unless a left arm underside bar with a DetailLine exists. AddBoxLeftDeck
            ' uses it to choose whether to append the suffix from system value 567 to its label.
            Dim leftsideFlag = True '没有左托圆管

            ' The flag records whether the bar exists, not whether its label was drawn.
            ' AddLeftArmFBar can still exit on its own switch 532 after the flag has gone False.
            If zBars.TopDeck.LeftArmLowZBar IsNot Nothing Then
                If zBars.TopDeck.LeftArmLowZBar.DetailLine IsNot Nothing Then
                    Me.AddLeftArmFBar(List)
                    leftsideFlag = False
                End If
            End If


            ' Drawn whatever the flag says; the routine does its own null checks.
            Call Me.AddLeftLowChrmferedArm(List) '左托带折边
            ' Mirror of leftsideFlag for the right side; it drives the suffix from system value
            ' 569 in AddBoxRightDeck.
            Dim rightsideFlag = True '没有右托圆管
            If zBars.TopDeck.RightArmLowZBar IsNot Nothing Then
                If zBars.TopDeck.RightArmLowZBar.DetailLine IsNot Nothing Then
                    Call Me.AddRightArmFBar(List)
                    rightsideFlag = False
                End If
            End If


            Call Me.AddRightLowChrmferedArm(List)
            Call Me.AddZBARBottomLeft(List)
            Call Me.AddZBARBottomRight(List)
            Call Me.AddZBARBottomMidLine(List)

            ' One call per box index 0..hoopsCount-1. Both callees use On Error Resume Next, so a
            ' missing entry for one box does not stop the loop.
            For i = 0 To hoopsCount - 1
                Call Me.AddLeftCharmferBar(i, List)
                Call Me.AddRightCharmferBar(i, List)
            Next

            ' Sets LeftWebHoopGuideLineY and RightWebHoopGuideLineY, which the two deck calls
            ' below depend on.
            Call Me.AddWebHoops(List)
            Call Me.AddBoxLeftDeck(List, leftsideFlag)
            Call Me.AddBoxRightDeck(List, rightsideFlag)
        End With

    End Sub
    ''' <summary>
    ''' Labels the web hoops, outer family first, then inner. hoopType counts the families present
    ''' and is passed on as i, which picks the leader-height rule. For example, outer only gives 1.
    ''' Outer plus inner gives 1 then 2. Inner only gives 1, so the inner hoops then use the
    ''' mid-height rule. Switch 528 reading False skips all web hoops.
    ''' </summary>
    Private Sub AddWebHoops(List As Entity.List)
        If sysDatas.GetSystemValue(528) = False Then Exit Sub
        Dim Data As Bar.Data
        Dim p As Integer
        Dim DetailLine() As Entity.Line
        Dim hoopType As Integer = 0
        ' Two-element array reused for every hoop: element 0 holds the hoop's left side line and
        ' element 1 its right side line, the pair handed to GuideLines.GetGuides.
        DetailLine = New Entity.Line(1) {}
        Dim webSlope() As Double = BeamData.OutSec.GetOutWebSlope(midHoopLevel, beamDatas.OutSec)
        With zBars.Web
            If .OutWebHoop IsNot Nothing Then
                hoopType += 1
                ' Index 0 is the leftmost web and index hoopsCount the rightmost. Indices
                ' 1..hoopsCount-1 are the interior webs handled in the loop below.
                Data = .OutWebHoop(0).Data
                DetailLine(0) = .OutWebHoop(0).LeftSideLine.Copy
                DetailLine(1) = .OutWebHoop(0).RightSideLine.Copy
                Me.AddLeftWebSideHoop(hoopType, Data, DetailLine, List)
                Data = .OutWebHoop(hoopsCount).Data
                DetailLine(0) = .OutWebHoop(hoopsCount).LeftSideLine.Copy
                DetailLine(1) = .OutWebHoop(hoopsCount).RightSideLine.Copy
                Me.AddRightWebSideHoop(hoopType, Data, DetailLine, List)
                ' With a single box only the two outer webs exist, so no interior loop runs. With
                ' hoopsCount = 3, interior webs 1 and 2 are labelled.
                If hoopsCount > 1 Then
                    For p = 1 To hoopsCount - 1
                        If .OutWebHoop(p) IsNot Nothing Then
                            Data = .OutWebHoop(p).Data
                            DetailLine(0) = .OutWebHoop(p).LeftSideLine.Copy
                            DetailLine(1) = .OutWebHoop(p).RightSideLine.Copy
                            Me.AddMidWebHoop(hoopType, p, Data, DetailLine, List)
                        End If
                    Next
                End If
            End If
            ' Same pattern for the inner hoop family. hoopType is now 2 if outer hoops were
            ' present, so the side routines use their near-bottom height rule.
            If .InWebHoop IsNot Nothing Then
                hoopType += 1
                Data = .InWebHoop(0).Data.Copy
                DetailLine(0) = .InWebHoop(0).LeftSideLine.Copy
                DetailLine(1) = .InWebHoop(0).RightSideLine.Copy
                Me.AddLeftWebSideHoop(hoopType, Data, DetailLine, List)
                Data = .InWebHoop(hoopsCount).Data
                DetailLine(0) = .InWebHoop(hoopsCount).LeftSideLine.Copy
                DetailLine(1) = .InWebHoop(hoopsCount).RightSideLine.Copy
                Me.AddRightWebSideHoop(hoopType, Data, DetailLine, List)
                If hoopsCount > 1 Then
                    For p = 1 To hoopsCount - 1
                        If .InWebHoop(p) IsNot Nothing Then
                            Data = .InWebHoop(p).Data
                            DetailLine(0) = .InWebHoop(p).LeftSideLine.Copy
                            DetailLine(1) = .InWebHoop(p).RightSideLine.Copy
                            Me.AddMidWebHoop(hoopType, p, Data, DetailLine, List)
                        End If
                    Next
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Labels the top slab bar of the first box. The start X is three quarters of the way along the
    ''' box top mid line. For example, with Pt1 at x = 0 and Pt2 at x = 8, InLeft = 8 - 8/4 = 6.
    ''' GetMidPointX then moves it into a gap among the box's drawing-centre points. Exits quietly
    ''' when switch 524 is False or the bar or its DetailLine is missing.
    ''' </summary>
    Private Sub AddZBAR0(List As Entity.List)
        If sysDatas.GetSystemValue(524) = False Then Exit Sub
        If zBars.TopDeck Is Nothing Then Exit Sub
        With zBars.TopDeck
            If .ZBar0 Is Nothing Then Exit Sub
            If .ZBar0.DetailLine Is Nothing Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .ZBar0.DetailLine
            Data = .ZBar0.Data.Copy

            ' Half the outer diameter divided by 1000, plus the net cover. For example, a diameter
            ' of 20 with a cover of 0.03 gives 0.01 + 0.03 = 0.04. The same formula sizes the
            ' offset in most routines below.
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            Dim topMidLine = InLine.BoxTopMidLine(0)
            Dim InLeft = topMidLine.Pt2(0) - (topMidLine.Pt2(0) - topMidLine.Pt1(0)) / 4
            Dim Guidespace = xBars.TopDeckTopSpace.InBoxSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, InLeft)
            ' GuideX is a near-zero offset; across the routines only its sign varies.
            GuideX = 0.000001
            ' Two text heights scaled by ScaleK, plus Spread. With DimTextH = 3, ScaleK = 100 and
            ' Spread = 0.04 this gives 0.06 + 0.04 = 0.10. The rectangle-ID style drops one text
            ' height, giving 0.07.
            GuideY = 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
            If sysDatas.SetBar.RectangleXBarID = True Then
                GuideY = +sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
            End If
            ' The shared helper draws the leader to DetailLine from the computed X with the GuideX
            ' and GuideY offsets and appends it to List.
            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels the top bar held in LeftArmTopZBar. It starts at the middle of the left arm, measured
    ''' from the section's left edge at x = -LeftL. When no left-arm free space exists, the first
    ''' inner web's points are used for snapping instead.
    ''' </summary>
    Private Sub AddZbarTopRight(List As Entity.List)
        If sysDatas.GetSystemValue(524) = False Then Exit Sub
        With zBars.TopDeck
            If .LeftArmTopZBar IsNot Nothing Then
                If .LeftArmTopZBar.DetailLine IsNot Nothing Then
                    Dim DetailLine As Entity.Pline
                    Dim Data As Bar.Data


                    DetailLine = .LeftArmTopZBar.DetailLine
                    Data = .LeftArmTopZBar.Data
                    Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
                    Dim GuideX As Double
                    Dim PtX As Double
                    Dim GuideY As Double
                    ' For example, LeftL = 3 and LeftArmLength = 2 give PtX = -3 + 1 = -2.
                    PtX = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftArmLength / 2
                    Dim Guidespace As System.Collections.Generic.List(Of Entity.Point)
                    If xBars.TopDeckTopSpace.LeftArmSpace Is Nothing Then
                        Guidespace = xBars.TopDeckTopSpace.InWebSpace(0).DrawingCenter
                    Else
                        Guidespace = xBars.TopDeckTopSpace.LeftArmSpace(0).DrawingCenter
                    End If
                    PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
                    GuideX = 0.000001
                    GuideY = 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
                    If sysDatas.SetBar.RectangleXBarID = True Then
                        GuideY = +sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
                    End If
                    Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Labels the top bar held in RightArmTopZBar: the mirror of the previous routine, with the
    ''' start at RightL - RightArmLength/2 and a negative GuideX. It falls back to the first box's
    ''' free space when there is no right-arm space.
    ''' </summary>
    Private Sub AddZbarTopLeft(List As Entity.List)
        If sysDatas.GetSystemValue(524) = False Then Exit Sub
        With zBars.TopDeck
            If .RightArmTopZBar IsNot Nothing Then
                If .RightArmTopZBar.DetailLine IsNot Nothing Then
                    Dim DetailLine As Entity.Pline
                    Dim Data As Bar.Data


                    If .RightArmTopZBar Is Nothing Then Exit Sub
                    DetailLine = .RightArmTopZBar.DetailLine
                    Data = .RightArmTopZBar.Data
                    Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
                    Dim GuideX As Double
                    Dim PtX As Double
                    Dim GuideY As Double
                    PtX = OutLine.OutSec.RightL - OutLine.OutSec.RightArmLength / 2
                    Dim Guidespace As System.Collections.Generic.List(Of Entity.Point)
                    If xBars.TopDeckTopSpace.RightArmSpace Is Nothing Then
                        Guidespace = xBars.TopDeckTopSpace.InBoxSpace(0).DrawingCenter
                    Else
                        Guidespace = xBars.TopDeckTopSpace.RightArmSpace(0).DrawingCenter
                    End If
                    PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
                    GuideX = -0.000001
                    GuideY = 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
                    If sysDatas.SetBar.RectangleXBarID = True Then
                        GuideY = +sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
                    End If
                    Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Labels the underside bar of the left arm, placed below it through a negative GuideY. Only
    ''' called from GetGuide when the bar and its DetailLine exist; switch 532 can still suppress
    ''' it.
    ''' </summary>
    Private Sub AddLeftArmFBar(List As Entity.List)
        If sysDatas.GetSystemValue(532) = False Then Exit Sub
        With zBars.TopDeck
            If .LeftArmLowZBar Is Nothing Then Exit Sub
            If .LeftArmLowZBar.DetailLine Is Nothing Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .LeftArmLowZBar.DetailLine
            Data = .LeftArmLowZBar.Data.Copy

            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            ' Uses the middle of the D2 segment only when D2 is non-zero and D1 exceeds it by more
            ' than 0.01. Otherwise it uses the middle of the whole arm. For example, LeftL = 3, D1
            ' = 2 and D2 = 1 give -3 + 0.5 = -2.5. With D2 = 0, LeftArmLength/2 is used instead.
            If OutLine.OutSec.LeftD2 > 0.001 And OutLine.OutSec.LeftD1 - OutLine.OutSec.LeftD2 > 0.01 Then
                PtX = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftD2 / 2
            Else
                PtX = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftArmLength / 2
            End If

            Dim Guidespace = xBars.TopDeckLowSpace.LeftArmSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = -0.000001
            ' For example, ScaleK = 100 and Spread = 0.04 give -0.07 - 0.04 = -0.11. The _That
            ' index style gives -0.04 - 0.04 = -0.08.
            GuideY = -7 / sysDatas.ScaleK - Spread
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuideY = -4 / sysDatas.ScaleK - Spread
            End If

            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels the chamfered underside bar of the left arm, appending the suffix from system value
    ''' 598 to the index. Only the local Copy of Data is changed, so the bar's own Data is left
    ''' alone.
    ''' </summary>
    Private Sub AddLeftLowChrmferedArm(List As Entity.List)
        If sysDatas.GetSystemValue(540) = False Then Exit Sub
        With zBars.TopDeck
            If .LeftLowCharmferArmBar Is Nothing Then Exit Sub
            If .LeftLowCharmferArmBar.DetailLine Is Nothing Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .LeftLowCharmferArmBar.DetailLine
            Data = .LeftLowCharmferArmBar.Data.Copy
            Data.Index &= sysDatas.GetSystemValue(598)
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            ' Simplifies to -LeftL + (D1 + D2)/2, the midpoint between the D2 and D1 positions.
            ' For example, LeftL = 3, D1 = 2 and D2 = 1 give -1.5.
            PtX = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftD1 - (OutLine.OutSec.LeftD1 - OutLine.OutSec.LeftD2) / 2

            Dim Guidespace = xBars.TopDeckLowSpace.LeftArmSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = -0.000001
            GuideY = -7 / sysDatas.ScaleK - Spread
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuideY = -5 / sysDatas.ScaleK - Spread
            End If

            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels the left armpit arc bar with the left arm underside bar's index. The leader runs from
    ''' a point between two web-side dots toward the arc centre returned by OutDonutLine, and the
    ''' arrow sits where that line crosses the arc bar. It returns when LeftR1 is under 0.01, and it
    ''' relies on LeftWebHoopGuideLineY having been set by AddWebHoops.
    ''' </summary>
    Private Sub AddBoxLeftDeck(List As Entity.List, ByVal leftsideFlag As Boolean)
        If sysDatas.GetSystemValue(560) = False Then Exit Sub
        If OutLine.OutSec.LeftR1 < 0.01 Then Exit Sub

        Dim Data As Bar.Data, DetailLine As Entity.Pline


        Data = zBars.TopDeck.LeftArmLowZBar.Data.Copy
        Dim pt0() As Double
        Dim Sections() As Double
        Dim PtAtLine As Entity.Line
        Dim GuiderPoints() As Double
        Dim GuideBlock As Block.Guide
        Dim x As Integer
        Dim GuiderX As Double
        Dim ptA() As Double
        Dim ptB() As Double
        Dim y0 As Double
        Dim y1 As Double
        Dim midIndex As Integer
        ' Set by AddLeftWebSideHoop. If that routine returned early, this is still its default of
        ' 0.
        Dim hoopY As Double = LeftWebHoopGuideLineY
        ptA = Nothing
        ptB = Nothing
        With xBars.WebDonuts
            ' Takes the first adjacent pair of left web-side dots whose Y values both lie below
            ' the hoop leader height; their midpoint anchors the deck leader.
            For x = 1 To .LeftWebSideDonut.Count - 1
                y0 = .LeftWebSideDonut(x - 1).Pt(1)
                y1 = .LeftWebSideDonut(x).Pt(1)
                If hoopY > y0 And hoopY > y1 Then
                    ptA = .LeftWebSideDonut(x - 1).Pt
                    ptB = .LeftWebSideDonut(x).Pt
                    Exit For
                End If
            Next
            GuiderPoints = New Double(2) {}
            ' Fallback when no such pair exists: the middle pair. CInt rounds half to even, so a
            ' count of 5 gives index 2 (pair 1,2) and a count of 7 gives index 4 (pair 3,4).
            If ptA Is Nothing Then
                midIndex = CInt(.LeftWebSideDonut.Count / 2)
                ptA = .LeftWebSideDonut(midIndex - 1).Pt
                ptB = .LeftWebSideDonut(midIndex).Pt
            End If
        End With
        GuiderPoints(0) = (ptA(0) + ptB(0)) / 2
        GuiderPoints(1) = (ptA(1) + ptB(1)) / 2

        Dim zbLine As New OutDonutLine(OutLine, barsDOUT)
        Sections = zbLine.GetLeftTopArcCenter
        ' Sum of half diameters (each divided by 1000) of this bar and the right arm's first low
        ' dot bar. It is the first distance handed to PointAtLine.
        Dim Spread = Data.OutDiameter / 2000 + barsDOUT.XBar.RArmLowXBar(0).OutDiameter / 2000
        Dim Spread_2 = sysDatas.SetBar.BeamNetCover + Data.OutDiameter / 2000

        PtAtLine = New Entity.Line
        PtAtLine.Pt1 = GuiderPoints.Clone
        PtAtLine.Pt2 = Sections.Clone

        Dim PtAtLine2 As New Entity.Line
        ' Both ends of the inclined leader segment come from Maths.Geometry.PointAtLine, driven
        ' toward the arc centre. The second call adds cover, half the diameter and 5/ScaleK, or
        ' 7.5/ScaleK for the _This index style.
        PtAtLine2.Pt1 = Maths.Geometry.PointAtLine(Spread, GuiderPoints, Sections)
        PtAtLine2.Pt2 = Maths.Geometry.PointAtLine(Spread_2 + 5 / sysDatas.ScaleK, PtAtLine2.Pt1, Sections)
        If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
            PtAtLine2.Pt2 = Maths.Geometry.PointAtLine(Spread_2 + 7.5 / sysDatas.ScaleK, PtAtLine2.Pt1, Sections)
        End If
        DetailLine = zBars.TopDeck.LeftArmpitArcBar.DetailLine
        ' PtAtLine is extended by 5 at both ends before the intersection, so the line still
        ' reaches the arc bar when the arc lies beyond the segment between the anchor and the arc
        ' centre.
        pt0 = Entity.Cross.GetIntersection(PtAtLine.Extend(5, 5), DetailLine)
        Dim aPtAtLine2 As New Entity.Line
        ' Length of the horizontal text line. With DimTextH = 3 and ScaleK = 100 both formulas
        ' give 0.045. With DimTextH = 2.5 they give 0.04 and 0.0375.
        GuiderX = (1.5 + sysDatas.SetDWG.DimTextH) / sysDatas.ScaleK
        If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
            GuiderX = 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        End If
        aPtAtLine2.Pt1 = PtAtLine2.Pt2.Clone
        ' The text line runs leftwards from the end of the inclined segment.
        aPtAtLine2.Pt2(0) = PtAtLine2.Pt2(0) - GuiderX
        aPtAtLine2.Pt2(1) = PtAtLine2.Pt2(1)
        GuideBlock = New Block.Guide(sysDatas.SetBar, aPtAtLine2)
        GuideBlock.BasePt = pt0
        GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
        ' When a left arm underside bar also exists (flag False), the suffix from system value 567
        ' is appended to the label.
        If leftsideFlag = True Then
            GuideBlock.BarIndex = Data.Index
        Else
            GuideBlock.BarIndex = Data.Index & sysDatas.GetSystemValue(567)
        End If
        GuideBlock.AddTextLine = True
        GuideBlock.TextLineSite = Block.TextSite.MidSite
        GuideBlock.AddIndexArrow = True
        GuideBlock.AddList(List, Nothing, sysDatas)
    End Sub
    ''' <summary>
    ''' Mirror of AddBoxLeftDeck for the right armpit arc bar. It uses the right web-side dots,
    ''' RightWebHoopGuideLineY, the right top arc centre and a text line running rightwards. The
    ''' suffix comes from system value 569.
    ''' </summary>
    Private Sub AddBoxRightDeck(List As Entity.List, ByVal rightsideFlag As Boolean)
        If sysDatas.GetSystemValue(564) = False Then Exit Sub
        If OutLine.OutSec.RightR1 < 0.01 Then Exit Sub

        Dim Data As Bar.Data, DetailLine As Entity.Pline


        Data = zBars.TopDeck.RightArmLowZBar.Data.Copy
        Dim pt0() As Double
        Dim Sections() As Double
        Dim PtAtLine As Entity.Line
        Dim GuiderPoints() As Double
        Dim GuideBlock As Block.Guide
        Dim x As Integer
        Dim GuiderX As Double
        Dim ptA() As Double
        Dim ptB() As Double
        Dim y0 As Double
        Dim y1 As Double
        Dim midIndex As Integer
        Dim hoopY As Double = RightWebHoopGuideLineY
        ptA = Nothing
        ptB = Nothing
        With xBars.WebDonuts
            For x = 1 To .RightWebSideDonut.Count - 1
                y0 = .RightWebSideDonut(x - 1).Pt(1)
                y1 = .RightWebSideDonut(x).Pt(1)
                ' Same selection rule as the left side: the first adjacent pair of dots both lying
                ' below the right hoop leader height.
                If hoopY > y0 And hoopY > y1 Then
                    ptA = .RightWebSideDonut(x - 1).Pt
                    ptB = .RightWebSideDonut(x).Pt
                    Exit For
                End If
            Next
            GuiderPoints = New Double(2) {}
            If ptA Is Nothing Then
                ' Middle-pair fallback; CInt rounds half to even here too.
                midIndex = CInt(.RightWebSideDonut.Count / 2)
                ptA = .RightWebSideDonut(midIndex - 1).Pt
                ptB = .RightWebSideDonut(midIndex).Pt
            End If
        End With
        GuiderPoints(0) = (ptA(0) + ptB(0)) / 2
        GuiderPoints(1) = (ptA(1) + ptB(1)) / 2

        Dim zbLine As New OutDonutLine(OutLine, barsDOUT)
        Sections = zbLine.GetRightTopArcCenter
        Dim Spread = Data.OutDiameter / 2000 + barsDOUT.XBar.RArmLowXBar(0).OutDiameter / 2000
        Dim Spread_2 = sysDatas.SetBar.BeamNetCover + Data.OutDiameter / 2000

        PtAtLine = New Entity.Line
        PtAtLine.Pt1 = GuiderPoints.Clone
        PtAtLine.Pt2 = Sections.Clone

        Dim PtAtLine2 As New Entity.Line
        PtAtLine2.Pt1 = Maths.Geometry.PointAtLine(Spread, GuiderPoints, Sections)
        PtAtLine2.Pt2 = Maths.Geometry.PointAtLine(Spread_2 + 5 / sysDatas.ScaleK, PtAtLine2.Pt1, Sections)
        If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
            PtAtLine2.Pt2 = Maths.Geometry.PointAtLine(Spread_2 + 7.5 / sysDatas.ScaleK, PtAtLine2.Pt1, Sections)
        End If
        DetailLine = zBars.TopDeck.RightArmpitArcBar.DetailLine
        ' Extended by 5 at both ends so the intersection with the arc bar is found even beyond the
        ' anchor-to-centre segment.
        pt0 = Entity.Cross.GetIntersection(PtAtLine.Extend(5, 5), DetailLine)
        Dim aPtAtLine2 As New Entity.Line
        GuiderX = (1.5 + sysDatas.SetDWG.DimTextH) / sysDatas.ScaleK
        If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
            GuiderX = 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        End If
        aPtAtLine2.Pt1 = PtAtLine2.Pt2.Clone
        aPtAtLine2.Pt2(0) = PtAtLine2.Pt2(0) + GuiderX
        aPtAtLine2.Pt2(1) = PtAtLine2.Pt2(1)
        GuideBlock = New Block.Guide(sysDatas.SetBar, aPtAtLine2)
        GuideBlock.BasePt = pt0
        GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
        If rightsideFlag = True Then
            GuideBlock.BarIndex = Data.Index
        Else
            GuideBlock.BarIndex = Data.Index & sysDatas.GetSystemValue(569)
        End If
        GuideBlock.AddTextLine = True
        GuideBlock.TextLineSite = Block.TextSite.MidSite
        GuideBlock.AddIndexArrow = True
        GuideBlock.AddList(List, Nothing, sysDatas)
    End Sub
    ''' <summary>
    ''' Mirror of AddLeftArmFBar for the right arm underside bar. The start is RightL - RightD2/2
    ''' when a distinct D2 segment exists, otherwise the middle of the arm. The _That style uses
    ''' -5/ScaleK rather than -4/ScaleK.
    ''' </summary>
    Private Sub AddRightArmFBar(List As Entity.List)
        If sysDatas.GetSystemValue(588) = False Then Exit Sub
        With zBars.TopDeck
            If .RightArmLowZBar Is Nothing Then Exit Sub
            If .RightArmLowZBar.DetailLine Is Nothing Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .RightArmLowZBar.DetailLine
            Data = .RightArmLowZBar.Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            If OutLine.OutSec.RightD2 > 0.001 And OutLine.OutSec.RightD1 - OutLine.OutSec.RightD2 > 0.01 Then
                PtX = OutLine.OutSec.RightL - OutLine.OutSec.RightD2 / 2
            Else
                PtX = OutLine.OutSec.RightL - OutLine.OutSec.RightArmLength / 2
            End If

            Dim Guidespace = xBars.TopDeckLowSpace.RightArmSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = 0.000001
            GuideY = -7 / sysDatas.ScaleK - Spread
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuideY = -5 / sysDatas.ScaleK - Spread
            End If
            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Mirror of the left chamfered arm routine. Note that it is skipped when switch 544 reads
    ''' True. The index suffix comes from system value 600.
    ''' </summary>
    Private Sub AddRightLowChrmferedArm(List As Entity.List)
        If sysDatas.GetSystemValue(544) = True Then Exit Sub
        With zBars.TopDeck
            If .RightLowCharmferArmBar Is Nothing Then Exit Sub
            If .RightLowCharmferArmBar.DetailLine Is Nothing Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .RightLowCharmferArmBar.DetailLine
            Data = .RightLowCharmferArmBar.Data.Copy
            Data.Index &= sysDatas.GetSystemValue(600)
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            ' Simplifies to RightL - (D1 + D2)/2. For example, RightL = 3, D1 = 2 and D2 = 1 give
            ' 1.5.
            PtX = OutLine.OutSec.RightL - OutLine.OutSec.RightD1 + (OutLine.OutSec.RightD1 - OutLine.OutSec.RightD2) / 2

            Dim Guidespace = xBars.TopDeckLowSpace.RightArmSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = +0.000001
            GuideY = -7 / sysDatas.ScaleK - Spread
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuideY = -5 / sysDatas.ScaleK - Spread
            End If

            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels AllBarZBar.ZBar1. The start is 3/ScaleK left of the first box's top mid line
    ''' midpoint, snapped among that box's InBoxDonut points. The leader rises by the top deck
    ''' thickness at midHoopLevel plus two text heights, less Spread. It is skipped when switch 548
    ''' reads True.
    ''' </summary>
    Private Sub AddZBARBottomLeft(List As Entity.List)
        If sysDatas.GetSystemValue(548) = True Then Exit Sub
        With zBars.TopDeck
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .ZBar1.DetailLine
            Data = .ZBar1.Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            Dim topMidLine = InLine.BoxTopMidLine(0)
            PtX = (topMidLine.Pt1(0) + topMidLine.Pt2(0)) / 2 - 3 / sysDatas.ScaleK
            Dim Guidespace = xBars.TopDeckLowSpace.InBoxDonut(0)
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            Dim Deck As DataIO.DeckSecData = beamDatas.TopDeck.GetMidDeck(midHoopLevel)
            GuideX = -0.000001
            ' For example, Deck.H = 0.25, DimTextH = 3, ScaleK = 100 and Spread = 0.04 give 0.25 +
            ' 0.06 - 0.04 = 0.27.
            GuideY = Deck.H + 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK - Spread
            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels LowBarZBar.ZBar1 below the bottom slab. It exits on switch 552 or when the bar, its
    ''' DetailLine or its points are missing.
    ''' </summary>
    Private Sub AddZBARBottomRight(List As Entity.List)
        If sysDatas.GetSystemValue(552) = True Then Exit Sub
        With zBars.LowDeck
            If .ZBar1 Is Nothing Then Exit Sub
            If .ZBar1.DetailLine Is Nothing Then Exit Sub
            If .ZBar1.DetailLine.Pts.Count = 0 Then Exit Sub
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .ZBar1.DetailLine
            Data = .ZBar1.Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            Dim lowMidLine = InLine.BoxLowMidLine(UBound(InLine.BoxLowMidLine))
            ' Starts two low-bar spread spacings left of the WebLeftMaxPt2 point at index BoxNum,
            ' then snaps among the last box's chamfer-space dots.
            PtX = xBars.LowDeckLowSpace.BasePt.WebLeftMaxPt2(InLine.BoxNum).Pt(0) - barsDOUT.XBar.LowLowXBar(0).SpreadSpace * 2

            Dim Guidespace = xBars.LowDeckTopSpace.InBoxDonut(UBound(xBars.LowDeckTopSpace.InBoxDonut))
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = -0.000001
            Dim Deck As DataIO.DeckSecData = beamDatas.LowDeck.GetMidDeck(midHoopLevel)
            ' For example, Deck.H = 0.25, DimTextH = 3, ScaleK = 100 and Spread = 0.04 give -0.25
            ' - 0.075 + 0.04 = -0.285 in the _This style, and -0.25 - 0.03 + 0.04 = -0.24
            ' otherwise.
            If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
                GuideY = -Deck.H - 2.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
            Else
                GuideY = -Deck.H - sysDatas.SetDWG.DimTextH / sysDatas.ScaleK + Spread
            End If

            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' Labels LowBarZBar.ZBar0. It starts two low-bar spread spacings right of WebRightMaxPt2(0),
    ''' snaps within the first deck space and drops by 2.5 or 1 text heights plus Spread. It runs
    ''' only when switch 556 reads True.
    ''' </summary>
    Private Sub AddZBARBottomMidLine(List As Entity.List)
        If sysDatas.GetSystemValue(556) = False Then Exit Sub
        With zBars.LowDeck
            Dim DetailLine As Entity.Pline
            Dim Data As Bar.Data


            DetailLine = .ZBar0.DetailLine
            Data = .ZBar0.Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            Dim GuideX As Double
            Dim GuideY As Double
            Dim PtX As Double
            PtX = xBars.LowDeckLowSpace.BasePt.WebRightMaxPt2(0).Pt(0) + barsDOUT.XBar.LowLowXBar(0).SpreadSpace * 2
            Dim Guidespace = xBars.LowDeckLowSpace.DeckSpace(0).DrawingCenter
            PtX = Bar.GetSpread.GetMidPointX(Guidespace, PtX)
            GuideX = 0.000001
            If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
                GuideY = -2.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK - Spread
            Else
                GuideY = -sysDatas.SetDWG.DimTextH / sysDatas.ScaleK - Spread
            End If
            Block.Guide.GuideXBarLine(DetailLine, Data.Index, PtX, GuideX, GuideY, sysDatas.SetBar, List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' For box i this draws two labels: the top-left chamfer bar and then RightChrmferBar(i). Each
    ''' arrow sits at the foot of the perpendicular from the snapped chamfer midpoint to the chamfer
    ''' line offset by Spread. The text is pushed sideways and dropped to a fixed level below the
    ''' box top corner. On Error Resume Next makes any failing statement fall through to the next
    ''' one instead of aborting GetGuide's loop.
    ''' </summary>
    Private Sub AddLeftCharmferBar(i As Integer, List As Entity.List)
        If sysDatas.GetSystemValue(596) = True Then Exit Sub
        On Error Resume Next
        With zBars.TopDeck
            If .LeftChrmferBar(i) Is Nothing OrElse .LeftChrmferBar(i).DetailLine Is Nothing Then Exit Sub
            Dim Guidespace = xBars.TopDeckLowSpace.InBox_CharmferDonut(i)
            Dim Data As Bar.Data
            Dim DetailLine As Entity.Pline

            Dim LeftTopLine As Entity.Pline
            Dim MidPt() As Double = New Double(2) {}
            Dim GuidePt() As Double = New Double(2) {}
            Dim LeftCharmferLine As New Entity.Pline
            Dim scale As Double
            Dim TextLine As Entity.Line = New Entity.Line
            scale = sysDatas.ScaleK
            DetailLine = .LeftChrmferBar(i).DetailLine
            Data = .LeftChrmferBar(i).Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            LeftCharmferLine = InLine.LeftTopCharmferLine(i).ToPline
            ' The small X nudge keeps the midpoint off the exact chamfer centre before it is
            ' snapped among InBox_CharmferDonut(i).
            MidPt(0) = (LeftCharmferLine.Pt1(0) + LeftCharmferLine.Pt2(0)) / 2 + 0.001
            MidPt(1) = (LeftCharmferLine.Pt1(1) + LeftCharmferLine.Pt2(1)) / 2
            MidPt = Method.GetMidPoint(Guidespace, MidPt)
            LeftCharmferLine = Entity.OffSet.OffsetAtLeft(LeftCharmferLine, Spread)
            ' k is the slope of the offset chamfer line. Adding 0.000001 in the perpendicular
            ' slope avoids division by zero for a horizontal line: k = 0 gives a slope of
            ' -1000000.
            Dim k As Double = Math.Tan(LeftCharmferLine.StartAngle)
            Dim GuiderPoint As Double() = Entity.Cross.GetIntersection(LeftCharmferLine.Pt1, k, MidPt, -1 / (k + 0.000001))
            ' MaxY is how far the arrow point sits above the level 3/ScaleK plus one text height
            ' below the box top-left corner. The text point is dropped by MaxY onto that level and
            ' moved right by the larger of 2·text·|k| and MaxY. For example, with the corner at y
            ' = 0, ScaleK = 100, DimTextH = 3, an arrow at y = -0.02 and k = 1: MaxY = 0.04, the
            ' shift is max(0.06, 0.04) = 0.06, and the text point is at (x + 0.06, -0.06).
            Dim MaxY = GuiderPoint(1) - (InLine.BoxTopLeftCorner(i).Pt(1) - 3 / sysDatas.ScaleK - sysDatas.SetDWG.DimTextH / sysDatas.ScaleK)
            GuidePt(0) = GuiderPoint(0) + Math.Max(2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK * Math.Abs(k), MaxY)
            GuidePt(1) = GuiderPoint(1) - MaxY
            Dim GuiderX As Double = (1.5 + sysDatas.SetDWG.DimTextH) / scale
            If Data.BarSet.IndexStyle = SystemData.BarIndexStyle._This Then
                GuiderX = 1.5 * sysDatas.SetDWG.DimTextH / scale
            End If

            ' Clone stops the text line sharing GuidePt, which is rewritten for the second bar
            ' below.
            TextLine.Pt1 = GuidePt.Clone
            TextLine.Pt2(0) = GuidePt(0) + GuiderX
            TextLine.Pt2(1) = GuidePt(1)
            Dim GuideBlock As Block.Guide = New Block.Guide(sysDatas.SetBar, TextLine)
            GuideBlock.BasePt = GuiderPoint
            GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
            GuideBlock.BarIndex = Data.Index
            GuideBlock.AddTextLine = True
            GuideBlock.TextLineSite = Block.TextSite.MidSite
            GuideBlock.AddIndexArrow = True
            GuideBlock.AddList(List, Nothing, sysDatas)

            ' Second label: the box's right chamfer bar. It is measured from the right top chamfer
            ' line with a leftward nudge, the opposite offset side and a leftward shift, reusing
            ' Spread and GuiderX from the first bar.
            DetailLine = .RightChrmferBar(i).DetailLine
            Data = .RightChrmferBar(i).Data.Copy
            LeftTopLine = InLine.RightTopCharmferLine(i).ToPline
            MidPt(0) = (LeftTopLine.Pt1(0) + LeftTopLine.Pt2(0)) / 2 - 0.01
            MidPt(1) = (LeftTopLine.Pt1(1) + LeftTopLine.Pt2(1)) / 2
            MidPt = Method.GetMidPoint(Guidespace, MidPt)
            LeftTopLine = Entity.OffSet.OffsetAtRight(LeftTopLine, Spread)
            k = Math.Tan(LeftTopLine.StartAngle)
            GuiderPoint = Entity.Cross.GetIntersection(LeftTopLine.Pt1, k, MidPt, -1 / (k + 0.000001))
            MaxY = GuiderPoint(1) - (InLine.BoxTopRightCorner(i).Pt(1) - 3 / sysDatas.ScaleK - sysDatas.SetDWG.DimTextH / sysDatas.ScaleK)
            GuidePt(0) = GuiderPoint(0) - Math.Max(2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK * Math.Abs(k), MaxY)
            GuidePt(1) = GuiderPoint(1) - MaxY
            ' The text line now ends at GuidePt and extends left from it.
            TextLine.Pt1(0) = GuidePt(0) - GuiderX
            TextLine.Pt1(1) = GuidePt(1)
            TextLine.Pt2 = GuidePt.Clone
            GuideBlock = New Block.Guide(sysDatas.SetBar, TextLine)
            GuideBlock.BasePt = GuiderPoint
            GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
            GuideBlock.BarIndex = Data.Index
            GuideBlock.AddTextLine = True
            GuideBlock.TextLineSite = Block.TextSite.MidSite
            GuideBlock.AddIndexArrow = True
            GuideBlock.AddList(List, Nothing, sysDatas)
        End With
    End Sub
    ''' <summary>
    ''' For box i this labels both bottom chamfer bars of LowBarZBar. The free-space list is the
    ''' deck space plus the chamfer end points and the dots along that chamfer, so the snapped
    ''' midpoint stays between them. The text offset uses the chamfer slope clamped to at least 1.
    ''' On Error Resume Next lets a failing statement fall through.
    ''' </summary>
    Private Sub AddRightCharmferBar(i As Integer, List As Entity.List)
        If sysDatas.GetSystemValue(616) = True Then Exit Sub
        On Error Resume Next
        With zBars.LowDeck
            If .LeftChrmferBar(i) Is Nothing Then Exit Sub
            Dim textspace = xBars.LowDeckLowSpace.InBoxSpace(0).DrawingCenter
            Dim pLen As Double = sysDatas.ScaleK
            Dim pt As New Entity.Point
            pt.Pt = xBars.LowDeckTopSpace.BasePt.LeftCharmferPt1(i).Pt.Clone
            ' Appends to the list returned by DrawingCenter, in the order end point 1, chamfer
            ' dots, end point 0.
            textspace.Add(pt)
            Dim xDonut = xBars.LowDeckTopSpace.LeftCharmferDonut(i)
            Dim m As Integer
            If xDonut IsNot Nothing Then
                For m = 0 To xDonut.Count - 1
                    If xDonut(m) IsNot Nothing Then
                        textspace.Add(xDonut(m))
                    End If
                Next
            End If
            pt = New Entity.Point
            pt.Pt = xBars.LowDeckTopSpace.BasePt.LeftCharmferPt0(i).Pt.Clone
            textspace.Add(pt)
            Dim GuidePt() As Double = New Double(2) {}
            Dim MidPt() As Double = New Double(2) {}
            Dim textLine As New Entity.Line()
            Dim midLine As Entity.Line
            Dim Data As Bar.Data


            Data = .LeftChrmferBar(i).Data.Copy
            Dim Spread = Data.OutDiameter / 2000 + sysDatas.SetBar.BeamNetCover
            midLine = InLine.LeftLowCharmferLine(i).Copy
            MidPt = midLine.MidPoint
            MidPt = Method.GetMidPoint(textspace, MidPt)
            midLine = Entity.OffSet.OffsetAtRight(midLine, Spread)
            ' The perpendicular through the snapped midpoint meets the offset chamfer at the arrow
            ' point; the 0.000001 guards against a zero slope.
            Dim k As Double = Convert.ToDouble(midLine.Slope)
            Dim GuiderPoint As Double() = Entity.Cross.GetIntersection(midLine.Pt1, k, MidPt, -1 / (k + 0.000001))
            ' Clamping |k| to at least 1 keeps the horizontal shift no larger than the vertical
            ' rise. With DimTextH = 3, ScaleK = 100 and the _That style the rise is 0.06. Here k =
            ' 0.5 is clamped to 1, giving a shift of 0.06, while k = 3 gives 0.02.
            k = Max(Abs(k), 1)

            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuidePt(0) = GuiderPoint(0) + 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK / Math.Abs(k)
                GuidePt(1) = GuiderPoint(1) + 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
            Else
                GuidePt(0) = GuiderPoint(0) + 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK / Math.Abs(k)
                GuidePt(1) = GuiderPoint(1) + 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
            End If

            Dim GuiderX As Double = (1.5 + sysDatas.SetDWG.DimTextH) / pLen
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._This Then
                GuiderX = 1.5 * sysDatas.SetDWG.DimTextH / pLen
            End If

            textLine.Pt1 = GuidePt.Clone
            textLine.Pt2(0) = GuidePt(0) + GuiderX
            textLine.Pt2(1) = GuidePt(1)
            Dim GuideBlock = New Block.Guide(sysDatas.SetBar, textLine)
            GuideBlock.BasePt = GuiderPoint
            GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
            GuideBlock.BarIndex = Data.Index
            GuideBlock.AddTextLine = True
            GuideBlock.TextLineSite = Block.TextSite.MidSite
            GuideBlock.AddIndexArrow = True
            GuideBlock.AddList(List, Nothing, sysDatas)

            ' A fresh free-space list for the right bottom chamfer, built in the order end point
            ' 0, dots, end point 1.
            textspace = New System.Collections.Generic.List(Of Entity.Point)
            pt = New Entity.Point
            pt.Pt = xBars.LowDeckTopSpace.BasePt.RightCharmferPt0(i).Pt.Clone
            textspace.Add(pt)
            Dim UDonut = xBars.LowDeckTopSpace.RightCharmferDonut(i)
            If UDonut IsNot Nothing Then
                For m = 0 To UDonut.Count - 1
                    If UDonut(m) IsNot Nothing Then
                        textspace.Add(UDonut(m))
                    End If
                Next
            End If
            pt = New Entity.Point
            pt.Pt = xBars.LowDeckTopSpace.BasePt.RightCharmferPt1(i).Pt.Clone
            textspace.Add(pt)
            Data = .RightChrmferBar(i).Data
            midLine = InLine.RightLowCharmferLine(i).Copy
            MidPt = midLine.MidPoint
            MidPt = Method.GetMidPoint(textspace, MidPt)
            ' Mirrored on the opposite offset side. Spread is still the left bar's value, and the
            ' text point moves up and to the left.
            midLine = Entity.OffSet.OffsetAtLeft(midLine, Spread)
            k = Convert.ToDouble(midLine.Slope)
            GuiderPoint = Entity.Cross.GetIntersection(midLine.Pt1, Convert.ToDouble(midLine.Slope), MidPt, -1 / (Convert.ToDouble(midLine.Slope) + 0.000001))
            k = Max(Abs(k), 1)
            If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._That Then
                GuidePt(0) = GuiderPoint(0) - 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK / Math.Abs(k)
                GuidePt(1) = GuiderPoint(1) + 2 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
            Else
                GuidePt(0) = GuiderPoint(0) - 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK / Math.Abs(k)
                GuidePt(1) = GuiderPoint(1) + 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
            End If
            textLine.Pt1(0) = GuidePt(0) - GuiderX
            textLine.Pt1(1) = GuidePt(1)
            textLine.Pt2 = GuidePt.Clone
            GuideBlock = New Block.Guide(sysDatas.SetBar, textLine)
            GuideBlock.BasePt = GuiderPoint
            GuideBlock.ArrowType = sysDatas.SetBar.GuideArrow
            GuideBlock.BarIndex = Data.Index
            GuideBlock.AddTextLine = True
            GuideBlock.TextLineSite = Block.TextSite.MidSite
            GuideBlock.AddIndexArrow = True
            GuideBlock.AddList(List, Nothing, sysDatas)
        End With
    End Sub

#End Region
    ''' <summary>
    ''' Y of the left outer web hoop leader, written by AddLeftWebSideHoop and read by
    ''' AddBoxLeftDeck. When both hoop families exist, the inner call overwrites the outer one's
    ''' value.
    ''' </summary>
    Public Property LeftWebHoopGuideLineY As Double
    ''' <summary>
    ''' Draws the leader for the left outermost web's hoop of family i. It picks a height, snaps it
    ''' into a gap among the web's dots, then trims a horizontal line between the offset outer face
    ''' and the inner web face. The line is extended by room for the label before GuideLines builds
    ''' the arrows to both hoop side lines. It returns when switch 620 is False.
    ''' </summary>
    Private Sub AddLeftWebSideHoop(i As Integer, Data As Bar.Data, DetailLine As Entity.Line(), List As Entity.List)
        If sysDatas.GetSystemValue(620) = False Then Return
        Dim msTextAt As Double
        Dim side As Double
        If i = 0 Then
            side = InLine.LowSec.SideDY
        Else
            side = InLine.LowSec.MidDY
        End If

        Dim space = xBars.WebDonuts.WebLeftDonut(0)
        Dim webTopLeft = OutLine.LeftTopCorner
        Dim webLowLeft = OutLine.LeftLowCorner
        Dim hoopY As Double
        ' Family 1 uses mid-height of the outer left side plus two spread spacings. Family 2 sits
        ' one spacing above the bottom slab, at -BeamH + LowSec.H + side.
        If i = 1 Then hoopY = (webTopLeft(1) + webLowLeft(1)) / 2 + 2 * barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        If i = 2 Then hoopY = -InLine.BeamH + InLine.LowSec.H + side + barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        hoopY = Method.GetMidPointY(space, hoopY)
        ' If the snapped height lies within 4/ScaleK of the top corner it is lowered by one
        ' spacing. With ScaleK = 100 the threshold is 0.04, so a hoopY of -0.03 below a corner at
        ' 0 is moved down.
        If (webTopLeft(1) - hoopY) < 4 / sysDatas.ScaleK Then
            hoopY -= barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        End If

        Me.LeftWebHoopGuideLineY = hoopY
        Dim midLine = New Entity.Line
        Dim LeftTopLine = OutLine.GetLeftSidePLine
        ' Offset from the outer side line, growing slowly with the web slope LeftWEBi. With ScaleK
        ' = 100, LeftWEBi = 0 gives 0.025 and LeftWEBi = 1 gives about 0.0268.
        Dim cha = 2.5 * (1 + OutLine.OutSec.LeftWEBi ^ 2) ^ 0.1 / sysDatas.ScaleK
        LeftTopLine = Entity.OffSet.OffsetAtRight(LeftTopLine, cha) '会和公共线重合
        LeftTopLine = LeftTopLine.Opposite
        Dim InLeft = Entity.OffSet.OffsetAtRight(InLine.WebCenterLine(0), InLine.WebSec(0).WebH)
        Dim InLeftPt2 = InLeft.ToPline
        ' Sets the drawing direction of the horizontal line before trimming, which decides which
        ' end the Extend call below lengthens.
        If i <= 2 Then
            midLine.Pt1(0) = -100
            midLine.Pt2(0) = 100
        Else
            midLine.Pt1(0) = 100
            midLine.Pt2(0) = -100
        End If
        midLine.Pt1(1) = hoopY
        midLine.Pt2(1) = hoopY
        midLine = Entity.GetTrim.Trim(midLine, LeftTopLine, InLeftPt2)
        ' Label room: half a text height, plus 0.6 text height per index character for the _This
        ' style, plus 1.5·LeftWEBi text heights, all divided by ScaleK. For example, index length
        ' 2, DimTextH = 3, ScaleK = 100 and LeftWEBi = 0.1 give 0.015 + 0.036 + 0.0045 = 0.0555.
        msTextAt = 0.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._This Then
            msTextAt += Len(Data.Index) * sysDatas.SetDWG.DimTextH * 0.6 / sysDatas.ScaleK
        End If

        msTextAt += OutLine.OutSec.LeftWEBi * 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        midLine = midLine.Extend(msTextAt, 0)
        Dim HoopGuide = New Block.GuideLines(sysDatas.SetBar, Nothing)
        HoopGuide.AddTextLine = False
        HoopGuide.BarIndex = Data.Index
        HoopGuide.ArrowType = sysDatas.SetBar.GuideArrow
        HoopGuide.TextLineSite = Block.TextSite.LeftSite
        HoopGuide.GetGuides(DetailLine, midLine, sysDatas.ScaleK)
        HoopGuide.AddList(List, Nothing, sysDatas)
    End Sub
    ''' <summary>
    ''' Y of the right outer web hoop leader, written by AddRightWebSideHoop and read by
    ''' AddBoxRightDeck.
    ''' </summary>
    Public Property RightWebHoopGuideLineY As Double
    ''' <summary>
    ''' Mirror of AddLeftWebSideHoop for the rightmost web. It snaps among the last WebRightDonut
    ''' list, trims between the inner face of web BoxNum and the offset right side line, and puts
    ''' the label on the right. It returns when switch 628 is True.
    ''' </summary>
    Private Sub AddRightWebSideHoop(i As Integer, Data As Bar.Data, DetailLine As Entity.Line(), List As Entity.List)
        If sysDatas.GetSystemValue(628) = True Then Return
        Dim msTextAt As Double
        Dim side As Double
        If i = hoopsCount Then
            side = InLine.LowSec.SideDY
        Else
            side = InLine.LowSec.MidDY
        End If

        Dim space = xBars.WebDonuts.WebRightDonut(UBound(xBars.WebDonuts.WebRightDonut))
        Dim webTopLeft = OutLine.LeftTopCorner
        Dim webLowLeft = OutLine.LeftLowCorner
        Dim hoopY As Double
        ' The heights follow the same two family rules as the left side, using the left top and
        ' bottom corners and the 4/ScaleK clearance.
        If i = 1 Then hoopY = (webTopLeft(1) + webLowLeft(1)) / 2 + 2 * barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        If i = 2 Then hoopY = -InLine.BeamH + InLine.LowSec.H + side + barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        hoopY = Method.GetMidPointY(space, hoopY)
        If (webTopLeft(1) - hoopY) < 4 / sysDatas.ScaleK Then
            hoopY -= barsDOUT.XBar.OutWebXBar(0).SpreadSpace
        End If

        Me.RightWebHoopGuideLineY = hoopY
        Dim midLine = New Entity.Line
        Dim RightTopLine = OutLine.GetRightSidePLine
        Dim cha = 2.5 * (1 + OutLine.OutSec.LeftWEBi ^ 2) ^ 0.1 / sysDatas.ScaleK
        RightTopLine = Entity.OffSet.OffsetAtRight(RightTopLine, cha) '会和公共线重合
        Dim RightLine = Entity.OffSet.OffsetAtLeft(InLine.WebCenterLine(InLine.BoxNum), InLine.WebSec(hoopsCount).WebH)
        Dim RightPt2 = RightLine.ToPline
        If i <= 2 Then
            midLine.Pt1(0) = 100
            midLine.Pt2(0) = -100
        Else
            midLine.Pt1(0) = -100
            midLine.Pt2(0) = 100
        End If
        midLine.Pt1(1) = hoopY
        midLine.Pt2(1) = hoopY
        ' Trim bounds run from the inner web face to the offset outer face, matching the 100 to
        ' -100 direction chosen above.
        midLine = Entity.GetTrim.Trim(midLine, RightPt2, RightTopLine)
        msTextAt = 0.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._This Then
            msTextAt += Len(Data.Index) * sysDatas.SetDWG.DimTextH * 0.6 / sysDatas.ScaleK
        End If

        ' The same label-room formula as the left side, including the LeftWEBi term.
        msTextAt += OutLine.OutSec.LeftWEBi * 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        Dim HoopGuide = New Block.GuideLines(sysDatas.SetBar, Nothing)
        midLine = midLine.Extend(msTextAt, 0)
        HoopGuide.AddTextLine = False
        HoopGuide.BarIndex = Data.Index
        HoopGuide.ArrowType = sysDatas.SetBar.GuideArrow
        HoopGuide.TextLineSite = Block.TextSite.RightSite
        HoopGuide.GetGuides(DetailLine, midLine, sysDatas.ScaleK)
        HoopGuide.AddList(List, Nothing, sysDatas)
    End Sub

    ''' <summary>
    ''' Draws the hoop leader for interior web boxIndex. The height is snapped among that web's
    ''' right-side dots, and the line is trimmed between faces offset half a web thickness either
    ''' side of the web centre line. It is skipped when switch 632 reads True.
    ''' </summary>
    Private Sub AddMidWebHoop(i As Integer, boxIndex As Integer, Data As Bar.Data, DetailLine As Entity.Line(), List As Entity.List)
        If sysDatas.GetSystemValue(632) = True Then Exit Sub
        Dim msTextAt As Double

        Dim space = xBars.WebDonuts.WebRightDonut(boxIndex)
        Dim webTopLeft() As Double = InLine.BoxTopLeftCorner(boxIndex).Pt.Clone
        Dim webLowLeft() As Double = InLine.BoxLowLeftCorner(boxIndex).Pt.Clone
        Dim hoopY As Double
        If i = 1 Then
            ' Family 1 uses mid-height of box boxIndex plus one spread spacing, snapped into a
            ' gap.
            hoopY = (webTopLeft(1) + webLowLeft(1)) / 2 + barsDOUT.XBar.OutWebXBar(0).SpreadSpace
            hoopY = Method.GetMidPointY(space, hoopY)
        End If
        If i = 2 Then
            ' Family 2 starts half a spacing above the first dot of the web and is snapped. If
            ' that lands within 4.7/ScaleK of the box top corner it is raised by one spacing and
            ' snapped again.
            hoopY = space(0).Pt(1) + barsDOUT.XBar.OutWebXBar(0).SpreadSpace / 2
            hoopY = Method.GetMidPointY(space, hoopY)
            '如果太靠近上面盖板
            If (webTopLeft(1) - hoopY) < 4.7 / sysDatas.ScaleK Then
                hoopY = hoopY + barsDOUT.XBar.OutWebXBar(0).SpreadSpace
                hoopY = Method.GetMidPointY(space, hoopY)
            End If
        End If

        Dim midLine = New Entity.Line
        ' Both faces use WebSec(hoopsCount).WebH halved, so the trimmed line spans one web
        ' thickness centred on the web.
        Dim leftLine = Entity.OffSet.OffsetAtLeft(InLine.WebCenterLine(boxIndex), InLine.WebSec(hoopsCount).WebH / 2)
        Dim rightLine = Entity.OffSet.OffsetAtRight(InLine.WebCenterLine(boxIndex), InLine.WebSec(hoopsCount).WebH / 2)
        If i <= 2 Then
            midLine.Pt1(0) = 100
            midLine.Pt2(0) = -100
        Else
            midLine.Pt1(0) = -100
            midLine.Pt2(0) = 100
        End If
        midLine.Pt1(1) = hoopY
        midLine.Pt2(1) = hoopY
        midLine = Entity.GetTrim.Trim(midLine, leftLine, rightLine)
        ' Label room of 1.5 text heights, plus 0.6 text height per index character for the _This
        ' style. For example, DimTextH = 3, ScaleK = 100 and an index of length 3 give 0.045 +
        ' 0.054 = 0.099.
        msTextAt = 1.5 * sysDatas.SetDWG.DimTextH / sysDatas.ScaleK
        If sysDatas.SetBar.IndexStyle = SystemData.BarIndexStyle._This Then
            msTextAt += Len(Data.Index) * sysDatas.SetDWG.DimTextH * 0.6 / sysDatas.ScaleK
        End If

        midLine = midLine.Extend(msTextAt, 0)
        Dim HoopGuide = New Block.GuideLines(sysDatas.SetBar, Nothing)
        HoopGuide.AddTextLine = False
        HoopGuide.BarIndex = Data.Index
        HoopGuide.ArrowType = sysDatas.SetBar.GuideArrow
        HoopGuide.TextLineSite = Block.TextSite.RightSite
        HoopGuide.GetGuides(DetailLine, midLine, sysDatas.ScaleK)
        HoopGuide.AddList(List, Nothing, sysDatas)
    End Sub

End Class
