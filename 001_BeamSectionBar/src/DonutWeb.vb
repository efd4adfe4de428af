Imports Entity.Method
Imports Entity.GetSpread
''' <summary>
''' Bar points on box webs are built in three calls that must run in order: GetWebPt fills WebPt and
''' BoxNum, GetSpaces reads them to choose bar heights per web, and GetDonut turns those heights
''' into points. Calling a later step first leaves it reading unset arrays.
''' </summary>
Public Class DonutWeb
    Friend Bars As Bar.Bars
    Friend Datas As BeamData.Datas
    Private DeckHeight As Double
    Friend PlaneSide As BeamData.PlaneSide
    Private BoxNum As Integer
    Private Alignment As String
    Friend Lr As Double, Rr As Double, MidLinehDis As Double
    Public InLine As BeamData.InLine
    Public OutLine As BeamData.OutLine
    Public X0 As Double
    Friend BasePt() As Double
    ''' <summary>
    ''' One entry per box, indexes 0 to BoxNum. Entry 0 holds the left outer web and entry BoxNum
    ''' the right outer web.
    ''' </summary>
    Public WebPt() As Bar.BasePtWeb
    ''' <summary>
    ''' Built from a separate mid-section outline rather than the section at X0. It is sized by the
    ''' number of web sections in that outline, not by BoxNum.
    ''' </summary>
    Private MidWebPt() As Bar.BasePtWeb
    Private Sys As SystemData.Datas

    ''' <summary>
    ''' Bar heights per box, read as SpreadZi. For a middle box both arrays hold the same SpreadData
    ''' object, so a change made through one side shows on the other.
    ''' </summary>
    Public LeftWebSpace() As Bar.SpreadData, RightWebSpace() As Bar.SpreadData

    ''' <summary>
    ''' Points for the two outer webs only: box 0's left web and box BoxNum's right web. They stay
    ''' Nothing until GetDonut reaches those boxes.
    ''' </summary>
    Public LeftWebSideDonut As List(Of Entity.Point), RightWebSideDonut As List(Of Entity.Point)
    Public WebLeftDonut() As List(Of Entity.Point), WebRightDonut() As List(Of Entity.Point)

    ''' <summary>
    ''' Takes the bars, edge, station and outlines from TopLowPt. When LowTopPt is Nothing it
    ''' returns at once and changes no field.
    ''' </summary>
    Public Sub GetWebPt(ByVal TopLowPt As BasePt, ByVal LowTopPt As BasePt, ByVal LowLowPt As BasePt)

        If LowTopPt Is Nothing Then Exit Sub
        Bars = TopLowPt.Bars
        PlaneSide = TopLowPt.Edge
        Datas = TopLowPt.Edge.Datas
        Sys = Datas.MySys
        X0 = TopLowPt.X0
        OutLine = TopLowPt.OutLine
        InLine = TopLowPt.InLine
        ' The beam height at X0 is needed below to build the mid outline at the same depth as this
        ' section.
        DeckHeight = Datas.vSection.GetBeamHeight(X0)
        Dim OutSec As DataIO.DataOutSec = OutLine.OutSec
        BoxNum = InLine.BoxNum
        ReDim WebPt(BoxNum)
        For i = 0 To BoxNum
            WebPt(i) = New Bar.BasePtWeb(i)
            WebPt(i).GetBasePt(TopLowPt, LowTopPt, LowLowPt)
        Next
        ' The mid section uses the largest web height at X0. Its outline must run GetOutPLine
        ' before the InLine is built from it, and GetInPLines must run before WebSec is counted.
        Dim MaxWebHeight As Double = Datas.GetMaxWebHeightX(X0)
        Dim MidOutLine As New BeamData.OutLine(BeamData.OutSec.GetMidOutSecData(X0, PlaneSide), DeckHeight)
        MidOutLine.GetOutPLine()
        Dim MidInLine As New BeamData.InLine(MidOutLine, PlaneSide, MaxWebHeight)
        MidInLine.GetInPLines()


        Dim TopDeckLowWebBasePt As New Bar.BasePtTopDeckLow(MaxWebHeight, Bars, PlaneSide, MidOutLine, MidInLine)
        TopDeckLowWebBasePt.GetBasePt()
        Dim LowDeckTopWebBasePt As New Bar.BasePtLowDeckTop(MaxWebHeight, Bars, PlaneSide, MidOutLine, MidInLine)
        LowDeckTopWebBasePt.GetBasePt()
        Dim LowDeckLowWebBasePt As New Bar.BasePtLowDeckLow(MaxWebHeight, Bars, PlaneSide, MidOutLine, MidInLine)
        LowDeckLowWebBasePt.GetBasePt()
        ' The count minus one gives an upper bound, so MidWebPt gets exactly one entry per web
        ' section.
        Dim WebNum = MidInLine.WebSec.Count - 1
        ReDim MidWebPt(WebNum)
        For i = 0 To WebNum
            MidWebPt(i) = New Bar.BasePtWeb(i)
            MidWebPt(i).GetBasePt(TopDeckLowWebBasePt, LowDeckTopWebBasePt, LowDeckLowWebBasePt)
        Next i
    End Sub
    ''' <summary>
    ''' Looks up the inner-web-side X bar at X0 afresh on every call, including each use inside the
    ''' GetSpaces loop.
    ''' </summary>
    Private Function XBar() As Bar.Data
        XBar = Bar.Data.GetSectionBarI(Datas, Bars.XBar.InWebSideXbars, X0)
    End Function
    ''' <summary>
    ''' Box 0's left web and box BoxNum's right web get their own spacing first. The opposite web of
    ''' each of these boxes then reuses those heights as candidates. With BoxNum = 0, only the i = 0
    ''' branch runs, so GetRightWebSpace is never called.
    ''' </summary>
    Public Sub GetSpaces()
        ReDim LeftWebSpace(BoxNum), RightWebSpace(BoxNum)
        For i = 0 To BoxNum
            If i = 0 Then
                LeftWebSpace(i) = GetLeftWebSpace(WebPt(0).WebLeftLowLowPt)
                If LeftWebSpace(i) IsNot Nothing Then
                    ' The outer web is spread at its minimum spacing. The resulting SpreadZi
                    ' becomes the candidate list for the inner web of the same box.
                    LeftWebSpace(i).GetSpreadZi(LeftWebSpace(i).MinSpace, True)
                    RightWebSpace(i) = GetWebSpace(WebPt(i).WebRightTopLowPt, WebPt(i).WebRightLowTopPt,
                                                   XBar.SpreadSpace, LeftWebSpace(i).SpreadZi)
                End If
            ElseIf i = BoxNum Then
                RightWebSpace(i) = GetRightWebSpace(WebPt(BoxNum).WebRightLowLowPt)
                If RightWebSpace(i) IsNot Nothing Then
                    RightWebSpace(i).GetSpreadZi(RightWebSpace(i).MinSpace, True)
                    LeftWebSpace(i) = GetWebSpace(WebPt(i).WebLeftTopLowPt, WebPt(i).WebLeftLowTopPt,
                                                  XBar.SpreadSpace, RightWebSpace(i).SpreadZi)
                End If
            Else
                LeftWebSpace(i) = GetMidWebSpace(WebPt(i).WebLeftTopLowPt, WebPt(i).WebLeftLowTopPt, XBar.SpreadSpace)
                If LeftWebSpace(i) IsNot Nothing Then
                    LeftWebSpace(i).GetSpreadZi(LeftWebSpace(i).MinSpace, True)
                    ' Middle boxes share one set of heights, so their left and right webs get bars
                    ' at identical levels.
                    RightWebSpace(i) = LeftWebSpace(i)
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Depends on GetSpaces having filled LeftWebSpace and RightWebSpace for every box. A Nothing
    ''' entry yields a Nothing point list for that web.
    ''' </summary>
    Public Sub GetDonut(ByVal Alignment As Entity.Alignment)
        Dim XBar As Bar.Data = Bar.Data.GetSectionBarI(Datas, Bars.XBar.InWebSideXbars, X0)
        Dim LeftBar As Bar.Data, RightBar As Bar.Data
        If Bars.BarSet.InWebXBarDivide = SystemData.InWebBarDivideStyle.JStyle Then
            LeftBar = Bars.XBar.InWebSideXbars(0)
        Else
            LeftBar = Nothing
        End If
        RightBar = Bars.XBar.OutWebXBar(0)
        Me.Alignment = Alignment

        ReDim WebLeftDonut(BoxNum), WebRightDonut(BoxNum)
        For i = 0 To BoxNum
            If i = 0 Then
                ' A radius above 0.001 marks the outer web as rounded. Its points are then spaced
                ' along the arc polyline instead of being projected from heights on a straight web
                ' line.
                If OutLine.OutSec.LeftR1 > 0.001 Then
                    WebLeftDonut(i) = GetLeftArcWebSideDonut()
                    ' The generator is called a second time, so WebLeftDonut(0) and
                    ' LeftWebSideDonut come from separate calls.
                    LeftWebSideDonut = GetLeftArcWebSideDonut()
                Else
                    WebLeftDonut(i) = GetWebLeftSideDonut(i, LeftWebSpace(i))
                    LeftWebSideDonut = GetWebLeftSideDonut(i, LeftWebSpace(i))
                End If
            Else
                WebLeftDonut(i) = GetWebLeftSideDonut(i, LeftWebSpace(i))
            End If
            If i = BoxNum Then
                If OutLine.OutSec.RightR1 > 0.001 Then
                    WebRightDonut(i) = GetRightArcWebSideDonut()
                    RightWebSideDonut = GetRightArcWebSideDonut()
                Else
                    WebRightDonut(i) = GetWebRightSideDonut(i, RightWebSpace(i))
                    RightWebSideDonut = GetWebRightSideDonut(i, RightWebSpace(i))
                End If
            Else
                WebRightDonut(i) = GetWebRightSideDonut(i, RightWebSpace(i))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Both spacing properties come from the first outer-web X bar, the same bar the arc webs are
    ''' spread with.
    ''' </summary>
    Public ReadOnly Property MinSpreadSpace As Double
        Get
            Return Bars.XBar.OutWebXBar(0).MinSpreadSpace
        End Get
    End Property
    Public ReadOnly Property SpreadSpace As Double
        Get
            Return Bars.XBar.OutWebXBar(0).SpreadSpace
        End Get
    End Property
    ''' <summary>
    ''' Starts from the first LowLowXBar's distance from its centre line to the plane. If any
    ''' low-low bar at X0 is the second of a double pair, it adds the first bar's OutDiameter
    ''' divided by 1000. For example, 0.05 plus 25/1000 gives 0.075.
    ''' </summary>
    Private Function GetMaxLowDisinWebtoPlane() As Double
        Dim LowLowOnlyOne As Boolean
        Dim Lbar() As Bar.Data = Bar.Data.GetSectionBars(Datas, Bars.XBar.LowLowXBar, X0)
        LowLowOnlyOne = False
        For i = 0 To UBound(Lbar)
            If Lbar(i).TheDouble = Bar.DoubleBarIndex.TheSecond Then
                LowLowOnlyOne = True
                Exit For
            End If
        Next i
        GetMaxLowDisinWebtoPlane = Bars.XBar.LowLowXBar(0).LineCenterToPlane
        If LowLowOnlyOne Then
            GetMaxLowDisinWebtoPlane += Lbar(0).OutDiameter / 1000

        End If
        ' FormatNumber rounds to three decimals and returns text, which is converted back to
        ' Double on assignment.
        GetMaxLowDisinWebtoPlane = FormatNumber(GetMaxLowDisinWebtoPlane, 3)
    End Function


    ''' <summary>
    ''' Index 1 of the point array is the vertical coordinate. The spread runs from the low-low
    ''' point up to the left top-low point. The bottom end is excluded, the top end is included, and
    ''' the spacing is aligned toward the higher end.
    ''' </summary>
    Private Function GetLeftWebSpace(ByVal i() As Double) As Bar.SpreadData
        Dim Zi As Double, Zj As Double
        GetLeftWebSpace = New Bar.SpreadData(Bars.XBar.OutWebXBar(0))
        Zi = i(1)
        ' When the first LowLowInWebXBar is the second of a double pair, the start is raised by
        ' its Diameter so the lowest web bar clears it.
        If Bars.XBar.LowLowInWebXBar(0).TheDouble = Bar.DoubleBarIndex.TheSecond Then
            Zi += Bars.XBar.LowLowInWebXBar(0).Diameter
        End If
        Zj = WebPt(0).WebLeftTopLowPt(1)
        GetLeftWebSpace.Zi = Zi
        GetLeftWebSpace.Zj = Zj
        GetLeftWebSpace.IncludeZi = False
        GetLeftWebSpace.IncludeZj = True
        GetLeftWebSpace.AlignMode = Entity.Alignment.Higher
    End Function
    ''' <summary>
    ''' Mirror of GetLeftWebSpace for the right outer web, ending at the top-low point of box
    ''' BoxNum.
    ''' </summary>
    Private Function GetRightWebSpace(ByVal i() As Double) As Bar.SpreadData
        Dim Zi As Double, Zj As Double
        GetRightWebSpace = New Bar.SpreadData(Bars.XBar.OutWebXBar(0))
        Zi = i(1)
        If Bars.XBar.LowLowInWebXBar(0).TheDouble = Bar.DoubleBarIndex.TheSecond Then
            Zi += Bars.XBar.LowLowInWebXBar(0).Diameter
        End If
        Zj = WebPt(BoxNum).WebRightTopLowPt(1)
        GetRightWebSpace.Zi = Zi
        GetRightWebSpace.Zj = Zj
        GetRightWebSpace.IncludeZi = False
        GetRightWebSpace.IncludeZj = True
        GetRightWebSpace.AlignMode = Entity.Alignment.Higher
    End Function
    ''' <summary>
    ''' zi is the top-low height and zj the low-top height. Candidates are kept only when they lie
    ''' more than 0.03 inside both ends. With zj = 0.5 and zi = 2.0, the candidates 0.52, 1.0 and
    ''' 1.98 leave only 1.0. The two ends are added only when their slab haunch MidDY exceeds 0.04.
    ''' </summary>
    Private Function GetWebSpace(ByVal i() As Double, ByVal o() As Double, ByVal p As Double, Optional ByVal zmin() As Double = Nothing) As Bar.SpreadData
        Dim zi As Double, zj As Double
        zi = i(1)
        zj = o(1)
        Dim z() As Double
        ' A fixed buffer of 1001 slots is trimmed to the filled count afterwards.
        ReDim z(1000)
        Dim count As Integer
        If InLine.LowSec.MidDY > 0.04 Then
            z(count) = zj
            count += 1
        End If
        If zmin IsNot Nothing Then
            For m = 0 To UBound(zmin)
                If zmin(m) > zj + 0.03 And zmin(m) < zi - 0.03 Then
                    z(count) = zmin(m)
                    count += 1
                End If
            Next m
        End If
        If InLine.TopSec.MidDY > 0.04 Then
            z(count) = zi
            count += 1
        End If
        GetWebSpace = New Bar.SpreadData(XBar)
        ' With no heights at all, SpreadZi is Nothing, and the side-donut builders then return
        ' Nothing for that web.
        If count > 0 Then
            ReDim Preserve z(count - 1)

            GetWebSpace.SpreadZi = z.Clone
        Else
            GetWebSpace.SpreadZi = Nothing
        End If
    End Function
    ''' <summary>
    ''' Middle webs get no outer-web candidates. Heights come from GetSpreadXi between -100 and the
    ''' top-low height at spacing p with Higher alignment. The top end is included only when the top
    ''' slab MidDY exceeds 0.04.
    ''' </summary>
    Private Function GetMidWebSpace(ByVal TopLowPt() As Double, ByVal LowTopPt() As Double, _
                                ByVal p As Double) As Bar.SpreadData
        GetMidWebSpace = Nothing
        If TopLowPt Is Nothing Or LowTopPt Is Nothing Then Exit Function
        Dim zi As Double, zj As Double
        zi = TopLowPt(1)
        zj = LowTopPt(1)

        Dim u As Boolean = False
        If InLine.TopSec.MidDY > 0.04 Then u = True
        Dim z() As Double = GetSpreadXi(-100, zi, p, p / 4, Entity.Alignment.Higher, _
                                        True, u, 0)
        Maths.Array.MintoMax(z)

        ' The loop keeps only heights more than 0.03 above the low-top point, with that point
        ' itself first when the low slab MidDY exceeds 0.04.
        Dim y(UBound(z)) As Double, count As Integer
        If InLine.LowSec.MidDY > 0.04 Then
            y(count) = zj
            count = count + 1
        End If
        For m = 0 To UBound(z)
            If z(m) > zj + 0.03 Then
                y(count) = z(m)
                count = count + 1
            End If
        Next m

        ' When nothing is kept, the result is an empty array rather than Nothing, so the later
        ' point list is empty instead of Nothing.
        ReDim Preserve y(count - 1)

        GetMidWebSpace = New Bar.SpreadData(XBar)
        GetMidWebSpace.SpreadZi = y.Clone
    End Function

    ''' <summary>
    ''' The left arc line is measured, and positions along its length from 0 to the full length are
    ''' spread at the outer-web bar spacing, with half that spacing as the further argument. Points
    ''' are then placed by distance along the polyline.
    ''' </summary>
    Private Function GetLeftArcWebSideDonut() As List(Of Entity.Point)
        Dim LeftWebLine As Entity.Pline, LeftWebDonutLine As Entity.Pline
        Dim OLine As New OutDonutLine(OutLine, Bars)
        LeftWebLine = OLine.GetLeftWebArcDonutLine
        LeftWebDonutLine = LeftWebLine
        Dim LeftWebLength As Double = LeftWebDonutLine.Length
        Dim Space As Double = Bars.XBar.OutWebXBar(0).SpreadSpace
        Dim SpreadXi As Double() = GetSpreadXi(0, LeftWebLength, Space, Space / 2,
                                               0, True, False, 0)
        GetLeftArcWebSideDonut = GetAtPlineDonut(LeftWebDonutLine, SpreadXi)
    End Function
    ''' <summary>
    ''' Same procedure on the right arc donut line. The local names keep the Left prefix although
    ''' the line is the right one.
    ''' </summary>
    Private Function GetRightArcWebSideDonut() As List(Of Entity.Point)
        Dim LeftWebLine As Entity.Pline, LeftWebDonutLine As Entity.Pline
        Dim OLine As New OutDonutLine(OutLine, Bars)
        LeftWebLine = OLine.GetRightWebArcDonutLine
        LeftWebDonutLine = LeftWebLine
        Dim LeftWebLength As Double = LeftWebDonutLine.Length
        Dim Space As Double = Bars.XBar.OutWebXBar(0).SpreadSpace

        Dim SpreadXi As Double() = GetSpreadXi(0, LeftWebLength, Space, Space / 2,
                                               0, True, False, 0)
        GetRightArcWebSideDonut = GetAtPlineDonut(LeftWebDonutLine, SpreadXi)
    End Function
    ''' <summary>
    ''' Returns Nothing when the web has no spacing or no heights. Otherwise the heights go through
    ''' Maths.Array.MintoMax before each one is offset onto this web's donut line.
    ''' </summary>
    Public Function GetWebLeftSideDonut(ByVal MidWebId As Integer, _
                                        ByVal BarSpace As Bar.SpreadData) As List(Of Entity.Point)
        If BarSpace Is Nothing OrElse BarSpace.SpreadZi Is Nothing Then Return Nothing
        Dim SpreadXi() As Double = BarSpace.SpreadZi
        Maths.Array.MintoMax(SpreadXi)

        ' The donut line depends on the box index and that web section's WebH, so each box gets
        ' its own line.
        Dim WebLeftDonutLine As Entity.Line = DonutLine.GetWebLeftDonutLine(MidWebId, InLine.WebSec(MidWebId).WebH, Bars, InLine)
        GetWebLeftSideDonut = LinetoPt(SpreadXi, WebLeftDonutLine)
    End Function
    Public Function GetWebRightSideDonut(ByVal MidWebId As Integer, _
                                         ByVal BarSpace As Bar.SpreadData) As List(Of Entity.Point)
        If BarSpace Is Nothing OrElse BarSpace.SpreadZi Is Nothing Then Return Nothing
        Dim SpreadXi() As Double = BarSpace.SpreadZi
        Maths.Array.MintoMax(SpreadXi)

        Dim WebLeftDonutLine As Entity.Line = DonutLine.GetWebRightDonutLine(MidWebId, InLine.WebSec(MidWebId).WebH, Bars, InLine)
        GetWebRightSideDonut = LinetoPt(SpreadXi, WebLeftDonutLine)
    End Function

    ''' <summary>
    ''' Nothing input gives a Nothing result by default. Otherwise each height becomes one point, in
    ''' the order of the array.
    ''' </summary>
    Private Function LinetoPt(ByVal zi() As Double, ByVal Line As Entity.Line) As List(Of Entity.Point)
        If zi Is Nothing Then Exit Function
        Dim j As Integer
        Dim Alllist As New List(Of Entity.Point)
        Dim pt As Entity.Point
        For j = 0 To UBound(zi)
            pt = New Entity.Point
            pt.Pt = VOffsetPt(Line, zi(j))
            Alllist.Add(pt)
        Next j
        LinetoPt = Alllist
    End Function
    ''' <summary>
    ''' Polyline overload of the same conversion, used when the web line is a polyline rather than a
    ''' single line.
    ''' </summary>
    Private Function LinetoPt(ByVal zi() As Double, ByVal Pline As Entity.Pline) As List(Of Entity.Point)
        If zi Is Nothing Then Exit Function
        Dim j As Integer
        Dim Alllist As New List(Of Entity.Point)
        Dim pt As Entity.Point
        For j = 0 To UBound(zi)
            pt = New Entity.Point
            pt.Pt = VOffsetPt(Pline, zi(j))
            Alllist.Add(pt)
        Next j
        LinetoPt = Alllist
    End Function
End Class
