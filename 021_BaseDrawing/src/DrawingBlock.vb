Namespace DrawingBlock
    ''' <summary>
    ''' What the pile-cap view blocks share: the settings, the drawing factor ScaleK (sheet units per
    ''' metre), the bar positions in sheet units (Xi across, Yi up) and the outline dimensions built
    ''' from them. Left and right outline dimensions chain the Yi, top and bottom ones the Xi.
    ''' </summary>
    Public MustInherit Class BarBlock
        Protected MySys As SystemData.Datas
        Public ScaleK As Double
        Protected Xi() As Double = {}
        Protected Yi() As Double = {}

        ''' <summary>
        ''' Points from A to B (sheet units) at no more than Space (metres) apart: with WithEnds
        ''' both ends are kept, otherwise only the points between them.
        ''' </summary>
        Protected Function Spread(ByVal A As Double, ByVal B As Double, ByVal Space As Double, ByVal WithEnds As Boolean) As Double()
            Dim n As Integer = 1
            If Space > 0.001 Then n = Math.Max(1, Bar.GetSpread.GetAverageSpaceNum(Math.Abs(B - A), Space * ScaleK))
            Dim P As New List(Of Double)
            For i As Integer = If(WithEnds, 0, 1) To If(WithEnds, n, n - 1)
                P.Add(A + (B - A) * i / n)
            Next
            Return P.ToArray
        End Function

        Protected Sub AddLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Dashed As Boolean, ByVal List As Entity.List)
            Dim Ln As New Entity.Line
            Ln.Pt1(0) = X1 : Ln.Pt1(1) = Y1
            Ln.Pt2(0) = X2 : Ln.Pt2(1) = Y2
            Ln.Layer = MySys.SetBar.MainReinLyr
            If Dashed Then Ln.LineType = "ACAD_ISO02W100"
            List.Lines.Add(Ln)
        End Sub

        Protected Sub AddDonut(ByVal X As Double, ByVal Y As Double, ByVal B As Bar.Data, ByVal List As Entity.List)
            Dim P As New Entity.Point
            P.Pt(0) = X : P.Pt(1) = Y
            List.Donuts.Add(New Entity.Donut({P}, B.OutDiameter / 2000 * ScaleK, MySys.SetBar.MainReinLyr))
        End Sub

        ''' <summary>
        ''' Bar mark of B on a leader from Pt0 to Pt1, whose text line runs 4 further outward.
        ''' </summary>
        Protected Sub AddIndex(ByVal B As Bar.Data, ByVal Pt0() As Double, ByVal Pt1() As Double, ByVal List As Entity.List)
            Dim Pt2() As Double = CType(Pt1.Clone, Double())
            Pt2(0) += If(Pt1(0) < Pt0(0), -4, 4)
            Dim Idx As New Block.IndexAtLine(Pt0, Pt1, Pt2)
            Idx.AutoTextLength = True
            Idx.BarDiameter = B.Diameter
            Idx.TopTextString = B.Index
            Idx.AddTextLine = True
            Idx.TextHeight = MySys.SetDWG.DimTextH
            Idx.FaiHeight = MySys.SetDWG.FaiHeight
            Idx.AddList(List)
        End Sub

        ''' <summary>
        ''' Dimensions along the edge P1-P2 (left to right or bottom to top) at Offset: a chain
        ''' through Ps when WithChain, the whole edge otherwise, and with both flags the whole edge
        ''' again one dimension space further out.
        ''' </summary>
        Protected Sub AddDims(ByVal P1() As Double, ByVal P2() As Double, ByVal Ps() As Double, ByVal Offset As Double, ByVal WithChain As Boolean, ByVal WithTotal As Boolean, ByVal List As Entity.List)
            Dim k As Integer = If(Math.Abs(P1(0) - P2(0)) < 0.001, 1, 0)
            Dim Stops As New List(Of Double)
            Stops.Add(P1(k))
            If WithChain Then Stops.AddRange(Ps)
            Stops.Add(P2(k))
            For i As Integer = 0 To Stops.Count - 2
                If Math.Abs(Stops(i + 1) - Stops(i)) > 0.001 Then
                    Dim L As New Entity.Line
                    L.Pt1 = CType(P1.Clone, Double()) : L.Pt2 = CType(P1.Clone, Double())
                    L.Pt1(k) = Stops(i) : L.Pt2(k) = Stops(i + 1)
                    Dim D As New Entity.DimHV(MySys)
                    D.BaseLine = L
                    D.TextDistance = Offset
                    List.HVdims.Add(D)
                End If
            Next
            If WithChain And WithTotal Then AddDims(P1, P2, Ps, Offset + Math.Sign(Offset) * (3 + MySys.DimSpace), False, False, List)
        End Sub

        Public Sub GetLeftOutLineDim(ByVal REC As Shape.Rectangle, ByVal Offset As Double, ByVal List As Entity.List)
            Dim L As Entity.Line = REC.GetLeftSideLine
            AddDims(L.Pt1, L.Pt2, Yi, Offset, True, False, List)
        End Sub

        Public Sub GetRightOutLineDim(ByVal REC As Shape.Rectangle, ByVal Offset As Double, ByVal List As Entity.List)
            Dim L As Entity.Line = REC.GetRightSideLine
            AddDims(L.Pt1, L.Pt2, Yi, Offset, True, False, List)
        End Sub

        Public Sub GetTopOutLineDim(ByVal REC As Shape.Rectangle, ByVal Offset As Double, ByVal WithChain As Boolean, ByVal WithTotal As Boolean, ByVal List As Entity.List)
            Dim L As Entity.Line = REC.GetTopSideLine
            AddDims(L.Pt1, L.Pt2, Xi, Offset, WithChain, WithTotal, List)
        End Sub

        Public Sub GetLowOutLineDim(ByVal REC As Shape.Rectangle, ByVal Offset As Double, ByVal WithChain As Boolean, ByVal WithTotal As Boolean, ByVal List As Entity.List)
            Dim L As Entity.Line = REC.GetLowSideLine
            AddDims(L.Pt1, L.Pt2, Xi, Offset, WithChain, WithTotal, List)
        End Sub
    End Class

    ''' <summary>
    ''' Two bar layers seen in their own plane inside REC: HBar as horizontal lines, VBar as vertical
    ''' lines. With TopBar and LowBar given (side faces), the horizontal lines keep strictly between
    ''' those layers; otherwise they spread between HBar's own end covers.
    ''' </summary>
    Public Class Plane
        Inherits BarBlock
        Private REC As Shape.Rectangle
        Private HBar, VBar, TopBar, LowBar As Bar.Data

        Public Sub New(ByVal MySys As SystemData.Datas, ByVal REC As Shape.Rectangle, ByVal HBar As Bar.Data, ByVal VBar As Bar.Data,
                       ByVal TopBar As Bar.Data, ByVal LowBar As Bar.Data, ByVal LeftBar As Bar.Data, ByVal RightBar As Bar.Data)
            Me.MySys = MySys
            Me.REC = REC
            Me.HBar = HBar : Me.VBar = VBar
            Me.TopBar = TopBar : Me.LowBar = LowBar
        End Sub

        ''' <summary>
        ''' Draws both layers, solid when Visible and dashed when Hidden (a layer under another), and
        ''' marks each at its middle line: HBar DX left of REC, VBar DY below it. HNum and VNum
        ''' return the numbers of horizontal and vertical lines.
        ''' </summary>
        Public Sub DrawingBarLine(ByVal Visible As Boolean, ByVal Hidden As Boolean, ByVal DX As Double, ByVal DY As Double, ByVal List As Entity.List,
                                  ByRef HNum As Integer, ByRef VNum As Integer)
            Dim L As Double = REC.Center(0) - REC.Width / 2, R As Double = REC.Center(0) + REC.Width / 2
            Dim B As Double = REC.Center(1) - REC.Height / 2, T As Double = REC.Center(1) + REC.Height / 2
            Dim Dashed As Boolean = Hidden Or Not Visible
            If TopBar IsNot Nothing And LowBar IsNot Nothing Then
                Yi = Spread(B + LowBar.LineCenterToPlane * ScaleK, T - TopBar.LineCenterToPlane * ScaleK, HBar.MaxSpace, False)
            Else
                Yi = Spread(B + HBar.StartLineCenterToSide * ScaleK, T - HBar.EndLineCenterToSide * ScaleK, HBar.MaxSpace, True)
            End If
            Xi = Spread(L + VBar.StartLineCenterToSide * ScaleK, R - VBar.EndLineCenterToSide * ScaleK, VBar.MaxSpace, True)
            Dim X1 As Double = L + HBar.StartHeadToSide * ScaleK, X2 As Double = R - HBar.EndHeadToSide * ScaleK
            Dim Y1 As Double = B + VBar.StartHeadToSide * ScaleK, Y2 As Double = T - VBar.EndHeadToSide * ScaleK
            For Each y As Double In Yi
                AddLine(X1, y, X2, y, Dashed, List)
            Next
            For Each x As Double In Xi
                AddLine(x, Y1, x, Y2, Dashed, List)
            Next
            HNum = Yi.Length
            VNum = Xi.Length
            If HNum > 0 Then AddIndex(HBar, {X1, Yi(HNum \ 2), 0}, {L - DX, Yi(HNum \ 2), 0}, List)
            If VNum > 0 Then AddIndex(VBar, {Xi(VNum \ 2), Y1, 0}, {Xi(VNum \ 2), B - DY, 0}, List)
        End Sub
    End Class

    ''' <summary>
    ''' A horizontal outline edge seen in section: LineBar runs along it at its cover, and the dots
    ''' of DotBar stand at DonutX touching that line, toward the edge when DonutAtLineOut. The dots
    ''' lie inside the outline, which is to the left of the edge's direction when DonutAtSideLeft.
    ''' </summary>
    Public Class DonutH
        Inherits BarBlock
        Private DotBar, LineBar As Bar.Data
        Public DonutAtSideLeft As Boolean
        Public DonutAtLineOut As Boolean

        Public Sub New(ByVal MySys As SystemData.Datas, ByVal DotBar As Bar.Data, ByVal LineBar As Bar.Data, ByVal Bar3 As Bar.Data, ByVal Bar4 As Bar.Data)
            Me.MySys = MySys
            Me.DotBar = DotBar
            Me.LineBar = LineBar
        End Sub

        ''' <summary>
        ''' Draws the line and the dots and dimensions the dots at DimSpace: a chain when WithChain,
        ''' beginning at the edge's start when IncludeI and ending at its end when IncludeJ.
        ''' </summary>
        Public Sub GetDrawing(ByVal Line As Entity.Line, ByVal List As Entity.List, ByVal DimSpace As Double, ByVal DonutX() As Double,
                              ByVal IncludeI As Boolean, ByVal WithChain As Boolean, ByVal IncludeJ As Boolean)
            Dim Side As Integer = If(DonutAtSideLeft, 1, -1)
            Dim YL As Double = Line.Pt1(1) + Side * LineBar.LineCenterToPlane * ScaleK
            AddLine(Line.Pt1(0) + LineBar.StartHeadToSide * ScaleK, YL, Line.Pt2(0) - LineBar.EndHeadToSide * ScaleK, YL, False, List)
            Dim YD As Double = YL + If(DonutAtLineOut, -Side, Side) * (LineBar.OutDiameter + DotBar.OutDiameter) / 2000 * ScaleK
            For Each x As Double In DonutX
                AddDonut(x, YD, DotBar, List)
            Next
            Xi = DonutX
            If DonutX.Length = 0 Then Exit Sub
            Dim P1() As Double = Line.Pt1, P2() As Double = Line.Pt2
            If Not IncludeI Then P1 = {DonutX(0), Line.Pt1(1), 0}
            If Not IncludeJ Then P2 = {DonutX(DonutX.Length - 1), Line.Pt1(1), 0}
            AddDims(P1, P2, DonutX, DimSpace, WithChain, False, List)
        End Sub
    End Class

    ''' <summary>
    ''' A vertical outline edge seen in section: the dots of DotBar at its cover, spread between the
    ''' deepest of the other layers at the top and the bottom; DonutYi keeps their heights.
    ''' </summary>
    Public Class DonutV
        Inherits BarBlock
        Private DotBar As Bar.Data
        Private Bounds() As Bar.Data
        Public DonutAtLineLeft As Boolean
        Public DonutAtSideLeft As Boolean

        Public Sub New(ByVal MySys As SystemData.Datas, ByVal DotBar As Bar.Data, ByVal Bar2 As Bar.Data, ByVal Bar3 As Bar.Data, ByVal Bar4 As Bar.Data)
            Me.MySys = MySys
            Me.DotBar = DotBar
            Bounds = {Bar2, Bar3, Bar4}
        End Sub

        Public ReadOnly Property DonutYi As Double()
            Get
                Return Yi
            End Get
        End Property

        ''' <summary>
        ''' Draws the dots (inside the outline, left of the edge's direction when DonutAtSideLeft)
        ''' and marks the middle one on a leader DimSpace out past the edge.
        ''' </summary>
        Public Sub GetDrawing(ByVal Line As Entity.Line, ByVal List As Entity.List, ByVal DimSpace As Double)
            Dim Inset As Double = 0
            For Each B As Bar.Data In Bounds
                If B IsNot Nothing Then Inset = Math.Max(Inset, B.LineCenterToPlane)
            Next
            Yi = Spread(Line.Pt1(1) + Inset * ScaleK, Line.Pt2(1) - Inset * ScaleK, DotBar.MaxSpace, False)
            Dim Side As Integer = If(DonutAtSideLeft, -1, 1)
            Dim X As Double = Line.Pt1(0) + Side * (DotBar.NetCover + DotBar.OutDiameter / 2000) * ScaleK
            For Each y As Double In Yi
                AddDonut(X, y, DotBar, List)
            Next
            If Yi.Length > 0 Then AddIndex(DotBar, {X, Yi(Yi.Length \ 2), 0}, {Line.Pt1(0) - Side * DimSpace, Yi(Yi.Length \ 2), 0}, List)
        End Sub
    End Class

    ''' <summary>
    ''' Support bars standing across REC at SpaceX (metres) from LowLine up to TopLine, each held off
    ''' them by the bar's head distances; a bar whose width shows (HookWideth, metres) is drawn as a
    ''' frame with two legs. One guide line at GuidCrossLineY marks them all.
    ''' </summary>
    Public Class SupportBar
        Private REC As Shape.Rectangle
        Private SBar As Bar.Data
        Private IncludeI, IncludeJ As Boolean
        Public TopLine, LowLine As Entity.Pline
        Public HookWideth As Double
        Public SpaceX As Double
        Public ScaleK As Double
        Public GuidCrossLineY As Double
        Public BarNum As Integer

        ''' <summary>
        ''' IncludeI and IncludeJ put a bar at the left and the right end of REC.
        ''' </summary>
        Public Sub New(ByVal REC As Shape.Rectangle, ByVal SBar As Bar.Data, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean)
            Me.REC = REC
            Me.SBar = SBar
            Me.IncludeI = IncludeI
            Me.IncludeJ = IncludeJ
        End Sub

        Public Function GetBarLineSpreadXi() As Double()
            Dim L As Double = REC.Center(0) - REC.Width / 2
            Dim n As Integer = 1
            If SpaceX > 0.001 Then n = Math.Max(1, Bar.GetSpread.GetAverageSpaceNum(REC.Width, SpaceX * ScaleK))
            Dim P As New List(Of Double)
            For i As Integer = If(IncludeI, 0, 1) To If(IncludeJ, n, n - 1)
                P.Add(L + REC.Width * i / n)
            Next
            Return P.ToArray
        End Function

        ''' <summary>
        ''' Draws the bars at GetBarLineSpreadXi and the guide line; SideYi, the heights of the side
        ''' bar dots, is not needed for that.
        ''' </summary>
        Public Sub GetDrawing(ByVal List As Entity.List, ByVal SideYi() As Double)
            Dim Y1 As Double = LowLine.Pts(0).Pt(1) + SBar.StartHeadToSide * ScaleK
            Dim Y2 As Double = TopLine.Pts(0).Pt(1) - SBar.EndHeadToSide * ScaleK
            Dim W As Double = HookWideth * ScaleK / 2
            Dim Legs As New List(Of Entity.Line)
            For Each x As Double In GetBarLineSpreadXi()
                Dim PL As New Entity.Pline
                For Each P As Double() In If(W > 0.001, {New Double() {x - W, Y1, 0}, New Double() {x - W, Y2, 0}, New Double() {x + W, Y2, 0}, New Double() {x + W, Y1, 0}}, {New Double() {x, Y1, 0}, New Double() {x, Y2, 0}})
                    Dim Pt As New Entity.Point
                    Pt.Pt = P
                    PL.Pts.Add(Pt)
                Next
                PL.Layer = SBar.BarSet.MainReinLyr
                List.PLines.Add(PL)
                Dim Leg As New Entity.Line
                Leg.Pt1(0) = x - W : Leg.Pt1(1) = Y1
                Leg.Pt2(0) = x - W : Leg.Pt2(1) = Y2
                Legs.Add(Leg)
            Next
            BarNum = Legs.Count
            If BarNum = 0 Then Exit Sub
            Dim Cross As New Entity.Line
            Cross.Pt1(0) = REC.Center(0) + REC.Width / 2 + 5 : Cross.Pt1(1) = GuidCrossLineY
            Cross.Pt2(0) = Cross.Pt1(0) - 1000 : Cross.Pt2(1) = GuidCrossLineY
            Dim Gl As New Block.GuideLines(SBar.BarSet, Nothing)
            Gl.TextLineSite = Block.TextSite.Right
            Gl.BarIndex = SBar.Index
            Gl.GetGuides(Legs.ToArray, Cross, 1)
            Gl.AddList(List, Nothing, Nothing)
        End Sub
    End Class
End Namespace
