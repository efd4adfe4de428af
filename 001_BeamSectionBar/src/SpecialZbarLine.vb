''' <summary>
''' Builds the top bar path for one section. The constructor stores the outline and bar settings
''' that every method reads, and GetTopTopBarLine trims the top line and passes it to one of the two
''' private builders.
''' </summary>
Public Class SampleTopTopZ

    ''' <summary>
    ''' Supplies the top line, the arm lines, the side lines and the OutSec dimensions that set
    ''' every cut position.
    ''' </summary>
    Private OutLine As BeamData.OutLine
    ''' <summary>
    ''' StartHeadToSide is the cover offset from each face, and StartAnchorLength is the anchor
    ''' added to the arm legs. BarSet holds the corner types that pick the bar shape.
    ''' </summary>
    Private Bar As Bar.Data
    Public Sub New(ByVal OutLine As BeamData.OutLine, ByVal Bar As Bar.Data)

        Me.OutLine = OutLine
        Me.Bar = Bar

    End Sub


    ''' <summary>
    ''' The top line is offset inward by the cover and trimmed between two verticals. TopUniteZBar
    ''' True always takes the anchored-arm builder; otherwise the left arm corner type decides the
    ''' shape.
    ''' </summary>
    Public Function GetTopTopBarLine(ByVal TopUniteZBar As Boolean) As Shape.Curve

        Dim ShortTrimLine As Entity.Pline
        Dim LeftTrim As Entity.Line
        Dim RightTrim As Entity.Line


        Dim StartHeadToSide As Double
        Dim LeftDepth0 As Double
        Dim RightDepth0 As Double
        Dim FaceSideBar As Entity.Pline

        '==============================================================================================

        StartHeadToSide = Bar.StartHeadToSide

        ' OffsetAtRight moves the top line into the section by StartHeadToSide, so the bar sits at
        ' cover depth below the top face.
        FaceSideBar = Entity.OffSet.OffsetAtRight(OutLine.TopLine, StartHeadToSide)
        ' Both ends are lengthened by 10 so the offset line still reaches past the trim verticals
        ' before it is cut.
        FaceSideBar = FaceSideBar.Extend(10, 10)

        LeftDepth0 = OutLine.OutSec.LeftD0
        RightDepth0 = OutLine.OutSec.RightD0
        ' The left cut sits at x = -(LeftL + LeftD0) + cover. With LeftL 50, LeftD0 10 and cover 4
        ' that is -56, so the bar stops 4 inside the outer left extent.
        LeftTrim = Entity.Line.GetVLine(-1 * OutLine.OutSec.LeftL - LeftDepth0 + StartHeadToSide)
        ' This is the right-hand counterpart of the left cut: RightL 50, RightD0 10 and cover 4
        ' give x = 56.
        RightTrim = Entity.Line.GetVLine(OutLine.OutSec.RightL + RightDepth0 - StartHeadToSide)


        ' Both builders receive this trimmed line as FaceSideBar, and its first and last points
        ' become the bar's top corners.
        ShortTrimLine = Entity.GetTrim.Trim(FaceSideBar.Extend(10, 10), LeftTrim, RightTrim)
        Dim TopTopBarLine As Shape.Curve = Nothing


        If TopUniteZBar Then
            TopTopBarLine = PrivateTopTopBar(ShortTrimLine, StartHeadToSide)
        Else
            TopTopBarLine = PrivateTopTopBarLine(ShortTrimLine, StartHeadToSide)
        End If

        Return TopTopBarLine

    End Function

    ''' <summary>
    ''' Builds the top bar from the trimmed top line according to the left arm's corner type only.
    ''' The right arm's corner type is not read in this method.
    ''' </summary>
    Private Function PrivateTopTopBarLine(ByVal FaceSideBar As Entity.Pline, ByVal AntiSideDist As Double) As Shape.Curve


        Dim TopTopBarLine As Shape.Curve
        Dim LeftArmStartPt(2) As Double


        Dim RightArmStartPt(2) As Double


        Dim LeftArmend As Entity.Pline
        Dim RightArmend As Entity.Pline

        '===================================================================================================


        TopTopBarLine = Nothing
        ' With NoneCorner the bar is the trimmed top line alone, with no legs.
        If Bar.BarSet.LeftArmCornerType = SystemData.ArmBarCornerType.NoneCorner Then
            TopTopBarLine = Shape.Curve.GetPLinePoint(FaceSideBar)
            Return TopTopBarLine
        End If
        LeftArmend = OutLine.LeftArmLowStartLine

        ' The left leg ends on the left arm's low start line, moved inward by the cover and
        ' extended so it spans the x of the top line's first point.
        LeftArmend = Entity.OffSet.OffsetAtLeft(LeftArmend, AntiSideDist)
        LeftArmend = LeftArmend.Extend(10, 10)

        LeftArmStartPt(0) = FaceSideBar.Pt1(0)

        ' The leg end shares its x with the top line's first point, so the leg drops straight
        ' down. Its y is where the offset arm line passes that x.
        LeftArmStartPt(1) = LeftArmend.GetMidYFromX(FaceSideBar.Pt1(0))


        RightArmend = OutLine.RightArmLowStartLine

        ' The right arm line is offset to the opposite side from the left one, so both leg ends
        ' stay inside the section. It is reversed before its y is read.
        RightArmend = Entity.OffSet.OffsetAtRight(RightArmend, AntiSideDist)
        RightArmend = RightArmend.Extend(10, 10)
        RightArmend = RightArmend.Opposite


        RightArmStartPt(0) = FaceSideBar.Pt2(0)

        RightArmStartPt(1) = RightArmend.GetMidYFromX(FaceSideBar.Pt2(0))

        TopTopBarLine = New Shape.Curve()
        ' For NoneArmBar the points run left leg end, every top line vertex in order, then right
        ' leg end. This gives two straight vertical legs.
        If Bar.BarSet.LeftArmCornerType = SystemData.ArmBarCornerType.NoneArmBar Then
            Dim tX As Integer

            Dim CornerPt As Shape.CornerPt
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = LeftArmStartPt.Clone

            TopTopBarLine.Corner.Add(CornerPt)

            ' When the top line has no points, the bar holds just the two leg ends.
            If FaceSideBar IsNot Nothing AndAlso FaceSideBar.Pts IsNot Nothing Then
                For tX = 0 To FaceSideBar.Pts.Count - 1
                    CornerPt = New Shape.CornerPt
                    ' Each point is an array clone, so later edits to the curve do not change the
                    ' trimmed top line's vertices.
                    CornerPt.Pt = FaceSideBar.Pts(tX).Pt.Clone
                    TopTopBarLine.Corner.Add(CornerPt)

                Next

            End If
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = RightArmStartPt.Clone

            TopTopBarLine.Corner.Add(CornerPt)


        ElseIf Bar.BarSet.LeftArmCornerType = SystemData.ArmBarCornerType.SamllArmBar Then

            ' SamllArmBar reuses the anchored-arm builder, which adds anchor lengths and half-gap
            ' bends.
            TopTopBarLine = PrivateTopTopBar(FaceSideBar, AntiSideDist)
        End If

        Return TopTopBarLine

    End Function

    ''' <summary>
    ''' Builds a bar whose legs run along the arm low start lines, each lengthened by
    ''' StartAnchorLength and joined through the top line vertices. The order is left leg Pt2, left
    ''' leg Pt1, the top line points, right leg Pt1, then right leg Pt2.
    ''' </summary>
    Private Function PrivateTopTopBar(ByVal FaceSideBar As Entity.Pline, ByVal AntiSideDist As Double) As Shape.Curve

        Dim TopTopBar As Shape.Curve
        Dim arm1L0 As Double

        Dim round As Double
        Dim LeftArmTrimline As Entity.Pline
        Dim LeftSide As Entity.Line

        Dim RightSide As Entity.Line

        Dim CornerPt As Shape.CornerPt

        Dim RightArmTrimline As Entity.Pline

        '============================================================================================================
        Dim tX As Integer

        ' Only StartAnchorLength is used here, whereas the SpecialZbarLine helpers take the larger
        ' of the two anchor lengths.
        arm1L0 = Bar.StartAnchorLength


        '左側上筋

        Dim LTrim As New Entity.Line
        LeftSide = OutLine.GetLaseLeftSideLine
        ' The left leg's outer limit is the outline's last left side line, moved inward by the
        ' cover.
        LeftSide = Entity.OffSet.OffsetAtRight(LeftSide, AntiSideDist)

        Dim LeftSideX As Double

        '有左下中線時
        If OutLine.OutSec.LeftD2 > 0.001 And OutLine.OutSec.LeftD1 - OutLine.OutSec.LeftD2 > 0.01 Then
            ' LeftD2 counts only when it is above 0.001 and at least 0.01 below LeftD1. For
            ' example, LeftL 60, LeftD1 20 and LeftD2 8 give -52, while LeftD2 0 gives -60 + 20 =
            ' -40.
            LeftSideX = -1 * OutLine.OutSec.LeftL + OutLine.OutSec.LeftD2
        Else
            LeftSideX = -1 * OutLine.OutSec.LeftL + OutLine.OutSec.LeftD1
        End If

        LTrim = Entity.Line.GetVLine(LeftSideX)
        LeftArmTrimline = OutLine.LeftArmLowStartLine
        ' Moving the arm low start line inward by the cover keeps the leg at cover from the arm
        ' face.
        LeftArmTrimline = Entity.OffSet.OffsetAtLeft(LeftArmTrimline, AntiSideDist)


        ' The leg is cut between the outer side and the inner vertical, then lengthened at one end
        ' by arm1L0 to form the anchor.
        LeftArmTrimline = Entity.GetTrim.Trim(LeftArmTrimline, LeftSide, LTrim)
        LeftArmTrimline = LeftArmTrimline.Extend(0, arm1L0)
        RightSide = OutLine.GetLaseRightSideLine

        RightSide = Entity.OffSet.OffsetAtLeft(RightSide, AntiSideDist)
        Dim RightSideX As Double

        '有右下中線時
        If OutLine.OutSec.RightD2 > 0.001 And OutLine.OutSec.RightD1 - OutLine.OutSec.RightD2 > 0.01 Then
            ' This is the right-hand counterpart of the left test: RightL 60, RightD1 20 and
            ' RightD2 8 give 52, and RightD2 0 gives 40.
            RightSideX = OutLine.OutSec.RightL - OutLine.OutSec.RightD2
        Else

            RightSideX = OutLine.OutSec.RightL - OutLine.OutSec.RightD1
        End If

        ' LTrim is reused here as the right inner cut.
        LTrim = Entity.Line.GetVLine(RightSideX)
        RightArmTrimline = OutLine.RightArmLowStartLine
        RightArmTrimline = Entity.OffSet.OffsetAtRight(RightArmTrimline, AntiSideDist)


        ' The cut arguments come in mirrored order, inner vertical first and side line second, and
        ' the anchor length is added at the start end.
        RightArmTrimline = Entity.GetTrim.Trim(RightArmTrimline, LTrim, RightSide)
        RightArmTrimline = RightArmTrimline.Extend(arm1L0, 0)


        TopTopBar = New Shape.Curve
        CornerPt = New Shape.CornerPt()
        ' Pt2 goes in before Pt1 so the path begins at the far end of the left leg and runs toward
        ' the top line.
        CornerPt.Pt = LeftArmTrimline.Pt2.Clone
        TopTopBar.Corner.Add(CornerPt)

        CornerPt = New Shape.CornerPt
        CornerPt.Pt = LeftArmTrimline.Pt1.Clone
        ' round is the vertical drop from the top line's first point to the left leg's bend point.
        ' For example, y values of -4 and -24 give 20.
        round = FaceSideBar.Pt1(1) - LeftArmTrimline.Pt1(1)

        '左下小彎的時候十字型放置筋
        If Bar.BarSet.LeftArmCornerType = SystemData.ArmBarCornerType.SamllArmBar Then
            ' With SamllArmBar this bend takes radius round/2, which is 10 in that example. The
            ' top line's end vertices take the same radius, so the two bends together span the
            ' drop.
            CornerPt.Radius = round / 2
        End If
        TopTopBar.Corner.Add(CornerPt)
        If FaceSideBar IsNot Nothing AndAlso FaceSideBar.Pts IsNot Nothing Then
            For tX = 0 To FaceSideBar.Pts.Count - 1

                CornerPt = New Shape.CornerPt()
                CornerPt.Pt = FaceSideBar.Pts(tX).Pt.Clone
                ' Only the first and last top line vertices get the radius, and interior vertices
                ' stay sharp. The test reads the left corner type for both ends.
                If Bar.BarSet.LeftArmCornerType = SystemData.ArmBarCornerType.SamllArmBar And (tX = 0 Or tX = FaceSideBar.Pts.Count - 1) Then
                    CornerPt.Radius = round / 2
                End If


                TopTopBar.Corner.Add(CornerPt)
            Next
        End If

        ' The right drop runs from the top line's last point to the right leg's Pt1, and the right
        ' leg's bend radius follows RightArmCornerType.
        round = FaceSideBar.Pt2(1) - RightArmTrimline.Pt1(1)
        CornerPt = New Shape.CornerPt

        CornerPt.Pt = RightArmTrimline.Pt1.Clone
        If Bar.BarSet.RightArmCornerType = SystemData.ArmBarCornerType.SamllArmBar Then
            CornerPt.Radius = round / 2
        End If
        TopTopBar.Corner.Add(CornerPt)

        CornerPt = New Shape.CornerPt
        CornerPt.Pt = RightArmTrimline.Pt2.Clone

        TopTopBar.Corner.Add(CornerPt)

        Return TopTopBar

    End Function

End Class
''' <summary>
''' Holds shared helpers with no state. Each returns a cover-offset bar segment or a vertical cut
''' line, and the arm bottom bars are trimmed against the side bars and cut lines built here.
''' </summary>
Public Class SpecialZbarLine
    ''' <summary>
    ''' Builds the left arm side line moved inward by the cover, cut at the cover-offset top face
    ''' and at the cover-offset arm low line.
    ''' </summary>
    Public Shared Function GetLeftArmSideBarLine(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline

        Dim HeadToSide As Double
        HeadToSide = Bar.StartHeadToSide

        Dim ArmSide As Entity.Pline
        Dim FaceSideBar As Entity.Pline

        ' Which side line is offset depends on whether LeftD0 exceeds 0.01.
        If OutLine.OutSec.LeftD0 > 0.01 Then
            ArmSide = OutLine.LeftLastArmSide.ToPline()
        Else
            ArmSide = OutLine.LeftArmSide.Opposite
        End If

        ArmSide = Entity.OffSet.OffsetAtRight(ArmSide, HeadToSide)
        Dim FaceSide As Entity.Pline
        FaceSide = Entity.OffSet.OffsetAtRight(OutLine.TopLine, HeadToSide)

        Dim HeadSide As Entity.Pline

        HeadSide = OutLine.LeftArmLowLine
        HeadSide = Entity.OffSet.OffsetAtLeft(HeadSide, HeadToSide)
        ' The result serves as the start boundary for LeftArmLowBarLine1, and for
        ' LeftArmLowBarLine0 when LeftD2 is absent.
        FaceSideBar = Entity.GetTrim.Trim(ArmSide, FaceSide, HeadSide)

        Return FaceSideBar

    End Function

    ''' <summary>
    ''' Right counterpart of GetLeftArmSideBarLine, with the offsets taken to the opposite side. The
    ''' low cut comes from RightLastArmLowLine reversed, whereas the left side uses LeftArmLowLine.
    ''' </summary>
    Public Shared Function GetRightArmSideBarLine(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline

        Dim HeadToSide As Double

        HeadToSide = Bar.StartHeadToSide

        Dim ArmSide As Entity.Pline

        Dim FaceSideBar As Entity.Pline


        ' A RightD0 above 0.01 selects the last arm side, as LeftD0 does on the left.
        If OutLine.OutSec.RightD0 > 0.01 Then
            ArmSide = OutLine.RightLastArmSide.ToPline()
        Else
            ArmSide = OutLine.RightArmSide.Opposite()
        End If
        ArmSide = Entity.OffSet.OffsetAtLeft(ArmSide, HeadToSide)
        Dim FaceSide As Entity.Pline

        FaceSide = Entity.OffSet.OffsetAtRight(OutLine.TopLine, HeadToSide)
        Dim HeadSide As Entity.Pline


        HeadSide = OutLine.RightLastArmLowLine.Opposite
        HeadSide = Entity.OffSet.OffsetAtLeft(HeadSide, HeadToSide)
        FaceSideBar = Entity.GetTrim.Trim(ArmSide, FaceSide, HeadSide)

        Return FaceSideBar



    End Function


    ''' <summary>
    ''' Builds the bar along the bottom of the left arm at cover, from an inner start cut to the
    ''' armpit cut, then lengthens its end by the larger anchor length.
    ''' </summary>
    Public Shared Function LeftArmLowBarLine0(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline

        Dim HeadSide, LowSide, ArmSideLeftBar As Entity.Pline
        Dim HeadToSide, arm1L0 As Double

        Dim LeftArmpitTrimline As Entity.Line
        Dim LeftMidTrimLine As Entity.Line
        HeadToSide = Bar.StartHeadToSide


        ' The low line is extended by 10 at each end before the offset so that both cut lines
        ' cross it.
        LowSide = OutLine.LeftArmLowLine.Extend(10.0, 10.0)
        LowSide = Entity.OffSet.OffsetAtLeft(LowSide, HeadToSide)

        ' Without LeftD2 the bar starts at the left arm side bar. With LeftD2 it starts at the mid
        ' cut line, which cannot be Nothing here because LeftD2 is at least 0.001.
        If OutLine.OutSec.LeftD2 < 0.001 Then
            HeadSide = GetLeftArmSideBarLine(Bar, OutLine)

        Else

            LeftMidTrimLine = GetLeftArmLowMidTrimLine(OutLine)
            HeadSide = LeftMidTrimLine.ToPline
        End If

        LeftArmpitTrimline = GetLeftArmpitTrimLine(OutLine)

        LowSide = Entity.GetTrim.Trim(LowSide, HeadSide, LeftArmpitTrimline.ToPline)
        ' The larger anchor length is used: StartAnchorLength 30 and EndAnchorLength 40 add 40 at
        ' the end.
        arm1L0 = Math.Max(Bar.StartAnchorLength, Bar.EndAnchorLength)


        ArmSideLeftBar = LowSide.Extend(0, arm1L0)
        Return ArmSideLeftBar

    End Function


    ''' <summary>
    ''' Right counterpart of LeftArmLowBarLine0, with the trim arguments in mirrored order (armpit
    ''' cut first, start cut second).
    ''' </summary>
    Public Shared Function RightArmLowBarLine0(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline

        Dim LowSide, ArmSideRightBar As Entity.Pline
        Dim HeadToSide, arm1L0 As Double

        Dim RightArmpitTrimline As Entity.Line
        Dim RihtArmlowMidTrimline As Entity.Pline
        HeadToSide = Bar.StartHeadToSide

        LowSide = OutLine.RightArmLowLine.Extend(10.0, 10.0)
        LowSide = Entity.OffSet.OffsetAtRight(LowSide, HeadToSide)

        RightArmpitTrimline = GetRightArmpitTrimLine(OutLine)

        ' The same rule applies as on the left: below 0.001 the side bar is used, otherwise the
        ' mid cut, which is then never Nothing.
        If OutLine.OutSec.RightD2 < 0.001 Then

            RihtArmlowMidTrimline = GetRightArmSideBarLine(Bar, OutLine)
        Else
            RihtArmlowMidTrimline = GetRightArmLowMidTrimLine(OutLine).ToPline
        End If

        LowSide = Entity.GetTrim.Trim(LowSide, RightArmpitTrimline.ToPline, RihtArmlowMidTrimline)


        arm1L0 = Math.Max(Bar.StartAnchorLength, Bar.EndAnchorLength)

        ArmSideRightBar = LowSide.Extend(0, arm1L0)
        Return ArmSideRightBar

    End Function

    ''' <summary>
    ''' Builds the outer piece of a left arm bottom bar split by LeftD2, from the side bar to the
    ''' mid cut, while LeftArmLowBarLine0 covers mid cut to armpit. The early Nothing return also
    ''' keeps the mid cut line from being Nothing.
    ''' </summary>
    Public Shared Function LeftArmLowBarLine1(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline

        If OutLine.OutSec.LeftD2 < 0.001 Then Return Nothing


        Dim ArmSideLeftBar, HeadSide As Entity.Pline
        Dim HeadToSide, arm1L0 As Double

        Dim LoTrimPoint As Entity.Pline
        Dim LowSide As Entity.Pline

        HeadToSide = Bar.StartHeadToSide


        LowSide = OutLine.LeftArmLowLine.Extend(10.0, 10.0)
        LowSide = Entity.OffSet.OffsetAtLeft(LowSide, HeadToSide)


        HeadSide = GetLeftArmSideBarLine(Bar, OutLine)

        LoTrimPoint = GetLeftArmLowMidTrimLine(OutLine).ToPline
        LowSide = Entity.GetTrim.Trim(LowSide, HeadSide, LoTrimPoint)
        arm1L0 = Math.Max(Bar.StartAnchorLength, Bar.EndAnchorLength)

        ArmSideLeftBar = LowSide.Extend(0, arm1L0)
        Return ArmSideLeftBar

    End Function


    ''' <summary>
    ''' Right counterpart of LeftArmLowBarLine1; it returns Nothing when RightD2 is below 0.001.
    ''' </summary>
    Public Shared Function RightArmLowBarLine1(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine) As Entity.Pline
        If OutLine.OutSec.RightD2 < 0.001 Then Return Nothing
        Dim LowSide, HeadSide, ArmSideRightBar As Entity.Pline

        Dim HeadToSide, arm1L0 As Double

        Dim RightMidTrimline As Entity.Pline
        HeadToSide = Bar.StartHeadToSide


        LowSide = OutLine.RightArmLowLine.Extend(10.0, 10.0)
        LowSide = Entity.OffSet.OffsetAtRight(LowSide, HeadToSide)

        RightMidTrimline = GetRightArmLowMidTrimLine(OutLine).ToPline

        HeadSide = GetRightArmSideBarLine(Bar, OutLine)

        ' The mid cut comes first and the side bar second, mirroring the left argument order.
        LowSide = Entity.GetTrim.Trim(LowSide, RightMidTrimline, HeadSide)
        arm1L0 = Math.Max(Bar.StartAnchorLength, Bar.EndAnchorLength)

        ArmSideRightBar = LowSide.Extend(0, arm1L0)
        Return ArmSideRightBar

    End Function


    ''' <summary>
    ''' Builds the bottom Z bar: the left arm leg, a point on the cover-offset bottom line at
    ''' BottomDxI, then the right arm leg. Each leg reaches at most AverageBottomDeckH plus the
    ''' larger anchor length beyond the bottom bar line and is then trimmed against the top bar
    ''' line.
    ''' </summary>
    Public Shared Function LowLowZBarLine(ByVal Bar As Bar.Data, ByVal OutLine As BeamData.OutLine,
                                      ByVal AverageBottomDeckH As Double) As Shape.Curve

        Dim BackSide As Entity.Pline
        Dim FrontSide As Entity.Pline


        Dim LeftArmLowBarLine As Entity.Line

        Dim CornerPt As Shape.CornerPt

        Dim ZBarLine As Shape.Curve

        Dim DistV As Double

        '=================================================================================================

        Dim StartHeadToSide As Double
        StartHeadToSide = Bar.StartHeadToSide

        BackSide = OutLine.BottomLine



        '左下到右下筋

        FrontSide = Entity.OffSet.OffsetAtLeft(BackSide, StartHeadToSide)

        FrontSide = FrontSide.Extend(10, 10)

        ' For example, anchors of 30 and 40 with AverageBottomDeckH 15 place Arm1Side 55 beyond
        ' FrontSide.
        DistV = Math.Max(Bar.StartAnchorLength, Bar.EndAnchorLength)

        Dim Arm1Side As Entity.Pline
        Arm1Side = Entity.OffSet.OffsetAtLeft(FrontSide, DistV + AverageBottomDeckH)

        Dim TopSide As Entity.Pline
        TopSide = Entity.OffSet.OffsetAtRight(OutLine.TopLine, StartHeadToSide)

        LeftArmLowBarLine = New Entity.Line
        ' The left leg follows the line from the left low corner to the left top corner, offset
        ' inward by the cover.
        LeftArmLowBarLine.Pt1 = OutLine.LeftLowCorner
        LeftArmLowBarLine.Pt2 = OutLine.LeftTopCorner

        LeftArmLowBarLine = Entity.OffSet.OffsetAtRight(LeftArmLowBarLine, StartHeadToSide)
        LeftArmLowBarLine = LeftArmLowBarLine.Extend(10.0, 10.0)


        ' The leg is first limited to the band between FrontSide and Arm1Side, then TrimLeft is
        ' applied against the top bar line.
        LeftArmLowBarLine = Entity.GetTrim.Trim(LeftArmLowBarLine, Arm1Side, FrontSide)


        Dim LeftTrimLine As Entity.Line
        LeftTrimLine = LeftArmLowBarLine
        LeftArmLowBarLine = Entity.GetTrim.TrimLeft(LeftTrimLine, TopSide)

        Dim RightArmBottomCorner As Entity.Line

        RightArmBottomCorner = New Entity.Line
        RightArmBottomCorner.Pt1 = OutLine.RightLowCorner
        RightArmBottomCorner.Pt2 = OutLine.RightTopCorner


        ' The right leg takes the opposite offset side from the left, which keeps it inside the
        ' section.
        RightArmBottomCorner = Entity.OffSet.OffsetAtLeft(RightArmBottomCorner, StartHeadToSide)

        RightArmBottomCorner = RightArmBottomCorner.Extend(10.0, 10.0)

        RightArmBottomCorner = Entity.GetTrim.Trim(RightArmBottomCorner, Arm1Side, FrontSide)

        Dim RightTrimLine As Entity.Line
        RightTrimLine = RightArmBottomCorner

        RightArmBottomCorner = Entity.GetTrim.TrimLeft(RightTrimLine, TopSide)


        Dim LeftArmBottomFilletR As Double
        Dim RightArmBottomFilletR As Double

        ' Each bend radius is the outline fillet minus the cover, floored at 0. A fillet of 10
        ' with cover 4 gives 6, and a fillet of 3 gives 0.
        LeftArmBottomFilletR = Math.Max(OutLine.LeftLowFilletR - StartHeadToSide, 0)
        RightArmBottomFilletR = Math.Max(OutLine.RightLowFilletR - StartHeadToSide, 0)


        ZBarLine = New Shape.Curve
        ' A leg is added only when its trimmed line and both its ends exist. If a trim yields
        ' Nothing the curve lacks that leg but still has the bottom point.
        If LeftArmLowBarLine IsNot Nothing AndAlso LeftArmLowBarLine.Pt1 IsNot Nothing AndAlso LeftArmLowBarLine.Pt2 IsNot Nothing Then
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = LeftArmLowBarLine.Pt2.Clone

            ZBarLine.Corner.Add(CornerPt)

            CornerPt = New Shape.CornerPt
            CornerPt.Pt = LeftArmLowBarLine.Pt1.Clone
            CornerPt.Radius = LeftArmBottomFilletR
            ZBarLine.Corner.Add(CornerPt)
        End If



        CornerPt = New Shape.CornerPt

        CornerPt.Pt(0) = OutLine.OutSec.BottomDxI
        ' The y is read from FrontSide at BottomDxI, so the middle point lies on the bottom bar
        ' line.
        CornerPt.Pt(1) = FrontSide.GetMidYFromX(CornerPt.Pt(0))

        ZBarLine.Corner.Add(CornerPt)

        '右上筋


        If RightArmBottomCorner IsNot Nothing AndAlso RightArmBottomCorner.Pt1 IsNot Nothing AndAlso RightArmBottomCorner.Pt2 IsNot Nothing Then

            CornerPt = New Shape.CornerPt
            ' The right leg goes in as Pt1 then Pt2, the reverse of the left, so the path runs
            ' from the bottom up the right arm. Its free end has radius 0.
            CornerPt.Pt = RightArmBottomCorner.Pt1.Clone
            CornerPt.Radius = RightArmBottomFilletR
            ZBarLine.Corner.Add(CornerPt)

            CornerPt = New Shape.CornerPt

            CornerPt.Pt = RightArmBottomCorner.Pt2

            CornerPt.Radius = 0
            ZBarLine.Corner.Add(CornerPt)


        End If


        Return ZBarLine

    End Function
    ''' <summary>
    ''' Returns a vertical cut at x = -LeftLastLength + LeftD2 + LeftD0, spanning y from -100 to
    ''' 100; for example, 70, 8 and 10 give -52. It returns Nothing when both LeftD2 and LeftD0 are
    ''' under 0.001.
    ''' </summary>
    Public Shared Function GetLeftArmLowMidTrimLine(ByVal OutLine As BeamData.OutLine) As Entity.Line

        Dim LeftMidPt As Entity.Line
        If OutLine.OutSec.LeftD2 < 0.001 And OutLine.OutSec.LeftD0 < 0.001 Then

            Return Nothing
        End If

        LeftMidPt = New Entity.Line
        LeftMidPt.Pt1(0) = -1 * OutLine.OutSec.LeftLastLength + OutLine.OutSec.LeftD2 + OutLine.OutSec.LeftD0
        LeftMidPt.Pt1(1) = -100


        LeftMidPt.Pt2(0) = LeftMidPt.Pt1(0)
        LeftMidPt.Pt2(1) = 100
        Return LeftMidPt

    End Function


    ''' <summary>
    ''' Right counterpart at RightLastLength - RightD2 - RightD0; for example, 70, 8 and 10 give 52.
    ''' </summary>
    Public Shared Function GetRightArmLowMidTrimLine(ByVal OutLine As BeamData.OutLine) As Entity.Line

        Dim RightMidPt As Entity.Line

        If OutLine.OutSec.RightD2 < 0.001 And OutLine.OutSec.RightD0 < 0.001 Then

            Return Nothing
        End If

        RightMidPt = New Entity.Line
        RightMidPt.Pt1(0) = OutLine.OutSec.RightLastLength - OutLine.OutSec.RightD2 - OutLine.OutSec.RightD0
        RightMidPt.Pt1(1) = -100

        RightMidPt.Pt2(0) = RightMidPt.Pt1(0)
        RightMidPt.Pt2(1) = 100

        Return RightMidPt

    End Function

    ''' <summary>
    ''' Returns the armpit cut at x = -LeftL + LeftD1; for example, LeftL 60 and LeftD1 20 give -40.
    ''' This equals PrivateTopTopBar's inner cut when LeftD2 does not count.
    ''' </summary>
    Public Shared Function GetLeftArmpitTrimLine(ByVal OutLine As BeamData.OutLine) As Entity.Line

        Dim LeftArmpitTrimline As Entity.Line

        LeftArmpitTrimline = New Entity.Line
        LeftArmpitTrimline.Pt1(0) = -1 * OutLine.OutSec.LeftL + OutLine.OutSec.LeftD1
        LeftArmpitTrimline.Pt1(1) = -100


        LeftArmpitTrimline.Pt2(0) = LeftArmpitTrimline.Pt1(0)
        LeftArmpitTrimline.Pt2(1) = 100

        Return LeftArmpitTrimline

    End Function
    ''' <summary>
    ''' Right counterpart at RightL - RightD1, matching PrivateTopTopBar's right inner cut when
    ''' RightD2 does not count.
    ''' </summary>
    Public Shared Function GetRightArmpitTrimLine(ByVal OutLine As BeamData.OutLine) As Entity.Line

        Dim RightArmpitTrimline As Entity.Line

        RightArmpitTrimline = New Entity.Line
        RightArmpitTrimline.Pt1(0) = OutLine.OutSec.RightL - OutLine.OutSec.RightD1
        RightArmpitTrimline.Pt1(1) = -100


        RightArmpitTrimline.Pt2(0) = RightArmpitTrimline.Pt1(0)
        RightArmpitTrimline.Pt2(1) = 100

        Return RightArmpitTrimline


    End Function


    ''' <summary>
    ''' Returns a vertical at RightL + RightD0 - CenterToEdge over y ±1000. With CenterToEdge equal
    ''' to StartHeadToSide, it has the same x as the right trim in GetTopTopBarLine.
    ''' </summary>
    Public Shared Function GetRightTrim(ByVal OutSec As DataIO.DataOutSec, ByVal CenterToEdge As Double) As Entity.Line
        Dim MidTempPt As Entity.Line


        MidTempPt = New Entity.Line
        MidTempPt.Pt1(0) = OutSec.RightL + OutSec.RightD0 - CenterToEdge

        MidTempPt.Pt1(1) = -1000

        MidTempPt.Pt2(0) = MidTempPt.Pt1(0)
        MidTempPt.Pt2(1) = 1000

        Return MidTempPt
    End Function


    ''' <summary>
    ''' Left counterpart at -LeftL - LeftD0 + CenterToEdge, matching the left trim in
    ''' GetTopTopBarLine under the same condition.
    ''' </summary>
    Public Shared Function GetLeftTrim(ByVal OutSec As DataIO.DataOutSec, ByVal CenterToEdge As Double) As Entity.Line
        Dim MidTempPt As Entity.Line


        MidTempPt = New Entity.Line
        MidTempPt.Pt1(0) = -1 * OutSec.LeftL - OutSec.LeftD0 + CenterToEdge

        MidTempPt.Pt1(1) = -1000

        MidTempPt.Pt2(0) = MidTempPt.Pt1(0)
        MidTempPt.Pt2(1) = 1000
        Return MidTempPt
    End Function

End Class
