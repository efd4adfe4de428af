Imports Entity
Imports Entity.OffSet
''' <summary>
''' Builds the guide lines on which reinforcing bars are placed. Each method works out a clear
''' distance from cover and bar diameters, offsets an outline or inner-line segment by it, and
''' lengthens the result at both ends. Diameters are divided by 1000 to convert them to outline
''' units. Longitudinal bars use /2000 because they add only half their diameter, so the line runs
''' through bar centres.
''' </summary>
Public Class DonutLine
    ''' <summary>
    ''' Offsets the bottom polyline without lengthening it, but only when both bottom fillet radii
    ''' are strictly larger than the offset distance. If either radius is equal or smaller, it falls
    ''' back to GetLowLowDonutLine.
    ''' </summary>
    Public Shared Function GetLowLowDonutPLine(Bars As Bars, OutLine As BeamData.OutLine) As Entity.Pline
        Dim dist = Bars.XBar.LowLowXBar(0).LineCenterToPlane
        If OutLine.LeftLowFilletR > dist And OutLine.RightLowFilletR > dist Then
            Return Entity.OffSet.OffsetAtLeft(OutLine.BottomLine, dist)
        Else
            Return GetLowLowDonutLine(Bars, OutLine)
        End If
    End Function

    Public Shared Function GetLowLowDonutLine(Bars As Bars, OutLine As BeamData.OutLine) As Entity.Pline
        ' Unlike the other methods, the distance is read directly from the first bottom bar's
        ' LineCenterToPlane and is not built up from cover and diameters.
        Dim dist = Bars.XBar.LowLowXBar(0).LineCenterToPlane

        ' The bottom line is extended by 10 at each end before the offset, so the offset is taken
        ' from the longer line.
        Dim BL = OutLine.BottomLine.Extend(10, 10)
        Return Entity.OffSet.OffsetAtLeft(BL, dist)
    End Function

    Public Shared Function GetLeftArmLowDonutLine(Bars As Bars, OutLine As BeamData.OutLine) As Entity.Pline
        ' Returns Nothing for a missing outline before any bar lists are read.
        If OutLine Is Nothing Then Return Nothing
        Dim Xbar As DataX = Bars.XBar.LArmLowXBar(0)
        Dim ZLach As Double

        ' Uses the arm's own bar diameter if that list exists, otherwise TopUniteZBar. If neither
        ' exists, ZLach stays at the Double default of 0.
        If Bars.Zbar.LArmLowZBar IsNot Nothing Then ZLach = Bars.Zbar.LArmLowZBar(0).OutDiameter
        If Bars.Zbar.LArmLowZBar Is Nothing Then
            If Bars.Zbar.TopUniteZBar IsNot Nothing Then ZLach = Bars.Zbar.TopUniteZBar(0).OutDiameter
        End If

        ' Worked example: cover 0.04, ZLach 16 and arm bar 20 give 0.04 + 0.016 + 0.010 = 0.066.
        Dim dist = Bars.BarSet.BeamNetCover + ZLach / 1000 + Bars.XBar.LArmLowXBar(0).OutDiameter / 2000

        Dim pl As Pline = BeamData.ForOutLine.GetLeftArmLowPLine(OutLine.OutSec)
        ' The offset comes first and the extension second, so the added length lies on the
        ' already-offset line.
        Dim line As Pline = Entity.OffSet.OffsetAtLeft(pl, dist)
        line = line.Extend(10, 10)
        Return line
    End Function


    Public Shared Function GetRightArmLowDonutLine(Bars As Bars, OutLine As BeamData.OutLine) As Entity.Pline
        Dim Xbar As DataX = Bars.XBar.RArmLowXBar(0)
        Dim ZLach As Double

        If Bars.Zbar.RArmLowZBar IsNot Nothing Then ZLach = Bars.Zbar.RArmLowZBar(0).OutDiameter
        If Bars.Zbar.RArmLowZBar Is Nothing Then
            If Bars.Zbar.TopUniteZBar IsNot Nothing Then ZLach = Bars.Zbar.TopUniteZBar(0).OutDiameter
        End If

        Dim dist = Bars.BarSet.BeamNetCover + ZLach / 1000 + Bars.XBar.RArmLowXBar(0).OutDiameter / 2000

        Dim pl As Pline = BeamData.ForOutLine.GetRightArmLowPLine(OutLine.OutSec)
        ' Mirrors the left arm but offsets to the right, then applies Opposite before extending.
        Dim line As Pline = Entity.OffSet.OffsetAtRight(pl, dist)
        line = line.Opposite
        line = line.Extend(10, 10)
        Return line
    End Function

    Public Shared Function GetWebLeftDonutLine(WebId As Integer, WebD As Double, Bars As Bars, InLine As BeamData.InLine) As Entity.Line
        ' Clears cover plus the hoop diameter plus half of the larger inner or outer web bar. The
        ' larger bar is used so both web faces get the same distance.
        Dim ZLach = Bars.WebBar.HoopBarOutDiameter / 1000
        Dim Xbar = Math.Max(Bars.XBar.InWebSideXbars(0).OutDiameter, Bars.XBar.OutWebXBar(0).OutDiameter) / 2000
        Dim dist = Bars.BarSet.BeamNetCover + ZLach + Xbar
        Return DonutLine.GetWebLeftDonutLine(WebId, WebD, dist, InLine)
    End Function

    ''' <summary>
    ''' The web centre line is first moved to a face, then moved back inward by CenterToSide. The
    ''' last web (WebId = BoxNum) moves left by the full WebD. Inner webs move left by WebD/2. Web 0
    ''' keeps its centre line. Example: BoxNum 2, WebId 1, WebD 0.5 gives a 0.25 shift.
    ''' </summary>
    Public Shared Function GetWebLeftDonutLine(WebId As Integer, WebD As Double, CenterToSide As Double, InLine As BeamData.InLine) As Entity.Line
        Dim Line As Line = InLine.WebCenterLine(WebId)
        If WebId = InLine.BoxNum Then
            Line = Entity.OffSet.OffsetAtLeft(Line, WebD)
        ElseIf WebId > 0 Then
            Line = Entity.OffSet.OffsetAtLeft(Line, WebD / 2)
        End If
        Dim DL As Line = Entity.OffSet.OffsetAtRight(Line, CenterToSide)
        ' A Nothing offset result is passed back unextended.
        If DL IsNot Nothing Then DL = DL.Extend(10, 10)
        Return DL
    End Function

    Public Shared Function GetWebRightDonutLine(WebId As Integer, WebD As Double, Bars As Bars, InLine As BeamData.InLine) As Entity.Line
        Dim ZLach = Bars.WebBar.HoopBarOutDiameter / 1000
        Dim Xbar = Math.Max(Bars.XBar.InWebSideXbars(0).OutDiameter, Bars.XBar.OutWebXBar(0).OutDiameter) / 2000
        Dim dist = Bars.BarSet.BeamNetCover + ZLach + Xbar
        Return DonutLine.GetWebRightDonutLine(WebId, WebD, dist, InLine)
    End Function

    ''' <summary>
    ''' Mirror of the left version: web 0 shifts right by the full WebD, webs below BoxNum shift by
    ''' half, and the last web stays on its centre line. The line is then offset back left.
    ''' </summary>
    Public Shared Function GetWebRightDonutLine(WebId As Integer, WebD As Double, CenterToSide As Double, InLine As BeamData.InLine) As Entity.Line
        Dim Line As Line = InLine.WebCenterLine(WebId)
        If WebId = 0 Then
            Line = Entity.OffSet.OffsetAtRight(Line, WebD)
        ElseIf WebId < InLine.BoxNum Then
            Line = Entity.OffSet.OffsetAtRight(Line, WebD / 2)
        End If
        Dim DL As Line = Entity.OffSet.OffsetAtLeft(Line, CenterToSide)
        If DL IsNot Nothing Then DL = DL.Extend(10, 10)
        Return DL
    End Function


    Public Shared Function GetBoxMidTopDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Line
        Dim Xbar As DataX = Bars.XBar.TopLowX(0)
        ' Box top and bottom lines use BaseNetCover, while arm and web lines use BeamNetCover.
        Dim dist = Bars.BarSet.BaseNetCover + Bars.Zbar.TopLowZBar(0).OutDiameter / 1000 + Bars.XBar.TopLowX(0).OutDiameter / 2000

        Dim Line As Line = INLine.BoxTopMidLine(BoxId)
        Dim DL As Line = Entity.OffSet.OffsetAtLeft(Line, dist)
        If DL IsNot Nothing Then DL = DL.Extend(10, 10)
        Return DL
    End Function

    Public Shared Function GetBoxLeftTopChamferDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Pline
        Dim DX As Double, DY As Double
        If BoxId = 0 Then
            DX = INLine.TopSec.SideDX
            DY = INLine.TopSec.SideDY
        Else
            DX = INLine.TopSec.MidDX
            DY = INLine.TopSec.MidDY
        End If

        Dim XBar As DataX = Bars.XBar.TopLowXBars(0)
        Dim ZBar = Bars.Zbar.TopInChamferZBar(0).OutDiameter
        ' The offset is taken as stored on the first top-low bar (StartLineCenterToSide); it is
        ' not computed here.
        Dim dist = XBar.StartLineCenterToSide

        Dim DL As Pline
        ' A chamfer leg under 0.001 counts as no chamfer, so the box top mid line is used instead.
        ' That line has already been extended by 10 and gets a further 5 below.
        If DX < 0.001 Or DY < 0.001 Then
            Dim drawLine = GetBoxMidTopDonutLine(BoxId, Bars, INLine)
            If drawLine IsNot Nothing Then DL = drawLine.ToPline
        Else
            Dim Line As Pline = INLine.LeftTopCharmferLine(BoxId).ToPline
            DL = Entity.OffSet.OffsetAtLeft(Line, dist)
        End If
        ' Chamfer lines are lengthened by 5 at each end instead of 10.
        If DL IsNot Nothing Then DL = DL.Extend(5, 5)
        Return DL
    End Function

    Public Shared Function GetBoxRightTopChamferDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Pline
        Dim DX As Double, DY As Double
        ' A negative BoxId is clamped to 0 before both the side check and the fallback use it.
        If BoxId < 0 Then BoxId = 0
        ' Only the last box (BoxNum - 1) takes the side chamfer dimensions; every other box uses
        ' the middle ones.
        If BoxId = INLine.BoxNum - 1 Then
            DX = INLine.TopSec.SideDX
            DY = INLine.TopSec.SideDY
        Else
            DX = INLine.TopSec.MidDX
            DY = INLine.TopSec.MidDY
        End If
        Dim XBar As DataX = Bars.XBar.TopLowXBars(0)
        Dim ZBar = Bars.Zbar.TopInChamferZBar(0).OutDiameter
        Dim dist = XBar.StartLineCenterToSide

        Dim DL As Pline
        If DX < 0.001 Or DY < 0.001 Then
            Dim drawLine = GetBoxMidTopDonutLine(BoxId, Bars, INLine)
            If drawLine IsNot Nothing Then DL = drawLine.ToPline
        Else
            Dim Line As Pline = INLine.RightTopCharmferLine(BoxId).ToPline
            DL = Entity.OffSet.OffsetAtRight(Line, dist)
        End If
        If DL IsNot Nothing Then DL = DL.Extend(5, 5)
        Return DL
    End Function

    Public Shared Function GetBoxMidLowDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Line
        ' Returns Nothing when the inner line has no bottom mid lines, before any bar data is
        ' touched.
        If INLine.BoxLowMidLine Is Nothing Then Return Nothing
        Dim Xbar As Data = Bars.XBar.LowTopXBars(0)
        Dim ZLach = Bars.Zbar.LowTopZBar(0).OutDiameter
        ' Example: base cover 0.03, LowTopZBar 12 and LowTopX 16 give 0.03 + 0.012 + 0.008 = 0.05,
        ' offset to the right.
        Dim dist = Bars.BarSet.BaseNetCover + Bars.Zbar.LowTopZBar(0).OutDiameter / 1000 + Bars.XBar.LowTopX(0).OutDiameter / 2000

        Dim Line As Line = INLine.BoxLowMidLine(BoxId)
        Dim DL As Line = Entity.OffSet.OffsetAtRight(Line, dist)
        If DL IsNot Nothing Then DL = DL.Extend(5, 5)
        Return DL
    End Function

    Public Shared Function GetBoxLeftLowChamferDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Line
        Dim DX As Double, DY As Double
        If BoxId = 0 Then
            DX = INLine.LowSec.SideDX
            DY = INLine.LowSec.SideDY
        Else
            DX = INLine.LowSec.MidDX
            DY = INLine.LowSec.MidDY
        End If
        Dim XBar As DataX = Bars.XBar.LowTopXBars(0)
        Dim ZBar = Bars.Zbar.LowInChamferZBar(0).Diameter
        Dim dist = XBar.StartLineCenterToSide

        Dim DL As Line
        If DX < 0.001 Or DY < 0.001 Then
            ' The fallback line already carries a 5 extension from GetBoxMidLowDonutLine and is
            ' extended by 5 again below.
            DL = GetBoxMidLowDonutLine(BoxId, Bars, INLine)
        Else
            Dim Line As Line = INLine.LeftLowCharmferLine(BoxId)
            DL = Entity.OffSet.OffsetAtRight(Line, dist)
        End If
        If DL IsNot Nothing Then DL = DL.Extend(5, 5)
        Return DL
    End Function

    Public Shared Function GetBoxRightLowChamferDonutLine(BoxId As Integer, Bars As Bars, INLine As BeamData.InLine) As Entity.Line
        Dim DX As Double, DY As Double
        ' Mirrors the left low chamfer: only the last box uses LowSec side dimensions, and the
        ' offset is to the left.
        If BoxId = INLine.BoxNum - 1 Then
            DX = INLine.LowSec.SideDX
            DY = INLine.LowSec.SideDY
        Else
            DX = INLine.LowSec.MidDX
            DY = INLine.LowSec.MidDY
        End If
        Dim XBar As DataX = Bars.XBar.LowTopXBars(0)
        Dim ZBar = Bars.Zbar.LowInChamferZBar(0).Diameter
        Dim dist = XBar.StartLineCenterToSide

        Dim DL As Line
        If DX < 0.001 Or DY < 0.001 Then
            DL = GetBoxMidLowDonutLine(BoxId, Bars, INLine)
        Else
            Dim Line As Line = INLine.RightLowCharmferLine(BoxId)
            DL = Entity.OffSet.OffsetAtLeft(Line, dist)
        End If
        If DL IsNot Nothing Then DL = DL.Extend(5, 5)
        Return DL
    End Function
End Class
