Imports Entity

''' <summary>
''' Supplies the top-view variant of the lower beam drawing by overriding the DrawingLow members for
''' edges, outline, deck lines, dimensions, pier trim lines and the section title.
''' </summary>
Public Class DrawingLowTop
    Inherits DrawingLow
    Public Sub New(ByVal SawPLine0() As Pline, ByVal SawPLine1() As Pline, ByVal Planelow As PlaneLow, ByVal Range As BeamData.DrawingRangeP)
        MyBase.New(SawPLine0, SawPLine1, Planelow, Range)
    End Sub
    ''' <summary>
    ''' True only when the drawn part is R2 or R3, the two parts whose own trim lines start from
    ''' Range.HTrim.
    ''' </summary>
    Public Overrides ReadOnly Property hTrimLeft() As Boolean
        Get
            If Range.DwgPRange = BeamData.DrawingPlanePart.绘右侧一半 Or Range.DwgPRange = BeamData.DrawingPlanePart.顶底板各绘一半 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' This view has no previous edges, so both LastLeftEdge and LastRightEdge always return
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property LastLeftEdge() As Pline
        Get
            Dim BLine As Pline = Nothing
            Return BLine
        End Get
    End Property
    Public Overrides ReadOnly Property LastRightEdge() As Pline
        Get
            Dim BLine As Pline = Nothing
            Return BLine
        End Get
    End Property
    Public Overrides ReadOnly Property LeftEdge() As Pline
        Get
            Dim BLine As Pline = Edge.LeftSide.LowTopWebSide0
            Return BLine
        End Get
    End Property
    Public Overrides ReadOnly Property RightEdge() As Pline
        Get
            ' The right side is cast to SideLeftLine to reach LowTopWebSide0; CType throws
            ' InvalidCastException if it is another type.
            Dim BLine As Pline = CType(Edge.RightSide, BeamData.SideLeftLine).LowTopWebSide0
            Return BLine
        End Get
    End Property
    Public Overrides Sub DrawingOutLine(ByVal List As Entity.List, ByVal addHole As Boolean)
        Dim LeftTrim As Pline = CType(Me.Range, BeamData.DrawingRangeV).LeftTrim
        Dim RightTrim As Pline = CType(Me.Range, BeamData.DrawingRangeV).RightTrim
        ' When the range starts within 0.1 of the beam start, the beam's start end line replaces
        ' the range trim, so lines stop at the real beam end; for example StartX = 0.05 uses
        ' StartZSide.
        If CType(Me.Range, BeamData.DrawingRangeV).StartX < 0.1 Then
            LeftTrim = Edge.StartEndSide.StartZSide.Extend(10, 10)
        End If
        ' The same test at the far end compares EndX with the total length SumL.
        If CType(Me.Range, BeamData.DrawingRangeV).EndX > Edge.Datas.SizeData.SumL - 0.1 Then
            RightTrim = Edge.StartEndSide.EndZSide.Extend(10, 10)
        End If
        ' A web line is drawn only for an inclined web (LeftWEBi above 0.001); it is extended 50
        ' at both ends so it still reaches the trim lines before clipping.
        If Edge.Datas.OutSec(0).LeftWEBi > 0.001 Then
            Dim TopWebLine As Pline = Edge.LeftSide.BeamBottomWebSide0.Extend(50, 50)
            Me.Range.AddList(List, TopWebLine, FeatureRoot.FeatureFlags.IdFindNum(22), LeftTrim, RightTrim)
        End If
        If Edge.Datas.OutSec(0).RightWEBi > 0.001 Then
            Dim TopWebLine As Pline = CType(Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide0.Extend(50, 50)
            Me.Range.AddList(List, TopWebLine, FeatureRoot.FeatureFlags.IdFindNum(46), LeftTrim, RightTrim)
        End If
        ' The left edge is flattened to 2D before it is clipped to the trim lines.
        Dim PL As Pline = LeftEdge.To2D
        Me.Range.AddList(List, PL, Me.OutLineLayer, LeftTrim, RightTrim)
        PL = RightEdge.To2D
        Me.Range.AddList(List, RightEdge.Extend(10, 10), Me.OutLineLayer, LeftTrim, RightTrim)
        ' Deck break lines are added after the outlines, then water holes only when addHole is
        ' set.
        Me.DrawingDeckVLine(List)
        If addHole Then
            Dim WH As New WaterHole(Me.Plane.WebLine, Me.Range)
            WH.AddList(List)
        End If
    End Sub
    Public Overrides Sub DrawingDeckVLine(ByVal list As Entity.List)
        ' Only interior deck points are visited, so each has a neighbour on both sides; with fewer
        ' than three points nothing is drawn.
        For i As Integer = 1 To CType(Me.Data.LowDeck, BeamData.TopDeck).Datas.Count - 2
            Dim T As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).X0
            ' H0 and H1 are the height steps to the previous and next points; a line is drawn only
            ' where either step exceeds 0.01.
            Dim H0 As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i - 1).H - CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).H
            Dim H1 As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i + 1).H - CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).H
            ' The station must lie strictly inside the range; a point exactly on StartX or EndX is
            ' skipped.
            If T > CType(Range, BeamData.DrawingRangeV).StartX And T < CType(Range, BeamData.DrawingRangeV).EndX Then
                If Math.Abs(H0) > 0.01 Or Math.Abs(H1) > 0.01 Then
                    Dim HasOneLarger As Boolean = False
                    For kL As Integer = 0 To Data.Grids.Count - 1
                        ' Each grid blocks a band of X0 ± (Thickness/2 + bDx + 0.001); for example
                        ' X0 = 1000, Thickness = 20, bDx = 5 blocks 984.999 to 1015.001, so a step
                        ' at T = 1010 gets no line.
                        Dim GTL As Double = Data.Grids(kL).X0 - Data.Grids(kL).Thickness / 2 - Data.Grids(kL).bDx - 0.001
                        Dim GTR As Double = Data.Grids(kL).X0 + Data.Grids(kL).Thickness / 2 + Data.Grids(kL).bDx + 0.001
                        If T > GTL And T < GTR Then
                            HasOneLarger = True
                            Exit For
                        End If
                    Next
                    If Not HasOneLarger Then
                        AddDeckVLine(T, list)
                    End If
                End If
            End If
        Next
    End Sub
    Public Overrides Sub GetDim(ByVal LeftD As Double, ByVal RightD As Double, ByVal DrawingAll As Boolean)
        Dim VDim As New DimLowTopVertical(Me.Edge, Me.Range)
        Dim HDim As New DimLowSide(Me.Range, Me.Plane)
        ' Vertical dimensions use two rows, TopOutDimHeight and one DimSpace below it, and the
        ' horizontal dimensions use the caller's LeftD and RightD.
        VDim.GetDim(TopOutDimHeight, TopOutDimHeight - SystemSettings.DimSpace, Output, DrawingAll)
        HDim.GetDim(LeftD, RightD, Output)
    End Sub
    Public Overrides Sub DimInner()
        Dim LowInner As New DimLowInner(Me.Plane, Me.Range, Output)
        LowInner.GetDim(Me.LeftEdge, Me.RightEdge)
    End Sub
    Public Overrides Sub GetPierCenterTrimLine(ByRef LeftTrim As Pline, ByRef RightTrim As Pline)
        Dim H As Double = 0
        ' H is the largest deck height; because it starts at 0, negative heights never lower it.
        For i As Integer = 0 To CType(Edge.Datas.LowDeck, BeamData.TopDeck).Datas.Count - 1
            H = Math.Max(H, CType(Edge.Datas.LowDeck, BeamData.TopDeck).Datas(i).H)
        Next
        ' The offset is the web slope times the deepest deck height; for example LeftWEBi = 0.1
        ' and H = 2000 give 200, and the bottom web line is moved outward by that amount.
        Dim LeftDis As Double = Edge.Datas.OutSec(0).LeftWEBi * H
        Dim RightDis As Double = Edge.Datas.OutSec(0).RightWEBi * H
        Dim LowPLine0 As Pline = Edge.LeftSide.BeamBottomWebSide0
        Dim LowPLine1 As Pline = CType(Edge.RightSide, BeamData.SideLeftLine).BeamBottomWebSide0
        If LeftDis > 0.01 Then
            LowPLine0 = Entity.OffSet.OffsetAtLeft(LowPLine0, LeftDis)
        End If
        If RightDis > 0.01 Then
            LowPLine1 = Entity.OffSet.OffsetAtRight(LowPLine1, RightDis)
        End If
        ' R1 is trimmed between the left web and HTrim, R2 between HTrim and the right web, R3
        ' between the left web and the right LowTopWebSide, and any other part between both webs;
        ' each line is extended 100 at both ends.
        If Range.DwgPRange = BeamData.DrawingPlanePart.绘左侧一半 Then
            LeftTrim = LowPLine0.Extend(100, 100)
            RightTrim = Range.HTrim.Extend(100, 100)
        ElseIf Range.DwgPRange = BeamData.DrawingPlanePart.绘右侧一半 Then
            LeftTrim = Range.HTrim.Extend(100, 100)
            RightTrim = LowPLine1.Extend(100, 100)
        ElseIf Range.DwgPRange = BeamData.DrawingPlanePart.顶底板各绘一半 Then
            LeftTrim = LowPLine0.Extend(100, 100)
            RightTrim = CType(Edge.RightSide, BeamData.SideLeftLine).LowTopWebSide.Extend(100, 100)
        Else
            LeftTrim = LowPLine0.Extend(100, 100)
            RightTrim = LowPLine1.Extend(100, 100)
        End If
    End Sub
    Friend Overrides Sub DrawSectionTitle()
        ' The title is anchored where the cross line at the middle station of the range meets a
        ' reference line.
        Dim CrossLine As Pline = Edge.GetCrossLine((CType(Me.Range, BeamData.DrawingRangeV).StartX + CType(Me.Range, BeamData.DrawingRangeV).EndX) / 2, False)
        Dim IntPt() As Double

        ' R3 anchors on the right edge and moves down 24, R2 on the centre line and moves up 5,
        ' and every other part on the left edge and moves up 24; the shifts are applied after
        ' scaling, so they are in drawing units.
        If Range.DwgPRange = BeamData.DrawingPlanePart.顶底板各绘一半 Then
            IntPt = Entity.Cross.GetIntersection(CrossLine, RightEdge)
            IntPt = Range.Exchange.CoodinatesExchange(IntPt)
            IntPt = Entity.Point.ChangeCoordinates(IntPt, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
            IntPt(1) -= 24
        ElseIf Range.DwgPRange = BeamData.DrawingPlanePart.绘右侧一半 Then
            IntPt = Entity.Cross.GetIntersection(CrossLine, Edge.CenterLine)
            IntPt = Range.Exchange.CoodinatesExchange(IntPt)
            IntPt = Entity.Point.ChangeCoordinates(IntPt, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
            IntPt(1) = IntPt(1) + 5
        Else
            IntPt = Entity.Cross.GetIntersection(CrossLine, LeftEdge)
            IntPt = Range.Exchange.CoodinatesExchange(IntPt)
            IntPt = Entity.Point.ChangeCoordinates(IntPt, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
            IntPt(1) = IntPt(1) + 24
        End If
        Dim TitleHight As Double = SystemSettings.SetDWG.TitleHeight
        Dim ST As New Block.SectionTitle(IntPt, PlaneLayer, TitleHight, SystemSettings.SetDWG.DimTextH, 1000 / Me.SystemSettings.ScaleK, 0.6)
        ST.TextType = Block.TitleTextType.全中文
        ST.AddList(Output)
    End Sub
End Class
