''' <summary>
''' Builds the drawing entities for one girder cross-section and adds them to List. Model x is
''' measured from the section centre axis and is negative on the left. Model y falls from about 0 at
''' the top to -BeamH at the bottom. Every entity built in model units goes through
''' ChangeCoordinates with ScaleK and BasePt before it is added. Drawing one half only trims the
''' geometry at x = 0 and keeps that half's dimensions.
''' </summary>
Public Class Drawing
    Private _PlaneSide As BeamData.PlaneSide
    Dim MySys As SystemData.Datas

    Dim OutLine As BeamData.OutLine
    Dim InLine As BeamData.InLine
    Dim GridLine As BeamData.GridLine
    ''' <summary>
    ''' Section position that CheckAtGrid compares with each grid's X0 to decide whether the cut
    ''' passes through a diaphragm.
    ''' </summary>
    Dim SectionX As Double
    Dim ArcPts() As Entity.Point
    Dim OutSec As DataIO.DataOutSec
    Dim TopSec As DataIO.DeckSecData
    Dim LowSec As DataIO.DeckSecData
    Dim Webs As List(Of BeamData.WebSec)
    ''' <summary>
    ''' CheckAtGrid reads its Grids collection, using X0, Thickness and tDx of each entry.
    ''' </summary>
    Dim mDatas As BeamData.Datas
    Dim BeamH As Double
    ''' <summary>
    ''' Receives every entity. It is not created in this class, so a caller must assign it before
    ''' DrawingMain. Each drawing step adds straight into its PLines, Lines, Texts, HVdims and Adims
    ''' collections.
    ''' </summary>
    Public List As Entity.List '打印的列表
    ''' <summary>
    ''' Holds the side predicate chosen in DrawingMain. It is set to LeftDiameter or RightDiameter
    ''' just before DimRadius and DimChamfer, so both methods label the same half in one pass.
    ''' </summary>
    Dim mSideDiameter As SideDiameter
    Private _SectionIndex As String

    ''' <summary>
    ''' Stores the section data and builds the geometry that the drawing methods read. OutLine comes
    ''' first, because InLine is built from the finished outer polyline. InLine then produces the
    ''' inner polylines. Nothing is added to List here; DrawingMain does that.
    ''' </summary>
    Public Sub New(ByVal OutSec As DataIO.DataOutSec, _
                   ByVal TopSec As DataIO.DeckSecData, _
                   ByVal LowDeck As DataIO.DeckSecData, _
                   ByVal Web As List(Of BeamData.WebSec), _
                   ByVal GridLine As BeamData.GridLine, _
                   ByVal BeamH As Double, _
                   ByVal MySys As SystemData.Datas)
        Me.OutSec = OutSec
        Me.TopSec = TopSec
        Me.LowSec = LowDeck
        Me.Webs = Web
        Me.BeamH = BeamH
        Me.GridLine = GridLine
        Me.MySys = MySys
        ' The dimension style is set on MySys before any dimension object is created from it.
        ' Every DimHV and DimAligned below takes MySys.
        MySys.DimStyle = Lookups.Strings.CABright2000
        OutLine = New BeamData.OutLine(OutSec, BeamH)
        ' GetOutPLine must run before InLine is constructed, because InLine reads this outline to
        ' place the inner plates.
        OutLine.GetOutPLine()
        InLine = New BeamData.InLine(OutLine, TopSec, LowSec, Web)
        ' Fills InPLines and the per-box corner, chamfer and fillet arrays. The fillet, chamfer
        ' and height methods index these by box number from 0 to BoxNum - 1.
        InLine.GetInPLines()
    End Sub

    ''' <summary>
    ''' The section of Edge at station Xk: its outline, and the deck and web sections of its inner
    ''' outline. Entities go to List.
    ''' </summary>
    Public Sub New(ByVal Edge As BeamData.PlaneSide, ByVal Xk As Double, ByVal List As Entity.List)
        Me._PlaneSide = Edge
        Me.SectionX = Xk
        Me.List = List
        Me.mDatas = Edge.Datas
        Me.MySys = Edge.Datas.MySys
        Me.BeamH = mDatas.vSection.GetBeamHeight(Xk)
        Me.OutSec = BeamData.OutSec.GetMidOutSecData(Xk, Edge)
        MySys.DimStyle = Lookups.Strings.CABright2000
        OutLine = New BeamData.OutLine(OutSec, BeamH)
        OutLine.GetOutPLine()
        InLine = New BeamData.InLine(OutLine, Edge, Xk)
        InLine.GetInPLines()
        Me.TopSec = InLine.TopSec
        Me.LowSec = InLine.LowSec
        Me.Webs = InLine.WebSec
    End Sub

    ''' <summary>
    ''' Offset of the top rows above MaxTopY. Overall and half top widths sit at -TopDimSpace, and
    ''' the top station chains sit one DimSpace closer. The title is placed 3 DimSpace beyond it.
    ''' </summary>
    Public Property TopDimSpace As Double '标注外形线的空间
    ''' <summary>
    ''' Offset of the bottom chains below MaxH. DrawingMain widens it by one DimSpace when hole
    ''' chains are needed, and the hole chains then sit at LowDimSpace - DimSpace.
    ''' </summary>
    Public Property LowDimSpace As Double '标注孔洞的空间
    ''' <summary>
    ''' Offset of the arm's total-height dimension from the arm tip, outward on each side. The level
    ''' chain in the height methods sits one DimSpace inside it.
    ''' </summary>
    Public Property SideDimSpace As Double
    Public Property OutLineLayer As String
    Public Property InLineLayerA As String
    Public Property GridLayer As String
    ''' <summary>
    ''' Overwritten by DrawingMain from CheckAtGrid, so a value set beforehand is discarded. It
    ''' switches on the hole chains and hole-corner labels, and it changes chamfer text size and
    ''' direction.
    ''' </summary>
    Public Property SectionAtGrid As Boolean
    ''' <summary>
    ''' Side test for fillets and chamfers: true only for x strictly left of the axis. A feature
    ''' centred exactly at x = 0 passes neither this test nor RightDiameter, so it gets no R or C
    ''' label. Example: -120 gives True, 0 gives False.
    ''' </summary>
    Private Function LeftDiameter(ByVal Xi As Double) As Boolean
        Dim ReturnData As Boolean = False
        If Xi < 0 Then ReturnData = True
        Return ReturnData
    End Function
    ''' <summary>
    ''' Mirror of LeftDiameter: true only for x &gt; 0, so 0 is rejected here as well.
    ''' </summary>
    Private Function RightDiameter(ByVal Xi As Double) As Boolean
        Dim ReturnData As Boolean = False
        If Xi > 0 Then ReturnData = True
        Return ReturnData
    End Function
    ''' <summary>
    ''' Runs all drawing steps in a fixed order. MaxH is the bottom reference level for the lower
    ''' chains. DrawingDetail switches on fillets, chamfers, heights, web slopes and the axis
    ''' height, and it is passed as the Box argument of the side methods. Each half runs only when
    ''' its flag is set; the full-width extras run only when both are set.
    ''' </summary>
    Public Sub DrawingMain(ByVal MaxH As Double, ByVal DrawingDetail As Boolean)
        ' Must come first, because every later step reads SectionAtGrid, and the widening of
        ' LowDimSpace below depends on it.
        SectionAtGrid = CheckAtGrid() '剖面在孔洞位置

        ' Reserves one extra DimSpace row under the section for the hole chains. The increase is
        ' added on every call, so calling DrawingMain again on the same object moves those rows
        ' lower each time.
        If SectionAtGrid And DrawingDetail = True _
           And Not (GridLine Is Nothing OrElse GridLine.HoleLines Is Nothing) Then '剖到孔洞 标注孔洞另加防火板  
            LowDimSpace = LowDimSpace + MySys.DimSpace
        End If

        ' The title position depends only on BasePt, the side flags and TopDimSpace, so it does
        ' not rely on the geometry drawn after it.
        DrawingTitle() '绘制标题
        DrawingCenterLine() '绘制中心线
        DrawingOutLine() '绘制外边框线
        DrawingUpCharmferLine(DrawingDetail) '绘制外边框上承托线

        ' The axis height label is detail-only; DimCenterBeamHeight decides for itself whether
        ' anything is drawn.
        If DrawingDetail = True Then Call DimCenterBeamHeight() '标注中线的高度

        If DrawingLeft = True Then '绘制左侧的连接
            ' DrawingDetail is passed as Box, so the slope mark and the hole chain appear only in
            ' detailed drawings. The side span, widths and station chain are always drawn.
            DimLeftSide(MaxH, DrawingDetail)  ' 尺寸标注

            If DrawingDetail = True Then '运行标注细节 20150505
                ' The label methods walk every fillet and chamfer in the section and keep only
                ' those the delegate accepts, so the left and right passes never label the same
                ' feature.
                mSideDiameter = AddressOf LeftDiameter
                DimRadius(mSideDiameter)  '绘制R角
                DimChamfer(mSideDiameter)  '绘制C角

                DrawingLeftHight(MaxH)
                ' The overload without arguments adds the lower arc label and the web slope
                ' triangle, not dimension chains.
                DimLeftSide()
                ' With only one half drawn, the top station chain runs from the outer edge to the
                ' axis. With both halves drawn, DimMidAreaHight covers the full width instead.
                If DrawingRight = False Then '是单端
                    DimLeftUnit(MaxH)  '一端的尺寸
                End If
            End If
        End If

        ' The right block mirrors the left one, using RightDiameter as the side filter.
        If DrawingRight = True Then '绘制有侧的连接
            DimRightSide(MaxH, DrawingDetail)
            If DrawingDetail = True Then '运行标注细节 20150505
                mSideDiameter = AddressOf RightDiameter
                DimRadius(mSideDiameter)
                DimChamfer(mSideDiameter)
                DrawingRightHight(MaxH)
                DimRightSide()
                If DrawingLeft = False Then '是单端
                    DimRightUnit(MaxH) '一端的尺寸
                End If
            End If
        End If
        ' Full-width extras: DimOutLineWidth draws overall widths only for asymmetric sections,
        ' and DimMidAreaHight adds the full top station chain when detail is on.
        If DrawingLeft And DrawingRight Then '都绘制
            Me.DimOutLineWidth(MaxH)
            '绘制组合柱的柱段划分
            If DrawingDetail = True Then DimMidAreaHight(MaxH)
        End If

    End Sub
    ''' <summary>
    ''' Labels the girder height at the axis. With both halves drawn, it does so only when a top or
    ''' bottom slope exceeds 0.001 in magnitude. It then adds an aligned dimension beside the first
    ''' web and two short lines back to the axis top and bottom. With one half drawn, it always
    ''' dimensions straight down the axis. Example: both halves drawn and all four slopes at 0 draw
    ''' nothing.
    ''' </summary>
    Public Sub DimCenterBeamHeight()
        Dim CenterL As New Entity.Line
        Dim mDim As Entity.DimAligned
        Dim CanDraw As Boolean
        CanDraw = False
        ' A nonzero slope on either side makes the height at the axis differ from the height at
        ' the edges, which is the case this label covers.
        If Math.Abs(Me.OutLine.OutSec.LeftTopi) > 0.001 Or Math.Abs(OutLine.OutSec.RightTopi) > 0.001 Or _
           Math.Abs(Me.OutLine.OutSec.LeftLOWi) > 0.001 Or Math.Abs(OutLine.OutSec.RightLOWi) > 0.001 Then
            CanDraw = True
        End If
        If DrawingLeft = True And DrawingRight = True And CanDraw Then '两端都要绘制
            ' x is half of the first web's WebH plus 5/ScaleK. Dividing by ScaleK makes the offset
            ' a fixed length on the drawing once the coordinate change scales it back.
            CenterL.Pt1(0) = Me.InLine.WebSec(0).WebH / 2 + 5 / MySys.ScaleK
            ' Both ends sit 2/ScaleK above their levels (0 and -BeamH), the same shift used for
            ' the leader lines below.
            CenterL.Pt1(1) = -2 / MySys.ScaleK - Me.InLine.BeamH
            CenterL.Pt2(0) = Me.InLine.WebSec(0).WebH / 2 + 5 / MySys.ScaleK
            CenterL.Pt2(1) = -2 / MySys.ScaleK
            '绘制完整的标注
            mDim = New Entity.DimAligned(MySys)
            mDim.BaseLine = Entity.Line.ChangeCoordinates(CenterL, MySys.ScaleK, MySys.BasePt)
            ' A near-zero TextDistance keeps the text at the dimension line itself.
            mDim.TextDistance = 0.0001
            Me.List.Adims.Add(mDim)
            '绘制引出线
            Dim AryPt(2) As Double
            Dim AryPt2(2) As Double
            Dim mDimlLine As Entity.Line
            mDimlLine = New Entity.Line
            AryPt(0) = 0
            AryPt(1) = 0
            ' First leader starts at the axis top (0, 0); its other end comes from PointAtLine
            ' with distance -2/ScaleK and the dimension's upper end.
            AryPt2 = Maths.Geometry.PointAtLine(-2 / MySys.ScaleK, CenterL.Pt2, AryPt)
            mDimlLine.Pt1 = AryPt.Clone
            mDimlLine.Pt2 = AryPt2.Clone
            mDimlLine = Entity.Line.ChangeCoordinates(mDimlLine, MySys.ScaleK, MySys.BasePt)
            mDimlLine.Layer = Lookups.Strings.CABrighta2200
            Me.List.Lines.Add(mDimlLine)
            mDimlLine = New Entity.Line
            AryPt(0) = 0
            ' Second leader starts at the axis bottom (0, -BeamH) and is tied to the dimension's
            ' lower end the same way.
            AryPt(1) = -Me.InLine.BeamH
            AryPt2 = Maths.Geometry.PointAtLine(-2 / MySys.ScaleK, CenterL.Pt1, AryPt)
            mDimlLine.Pt1 = AryPt.Clone
            mDimlLine.Pt2 = AryPt2.Clone
            mDimlLine = Entity.Line.ChangeCoordinates(mDimlLine, MySys.ScaleK, MySys.BasePt)
            mDimlLine.Layer = Lookups.Strings.CABrighta2300
            Me.List.Lines.Add(mDimlLine)
        ElseIf (DrawingLeft = False And DrawingRight Or DrawingLeft And DrawingRight = False) Then
            '只有一端绘制
            CenterL.Pt2(0) = 0
            ' One half only: the dimension starts at the top line's y at x = 0 and runs down by
            ' BeamH, so a sloped top still starts at the real top point. This branch has no slope
            ' test.
            CenterL.Pt2(1) = Me.OutLine.TopLine.GetMidYFromX(0)
            CenterL.Pt1(0) = 0
            CenterL.Pt1(1) = CenterL.Pt2(1) - Me.InLine.BeamH
            mDim = New Entity.DimAligned(MySys)
            mDim.BaseLine = Entity.Line.ChangeCoordinates(CenterL, MySys.ScaleK, MySys.BasePt)
            ' The text is offset by 2 DimSpace for the left half and by -1.5 DimSpace for the
            ' right half.
            If DrawingLeft Then
                mDim.TextDistance = 2 * MySys.DimSpace
            Else
                mDim.TextDistance = -1.5 * MySys.DimSpace
            End If
            Me.List.Adims.Add(mDim)
        End If
    End Sub
    ''' <summary>
    ''' Side flags read by every step. With both false, only the title (at drawing x 0), the centre
    ''' line and the untrimmed outline and plates are added.
    ''' </summary>
    Public Property DrawingLeft As Boolean
    Public Property DrawingRight As Boolean
    ''' <summary>
    ''' Label of the section. An unset value or an empty one falls back to the default Lookups.Strings
    ''' constant; in VB, Nothing compares equal to "".
    ''' </summary>
    Public Property SectionIndex As String
        Get
            Dim ReturnData As String = _SectionIndex
            If ReturnData = "" Then
                ReturnData = Lookups.Strings.CABright2500
            End If
            Return ReturnData
        End Get
        Set(ByVal value As String)
            _SectionIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Places the title 3 DimSpace beyond TopDimSpace above BasePt. Its x follows the part drawn:
    ''' BasePt for both halves, otherwise the middle of the half shown. Example: BasePt x 0, LeftL
    ''' 2000, ScaleK 0.05, left only gives x = 0 - 2000/2 * 0.05 = -50. With neither flag set, x
    ''' stays at the 0 left by ReDim.
    ''' </summary>
    Private Sub DrawingTitle() '绘制剖面标题 20150427
        Dim ReturnData() As Double
        ReDim ReturnData(2)
        If DrawingLeft = True And DrawingRight = True Then ReturnData(0) = MySys.BasePt(0)
        If DrawingLeft = True And DrawingRight = False Then ReturnData(0) = MySys.BasePt(0) - OutSec.LeftL / 2 * MySys.ScaleK
        If DrawingLeft = False And DrawingRight = True Then ReturnData(0) = MySys.BasePt(0) + OutSec.RightL / 2 * MySys.ScaleK
        ReturnData(1) = MySys.BasePt(1) + TopDimSpace + 3 * MySys.DimSpace

        Dim SectionName As String
        SectionName = SectionIndex
        ' A half section gets a suffix constant appended to its index.
        If DrawingLeft = True And DrawingRight = False Or DrawingLeft = False And DrawingRight = True Then
            SectionName = SectionIndex & Lookups.Strings.CABright2600
        End If
        Dim TTitle As New Block.SectionTitle(ReturnData, SectionName, MySys.SetDWG.TitleHeight, MySys.SetDWG.DimTextH, 1000 / MySys.ScaleK, 0.6)
        List.PLines.Add(TTitle.Pline)
        List.Lines.Add(TTitle.Line)
        List.Texts.Add(TTitle.TextA)
        List.Texts.Add(TTitle.TextB)
    End Sub
    ''' <summary>
    ''' The axis is drawn directly in drawing coordinates. It extends 5 units above BasePt and 5
    ''' units below the scaled bottom (BeamH times ScaleK), so it needs no ChangeCoordinates.
    ''' </summary>
    Private Sub DrawingCenterLine()    '绘制中心轴线
        Dim _Line As New Entity.Line
        _Line.Pt1(0) = MySys.BasePt(0)
        _Line.Pt1(1) = MySys.BasePt(1) + 5
        _Line.Pt2(0) = MySys.BasePt(0)
        _Line.Pt2(1) = MySys.BasePt(1) - (InLine.BeamH * MySys.ScaleK) - 5
        _Line.Layer = Lookups.Strings.CABright2100
        ' Same LineTypeScale of ScaleK/100 as the dashed lower arm arcs.
        _Line.LineTypeScale = MySys.ScaleK / 100
        Me.List.Lines.Add(_Line)
    End Sub

    ''' <summary>
    ''' Adds the outer outline, trimmed at the axis for half sections, plus the lower arm arcs of
    ''' the halves drawn. The arcs are not trimmed; each is added only when its side flag is set and
    ''' OutLine returns it.
    ''' </summary>
    Private Sub DrawingOutLine() '绘制最外部边框线
        Dim OutLLine As Entity.Pline
        Dim LeftLowArc As Entity.Pline
        Dim RightLowArc As Entity.Pline
        Dim CenterLine As New Entity.Line
        Dim _Pline As Entity.Pline

        '绘制中心线
        With CenterLine
            ' Cutting line along x = 0 from y -100 to 100 in model units. TrimRight is used when
            ' only the left half is kept, and TrimLeft when only the right half is kept.
            .Pt1(0) = 0
            .Pt1(1) = -100
            .Pt2(0) = 0
            .Pt2(1) = 100
        End With
        OutLLine = Me.OutLine.OutPLine
        LeftLowArc = Me.OutLine.GetLeftLastUnit
        RightLowArc = Me.OutLine.GetRightLastUnit

        If DrawingLeft = True And DrawingRight = False Then
            OutLLine = Entity.GetTrim.TrimRight(OutLLine, CenterLine, False)
        ElseIf DrawingLeft = False And DrawingRight = True Then
            OutLLine = Entity.GetTrim.TrimLeft(OutLLine, CenterLine, False)
        End If
        ' Conversion to drawing coordinates happens only after trimming, because the cutting line
        ' is in model units.
        _Pline = Entity.Pline.ChangeCoordinates(OutLLine, MySys.ScaleK, MySys.BasePt)
        _Pline.Layer = OutLineLayer
        List.PLines.Add(_Pline)
        If DrawingLeft = True Then
            If Not LeftLowArc Is Nothing Then
                _Pline = Entity.Pline.ChangeCoordinates(LeftLowArc, MySys.ScaleK, MySys.BasePt)
                _Pline.Layer = Lookups.Strings.CABright2200
                _Pline.LineTypeScale = MySys.ScaleK / 100
                List.PLines.Add(_Pline)
            End If
        End If
        If DrawingRight = True Then
            If Not RightLowArc Is Nothing Then
                _Pline = Entity.Pline.ChangeCoordinates(RightLowArc, MySys.ScaleK, MySys.BasePt)
                _Pline.Layer = Lookups.Strings.CABright2300
                _Pline.LineTypeScale = MySys.ScaleK / 100
                List.PLines.Add(_Pline)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adds the inner plate polylines, each trimmed at the axis for half sections. When a GridLine
    ''' exists it also adds the diaphragm's chamfer outlines, corner lines and hole outlines. Plates
    ''' use OutLineLayer when there is no GridLine and a separate layer when there is. Chamfer and
    ''' corner lines need DrawingDetail; holes are drawn either way.
    ''' </summary>
    Private Sub DrawingUpCharmferLine(ByVal DrawingDetail As Boolean)
        Dim mPline As Entity.Pline
        Dim Charm1 As Integer
        Dim InColor As String

        InColor = OutLineLayer
        If Not GridLine Is Nothing Then InColor = Lookups.Strings.CABright2400
        Dim CenterLine As New Entity.Line
        Dim _Pline As Entity.Pline

        '绘制中心线
        With CenterLine
            .Pt1(0) = 0
            .Pt1(1) = -100
            .Pt2(0) = 0
            .Pt2(1) = 100
        End With
        Dim mPlines() As Entity.Pline
        mPlines = InLine.InPLines

        ' No inner plates also means no diaphragm parts, because the method ends here.
        If mPlines Is Nothing OrElse mPlines.Length = 0 Then Exit Sub

        For Charm1 = 0 To UBound(mPlines)
            If DrawingLeft = True And DrawingRight = False Then
                mPlines(Charm1) = Entity.GetTrim.TrimRight(mPlines(Charm1), CenterLine, False)
            ElseIf DrawingLeft = False And DrawingRight = True Then
                mPlines(Charm1) = Entity.GetTrim.TrimLeft(mPlines(Charm1), CenterLine, False)
            End If

            ' A trim can leave an entry as Nothing; such entries are skipped rather than
            ' converted.
            If Not mPlines(Charm1) Is Nothing Then
                _Pline = Entity.Pline.ChangeCoordinates(mPlines(Charm1), MySys.ScaleK, MySys.BasePt)
                _Pline.Layer = InColor
                Me.List.PLines.Add(_Pline)
            End If

        Next
        ' Everything after this point belongs to the diaphragm; without one the method stops after
        ' the plates.
        If GridLine Is Nothing Then Exit Sub
        '隔板部位的标注
        If DrawingDetail = True And Not (GridLine.ChamferLines Is Nothing) Then
            For Charm1 = 0 To UBound(GridLine.ChamferLines)
                ' A chamfer line with no points is skipped both before and after trimming, so a
                ' line that is empty or trimmed away adds nothing.
                If Not GridLine.ChamferLines(Charm1) Is Nothing AndAlso Not GridLine.ChamferLines(Charm1).Pts Is Nothing Then
                    ' The result of Copy(False) is trimmed, not the GridLine's own chamfer line.
                    mPline = GridLine.ChamferLines(Charm1).Copy(False)
                    If DrawingLeft = True And DrawingRight = False Then
                        mPline = Entity.GetTrim.TrimRight(mPline, CenterLine, False)
                    ElseIf DrawingLeft = False And DrawingRight = True Then
                        mPline = Entity.GetTrim.TrimLeft(mPline, CenterLine, False)
                    End If
                    If Not mPline Is Nothing AndAlso Not mPline.Pts Is Nothing Then
                        _Pline = Entity.Pline.ChangeCoordinates(mPline, MySys.ScaleK, MySys.BasePt)
                        _Pline.Layer = Lookups.Strings.CABrighta2400
                        Me.List.PLines.Add(_Pline)
                    End If
                End If
            Next
        End If
        If DrawingDetail = True And Not (GridLine.CornerLine Is Nothing) Then
            Dim mLine As Entity.Line
            For Charm1 = 0 To UBound(GridLine.CornerLine)
                ' Corner lines are trimmed and converted like the chamfer lines and go on their
                ' own layer.
                mLine = GridLine.CornerLine(Charm1).Copy
                If DrawingLeft = True And DrawingRight = False Then
                    mLine = Entity.GetTrim.TrimRight(mLine, CenterLine, False)
                ElseIf DrawingLeft = False And DrawingRight = True Then
                    mLine = Entity.GetTrim.TrimLeft(mLine, CenterLine, False)
                End If
                If Not mLine Is Nothing Then
                    mLine = Entity.Line.ChangeCoordinates(mLine, MySys.ScaleK, MySys.BasePt)
                    mLine.Layer = Lookups.Strings.CABrighta2500
                    Me.List.Lines.Add(mLine)
                End If
            Next
        End If

        ' Hole outlines use OutLineLayer and are drawn even without DrawingDetail, so holes show
        ' on simple sections too.
        If Not GridLine.HoleLines Is Nothing Then
            For Charm1 = 0 To UBound(GridLine.HoleLines)
                mPline = GridLine.HoleLines(Charm1).Copy(False)
                If DrawingLeft = True And DrawingRight = False Then
                    mPline = Entity.GetTrim.TrimRight(mPline, CenterLine, False)
                ElseIf DrawingLeft = False And DrawingRight = True Then
                    mPline = Entity.GetTrim.TrimLeft(mPline, CenterLine, False)
                End If
                If Not mPline Is Nothing Then
                    _Pline = Entity.Pline.ChangeCoordinates(mPline, MySys.ScaleK, MySys.BasePt)
                    _Pline.Layer = OutLineLayer
                    Me.List.PLines.Add(_Pline)
                End If
            Next

        End If

    End Sub
    ''' <summary>
    ''' Overall widths, drawn only when both halves are shown and only for asymmetric sections;
    ''' symmetric ones get doubled half labels in the side methods. The top width is drawn when
    ''' LeftL and RightL differ by more than 0.001. The bottom width is drawn when the lower corner
    ''' x values do not cancel: -1800 and 1750 sum to -50, so it is dimensioned.
    ''' </summary>
    Private Sub DimOutLineWidth(ByVal BotY As Double) '绘制总宽度标注
        Dim mDims As Entity.DimHV
        If Math.Abs(OutLine.OutSec.LeftL - OutLine.OutSec.RightL) > 0.001 _
            And DrawingLeft = True And DrawingRight = True Then
            Dim mText As String = ""
            Dim XLeft As Double = -OutSec.LeftL
            Dim XRight As Double = +OutSec.RightL
            Dim Yi As Double = OutLine.MaxTopY
            ' The top width uses the -TopDimSpace row. The half widths normally sit there, but
            ' they are not drawn in this asymmetric case.
            mDims = Entity.DimHV.GetDimH(MySys, XLeft, XRight, Yi, -TopDimSpace, False)
            mDims.TextReplace = mText
            Me.List.HVdims.Add(mDims)
        End If
        If Math.Abs(Me.OutLine.LeftLowCorner(0) + Me.OutLine.RightLowCorner(0)) > 0.001 _
            And DrawingLeft = True And DrawingRight = True Then
            Dim mText As String = ""
            Dim zXLeft As Double = OutLine.LeftLowCorner(0)
            Dim zXRight As Double = OutLine.RightLowCorner(0)
            ' BotY is used by magnitude, so a positive or negative MaxH puts the row at the same
            ' level below the section.
            Dim zYi As Double = -Math.Abs(BotY)
            mDims = Entity.DimHV.GetDimH(MySys, zXLeft, zXRight, zYi, Me.LowDimSpace, False)
            mDims.TextReplace = mText
            Me.List.HVdims.Add(mDims)
        End If
    End Sub
    ''' <summary>
    ''' Left-half dimensions. It adds the arm's vertical span at its tip, the top slope mark, the
    ''' half width and arm overhang on the top row, and the half bottom width. It also adds a bottom
    ''' station chain at -B0 and, at a diaphragm, a hole-edge chain. Box comes from DrawingDetail.
    ''' </summary>
    Private Sub DimLeftSide(ByVal B0 As Double, Box As Boolean)
        'Box 表示是否配置工艺孔

        '加入了箱型柱的标注
        Dim mdim As Entity.DimHV
        Dim DimArray() As Entity.DimHV
        Dim Jg0 As Double
        Dim DimArrayi As Integer
        ' x of the arm tip: LeftL plus the overhang LeftD0, taken negative on the left.
        Jg0 = -OutSec.LeftL - OutSec.LeftD0

        Dim Xa, Xb, Xc As Double
        Xa = OutLine.LeftLowCorner(1)
        Xb = OutLine.GetLeftArmTopPt()(1)

        '标注侧面的工艺板
        Dim DimSideVH As Entity.DimHV
        ' Vertical span from the lower corner y to the arm top y, placed SideDimSpace outward,
        ' which is negative x on this side.
        DimSideVH = Entity.DimHV.GetDimV(MySys, Xa, Xb, Jg0, -SideDimSpace, False)
        List.HVdims.Add(DimSideVH)

        If Box = True Then
            '标注腰板的水平梯度
            Dim mT2 As Double
            Dim mStr As String
            Dim TextHeight As Double
            Dim TxtDirect As Boolean
            Dim RPt() As Double

            ' The slope is rounded to 4 places through FormatNumber and CDbl. Zero gets a constant
            ' text; otherwise it is shown in percent. Example: LeftTopi -0.02 gives text 2
            ' followed by the suffix constant, and TxtDirect False because the slope is not
            ' positive.
            mT2 = CDbl(FormatNumber(OutSec.LeftTopi, 4))
            ReDim RPt(2)
            TextHeight = MySys.SetDWG.DimTextH
            TxtDirect = OutSec.LeftTopi > 0
            mStr = If(mT2 = 0, Lookups.Strings.CABrighta500, Math.Abs(mT2) * 100 & Lookups.Strings.CABrighta600)
            ' When both halves have the same slope and the right half is drawn, one mark at the
            ' axis serves both, and DimRightSide skips its own. Otherwise the mark goes at (-LeftL
            ' + LeftD1)/2. Its y is the top line there plus 1/ScaleK.
            If Math.Abs(OutSec.LeftTopi - OutSec.RightTopi) > 0.00001 Or DrawingRight = False Then
                RPt(0) = (-OutSec.LeftL + OutSec.LeftD1) / 2
                RPt(1) = Me.OutLine.TopLine.GetMidYFromX(RPt(0)) + 1 / MySys.ScaleK
            Else
                RPt(0) = 0
                RPt(1) = Me.OutLine.TopLine.GetMidYFromX(RPt(0)) + 1 / MySys.ScaleK
            End If
            RPt = Entity.Point.ChangeCoordinates(RPt, MySys.ScaleK, MySys.BasePt)
            Dim Bm As New Block.ArrowText(mT2, mStr, TextHeight, RPt, TxtDirect, 0)
            Bm.AddList(List)
        End If

        ' Half top width from -LeftL to the axis, drawn when the section is symmetric or only the
        ' left half is shown. In the symmetric case the text states the full width: if
        ' DimTextReplace returns 1500, the text is 3000 followed by the suffix constant.
        If Math.Abs(OutLine.OutSec.LeftL - OutLine.OutSec.RightL) < 0.001 _
            Or DrawingLeft = True And DrawingRight = False Then
            Dim XX As String
            XX = ""
            If Math.Abs(OutLine.OutSec.LeftL - OutLine.OutSec.RightL) < 0.001 Then
                XX = 2 * CDbl(MySys.DimTextReplace(OutLine.OutSec.LeftL)) & Lookups.Strings.CABrighta700
            End If
            Xa = -OutSec.LeftL
            Xb = 0
            Xc = OutLine.MaxTopY
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, -TopDimSpace, False)
            mdim.TextReplace = XX
            ' The axis end gets a line length of -1.5 DimTextH, the same value the top station
            ' chains use.
            mdim.RightLineLength = -1.5 * MySys.SetDWG.DimTextH
            List.HVdims.Add(mdim)
        End If
        ' Arm overhang beyond LeftL on the same top row, drawn only when LeftD0 exceeds 0.001.
        If OutLine.OutSec.LeftD0 > 0.001 Then
            Xa = -OutLine.OutSec.LeftL - OutLine.OutSec.LeftD0
            Xb = -OutLine.OutSec.LeftL
            Xc = OutLine.MaxTopY
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, -TopDimSpace, False)
            List.HVdims.Add(mdim)
        End If

        '标注孔到引出线的距离
        If Math.Abs(OutLine.LeftLowCorner(0) + OutLine.RightLowCorner(0)) < 0.001 _
            Or DrawingLeft = True And DrawingRight = False Then
            Dim XX As String
            XX = ""
            ' The symmetric case uses RightLowCorner's x for the doubled text; here it mirrors the
            ' left corner within 0.001.
            If Math.Abs(OutLine.LeftLowCorner(0) + OutLine.RightLowCorner(0)) < 0.001 Then
                XX = 2 * CDbl(MySys.DimTextReplace(OutLine.RightLowCorner(0))) & Lookups.Strings.CABrighta800
            End If
            Xa = OutLine.LeftLowCorner(0)
            Xb = 0
            ' -Math.Abs(B0) puts the row under the section whatever the sign of MaxH.
            Xc = -Math.Abs(B0)
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, Me.LowDimSpace, False)
            mdim.TextReplace = XX
            List.HVdims.Add(mdim)
        End If

        ' DimX has room for 101 stations. Di counts those filled, and ReDim Preserve cuts the
        ' array down to that count.
        Dim DimX(100) As Double
        Dim Di As Integer
        Xa = -Me.OutLine.OutSec.LeftL
        Xc = -B0
        Di = 0

        ' Stations: outer edge, then LeftL1 and LeftL2 inward from it, the top and lower corner x,
        ' and the arc point when the arm has a lower arc. Example: LeftL 2000, LeftL1 300, LeftL2
        ' 500 give -2000, -1700, -1200.
        DimX(Di) = -OutLine.OutSec.LeftL
        Di = Di + 1
        DimX(Di) = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftL1
        Di = Di + 1
        DimX(Di) = -OutLine.OutSec.LeftL + OutLine.OutSec.LeftL1 + OutLine.OutSec.LeftL2
        Di = Di + 1
        DimX(Di) = OutLine.LeftTopCorner(0)
        Di = Di + 1
        DimX(Di) = OutLine.LeftLowCorner(0)
        Di = Di + 1
        If OutSec.LeftLowArcDiameter > 0.001 Then
            DimX(Di) = -OutLine.OutSec.LeftL + OutSec.LeftLowArcToSideX
            Di = Di + 1
        End If
        ReDim Preserve DimX(Di - 1)
        ' RejectSame drops stations within 0.001 of one another, so a corner that coincides with a
        ' segment end is dimensioned once. MintoMax runs before the group is built.
        DimX = Maths.Array.RejectSame(DimX, 0.001)
        Maths.Array.MintoMax(DimX)
        DimArray = Entity.DimHVGroup.GetDimH(DimX, Xa, Xc, Me.LowDimSpace, MySys, False, True)
        For DimArrayi = 0 To UBound(DimArray)
            Me.List.HVdims.Add(DimArray(DimArrayi))
        Next

        ' Hole chain, only at a diaphragm with hole data and with Box set. Each hole adds the
        ' edges that lie left of the axis. Centre -600, width 400 gives -800 and -400. Centre 0,
        ' width 400 gives only -200; the +200 edge belongs to the right chain. The chain runs from
        ' the lower corner to 0.
        If Me.SectionAtGrid And Box = True And Not (GridLine Is Nothing OrElse GridLine.HoleLines Is Nothing) Then
            Dim YH() As DataIO.GridHole '工艺孔
            Dim Hi As Integer
            YH = GridLine.Grid.Holes
            Dim xtemp As Double
            If Not YH Is Nothing AndAlso YH.Length > 0 Then
                ReDim DimX(100)
                Xa = OutLine.LeftLowCorner(0)
                Di = 0
                DimX(Di) = OutLine.LeftLowCorner(0)
                Di = Di + 1
                For Hi = 0 To UBound(YH)
                    xtemp = YH(Hi).HoleCenterX - YH(Hi).HoleWidth / 2
                    If xtemp < 0 Then
                        DimX(Di) = xtemp
                        Di = Di + 1
                    End If
                    xtemp = YH(Hi).HoleCenterX + YH(Hi).HoleWidth / 2
                    If xtemp < 0 Then
                        DimX(Di) = xtemp
                        Di = Di + 1
                    End If
                Next

                DimX(Di) = 0
                Di = Di + 1
                ReDim Preserve DimX(Di - 1)
                DimX = Maths.Array.RejectSame(DimX, 0.001)
                Maths.Array.MintoMax(DimX)
                '用最小距离作为基础 进行标注

                Dim HJG As Double
                ' One DimSpace closer than the station chain, in the row DrawingMain reserved by
                ' widening LowDimSpace.
                HJG = Me.LowDimSpace - MySys.DimSpace
                DimArray = Entity.DimHVGroup.GetDimH(DimX, Xa, Xc, HJG, MySys, False, False)
                For DimArrayi = 0 To UBound(DimArray)
                    Me.List.HVdims.Add(DimArray(DimArrayi))
                Next

            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the left method for x &gt; 0. The span dimension sits at +SideDimSpace, and the
    ''' chains start from the right lower corner or from the axis.
    ''' </summary>
    Private Sub DimRightSide(ByVal B0 As Double, Box As Boolean)
        '标注中部的宽度 需要 从最后的工艺孔变化处， 不另外标注，
        '加入了箱型柱的标注
        Dim mdim As Entity.DimHV
        Dim DimArray() As Entity.DimHV
        Dim Xa, Xb, Xc As Double
        Dim Tstring As String

        Dim Jg0 As Double
        Dim DimArrayi As Integer

        Tstring = ""
        Jg0 = OutSec.RightL + OutSec.RightD0
        Xa = OutLine.RightLowCorner(1)
        Xb = OutLine.GetRightArmTopPt()(1)

        Dim DimSideVH As Entity.DimHV
        DimSideVH = Entity.DimHV.GetDimV(MySys, Xa, Xb, Jg0, SideDimSpace, False)
        List.HVdims.Add(DimSideVH)

        ' The right slope mark is skipped when the left method has already placed a shared mark at
        ' the axis, that is, equal slopes with the left half drawn.
        If Box = True And (Math.Abs(OutSec.LeftTopi - OutSec.RightTopi) > 0.00001 Or DrawingLeft = False) Then
            Dim mT2 As Double
            Dim mStr As String
            Dim TextHeight As Double
            Dim TxtDirect As Boolean
            Dim RPt() As Double

            mT2 = CDbl(FormatNumber(OutSec.RightTopi, 4))
            ReDim RPt(2)
            TextHeight = MySys.SetDWG.DimTextH
            TxtDirect = OutSec.RightTopi > 0
            mStr = If(mT2 = 0, Lookups.Strings.CABrighta900, Math.Abs(mT2) * 100 & Lookups.Strings.CABrighta1000)
            ' The mark sits at (RightL - RightD1)/2, 1/ScaleK above the top line.
            RPt(0) = (OutSec.RightL - OutSec.RightD1) / 2
            RPt(1) = Me.OutLine.TopLine.GetMidYFromX(RPt(0)) + 1 / MySys.ScaleK
            RPt = Entity.Point.ChangeCoordinates(RPt, MySys.ScaleK, MySys.BasePt)
            Dim Bm As New Block.ArrowText(mT2, mStr, TextHeight, RPt, TxtDirect, 0)
            Bm.AddList(List)
        End If

        If Math.Abs(OutLine.OutSec.LeftL - OutLine.OutSec.RightL) < 0.001 _
                Or DrawingLeft = False And DrawingRight = True Then
            Dim XX As String
            XX = ""
            If Math.Abs(OutLine.OutSec.LeftL - OutLine.OutSec.RightL) < 0.001 Then
                ' Doubled text for the symmetric case, built from LeftL, which here equals RightL
                ' within 0.001.
                XX = 2 * CDbl(MySys.DimTextReplace(OutLine.OutSec.LeftL)) & Lookups.Strings.CABrighta1100
            End If
            Xa = 0
            Xb = OutSec.RightL
            Xc = OutLine.MaxTopY
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, -TopDimSpace, False)
            mdim.TextReplace = XX
            mdim.LeftLineLength = -1.5 * MySys.SetDWG.DimTextH
            List.HVdims.Add(mdim)
        End If


        If Math.Abs(OutLine.LeftLowCorner(0) + OutLine.RightLowCorner(0)) < 0.001 _
            Or DrawingLeft = False And DrawingRight = True Then
            Dim XX As String
            XX = ""
            If Math.Abs(OutLine.LeftLowCorner(0) + OutLine.RightLowCorner(0)) < 0.001 Then
                XX = 2 * CDbl(MySys.DimTextReplace(OutLine.RightLowCorner(0))) & Lookups.Strings.CABrighta1200
            End If
            Xa = 0
            Xb = OutLine.RightLowCorner(0)
            Xc = -Math.Abs(B0)
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, Me.LowDimSpace, False)
            mdim.TextReplace = XX
            List.HVdims.Add(mdim)
        End If

        ' Right arm overhang beyond RightL, drawn only when RightD0 exceeds 0.001.
        If OutLine.OutSec.RightD0 > 0.001 Then
            Xa = OutLine.OutSec.RightL
            Xb = OutLine.OutSec.RightL + OutLine.OutSec.RightD0
            Xc = OutLine.MaxTopY
            mdim = Entity.DimHV.GetDimH(MySys, Xa, Xb, Xc, -TopDimSpace, False)
            List.HVdims.Add(mdim)
        End If
        '绘制弧线上面的部分，对封闭的腹板
        Dim DimX(100) As Double
        Dim Di As Integer

        Dim Xi, Yi As Double
        Xi = OutLine.RightLowCorner(0)
        Xb = Xi
        Yi = -B0
        Di = 0
        ' RightLowCorner x is entered twice; RejectSame collapses it to one station. The other
        ' stations are RightL minus L1 and L2, RightL minus L1, RightL, and the arc point when
        ' present.
        DimX(Di) = OutLine.RightLowCorner(0)
        Di = Di + 1
        DimX(Di) = OutLine.RightLowCorner(0)
        Di = Di + 1
        DimX(Di) = OutLine.OutSec.RightL - OutLine.OutSec.RightL1 - OutLine.OutSec.RightL2
        Di = Di + 1
        DimX(Di) = OutLine.OutSec.RightL - OutLine.OutSec.RightL1
        Di = Di + 1
        DimX(Di) = OutLine.OutSec.RightL
        Di = Di + 1
        If OutSec.RightLowArcDiameter > 0.001 Then
            DimX(Di) = OutLine.OutSec.RightL - OutSec.RightLowArcToSideX
            Di = Di + 1
        End If
        ReDim Preserve DimX(Di - 1)
        DimX = Maths.Array.RejectSame(DimX, 0.001)
        Maths.Array.MintoMax(DimX)

        ' The chain begins at the lower corner x held in Xb.
        DimArray = Entity.DimHVGroup.GetDimH(DimX, Xb, Yi, LowDimSpace, MySys, False, True)
        For DimArrayi = 0 To UBound(DimArray)
            Me.List.HVdims.Add(DimArray(DimArrayi))
        Next

        ' Hole edges right of the axis: centre 700, width 400 gives 500 and 900. This chain starts
        ' at 0 (Xb) and also includes the lower corner.
        If Me.SectionAtGrid And Box = True And Not (GridLine Is Nothing OrElse GridLine.HoleLines Is Nothing) Then
            Dim YH() As DataIO.GridHole '工艺孔
            Dim Hi As Integer
            YH = GridLine.Grid.Holes
            Dim xtemp As Double
            If Not YH Is Nothing AndAlso YH.Length > 0 Then
                ReDim DimX(100)
                Xb = 0
                Di = 0
                DimX(Di) = OutLine.RightLowCorner(0)
                Di = Di + 1
                For Hi = 0 To UBound(YH)
                    xtemp = YH(Hi).HoleCenterX - YH(Hi).HoleWidth / 2
                    If xtemp > 0 Then
                        DimX(Di) = xtemp
                        Di = Di + 1
                    End If
                    xtemp = YH(Hi).HoleCenterX + YH(Hi).HoleWidth / 2
                    If xtemp > 0 Then
                        DimX(Di) = xtemp
                        Di = Di + 1
                    End If
                Next
                DimX(Di) = 0
                Di = Di + 1
                ReDim Preserve DimX(Di - 1)
                DimX = Maths.Array.RejectSame(DimX, 0.001)
                Maths.Array.MintoMax(DimX)
                '用最小距离作为基础 进行标注
                Dim HJG As Double
                HJG = Me.LowDimSpace - MySys.DimSpace
                DimArray = Entity.DimHVGroup.GetDimH(DimX, Xb, Yi, HJG, MySys, False, False)
                For DimArrayi = 0 To UBound(DimArray)
                    Me.List.HVdims.Add(DimArray(DimArrayi))
                Next
            End If
        End If


    End Sub
    ''' <summary>
    ''' Labels fillet radii across the whole section and keeps those whose x the predicate accepts.
    ''' It covers the outer top and lower corners on each side, then each box's top fillets where
    ''' the box has a lower chamfer line. A radius must exceed 0.001 to be labelled. DrawingMain
    ''' calls it once per half.
    ''' </summary>
    Private Sub DimRadius(ByVal diameter As SideDiameter)
        Dim Dimicount As Integer
        Dim DimR As Block.DimRadius
        Dim Ix As Integer
        Dim BaseLine As Double()
        Dim TxT As New Entity.Text

        '绘制左边的头部
        Dimicount = 0
        Dim Xi As Double '20150503 备份数据进行判断
        Xi = OutLine.LeftTopCorner(0)
        If OutLine.LeftTopFilletR > 0.001 And diameter(Xi) = True Then '绘制工艺孔剖面位置的R角
            ' The reference point is the arm's middle point when OutLine has one; otherwise it is
            ' Pt2 of the arm side line.
            If OutLine.LeftArmMidPt Is Nothing Then  '保证左右的圆弧与孔洞匹配
                BaseLine = OutLine.LeftArmSide.Pt2
            Else
                BaseLine = OutLine.LeftArmMidPt
            End If
            DimR = New Block.DimRadius(MySys, BaseLine, OutLine.LeftTopCorner, OutLine.LeftLowCorner, OutLine.LeftTopFilletR, False, True, "")
            DimR.AddLList(List, True)
        End If
        Xi = OutLine.LeftLowCorner(0)
        If OutLine.LeftLowFilletR > 0.001 And diameter(Xi) = True Then '绘制工艺孔剖面位置的R角
            ' For the lower corner fillet, the points passed are the top corner, the lower corner
            ' and the opposite lower corner.
            DimR = New Block.DimRadius(MySys, OutLine.LeftTopCorner, OutLine.LeftLowCorner, OutLine.RightLowCorner, OutLine.LeftLowFilletR, False, False, "")
            DimR.AddLList(List, True)
        End If
        ' In the box loop, the side test uses the midpoint x of the lower chamfer line. The label
        ' itself is built on the top chamfer points with the box's top fillet radius.
        For Ix = 0 To Me.InLine.BoxNum - 1
            If Not Me.InLine.LeftLowCharmferLine(Ix) Is Nothing Then
                Xi = (Me.InLine.LeftLowCharmferLine(Ix).Pt1(0) + Me.InLine.LeftLowCharmferLine(Ix).Pt2(0)) / 2
                If Me.InLine.BoxTopLeftFilletR(Ix) > 0.001 And diameter(Xi) = True Then '绘制工艺孔剖面位置的R角
                    DimR = New Block.DimRadius(MySys, Me.InLine.LeftLowCharmferLine(Ix).Pt1, Me.InLine.LeftTopCharmferLine(Ix).Pt1, Me.InLine.LeftTopCharmferLine(Ix).Pt2, Me.InLine.BoxTopLeftFilletR(Ix), False, True, "")
                    DimR.AddLList(List, True)
                End If
            End If
        Next


        '绘制右边的头部
        Xi = OutLine.RightTopCorner(0)
        If OutLine.RightTopFilletR > 0.001 And diameter(Xi) = True Then '绘制工艺孔剖面位置的R角
            If OutLine.RightArmMidPt Is Nothing Then
                BaseLine = OutLine.RightArmSide.Pt2
            Else
                BaseLine = OutLine.RightArmMidPt
            End If
            DimR = New Block.DimRadius(MySys, BaseLine, OutLine.RightTopCorner, OutLine.RightLowCorner, OutLine.RightTopFilletR, False, True, "")
            DimR.AddLList(List, True)
        End If

        Xi = OutLine.RightLowCorner(0)
        If OutLine.RightLowFilletR > 0.001 And diameter(Xi) = True Then
            DimR = New Block.DimRadius(MySys, OutLine.RightTopCorner, OutLine.RightLowCorner, OutLine.LeftLowCorner, OutLine.RightLowFilletR, False, False, "")
            DimR.AddLList(List, True)
        End If

        For Ix = 0 To Me.InLine.BoxNum - 1
            If Not Me.InLine.RightLowCharmferLine(Ix) Is Nothing Then
                Xi = (Me.InLine.RightLowCharmferLine(Ix).Pt1(0) + Me.InLine.RightLowCharmferLine(Ix).Pt2(0)) / 2
                If Me.InLine.BoxTopRightFilletR(Ix) > 0.001 And diameter(Xi) = True Then '绘制工艺孔剖面位置的R角
                    DimR = New Block.DimRadius(MySys, Me.InLine.RightLowCharmferLine(Ix).Pt1, Me.InLine.RightTopCharmferLine(Ix).Pt1, Me.InLine.RightTopCharmferLine(Ix).Pt2, Me.InLine.BoxTopRightFilletR(Ix), False, True, "")
                    DimR.AddLList(List, True)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Labels chamfers with a width-separator-height text, first on the lower plate and then on the
    ''' top plate. A plate is skipped unless its edge pair or its middle pair both exceed 0.01. Box
    ''' 0's left chamfers and the last box's right chamfers use edge values; all others use middle
    ''' values. Example: with BoxNum 3, box 0 left and box 2 right use edge values.
    ''' </summary>
    Private Sub DimChamfer(ByVal Diameter As SideDiameter)
        '底部中间的R角
        Dim DimC As Block.DimChamfer
        Dim TxtHeight As Double
        Dim Xb As Double
        Dim Xa, Ya As Double
        Dim Ma As Integer
        Dim LastLine As Entity.Line
        Dim Pt1, Pt2 As Double()
        Dim m9999w As Double
        Dim TxtDirect As Block.DimChamfer.TextDirection
        Dim TexTString As String
        Dim SideDx As Double = Me.InLine.LowSec.SideDX
        '边上宽度
        Dim Xc, Xd As Double
        Dim SideDy As Double = Me.InLine.LowSec.SideDY
        '边上高度
        Dim MidDx As Double = Me.InLine.LowSec.MidDX
        '中间宽度
        Dim MidDy As Double = Me.InLine.LowSec.MidDY
        '中间高度
        ReDim Pt1(2)
        ReDim Pt2(2)
        If SideDx > 0.01 And SideDy > 0.01 Or MidDx > 0.01 And MidDy > 0.01 Then
            For Ma = 0 To Me.InLine.BoxNum - 1  '这个地方支座需要的
                ' Box height on the drawing, from the top and bottom mid lines scaled by ScaleK;
                ' the top-plate labels off a diaphragm require it above 10.
                m9999w = Me.InLine.BoxTopMidLine(Ma).MidPoint(1) - Me.InLine.BoxLowMidLine(Ma).MidPoint(1)
                m9999w = m9999w * MySys.ScaleK
                LastLine = Me.InLine.LeftLowCharmferLine(Ma)
                If Not LastLine Is Nothing Then
                    If LastLine.Length > 0.001 Then
                        ' Chamfer length on the drawing. Lines of 0.001 or less in model units are
                        ' skipped before this point.
                        Xb = LastLine.Length * MySys.ScaleK
                        Xc = (LastLine.Pt1(0) + LastLine.Pt2(0)) / 2
                        If Xb > 0.001 And Diameter(Xc) Then
                            ' Pt1 and Pt2 take the line's end and start, reversed compared with
                            ' the top-plate pass; this sets the order given to Block.DimChamfer.
                            Pt2 = Entity.Point.ChangeCoordinates(LastLine.Pt1, MySys.ScaleK, MySys.BasePt)
                            Pt1 = Entity.Point.ChangeCoordinates(LastLine.Pt2, MySys.ScaleK, MySys.BasePt)
                            '文字的高度取大一点
                            If Me.SectionAtGrid = True Then
                                ' Text height scales with length over horizontal span. A 45-degree
                                ' chamfer 14.14 long spanning 10 gives a ratio of 1.414. With
                                ' DimTextH 3 the height is 5.09 with factor 1.2 and 2.55 with
                                ' factor 0.6. At a diaphragm the lower-plate text is the larger
                                ' size.
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 1.2
                                TxtDirect = Block.DimChamfer.TextDirection.Vertical_Right
                            Else
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 0.6
                                TxtDirect = Block.DimChamfer.TextDirection.Horizontal_UP
                            End If
                            If Ma = 0 Then
                                Xa = MySys.DimTextReplace(SideDx)
                                Ya = MySys.DimTextReplace(SideDy)
                            Else
                                Xa = MySys.DimTextReplace(MidDx)
                                Ya = MySys.DimTextReplace(MidDy)
                            End If
                            TexTString = Xa & Lookups.Strings.CABrighta100 & Ya

                            '下面的情况只有是任意截取位置时才进行标注
                            If Not Me.SectionAtGrid Or Me.SectionAtGrid And Not (GridLine Is Nothing OrElse Not GridLine.Grid.Holes Is Nothing) Then
                                DimC = New Block.DimChamfer(MySys, Pt1, Pt2, TxtHeight, TexTString, TxtDirect)
                                DimC.GetDim(Me.List)
                            End If
                        End If
                    End If
                End If

                LastLine = Me.InLine.RightLowCharmferLine(Ma)
                If Not LastLine Is Nothing Then
                    If LastLine.Length > 0.001 Then
                        Xb = LastLine.Length * MySys.ScaleK
                        Xc = (LastLine.Pt1(0) + LastLine.Pt2(0)) / 2
                        If Xb > 0.001 And Diameter(Xc) Then
                            Pt2 = Entity.Point.ChangeCoordinates(LastLine.Pt1, MySys.ScaleK, MySys.BasePt)
                            Pt1 = Entity.Point.ChangeCoordinates(LastLine.Pt2, MySys.ScaleK, MySys.BasePt)
                            '文字的高度取大一点
                            If Me.SectionAtGrid = True Then
                                ' The right chamfer swaps text directions compared with the left:
                                ' horizontal at a diaphragm, vertical elsewhere.
                                TxtDirect = Block.DimChamfer.TextDirection.Horizontal_UP
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 1.2
                            Else
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 0.6
                                TxtDirect = Block.DimChamfer.TextDirection.Vertical_Right
                            End If
                            If Ma = Me.InLine.BoxNum - 1 Then
                                Xa = MySys.DimTextReplace(SideDx)
                                Ya = MySys.DimTextReplace(SideDy)
                            Else
                                Xa = MySys.DimTextReplace(MidDx)
                                Ya = MySys.DimTextReplace(MidDy)
                            End If
                            TexTString = Xa & Lookups.Strings.CABrighta200 & Ya
                            DimC = New Block.DimChamfer(MySys, Pt1, Pt2, TxtHeight, TexTString, TxtDirect)
                            DimC.GetDim(Me.List)
                        End If
                    End If
                End If
            Next
        End If

        ' Top-plate values replace the lower-plate ones, with the same edge and middle rule per
        ' box.
        SideDx = Me.InLine.TopSec.SideDX        '边上宽度
        SideDy = Me.InLine.TopSec.SideDY       '边上高度
        MidDx = Me.InLine.TopSec.MidDX       '中间宽度
        MidDy = Me.InLine.TopSec.MidDY       '中间高度
        If SideDx > 0.01 And SideDy > 0.01 Or MidDx > 0.01 And MidDy > 0.01 Then
            For Ma = 0 To Me.InLine.BoxNum - 1  '这个地方支座需要的
                m9999w = Me.InLine.BoxTopMidLine(Ma).MidPoint(1) - Me.InLine.BoxLowMidLine(Ma).MidPoint(1)
                m9999w = m9999w * MySys.ScaleK
                LastLine = Me.InLine.LeftTopCharmferLine(Ma)
                If Not LastLine Is Nothing Then
                    If LastLine.Length > 0.001 Then
                        Xb = LastLine.Length * MySys.ScaleK
                        Xc = (LastLine.Pt1(0) + LastLine.Pt2(0)) / 2
                        Xd = (LastLine.Pt1(1) + LastLine.Pt2(1)) / 2
                        If Xb > 0.001 And Diameter(Xc) Then
                            Pt1 = Entity.Point.ChangeCoordinates(LastLine.Pt1, MySys.ScaleK, MySys.BasePt)
                            Pt2 = Entity.Point.ChangeCoordinates(LastLine.Pt2, MySys.ScaleK, MySys.BasePt)
                            '文字的高度取大一点
                            If Me.SectionAtGrid = True Then
                                ' Top-plate factors are 1 at a diaphragm and 1.2 elsewhere,
                                ' against 1.2 and 0.6 on the lower plate.
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0))
                                TxtDirect = Block.DimChamfer.TextDirection.Vertical_Right
                            Else
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 1.2
                                TxtDirect = Block.DimChamfer.TextDirection.Horizontal_UP
                            End If
                            If Ma = 0 Then
                                Xa = MySys.DimTextReplace(SideDx)
                                Ya = MySys.DimTextReplace(SideDy)
                            Else
                                Xa = MySys.DimTextReplace(MidDx)
                                Ya = MySys.DimTextReplace(MidDy)
                            End If
                            TexTString = Xa & Lookups.Strings.CABrighta300 & Ya
                            If Me.SectionAtGrid Or Not Me.SectionAtGrid And m9999w > 10 Then
                                DimC = New Block.DimChamfer(MySys, Pt1, Pt2, TxtHeight, TexTString, TxtDirect)
                                DimC.GetDim(Me.List)
                            End If
                        End If
                    End If
                End If

                LastLine = Me.InLine.RightTopCharmferLine(Ma)
                If Not LastLine Is Nothing Then
                    If LastLine.Length > 0.001 Then
                        ' The right top chamfer is rebuilt as a new Line holding the same
                        ' end-point arrays before it is measured.
                        LastLine = New Entity.Line
                        LastLine.Pt1 = InLine.RightTopCharmferLine(Ma).Pt1
                        LastLine.Pt2 = InLine.RightTopCharmferLine(Ma).Pt2
                        Xb = LastLine.Length * MySys.ScaleK
                        Xc = (LastLine.Pt1(0) + LastLine.Pt2(0)) / 2
                        Xd = (LastLine.Pt1(1) + LastLine.Pt2(1)) / 2
                        If Xb > 0.001 And Diameter(Xc) Then '要求从排水孔旁边开始标注
                            If Ma = Me.InLine.BoxNum - 1 Then
                                Xa = MySys.DimTextReplace(SideDx)
                                Ya = MySys.DimTextReplace(SideDy)
                            Else
                                Xa = MySys.DimTextReplace(MidDx)
                                Ya = MySys.DimTextReplace(MidDy)
                            End If
                            TexTString = Xa & Lookups.Strings.CABrighta400 & Ya
                            Pt1 = Entity.Point.ChangeCoordinates(LastLine.Pt1, MySys.ScaleK, MySys.BasePt)
                            Pt2 = Entity.Point.ChangeCoordinates(LastLine.Pt2, MySys.ScaleK, MySys.BasePt)
                            If Me.SectionAtGrid = True Then
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0))
                                TxtDirect = Block.DimChamfer.TextDirection.Horizontal_UP
                            Else
                                TxtHeight = MySys.SetDWG.DimTextH * Xb / Math.Abs(Pt1(0) - Pt2(0)) * 1.2
                                TxtDirect = Block.DimChamfer.TextDirection.Vertical_Right
                            End If
                            If Not Me.SectionAtGrid Or Me.SectionAtGrid And Not (GridLine Is Nothing OrElse Not GridLine.Grid.Holes Is Nothing) Then
                                DimC = New Block.DimChamfer(MySys, Pt1, Pt2, TxtHeight, TexTString, TxtDirect)
                                DimC.GetDim(Me.List)
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Full-width top station chain: outer left edge, left top corner, each box's top corners and
    ''' top chamfer ends, right top corner and right edge. No sort is applied. Two passes over the
    ''' boxes set the order: the first takes x &lt; 0, the second x &gt; 0. A station at exactly 0
    ''' is never added. Values within 0.001 are then dropped.
    ''' </summary>
    Private Sub DimMidAreaHight(ByVal BotY As Double)
        '  中间区域标注
        Dim DimX(100) As Double
        Dim Di As Integer
        Di = 0

        Dim Xi, Yi As Double
        Xi = -OutLine.OutSec.LeftL
        Yi = OutLine.MaxTopY
        DimX(Di) = -OutLine.OutSec.LeftL
        Di = Di + 1
        DimX(Di) = OutLine.LeftTopCorner(0)
        Di = Di + 1
        Dim Dcounti As Integer

        For Dcounti = 0 To Me.InLine.BoxNum - 1
            ' Box corners and chamfer lines are checked for Nothing, so a box without that data
            ' adds no station.
            If Not Me.InLine.BoxTopLeftCorner(Dcounti) Is Nothing AndAlso Not Me.InLine.BoxTopLeftCorner(Dcounti).Pt Is Nothing AndAlso Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0) < 0 AndAlso Me.InLine.BoxTopLeftFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

            '20150310 外形绘制中心轴的距离为 负
            Dim Tempx As Double
            If Not Me.InLine.LeftTopCharmferLine(Dcounti) Is Nothing AndAlso _
                Not Me.InLine.LeftTopCharmferLine(Dcounti).Pt1 Is Nothing AndAlso _
                Not Me.InLine.LeftTopCharmferLine(Dcounti).Pt2 Is Nothing Then '有定义的时候才可以进行
                Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt1(0)
                If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If

                Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt2(0)
                If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If
            End If

            If Not Me.InLine.RightTopCharmferLine(Dcounti) Is Nothing AndAlso _
                Not Me.InLine.RightTopCharmferLine(Dcounti).Pt1 Is Nothing AndAlso _
                Not Me.InLine.RightTopCharmferLine(Dcounti).Pt2 Is Nothing Then '有定义的时候才可以进行
                ' Right chamfer ends are taken Pt2 then Pt1, the reverse of the left chamfer's Pt1
                ' then Pt2.
                Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt2(0)
                If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If

                Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt1(0)
                If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If
            End If

            If Not Me.InLine.RightTopCharmferLine(Dcounti) Is Nothing AndAlso _
               Not Me.InLine.BoxTopRightCorner(Dcounti).Pt Is Nothing AndAlso _
               Me.InLine.BoxTopRightCorner(Dcounti).Pt(0) < 0 Then
                DimX(Di) = Me.InLine.BoxTopRightCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If
        Next

        For Dcounti = 0 To Me.InLine.BoxNum - 1
            If Not Me.InLine.BoxTopLeftCorner(Dcounti) Is Nothing AndAlso Not Me.InLine.BoxTopLeftCorner(Dcounti).Pt Is Nothing AndAlso Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0) > 0 AndAlso Me.InLine.BoxTopLeftFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

            Dim Tempx As Double
            If Not Me.InLine.LeftTopCharmferLine(Dcounti) Is Nothing AndAlso _
                Not Me.InLine.LeftTopCharmferLine(Dcounti).Pt1 Is Nothing AndAlso _
                Not Me.InLine.LeftTopCharmferLine(Dcounti).Pt2 Is Nothing Then '有定义的时候才可以进行
                Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt1(0)
                If Tempx > 0 Then
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If

                Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt2(0)
                If Tempx > 0 Then
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If
            End If

            If Not Me.InLine.RightTopCharmferLine(Dcounti) Is Nothing AndAlso _
                Not Me.InLine.RightTopCharmferLine(Dcounti).Pt1 Is Nothing AndAlso _
                Not Me.InLine.RightTopCharmferLine(Dcounti).Pt2 Is Nothing Then '有定义的时候才可以进行
                Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt2(0)
                If Tempx > 0 Then
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If

                Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt1(0)
                If Tempx > 0 Then
                    DimX(Di) = Tempx
                    Di = Di + 1
                End If

                If Not Me.InLine.BoxTopRightCorner(Dcounti).Pt Is Nothing AndAlso Me.InLine.BoxTopRightCorner(Dcounti).Pt(0) > 0 AndAlso Me.InLine.BoxTopRightFilletR(Dcounti) > 0.01 Then
                    DimX(Di) = Me.InLine.BoxTopRightCorner(Dcounti).Pt(0)
                    Di = Di + 1
                End If
            End If


        Next

        If Not OutLine.RightTopCorner Is Nothing Then
            DimX(Di) = OutLine.RightTopCorner(0)
            Di = Di + 1
        End If
        DimX(Di) = OutLine.OutSec.RightL
        Di = Di + 1
        ReDim Preserve DimX(Di - 1)
        DimX = Maths.Array.RejectSame(DimX, 0.001)

        Dim Jg0 As Double
        ' This row sits one DimSpace closer than the width row. TopDimSpace 20 and DimSpace 7 give
        ' -13 against -20, both measured from MaxTopY.
        Jg0 = -(TopDimSpace - MySys.DimSpace)
        Dim MidDims As Entity.DimHV()
        MidDims = Entity.DimHVGroup.GetDimH(DimX, Xi, Yi, Jg0, MySys, False, False)
        Dim DimiCount As Integer
        For DimiCount = 0 To UBound(MidDims)
            ' Both ends of every segment get a line length of -1.5 DimTextH, the same as the half
            ' top widths.
            MidDims(DimiCount).LeftLineLength = -1.5 * MySys.SetDWG.DimTextH
            MidDims(DimiCount).RightLineLength = -1.5 * MySys.SetDWG.DimTextH
            Me.List.HVdims.Add(MidDims(DimiCount))
        Next

    End Sub
    ''' <summary>
    ''' Left-only top station chain, from -LeftL across the left stations of every box to the axis.
    ''' Unlike DimMidAreaHight it has no Nothing checks. Every box must therefore have both top
    ''' corners and both top chamfer lines.
    ''' </summary>
    Private Sub DimLeftUnit(ByVal BotY As Double)
        '左侧的头部的标注
        Dim DimX(100) As Double
        Dim Di As Integer
        Di = 0

        Dim XL, YT As Double
        XL = -OutLine.OutSec.LeftL
        YT = OutLine.MaxTopY()

        DimX(Di) = -OutLine.OutSec.LeftL
        Di = Di + 1
        DimX(Di) = OutLine.LeftTopCorner(0)
        Di = Di + 1

        Dim Dcounti As Integer
        Dim Tempx As Double

        For Dcounti = 0 To Me.InLine.BoxNum - 1
            If Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0) < 0 AndAlso Me.InLine.BoxTopLeftFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

            '20150310 外形绘制中心轴的距离为 负
            Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt1(0)
            If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt2(0)
            If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt2(0)
            If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt1(0)
            If Tempx < 0 Then '小于0 代表在外形的中心线的左边
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            If Me.InLine.BoxTopRightCorner(Dcounti).Pt(0) < 0 AndAlso Me.InLine.BoxTopRightFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopRightCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

        Next

        ' The chain closes at the axis, matching the half top width that DimLeftSide draws to 0.
        DimX(Di) = 0
        Di = Di + 1
        ReDim Preserve DimX(Di - 1)

        Dim Jg0 As Double
        Jg0 = -(TopDimSpace - MySys.DimSpace)
        Dim MidDims As Entity.DimHV()
        MidDims = Entity.DimHVGroup.GetDimH(DimX, XL, YT, Jg0, MySys, False, False)
        Dim DimiCount As Integer
        For DimiCount = 0 To UBound(MidDims)
            MidDims(DimiCount).LeftLineLength = -1.5 * MySys.SetDWG.DimTextH
            MidDims(DimiCount).RightLineLength = -1.5 * MySys.SetDWG.DimTextH

            List.HVdims.Add(MidDims(DimiCount))
        Next
    End Sub
    ''' <summary>
    ''' Right-only top station chain. It starts at the axis, takes only stations with x &gt; 0, then
    ''' adds the right top corner and RightL, and drops values within 0.001. Like DimLeftUnit, it
    ''' needs every box's corners and chamfer lines.
    ''' </summary>
    Private Sub DimRightUnit(ByVal BotY As Double)
        '右侧的头部的标注
        Dim DimX(100) As Double
        Dim Di As Integer
        Di = 0

        Dim XL, YT As Double
        XL = 0
        YT = OutLine.MaxTopY()

        DimX(Di) = 0
        Di = Di + 1

        Dim Dcounti As Integer
        Dim Tempx As Double

        For Dcounti = 0 To Me.InLine.BoxNum - 1
            If Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0) > 0 AndAlso Me.InLine.BoxTopLeftFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopLeftCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

            Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt1(0)
            If Tempx > 0 Then
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.LeftTopCharmferLine(Dcounti).Pt2(0)
            If Tempx > 0 Then
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt2(0)
            If Tempx > 0 Then
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            Tempx = Me.InLine.RightTopCharmferLine(Dcounti).Pt1(0)
            If Tempx > 0 Then
                DimX(Di) = Tempx
                Di = Di + 1
            End If

            If Me.InLine.BoxTopRightCorner(Dcounti).Pt(0) > 0 AndAlso Me.InLine.BoxTopRightFilletR(Dcounti) > 0.01 Then
                DimX(Di) = Me.InLine.BoxTopRightCorner(Dcounti).Pt(0)
                Di = Di + 1
            End If

        Next

        DimX(Di) = OutLine.RightTopCorner(0)
        Di = Di + 1
        DimX(Di) = OutLine.OutSec.RightL
        Di = Di + 1
        ReDim Preserve DimX(Di - 1)
        DimX = Maths.Array.RejectSame(DimX, 0.001)

        Dim Jg0 As Double
        Jg0 = -(TopDimSpace - MySys.DimSpace)
        Dim MidDims As Entity.DimHV()
        MidDims = Entity.DimHVGroup.GetDimH(DimX, XL, YT, Jg0, MySys, False, False)
        Dim DimiCount As Integer
        For DimiCount = 0 To UBound(MidDims)
            MidDims(DimiCount).LeftLineLength = -1.5 * MySys.SetDWG.DimTextH
            MidDims(DimiCount).RightLineLength = -1.5 * MySys.SetDWG.DimTextH

            List.HVdims.Add(MidDims(DimiCount))
        Next
    End Sub
    ''' <summary>
    ''' Height labels for the left half, for each box whose lower mid x is negative. At a diaphragm
    ''' with holes, it adds a vertical chain through the first hole centred strictly inside the box,
    ''' plus labels for that hole's corners. Elsewhere it labels the two plate thicknesses at the
    ''' box middle. It then adds the corner rise LeftH3, aligned web heights, the arm-tip level
    ''' chain and the TopSec.Hy step.
    ''' </summary>
    Private Sub DrawingLeftHight(ByVal mBoTomY As Double) '绘制腹板高度的标注
        Dim BaseLine As Entity.Line
        Dim Pt1 As Double()
        Dim tBaseLine As Entity.DimAligned
        Dim DimR As Block.DimRadius
        Dim mdim As Entity.DimHV
        Dim MidS() As Entity.DimHV
        Dim MidDims() As Double
        Dim Bi, Hi, Si As Integer
        Dim LowLeft As Double()
        Dim TopY As Double
        Dim Di As Integer

        ReDim Pt1(2)
        Dim B1 As Double()
        Dim B0 As Double()
        Dim Pt2(2) As Double
        Dim Pt3(2) As Double
        Dim LowRight As Double()
        Dim mIndex As Block.IndexAtLine
        Dim HR As Double
        Dim CornerPt As Double()
        Dim TopYi, Xi, BotYi, Ya, Yb As Double
        Dim HoleDims() As Double
        Dim YH() As DataIO.GridHole '工艺孔

        For Bi = 0 To InLine.BoxNum - 1
            LowLeft = InLine.BoxLowLeftCorner(Bi).Pt
            LowRight = InLine.BoxLowRightCorner(Bi).Pt
            Xi = (LowLeft(0) + LowRight(0)) / 2
            If Xi < 0 Then
                ' At a diaphragm, a box with no hole inside gets no height labels, because the
                ' plate-thickness branch runs only off a diaphragm.
                If SectionAtGrid And Not (GridLine Is Nothing OrElse GridLine.HoleLines Is Nothing) Then
                    YH = GridLine.Grid.Holes
                    If Not YH Is Nothing AndAlso YH.Length > 0 Then
                        For Hi = 0 To UBound(YH)
                            ' The bounds are strict, so a hole centred exactly on a box corner x
                            ' matches no box. The Exit For below keeps only the first matching
                            ' hole.
                            If YH(Hi).HoleCenterX > LowLeft(0) And YH(Hi).HoleCenterX < LowRight(0) Then
                                Xi = YH(Hi).HoleCenterX
                                BotYi = OutLine.BottomLine.GetMidYFromX(Xi)
                                TopYi = OutLine.TopLine.GetMidYFromX(Xi)
                                ReDim HoleDims(100)
                                Di = 0
                                ' Levels from the bottom up: outline bottom, lower plate top, hole
                                ' bottom, hole top, top plate underside, top. Example: BotYi
                                ' -2000, LowSec.H 16, HoleLowHy 300, HoleHeight 800, TopYi 0,
                                ' TopSec.H 14 give -2000, -1984, -1700, -900, -14, 0.
                                HoleDims(Di) = BotYi
                                Di = Di + 1
                                HoleDims(Di) = BotYi + InLine.LowSec.H
                                Di = Di + 1
                                HoleDims(Di) = BotYi + YH(Hi).HoleLowHy
                                Di = Di + 1
                                HoleDims(Di) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight
                                Di = Di + 1
                                HoleDims(Di) = TopYi - InLine.TopSec.H
                                Di = Di + 1
                                HoleDims(Di) = TopYi
                                Di = Di + 1
                                ReDim Preserve HoleDims(Di - 1)
                                HoleDims = Maths.Array.RejectSame(HoleDims, 0.001)
                                Maths.Array.MintoMax(HoleDims)
                                MidS = Entity.DimHVGroup.GetDimV(HoleDims, BotYi, Xi, -0.001, MySys, False, False)
                                For Si = 0 To UBound(MidS)
                                    List.HVdims.Add(MidS(Si))
                                Next
                                ' When both top corner sizes are present, a leader starts at the
                                ' middle of the chamfer at the hole's upper right. It rises to the
                                ' lower of two levels: 1.3 text heights under the top, or 2 text
                                ' heights above the top plate's underside. Its label is Dx,
                                ' separator, Dy.
                                If YH(Hi).HoleTopDx > 0.01 And YH(Hi).HoleTopDy > 0.01 Then
                                    Pt1(0) = Xi + YH(Hi).HoleWidth / 2 - YH(Hi).HoleTopDx / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight - YH(Hi).HoleTopDy / 2
                                    Pt2(0) = Pt1(0) + MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt2(1) = Math.Min(TopYi - 1.3 * MySys.SetDWG.DimTextH / MySys.ScaleK, TopYi - InLine.TopSec.H + 2 * MySys.SetDWG.DimTextH / MySys.ScaleK)
                                    Pt3(0) = Pt2(0) + 1 / MySys.ScaleK
                                    Pt3(1) = Pt2(1)
                                    Pt1 = Entity.Point.ChangeCoordinates(Pt1, MySys.ScaleK, MySys.BasePt)
                                    Pt2 = Entity.Point.ChangeCoordinates(Pt2, MySys.ScaleK, MySys.BasePt)
                                    Pt3 = Entity.Point.ChangeCoordinates(Pt3, MySys.ScaleK, MySys.BasePt)
                                    mIndex = New Block.IndexAtLine(Pt1, Pt2, Pt3)
                                    mIndex.TopTextString = MySys.DimTextReplace(YH(Hi).HoleTopDx) & Lookups.Strings.CABrighta2600 & MySys.DimTextReplace(YH(Hi).HoleTopDy)
                                    mIndex.AutoTextLength = True
                                    mIndex.ArrowType = Block.ArrowStyle.Arrow
                                    mIndex.TextHeight = MySys.SetDWG.DimTextH
                                    mIndex.AddTextLine = True
                                    mIndex.AddList(List)
                                ElseIf YH(Hi).HoleTopDx < 0.01 And YH(Hi).HoleTopDy > 0.01 Then
                                    Pt1(0) = Xi + YH(Hi).HoleWidth / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight
                                    Pt2(0) = Pt1(0)
                                    Pt2(1) = Pt1(1) - 1
                                    Pt3(0) = Pt1(0) - 1
                                    Pt3(1) = Pt1(1)
                                    DimR = New Block.DimRadius(MySys, Pt2, Pt1, Pt3, YH(Hi).HoleTopDy, False, False, "")
                                    DimR.AddLList(List, False)
                                End If
                                ' Lower corner mirror: the leader starts at the chamfer middle at
                                ' the hole's lower left and ends 2 text heights under the lower
                                ' plate top, running left.
                                If YH(Hi).HoleLowDx > 0.01 And YH(Hi).HoleLowDy > 0.01 Then
                                    Pt1(0) = Xi - YH(Hi).HoleWidth / 2 + YH(Hi).HoleLowDx / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleLowDy / 2
                                    Pt2(0) = Pt1(0) - MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt2(1) = BotYi + InLine.LowSec.H - 2 * MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt3(0) = Pt2(0) - 1 / MySys.ScaleK
                                    Pt3(1) = Pt2(1)
                                    Pt1 = Entity.Point.ChangeCoordinates(Pt1, MySys.ScaleK, MySys.BasePt)
                                    Pt2 = Entity.Point.ChangeCoordinates(Pt2, MySys.ScaleK, MySys.BasePt)
                                    Pt3 = Entity.Point.ChangeCoordinates(Pt3, MySys.ScaleK, MySys.BasePt)
                                    mIndex = New Block.IndexAtLine(Pt1, Pt2, Pt3)
                                    mIndex.TopTextString = MySys.DimTextReplace(YH(Hi).HoleLowDx) & Lookups.Strings.CABrighta2700 & MySys.DimTextReplace(YH(Hi).HoleLowDy)
                                    mIndex.AutoTextLength = True
                                    mIndex.ArrowType = Block.ArrowStyle.Arrow
                                    mIndex.TextHeight = MySys.SetDWG.DimTextH
                                    mIndex.AddTextLine = True
                                    mIndex.AddList(List)
                                ElseIf YH(Hi).HoleLowDx < 0.01 And YH(Hi).HoleLowDy > 0.01 Then
                                    Pt1(0) = Xi - YH(Hi).HoleWidth / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy
                                    Pt2(0) = Pt1(0) + 1
                                    Pt2(1) = Pt1(1)
                                    Pt3(0) = Pt1(0)
                                    Pt3(1) = Pt1(1) + 1
                                    DimR = New Block.DimRadius(MySys, Pt2, Pt1, Pt3, YH(Hi).HoleLowDy, False, False, "")
                                    DimR.AddLList(List, False)
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' Off a diaphragm, only the bottom and top plate thicknesses are labelled, at
                    ' the box middle with an offset of -0.01.
                    BotYi = OutLine.BottomLine.GetMidYFromX(Xi)
                    TopYi = OutLine.TopLine.GetMidYFromX(Xi)
                    Ya = BotYi
                    Yb = BotYi + InLine.LowSec.H
                    mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -0.01, False)
                    List.HVdims.Add(mdim)
                    Ya = TopYi - InLine.TopSec.H
                    Yb = TopYi
                    mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -0.01, False)
                    List.HVdims.Add(mdim)
                End If
            End If
        Next

        CornerPt = OutLine.LeftTopCorner.Clone
        Xi = CornerPt(0)
        Ya = CornerPt(1)
        Yb = Ya + OutLine.OutSec.LeftH3
        ' Rise LeftH3 above the left top corner, placed one DimSpace to the left.
        mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -MySys.DimSpace, False)
        List.HVdims.Add(mdim)

        ReDim B1(2)
        ReDim B0(2)
        BaseLine = New Entity.Line
        ' There are BoxNum + 1 webs. i = 0 is box 0's left web; i > 0 is the right web of box i -
        ' 1. One end is the web's mid-height point, the average of two box corners. The other end
        ' comes from LeftPoint or RightPoint with the web height HR.
        For i As Integer = 0 To InLine.BoxNum
            HR = (InLine.WebSec(i).WebH)
            If i = 0 And (Not InLine.BoxTopLeftCorner Is Nothing AndAlso InLine.BoxTopLeftCorner.Length > 0 AndAlso _
                Not InLine.BoxTopLeftCorner(0) Is Nothing AndAlso Not InLine.BoxLowLeftCorner(0) Is Nothing AndAlso _
                Not InLine.BoxTopLeftCorner(0).Pt Is Nothing AndAlso Not InLine.BoxLowLeftCorner(0).Pt Is Nothing) Then '画出左侧的标注

                B0(0) = (InLine.BoxTopLeftCorner(0).Pt(0) + InLine.BoxLowLeftCorner(0).Pt(0)) / 2
                B0(1) = (InLine.BoxTopLeftCorner(0).Pt(1) + InLine.BoxLowLeftCorner(0).Pt(1)) / 2
                B1 = Maths.Geometry.LeftPoint(InLine.BoxLowLeftCorner(0).Pt, B0, HR)
            ElseIf i > 0 AndAlso Not InLine.BoxTopRightCorner Is Nothing AndAlso _
                InLine.BoxTopRightCorner.Length > 0 AndAlso Not InLine.BoxTopRightCorner(i - 1) Is Nothing AndAlso _
                Not InLine.BoxLowRightCorner(i - 1) Is Nothing AndAlso Not InLine.BoxTopRightCorner(i - 1).Pt Is Nothing AndAlso _
                Not InLine.BoxLowRightCorner(i - 1).Pt Is Nothing Then

                B1(0) = (InLine.BoxTopRightCorner(i - 1).Pt(0) + InLine.BoxLowRightCorner(i - 1).Pt(0)) / 2
                B1(1) = (InLine.BoxTopRightCorner(i - 1).Pt(1) + InLine.BoxLowRightCorner(i - 1).Pt(1)) / 2
                B0 = Maths.Geometry.RightPoint(InLine.BoxLowRightCorner(i - 1).Pt, B1, HR)
            End If


            '把底部的中心线节点点，制作成为一条线段
            If B1(0) < 0 And B0(0) < 0 Then  '第一个的标注
                BaseLine.Pt1(0) = B1(0)
                BaseLine.Pt1(1) = B1(1)
                BaseLine.Pt2(0) = B0(0)
                BaseLine.Pt2(1) = B0(1)

                '标注部分
                tBaseLine = New Entity.DimAligned(MySys)
                tBaseLine.BaseLine = Entity.Line.ChangeCoordinates(BaseLine, MySys.ScaleK, MySys.BasePt)
                tBaseLine.TextDistance = 0.0001
                Me.List.Adims.Add(tBaseLine)

            ElseIf B1(0) < 0 And B0(0) > 0 Then  '最后一个标注
                BaseLine.Pt1(0) = B1(0)
                BaseLine.Pt1(1) = B1(1)
                BaseLine.Pt2(0) = 0
                BaseLine.Pt2(1) = B0(1)

                '标注部分
                tBaseLine = New Entity.DimAligned(MySys)
                tBaseLine.BaseLine = Entity.Line.ChangeCoordinates(BaseLine, MySys.ScaleK, MySys.BasePt)
                tBaseLine.TextDistance = 0.0001
                Me.List.Adims.Add(tBaseLine)
            End If
        Next

        ReDim MidDims(100)
        ' Level chain at the arm tip: lower corner, top corner, TopY - LeftH1 and TopY, where TopY
        ' is the top line at x = -LeftLastLength. It sits one row inside the arm span from
        ' DimLeftSide.
        TopY = OutLine.TopLine.GetMidYFromX(-OutLine.OutSec.LeftLastLength)
        Di = 0
        Xi = -OutLine.OutSec.LeftL - OutLine.OutSec.LeftD0
        BotYi = OutLine.LeftLowCorner(1)
        MidDims(Di) = BotYi
        Di = Di + 1
        MidDims(Di) = OutLine.LeftTopCorner(1)
        Di = Di + 1
        MidDims(Di) = TopY - OutLine.OutSec.LeftH1
        Di = Di + 1
        MidDims(Di) = TopY
        Di = Di + 1
        ReDim Preserve MidDims(Di - 1)
        MidDims = Maths.Array.RejectSame(MidDims, 0.001)
        MidS = Entity.DimHVGroup.GetDimV(MidDims, BotYi, Xi, -(SideDimSpace - MySys.DimSpace), MySys, False, False)
        For Bi = 0 To UBound(MidS)
            List.HVdims.Add(MidS(Bi))
        Next

        ' Top plate step Hy, dimensioned below the start of box 0's left top chamfer. It is drawn
        ' only when Hy exceeds 0.01 and that chamfer exists.
        If TopSec.Hy > 0.01 AndAlso Not InLine.LeftTopCharmferLine Is Nothing AndAlso Not InLine.LeftTopCharmferLine(0) Is Nothing Then
            Xi = InLine.LeftTopCharmferLine(0).Pt1(0)
            Ya = InLine.LeftTopCharmferLine(0).Pt1(1) - TopSec.Hy
            Yb = InLine.LeftTopCharmferLine(0).Pt1(1)
            mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -2, False)
            List.HVdims.Add(mdim)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of DrawingLeftHight for boxes whose lower mid x is positive. The corner rise and the
    ''' level chain are placed outward to the right.
    ''' </summary>
    Private Sub DrawingRightHight(ByVal mBoTomY As Double) '绘制腹板高度的标注
        Dim BaseLine As Entity.Line
        Dim Pt1 As Double()
        Dim tBaseLine As Entity.DimAligned
        Dim DimR As Block.DimRadius
        Dim mdim As Entity.DimHV
        Dim MidS() As Entity.DimHV
        Dim MidDims() As Double
        Dim Bi, Hi, Si As Integer
        Dim LowLeft As Double()
        Dim TopY As Double
        Dim Di As Integer

        ReDim Pt1(2)
        Dim B1 As Double()
        Dim B0 As Double()
        Dim Pt2(2) As Double
        Dim Pt3(2) As Double
        Dim CornerPt As Double()
        Dim LowRight As Double()
        Dim mIndex As Block.IndexAtLine
        Dim HR As Double
        Dim TopYi, Xi, BotYi, Ya, Yb As Double
        Dim HoleDims() As Double
        Dim YH() As DataIO.GridHole '工艺孔

        For Bi = 0 To InLine.BoxNum - 1
            LowLeft = InLine.BoxLowLeftCorner(Bi).Pt
            LowRight = InLine.BoxLowRightCorner(Bi).Pt
            Xi = (LowLeft(0) + LowRight(0)) / 2
            If Xi > 0 Then
                If SectionAtGrid And Not (GridLine Is Nothing OrElse GridLine.HoleLines Is Nothing) Then
                    YH = GridLine.Grid.Holes
                    If Not YH Is Nothing AndAlso YH.Length > 0 Then
                        For Hi = 0 To UBound(YH)
                            If YH(Hi).HoleCenterX > LowLeft(0) And YH(Hi).HoleCenterX < LowRight(0) Then
                                Xi = YH(Hi).HoleCenterX
                                BotYi = OutLine.BottomLine.GetMidYFromX(Xi)
                                TopYi = OutLine.TopLine.GetMidYFromX(Xi)
                                ReDim HoleDims(100)
                                Di = 0
                                HoleDims(Di) = BotYi
                                Di = Di + 1
                                HoleDims(Di) = BotYi + InLine.LowSec.H
                                Di = Di + 1
                                HoleDims(Di) = BotYi + YH(Hi).HoleLowHy
                                Di = Di + 1
                                HoleDims(Di) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight
                                Di = Di + 1
                                HoleDims(Di) = TopYi - InLine.TopSec.H
                                Di = Di + 1
                                HoleDims(Di) = TopYi
                                Di = Di + 1
                                ReDim Preserve HoleDims(Di - 1)
                                HoleDims = Maths.Array.RejectSame(HoleDims, 0.001)
                                Maths.Array.MintoMax(HoleDims)
                                MidS = Entity.DimHVGroup.GetDimV(HoleDims, BotYi, Xi, -0.001, MySys, False, False)
                                For Si = 0 To UBound(MidS)
                                    List.HVdims.Add(MidS(Si))
                                Next
                                If YH(Hi).HoleTopDx > 0.01 And YH(Hi).HoleTopDy > 0.01 Then
                                    Pt1(0) = Xi + YH(Hi).HoleWidth / 2 - YH(Hi).HoleTopDx / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight - YH(Hi).HoleTopDy / 2
                                    Pt2(0) = Pt1(0) + MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt2(1) = Math.Min(TopYi - 1.3 * MySys.SetDWG.DimTextH / MySys.ScaleK, TopYi - InLine.TopSec.H + 2 * MySys.SetDWG.DimTextH / MySys.ScaleK)
                                    Pt3(0) = Pt2(0) + 1 / MySys.ScaleK
                                    Pt3(1) = Pt2(1)
                                    Pt1 = Entity.Point.ChangeCoordinates(Pt1, MySys.ScaleK, MySys.BasePt)
                                    Pt2 = Entity.Point.ChangeCoordinates(Pt2, MySys.ScaleK, MySys.BasePt)
                                    Pt3 = Entity.Point.ChangeCoordinates(Pt3, MySys.ScaleK, MySys.BasePt)
                                    mIndex = New Block.IndexAtLine(Pt1, Pt2, Pt3)
                                    mIndex.TopTextString = MySys.DimTextReplace(YH(Hi).HoleTopDx) & Lookups.Strings.CABrighta2800 & MySys.DimTextReplace(YH(Hi).HoleTopDy)
                                    mIndex.AutoTextLength = True
                                    mIndex.ArrowType = Block.ArrowStyle.Arrow
                                    mIndex.TextHeight = MySys.SetDWG.DimTextH
                                    mIndex.AddTextLine = True
                                    mIndex.AddList(List)
                                ElseIf YH(Hi).HoleTopDx < 0.01 And YH(Hi).HoleTopDy > 0.01 Then
                                    Pt1(0) = Xi + YH(Hi).HoleWidth / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleHeight
                                    Pt2(0) = Pt1(0)
                                    Pt2(1) = Pt1(1) - 1
                                    Pt3(0) = Pt1(0) - 1
                                    Pt3(1) = Pt1(1)
                                    DimR = New Block.DimRadius(MySys, Pt2, Pt1, Pt3, YH(Hi).HoleTopDy, False, False, "")
                                    DimR.AddLList(List, False)
                                End If
                                If YH(Hi).HoleLowDx > 0.01 And YH(Hi).HoleLowDy > 0.01 Then
                                    Pt1(0) = Xi - YH(Hi).HoleWidth / 2 + YH(Hi).HoleLowDx / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy + YH(Hi).HoleLowDy / 2
                                    Pt2(0) = Pt1(0) - MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt2(1) = BotYi + InLine.LowSec.H - 2 * MySys.SetDWG.DimTextH / MySys.ScaleK
                                    Pt3(0) = Pt2(0) - 1 / MySys.ScaleK
                                    Pt3(1) = Pt2(1)
                                    Pt1 = Entity.Point.ChangeCoordinates(Pt1, MySys.ScaleK, MySys.BasePt)
                                    Pt2 = Entity.Point.ChangeCoordinates(Pt2, MySys.ScaleK, MySys.BasePt)
                                    Pt3 = Entity.Point.ChangeCoordinates(Pt3, MySys.ScaleK, MySys.BasePt)
                                    mIndex = New Block.IndexAtLine(Pt1, Pt2, Pt3)
                                    mIndex.TopTextString = MySys.DimTextReplace(YH(Hi).HoleLowDx) & Lookups.Strings.CABrighta2900 & MySys.DimTextReplace(YH(Hi).HoleLowDy)
                                    mIndex.AutoTextLength = True
                                    mIndex.ArrowType = Block.ArrowStyle.Arrow
                                    mIndex.TextHeight = MySys.SetDWG.DimTextH
                                    mIndex.AddTextLine = True
                                    mIndex.AddList(List)
                                ElseIf YH(Hi).HoleLowDx < 0.01 And YH(Hi).HoleLowDy > 0.01 Then
                                    Pt1(0) = Xi - YH(Hi).HoleWidth / 2
                                    Pt1(1) = BotYi + YH(Hi).HoleLowHy
                                    Pt2(0) = Pt1(0) + 1
                                    Pt2(1) = Pt1(1)
                                    Pt3(0) = Pt1(0)
                                    Pt3(1) = Pt1(1) + 1
                                    DimR = New Block.DimRadius(MySys, Pt2, Pt1, Pt3, YH(Hi).HoleLowDy, False, False, "")
                                    DimR.AddLList(List, False)
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Else
                    BotYi = OutLine.BottomLine.GetMidYFromX(Xi)
                    TopYi = OutLine.TopLine.GetMidYFromX(Xi)
                    Ya = BotYi
                    Yb = BotYi + InLine.LowSec.H
                    mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -0.01, False)
                    List.HVdims.Add(mdim)
                    Ya = TopYi - InLine.TopSec.H
                    Yb = TopYi
                    mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, -0.01, False)
                    List.HVdims.Add(mdim)
                End If
            End If
        Next

        CornerPt = OutLine.RightTopCorner.Clone
        Xi = CornerPt(0)
        Ya = CornerPt(1)
        Yb = Ya + OutLine.OutSec.RightH3
        ' Rise RightH3 above the right top corner, placed one DimSpace to the right.
        mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, MySys.DimSpace, False)
        List.HVdims.Add(mdim)

        ReDim B1(2)
        ReDim B0(2)
        BaseLine = New Entity.Line
        For i As Integer = 0 To InLine.BoxNum
            HR = (InLine.WebSec(i).WebH)
            If i = 0 And (Not InLine.BoxTopLeftCorner Is Nothing AndAlso InLine.BoxTopLeftCorner.Length > 0 AndAlso _
                Not InLine.BoxTopLeftCorner(0) Is Nothing AndAlso Not InLine.BoxLowLeftCorner(0) Is Nothing AndAlso _
                Not InLine.BoxTopLeftCorner(0).Pt Is Nothing AndAlso Not InLine.BoxLowLeftCorner(0).Pt Is Nothing) Then

                B0(0) = (InLine.BoxTopLeftCorner(0).Pt(0) + InLine.BoxLowLeftCorner(0).Pt(0)) / 2
                B0(1) = (InLine.BoxTopLeftCorner(0).Pt(1) + InLine.BoxLowLeftCorner(0).Pt(1)) / 2
                B1 = Maths.Geometry.LeftPoint(InLine.BoxLowLeftCorner(0).Pt, B0, HR)
            ElseIf i > 0 AndAlso Not InLine.BoxTopRightCorner Is Nothing AndAlso _
                InLine.BoxTopRightCorner.Length > 0 AndAlso Not InLine.BoxTopRightCorner(i - 1) Is Nothing AndAlso _
                Not InLine.BoxLowRightCorner(i - 1) Is Nothing AndAlso Not InLine.BoxTopRightCorner(i - 1).Pt Is Nothing AndAlso _
                Not InLine.BoxLowRightCorner(i - 1).Pt Is Nothing Then

                B1(0) = (InLine.BoxTopRightCorner(i - 1).Pt(0) + InLine.BoxLowRightCorner(i - 1).Pt(0)) / 2
                B1(1) = (InLine.BoxTopRightCorner(i - 1).Pt(1) + InLine.BoxLowRightCorner(i - 1).Pt(1)) / 2
                B0 = Maths.Geometry.RightPoint(InLine.BoxLowRightCorner(i - 1).Pt, B1, HR)
            End If

            '把底部的中心线节点点，制作成为一条线段
            If B1(0) > 0 And B0(0) > 0 Then
                BaseLine.Pt1(0) = B1(0)
                BaseLine.Pt1(1) = B1(1)
                BaseLine.Pt2(0) = B0(0)
                BaseLine.Pt2(1) = B0(1)

                '标注部分
                tBaseLine = New Entity.DimAligned(MySys)
                tBaseLine.BaseLine = Entity.Line.ChangeCoordinates(BaseLine, MySys.ScaleK, MySys.BasePt)
                tBaseLine.TextDistance = 0.0001
                Me.List.Adims.Add(tBaseLine)

            ElseIf B1(0) < 0 And B0(0) > 0 Then
                BaseLine.Pt1(0) = 0
                BaseLine.Pt1(1) = B1(1)
                BaseLine.Pt2(0) = B0(0)
                BaseLine.Pt2(1) = B0(1)

                '标注部分
                tBaseLine = New Entity.DimAligned(MySys)
                tBaseLine.BaseLine = Entity.Line.ChangeCoordinates(BaseLine, MySys.ScaleK, MySys.BasePt)
                tBaseLine.TextDistance = 0.0001
                Me.List.Adims.Add(tBaseLine)
            End If
        Next

        ReDim MidDims(1000)
        TopY = OutLine.TopLine.GetMidYFromX(OutLine.OutSec.RightLastLength)
        Di = 0
        ' The right level chain sits at the arm tip x = RightL + RightD0, SideDimSpace - DimSpace
        ' outward.
        Xi = OutLine.OutSec.RightL + OutLine.OutSec.RightD0
        BotYi = OutLine.RightLowCorner(1)
        MidDims(Di) = BotYi
        Di = Di + 1
        MidDims(Di) = OutLine.RightTopCorner(1)
        Di = Di + 1
        MidDims(Di) = TopY - OutLine.OutSec.RightH1
        Di = Di + 1
        MidDims(Di) = TopY
        Di = Di + 1
        ReDim Preserve MidDims(Di - 1)
        MidDims = Maths.Array.RejectSame(MidDims, 0.001)
        MidS = Entity.DimHVGroup.GetDimV(MidDims, BotYi, Xi, SideDimSpace - MySys.DimSpace, MySys, False, False)
        For Bi = 0 To UBound(MidS)
            List.HVdims.Add(MidS(Bi))
        Next

        ' Uses the chamfer of box Webs.Count - 2. That is the last box when the web list holds one
        ' entry more than there are boxes, which the web loop above also relies on.
        If TopSec.Hy > 0.01 AndAlso Not InLine.RightTopCharmferLine Is Nothing AndAlso Not InLine.RightTopCharmferLine(Webs.Count - 2) Is Nothing Then
            Xi = InLine.RightTopCharmferLine(Webs.Count - 2).Pt1(0)
            Ya = InLine.RightTopCharmferLine(Webs.Count - 2).Pt1(1) - TopSec.Hy
            Yb = InLine.RightTopCharmferLine(Webs.Count - 2).Pt1(1)
            mdim = Entity.DimHV.GetDimV(MySys, Ya, Yb, Xi, 4, False)
            List.HVdims.Add(mdim)
        End If
    End Sub
    ''' <summary>
    ''' Two annotations on the left arm. If the arm has a lower arc, a leader runs from the arc
    ''' centre to a text line with a constant top text and a lower text holding the radius, half of
    ''' LeftLowArcDiameter. If LeftWEBi is at least 0.001, a slope triangle is drawn beside the web.
    ''' Smaller or negative values end the method before the division by LeftWEBi.
    ''' </summary>
    Private Sub DimLeftSide()
        Dim CenterPt As Double()
        Dim WebK, dY, TxtH, LineL As Double
        Dim TxtLine As Entity.Line
        Dim PtA, PtB, PtC As Double()
        Dim mPline As Entity.Pline
        Dim mPoint As Entity.Point
        Dim SideLine As Entity.Line
        Dim TopText, LowText As String
        Dim mText As Entity.Text
        If OutSec.LeftLowArcDiameter > 0.001 Then
            Dim TextLine As Block.TextAtLine
            Dim RText As String = MySys.DimTextReplace(OutSec.LeftLowArcDiameter / 2)
            TopText = Lookups.Strings.CABrighta3000
            LowText = Lookups.Strings.CABrighta3100 & RText
            TxtH = MySys.SetDWG.HZHeight
            Dim TextLength As Double = Block.TextAtLine.GetTextLength(True, TopText, TxtH)
            ' The centre is converted to drawing coordinates first, so TxtH offsets are drawing
            ' units. The text line starts TxtH right of and 2 TxtH below the centre and is as long
            ' as the top text.
            CenterPt = BeamData.ForOutLine.GetLeftArmLowArcCenter(OutSec).Clone
            CenterPt = Entity.Point.ChangeCoordinates(CenterPt, MySys.ScaleK, MySys.BasePt)
            TxtLine = New Entity.Line
            TxtLine.Pt1(0) = CenterPt(0) + TxtH
            TxtLine.Pt1(1) = CenterPt(1) - 2 * TxtH
            TxtLine.Pt2(0) = TxtLine.Pt1(0) + TextLength
            TxtLine.Pt2(1) = TxtLine.Pt1(1)
            ' Leader polyline: centre, text line start, text line end.
            mPline = New Entity.Pline
            mPoint = New Entity.Point
            mPoint.Pt = CenterPt
            mPline.Pts.Add(mPoint)
            mPoint = New Entity.Point
            mPoint.Pt = TxtLine.Pt1
            mPline.Pts.Add(mPoint)
            mPoint = New Entity.Point
            mPoint.Pt = TxtLine.Pt2
            mPline.Pts.Add(mPoint)
            mPline.Layer = Lookups.Strings.CABrighta3200
            List.PLines.Add(mPline)
            TextLine = New Block.TextAtLine(TxtLine, TxtLine.Pt1, TxtH, TopText, LowText)
            TextLine.HanZi = True
            TextLine.AddList(List)
        End If
        If OutLine.OutSec.LeftWEBi < 0.001 Then Exit Sub
        ' Reference line parallel to the web, shifted 2/ScaleK left of the lower and top corners,
        ' then passed to Extend with -LineL/4 at each end.
        SideLine = New Entity.Line
        SideLine.Pt1 = OutLine.LeftLowCorner.Clone
        SideLine.Pt2 = OutLine.LeftTopCorner.Clone
        SideLine.Pt1(0) = SideLine.Pt1(0) - 2 / MySys.ScaleK
        SideLine.Pt2(0) = SideLine.Pt2(0) - 2 / MySys.ScaleK
        LineL = SideLine.Length
        SideLine = SideLine.Extend(-LineL / 4, -LineL / 4)
        ' The line keeps its rise dY but is moved so its lower end lies 2 text heights, in model
        ' units, above the lower corner.
        dY = SideLine.Pt2(1) - SideLine.Pt1(1)
        SideLine.Pt1(1) = OutLine.LeftLowCorner(1) + 2 * MySys.SetDWG.DimTextH / MySys.ScaleK
        SideLine.Pt2(1) = SideLine.Pt1(1) + dY
        ReDim PtA(2)
        ReDim PtB(2)
        ReDim PtC(2)
        ' Closed triangle A-B-C-A: A is the lower end, B the upper end, and C sits under B at A's
        ' height, so AC is horizontal and CB vertical.
        PtA = SideLine.Pt1
        PtB = SideLine.Pt2
        PtC(0) = PtB(0)
        PtC(1) = PtA(1)
        mPline = New Entity.Pline
        mPoint = New Entity.Point
        mPoint.Pt = PtA.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtB.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtC.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtA.Clone
        mPline.Pts.Add(mPoint)
        mPline = Entity.Pline.ChangeCoordinates(mPline, MySys.ScaleK, MySys.BasePt)
        mPline.Layer = Lookups.Strings.CABrighta3300
        List.PLines.Add(mPline)
        mText = New Entity.Text
        ' The constant text is centred under the horizontal leg, half a text height plus 0.5 below
        ' it.
        mText.InsertPt(0) = (PtA(0) + PtC(0)) / 2
        mText.InsertPt(1) = PtA(1) - (MySys.SetDWG.DimTextH / 2 + 0.5) / MySys.ScaleK
        mText.InsertPt = Entity.Point.ChangeCoordinates(mText.InsertPt, MySys.ScaleK, MySys.BasePt)
        mText.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        mText.TextString = Lookups.Strings.CABrighta3400
        List.Texts.Add(mText)
        mText = New Entity.Text
        ' The ratio shown is 1/LeftWEBi rounded to 2 places: 0.1 gives 10, and 0.15 gives 6.67.
        ' The text sits left of the vertical leg at mid-height, rotated by 2 Atan(1), which is
        ' pi/2 radians.
        WebK = 1 / OutLine.OutSec.LeftWEBi
        WebK = CDbl(FormatNumber(WebK, 2))
        mText.TextString = CStr(WebK)
        mText.InsertPt(0) = PtB(0) - (MySys.SetDWG.DimTextH / 2 + 0.5) / MySys.ScaleK
        mText.InsertPt(1) = (PtA(1) + PtB(1)) / 2
        mText.InsertPt = Entity.Point.ChangeCoordinates(mText.InsertPt, MySys.ScaleK, MySys.BasePt)
        mText.Angle = 2 * Math.Atan(1)
        mText.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(mText)
    End Sub
    ''' <summary>
    ''' Mirror for the right arm: the text line lies left of the arc centre, the triangle is shifted
    ''' 2/ScaleK right of the web, and the ratio text stands right of the vertical leg.
    ''' </summary>
    Public Sub DimRightSide()
        Dim CenterPt As Double()
        Dim WebK, dY, TxtH, LineL As Double
        Dim TxtLine As Entity.Line
        Dim PtA, PtB, PtC As Double()
        Dim mPline As Entity.Pline
        Dim mPoint As Entity.Point
        Dim SideLine As Entity.Line
        Dim TopText, LowText As String
        Dim mText As Entity.Text
        If OutSec.RightLowArcDiameter > 0.001 Then
            Dim TextLine As Block.TextAtLine
            Dim RText As String = MySys.DimTextReplace(OutSec.RightLowArcDiameter / 2)
            TopText = Lookups.Strings.CABrighta3500
            LowText = Lookups.Strings.CABrighta3600 & RText
            TxtH = MySys.SetDWG.HZHeight
            Dim TextLength As Double = Block.TextAtLine.GetTextLength(True, TopText, TxtH)
            CenterPt = BeamData.ForOutLine.GetRightArmLowArcCenter(OutSec).Clone
            CenterPt = Entity.Point.ChangeCoordinates(CenterPt, MySys.ScaleK, MySys.BasePt)
            TxtLine = New Entity.Line
            ' Here Pt2 is built first, TxtH left of and 2 TxtH below the centre. Pt1 lies one text
            ' length further left, so the leader runs from the centre to Pt2 and then to Pt1.
            TxtLine.Pt2(0) = CenterPt(0) - TxtH
            TxtLine.Pt2(1) = CenterPt(1) - 2 * TxtH
            TxtLine.Pt1(0) = TxtLine.Pt2(0) - TextLength
            TxtLine.Pt1(1) = TxtLine.Pt2(1)
            mPline = New Entity.Pline
            mPoint = New Entity.Point
            mPoint.Pt = CenterPt
            mPline.Pts.Add(mPoint)
            mPoint = New Entity.Point
            mPoint.Pt = TxtLine.Pt2
            mPline.Pts.Add(mPoint)
            mPoint = New Entity.Point
            mPoint.Pt = TxtLine.Pt1
            mPline.Pts.Add(mPoint)
            mPline.Layer = Lookups.Strings.CABrighta3700
            List.PLines.Add(mPline)
            TextLine = New Block.TextAtLine(TxtLine, TxtLine.Pt1, TxtH, TopText, LowText)
            TextLine.HanZi = True
            TextLine.AddList(List)
        End If
        If OutLine.OutSec.RightWEBi < 0.001 Then Exit Sub
        SideLine = New Entity.Line
        SideLine.Pt1 = OutLine.RightLowCorner.Clone
        SideLine.Pt2 = OutLine.RightTopCorner.Clone
        SideLine.Pt1(0) = SideLine.Pt1(0) + 2 / MySys.ScaleK
        SideLine.Pt2(0) = SideLine.Pt2(0) + 2 / MySys.ScaleK
        LineL = SideLine.Length
        SideLine = SideLine.Extend(-LineL / 4, -LineL / 4)
        dY = SideLine.Pt2(1) - SideLine.Pt1(1)
        SideLine.Pt1(1) = OutLine.RightLowCorner(1) + 2 * MySys.SetDWG.DimTextH / MySys.ScaleK
        SideLine.Pt2(1) = SideLine.Pt1(1) + dY
        ReDim PtA(2)
        ReDim PtB(2)
        ReDim PtC(2)
        PtA = SideLine.Pt1
        PtB = SideLine.Pt2
        PtC(0) = PtB(0)
        PtC(1) = PtA(1)
        mPline = New Entity.Pline
        mPoint = New Entity.Point
        mPoint.Pt = PtA.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtB.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtC.Clone
        mPline.Pts.Add(mPoint)
        mPoint = New Entity.Point
        mPoint.Pt = PtA.Clone
        mPline.Pts.Add(mPoint)
        mPline = Entity.Pline.ChangeCoordinates(mPline, MySys.ScaleK, MySys.BasePt)
        mPline.Layer = Lookups.Strings.CABrighta3800
        List.PLines.Add(mPline)
        mText = New Entity.Text
        mText.InsertPt(0) = (PtA(0) + PtC(0)) / 2
        mText.InsertPt(1) = PtA(1) - (MySys.SetDWG.DimTextH / 2 + 0.5) / MySys.ScaleK
        mText.InsertPt = Entity.Point.ChangeCoordinates(mText.InsertPt, MySys.ScaleK, MySys.BasePt)
        mText.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        mText.TextString = Lookups.Strings.CABrighta3900
        List.Texts.Add(mText)
        mText = New Entity.Text
        ' The ratio is 1/RightWEBi rounded to 2 places, reached only when RightWEBi is at least
        ' 0.001.
        WebK = 1 / OutLine.OutSec.RightWEBi
        WebK = CDbl(FormatNumber(WebK, 2))
        mText.TextString = CStr(WebK)
        mText.InsertPt(0) = PtB(0) + (MySys.SetDWG.DimTextH / 2 + 0.5) / MySys.ScaleK
        mText.InsertPt(1) = (PtA(1) + PtB(1)) / 2
        mText.InsertPt = Entity.Point.ChangeCoordinates(mText.InsertPt, MySys.ScaleK, MySys.BasePt)
        mText.Angle = 2 * Math.Atan(1)
        mText.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(mText)
    End Sub

    ''' <summary>
    ''' True when SectionX lies within any diaphragm's half thickness plus tDx of its X0, with a
    ''' 0.0001 tolerance; the first hit ends the loop. Example: X0 5000, Thickness 20, tDx 30 give a
    ''' band of 40, so SectionX from 4960 to 5040 counts as at the diaphragm.
    ''' </summary>
    Private Function CheckAtGrid() As Boolean
        '进行判断是否被加劲板穿越或者就是加劲肋的大小变化位置
        Dim ReturnData As Boolean
        ReturnData = False
        For Mi As Integer = 0 To mDatas.Grids.Count - 1
            If Math.Abs(SectionX - mDatas.Grids(Mi).X0) - 0.0001 <= _
                mDatas.Grids(Mi).Thickness / 2 + mDatas.Grids(Mi).tDx Then
                ReturnData = True
                Exit For
            End If
        Next
        Return ReturnData
    End Function

    ''' <summary>
    ''' Signature shared by LeftDiameter and RightDiameter, which lets DimRadius and DimChamfer run
    ''' the same code for either half.
    ''' </summary>
    Private Delegate Function SideDiameter(ByVal Xi As Double) As Boolean

End Class
