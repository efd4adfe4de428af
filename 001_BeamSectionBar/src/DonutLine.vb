Imports System.Security
Imports BeamData.ForOutLine
Imports Bar
Imports Block
Imports DataIO
Imports Entity
Imports Maths
Imports SystemData
Imports BeamData

#Region "Donut简单线条"

''' <summary>
''' Donut简单线条
''' </summary>
''' <remarks></remarks>
Public Class DonutLine

#Region "Donut低线"

    ''' <summary>
    ''' Donut低线 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetLowLowDonutPLine(ByVal Bars As Bars, ByVal OutLine As OutLine) As Pline

        ' Only the first entry of LowLowXBar is read, so that list must hold at least one bar. Its
        ' LineCenterToPlane is the distance from the bottom face to the centre of that bar layer.
        Dim CenterToPlane = Bars.XBar.LowLowXBar(0).LineCenterToPlane

        ' The bottom edge is offset directly, without lengthening, only when both bottom fillet
        ' radii are larger than the offset distance. If either radius is equal or smaller, the
        ' result comes from GetLowLowDonutLine instead, which lengthens the edge first.
        If OutLine.LeftLowFilletR > CenterToPlane And OutLine.RightLowFilletR > CenterToPlane Then
            ' 偏移
            Return OffSet.OffsetAtLeft(OutLine.BottomLine, CenterToPlane)
        Else
            ' This fallback reads the same LineCenterToPlane again, so both branches offset by the
            ' same distance and differ only in the lengthening.
            Dim DonutLowLine = GetLowLowDonutLine(Bars, OutLine)
            Return DonutLowLine
        End If
    End Function

    ''' <summary>
    ''' Donut低线 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetLowLowDonutLine(ByVal Bars As Bars, ByVal OutLine As OutLine) As Pline

        Dim CenterToPlane = Bars.XBar.LowLowXBar(0).LineCenterToPlane

        ' The bottom edge is lengthened by 10 at each end before the offset. The offset copy is
        ' therefore longer than the bottom edge itself.
        Dim ExtendLowLine = OutLine.BottomLine.Extend(10, 10)

        ' Offsetting to the left of the lengthened bottom line gives the line on which the lowest
        ' bar centres lie.
        Dim DonutLowLine = OffSet.OffsetAtLeft(ExtendLowLine, CenterToPlane)

        Return DonutLowLine
    End Function


    ''' <summary>
    ''' 左上部筋内的Donut低线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetLeftArmLowDonutLine(ByVal Bars As Bars, ByVal OutLine As OutLine) As Pline

        ' 最外边低筋
        If OutLine Is Nothing Then Return Nothing


        ' XBar is not used later. The distance below indexes LArmLowXBar(0) directly, so the list
        ' must still be non-empty.
        Dim XBar = Bars.XBar.LArmLowXBar(0)

        ' This starts at 0. If both LArmLowZBar and TopUniteZBar are Nothing, the offset includes
        ' no Z-bar diameter.
        Dim dInZDiameter As Double

        ' LArmLowZBar takes priority over TopUniteZBar, and only the first entry of whichever list
        ' is chosen is used.
        If Bars.Zbar.LArmLowZBar IsNot Nothing Then
            dInZDiameter = Bars.Zbar.LArmLowZBar(0).OutDiameter
        ElseIf Bars.Zbar.TopUniteZBar IsNot Nothing Then
            dInZDiameter = Bars.Zbar.TopUniteZBar(0).OutDiameter
        End If

        ' B - 保护层 - 钢筋直径(内6字筋) - 钢筋直径(下筋)/2
        Dim dDistance = Bars.BarSet.BeamNetCover + dInZDiameter / 1000 + Bars.XBar.LArmLowXBar(0).OutDiameter / 2000

        'OffSet
        Dim pPline = ForOutLine.GetLeftArmLowPLine(OutLine.OutSec)

        ' Example: BeamNetCover 0.05, Z-bar OutDiameter 16 and X-bar OutDiameter 20 give 0.05 +
        ' 0.016 + 0.010 = 0.076. The arm outline is shifted that far to its left.
        Dim pLeftLowArmLine = OffSet.OffsetAtLeft(pPline, dDistance)

        ' The lengthening happens after the offset here, the reverse of GetLowLowDonutLine.
        pLeftLowArmLine = pLeftLowArmLine.Extend(10, 10)

        Return pLeftLowArmLine
    End Function

    ''' <summary>
    ''' 右上部筋内的Donut低线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetRightArmLowDonutLine(ByVal Bars As Bars, ByVal OutLine As OutLine) As Pline

        ' This mirrors GetLeftArmLowDonutLine, using the R lists and falling back to TopUniteZBar.
        ' XBar is not used later.
        Dim XBar = Bars.XBar.RArmLowXBar(0)

        Dim dInZDiameter As Double

        ' If neither Z list is set, dInZDiameter stays 0, as on the left side.
        If Bars.Zbar.RArmLowZBar IsNot Nothing Then
            dInZDiameter = Bars.Zbar.RArmLowZBar(0).OutDiameter
        ElseIf Bars.Zbar.TopUniteZBar IsNot Nothing Then
            dInZDiameter = Bars.Zbar.TopUniteZBar(0).OutDiameter
        End If

        ' B - 保护层 - 钢筋直径(内6字筋) - 钢筋直径(下1筋)/2
        Dim dDistance = Bars.BarSet.BeamNetCover + dInZDiameter / 1000 + Bars.XBar.RArmLowXBar(0).OutDiameter / 2000


        ' 找到最外边低筋
        Dim pPline = ForOutLine.GetRightArmLowPLine(OutLine.OutSec)

        'Donut低边
        Dim pRightLowArmLine = OffSet.OffsetAtRight(pPline, dDistance)

        ' The right arm outline is offset to its right rather than its left. The result is then
        ' reversed, so the returned Pline runs opposite to the outline piece it came from.
        pRightLowArmLine = pRightLowArmLine.Opposite
        pRightLowArmLine = pRightLowArmLine.Extend(10, 10)

        Return pRightLowArmLine
    End Function

#End Region

#Region "Donut腹板线"

    ''' <summary>
    ''' 左Donut腹板线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal Bars As Bars, ByVal InLine As InLine) As Line

        ' 腹板构造筋直径(腹板箍筋直径) / 2000 + 腹板童心筋直径 / 2000
        Dim dCenterToSide = Bars.WebBar.HoopBarOutDiameter / 1000 + Math.Max(Bars.XBar.InWebSideXbars(0).OutDiameter, Bars.XBar.OutWebXBar(0).OutDiameter) / 2000

        ' Example: HoopBarOutDiameter 12 and the larger web X-bar OutDiameter 25 give 0.012 +
        ' 0.0125 = 0.0245. With BeamNetCover 0.05, that makes 0.0745.
        Dim dDistance = Bars.BarSet.BeamNetCover + dCenterToSide

        ' The overload taking a ready distance does the geometry, so callers that already know the
        ' distance can skip the bar lookup.
        Return GetWebLeftDonutLine(WebId, WebD, dDistance, InLine)
    End Function

    ''' <summary>
    ''' 左Donut腹板线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double, ByVal InLine As InLine) As Line

        ' WebId picks the web centre line. Web 0 is used as it is, the last web (WebId = BoxNum)
        ' is first moved a full WebD left, and any web between is moved WebD/2 left.
        Dim WebCenterLine = InLine.WebCenterLine(WebId)
        If WebId = InLine.BoxNum Then
            WebCenterLine = OffSet.OffsetAtLeft(WebCenterLine, WebD)
        ElseIf WebId > 0 Then
            ' Example: an inner web with WebD 0.4 is moved 0.2 left. It is then moved 0.0745 back
            ' right, ending 0.1255 left of its centre line.
            WebCenterLine = OffSet.OffsetAtLeft(WebCenterLine, WebD / 2)
        End If

        ' The offset goes in the opposite direction from the step above, so the result moves back
        ' toward the web centre by CenterToSide.
        Dim DonutLine = OffSet.OffsetAtRight(WebCenterLine, CenterToSide)
        If DonutLine IsNot Nothing Then
            ' Lengthening is skipped when the offset returns Nothing, and Nothing is passed back
            ' to the caller.
            DonutLine = DonutLine.Extend(10, 10)
        End If

        Return DonutLine
    End Function

    ''' <summary>
    ''' 右Donut腹板线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal Bars As Bars, ByVal InLine As InLine) As Line
        ' 腹板构造筋直径(腹板箍筋直径) / 2000 + 腹板童心筋直径 / 2000
        Dim dCenterToSide = Bars.WebBar.HoopBarOutDiameter / 1000 + Math.Max(Bars.XBar.InWebSideXbars(0).OutDiameter, Bars.XBar.OutWebXBar(0).OutDiameter) / 2000

        ' The distance is the same as for the left web line, so the left and right lines of one
        ' web sit symmetrically.
        Dim dDistance = Bars.BarSet.BeamNetCover + dCenterToSide

        Return GetWebRightDonutLine(WebId, WebD, dDistance, InLine)
    End Function

    ''' <summary>
    ''' 右Donut腹板线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double, ByVal InLine As InLine) As Line

        ' This mirrors the left web line. Web 0 is moved a full WebD right, webs below BoxNum are
        ' moved WebD/2 right, and web BoxNum is used unshifted.
        Dim WebCenterLine = InLine.WebCenterLine(WebId)
        If WebId = 0 Then
            WebCenterLine = OffSet.OffsetAtRight(WebCenterLine, WebD)
        ElseIf WebId < InLine.BoxNum Then
            WebCenterLine = OffSet.OffsetAtRight(WebCenterLine, WebD / 2)
        End If

        ' This offset goes left, back toward the web centre, again by CenterToSide.
        Dim DonutLine = OffSet.OffsetAtLeft(WebCenterLine, CenterToSide)

        If DonutLine IsNot Nothing Then
            DonutLine = DonutLine.Extend(10, 10)
        End If

        Return DonutLine
    End Function

#End Region

#Region "箱型Donut上线"

    ''' <summary>
    ''' 箱型Donut上线 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxMidTopDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Line

        ' 箱体上上筋 B - 保护层 - 钢筋直径(下2筋) - 钢筋直径(上上筋)/2
        Dim XBar = Bars.XBar.TopLowX(0)
        ' This uses BaseNetCover rather than BeamNetCover and the first TopLowZBar and TopLowX
        ' bars. Example: 0.04 + 20/1000 + 16/2000 = 0.068.
        Dim dDistance = Bars.BarSet.BaseNetCover + Bars.Zbar.TopLowZBar(0).OutDiameter / 1000 + Bars.XBar.TopLowX(0).OutDiameter / 2000

        ' BoxId indexes the list of box top middle lines, one entry per box.
        Dim BoxMidTopLine = INLine.BoxTopMidLine(BoxId)

        ' Donut上边
        Dim DonutTopLine = OffSet.OffsetAtLeft(BoxMidTopLine, dDistance)
        ' Lengthening by 10 at each end is applied only when the offset produced a line.
        If DonutTopLine IsNot Nothing Then
            DonutTopLine = DonutTopLine.Extend(10, 10)
        End If

        Return DonutTopLine
    End Function


    ''' <summary>
    ''' 左侧倒角上Donut线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxLeftTopChamferDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Pline

        ' B - 保护层 - 钢筋直径(下2筋) - 钢筋直径(下隅筋)/2
        Dim XBar = Bars.XBar.TopLowXBars(0)
        ' ZDiameter is not used later. The offset is the first TopLowXBars bar's
        ' StartLineCenterToSide, not a cover-plus-diameter sum.
        Dim ZDiameter = Bars.Zbar.TopInChamferZBar(0).OutDiameter
        Dim dDistance = XBar.StartLineCenterToSide
        ' 中间 上
        Dim dDX, dDY As Double
        ' Box 0 is the leftmost box, so its left chamfer uses the TopSec side dimensions. Every
        ' other box uses the middle dimensions.
        If BoxId = 0 Then
            dDX = INLine.TopSec.SideDX
            dDY = INLine.TopSec.SideDY
        Else
            dDX = INLine.TopSec.MidDX
            dDY = INLine.TopSec.MidDY
        End If

        Dim LeftTopChamferDonutLine As Pline
        ' A chamfer leg below 0.001 in either direction counts as no chamfer. In that case the
        ' box's top middle Donut line is used instead, already offset and lengthened by 10.
        If dDX < 0.001 Or dDY < 0.001 Then
            Dim MidTopDonutLine = GetBoxMidTopDonutLine(BoxId, Bars, INLine)
            If MidTopDonutLine IsNot Nothing Then LeftTopChamferDonutLine = MidTopDonutLine.ToPline
        Else
            ' The chamfer line must exist for this BoxId whenever both legs are at least 0.001.
            Dim LeftTopChamferLine = INLine.LeftTopCharmferLine(BoxId).ToPline
            LeftTopChamferDonutLine = OffSet.OffsetAtLeft(LeftTopChamferLine, dDistance)
        End If

        If LeftTopChamferDonutLine IsNot Nothing Then
            ' Chamfer lines are lengthened only by 5 at each end. In the fallback this adds to the
            ' 10 already added.
            LeftTopChamferDonutLine = LeftTopChamferDonutLine.Extend(5, 5)
        End If
        Return LeftTopChamferDonutLine
    End Function


    ''' <summary>
    ''' 右侧倒角上Donut线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxRightTopChamferDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Pline

        ' B - 保护层 - 钢筋直径(下2筋) - 钢筋直径(下隅筋)/2
        If BoxId < 0 Then BoxId = 0
        Dim XBar = Bars.XBar.TopLowXBars(0)
        Dim ZDiameter = Bars.Zbar.TopInChamferZBar(0).OutDiameter
        Dim dDistance = XBar.StartLineCenterToSide
        ' 中间 上
        Dim dDX, dDY As Double
        ' BoxId was clamped to 0 above. The box at BoxNum - 1 is the rightmost, so its right
        ' chamfer uses the side dimensions.
        If BoxId = INLine.BoxNum - 1 Then
            dDX = INLine.TopSec.SideDX
            dDY = INLine.TopSec.SideDY
        Else
            dDX = INLine.TopSec.MidDX
            dDY = INLine.TopSec.MidDY
        End If

        Dim RightTopChamferDonutLine As Pline
        ' The same 0.001 test as on the left decides between the top middle Donut line and the
        ' chamfer offset.
        If dDX < 0.001 Or dDY < 0.001 Then
            Dim MidTopDonutLine = GetBoxMidTopDonutLine(BoxId, Bars, INLine)
            If MidTopDonutLine IsNot Nothing Then RightTopChamferDonutLine = MidTopDonutLine.ToPline
        Else
            Dim RightTopChamferLine = INLine.RightTopCharmferLine(BoxId).ToPline
            ' The right chamfer is offset to its right, mirroring the left chamfer's offset to the
            ' left.
            RightTopChamferDonutLine = OffSet.OffsetAtRight(RightTopChamferLine, dDistance)
        End If

        If RightTopChamferDonutLine IsNot Nothing Then
            RightTopChamferDonutLine = RightTopChamferDonutLine.Extend(5, 5)
        End If
        Return RightTopChamferDonutLine
    End Function

#End Region

#Region "箱形Donut下线"


    ''' <summary>
    ''' 箱形Donut下线 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxMidLowDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Line
#Region "检测"
        ' This returns Nothing only when the whole list is missing. BoxId is not range-checked.
        If INLine.BoxLowMidLine Is Nothing Then Return Nothing
#End Region


        Dim XBar = Bars.XBar.LowTopXBars(0)
        Dim ZDiameter = Bars.Zbar.LowTopZBar(0).OutDiameter
        ' ZDiameter and XBar are not used. The distance reads LowTopZBar and LowTopX, for example
        ' 0.04 + 0.016 + 0.008 = 0.064.
        Dim dDistance = Bars.BarSet.BaseNetCover + Bars.Zbar.LowTopZBar(0).OutDiameter / 1000 + Bars.XBar.LowTopX(0).OutDiameter / 2000

        ' Donut线（下，中间）
        Dim BoxMidLowLine = INLine.BoxLowMidLine(BoxId)
        ' The bottom middle line is offset to its right, the opposite side from the top middle
        ' line's offset to its left.
        Dim DonutBoxMidLowLine = OffSet.OffsetAtRight(BoxMidLowLine, dDistance)
        If DonutBoxMidLowLine IsNot Nothing Then
            DonutBoxMidLowLine = DonutBoxMidLowLine.Extend(5, 5)
        End If
        Return DonutBoxMidLowLine
    End Function

    ''' <summary>
    ''' 左侧上倒角Donut下线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxLeftLowChamferDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Line

        ' B - 保护层 - 钢筋直径(上1筋) - 钢筋直径(隅筋)/2
        Dim XBar = Bars.XBar.LowTopXBars(0)
        ' ZDiameter here reads Diameter, not OutDiameter, and is not used. The offset is again
        ' StartLineCenterToSide of the first LowTopXBars bar.
        Dim ZDiameter = Bars.Zbar.LowInChamferZBar(0).Diameter
        Dim dDistance = XBar.StartLineCenterToSide
        ' 中间 下
        Dim dDX, dDY As Double
        ' Box 0 uses the LowSec side dimensions and other boxes use the middle ones, matching the
        ' top chamfer rule.
        If BoxId = 0 Then
            dDX = INLine.LowSec.SideDX
            dDY = INLine.LowSec.SideDY
        Else
            dDX = INLine.LowSec.MidDX
            dDY = INLine.LowSec.MidDY
        End If

        Dim DonutMidLowLine As Line
        ' With either leg below 0.001, the bottom middle Donut line is reused, including its own
        ' lengthening by 5 and its possible Nothing.
        If dDX < 0.001 Or dDY < 0.001 Then
            DonutMidLowLine = GetBoxMidLowDonutLine(BoxId, Bars, INLine)
        Else
            Dim LeftLowCharmferLine = INLine.LeftLowCharmferLine(BoxId)
            DonutMidLowLine = OffSet.OffsetAtRight(LeftLowCharmferLine, dDistance)
        End If
        If DonutMidLowLine IsNot Nothing Then
            ' This returns right away with lengthening by 5 at both ends. The last line is reached
            ' only when the result is Nothing.
            Return DonutMidLowLine.Extend(5, 5)
        End If
        Return DonutMidLowLine

    End Function

    ''' <summary>
    ''' 右侧上倒角Donut下线
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetBoxRightLowChamferDonutLine(ByVal BoxId As Integer, ByVal Bars As Bars, ByVal INLine As InLine) As Line

        ' B - 保护层 - 钢筋直径(上2筋) - 钢筋直径(下隅筋)/2
        Dim XBar = Bars.XBar.LowTopXBars(0)
        Dim ZDiameter = Bars.Zbar.LowInChamferZBar(0).Diameter
        Dim dDistance = XBar.StartLineCenterToSide
        ' 中间 
        Dim dDX, dDY As Double
        ' The rightmost box, BoxNum - 1, takes the LowSec side dimensions. There is no clamping of
        ' negative BoxId here.
        If BoxId = INLine.BoxNum - 1 Then
            dDX = INLine.LowSec.SideDX
            dDY = INLine.LowSec.SideDY
        Else
            dDX = INLine.LowSec.MidDX
            dDY = INLine.LowSec.MidDY
        End If

        Dim DonutMidLowLine As Line
        If dDX < 0.001 Or dDY < 0.001 Then
            DonutMidLowLine = GetBoxMidLowDonutLine(BoxId, Bars, INLine)
        Else
            Dim RightLowCharmferLine = INLine.RightLowCharmferLine(BoxId)
            ' The right bottom chamfer is offset to its left, mirroring the left bottom chamfer's
            ' offset to the right.
            DonutMidLowLine = OffSet.OffsetAtLeft(RightLowCharmferLine, dDistance)
        End If
        If DonutMidLowLine IsNot Nothing Then
            DonutMidLowLine = DonutMidLowLine.Extend(5, 5)
        End If
        Return DonutMidLowLine
    End Function

#End Region


End Class
#End Region
