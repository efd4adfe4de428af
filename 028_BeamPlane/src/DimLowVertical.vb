Imports System.Math
Imports Entity
Imports DataIO

Imports BeamData
''' <summary>
''' DimLowTopVertical builds the same left and right dimension base lines as DimLowVertical. The
''' difference is that each offset from the centre curve also includes the lower deck depth
''' multiplied by the web slope.
''' </summary>
Public Class DimLowTopVertical
    Inherits DimLowVertical
    Sub New(ByVal Edge As PlaneSide, ByVal Range As DrawingRangeP)
        MyBase.New(Edge, Range)

    End Sub
    ''' <summary>标注左侧垂面的基线，顶面为BeamTopWebSide,底面为BeamBottomWebSide</summary>
    Public Overrides Function GetLeftDimBaseLine() As Entity.Pline

        ' No left base line is produced for the RightEdge part; the caller receives Nothing.
        If Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then Return Nothing
        Dim LeftBaseLine As Entity.Pline
        Dim H1, H2 As Double
        Dim DX1, DX2 As Double
        Dim DeckL1, DeckL2 As DataIO.DeckSecData
        Dim M1 As Double, M2 As Double
        Dim DataList As List(Of DataIO.OffsetData)
        Dim Mileage1 As Double
        Dim Mileage2 As Double
        ' The beam height, mid outer section and lower deck depth are all sampled at both
        ' range ends, so the base line can taper along the range.
        H1 = Edge.Datas.vSection.GetBeamHeight(Range.StartX)
        Dim DataOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dim Outline1 As New BeamData.OutLine(DataOutSec, H1)
        ' GetOutPLine must run before BottomLine is read, because BottomLine.Pt1 gives the
        ' left bottom corner of the outline.
        Outline1.GetOutPLine()
        DeckL1 = Edge.Datas.LowDeck.GetMidDeck(Range.StartX)
        DX1 = DeckL1.H
        H2 = Edge.Datas.vSection.GetBeamHeight(Range.EndX)
        Dim DataOutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim Outline2 As New BeamData.OutLine(DataOutSec2, H2)
        Outline2.GetOutPLine()
        DeckL2 = Edge.Datas.LowDeck.GetMidDeck(Range.EndX)
        DX2 = DeckL2.H
        ' The offset is the absolute x of the bottom corner plus H × LeftWEBi. For example, x
        ' −4.0, H 0.3 and slope 0.2 give M1 = 4.06.
        M1 = Abs(Outline1.BottomLine.Pt1(0)) + DX1 * DataOutSec.LeftWEBi
        M2 = Abs(Outline2.BottomLine.Pt1(0)) + DX2 * DataOutSec2.LeftWEBi
        ' The bottom web side is flattened to 2D and trimmed to the range's left and right
        ' trims. Only its end points are used afterwards, to fix the start and end mileages.
        LeftBaseLine = Edge.LeftSide.BeamBottomWebSide.To2D
        Dim Trim As Entity.Pline = Range.LeftTrim
        Dim Trim2 As Entity.Pline = Range.RightTrim
        LeftBaseLine = GetTrim.Trim(LeftBaseLine, Trim, Trim2)
        Mileage1 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftBaseLine.Pt1, True)
        Mileage2 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftBaseLine.Pt2, True)
        DataList = New List(Of DataIO.OffsetData)

        Dim Data As New DataIO.OffsetData
        Data.MileX = Mileage1
        ' The left side uses a negative offset added to the curve's own offset at that
        ' mileage. For example, M1 4.06 with a curve offset of 0.5 gives −3.56.
        Data.OffsetD = -M1 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage1)
        DataList.Add(Data)
        Data = New DataIO.OffsetData
        Data.MileX = Mileage2
        Data.OffsetD = -M2 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage2)
        DataList.Add(Data)
        ' GetPLine builds the returned base line along the centre curve through the two
        ' mileage/offset pairs.
        Dim PLine As Entity.Pline = Edge.PlaneCenter.CenterCurve.GetPLine(DataList, Nothing)
        Return PLine
    End Function

    ''' <summary>标注右侧垂面的基线，顶面为BeamTopWebSide,底面为BeamBottomWebSide</summary>
    Public Overrides Function GetRightDimBaseLine() As Entity.Pline

        ' No right base line is produced for the LeftEdge part.
        If Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then Return Nothing
        Dim RightBaseLine As Entity.Pline
        Dim H1, H2 As Double
        Dim DX1, DX2 As Double
        Dim DeckL1, DeckL2 As DataIO.DeckSecData
        Dim M1 As Double, M2 As Double
        Dim DataList As List(Of DataIO.OffsetData)
        Dim Mileage1 As Double
        Dim Mileage2 As Double
        RightBaseLine = Edge.PlaneCenter.CenterHLine
        H1 = Edge.Datas.vSection.GetBeamHeight(Range.StartX)
        Dim DataOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dim Outline1 As New BeamData.OutLine(DataOutSec, H1)
        Outline1.GetOutPLine()
        DeckL1 = Edge.Datas.LowDeck.GetMidDeck(Range.StartX)
        DX1 = DeckL1.H
        H2 = Edge.Datas.vSection.GetBeamHeight(Range.EndX)
        Dim DataOutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim Outline2 As New BeamData.OutLine(DataOutSec2, H2)
        Outline2.GetOutPLine()
        DeckL2 = Edge.Datas.LowDeck.GetMidDeck(Range.EndX)
        DX2 = DeckL2.H
        ' Pt2 is the right bottom corner, and the deck term uses RightWEBi.
        M1 = Abs(Outline1.BottomLine.Pt2(0)) + DX1 * DataOutSec.RightWEBi
        M2 = Abs(Outline2.BottomLine.Pt2(0)) + DX2 * DataOutSec2.RightWEBi
        RightBaseLine = Edge.RightSide.BeamBottomWebSide.To2D
        Dim Trim As Entity.Pline = Range.LeftTrim
        Dim Trim2 As Entity.Pline = Range.RightTrim
        RightBaseLine = GetTrim.Trim(RightBaseLine, Trim, Trim2)
        Mileage1 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightBaseLine.Pt1, True)
        Mileage2 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightBaseLine.Pt2, True)
        DataList = New List(Of DataIO.OffsetData)

        Dim Data As New DataIO.OffsetData
        Data.MileX = Mileage1
        ' The right side uses a positive offset, mirroring the left side.
        Data.OffsetD = M1 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage1)
        DataList.Add(Data)
        Data = New DataIO.OffsetData
        Data.MileX = Mileage2
        Data.OffsetD = M2 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage2)
        DataList.Add(Data)
        Dim PLine As Entity.Pline = Edge.PlaneCenter.CenterCurve.GetPLine(DataList, Nothing)
        Return PLine
    End Function

End Class

''' <summary>
''' DimLowVertical overrides the members of DimTopVertical so that the edges, stations, half
''' widths and base lines all refer to the beam's bottom web sides.
''' </summary>
Public Class DimLowVertical
    Inherits DimTopVertical
    Sub New(ByVal Edge As PlaneSide, ByVal Range As DrawingRangeP)
        MyBase.New(Edge, Range)

    End Sub
    Public Overrides ReadOnly Property DimLeft As Boolean
        Get
            ' Nothing in this Boolean property yields False, so the left side is dimensioned
            ' only on the LeftEdge part or part 0.
            If Range.DwgPRange = DrawingPlanePart.绘右侧一半 Or Range.DwgPRange = 0 Then Return True Else Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property DimRight As Boolean
        Get
            ' Light starts False and becomes True for any part other than LeftEdge. It is also
            ' set to True for part 0 on a beam that is not curved when either end slope
            ' differs from QiDian.
            Dim Light As Boolean = Nothing
            If Range.DwgPRange <> DrawingPlanePart.绘右侧一半 Then Light = True
            If Range.DwgPRange = 0 And Not Edge.CurveBeam And (Edge.StartSideSlope <> BeamStartEndID.正交 Or Edge.EndSideSlope <> BeamStartEndID.正交) Then Light = True
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property LeftEdge0() As Entity.Pline
        Get
            ' LeftEdge0, RightEdge0, LeftDimBaseLine and RightDimBaseLine all return the
            ' untrimmed BeamBottomWebSide0 of their side.
            Return Edge.LeftSide.BeamBottomWebSide0
        End Get
    End Property
    Public Overrides ReadOnly Property RightEdge0() As Entity.Pline
        Get
            Return Edge.RightSide.BeamBottomWebSide0
        End Get
    End Property
    Public Overrides Function GetLeftDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        ' Left stations come from the top-web station list, while right stations come from the
        ' lower-deck station list, both for the interval Xa..Xb.
        Return GetDimXi.GetTopWebDimX(Beam, Xa, Xb)
    End Function
    Public Overrides Function GetRightDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        Return GetDimXi.GetLowDeckDimX(Beam, Xa, Xb)
    End Function
    ''' <summary>
    ''' The half width is the larger absolute x of the left web's low point at the two range
    ''' ends. For example, −3.8 and −4.1 give 4.1, so the wider end wins.
    ''' </summary>
    Public Overrides Function GetLeftHalfWideth() As Double
        Dim Dt1, Dt2 As DataOutSec
        Dt1 = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dt2 = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim H1, H2 As Double
        H1 = Beam.vSection.GetBeamHeight(Range.StartX)
        H2 = Beam.vSection.GetBeamHeight(Range.EndX)
        Dim p1() As Double = Dt1.GetLeftWebLowPt(H1)
        Dim p2() As Double = Dt2.GetLeftWebLowPt(H2)
        Dim x1 As Double = Abs(p1(0))
        Dim x2 As Double = Abs(p2(0))
        Return Math.Max(x1, x2)
    End Function
    ''' <summary>
    ''' The right half width mirrors the left one, using GetRightWebLowPt.
    ''' </summary>
    Public Overrides Function GetRightHalfWideth() As Double
        Dim Dt1, Dt2 As DataOutSec
        Dt1 = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dt2 = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim H1, H2 As Double
        H1 = Beam.vSection.GetBeamHeight(Range.StartX)
        H2 = Beam.vSection.GetBeamHeight(Range.EndX)
        Dim p1() As Double = Dt1.GetRightWebLowPt(H1)
        Dim p2() As Double = Dt2.GetRightWebLowPt(H2)
        Dim x1 As Double = Abs(p1(0))
        Dim x2 As Double = Abs(p2(0))
        Return Math.Max(x1, x2)
    End Function
    Public Overrides ReadOnly Property LeftDimBaseLine() As Entity.Pline
        Get
            Return Edge.LeftSide.BeamBottomWebSide0
        End Get
    End Property
    Public Overrides ReadOnly Property RightDimBaseLine() As Entity.Pline
        Get
            Return Edge.RightSide.BeamBottomWebSide0
        End Get
    End Property

    ''' <summary>标注左侧垂面的基线，顶面为BeamTopWebSide,底面为BeamBottomWebSide</summary>
    Overridable Function GetLeftDimBaseLine() As Entity.Pline

        ' This base version has no deck term, so the offset is just the bottom corner's
        ' distance from the centre.
        Dim LeftBaseLine As Entity.Pline
        Dim H1, H2 As Double
        Dim M1 As Double, M2 As Double
        Dim DataList As List(Of DataIO.OffsetData)
        Dim Mileage1 As Double
        Dim Mileage2 As Double
        Dim MidLinePL As Entity.Pline
        MidLinePL = Edge.PlaneCenter.CenterHLine
        H1 = Edge.Datas.vSection.GetBeamHeight(Range.StartX)
        Dim DataOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dim Outline1 As New BeamData.OutLine(DataOutSec, H1)
        Outline1.GetOutPLine()

        H2 = Edge.Datas.vSection.GetBeamHeight(Range.EndX)
        Dim DataOutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim Outline2 As New BeamData.OutLine(DataOutSec2, H2)
        Outline2.GetOutPLine()

        ' For example, a left bottom corner at x −4.0 gives M1 4.0, and with a curve offset of
        ' 0.5 the point lands at −3.5.
        M1 = Abs(Outline1.BottomLine.Pt1(0))
        M2 = Abs(Outline2.BottomLine.Pt1(0))
        LeftBaseLine = Edge.LeftSide.BeamBottomWebSide.To2D
        Dim Trim As Entity.Pline = Range.LeftTrim
        Dim Trim2 As Entity.Pline = Range.RightTrim
        ' The trimmed line only supplies the two end mileages; the returned line is rebuilt
        ' from the centre curve.
        LeftBaseLine = GetTrim.Trim(LeftBaseLine, Trim, Trim2)
        Mileage1 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftBaseLine.Pt1, True)
        Mileage2 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftBaseLine.Pt2, True)
        DataList = New List(Of DataIO.OffsetData)

        Dim Data As New DataIO.OffsetData
        Data.MileX = Mileage1
        ' The negative sign places the left base line on the left of the centre curve.
        Data.OffsetD = -M1 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage1)
        DataList.Add(Data)
        Data = New DataIO.OffsetData
        Data.MileX = Mileage2
        Data.OffsetD = -M2 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage2)
        DataList.Add(Data)
        Dim PLine As Entity.Pline = Edge.PlaneCenter.CenterCurve.GetPLine(DataList, Nothing)
        Return PLine
    End Function
    ''' <summary>标注右侧垂面的基线，顶面为BeamTopWebSide,底面为BeamBottomWebSide</summary>
    Overridable Function GetRightDimBaseLine() As Entity.Pline
        ' The right version mirrors the left one, using BottomLine.Pt2 and positive offsets.
        Dim RightBaseLine As Entity.Pline
        Dim H1, H2 As Double
        Dim M1 As Double, M2 As Double
        Dim DataList As List(Of DataIO.OffsetData)
        Dim Mileage1 As Double
        Dim Mileage2 As Double
        Dim MidLinePL As Entity.Pline
        MidLinePL = Edge.PlaneCenter.CenterHLine
        H1 = Edge.Datas.vSection.GetBeamHeight(Range.StartX)
        Dim DataOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.StartX, Edge)
        Dim Outline1 As New BeamData.OutLine(DataOutSec, H1)
        Outline1.GetOutPLine()
        H2 = Edge.Datas.vSection.GetBeamHeight(Range.EndX)
        Dim DataOutSec2 As DataOutSec = BeamData.OutSec.GetMidOutSecData(Range.EndX, Edge)
        Dim Outline2 As New BeamData.OutLine(DataOutSec2, H2)
        Outline2.GetOutPLine()
        ' For example, a right bottom corner at x 3.9 gives M1 3.9, and with a curve offset of
        ' 0.5 the point lands at 4.4.
        M1 = Abs(Outline1.BottomLine.Pt2(0))
        M2 = Abs(Outline2.BottomLine.Pt2(0))
        RightBaseLine = Edge.RightSide.BeamBottomWebSide.To2D
        Dim Trim As Entity.Pline = Range.LeftTrim
        Dim Trim2 As Entity.Pline = Range.RightTrim
        ' The same range trims as on the left side limit the mileages taken from the right
        ' bottom web side.
        RightBaseLine = GetTrim.Trim(RightBaseLine, Trim, Trim2)
        Mileage1 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightBaseLine.Pt1, True)
        Mileage2 = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightBaseLine.Pt2, True)
        DataList = New List(Of DataIO.OffsetData)

        Dim Data As New DataIO.OffsetData
        Data.MileX = Mileage1
        Data.OffsetD = M1 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage1)
        DataList.Add(Data)
        Data = New DataIO.OffsetData
        Data.MileX = Mileage2
        Data.OffsetD = M2 + DataIO.OffsetData.GetMidOffset(Edge.PlaneCenter.CenterCurve.OffData, Mileage2)
        DataList.Add(Data)
        ' GetPLine receives the two mileage/offset pairs in range order, from StartX to EndX.
        Dim PLine As Entity.Pline = Edge.PlaneCenter.CenterCurve.GetPLine(DataList, Nothing)
        Return PLine
    End Function
End Class
