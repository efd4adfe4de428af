Imports System.Math

Imports BeamData
Imports Entity
Imports Entity.Cross
Imports Entity.Intersection

'''<summary>支座横断面钢筋的基点</summary>
Partial Public Class BasePtLowDeckLow
    Inherits Bar.BasePtXbar


    ''' <summary>
    ''' Offset from a web's track reference to the first bar line. GetBasePt fills it from
    ''' ComputeWebBaseOffset, and it must be set before BuildWebBasePoints or GetInHoopPt read
    ''' it.
    ''' </summary>
    Friend FirstBaseOffset As Double

    ''' <summary>
    ''' Offset used for the second set of base points. It equals FirstBaseOffset, plus half an
    ''' in-web bar diameter when any in-web bar is laid horizontally side by side.
    ''' </summary>
    Friend SecondBaseOffset As Double


    ''' <summary>
    ''' Only stores the section data in the base class; no point arrays exist until GetBasePt is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal X0 As Double, ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub

    '''<summary>Z筋</summary>
    Public Overridable ReadOnly Property Zbar() As Data()
        Get
            ' Returns the LowLowZBar bars that are present at station X0.
            Return Data.GetSectionBars(Beam, Bars.Zbar.LowLowZBar, X0)
        End Get
    End Property

    '''<summary>侧面筋</summary>
    Public Overridable ReadOnly Property InWebXbar() As Data()
        Get
            ' Returns the in-web bars at X0. Both offset computations read element 0, so at
            ' least one bar must be present at the section.
            Return Data.GetSectionBars(Beam, Bars.XBar.LowLowInWebXBar, X0)
        End Get
    End Property

    '''<summary>箍筋</summary>
    Public Overridable ReadOnly Property Hoopbar() As Data()
        Get
            ' Can return Nothing when no hoop bar reaches X0; ComputeWebBaseOffset handles
            ' that case.
            Return Data.GetSectionBars(Beam, Bars.WebBar.HoopBar, X0)
        End Get
    End Property

    ''' <summary>
    ''' Distance from the web's track reference to the centre of the in-web bar: net cover, plus
    ''' the full outer diameter of the hoop, plus half the outer diameter of the in-web bar.
    ''' Diameters are divided by 1000 and 2000, so they are in thousandths of the cover's unit.
    ''' Example: cover 0.03, hoop 12 and in-web 16 give 0.03 + 0.012 + 0.008 = 0.050. The sum is
    ''' rounded to three decimals through FormatNumber.
    ''' </summary>
    Friend Function ComputeWebBaseOffset() As Double
        Dim CoverS As Double

        Dim v As Data() = Hoopbar
        ' Falls back to the full hoop bar set when none is found at this section, so v(0)
        ' still has a diameter to read.
        If v Is Nothing Then v = Bars.WebBar.HoopBar

        CoverS = Bars.BarSet.BeamNetCover + v(0).OutDiameter / 1000 + InWebXbar(0).OutDiameter / 2000
        ComputeWebBaseOffset = FormatNumber(CoverS, 3)
    End Function

    ''' <summary>
    ''' Starts from ComputeWebBaseOffset and adds half the first in-web bar's diameter once, and
    ''' only once, if any in-web bar is marked 水平并列 in either TheDouble or Layer. Exit For stops
    ''' a second addition. Example: 0.050 + 16/2000 = 0.058. With no side-by-side bar, the
    ''' result equals FirstBaseOffset.
    ''' </summary>
    Friend Function ComputeAdjustedBaseOffset() As Double
        Dim CoverS As Double


        CoverS = ComputeWebBaseOffset()
        Dim v As Integer
        For v = 0 To UBound(InWebXbar)
            If InWebXbar(v).TheDouble = DoubleBarIndex.水平并列 Or _
                InWebXbar(v).Layer = BarLayer.水平并列 Then
                CoverS += InWebXbar(0).OutDiameter / 2000
                Exit For
            End If
        Next
        ComputeAdjustedBaseOffset = CoverS
    End Function

    '''<summary>轨道线</summary>
    Public Overridable Function GetDonutLine() As Entity.Pline
        ' Both outer bottom corners must have R2 above 0.001 to take the rounded-corner path.
        ' That path uses the lower turning curve from OutDonutLine, converted to a polyline
        ' with parameter 0.1. Otherwise the LowLow track line is used through Copy(False).
        If OutLine.OutSec.LeftR2 > 0.001 And OutLine.OutSec.RightR2 > 0.001 Then
            Dim OutDonutLine As Bar.OutDonutLine = New Bar.OutDonutLine(OutLine, Bars)
            Dim LowTurnPoint As Shape.Curve = OutDonutLine.GetOutLowTurnPoint

            GetDonutLine = LowTurnPoint.GetPLine(0.1)
        Else
            Return DonutLine.GetLowLowDonutLine(Bars, OutLine).Copy(False)
        End If
    End Function

    '''<summary>左底板轨道线</summary>
    Public Overridable Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' Only web 0 with a rounded left corner takes the corner trim line. Every other case
        ' builds the line from the web centre line.
        If WebId = 0 And OutLine.OutSec.LeftR2 > 0.001 Then
            Dim OutDonutLine As Bar.OutDonutLine = New Bar.OutDonutLine(OutLine, Bars)

            Return OutDonutLine.GetBottomLeftCornerTrimLine
        Else
            Dim vWebLine As Entity.Line = InLine.WebCenterLine(WebId)
            ' The last web (BoxNum) is shifted left by its full WebD and interior webs by half
            ' of it; web 0 keeps its centre line. The line is then shifted right by
            ' CenterToSide. Example: interior web, WebD 0.5, offset 0.05 gives 0.25 left, then
            ' 0.05 back to the right.
            If WebId = InLine.BoxNum Then

                vWebLine = Entity.OffSet.OffsetAtLeft(vWebLine, WebD)
            ElseIf WebId > 0 Then
                '影响配筋
                vWebLine = Entity.OffSet.OffsetAtLeft(vWebLine, WebD / 2)
            End If

            GetWebLeftDonutLine = Entity.OffSet.OffsetAtRight(vWebLine, CenterToSide)
            ' Extending both ends by 10 lets the short web line still reach the track polyline
            ' when they are intersected.
            If Not GetWebLeftDonutLine Is Nothing Then GetWebLeftDonutLine = GetWebLeftDonutLine.Extend(10, 10)
        End If

    End Function

    '''<summary>右底板轨道线</summary>
    Public Overridable Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' Mirrors GetWebLeftDonutLine. The rounded right corner applies only to the last web,
        ' web 0 is shifted right by its full WebD, interior webs by half, and the final shift
        ' goes left by CenterToSide.
        If WebId = BoxNum And OutLine.OutSec.RightR2 > 0.001 Then
            Dim OutDonutLine As Bar.OutDonutLine = New Bar.OutDonutLine(OutLine, Bars)

            Return OutDonutLine.GetBottomRightCornerTrimLine
        Else
            Dim vWebLine As Entity.Line = InLine.WebCenterLine(WebId)
            If WebId = 0 Then
                vWebLine = Entity.OffSet.OffsetAtRight(vWebLine, WebD)
            ElseIf WebId < InLine.BoxNum Then
                vWebLine = Entity.OffSet.OffsetAtRight(vWebLine, WebD / 2)
            End If
            GetWebRightDonutLine = Entity.OffSet.OffsetAtLeft(vWebLine, CenterToSide)
            If Not GetWebRightDonutLine Is Nothing Then GetWebRightDonutLine = GetWebRightDonutLine.Extend(10, 10)
        End If
    End Function

    ''' <summary>
    ''' The order matters: both offsets must be set before BuildWebBasePoints and GetInHoopPt,
    ''' which read them.
    ''' </summary>
    Public Overrides Sub GetBasePt()
        FirstBaseOffset = ComputeWebBaseOffset()
        SecondBaseOffset = ComputeAdjustedBaseOffset()

        BuildWebBasePoints()
        GetInHoopPt()
    End Sub

    ''' <summary>
    ''' Arrays run 0..BoxNum, one slot per web. For each web, the left and right side lines are
    ''' intersected with one shared track line, first at FirstBaseOffset (Pt1) and then at
    ''' SecondBaseOffset (Pt2).
    ''' </summary>
    Friend Overridable Sub BuildWebBasePoints()
        ReDim WebLeftPt1(BoxNum)
        ReDim WebRightPt1(BoxNum)
        ReDim WebLeftPt2(BoxNum)
        ReDim WebRightPt2(BoxNum)


        ' The track line is built once and reused for every web and both offsets.
        Dim DonutLine As Entity.Pline = GetDonutLine()

        Dim v As Integer

        Dim LeftSide As Entity.Line
        Dim RightSide As Entity.Line

        For v = 0 To BoxNum
            ' Uses the WebH from InLine.WebSec, whereas GetInHoopPt uses the thickness range
            ' of Beam.Webs.
            LeftSide = GetWebLeftDonutLine(v, InLine.WebSec(v).WebH, FirstBaseOffset)
            RightSide = GetWebRightDonutLine(v, InLine.WebSec(v).WebH, FirstBaseOffset)

            WebLeftPt1(v) = New Point
            WebRightPt1(v) = New Point

            WebLeftPt1(v).Pt = IntersectLeftWeb(v, LeftSide, DonutLine)
            WebRightPt1(v).Pt = IntersectRightWeb(v, RightSide, DonutLine)


            LeftSide = GetWebLeftDonutLine(v, InLine.WebSec(v).WebH, SecondBaseOffset)
            RightSide = GetWebRightDonutLine(v, InLine.WebSec(v).WebH, SecondBaseOffset)

            WebLeftPt2(v) = New Point
            WebRightPt2(v) = New Point

            WebLeftPt2(v).Pt = IntersectLeftWeb(v, LeftSide, DonutLine)
            WebRightPt2(v).Pt = IntersectRightWeb(v, RightSide, DonutLine)
        Next
    End Sub

    ''' <summary>
    ''' For each web, four point pairs are computed from two thicknesses and two offsets. Min
    ''' uses WebH(i) and Max uses MinWebH2(i), each at FirstBaseOffset; the "2" pairs repeat
    ''' both at SecondBaseOffset. The x of the Max pairs is then refitted to the in-web bar
    ''' spacing.
    ''' </summary>
    Public Sub GetInHoopPt()
        Dim i As Integer

        Dim LeftSide As Entity.Line
        Dim RightSide As Entity.Line

        Dim WebH() As Double = Nothing
        ' Sized from Beam.Webs but indexed up to BoxNum below, so Beam.Webs must hold at least
        ' BoxNum + 1 webs.
        ReDim WebH(UBound(Beam.Webs))

        Dim MinWebH2() As Double = Nothing
        ReDim MinWebH2(UBound(Beam.Webs))


        For i = 0 To UBound(Beam.Webs)
            ' WebH(i) and MinWebH2(i) are passed to GetWebThicknessRange. The values they hold
            ' after the call drive all four point sets.
            BeamData.Web.GetWebThicknessRange(Beam.Webs(i), WebH(i), MinWebH2(i))
        Next

        ReDim WebLeftMinPt(BoxNum)
        ReDim WebRightMinPt(BoxNum)
        ReDim WebLeftMaxPt(BoxNum)
        ReDim WebRightMaxPt(BoxNum)

        ReDim WebLeftMaxPt2(BoxNum)
        ReDim WebRightMaxPt2(BoxNum)
        ReDim WebLeftMinPt2(BoxNum)
        ReDim WebRightMinPt2(BoxNum)


        ' The track line is rebuilt here, so this method can be called on its own after the
        ' offsets are set.
        Dim DonutLine As Entity.Pline = GetDonutLine()


        For i = 0 To BoxNum
            LeftSide = GetWebLeftDonutLine(i, WebH(i), FirstBaseOffset)
            RightSide = GetWebRightDonutLine(i, WebH(i), FirstBaseOffset)

            WebLeftMinPt(i) = New Point
            WebRightMinPt(i) = New Point

            WebLeftMinPt(i).Pt = IntersectLeftWeb(i, LeftSide, DonutLine)
            WebRightMinPt(i).Pt = IntersectRightWeb(i, RightSide, DonutLine)

            WebLeftMaxPt(i) = New Point
            WebRightMaxPt(i) = New Point

            LeftSide = GetWebLeftDonutLine(i, MinWebH2(i), FirstBaseOffset)
            RightSide = GetWebRightDonutLine(i, MinWebH2(i), FirstBaseOffset)

            WebLeftMaxPt(i).Pt = IntersectLeftWeb(i, LeftSide, DonutLine)
            WebRightMaxPt(i).Pt = IntersectRightWeb(i, RightSide, DonutLine)


            WebLeftMaxPt2(i) = New Point
            WebRightMaxPt2(i) = New Point

            LeftSide = GetWebLeftDonutLine(i, MinWebH2(i), SecondBaseOffset)
            RightSide = GetWebRightDonutLine(i, MinWebH2(i), SecondBaseOffset)

            WebLeftMaxPt2(i).Pt = IntersectLeftWeb(i, LeftSide, DonutLine)
            WebRightMaxPt2(i).Pt = IntersectRightWeb(i, RightSide, DonutLine)

            WebLeftMinPt2(i) = New Point
            WebRightMinPt2(i) = New Point

            LeftSide = GetWebLeftDonutLine(i, WebH(i), SecondBaseOffset)
            RightSide = GetWebRightDonutLine(i, WebH(i), SecondBaseOffset)

            WebLeftMinPt2(i).Pt = IntersectLeftWeb(i, LeftSide, DonutLine)
            WebRightMinPt2(i).Pt = IntersectRightWeb(i, RightSide, DonutLine)
        Next

        Dim vSpreadSpace As Double
        ' The spacing comes from the first in-web bar only and is applied to every web.
        vSpreadSpace = InWebXbar(0).SpreadSpace

        Dim SS As GetSpread
        Dim v() As Double = Nothing

        Dim Left1 As Double
        Dim Right1 As Double

        ' Runs only where both second-offset Max points were found. It assumes the
        ' first-offset Max points of the same web exist too.
        For i = 0 To BoxNum
            '水平并列布置
            If Not WebLeftMaxPt2(i) Is Nothing AndAlso Not WebLeftMaxPt2(i).Pt Is Nothing And _
                Not WebRightMaxPt2(i) Is Nothing AndAlso Not WebRightMaxPt2(i).Pt Is Nothing Then

                Left1 = WebLeftMaxPt2(i).Pt(0)
                Right1 = WebRightMaxPt2(i).Pt(0)

                ' GetSpread with average alignment fits the span between the two x values to
                ' spacing vSpreadSpace. The StartX and EndX read after GetAverageSpace replace
                ' only the x coordinates; the y coordinates from the intersection stay.
                SS = New GetSpread(Left1, Right1, Alignment.Average)

                v = SS.GetAverageSpace(vSpreadSpace, 0)

                WebLeftMaxPt2(i).Pt(0) = SS.StartX
                WebRightMaxPt2(i).Pt(0) = SS.EndX

                ' The same refit is applied to the first-offset Max pair, so both layers share
                ' a spacing-aligned start and end.
                Left1 = WebLeftMaxPt(i).Pt(0)
                Right1 = WebRightMaxPt(i).Pt(0)

                SS = New GetSpread(Left1, Right1, Alignment.Average)

                v = SS.GetAverageSpace(vSpreadSpace, 0)

                WebLeftMaxPt(i).Pt(0) = SS.StartX
                WebRightMaxPt(i).Pt(0) = SS.EndX

            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns the intersection of the track polyline with the side line as a coordinate array.
    ''' It may be Nothing when they do not meet, which is why GetInHoopPt checks Pt before using
    ''' it. The web index is passed so an override can vary the result per web.
    ''' </summary>
    Friend Overridable Function IntersectLeftWeb(ByVal i As Integer, ByVal LeftSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        IntersectLeftWeb = Entity.Cross.GetIntersection(xDonutCenterLine, LeftSide)
    End Function

    ''' <summary>
    ''' Same as IntersectLeftWeb, for the right side line of a web.
    ''' </summary>
    Friend Overridable Function IntersectRightWeb(ByVal i As Integer, ByVal RightSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        IntersectRightWeb = Entity.Cross.GetIntersection(xDonutCenterLine, RightSide)
    End Function
End Class

'''<summary>支座横断面钢筋的基点</summary>
Partial Public Class BasePtLowDeckTop
    Inherits Bar.BasePtLowDeckLow



    ''' <summary>
    ''' Builds the upper layer on top of the lower-layer logic. Points are created only when
    ''' GetBasePt is called.
    ''' </summary>
    Public Sub New(ByVal X0 As Double, ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        MyBase.New(X0, Bars, Edge, OutLine, InLine)
    End Sub


    ''' <summary>
    ''' Default property. Every BoxId yields InLine.LowSec.SideDX. A value below 0.001, together
    ''' with LeftDY, selects the no-chamfer branch in GetLeftCharmfer0 and GetLeftCharmfer1.
    ''' </summary>
    Default Public Overridable ReadOnly Property LeftDX(ByVal BoxId As Double) As Double
        '在进入支座后第一根底板钢筋的横向间距
        Get
            If BoxId = 0 Then
                Return InLine.LowSec.SideDX
            Else
                Return InLine.LowSec.SideDX
            End If
        End Get

    End Property

    ''' <summary>
    ''' Every BoxId yields InLine.LowSec.SideDY.
    ''' </summary>
    Public Overridable ReadOnly Property LeftDY(ByVal BoxId As Double) As Double
        '在进入支座后第一根底板钢筋的纵向间距
        Get
            If BoxId = 0 Then
                Return InLine.LowSec.SideDY
            Else
                Return InLine.LowSec.SideDY
            End If
        End Get

    End Property


    ''' <summary>
    ''' Every BoxId yields SideDX. RightDX and RightDY choose the branch in GetRightCharmfer0
    ''' and GetRightCharmfer1.
    ''' </summary>
    Public Overridable ReadOnly Property RightDX(ByVal BoxId As Double) As Double
        '在进入支座后第一根底板钢筋的横向间距
        Get
            If BoxId = BoxNum - 1 Then
                Return InLine.LowSec.SideDX
            Else
                Return InLine.LowSec.SideDX
            End If
        End Get

    End Property

    ''' <summary>
    ''' Every BoxId yields SideDY.
    ''' </summary>
    Public Overridable ReadOnly Property RightDY(ByVal BoxId As Double) As Double
        '在进入支座后第一根底板钢筋的纵向间距
        Get

            If BoxId = BoxNum - 1 Then
                Return InLine.LowSec.SideDY
            Else
                Return InLine.LowSec.SideDY
            End If
        End Get

    End Property

    '''<summary>侧面筋</summary>
    Public Overrides ReadOnly Property InWebXbar() As Data()
        Get
            ' Because this override switches to LowTopXBars, the inherited
            ' ComputeWebBaseOffset and ComputeAdjustedBaseOffset measure the upper-layer bars.
            Return Data.GetSectionBars(Beam, Bars.XBar.LowTopXBars, X0)
        End Get
    End Property

    '''<summary>底板负筋</summary>
    Public Overrides ReadOnly Property Zbar() As Data()
        Get
            Return Data.GetSectionBars(Beam, Bars.Zbar.LowTopZBar, X0)
        End Get
    End Property

    '''<summary>钝角轨道线</summary>
    Public Overridable Function GetBoxMidDonutLine(ByVal BoxId As Integer) As Entity.Line
        ' Track line through the middle of box BoxId, taken from the DonutLine helper.
        Return DonutLine.GetBoxMidLowDonutLine(BoxId, Bars, InLine)
    End Function

    ''' <summary>
    ''' The mid line of box 0 is extended by 10 and 100 at its ends and turned into a polyline.
    ''' It serves as the track for the outer faces of the first and last webs in
    ''' BuildWebBasePoints.
    ''' </summary>
    Public Overloads Overrides Function GetDonutLine() As Entity.Pline
        Dim MidLine As Line = GetBoxMidDonutLine(0)
        Return MidLine.Extend(10, 100).ToPline
    End Function

    ''' <summary>
    ''' Calls GetCharmferPt instead of GetInHoopPt, so the Min/Max hoop points stay as the base
    ''' class last left them.
    ''' </summary>
    Public Overrides Sub GetBasePt()
        FirstBaseOffset = ComputeWebBaseOffset()
        SecondBaseOffset = ComputeAdjustedBaseOffset()

        BuildWebBasePoints()
        GetCharmferPt()
    End Sub

    Friend Overrides Sub BuildWebBasePoints()
        '在倒钝角处布筋,建立轨道线，在轨道线的基础上确定所有基点

        ReDim WebLeftPt1(BoxNum)
        ' All four arrays are resized, but only the Pt1 pair is filled below. The Pt2 entries
        ' stay Nothing.
        ReDim WebRightPt1(BoxNum)
        ReDim WebLeftPt2(BoxNum)
        ReDim WebRightPt2(BoxNum)


        Dim DonutLine As Entity.Pline = GetDonutLine()
        Dim V As Integer

        Dim LeftSide As Line
        Dim RightSide As Line

        Dim LeftSidePline As Pline
        Dim RightSidePline As Pline
        ' Box i lies between web i and web i+1, so a web's left side meets the right chamfer
        ' of the box to its left, and its right side meets the left chamfer of the box to its
        ' right. The outer faces of web 0 and web BoxNum use the overall track line instead.
        ' Example: with BoxNum 2, web 1 meets box 0's right chamfer on its left and box 1's
        ' left chamfer on its right.
        For V = 0 To BoxNum

            WebLeftPt1(V) = New Point
            WebRightPt1(V) = New Point

            LeftSide = GetWebLeftDonutLine(V, InLine.WebSec(V).WebH, FirstBaseOffset)
            RightSide = GetWebRightDonutLine(V, InLine.WebSec(V).WebH, FirstBaseOffset)
            If V = 0 Then
                LeftSidePline = DonutLine
                RightSidePline = GetLeftCharmferDonutLine(V, InLine)
            ElseIf V = BoxNum Then

                LeftSidePline = GetRightCharmferDonutLine(V - 1, InLine)

                RightSidePline = DonutLine
            Else
                LeftSidePline = GetRightCharmferDonutLine(V - 1, InLine)

                RightSidePline = GetLeftCharmferDonutLine(V, InLine)
            End If

            WebLeftPt1(V).Pt = Entity.Cross.GetIntersection(LeftSidePline, LeftSide)
            WebRightPt1(V).Pt = Entity.Cross.GetIntersection(RightSidePline, RightSide)
        Next

    End Sub


    ''' <summary>
    ''' Chamfer track line at the lower left corner of box BoxID, as a polyline for
    ''' intersection.
    ''' </summary>
    Public Overridable Function GetLeftCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As InLine) As Entity.Pline
        Return DonutLine.GetBoxLeftLowChamferDonutLine(BoxID, Bars, SecInLine).ToPline
    End Function


    ''' <summary>
    ''' Chamfer track line at the lower right corner of box BoxID.
    ''' </summary>
    Public Overridable Function GetRightCharmferDonutLine(ByVal BoxID As Integer, ByVal SecInLine As InLine) As Entity.Pline
        Return DonutLine.GetBoxRightLowChamferDonutLine(BoxID, Bars, SecInLine).ToPline
    End Function

    ''' <summary>
    ''' One entry per box, 0..BoxNum-1. With BoxNum 0 the arrays are empty and the loop does not
    ''' run. Point 0 lies on the box's mid track line and point 1 on the adjoining web's track
    ''' line.
    ''' </summary>
    Public Overridable Sub GetCharmferPt()
        ReDim LeftCharmferPt0(0 To BoxNum - 1)
        ReDim LeftCharmferPt1(0 To BoxNum - 1)
        ReDim RightCharmferPt0(0 To BoxNum - 1)
        ReDim RightCharmferPt1(0 To BoxNum - 1)

        Dim V As Integer

        For V = 0 To BoxNum - 1
            LeftCharmferPt0(V) = New Point
            LeftCharmferPt1(V) = New Point
            RightCharmferPt0(V) = New Point
            RightCharmferPt1(V) = New Point

            LeftCharmferPt0(V).Pt = GetLeftCharmfer0(V)
            LeftCharmferPt1(V).Pt = GetLeftCharmfer1(V)
            RightCharmferPt0(V).Pt = GetRightCharmfer0(V)
            RightCharmferPt1(V).Pt = GetRightCharmfer1(V)
        Next


    End Sub


    ''' <summary>
    ''' Without chamfer spacing, the track line of web i's right face is intersected with the
    ''' box mid line. Otherwise the left chamfer line is used. This calls the four-argument
    ''' DonutLine helper, not this class's own GetWebRightDonutLine.
    ''' </summary>
    Private Function GetLeftCharmfer0(ByVal i As Integer) As Double()
        Dim vLDX As Double = LeftDX(i)
        Dim vLDY As Double = LeftDY(i)
        Dim MidLine As Entity.Line = GetBoxMidDonutLine(i)


        Dim vWebSec As List(Of WebSec) = InLine.WebSec
        If vLDX < 0.001 And vLDY < 0.001 Then
            Dim LeftSide As Pline = DonutLine.GetWebRightDonutLine(i, vWebSec(i).WebH, Bars, InLine).ToPline
            Return Entity.Cross.GetIntersection(LeftSide, MidLine)
        Else
            Dim LeftSide As Pline = GetLeftCharmferDonutLine(i, InLine)

            Return Entity.Cross.GetIntersection(LeftSide, MidLine)
        End If
    End Function

    ''' <summary>
    ''' Meets web i's right-face track line with the chamfer line, or with the mid line when
    ''' both spacings are under 0.001. In that case, point 0 and point 1 fall on the same
    ''' intersection.
    ''' </summary>
    Private Function GetLeftCharmfer1(ByVal i As Integer) As Double()
        Dim vLDX As Double = LeftDX(i)
        Dim vLDY As Double = LeftDY(i)

        Dim vWebSec As List(Of WebSec) = InLine.WebSec
        Dim vLine As Line = DonutLine.GetWebRightDonutLine(i, vWebSec(i).WebH, Bars, InLine)

        If vLDX < 0.001 And vLDY < 0.001 Then
            Dim LeftSide As Pline = GetBoxMidDonutLine(i).ToPline
            Return Entity.Cross.GetIntersection(LeftSide, vLine)
        Else
            Dim LeftSide As Pline = GetLeftCharmferDonutLine(i, InLine)

            Return Entity.Cross.GetIntersection(LeftSide, vLine)
        End If
    End Function

    ''' <summary>
    ''' Mirror of GetLeftCharmfer0. The box's right side borders web i+1, so that web's
    ''' left-face track line is used; i + 1 must not exceed BoxNum.
    ''' </summary>
    Private Function GetRightCharmfer0(ByVal i As Integer) As Double()
        Dim vLDX As Double = RightDX(i)
        Dim vLDY As Double = RightDY(i)
        Dim MidLine As Line = GetBoxMidDonutLine(i)


        Dim vWebSec As List(Of WebSec) = InLine.WebSec
        If vLDX < 0.001 And vLDY < 0.001 Then
            Dim LeftSide As Pline = DonutLine.GetWebLeftDonutLine(i + 1, vWebSec(i + 1).WebH, Bars, InLine).ToPline
            Return Entity.Cross.GetIntersection(LeftSide, MidLine)
        Else
            Dim LeftSide As Pline = GetRightCharmferDonutLine(i, InLine)

            Return Entity.Cross.GetIntersection(LeftSide, MidLine)
        End If
    End Function

    ''' <summary>
    ''' Mirror of GetLeftCharmfer1 against web i+1's left-face track line. Without chamfer
    ''' spacing, it coincides with point 0 of the same box.
    ''' </summary>
    Private Function GetRightCharmfer1(ByVal i As Integer) As Double()
        Dim vLDX As Double = RightDX(i)
        Dim vLDY As Double = RightDY(i)


        Dim vWebSec As List(Of WebSec) = InLine.WebSec

        Dim vLine As Line = DonutLine.GetWebLeftDonutLine(i + 1, vWebSec(i + 1).WebH, Bars, InLine)
        If vLDX < 0.001 And vLDY < 0.001 Then
            Dim LeftSide As Pline = GetBoxMidDonutLine(i).ToPline
            Return Entity.Cross.GetIntersection(LeftSide, vLine)
        Else
            Dim LeftSide As Pline = GetRightCharmferDonutLine(i, InLine)

            Return Entity.Cross.GetIntersection(LeftSide, vLine)
        End If
    End Function

End Class
