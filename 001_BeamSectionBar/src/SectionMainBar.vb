Imports System.Math
Imports Bar.BarInterferenceCheck
Imports Bar.BarLapSplice
Imports Bar.BarExt
Imports Bar.BarAnchor
Imports DrawBeamSectionFrame
Imports Entity
Imports DataIO
Imports Bar
Imports BarText = Bar.GetMsg
Imports BeamData
Imports Constraint

Partial Public Class Main
    ''' <summary>
    ''' Lays out a beam's cross-sections in rows and draws each one into an entity list.
    ''' DoDrawing walks YkValue and turns each section's left and right extents into a center
    ''' point on a running x cursor. When a section would pass RightLimited it starts a new row;
    ''' it then sets MySys.BasePt to that center and calls DrawingSection. Main's DrawingSection
    ''' draws only the section frame, using the adjustable dimension spacings. MainBar overrides
    ''' it to draw the frame with fixed spacings, then the bars from CollectPa with their hooks,
    ''' labels and leader lines.
    ''' </summary>
    Public MySys As SystemData.Datas
    ''' <summary>
    ''' Passed unchanged to DrawingSection as the left and right flags for every section.
    ''' </summary>
    Private BoolLeft As Boolean
    Private BoolRight As Boolean
    ''' <summary>
    ''' DoDrawing's parameter of the same name shadows this field, so DoDrawing fills the
    ''' caller's array and leaves this one as it was.
    ''' </summary>
    Public SectionCenter() As Entity.Point
    Public Edge As BeamData.PlaneSide
    Public Beam As BeamData.Datas
    ''' <summary>
    ''' One YkValue entry per section, used for GetBeamHeight, GetMidOutSecData and as Xk;
    ''' SectionIndex labels them in the same order and needs an entry for every YkValue entry.
    ''' </summary>
    Friend YkValue() As Double, SectionIndex() As String
    ''' <summary>
    ''' The sections of Edge at stations SecX, labelled SecIndex; DwgRange picks the halves drawn.
    ''' </summary>
    Public Sub New(ByVal Edge As BeamData.PlaneSide, ByVal SecX() As Double, ByVal SecIndex() As String, ByVal DwgRange As BeamData.DrawingSecPart)
        Me.Edge = Edge
        Me.Beam = Edge.Datas
        Me.MySys = Edge.Datas.MySys
        Me.YkValue = SecX
        Me.SectionIndex = SecIndex
        BoolLeft = DwgRange <> BeamData.DrawingSecPart.绘右侧一半
        BoolRight = DwgRange <> BeamData.DrawingSecPart.绘左侧一半
    End Sub
    '剖面位置屬性
    Public Property OutLineLayer As String
    Public Property InLineLayerA As String
    Public Property StartX0 As Double
    Public Property StartY0 As Double
    ''' <summary>
    ''' A section moves to a new row when its scaled right edge passes RightLimited minus 12.
    ''' </summary>
    Public Property RightLimited As Double
    '是否持續標註
    Public Property DimInSection As Boolean
    ''' <summary>
    ''' Each SectionCenter entry holds the center x in Pt(0) and the row y in Pt(1). Pt(2) holds
    ''' the x where the next section's left extent begins. Example at scale 0.1 with LeftL and
    ''' RightL 30 and StartX0 0: the first center x is 3 and its Pt(2) is 106. The second center
    ''' x is 109 and its right edge is 112, so it wraps if RightLimited is 120, since 112 &gt;
    ''' 108.
    ''' </summary>
    Public Sub DoDrawing(ByRef SectionCenter() As Entity.Point, ByVal SectionSpace As Double, ByVal List As Entity.List)
        Dim BeamScale As Double
        '----------------------------------
        If YkValue Is Nothing Then
            Exit Sub
        End If
        ' Extents and heights are scaled, but the 100 gap and the 12 margin are not.
        BeamScale = MySys.ScaleK
        Dim PtTop(2), BeamLeft As Double, n As Integer
        Dim NumOfSec As String, BeamHeight As Double
        Dim SecData As DataIO.DataOutSec, BeamRight As Double
        n = UBound(YkValue) + 1
        ReDim SectionCenter(UBound(YkValue))
        For i = 0 To UBound(YkValue)
            ' For example, i = 1 with 5 sections gives "2 OF 5 SEC".
            NumOfSec = CStr(i + 1) & " OF " & CStr(n) & " SEC"
            BeamHeight = Beam.vSection.GetBeamHeight(YkValue(i))
            SecData = BeamData.OutSec.GetMidOutSecData(YkValue(i), Edge)
            SectionCenter(i) = New Entity.Point
            BeamLeft = SecData.LeftL
            BeamRight = SecData.RightL
            SectionCenter(i) = New Entity.Point
            If i = 0 Then
                SectionCenter(i).Pt(0) = StartX0 + BeamLeft * BeamScale
                SectionCenter(i).Pt(1) = StartY0
                SectionCenter(i).Pt(2) = SectionCenter(i).Pt(0) + BeamRight * BeamScale + 100.0
            Else
                Dim BeamHeightLast As Double = Beam.vSection.GetBeamHeight(YkValue(i - 1))
                SectionCenter(i).Pt(0) = SectionCenter(i - 1).Pt(2) + BeamLeft * BeamScale
                SectionCenter(i).Pt(1) = SectionCenter(i - 1).Pt(1)
                SectionCenter(i).Pt(2) = SectionCenter(i).Pt(0) + BeamRight * BeamScale + 100.0
                ' The wrap test uses only this section's right edge, without the 100 gap.
                If SectionCenter(i).Pt(0) + BeamRight * BeamScale > RightLimited - 12 Then
                    SectionCenter(i).Pt(0) = StartX0 + BeamLeft * BeamScale
                    ' The new row sits below the previous section by that section's scaled
                    ' height plus SectionSpace.
                    SectionCenter(i).Pt(1) = SectionCenter(i - 1).Pt(1) - (BeamHeightLast * BeamScale) - SectionSpace
                    SectionCenter(i).Pt(2) = SectionCenter(i).Pt(0) + BeamRight * BeamScale + 100.0
                End If
            End If
            ' MySys.BasePt holds the current section's center while DrawingSection runs.
            MySys.BasePt(0) = SectionCenter(i).Pt(0)
            MySys.BasePt(1) = SectionCenter(i).Pt(1)
            DrawingSection(BoolLeft, BoolRight, BeamHeight, SectionIndex(i) & " SEC." & SectionIndex(i), YkValue(i), NumOfSec, List)
            '-------------------------
        Next
    End Sub
    Public Property TopDimSpace As Double
    Public Property LowDimSpace As Double
    Public Property SideDimSpace As Double
    ''' <summary>
    ''' Spacings below MySys.DimSpace are replaced and written back to the properties, so the
    ''' defaults carry over to later sections. For example, with DimSpace 5 and all three
    ''' spacings at 0 they become top 12, low 8 and side 12.
    ''' </summary>
    Public Overridable Sub DrawingSection(ByVal DrawLeft As Boolean, ByVal DrawingRight As Boolean, ByVal MaxBeamH As Double, ByVal DrawingIndex As String, ByVal Xk As Double, ByVal MsgSTR As String, ByVal List As Entity.List)
        Dim SectionSide As New Drawing(Edge, Xk, List)
        SectionSide.DrawingLeft = DrawLeft
        SectionSide.DrawingRight = DrawingRight
        SectionSide.SectionIndex = DrawingIndex
        If TopDimSpace < MySys.DimSpace Then
            TopDimSpace = 2.0 + 2.0 * MySys.DimSpace
        End If
        If LowDimSpace < MySys.DimSpace Then
            LowDimSpace = 3.0 + MySys.DimSpace
        End If
        If SideDimSpace < MySys.DimSpace Then
            SideDimSpace = 2.0 + 2.0 * MySys.DimSpace
        End If
        SectionSide.TopDimSpace = TopDimSpace
        SectionSide.SideDimSpace = SideDimSpace
        SectionSide.LowDimSpace = LowDimSpace
        SectionSide.OutLineLayer = OutLineLayer
        SectionSide.InLineLayerA = InLineLayerA
        SectionSide.DrawingMain(MaxBeamH, DimInSection)
    End Sub
End Class
''' <summary>
''' Section drawer that adds the reinforcing bars from CollectPa on top of the frame.
''' </summary>
Public Class MainBar
    Inherits Main
    Private CollectPa As Bar.Bars
    Private HI, DistLimit As Double
    ''' <summary>
    ''' Passed only to GuideDonut, for the leader lines.
    ''' </summary>
    Private BarRadius As Double
    Public Sub New(ByVal Edge As BeamData.PlaneSide, ByVal SecX() As Double, ByVal SecIndex() As String, ByVal DwgRange As BeamData.DrawingSecPart, ByVal Bars As Bar.Bars, ByVal RectangleSize As Double)
        MyBase.New(Edge, SecX, SecIndex, DwgRange)
        BarRadius = RectangleSize
        CollectPa = Bars
        HI = HI
        DistLimit = DistLimit
    End Sub
    ''' <summary>
    ''' Dimension spacings here are fixed multiples of MySys.DimSpace and ignore the Main
    ''' properties; for DimSpace 2 they are top 9, side 7 and low 8.5.
    ''' </summary>
    Public Overrides Sub DrawingSection(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal MaxBeamH As Double, ByVal DrawingIndex As String, ByVal Xk As [Double], ByVal MsgStr As String, ByVal List As Entity.List)
        Dim SectionSide As New Drawing(Edge, Xk, List)
        SectionSide.GridLayer = "GRID-BB"
        SectionSide.DrawingLeft = DrawingLeft
        SectionSide.DrawingRight = DrawingRight
        SectionSide.SectionIndex = DrawingIndex
        SectionSide.TopDimSpace = 2.0 + 3.5 * MySys.DimSpace
        SectionSide.SideDimSpace = 3.5 * MySys.DimSpace
        SectionSide.LowDimSpace = 1.5 + 3.5 * MySys.DimSpace
        SectionSide.DrawingMain(MaxBeamH, False)
        ' OneDonut is built from CollectPa at Xk; the hook, dimension and guide steps below
        ' all take it or its LowDeck, TopDeck and WebDeck.
        Dim OneDonut As New BarDonut(CollectPa, Edge, Xk)
        OneDonut.MsgSTR = MsgStr
        OneDonut.SetRadius(MySys.ScaleK)
        OneDonut.Drawing(List)

        ' GetZbar collects the Z bars before they are added; LineGuide later takes this ZLine
        ' together with OneDonut.
        Dim ZLine As New BarZLine(CollectPa, Edge, Xk)
        ZLine.GetZbar()
        ZLine.AddToDXF(List, DrawingLeft, DrawingRight)
        '吊筋底勾
        Dim HookLow As New HookLowDeck(OneDonut.LowDeckLowSpace, OneDonut.LowDeckLowSpace.DimXi)
        HookLow.GetHook(MySys.ScaleK)
        HookLow.AddDXF(DrawingLeft, DrawingRight, List)
        '吊筋頂接
        Dim HookTop As New HookTopDeck(OneDonut.TopDeckTopSpace, OneDonut.TopDeckTopSpace.DimXi)
        HookTop.GetHook(MySys.ScaleK)
        HookTop.AddDXF(DrawingLeft, DrawingRight, List)
        '吊筋腰接
        Dim HookWeb As New HookWeb(OneDonut.WebDonuts, Edge.Datas.MySys)
        HookWeb.GetHook()
        HookWeb.AddDXF(OneDonut.TopDeckTopSpace, DrawingLeft, DrawingRight, List)
        '吊筋圓形標註
        Dim DonutDim As New BarDonutDim(OneDonut)
        DonutDim.MsgSTR = MsgStr
        DonutDim.GetDim(List)
        '吊筋圓形引線
        Dim GuideLine As New GuideDonut(OneDonut, BarRadius)
        GuideLine.MsgSTR = MsgStr
        GuideLine.GetGuide(List)
        '吊筋引出標註
        Dim LineGuide As New GuideLine(OneDonut, ZLine)
        LineGuide.MsgSTR = MsgStr
        LineGuide.GetGuide(List) '吊筋引出標註
    End Sub
End Class
