Imports DataIO
Imports BeamData
Imports Block
Imports Entity

''' <summary>
''' Draws the bottom plate plan view of a box girder segment by specialising DrawingTop. The two
''' outlines come from the bottom web side lines, and both last-edge properties return Nothing.
''' DrawingOutLine clips those edges to the range trims, then adds bottom deck division lines and,
''' on request, drain holes. GetDim and DimInner pass the dimensioning to DimLowVertical, DimLowSide
''' and DimLowInner, which write into Output. The two base line functions build offset polylines
''' along the centre curve from the bottom outline widths. Range is cast to DrawingRangeV
''' throughout, so it must be that type at run time.
''' </summary>
Public Class DrawingLow
	Inherits DrawingTop
	Sub New(ByVal SawPLine0() As Pline, ByVal SawPLine1() As Pline, _
		  ByVal Planelow As PlaneLow, ByVal Range As BeamData.DrawingRangeP)
		MyBase.New(SawPLine0, SawPLine1, Planelow, Range)
	End Sub
	Overrides ReadOnly Property hTrimLeft() As Boolean
		Get
			' Left trimming applies only to the EndSide and EndBottomHalfSide parts.
			If Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Or Me.Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property
	Overrides ReadOnly Property LastLeftEdge() As Pline
		Get
			Dim Pl As Pline = Nothing
			Return Pl
		End Get
	End Property
	Overrides ReadOnly Property LastRightEdge() As Pline
		Get
			Dim Pl As Pline = Nothing
			Return Pl
		End Get
	End Property
	Overrides ReadOnly Property LeftEdge() As Pline
		Get
			Dim Pl As Pline = Me.Edge.LeftSide.BeamBottomWebSide0
			Return Pl
		End Get
	End Property
	Overrides ReadOnly Property RightEdge() As Pline
		Get
			' The right side must be a SideLeftLine to reach BeamBottomWebSide0; any other type
			' makes the cast throw.
			Dim Pl As Pline = CType(Me.Edge.RightSide, SideLeftLine).BeamBottomWebSide0
			Return Pl
		End Get
	End Property
	''' <summary>
	''' 绘制外轮廓
	''' </summary>
	Overrides Sub DrawingOutLine(ByVal List As List, ByVal AddHole As Boolean)
		Dim LeftTrim As Pline = CType(Me.Range, BeamData.DrawingRangeV).LeftTrim
		Dim RightTrim As Pline = CType(Me.Range, BeamData.DrawingRangeV).RightTrim
		' When the range starts within 0.1 of station 0, the range's left trim is replaced by the
		' start end line, extended 10 each way, so the outline closes on the girder end.
		If CType(Me.Range, BeamData.DrawingRangeV).StartX < 0.1 Then
			LeftTrim = Me.Edge.StartEndSide.StartZSide.Extend(10, 10)
		End If
		' Likewise, a range ending within 0.1 of the total length SumL uses the end line as its
		' right trim.
		If CType(Me.Range, BeamData.DrawingRangeV).EndX > Me.Edge.Datas.SizeData.SumL - 0.1 Then
			RightTrim = Me.Edge.StartEndSide.EndZSide.Extend(10, 10)
		End If
		' Edges are flattened to 2D before AddList clips them between the trims.
		Dim PLreal As Pline = Me.LeftEdge.To2D
		Me.Range.AddList(List, PLreal, OutLineLayer, LeftTrim, RightTrim)
		PLreal = Me.RightEdge.To2D
		Me.Range.AddList(List, PLreal, OutLineLayer, LeftTrim, RightTrim)
		Me.DrawingDeckVLine(List)
		If AddHole Then
			Dim WaterHole As New WaterHole(Me.Plane.WebLine, Me.Range)
			WaterHole.AddList(List)
		End If
	End Sub
	''' <summary>
	''' 绘制底周板分隔线
	''' </summary>
	Overrides Sub DrawingDeckVLine(ByVal list As List)
#Region "绘制底周板内部分隔线"
		' The first and last records are skipped because each test reads the neighbours on both
		' sides. Example: H of 12, 12, 16 at i = 1 gives a left difference of 0 and a right
		' difference of 4, so a line is drawn at Datas(1).X0.
		For i As Integer = 1 To CType(Me.Data.LowDeck, BeamData.TopDeck).Datas.Count - 2
			Dim DimX As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).X0
			Dim DimDeckHjLeft As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i - 1).H - CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).H
			Dim DimDeckHjRight As Double = CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i + 1).H - CType(Me.Data.LowDeck, BeamData.TopDeck).Datas(i).H
			' Only stations strictly inside the drawn range get a line.
			If DimX > CType(Me.Range, BeamData.DrawingRangeV).StartX And DimX < CType(Me.Range, BeamData.DrawingRangeV).EndX Then
				If Math.Abs(DimDeckHjLeft) > 0.01 Or Math.Abs(DimDeckHjRight) > 0.01 Then
					Dim DDD As Boolean = False
					For j As Integer = 0 To Me.Data.Grids.Count - 1
						' A station is suppressed inside a grid's band X0 ± (Thickness/2 + bDx),
						' widened by 0.001. Example: X0 = 1000, Thickness = 20 and bDx = 50 give
						' 939.999 to 1060.001, so a change at 1050 draws no line.
						Dim CLeft As Double = Me.Data.Grids(j).X0 - Me.Data.Grids(j).Thickness / 2 - Me.Data.Grids(j).bDx - 0.001
						Dim CRight As Double = Me.Data.Grids(j).X0 + Me.Data.Grids(j).Thickness / 2 + Me.Data.Grids(j).bDx + 0.001
						If DimX > CLeft And DimX < CRight Then
							DDD = True
							Exit For
						End If
					Next
					If Not DDD Then
						Me.AddDeckVLine(DimX, list)
					End If
				End If
			End If
		Next
#End Region
	End Sub
	Overrides Sub GetDim(ByVal LeftD As Double, ByVal RightD As Double, ByVal DrawingAll As Boolean)
		Dim DimVR As New DimLowVertical(Me.Edge, Me.Range)
		Dim DimH As New DimLowSide(Me.Range, Me.Plane)
		' Vertical dimensions use two rows: TopOutDimHeight, and that height less one DimSpace.
		DimVR.GetDim(Me.TopOutDimHeight, Me.TopOutDimHeight - Me.SystemSettings.DimSpace, Me.Output, DrawingAll)
		DimH.GetDim(LeftD, RightD, Me.Output)
	End Sub
	Overrides Sub DimInner()
		Dim DimF As New DimLowInner(Me.Plane, Me.Range, Me.Output)
		DimF.GetDim(Me.LeftEdge, Me.RightEdge)
	End Sub
	''' <summary>
	''' Trim lines depend on the drawn part. StartSide pairs the left web line with HTrim, and
	''' EndSide does the reverse. EndBottomHalfSide ends at the right LowTopWebSide. All other parts
	''' use both web lines. Every trim is extended by 100 at each end.
	''' </summary>
	Overrides Sub GetPierCenterTrimLine(ByRef LeftTrim As Pline, ByRef RightTrim As Pline)
		Dim LeftPL As Pline = Me.Edge.LeftSide.BeamBottomWebSide0
		Dim RightPL As Pline = CType(Me.Edge.RightSide, SideLeftLine).BeamBottomWebSide0
		If Me.Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then
			LeftTrim = LeftPL.Extend(100, 100)
			RightTrim = Me.Range.HTrim.Extend(100, 100)
		ElseIf Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
			LeftTrim = Me.Range.HTrim.Extend(100, 100)
			RightTrim = RightPL.Extend(100, 100)
		ElseIf Me.Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
			LeftTrim = LeftPL.Extend(100, 100)
			RightTrim = CType(Me.Edge.RightSide, SideLeftLine).LowTopWebSide.Extend(100, 100)
		Else
			LeftTrim = LeftPL.Extend(100, 100)
			RightTrim = RightPL.Extend(100, 100)
		End If
	End Sub
	''' <summary>
	''' Builds a left dimension base line. It takes the half width from the bottom line start of the
	''' outline sections at StartX and EndX. It places that width at the mileages of the trimmed
	''' left bottom web side, offset from the centre curve.
	''' </summary>
	Overridable Function GetLeftDimBaseLine() As Pline
		Dim Pl As Pline
		Pl = Me.Edge.PlaneCenter.CenterHLine
		Dim D1 As Double
		D1 = Me.Edge.Datas.vSection.GetBeamHeight(CType(Me.Range, BeamData.DrawingRangeV).StartX)
		Dim OutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(CType(Me.Range, BeamData.DrawingRangeV).StartX, Me.Edge)
		Dim Hl1 As BeamData.OutLine = New BeamData.OutLine(OutSec, D1)
		Hl1.GetOutPLine()
		Dim D2 As Double
		D2 = Me.Edge.Datas.vSection.GetBeamHeight(CType(Me.Range, BeamData.DrawingRangeV).EndX)
		Dim OutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(CType(Me.Range, BeamData.DrawingRangeV).EndX, Me.Edge)
		Dim Hl2 As BeamData.OutLine = New BeamData.OutLine(OutSec2, D2)

		Hl2.GetOutPLine()
		' The absolute x of the bottom line's first point is taken as the width on that side.
		Dim W1 As Double = Math.Abs(Hl1.BottomLine.Pt1(0))
		Dim W2 As Double = Math.Abs(Hl2.BottomLine.Pt1(0))
		Dim PL55 As Pline = Me.Edge.LeftSide.BeamBottomWebSide.To2D
		PL55 = GetTrim.Trim(PL55, CType(Me.Range, BeamData.DrawingRangeV).LeftTrim, CType(Me.Range, BeamData.DrawingRangeV).RightTrim)
		' Mileages come from the ends of the web side after trimming, so the base line spans only
		' the drawn range.
		Dim M1 As Double = Me.Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(PL55.Pt1, True)
		Dim M2 As Double = Me.Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(PL55.Pt2, True)
		Dim DimOF As New System.Collections.Generic.List(Of DataIO.OffsetData)
		Dim [OF] As OffsetData
		[OF] = New OffsetData
		[OF].MileX = M1
		' The negative width puts the line on the opposite side from GetRightDimBaseLine, which
		' adds it.
		[OF].OffsetD = -W1 + OffsetData.GetMidOffset(Me.Edge.PlaneCenter.CenterCurve.OffData, M1)
		DimOF.Add([OF])

		[OF] = New OffsetData
		[OF].MileX = M2
		[OF].OffsetD = -W2 + OffsetData.GetMidOffset(Me.Edge.PlaneCenter.CenterCurve.OffData, M2)
		DimOF.Add([OF])
		' The two offset records become a polyline that follows the centre curve.
		Pl = Me.Edge.PlaneCenter.CenterCurve.GetPLine(DimOF, Nothing)
		Return Pl
	End Function
	''' <summary>
	''' Mirrors GetLeftDimBaseLine, using Pt2 of the bottom lines, the right web side and positive
	''' widths.
	''' </summary>
	Overridable Function GetRightDimBaseLine() As Pline
		Dim Pl As Pline
		Pl = Me.Edge.PlaneCenter.CenterHLine
		Dim D1 As Double
		D1 = Me.Edge.Datas.vSection.GetBeamHeight(CType(Me.Range, BeamData.DrawingRangeV).StartX)
		Dim OutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(CType(Me.Range, BeamData.DrawingRangeV).StartX, Me.Edge)
		Dim Hl1 As BeamData.OutLine = New BeamData.OutLine(OutSec, D1)
		Hl1.GetOutPLine()
		Dim D2 As Double
		D2 = Me.Edge.Datas.vSection.GetBeamHeight(CType(Me.Range, BeamData.DrawingRangeV).EndX)
		Dim OutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(CType(Me.Range, BeamData.DrawingRangeV).EndX, Me.Edge)
		Dim Hl2 As BeamData.OutLine = New BeamData.OutLine(OutSec2, D2)

		Hl2.GetOutPLine()
		' The second point's absolute x gives the right-hand width at each end of the range.
		Dim W1 As Double = Math.Abs(Hl1.BottomLine.Pt2(0))
		Dim W2 As Double = Math.Abs(Hl2.BottomLine.Pt2(0))
		Dim PL55 As Pline = CType(Me.Edge.RightSide, SideLeftLine).BeamBottomWebSide.To2D
		PL55 = GetTrim.Trim(PL55, CType(Me.Range, BeamData.DrawingRangeV).LeftTrim, CType(Me.Range, BeamData.DrawingRangeV).RightTrim)
		Dim M1 As Double = Me.Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(PL55.Pt1, True)
		Dim M2 As Double = Me.Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(PL55.Pt2, True)
		Dim DimOF As New System.Collections.Generic.List(Of DataIO.OffsetData)
		Dim [OF] As OffsetData
		[OF] = New OffsetData
		[OF].MileX = M1
		[OF].OffsetD = W1 + OffsetData.GetMidOffset(Me.Edge.PlaneCenter.CenterCurve.OffData, M1)
		DimOF.Add([OF])

		[OF] = New OffsetData
		[OF].MileX = M2
		[OF].OffsetD = W2 + OffsetData.GetMidOffset(Me.Edge.PlaneCenter.CenterCurve.OffData, M2)
		DimOF.Add([OF])

		Pl = Me.Edge.PlaneCenter.CenterCurve.GetPLine(DimOF, Nothing)
		Return Pl
	End Function
	Friend Overrides Sub DrawSectionTitle()
		Dim DimP() As Double
		If Me.Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
			DimP = Cross.GetIntersection(Me.Edge.GetCrossLine(52 + (CType(Me.Range, BeamData.DrawingRangeV).StartX + CType(Me.Range, BeamData.DrawingRangeV).EndX) / 2, False), Me.RightEdge)
			' The point is mapped through the range's coordinate exchange first, then scaled and
			' moved to BasePt, so the vertical shift is in drawing units.
			DimP = Me.Range.Exchange.CoodinatesExchange(DimP)
			DimP = Point.ChangeCoordinates(DimP, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
			DimP(1) = DimP(1) - 24
		ElseIf Me.Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then
			DimP = Cross.GetIntersection(Me.Edge.GetCrossLine(52 + (CType(Me.Range, BeamData.DrawingRangeV).StartX + CType(Me.Range, BeamData.DrawingRangeV).EndX) / 2, False), Me.LeftEdge)
			DimP = Me.Range.Exchange.CoodinatesExchange(DimP)
			DimP = Point.ChangeCoordinates(DimP, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
			DimP(1) = DimP(1) + 24
		Else
			DimP = Cross.GetIntersection(Me.Edge.GetCrossLine((CType(Me.Range, BeamData.DrawingRangeV).StartX + CType(Me.Range, BeamData.DrawingRangeV).EndX) / 2, False), Me.Edge.CenterLine)
			DimP = Me.Range.Exchange.CoodinatesExchange(DimP)
			DimP = Point.ChangeCoordinates(DimP, Me.SystemSettings.ScaleK, Me.SystemSettings.BasePt)
			DimP(1) = DimP(1) + 5
		End If
		Dim SingleH As Double = Me.SystemSettings.SetDWG.TitleHeight
		Dim DT As New SectionTitle(DimP, PlaneLayer, SingleH, Me.SystemSettings.SetDWG.DimTextH, 1000 / Me.SystemSettings.ScaleK, 0.6)
		' The title text is drawn below its dimension line and added to Output.
		DT.TextType = TitleTextType.全中文
		DT.AddList(Me.Output)
	End Sub
End Class
