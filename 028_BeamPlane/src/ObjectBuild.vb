Imports Entity
Imports DataIO
Imports Maths
Imports BeamData
Imports FormSet
Imports BeamVertical

''' <summary>
''' Computes the plan-view lines of one deck layer: section mileages, cross lines, side and
''' middle web lines, the combined web line and the diaphragm side lines. PlaneLow reuses the
''' whole flow for the bottom slab by overriding the layer members.
''' </summary>
Public Class PlaneTop
    Public Edge As PlaneSide
    Public WebGroup() As WebGroup
    Public WebLine As TopWebLine
    Public GridSide() As GridLines
    Public Beam As BeamData.Datas
    ''' <summary>
    ''' Offset of the beam start; absolute mileages minus this value give the beam-local
    ''' mileages used throughout.
    ''' </summary>
    Private BeamStartSideX As Double
    Private PierID As String
    Public SideWebLine As TopSideWebLine
    Public MidWebLine() As TopMidWebLine
    Private Msg As ShowMsg
    ''' <summary>
    ''' Caches the beam data, start offset and web groups from Edge, so Edge must already carry
    ''' its Datas before construction.
    ''' </summary>
    Sub New(ByVal Edge As PlaneSide, ByVal Msg As ShowMsg)
        Me.Edge = Edge
        Me.Msg = Msg
        Beam = Edge.Datas
        BeamStartSideX = Edge.Datas.BeamStartSideX
        PierID = Edge.StartPierID
        WebGroup = Beam.WebGroups
    End Sub
    ''' <summary>
    ''' Layer label used in progress messages and copied onto the web line and every diaphragm
    ''' line; PlaneLow overrides it for the bottom slab.
    ''' </summary>
    Public Overridable ReadOnly Property PlaneLayer As String
        Get
            Return "桥面板顶板层"
        End Get
    End Property
    ''' <summary>
    ''' Passed to each diaphragm line's GetGridLine so it knows which slab it is building;
    ''' PlaneLow returns False.
    ''' </summary>
    Public Overridable ReadOnly Property AtTopDeck As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The order matters: the side and middle web lines must exist before TopWebLine is built
    ''' from them, WebLine must be computed before the diaphragm lines use it, and trimming
    ''' comes last.
    ''' </summary>
    Public Sub GetLines()
        Msg.AddMsg("开始计算端面顶板中线")
        Dim OutSec() As DataIO.DataOutSec = Nothing
        Dim CrossLine() As Pline = Nothing
        ' OutSec and CrossLine are filled in parallel, one entry per mileage; both stay
        ' Nothing when there are no mileages.
        ComputeOutSecAndLines(OutSec, CrossLine)

        Msg.AddMsg("计算" & Me.PlaneLayer & "侧腹板中线")
        Me.GetSideWebLine(OutSec, CrossLine)
        Me.GetMidWebLine(CrossLine)

        Msg.AddMsg("计算" & Me.PlaneLayer)
        Me.WebLine = New TopWebLine(Edge, SideWebLine, MidWebLine)
        WebLine.PlaneLayer = Me.PlaneLayer
        WebLine.GetWebLine()

        ' With no diaphragms, GridSide stays Nothing and the web line is trimmed with Nothing.
        If Beam.Grids Is Nothing OrElse Beam.Grids.Count <= 0 Then GoTo TrimWeb
        ReDim GridSide(Beam.Grids.Count - 1)
        For i As Integer = 0 To Beam.Grids.Count - 1
            Msg.AddMsg("--计算" & Me.PlaneLayer & "第" & i + 1 & "条横隔板侧边线！")
            GridSide(i) = New GridLines(Edge, Beam.Grids(i))
            GridSide(i).PlaneLayer = Me.PlaneLayer
            ' GrideNum reads like "1<--->4" for the first of four diaphragms.
            GridSide(i).GrideNum = i + 1 & "<--->" & Beam.Grids.Count
            GridSide(i).GetGridLine(Me.WebLine, Me.AtTopDeck)
        Next
TrimWeb:
        WebLine.TrimWebLine(GridSide)
    End Sub
    ''' <summary>
    ''' Overridable so the bottom slab can build a LowSideWebLine from the same sections and
    ''' cross lines.
    ''' </summary>
    Public Overridable Sub GetSideWebLine(ByVal OutSec() As DataIO.DataOutSec, ByVal CrossLine() As Pline)
        Me.SideWebLine = New TopSideWebLine(Me.Edge)
        SideWebLine.GetWebLine(OutSec, CrossLine)
    End Sub
    ''' <summary>
    ''' MidWebLine is set to Nothing when the edge has no middle webs; otherwise there is one
    ''' line per middle web, each labelled like "2-&lt;---&gt;3".
    ''' </summary>
    Public Overridable Sub GetMidWebLine(ByVal CrossLine() As Pline)
        If Edge.MidWebs Is Nothing Then
            Me.MidWebLine = Nothing
            Exit Sub
        End If
        ReDim MidWebLine(UBound(Edge.MidWebs))
        Msg.AddMsg("开始计算中腹板线")
        For i As Integer = 0 To UBound(Edge.MidWebs)
            MidWebLine(i) = New TopMidWebLine(Edge, Edge.MidWebs(i))
            MidWebLine(i).WebIndex = i + 1 & "-<--->" & UBound(Edge.MidWebs) + 1
            MidWebLine(i).GetWebLine(CrossLine)
        Next
    End Sub
    ''' <summary>
    ''' Builds one section record and one cross line per mileage from GetDivideMileages, keeping
    ''' the same index for both so later code can pair OutSec(i) with CrossLine(i).
    ''' </summary>
    Friend Sub ComputeOutSecAndLines(ByRef OutSec() As DataOutSec, ByRef CrossLine() As Pline)
        Dim X0() As Double = GetDivideMileages()
        If X0 Is Nothing Then Exit Sub
        ReDim OutSec(UBound(X0)), CrossLine(UBound(X0))
        For i As Integer = 0 To UBound(X0)
            OutSec(i) = BeamData.OutSec.GetMidOutSecData(X0(i), Edge)
            ' Slope beams take cross lines aligned to the diaphragms. Other beams take the
            ' centre curve's normal at the absolute mileage, which is the local mileage plus
            ' BeamStartSideX.
            If Edge.SlopeBeam Then
                CrossLine(i) = Edge.GetCrossLineAlignGrid(X0(i), 0)
            Else
                CrossLine(i) = Edge.PlaneCenter.CenterCurve.GetCrossLine(X0(i) + Edge.Datas.BeamStartSideX).ToPline
            End If
            ' Every cross line is tagged with its local mileage, which is what
            ' GetSideCurveOffset reads back.
            CrossLine(i).Mile = X0(i)
        Next
    End Sub
    ''' <summary>
    ''' Gathers the beam's own division points, plus curve division points for curved beams and
    ''' the mileages of both side offset records. It keeps only local mileages strictly inside
    ''' the beam length, so 0 and SumL are never added from these sources.
    ''' </summary>
    Friend Function GetDivideMileages() As Double()
        Dim X0() As Double = Edge.Datas.GetDivideXi
        ' X11 is a fixed-capacity buffer; Xi counts how many entries are actually filled.
        Dim X11(10000), XX As Double, Xi As Integer
        Dim X2() As Double = Nothing
        ' Only a beam that is not straight adds division points taken along the centre curve
        ' at the configured plane spacing.
        If Edge.BeamSite.LineBeam = False Then
            Dim Space As Double = Edge.Datas.MySys.SetDivide.PlaneCurveDivide
            X2 = Edge.PlaneCenter.CenterCurve.GetDividedMileage(Space)
            If Not X2 Is Nothing AndAlso X2.Length > 0 Then
                ' The buffer is enlarged by the number of curve mileages plus one before
                ' anything is stored, so no Preserve is needed.
                ReDim X11(UBound(X11) + UBound(X2) + 2)
                For i As Integer = 0 To UBound(X2)
                    XX = X2(i) - Beam.BeamStartSideX
                    ' Example: with BeamStartSideX = 100 and SumL = 30, mileage 112.5 becomes
                    ' 12.5 and is kept, while 100 (giving 0) and 130 (giving 30) are dropped.
                    If XX > 0 And XX < Beam.SizeData.SumL Then
                        X11(Xi) = XX
                        Xi = Xi + 1
                    End If
                Next
            End If
        End If

        Dim Mds As List(Of OffsetData) = Edge.LeftSide.SideOff
        For i As Integer = 0 To Mds.Count - 1
            XX = Mds(i).MileX - Beam.BeamStartSideX
            If XX > 0 And XX < Beam.SizeData.SumL Then
                X11(Xi) = XX
                Xi = Xi + 1
            End If
        Next
        ' RightSide is cast to SideLeftLine to reach the same SideOff list used for the left
        ' side.
        Mds = CType(Edge.RightSide, SideLeftLine).SideOff
        For i As Integer = 0 To Mds.Count - 1
            XX = Mds(i).MileX - Beam.BeamStartSideX
            If XX > 0 And XX < Beam.SizeData.SumL Then
                X11(Xi) = XX
                Xi = Xi + 1
            End If
        Next

        ' Trims the buffer to the filled count, or sets it to Nothing when no extra mileage
        ' qualified.
        If Xi > 0 Then
            ReDim Preserve X11(Xi - 1)
        Else
            X11 = Nothing
        End If

        ' The beam's own division points and the collected mileages are merged, near-equal
        ' values are removed with a 0.001 tolerance, and the result is ordered from minimum to
        ' maximum, so the cross lines follow mileage order.
        X0 = Maths.Array.AddArray(X0, X11)
        X0 = Maths.Array.RejectSame(X0, 0.001)
        Maths.Array.MintoMax(X0)
        Return X0
    End Function

End Class
''' <summary>
''' Bottom-slab variant: the same GetLines flow, with its own layer label, AtTopDeck = False and
''' bottom-slab web line classes.
''' </summary>
Public Class PlaneLow
    Inherits PlaneTop
    Private TopPlane As PlaneTop
    Sub New(ByVal Edge As PlaneSide, ByVal Msg As ShowMsg, ByVal Top As PlaneTop)
        MyBase.New(Edge, Msg)
        Me.TopPlane = Top
    End Sub
    Public Overrides ReadOnly Property PlaneLayer As String
        Get
            Return "桥面板底板层"
        End Get
    End Property
    Public Overrides ReadOnly Property AtTopDeck As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Sub GetSideWebLine(ByVal OutSec() As DataIO.DataOutSec, ByVal CrossLine() As Pline)
        SideWebLine = New LowSideWebLine(Me.Edge)
        SideWebLine.GetWebLine(OutSec, CrossLine)
    End Sub
    ''' <summary>
    ''' Same as the base method but builds LowMidWebLine objects and posts no progress message.
    ''' </summary>
    Public Overrides Sub GetMidWebLine(ByVal CrossLine() As Pline)
        If Edge.MidWebs Is Nothing Then
            Me.MidWebLine = Nothing
            Exit Sub
        End If
        ReDim MidWebLine(UBound(Edge.MidWebs))
        For i As Integer = 0 To UBound(Edge.MidWebs)
            MidWebLine(i) = New LowMidWebLine(Edge, Edge.MidWebs(i))
            MidWebLine(i).WebIndex = i + 1 & "-<--->" & UBound(Edge.MidWebs) + 1
            MidWebLine(i).GetWebLine(CrossLine)
        Next
    End Sub
End Class

''' <summary>
''' Middle web line for the bottom slab; only the second offset and the layer label differ from
''' the top version.
''' </summary>
Public Class LowMidWebLine
    Inherits TopMidWebLine
    Sub New(ByVal Edge As PlaneSide, ByVal MidWeb As List(Of WebSec))
        MyBase.New(Edge, MidWeb)
    End Sub
    Public Overrides ReadOnly Property PlaneLayer As String
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Left offset is the negated MidDX of the low deck at X0 and the right offset is the
    ''' positive MidDX, which is the reverse of the sign pattern LowSideWebLine uses with
    ''' SideDX.
    ''' </summary>
    Public Overrides Function GetLeftOffZ1(ByVal X0 As Double) As Double
        Return -CType(PlaneEdge.Datas.LowDeck, TopDeck).GetMidDeck(X0).MidDX
    End Function
    Public Overrides Function GetRightOffZ1(ByVal X0 As Double) As Double
        Return CType(PlaneEdge.Datas.LowDeck, TopDeck).GetMidDeck(X0).MidDX
    End Function
End Class

''' <summary>
''' Side web line for the bottom slab, built on the bottom web side lines of both beam sides
''' instead of the top ones.
''' </summary>
Public Class LowSideWebLine
    Inherits TopSideWebLine
    Sub New(ByVal Edge As PlaneSide)
        MyBase.New(Edge)
    End Sub
    Public Overrides ReadOnly Property PlaneLayer As String
        Get
            Return ""
        End Get
    End Property
    Public Overrides ReadOnly Property LeftWebSide As Pline
        Get
            Return _edgePlane.LeftSide.BeamBottomWebSide
        End Get
    End Property
    Public Overrides ReadOnly Property RightWebSide As Pline
        Get
            Return CType(_edgePlane.RightSide, SideLeftLine).BeamBottomWebSide
        End Get
    End Property
    ''' <summary>
    ''' Edge lines are the bottom web sides extended by 10 at both ends, so intersections near
    ''' the beam ends still fall on them.
    ''' </summary>
    Public Overrides ReadOnly Property LeftEdge As Pline
        Get
            Return _edgePlane.LeftSide.BeamBottomWebSide.Extend(10, 10)
        End Get
    End Property
    Public Overrides ReadOnly Property RightEdge As Pline
        Get
            Return CType(_edgePlane.RightSide, SideLeftLine).BeamBottomWebSide.Extend(10, 10)
        End Get
    End Property
    ''' <summary>
    ''' First offset equals the left web thickness (from the first web) times sqrt(1 +
    ''' LeftWEBi^2), which widens it for an inclined web. Example: thickness 0.5 and slope 0.75
    ''' give 0.5 × 1.25 = 0.625.
    ''' </summary>
    Public Overrides Function GetLeftOffZ0(ByVal X0 As Double, ByVal OutSec As DataOutSec) As Double
        Dim Dz As Double
        Dim SlopeK As Double = (1 + OutSec.LeftWEBi ^ 2) ^ 0.5
        Dim WebT As Double = BeamData.Web.GetWebThickness(X0, _beamDatas.Web.Webs(0))
        Dz = WebT * SlopeK
        Return Dz
    End Function
    Public Overrides Function GetLeftOffZ1(ByVal X0 As Double) As Double
        ' Second offset is the low deck's SideDX at X0, positive on the left.
        Return CType(_edgePlane.Datas.LowDeck, TopDeck).GetMidDeck(X0).SideDX
    End Function
    ''' <summary>
    ''' Mirrors the left offset using the last web and RightWEBi, negated so the offset goes
    ''' toward the opposite side.
    ''' </summary>
    Public Overrides Function GetRightOffZ0(ByVal X0 As Double, ByVal OutSec As DataOutSec) As Double
        Dim Dz As Double
        Dim SlopeK As Double = (1 + OutSec.RightWEBi ^ 2) ^ 0.5
        Dim WebT As Double = BeamData.Web.GetWebThickness(X0, _beamDatas.Web.Webs(UBound(_beamDatas.Web.Webs)))
        Dz = -WebT * SlopeK
        Return Dz
    End Function
    Public Overrides Function GetRightOffZ1(ByVal X0 As Double) As Double
        Return -CType(_edgePlane.Datas.LowDeck, TopDeck).GetMidDeck(X0).SideDX
    End Function
    ''' <summary>
    ''' For each cross line, offsets the side line by Dz0 and by Dz0 plus the second offset.
    ''' Each offset line's point on the cross line goes into Pls(0) or Pls(1) respectively.
    ''' </summary>
    Public Overrides Function GetSideCurveOffset(ByVal OutSec() As DataOutSec, ByVal CrossLine() As Pline, ByVal SideOff As List(Of OffsetData), ByVal SidePLine As Pline) As Pline()
        Dim Pls(1) As Pline
        For i As Integer = 0 To 1
            Pls(i) = New Pline
        Next
        For i As Integer = 0 To UBound(CrossLine)
            Dim Mile As Double = CrossLine(i).Mile
            ' OutSec(i) must belong to CrossLine(i); ComputeOutSecAndLines guarantees this by
            ' filling both by the same index.
            Dim Dz0 As Double = OffsetZ0Handler.Invoke(Mile, OutSec(i))
            Dim OffLine As Pline = Entity.OffSet.Offset(SidePLine, Dz0)
            Dim Pt As Entity.Point = TopSideWebLine.GetWebPt(Mile, CrossLine(i), OffLine, _edgePlane)
            ' A cross line with no web point is skipped, so the two result lines can have
            ' different point counts.
            If Pt IsNot Nothing Then Pls(0).Pts.Add(Pt)
            Dim Dz1 As Double = Dz0 + OffsetZ1Handler.Invoke(Mile)
            OffLine = Entity.OffSet.Offset(SidePLine, Dz1)
            Pt = TopSideWebLine.GetWebPt(Mile, CrossLine(i), OffLine, _edgePlane)
            If Pt IsNot Nothing Then Pls(1).Pts.Add(Pt)
        Next
        ' Points are ordered once after all cross lines are processed.
        Pls(0).OrderPts()
        Pls(1).OrderPts()
        Return Pls
    End Function
End Class

''' <summary>
''' Splits a line into the pieces lying between consecutive diaphragms and between the end sides
''' and the nearest diaphragm. Plain bounds and chamfer-aware bounds are kept separately.
''' </summary>
Public Class InBeamXLine
    Private LeftLine As Pline, RightLine As Pline, LeftTrimLines() As Pline,
            RightTrimLines() As Pline, ChrifeLeftTrimLines() As Pline, ChrifeRightTrimLines() As Pline
    ''' <summary>
    ''' With no diaphragm lines the bound arrays stay Nothing, and both GetMidLine0 and
    ''' GetMidLine1 then return Nothing.
    ''' </summary>
    Sub New(ByVal GridLine() As VGridLinePlaneTop, ByVal StartSide As Pline, ByVal EndSide As Pline)
        GetMidLine(GridLine, StartSide, EndSide)
    End Sub
    ''' <summary>
    ''' With k diaphragms there are k + 1 pieces. Example with two: [o, n(0).LeftTrimer0],
    ''' [n(0).RightTrimer0, n(1).LeftTrimer0] and [n(1).RightTrimer0, p].
    ''' </summary>
    Private Sub GetMidLine(ByVal n() As VGridLinePlaneTop, ByVal o As Pline, ByVal p As Pline)
        If n Is Nothing Then Exit Sub
        If n.Length = 0 Then Exit Sub

        Dim r As Integer = UBound(n) + 2
        ReDim LeftTrimLines(r - 1), RightTrimLines(r - 1),
            ChrifeLeftTrimLines(r - 1), ChrifeRightTrimLines(r - 1)
        For i As Integer = 0 To r - 1
            If i = 0 Then
                LeftTrimLines(i) = o : ChrifeLeftTrimLines(i) = o
                RightTrimLines(i) = n(i).LeftTrimer0
                ' The chamfer bounds use the Trimer1 lines only when CharmferWidth is at least
                ' 0.002; below that they fall back to the same Trimer0 line as the plain
                ' bounds.
                If n(i).CharmferWidth < 0.002 Then
                    ChrifeRightTrimLines(i) = n(i).LeftTrimer0
                Else
                    ChrifeRightTrimLines(i) = n(i).LeftTrimer1
                End If
            ElseIf i = r - 1 Then
                LeftTrimLines(i) = n(i - 1).RightTrimer0
                If n(i - 1).CharmferWidth < 0.002 Then
                    ChrifeLeftTrimLines(i) = n(i - 1).RightTrimer0
                Else
                    ChrifeLeftTrimLines(i) = n(i - 1).RightTrimer1
                End If
                RightTrimLines(i) = p : ChrifeRightTrimLines(i) = p
            Else
                LeftTrimLines(i) = n(i - 1).RightTrimer0
                If n(i - 1).CharmferWidth < 0.002 Then
                    ChrifeLeftTrimLines(i) = n(i - 1).RightTrimer0
                Else
                    ChrifeLeftTrimLines(i) = n(i - 1).RightTrimer1
                End If
                RightTrimLines(i) = n(i).LeftTrimer0
                If n(i).CharmferWidth < 0.002 Then
                    ChrifeRightTrimLines(i) = n(i).LeftTrimer0
                Else
                    ChrifeRightTrimLines(i) = n(i).LeftTrimer1
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Trims PLine0 between each plain bound pair in diaphragm order. Pairs with a missing
    ''' bound and trims that return Nothing are skipped, and the result is compacted.
    ''' </summary>
    Public Function GetMidLine0(ByVal PLine0 As Pline) As Pline()
        If LeftTrimLines Is Nothing Then Exit Function
        Dim i As Integer, j As Integer, Pp() As Pline, Cp As Pline
        Dim n As Integer = UBound(LeftTrimLines) + 1
        ReDim Pp(n - 1)
        j = 0
        For i = 0 To n - 1
            If LeftTrimLines(i) Is Nothing OrElse RightTrimLines(i) Is Nothing Then Continue For
            Cp = GetTrim.Trim(PLine0, LeftTrimLines(i), RightTrimLines(i))
            If Cp Is Nothing Then Continue For
            Pp(j) = Cp.Copy(False)
            j = j + 1
        Next
        ' Returns Nothing rather than an empty array when no piece was produced.
        If j > 0 Then
            ReDim Preserve Pp(j - 1)
        Else
            Pp = Nothing
        End If
        Return Pp
    End Function
    ''' <summary>
    ''' Same as GetMidLine0 but uses the chamfer-aware bounds, so pieces stop at the chamfer
    ''' lines where a diaphragm has one.
    ''' </summary>
    Public Function GetMidLine1(ByVal PLine1 As Pline) As Pline()
        If Me.ChrifeLeftTrimLines Is Nothing Then Exit Function
        Dim i As Integer, j As Integer, Pp() As Pline, Cp As Pline
        Dim n As Integer = UBound(ChrifeLeftTrimLines) + 1
        ReDim Pp(n - 1)
        j = 0
        For i = 0 To n - 1
            If ChrifeLeftTrimLines(i) Is Nothing OrElse Me.ChrifeRightTrimLines(i) Is Nothing Then Continue For
            Cp = GetTrim.Trim(PLine1, ChrifeLeftTrimLines(i), ChrifeRightTrimLines(i))
            If Cp Is Nothing Then Continue For
            Pp(j) = Cp.Copy(False)
            j = j + 1
        Next
        If j > 0 Then
            ReDim Preserve Pp(j - 1)
        Else
            Pp = Nothing
        End If
        Return Pp
    End Function
End Class
