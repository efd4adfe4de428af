Partial Public Class BasePtLowDeckLow

    ''' <summary>
    ''' Holds the computed reference points. GetBasePt replaces it with a new object on every
    ''' call, and GetInHoopPt fills more arrays on that same object, so GetBasePt must run
    ''' first.
    ''' </summary>
    Public BasePt As BasePt
    Public InLine As BeamData.InLine
    Public OutLine As BeamData.OutLine
    Friend Bars As Bar.Bars
    ''' <summary>
    ''' Index of the last web, which is WebSec.Count - 1. Three webs give 2, and every per-web
    ''' point array is sized BoxNum + 1.
    ''' </summary>
    Public BoxNum As Integer
    ''' <summary>
    ''' leftpart and rightpart are the two offsets from a web, taken from GetVerticalSpace and
    ''' GetHeight1. GetBasePt sets them, and GetWebPt and GetInHoopPt read them.
    ''' </summary>
    Friend Spacings(), leftpart, rightpart As Double
    Friend Section As BeamData.PlaneSide
    Friend Data As BeamData.Datas
    Public X0 As Double


    Public Sub New(ByVal X0 As Double, ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal OutLine As BeamData.OutLine, ByVal InLine As BeamData.InLine)
        Me.X0 = X0
        Me.Bars = Bars
        Me.Section = Edge
        Me.Data = Edge.Datas
        Me.OutLine = OutLine
        Me.InLine = InLine
        BoxNum = InLine.WebSec.Count - 1

    End Sub


    Public Overridable ReadOnly Property Zbar() As Bar.Data()
        Get
            Return Bar.Data.GetSectionBars(Data, Bars.Zbar.LowLowZBar, X0)
        End Get


    End Property

    Public Overridable ReadOnly Property InWebXbar() As Bar.Data()
        Get
            Return Bar.Data.GetSectionBars(Data, Bars.XBar.LowLowInWebXBar, X0)
        End Get
    End Property
    Public Overridable ReadOnly Property Hoopbar() As Bar.Data()
        Get
            Return Bar.Data.GetSectionBars(Data, Bars.WebBar.HoopBar, X0)
        End Get
    End Property

    Friend Function GetVerticalSpace() As Double
        Dim Space As Double
        ' When no hoop bars are found at section X0, this falls back to the full hoop list of
        ' the web bars, so Hoopbar(0) still has a diameter to read.
        Dim Hoopbar() As Bar.Data = Me.Hoopbar
        If Hoopbar Is Nothing Then
            Hoopbar = Me.Bars.WebBar.HoopBar
        End If

        ' The result is cover plus one hoop diameter plus half an X-bar diameter. The hoop
        ' diameter is divided by 1000 and the X-bar diameter by 2000 to take its half. For
        ' example, cover 0.04, hoop 12 and X-bar 20 give 0.04 + 0.012 + 0.010 = 0.062.
        Space = Bars.BarSet.BeamNetCover + Hoopbar(0).OutDiameter / 1000 + InWebXbar(0).OutDiameter / 2000
        ' FormatNumber rounds to three decimals and returns text, which is converted back to
        ' Double on assignment.
        GetVerticalSpace = FormatNumber(Space, 3)

    End Function
    Friend Function GetHeight1() As Double
        Dim Height As Double
        Height = GetVerticalSpace()

        ' Adds half a diameter once if any bar at this section is flagged double or lies in
        ' layer 0. The half always comes from bar 0, and Exit For stops it being added twice.
        ' Continuing the example, 0.062 becomes 0.072.
        For i = 0 To UBound(InWebXbar)
            If InWebXbar(i).TheDouble = 1 Or InWebXbar(i).Layer = 0 Then
                Height = Height + InWebXbar(0).OutDiameter / 2000
                Exit For
            End If
        Next

        GetHeight1 = Height
    End Function

    Public Overridable Function GetDonutLine() As Entity.Pline
        ' The curved outline is used only when both bottom corners are rounded, with radius
        ' above 0.001. If either corner is sharp, a copy of the straight low donut line from
        ' the shared DonutLine helper is used instead.
        If OutLine.OutSec.LeftR2 > 0.001 And OutLine.OutSec.RightR2 > 0.001 Then
            Dim DonutLine As New OutDonutLine(OutLine, Bars)
            Dim Curve As Shape.Curve = DonutLine.GetOutLowTurnPoint
            Return Curve.GetPLine(0.1)
        Else
            Return DonutLine.GetLowLowDonutLine(Bars, OutLine).Copy(False)

        End If
    End Function
    Public Overridable Function GetWebLeftDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' When the first web has a rounded left corner, the corner trim line is returned
        ' instead of an offset line, so WebD and CenterToSide have no effect in that case.
        If WebId = 0 And OutLine.OutSec.LeftR2 > 0.001 Then
            Dim DonutLine As New OutDonutLine(OutLine, Bars)
            Return DonutLine.GetBottomLeftCornerTrimLine()
        End If
        Dim WebCenterLine As Entity.Line = Me.InLine.WebCenterLine(WebId)
        ' The centre line is shifted left by the whole WebD for the last web, by half of it
        ' for inner webs, and not at all for web 0. It is then moved back right by
        ' CenterToSide.
        If WebId = Me.InLine.BoxNum Then
            WebCenterLine = WebCenterLine.OffsetAtLeft(WebD)
        ElseIf WebId > 0 Then
            WebCenterLine = WebCenterLine.OffsetAtLeft(WebD / 2)
        End If

        Dim LeftSide As Entity.Line = WebCenterLine.OffsetAtRight(CenterToSide)
        ' The line is lengthened by 10 at both ends before it is intersected with the donut
        ' line.
        If LeftSide IsNot Nothing Then LeftSide = LeftSide.Extend(10, 10)
        Return LeftSide
    End Function
    Public Overridable Function GetWebRightDonutLine(ByVal WebId As Integer, ByVal WebD As Double, ByVal CenterToSide As Double) As Entity.Line
        ' This mirrors the left case. A rounded right corner on the last web returns the
        ' corner trim line. Otherwise web 0 shifts right by the whole WebD, inner webs by half
        ' of it, and the last web (InLine.BoxNum) not at all.
        If WebId = BoxNum And OutLine.OutSec.RightR2 > 0.001 Then
            Dim DonutLine As New OutDonutLine(OutLine, Bars)
            Return DonutLine.GetBottomRightCornerTrimLine
        End If
        Dim WebCenterLine As Entity.Line = Me.InLine.WebCenterLine(WebId)

        If WebId = 0 Then
            WebCenterLine = WebCenterLine.OffsetAtRight(WebD)
        ElseIf WebId < InLine.BoxNum Then
            WebCenterLine = WebCenterLine.OffsetAtRight(WebD / 2)
        End If

        Dim RightSide As Entity.Line = WebCenterLine.OffsetAtLeft(CenterToSide)
        If RightSide IsNot Nothing Then RightSide = RightSide.Extend(10, 10)
        Return RightSide
    End Function
    Public Overridable Sub GetBasePt()
        ' leftpart and rightpart must be set before GetWebPt, which reads them. GetWebPt is
        ' overridable, so derived classes fill the points their own way.
        leftpart = GetVerticalSpace()
        rightpart = GetHeight1()

        BasePt = New BasePt(Bars, Section, X0, OutLine, InLine)
        GetWebPt()
    End Sub
    Friend Overridable Sub GetWebPt()
        ' There is one slot per web, 0 to BoxNum. Pt1 points use the leftpart offset and Pt2
        ' points use the rightpart offset, and both lie on the same donut line.
        ReDim BasePt.WebLeftPt1(BoxNum)
        ReDim BasePt.WebRightPt1(BoxNum)
        ReDim BasePt.WebLeftPt2(BoxNum)
        ReDim BasePt.WebRightPt2(BoxNum)

        Dim LeftSide, RightSide As Entity.Line
        ' The donut line is built once and shared by the intersections of every web.
        Dim DonutCenterLine As Entity.Pline = GetDonutLine()


        For i = 0 To BoxNum
            LeftSide = GetWebLeftDonutLine(i, InLine.WebSec(i).WebH, leftpart)
            RightSide = GetWebRightDonutLine(i, InLine.WebSec(i).WebH, leftpart)

            BasePt.WebLeftPt1(i) = New Entity.Point
            BasePt.WebRightPt1(i) = New Entity.Point
            BasePt.WebLeftPt1(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightPt1(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)

            LeftSide = GetWebLeftDonutLine(i, InLine.WebSec(i).WebH, rightpart)
            RightSide = GetWebRightDonutLine(i, InLine.WebSec(i).WebH, rightpart)
            BasePt.WebLeftPt2(i) = New Entity.Point
            BasePt.WebRightPt2(i) = New Entity.Point
            BasePt.WebLeftPt2(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightPt2(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)

        Next

    End Sub
    ''' <summary>
    ''' Needs BasePt from GetBasePt. For each web it computes points at the minimum and the
    ''' maximum thickness, each at both offsets. It then snaps the x of the maximum-thickness
    ''' points to the bar spread.
    ''' </summary>
    Public Sub GetInHoopPt()
        Dim MinWebThick(), MaxWebThick() As Double
        Dim LeftSide, RightSide As Entity.Line
        ' Data.Webs is indexed up to BoxNum below, so it needs at least as many entries as
        ' there are webs.
        ReDim MinWebThick(UBound(Data.Webs)), MaxWebThick(UBound(Data.Webs))

        For i = 0 To UBound(Data.Webs)
            ' MinWebThick(i) and MaxWebThick(i) are filled by reference.
            BeamData.Web.GetWebThicknessRange(Data.Webs(i), MinWebThick(i), MaxWebThick(i))
        Next


        ReDim BasePt.WebLeftMinPt(BoxNum)
        ReDim BasePt.WebRightMinPt(BoxNum)
        ReDim BasePt.WebLeftMaxPt(BoxNum)
        ReDim BasePt.WebRightMaxPt(BoxNum)
        ReDim BasePt.WebLeftMaxPt2(BoxNum)
        ReDim BasePt.WebRightMaxPt2(BoxNum)
        ReDim BasePt.WebLeftMinPt2(BoxNum)
        ReDim BasePt.WebRightMinPt2(BoxNum)

        Dim DonutCenterLine As Entity.Pline = GetDonutLine()

        For i = 0 To BoxNum
            LeftSide = GetWebLeftDonutLine(i, MinWebThick(i), leftpart)
            RightSide = GetWebRightDonutLine(i, MinWebThick(i), leftpart)
            BasePt.WebLeftMinPt(i) = New Entity.Point
            BasePt.WebRightMinPt(i) = New Entity.Point
            BasePt.WebLeftMinPt(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightMinPt(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)

            BasePt.WebLeftMaxPt(i) = New Entity.Point
            BasePt.WebRightMaxPt(i) = New Entity.Point
            LeftSide = GetWebLeftDonutLine(i, MaxWebThick(i), leftpart)
            RightSide = GetWebRightDonutLine(i, MaxWebThick(i), leftpart)
            BasePt.WebLeftMaxPt(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightMaxPt(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)


            BasePt.WebLeftMaxPt2(i) = New Entity.Point
            BasePt.WebRightMaxPt2(i) = New Entity.Point
            LeftSide = GetWebLeftDonutLine(i, MaxWebThick(i), rightpart)
            RightSide = GetWebRightDonutLine(i, MaxWebThick(i), rightpart)
            BasePt.WebLeftMaxPt2(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightMaxPt2(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)

            BasePt.WebLeftMinPt2(i) = New Entity.Point
            BasePt.WebRightMinPt2(i) = New Entity.Point
            LeftSide = GetWebLeftDonutLine(i, MinWebThick(i), rightpart)
            RightSide = GetWebRightDonutLine(i, MinWebThick(i), rightpart)

            BasePt.WebLeftMinPt2(i).Pt = GetLeftIntersection(i, LeftSide, DonutCenterLine)
            BasePt.WebRightMinPt2(i).Pt = GetRightIntersection(i, RightSide, DonutCenterLine)
        Next

        ' One spacing, taken from the first X bar at this section, is used for every web.
        Dim Spacing As Double = InWebXbar(0).SpreadSpace
        Dim _LeftX, _RightX As Double
        Dim spread() As Double
        Dim Spread1 As Bar.GetSpread
        For i = 0 To BoxNum
            ' A web whose maximum-thickness rightpart points have no intersection is skipped
            ' entirely, including the leftpart pair below.
            If BasePt.WebLeftMaxPt2(i) Is Nothing OrElse BasePt.WebLeftMaxPt2(i).Pt Is Nothing Then Continue For
            If BasePt.WebRightMaxPt2(i) Is Nothing OrElse BasePt.WebRightMaxPt2(i).Pt Is Nothing Then Continue For

            _LeftX = BasePt.WebLeftMaxPt2(i).Pt(0)
            _RightX = BasePt.WebRightMaxPt2(i).Pt(0)
            ' After GetAverageSpace runs on the span between the two x values, only StartX and
            ' EndX are read. They replace the x of each point, and y stays as intersected.
            ' Minimum-thickness points are not adjusted.
            Spread1 = New Bar.GetSpread(_LeftX, _RightX, 4)
            spread = Spread1.GetAverageSpace(Spacing, 0)
            BasePt.WebLeftMaxPt2(i).Pt(0) = Spread1.StartX
            BasePt.WebRightMaxPt2(i).Pt(0) = Spread1.EndX
            '---------------------------------------------------------------------------
            _LeftX = BasePt.WebLeftMaxPt(i).Pt(0)
            _RightX = BasePt.WebRightMaxPt(i).Pt(0)
            Spread1 = New Bar.GetSpread(_LeftX, _RightX, 4)
            spread = Spread1.GetAverageSpace(Spacing, 0)
            BasePt.WebLeftMaxPt(i).Pt(0) = Spread1.StartX
            BasePt.WebRightMaxPt(i).Pt(0) = Spread1.EndX


        Next

    End Sub

    ''' <summary>
    ''' This is an overridable per-web hook. Here the web index plays no part, and the result is
    ''' the crossing of the donut polyline with the side line, which the caller stores as the
    ''' point coordinates.
    ''' </summary>
    Friend Overridable Function GetLeftIntersection(ByVal i As Integer, ByVal LeftSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        Return Entity.Cross.GetIntersection(xDonutCenterLine, LeftSide)
    End Function

    Friend Overridable Function GetRightIntersection(ByVal i As Integer, ByVal RightSide As Entity.Line, ByVal xDonutCenterLine As Entity.Pline) As Double()
        Return Entity.Cross.GetIntersection(xDonutCenterLine, RightSide)
    End Function

End Class
