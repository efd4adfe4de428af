Imports BeamData
Imports Entity
Imports Shape

Public Class OutDonutLine
    ''' <summary>
    ''' Outer outline of the section; every trim line, corner and offset curve in this class is
    ''' built from its points and radii.
    ''' </summary>
    Private Frame As OutLine
    ''' <summary>
    ''' Bar sizes and cover; every donut offset distance below is read from it on each access, none
    ''' is cached.
    ''' </summary>
    Private Bars As Bars

    ''' <summary>
    ''' Only stores the two references; nothing is computed until a property or function is called.
    ''' </summary>
    Public Sub New(ByVal OutLine As OutLine, ByVal Bars As Bars)
        Frame = OutLine
        Me.Bars = Bars
    End Sub

    '上面甜甜圈線外緣至梁外緣
    Public ReadOnly Property TopDonutCenterToEdge() As Double
        Get
            ' Example: BeamNetCover 0.04, TopTopZbarOutDiameter 13 and TopTopXBar(0).OutDiameter
            ' 25 give 0.04 + 0.013 + 0.0125 - 0.0001 = 0.0654; the stirrup diameter is divided by
            ' 1000 and the bar diameter by 2000, so only half the bar width is added.
            With Bars
                '因為上甜甜圈線是上上鋼筋圓中心至梁外緣
                Return .BarSet.BeamNetCover + .Zbar.TopTopZbarOutDiameter / 1000 + .XBar.TopTopXBar(0).OutDiameter / 2000 - 0.0001
            End With
        End Get
    End Property

    '下面甜甜圈線外緣至梁外緣
    Public ReadOnly Property LowDonutCenterToEdge() As Double
        Get
            ' Same sum as the top one but with the bottom stirrup and the first LowLowXBar. For
            ' example, 0.04 + 16/1000 + 32/2000 - 0.0001 = 0.0719.
            With Bars
                '因為下甜甜圈線是下下鋼筋圓中心至梁外緣
                Return .BarSet.BeamNetCover + .Zbar.LowLowZbarOutDiameter / 1000 + .XBar.LowLowXBar(0).OutDiameter / 2000 - 0.0001
            End With
        End Get
    End Property

    ''' <summary>
    ''' 在肋部(腹板)右下角的圓弧最底面處的甜甜圈線左端至梁外緣
    ''' </summary>
    Public ReadOnly Property WebSideDonutCenterToEdge() As Double
        Get
            ' Uses the hoop bar and the first OutWebXBar, and subtracts 0.0002 rather than 0.0001.
            ' This value is the inward offset used for both web arcs, both arm curves and the side
            ' lines of GetOutLowTurnPoint.
            Return Bars.BarSet.BeamNetCover + Bars.WebBar.HoopBarOutDiameter / 1000 + Bars.XBar.OutWebXBar(0).OutDiameter / 2000 - 0.0002

        End Get
    End Property

    ''' <summary>
    ''' 右下角的圓弧最底面處的左下甜甜圈線右端至梁外緣
    ''' </summary>
    Public ReadOnly Property ArmSideDonutCenterToEdge() As Double '前面是R1後面是R2
        Get
            '當成一個半徑
            Return Bars.BarSet.BeamNetCover + Bars.Zbar.TopLowZbarOutDiameter / 1000 + Bars.XBar.LArmLowXBar(0).OutDiameter / 2000 - 0.0002
        End Get
    End Property

#Region "RealDonutLine"
    ''' <summary>
    ''' Returns Nothing when no bar data was given. Otherwise it returns a copy of the frame's top
    ''' line shifted straight down by TopDonutCenterToEdge.
    ''' </summary>
    Public Function GetTopTopDonutLine() As Pline
        If Bars Is Nothing Then Return Nothing
        With Bars
            Dim Offset As Double = TopDonutCenterToEdge
            ' The negative DY moves every vertex down, into the beam, by the offset; x values are
            ' unchanged.
            Return VOffset(Frame.TopLine, -Offset)
        End With
    End Function

    ''' <summary>
    ''' Takes the bottom turn curve from GetOutLowTurnPoint, converts it to a polyline, cuts it with
    ''' TrimRight at the vertical line x = 0 and lengthens both ends by 10.
    ''' </summary>
    Public Function GetLeftWebLeftSideDonutLine() As Pline
        With Bars
            '與「左下甜甜圈線」相同高度，在腹部內的肋部圓弧最左端
            Dim Offset As Double = .BarSet.BeamNetCover + Math.Max(.Zbar.LArmLowZbarOutDiameter, .WebBar.HoopBarOutDiameter) / 1000 + .XBar.LowLowXBar(0).OutDiameter / 2000
            Dim Pline As Pline = GetOutLowTurnPoint.GetPLine(0.1)
            ' The cut is at x = 0. The arm trim lines put the left side at -LeftL and the right
            ' side at +RightL, so the origin lies between the two sides.
            Dim TrimLine As Entity.Line = Entity.Line.GetVLine(0)
            Return GetTrim.TrimRight(Pline, TrimLine, False).Extend(10, 10)
        End With
    End Function

    ''' <summary>
    ''' Mirror of GetLeftWebLeftSideDonutLine. It uses the same curve and the same x = 0 line, but
    ''' TrimLeft keeps the other side.
    ''' </summary>
    Public Function GetRightWebRightSideDonutLine() As Pline
        With Bars
            '與「左下甜甜圈線」相同高度，在腹部內的肋部圓弧最左端
            Dim Offset As Double = .BarSet.BeamNetCover + Math.Max(.Zbar.LArmLowZbarOutDiameter, .WebBar.HoopBarOutDiameter) / 1000 + .XBar.LowLowXBar(0).OutDiameter / 2000
            Dim Pline As Pline = GetOutLowTurnPoint.GetPLine(0.1)
            Dim TrimLine As Entity.Line = Entity.Line.GetVLine(0)
            Return GetTrim.TrimLeft(Pline, TrimLine, False).Extend(10, 10)
        End With
    End Function
#End Region

#Region "WebLeftDonutLine"
    ''' <summary>
    ''' Cuts the left outline between the top-arc tangent line and the bottom-left corner line, then
    ''' offsets the remaining piece inward by WebSideDonutCenterToEdge.
    ''' </summary>
    Public Function GetLeftWebArcDonutLine() As Pline
        Dim Pline As Pline = GetLeftSideLine()
        Dim LeftLine As Entity.Line = GetBottomLeftCornerTrimLine()
        ' Nothing when LeftR1 is below 0.01; it is handed to Trim as is.
        Dim LeftLine2 As Entity.Line = GetLeftArcTanTrimLine()

        Pline = GetTrim.Trim(Pline, LeftLine2, LeftLine)
        Pline = OffSet.OffsetAtLeft(Pline, WebSideDonutCenterToEdge)
        Return Pline
    End Function

    ''' <summary>
    ''' Right-hand counterpart: the right outline is cut between the bottom-right corner line and
    ''' the right top-arc tangent line, then offset with OffsetAtRight.
    ''' </summary>
    Public Function GetRightWebArcDonutLine() As Pline
        Dim Pline As Pline = GetRightSideLine()
        Dim LeftLine As Entity.Line = GetBottomRightCornerTrimLine()
        Dim RightLine As Entity.Line = GetRightArcTanTrimLine()

        Pline = GetTrim.Trim(Pline, LeftLine, RightLine)
        Pline = OffSet.OffsetAtRight(Pline, WebSideDonutCenterToEdge)
        Return Pline
    End Function
#End Region

#Region "ArmLeftDonutLine"
    ''' <summary>
    ''' Cuts the left outline between the arm trim line and the top-arc tangent line, giving the
    ''' stretch under the left arm, then offsets it inward by WebSideDonutCenterToEdge.
    ''' </summary>
    Public Function GetLeftArmLowDonutLine() As Pline
        Dim Pline As Pline = GetLeftSideLine()
        Dim LeftLine As Entity.Line = GetLeftArmTrimLine()
        Dim RightLine As Entity.Line = GetLeftArcTanTrimLine()

        Pline = GetTrim.Trim(Pline, LeftLine, RightLine)
        Pline = OffSet.OffsetAtLeft(Pline, WebSideDonutCenterToEdge)
        Return Pline
    End Function

    ''' <summary>
    ''' Right-hand counterpart; the tangent line is passed first and the arm trim line second, then
    ''' the result is offset with OffsetAtRight.
    ''' </summary>
    Public Function GetRightArmLowDonutLine() As Pline
        Dim Pline As Pline = GetRightSideLine()
        Dim LeftLine As Entity.Line = GetRightArcTanTrimLine()
        Dim RightLine As Entity.Line = GetRightArmTrimLine()

        Pline = GetTrim.Trim(Pline, LeftLine, RightLine)
        Pline = OffSet.OffsetAtRight(Pline, WebSideDonutCenterToEdge)
        Return Pline
    End Function

    ''' <summary>
    ''' Builds the full left outline as five corners in order: end of the arm side, arm mid point,
    ''' top corner filleted with LeftR1, bottom-line start filleted with LeftR2, then bottom-line
    ''' end. The curve is converted to a polyline with GetPLine(0.1).
    ''' </summary>
    Public Function GetLeftSideLine() As Pline
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            ' Clone copies the Double array, so later work on the curve cannot move the arm-side
            ' point; DirectCast is needed because Clone returns Object.
            CornerPt.Pt = DirectCast(ForOutLine.GetLeftArmSide(Frame.OutSec).Pt2.Clone, Double())
            ' The first and last corners take radius 0, so no arc is built at them.
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftTopCorner
            CornerPt.Radius = Frame.OutSec.LeftR1

        End With
        ' Added after the With block ends, but it is the same Curve, so the top corner still lands
        ' third in the list.
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        ' Cloned like the arm point, so the curve does not share the frame bottom line's arrays.
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = Frame.OutSec.LeftR2
        Curve.Corner.Add(CornerPt)


        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Return Curve.GetPLine(0.1)
    End Function

    ''' <summary>
    ''' Mirror of GetLeftSideLine. It uses the right arm, RightR1 and RightR2, and walks the bottom
    ''' line from Pt2 back to Pt1.
    ''' </summary>
    Public Function GetRightSideLine() As Pline
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = DirectCast(ForOutLine.GetRightArmSide(Frame.OutSec).Pt2.Clone, Double())
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightTopCorner
            CornerPt.Radius = Frame.OutSec.RightR1

        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = Frame.OutSec.RightR2
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Return Curve.GetPLine(0.1)
    End Function
#End Region

#Region "pLineTrimLine"
    ''' <summary>
    ''' Vertical line at x = -LeftL + ArmSideDonutCenterToEdge. For example, LeftL 1.2 and an offset
    ''' of 0.0654 put it at x = -1.1346. It spans y from -100 to 100 and is then lengthened by 10 at
    ''' each end.
    ''' </summary>
    Private Function GetLeftArmTrimLine() As Entity.Line
        Dim Line As New Entity.Line

        Dim Offset As Double = ArmSideDonutCenterToEdge

        With Frame
            Line.Pt1(0) = -.OutSec.LeftL + Offset
            Line.Pt1(1) = -100
            Line.Pt2(0) = Line.Pt1(0)
            Line.Pt2(1) = 100

            Line = Line.Extend(10, 10)

        End With

        Return Line
    End Function

    ''' <summary>
    ''' Mirror at x = RightL - ArmSideDonutCenterToEdge; it reads RightL from OutSec directly rather
    ''' than through Frame.
    ''' </summary>
    Private Function GetRightArmTrimLine() As Entity.Line
        Dim Line As New Entity.Line

        Dim Offset As Double = ArmSideDonutCenterToEdge

        With Frame.OutSec
            Line.Pt1(0) = .RightL - Offset
            Line.Pt1(1) = -100
            Line.Pt2(0) = Line.Pt1(0)
            Line.Pt2(1) = 100

            Line = Line.Extend(10, 10)

        End With

        Return Line
    End Function

    ''' <summary>
    ''' 左下
    ''' </summary>
    Public Function GetBottomLeftCornerTrimLine() As Entity.Line
        ' Picks one of two trim lines, depending on whether the bottom-left corner is filleted.
        Dim Line As New Entity.Line

        Dim Offset As Double = WebSideDonutCenterToEdge

        ' For a fillet over 0.01, the line runs from the bottom line's start through the lower arc
        ' centre, so it meets the arc along its radius. Otherwise it is a vertical line set
        ' WebSideDonutCenterToEdge in from the corner, and it is not extended.
        If Frame.OutSec.LeftR2 > 0.01 Then
            Line.Pt1 = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
            Line.Pt2 = DirectCast(Frame.LeftLowArcCenter.Clone, Double())

            Line = Line.Extend(10, 10)
        Else

            Line.Pt1(0) = Frame.BottomLine.Pt1(0) + Offset
            Line.Pt1(1) = -100
            Line.Pt2(0) = Line.Pt1(0)
            Line.Pt2(1) = 100

        End If

        Return Line
    End Function

    ''' <summary>
    ''' 右下
    ''' </summary>
    Public Function GetBottomRightCornerTrimLine() As Entity.Line
        Dim Line As New Entity.Line

        Dim Offset As Double = WebSideDonutCenterToEdge

        ' Same choice as on the left, using RightR2, the bottom line's end point and
        ' RightLowArcCenter. The vertical line is set back toward the left by the offset.
        If Frame.OutSec.RightR2 > 0.01 Then
            Line.Pt1 = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
            Line.Pt2 = DirectCast(Frame.RightLowArcCenter.Clone, Double())
            Line = Line.Extend(10, 10)
        Else
            Line.Pt1(0) = Frame.BottomLine.Pt2(0) - Offset
            Line.Pt1(1) = -100
            Line.Pt2(0) = Line.Pt1(0)
            Line.Pt2(1) = 100
        End If

        Return Line
    End Function

    ''' <summary>
    ''' 左上
    ''' </summary>
    Public Function GetLeftTopArcCenter() As Double()
        ' Builds a three-corner curve: arm mid point, top corner with LeftR1, bottom-line start.
        ' The same build is repeated in the mid point and tangent point functions, so a change in
        ' corner order must be made in all of them.
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.LeftArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftTopCorner
            CornerPt.Radius = Frame.OutSec.LeftR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        ' Fills in the arc values of each corner. Center, ArcMidPt and the tangent points of
        ' Corner(1) are read only after this call.
        Curve.GetArcProrperty(0.1)
        ' Index 1 is the top corner, the only corner here with a radius.
        Return Curve.Corner(1).Center
    End Function

    ''' <summary>
    ''' 右上
    ''' </summary>
    Public Function GetRightTopArcCenter() As Double()
        ' Right-hand version, built from RightArmMidPt, RightTopCorner with RightR1, and the
        ' bottom line's end point.
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.RightArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightTopCorner
            CornerPt.Radius = Frame.OutSec.RightR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).Center
    End Function

    ''' <summary>
    ''' Same three-corner curve as GetLeftTopArcCenter; it returns the arc's mid point instead of
    ''' its centre.
    ''' </summary>
    Public Function GetLeftTopArcMidPt() As Double()
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.LeftArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftTopCorner
            CornerPt.Radius = Frame.OutSec.LeftR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).ArcMidPt
    End Function


    ''' <summary>
    ''' Same right-hand curve as GetRightTopArcCenter; it returns the arc's mid point.
    ''' </summary>
    Public Function GetRightTopArcMidPt() As Double()
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.RightArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightTopCorner
            CornerPt.Radius = Frame.OutSec.RightR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).ArcMidPt
    End Function

    ''' <summary>
    ''' 左下的TANPTX
    ''' </summary>
    Public Function GetLeftArmLowArcTanPt() As Double()
        ' Same left curve; it returns LeftTanPt of the top arc, whose x value places the vertical
        ' line in GetLeftArcTanTrimLine.
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.LeftArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftTopCorner
            CornerPt.Radius = Frame.OutSec.LeftR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).LeftTanPt
    End Function


    ''' <summary>
    ''' 右下的TANPTX
    ''' </summary>
    Public Function GetRightArmLowArcTanPt() As Double()
        ' Same right curve; it also returns LeftTanPt, and GetRightArcTanTrimLine takes its x from
        ' this point.
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.RightArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightTopCorner
            CornerPt.Radius = Frame.OutSec.RightR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).LeftTanPt
    End Function


    ''' <summary>
    ''' Same left curve; it returns the other tangent point of the top arc, RightTanPt.
    ''' </summary>
    Public Function GetLeftWebSideArcTanPt() As Double()
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.LeftArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.LeftTopCorner
            CornerPt.Radius = Frame.OutSec.LeftR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt1.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).RightTanPt
    End Function

    ''' <summary>
    ''' Same right curve; it returns RightTanPt.
    ''' </summary>
    Public Function GetRightWebSideArcTanPt() As Double()
        Dim Curve As New Curve
        Dim CornerPt As New CornerPt
        With Curve
            CornerPt.Pt = Frame.RightArmMidPt
            CornerPt.Radius = 0
            .Corner.Add(CornerPt)

            CornerPt = New CornerPt
            CornerPt.Pt = Frame.RightTopCorner
            CornerPt.Radius = Frame.OutSec.RightR1
        End With
        Curve.Corner.Add(CornerPt)

        CornerPt = New CornerPt
        CornerPt.Pt = DirectCast(Frame.BottomLine.Pt2.Clone, Double())
        CornerPt.Radius = 0
        Curve.Corner.Add(CornerPt)

        Curve.GetArcProrperty(0.1)
        Return Curve.Corner(1).RightTanPt
    End Function

    Private Function GetLeftArcTanTrimLine() As Entity.Line
        ' A top fillet under 0.01 gives no tangent point, so the callers receive Nothing as their
        ' trim line.
        If Frame.OutSec.LeftR1 < 0.01 Then Return Nothing
        Dim Pt() As Double = GetLeftArmLowArcTanPt()
        Dim Line As New Entity.Line

        ' Only the x value of the tangent point is kept. The line spans y from -100 to 100 and,
        ' unlike the arm lines, is not extended.
        Line.Pt1(0) = Pt(0)
        Line.Pt1(1) = -100
        Line.Pt2(0) = Line.Pt1(0)
        Line.Pt2(1) = 100

        Return Line
    End Function

    Private Function GetRightArcTanTrimLine() As Entity.Line
        ' Same rule for RightR1, using the tangent point from GetRightArmLowArcTanPt.
        If Frame.OutSec.RightR1 < 0.01 Then Return Nothing
        Dim Pt() As Double = GetRightArmLowArcTanPt()
        Dim Line As New Entity.Line

        Line.Pt1(0) = Pt(0)
        Line.Pt1(1) = -100
        Line.Pt2(0) = Line.Pt1(0)
        Line.Pt2(1) = 100
        Return Line
    End Function

    ''' <summary>
    ''' 下部的左右轉折點
    ''' </summary>
    Public Function GetOutLowTurnPoint() As Curve
        '這是因為傳入的值是為了要裡面的位置計算，所以為了要定出外緣的位置，在計算時，已經預留距離所以要另外抓值，不用原本的。
        Dim DonutLow As Double = LowDonutCenterToEdge

        ' Both distances come from Bars alone, so they are computed before Frame is checked.
        Dim DonutWeb As Double = WebSideDonutCenterToEdge

        Dim LeftLine As Entity.Line
        Dim RightLine As Entity.Line

        With Frame
            ' With has already read Frame once; this check comes before any member of it is used.
            If Frame Is Nothing Then Return Nothing
            ' Each side line runs from the lower corner up to the top corner, so its Pt2 is the
            ' upper end used for the start and end corners below.
            LeftLine = New Entity.Line
            LeftLine.Pt1 = DirectCast(.LeftLowCorner.Clone, Double())
            LeftLine.Pt2 = DirectCast(.LeftTopCorner.Clone, Double())
            RightLine = New Entity.Line
            RightLine.Pt1 = DirectCast(.RightLowCorner.Clone, Double())
            RightLine.Pt2 = DirectCast(.RightTopCorner.Clone, Double())
            ' Copy(False) gives a separate bottom line, so the offset below does not change the
            ' frame's own line.
            Dim BottomLine As Pline = .BottomLine.Copy(False)
            LeftLine = OffSet.OffsetAtRight(LeftLine, DonutWeb)
            RightLine = OffSet.OffsetAtLeft(RightLine, DonutWeb)
            ' The bottom line is offset by the bottom distance, while the two sides use the web
            ' distance.
            BottomLine = OffSet.OffsetAtLeft(BottomLine, DonutLow)

            ' Each lower fillet radius is reduced by the larger offset and held at zero or above.
            ' For example, a fillet of 0.15 with offsets 0.08 and 0.07 becomes 0.07; a fillet of
            ' 0.05 becomes 0.
            Dim MaxDonut As Double = Math.Max(DonutWeb, DonutLow)
            Dim LowRR1 As Double = Math.Max(0, .LeftLowFilletR - MaxDonut)
            Dim LowRR2 As Double = Math.Max(0, .RightLowFilletR - MaxDonut)
            Dim Curve As New Curve
            With Curve
                Dim CornerPt As New CornerPt
                ' With no lower-left fillet (under 0.001), the curve starts at the offset bottom
                ' line's start; otherwise it starts at the top end of the offset left side.
                If Frame.OutSec.LeftR2 < 0.001 Then
                    CornerPt.Pt = DirectCast(BottomLine.Pt1.Clone, Double())
                Else
                    CornerPt.Pt = LeftLine.Pt2
                End If
                CornerPt.Radius = 0
                .Corner.Add(CornerPt)

                CornerPt = New CornerPt
                ' The inner bottom-left corner is where the offset side meets the offset bottom,
                ' rounded with the reduced radius.
                CornerPt.Pt = Cross.GetIntersection(LeftLine, BottomLine)
                CornerPt.Radius = LowRR1
                .Corner.Add(CornerPt)

                CornerPt = New CornerPt

                CornerPt.Pt = Cross.GetIntersection(RightLine, BottomLine)
                CornerPt.Radius = LowRR2
                .Corner.Add(CornerPt)

                CornerPt = New CornerPt
                ' Mirrors the start point choice for the right end, using RightR2.
                If Frame.OutSec.RightR2 < 0.001 Then
                    CornerPt.Pt = DirectCast(BottomLine.Pt2.Clone, Double())
                Else
                    CornerPt.Pt = RightLine.Pt2
                End If
                CornerPt.Radius = LowRR2

                .Corner.Add(CornerPt)
            End With
            ' Returns the Curve itself rather than a polyline; the web side donut functions
            ' convert it with GetPLine(0.1).
            Return Curve
        End With
    End Function

#End Region

    ''' <summary>
    ''' Builds a new polyline with the same number of points, each keeping its x and having DY added
    ''' to its y. For example, (0.5, 0) with DY -0.0654 becomes (0.5, -0.0654). The input is not
    ''' changed, and an input with no points gives an empty result.
    ''' </summary>
    Public Shared Function VOffset(ByVal Pline1 As Entity.Pline, ByVal DY As Double) As Entity.Pline
        Dim RVal As New Entity.Pline
        For I As Integer = 0 To Pline1.PtNum - 1
            ' A new Point for each vertex, so the result holds its own point objects.
            Dim Pt As New Entity.Point
            Pt.Pt(0) = Pline1.Pts(I).Pt(0)
            Pt.Pt(1) = Pline1.Pts(I).Pt(1) + DY
            RVal.Pts.Add(Pt)
        Next
        Return RVal
    End Function


End Class
