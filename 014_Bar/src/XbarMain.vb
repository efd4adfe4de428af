Imports BeamData
Imports Entity
Imports Maths

''' <summary>
''' Per-group results: every array below gets one slot per entry of Edge.Datas.WebGroups, and
''' slot i always refers to web group i. The slots stay empty until GetXBar runs.
''' </summary>
Public Class XbarMain
    Public LowLowInWebX() As List(Of BarGroup)
    Public LowLowInBoxX() As List(Of BarGroup)
    Public LowTopInBoxX() As List(Of BarGroup)
    Public TopLowInBoxX() As List(Of BarGroup)
    Public TopLowArmX() As List(Of BarGroup)
    Public TopTopInWebX() As List(Of BarGroup)
    Public TopTopInBoxX() As List(Of BarGroup)
    Public TopTopArmX() As List(Of BarGroup)
    ''' <summary>
    ''' Holds one SpreadWeb for each section line in the group. Each SpreadWeb is built from the
    ''' three base points at that same section.
    ''' </summary>
    Public WebXBar() As List(Of SpreadWeb)
    Public Bars As Bars
    Dim Edge As PlaneSide
    Dim Data As Datas
    ''' <summary>
    ''' Lines(i) holds the section cross lines of group i in the order GetSecX returns them.
    ''' Index j here matches index j of each base-point list below, because GetBasePt adds one
    ''' line and one point of each kind per section.
    ''' </summary>
    Dim Lines() As List(Of Line)
    Dim LowLowBasePts() As List(Of BasePtXbar)
    Dim LowTopBasePts() As List(Of BasePtXbar)
    Dim TopLowBasePts() As List(Of BasePtXbar)
    Dim TopTopBasePts() As List(Of BasePtXbar)
    ''' <summary>
    ''' Only stores references; no geometry is computed until GetXBar is called. Data is just a
    ''' shortcut to Edge.Datas.
    ''' </summary>
    Sub New(ByVal Bars As Bars, ByVal Edge As PlaneSide)
        Me.Bars = Bars
        Me.Edge = Edge
        Data = Edge.Datas
    End Sub
    ''' <summary>
    ''' GetBasePt must run first, because every spreading call below reads Lines(i) and the
    ''' base-point lists it fills. Only element 0 of each Bars.XBar setting array is ever used.
    ''' </summary>
    Sub GetXBar(ByVal Msg As FormSet.ShowMsg)
        Msg.AddMsg("开始XBar钢筋排布")
        GetBasePt()

        ReDim LowLowInWebX(UBound(Edge.Datas.WebGroups))
        ReDim LowLowInBoxX(UBound(Edge.Datas.WebGroups))
        ReDim LowTopInBoxX(UBound(Edge.Datas.WebGroups))
        ReDim TopLowInBoxX(UBound(Edge.Datas.WebGroups))
        ReDim TopLowArmX(UBound(Edge.Datas.WebGroups))
        ReDim TopTopInWebX(UBound(Edge.Datas.WebGroups))
        ReDim TopTopInBoxX(UBound(Edge.Datas.WebGroups))
        ReDim TopTopArmX(UBound(Edge.Datas.WebGroups))
        ReDim WebXBar(UBound(Edge.Datas.WebGroups))

        Dim IsHori As Boolean = False

        ' IsHori comes from the TopTop in-web setting but is passed only to the TopTop arm
        ' spreading.
        If Me.Bars.XBar.TopTopInWebXBar(0).TheDouble = DoubleBarIndex.水平并列 Then IsHori = True

        Dim j As Integer
        For i = 0 To UBound(Edge.Datas.WebGroups)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置")
            TopTopInWebX(i) = SpreadLowLow.GetInWebXBar(TopTopBasePts(i), Lines(i), Me.Bars.XBar.TopTopInWebXBar(0), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置b")

            TopTopInBoxX(i) = SpreadLowLow.GetInBoxXBar(TopTopBasePts(i), Lines(i), Me.Bars.XBar.TopTopXBar(0), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置c")

            TopTopArmX(i) = SpreadTopTop.GetArmXBar(TopTopBasePts(i), Lines(i), Me.Bars.XBar.LArmTopXBar(0), Edge, IsHori)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置d")

            ' Needs the TopTopInBoxX(i) result made just above, so the TopTop in-box call must
            ' stay before this one. The same holds for LowTopInBoxX and LowLowInBoxX further
            ' down.
            TopLowInBoxX(i) = SpreadLowTop.GetInBoxXBar(TopTopInBoxX(i), TopTopBasePts(i), TopLowBasePts(i), Me.Bars.XBar.TopLowX(0), Lines(i), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置e")

            TopLowArmX(i) = SpreadTopLow.GetArmXBar(TopLowBasePts(i), Lines(i), Me.Bars.XBar.LArmLowXBar(0), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置f")

            LowLowInWebX(i) = SpreadLowLow.GetInWebXBar(LowLowBasePts(i), Lines(i), Me.Bars.XBar.LowLowInWebXBar(0), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置g")

            LowLowInBoxX(i) = SpreadLowLow.GetInBoxXBar(LowLowBasePts(i), Lines(i), Me.Bars.XBar.LowLowXBar(0), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置h")
            LowTopInBoxX(i) = SpreadLowTop.GetInBoxXBar(LowLowInBoxX(i), LowLowBasePts(i), LowTopBasePts(i), Me.Bars.XBar.LowTopX(0), Lines(i), Edge)
            Msg.AddMsg("开始第" & i + 1 & "组腹板的布置i")

            WebXBar(i) = New List(Of SpreadWeb)
            Dim WebX As SpreadWeb
            ' Loops on the LowLow count and indexes the TopLow and LowTop lists with the same
            ' j. This is valid only while GetBasePt appends to all four lists together. X0 is
            ' taken from the TopLow base point, and the web points, spaces and donut are then
            ' built in that order.
            For j = 0 To LowLowBasePts(i).Count - 1
                WebX = New SpreadWeb()
                WebX.GetWebPt(TopLowBasePts(i)(j), LowTopBasePts(i)(j), LowLowBasePts(i)(j))
                WebX.X0 = TopLowBasePts(i)(j).X0
                WebX.GetSpaces()
                WebX.GetDonut()
                WebXBar(i).Add(WebX)
            Next
        Next
        Msg.AddMsg("完成XBar钢筋排布")
    End Sub
    ''' <summary>
    ''' Draws the plan outline first: both side lines, both side edges, and the start and end
    ''' sides. It then draws every polyline of each BarGroup in i and, if given, in o, placing
    ''' each one on LayerBeam0Str. The o argument may be Nothing, but i must not be.
    ''' </summary>
    Private Sub DrawingXBar(ByVal i() As List(Of BarGroup), ByVal o() As List(Of BarGroup))
        Dim p As New Entity.Drawing("XBar", Nothing, True, True)
        Dim pl As Pline
        p.DrawingPLine(Edge.LeftSide.TopWebSide0)
        p.DrawingPLine(Edge.LeftSide.SideEdge0)
        ' Edge.RightSide is always cast to SideLeftLine here and in the rest of the class. Any
        ' other runtime type raises an InvalidCastException.
        p.DrawingPLine(DirectCast(Edge.RightSide, SideLeftLine).TopWebSide0)
        p.DrawingPLine(DirectCast(Edge.RightSide, SideLeftLine).SideEdge0)
        p.DrawingPLine(Edge.StartEndSide.StartZSide)
        p.DrawingPLine(Edge.StartEndSide.EndZSide)
        For j = 0 To UBound(i)
            For m = 0 To i(j).Count - 1
                For k = 0 To i(j)(m).Pline0.Count - 1
                    pl = i(j)(m).Pline0(k)
                    pl.Layer = LayerBeam0Str
                    p.DrawingPLine(pl)
                Next
            Next
        Next
        If o Is Nothing Then Exit Sub
        For j = 0 To UBound(o)
            For m = 0 To o(j).Count - 1
                For k = 0 To o(j)(m).Pline0.Count - 1
                    pl = o(j)(m).Pline0(k)
                    pl.Layer = LayerBeam0Str
                    p.DrawingPLine(pl)
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' StartX and EndX give the span covered by the two side edges, as mileage relative to
    ''' BeamStartSideX. StartX is the smaller of the two edge start points and EndX is the
    ''' larger of the two end points. For example, starts at 10.2 and 10.5 give StartX = 10.2.
    ''' </summary>
    Sub GetBasePt()
        Dim BPt As BasePtXbar
        Dim Height As Double
        Dim InSec As InLine
        Dim Cross As Line
        Dim OutLine As OutLine
        Dim OutSec As DataIO.DataOutSec
        Dim Xi() As Double
        Dim A As Double, B As Double, StartX As Double, EndX As Double
        A = (Me.Edge.RouteData.GetMileageFormPoint(Me.Edge.LeftSide.SideEdge0.Pt1, True) - Me.Data.BeamStartSideX)
        B = (Me.Edge.RouteData.GetMileageFormPoint(DirectCast(Me.Edge.RightSide, SideLeftLine).SideEdge0.Pt1, True) - Me.Data.BeamStartSideX)
        StartX = Math.Min(A, B)
        A = (Me.Edge.RouteData.GetMileageFormPoint(Me.Edge.LeftSide.SideEdge0.Pt2, True) - Me.Data.BeamStartSideX)
        B = (Me.Edge.RouteData.GetMileageFormPoint(DirectCast(Me.Edge.RightSide, SideLeftLine).SideEdge0.Pt2, True) - Me.Data.BeamStartSideX)
        EndX = Math.Max(A, B)

        ReDim LowLowBasePts(UBound(Edge.Datas.WebGroups))
        ReDim LowTopBasePts(UBound(Edge.Datas.WebGroups))
        ReDim TopLowBasePts(UBound(Edge.Datas.WebGroups))
        ReDim TopTopBasePts(UBound(Edge.Datas.WebGroups))

        ReDim Lines(UBound(Edge.Datas.WebGroups))
        For i = 0 To UBound(Edge.Datas.WebGroups)
            ' Pulls the group limits 0.001 inward and then clips them to the edge span.
            ' Example: LimitedXi 0, LimitedXj 30, StartX 0.5 and EndX 40 give A = 0.5 and B =
            ' 29.999.
            A = Me.Edge.Datas.WebGroups(i).LimitedXi + 0.001
            B = Me.Edge.Datas.WebGroups(i).LimitedXj - 0.001
            A = Math.Max(A, StartX)
            B = Math.Min(B, EndX)
            Xi = GetSecX(Me.Edge, A, B)
            Lines(i) = New List(Of Line)
            LowLowBasePts(i) = New List(Of BasePtXbar)
            LowTopBasePts(i) = New List(Of BasePtXbar)
            TopLowBasePts(i) = New List(Of BasePtXbar)
            TopTopBasePts(i) = New List(Of BasePtXbar)

            For j = 0 To UBound(Xi)
                ' The cross line is taken at absolute mileage, but Mile keeps the relative
                ' value Xi(j). Its base point is where it meets the centre line.
                Cross = Edge.PlaneCenter.CenterCurve.GetCrossLine(Xi(j) + Edge.Datas.BeamStartSideX)
                Cross.BasePt = Entity.Cross.GetIntersection(Edge.CenterLine, Cross)
                Cross.Mile = Xi(j)
                Lines(i).Add(Cross)
                ' One outline and one inner section are built per section and shared by all
                ' four base-point objects made below. Each object then computes its own point
                ' with GetBasePt.
                Height = Data.vSection.GetBeamHeight(Xi(j))
                OutSec = BeamData.OutSec.GetMidOutSecData(Xi(j), Edge)
                OutLine = New BeamData.OutLine(OutSec, Height)
                OutLine.GetOutPLine()
                InSec = New InLine(OutLine, Edge, Xi(j))
                InSec.GetInPLines()

                BPt = New BasePtLowDeckLow(Xi(j), Bars, Edge, OutLine, InSec)
                BPt.GetBasePt()
                Me.LowLowBasePts(i).Add(BPt)

                BPt = New BasePtLowDeckTop(Xi(j), Bars, Edge, OutLine, InSec)
                BPt.GetBasePt()
                Me.LowTopBasePts(i).Add(BPt)

                BPt = New BasePtTopDeckLow(Xi(j), Bars, Edge, OutLine, InSec)
                BPt.GetBasePt()
                Me.TopLowBasePts(i).Add(BPt)

                BPt = New BasePtTopDeckTop(Xi(j), Bars, Edge, OutLine, InSec)
                BPt.GetBasePt()
                Me.TopTopBasePts(i).Add(BPt)

            Next
        Next
    End Sub
    ''' <summary>
    ''' Collects candidate section positions in this order: StartX, the division points, the
    ''' offset mileages of both sides, then EndX. NewPt is sized to the largest count possible,
    ''' with spare slots, and trimmed once filled.
    ''' </summary>
    Shared Function GetSecX(ByVal Edge As PlaneSide, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim Out() As Double = Edge.Datas.GetDivideXi
        Dim NewPt(UBound(Out) + Edge.LeftSide.SideOff.Count + DirectCast(Edge.RightSide, SideLeftLine).SideOff.Count + 4) As Double

        Dim OutPut As Integer = 0
        NewPt(OutPut) = StartX
        OutPut = OutPut + 1

        For i = 0 To UBound(Out)
            ' Division points must lie more than 0.0011 inside the range. With StartX 0.5,
            ' EndX 29.999 and division points 0, 10, 20 and 30, only 10 and 20 are kept.
            If Out(i) > StartX + 0.0011 And Out(i) < EndX - 0.0011 Then
                NewPt(OutPut) = Out(i)
                OutPut = OutPut + 1
            End If
        Next
        Dim Value As Double
        For i = 0 To Edge.LeftSide.SideOff.Count - 1
            Value = Edge.LeftSide.SideOff(i).MileX - Edge.Datas.BeamStartSideX
            ' Side offsets use a strict comparison with no margin, unlike the division points.
            ' They are converted from absolute mileage by subtracting BeamStartSideX.
            If Value > StartX And Value < EndX Then
                NewPt(OutPut) = Value
                OutPut = OutPut + 1
            End If
        Next

        For i = 0 To DirectCast(Edge.RightSide, SideLeftLine).SideOff.Count - 1
            Value = DirectCast(Edge.RightSide, SideLeftLine).SideOff(i).MileX - Edge.Datas.BeamStartSideX
            If Value > StartX And Value < EndX Then
                NewPt(OutPut) = Value
                OutPut = OutPut + 1
            End If
        Next

        NewPt(OutPut) = EndX
        OutPut = OutPut + 1
        ' The array is trimmed to the filled count. It is then passed through RejectSame with
        ' a 0.1 tolerance and through MintoMax before being returned. With the earlier example
        ' and no offsets, the filled values are 0.5, 10, 20 and 29.999.
        ReDim Preserve NewPt(OutPut - 1)
        NewPt = Maths.Array.RejectSame(NewPt, 0.1)
        Maths.Array.MintoMax(NewPt)
        Return NewPt
    End Function
End Class
