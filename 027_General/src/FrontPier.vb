Imports Entity
Imports BeamData
Imports SystemData


Public Class FrontPier
    ''' <summary>
    ''' Shared drawing configuration; its ScaleK sets the hatch pattern scale, and it is handed to
    ''' every dimension and dimension group built here.
    ''' </summary>
    Private M_Config As SystemData.Datas
    Private _layerName As String
    Friend _leftPads As List(Of DataIO.PadData)
    Friend _rightPads As List(Of DataIO.PadData)
    ''' <summary>
    ''' Pad list that feeds the top dimension chain in GetTopDimensions; the pads actually drawn
    ''' come from Site.Pad instead.
    ''' </summary>
    Friend _dimPads As List(Of DataIO.PadData)
    Private _topBeam As DataIO.TopBeamSolid
    Private _pierSolid As DataIO.PierSolid
    Friend _topSideBlock As DataIO.DataSideBlock
    Friend _bottomSideBlock As DataIO.DataSideBlock
    ''' <summary>
    ''' Pier data that most methods read: gaps, top heights, pad layout, pile cap solid and sizes.
    ''' Drawing assumes it, _topBeam and _pierSolid are already set.
    ''' </summary>
    Friend _site As PierAltitude
    Friend _pierXs() As Double
    Friend _supportXs() As Double
    ''' <summary>
    ''' Entity collection that receives every line, polyline, hatch, dimension and title this class
    ''' produces.
    ''' </summary>
    Private WXYList As Entity.List
    ''' <summary>
    ''' Takes references to the solids, pad lists and side blocks from Site once, as PlanePier does;
    ''' no geometry is computed until Drawing runs.
    ''' </summary>
    Public Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude, ByVal List As Entity.List)
        M_Config = MySys
        _site = Site
        WXYList = List
        _topBeam = Site.TopBeamSolid
        _pierSolid = Site.PierSolid
        _leftPads = Site.Pad.PadDataA
        _rightPads = Site.Pad.PadDataB
        _dimPads = Site.Pad.Pads
        _topSideBlock = Site.LeftTopSide
        _bottomSideBlock = Site.RightTopSide
    End Sub
#Region "屬性"

    ''' <summary>
    ''' Drawing scale used to map local geometry onto the sheet; it is separate from
    ''' M_Config.ScaleK, which only scales hatch patterns and dimension spacing.
    ''' </summary>
    Private _ScaleK As Double
    Public Property ScaleK() As Double
        Get
            Return Me._ScaleK
        End Get
        Set(ByVal value As Double)
            Me._ScaleK = value
        End Set
    End Property
    Private _PierLayer As String
    Public Property PierLayer() As String
        Get
            Return Me._PierLayer
        End Get
        Set(ByVal value As String)
            Me._PierLayer = value
        End Set
    End Property
    Private _PadLayer As String
    Public Property PadLayer() As String
        Get
            Return Me._PadLayer
        End Get
        Set(ByVal value As String)
            Me._PadLayer = value
        End Set
    End Property
    ''' <summary>
    ''' Text offset for the inner dimension rows: the top pad chain, the three pile cap width
    ''' dimensions and the layer height dimension.
    ''' </summary>
    Private _DimOffset0 As Double
    Public Property DimOffset0() As Double
        Get
            Return Me._DimOffset0
        End Get
        Set(ByVal value As Double)
            Me._DimOffset0 = value
        End Set
    End Property
    ''' <summary>
    ''' Text offset for the outer rows: the overall top width, the pier chain, the pile chain (on
    ''' the opposite side, positive) and the vertical dimensions.
    ''' </summary>
    Private _DimOffset1 As Double
    Public Property DimOffset1() As Double
        Get
            Return Me._DimOffset1
        End Get
        Set(ByVal value As Double)
            Me._DimOffset1 = value
        End Set
    End Property
    '墩柱起始
    Private _LastMinY As Double
    Public Property LastMinY() As Double
        Get
            Return Me._LastMinY
        End Get
        Set(ByVal value As Double)
            Me._LastMinY = value
        End Set
    End Property
    '#墩#
    Private _RealPierHeight As Double
    ''' <summary>
    ''' Only tested against zero in GetDimV, where zero swaps in replacement text for one vertical
    ''' dimension.
    ''' </summary>
    Public Property RealPierHeight() As Double
        Get
            Return Me._RealPierHeight
        End Get
        Set(ByVal value As Double)
            Me._RealPierHeight = value
        End Set
    End Property
    Private _DwgPierHeight As Double
    ''' <summary>
    ''' Only its absolute value is used, so the sign of the stored height does not change where
    ''' anything is drawn.
    ''' </summary>
    Public Property DwgPierHeight() As Double
        Get
            Return Me._DwgPierHeight
        End Get
        Set(ByVal value As Double)
            Me._DwgPierHeight = value
        End Set
    End Property
    '#樁#
    Private _RealPileLength As Double
    Public Property RealPileLength() As Double
        Get
            Return Me._RealPileLength
        End Get
        Set(ByVal value As Double)
            Me._RealPileLength = value
        End Set
    End Property
    Private _DwgPileLength As Double
    Public Property DwgPileLength() As Double
        Get
            Return Me._DwgPileLength
        End Get
        Set(ByVal value As Double)
            Me._DwgPileLength = value
        End Set
    End Property
    '側面
    Private _MaxSideX As Double
    Public Property MaxSideX() As Double
        Get
            Return Me._MaxSideX
        End Get
        Set(ByVal value As Double)
            Me._MaxSideX = value
        End Set
    End Property
    Private _MinSideX As Double
    Public Property MinSideX() As Double
        Get
            Return Me._MinSideX
        End Get
        Set(ByVal value As Double)
            Me._MinSideX = value
        End Set
    End Property
#End Region
#Region "公開繪製"
    ''' <summary>
    ''' 正視圖繪製
    ''' </summary>
    ''' <param name="MovePt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Drawing(ByVal BasePt() As Double, ByVal MovePt() As Double)
        ' Draws the title first so it sits above the top of the pier; everything else follows in
        ' the order pier, pads, pile cap, piles, dimensions.
        Me.GetTitle(MovePt, Me.ScaleK, Me.WXYList)
        '頂帽梁
        Dim tDims As List(Of DimAligned)
        '墩柱
        Dim tPLineList As List(Of Pline) = Nothing
        Dim tLines As List(Of Line) = Nothing
        ' Fills both lists with fresh objects: top beam outlines first (if any), then the pier
        ' outlines, trimmed by the beam's bottom edge.
        Me.GetPierFrontLines(_site, DwgPierHeight, tPLineList, tLines)
        ' The side block polyline is forced onto the TopPier layer and joins the pier polylines.
        ' Drawing them with an empty layer name leaves that layer alone, while the plain lines go
        ' onto PierLayer.
        Dim tTopPLine As Pline = Me.GetTopSidePline
        If tTopPLine IsNot Nothing Then
            tTopPLine.Layer = ConstCadField.TopPier
            tPLineList.Add(tTopPLine)
        End If
        ChangeCoord.GetPlines(tPLineList, BasePt, MovePt, 0, Me.ScaleK, "", Nothing, Me.WXYList, False)
        ChangeCoord.Getlines(tLines, BasePt, MovePt, 0, Me.ScaleK, Me.PierLayer, Nothing, Me.WXYList, False)
        tLines = Me.GetPierCenterLine(_site, DwgPierHeight)
        ChangeCoord.Getlines(tLines, BasePt, MovePt, 0, Me.ScaleK, "", Nothing, Me.WXYList, False)
        ' Replaces tLines and tPLineList with new lists of pad and support outlines and the
        ' support diagonals, so the center lines from the previous step must be drawn before this
        ' call.
        Me.GetPadPLine(_site, tLines, tPLineList)
        ChangeCoord.GetPlines(tPLineList, BasePt, MovePt, 0, Me.ScaleK, ConstCadField.Pad, Nothing, Me.WXYList, False)
        ChangeCoord.Getlines(tLines, BasePt, MovePt, 0, Me.ScaleK, ConstCadField.PadCenterLine, Nothing, Me.WXYList, False)
        '樁帽
        Dim tMovePt(2) As Double
        ' Pile cap geometry is local to the bottom centre of the pier, so the insertion point
        ' moves right by BaseEx and down by the pier height, both scaled. Example: MovePt (100,
        ' 200), BaseEx 0.5, DwgPierHeight -8, ScaleK 10 gives (105, 120).
        tMovePt(0) = MovePt(0) + Me._site.BaseEx * Me.ScaleK
        tMovePt(1) = MovePt(1) - Math.Abs(Me.DwgPierHeight) * Me.ScaleK
        tPLineList = Me._site.BaseSolid.Front.GeBasePlines
        ChangeCoord.GetPlines(tPLineList, BasePt, tMovePt, 0, Me.ScaleK, PierLayer, Nothing, Me.WXYList, False)
        ' Break polylines at the top of the piles; their length depends on DwgPileLength and the
        ' layer height below the cap.
        tPLineList = Me._site.BaseSolid.Front.GetTopBreakPLine(Me.DwgPileLength, True, Me._site.BaseSize.LayerHeight)
        ChangeCoord.GetPlines(tPLineList, BasePt, tMovePt, 0, Me.ScaleK, "", Nothing, Me.WXYList, False)
        Dim tPLine As Pline = Me._site.BaseSolid.Front.GeLayerPline
        If tPLine IsNot Nothing Then
            tPLineList = New List(Of Pline)
            tPLineList.Add(tPLine)
            ChangeCoord.GetPlines(tPLineList, BasePt, tMovePt, 0, Me.ScaleK, Me.PierLayer, Nothing, Me.WXYList, False)
        End If
        ' The steel hatch is added only when the layer under the cap is thicker than 0.01. It
        ' takes its boundary from whatever tPLineList holds at this point.
        If Me._site.BaseSize.LayerHeight > 0.01 Then
            Dim tHatch As New Hatch
            tHatch.OutPline = New List(Of Pline)
            tHatch.OutPline = tPLineList
            tHatch.PatternName = ConstCadField.HatchSteel
            ' Example: an M_Config.ScaleK of 100 gives a pattern scale of 0.5.
            tHatch.PatternScale = Me.M_Config.ScaleK / 200.0#
            tHatch.PatternAngle = 0
            Me.WXYList.Hatchs.Add(tHatch)
        End If

        ' Pile center lines use the same shifted insertion point as the cap, because
        ' GetPileCenterLine measures from the pier bottom.
        tLines = Me.GetPileCenterLine(_site, DwgPileLength)
        ChangeCoord.Getlines(tLines, BasePt, tMovePt, 0, Me.ScaleK, ConstCadField.Pile, Nothing, Me.WXYList, True)

        '頂帽梁
        tDims = Me.GetDimV()
        ChangeCoord.GetDims(tDims, BasePt, MovePt, 0, Me.ScaleK, ConstRCPierFrontView.TopBeam, Nothing, Me.WXYList, Me.M_Config, False)
        '墩柱
        tDims = Me.GetTopDimensions
        ChangeCoord.GetDims(tDims, BasePt, MovePt, 0, Me.ScaleK, ConstRCPierFrontView.Pier, Nothing, Me.WXYList, Me.M_Config, False)
        '樁
        tDims = Me.GetBottomDimensions
        ChangeCoord.GetDims(tDims, BasePt, MovePt, 0, Me.ScaleK, ConstField.Dim, Nothing, Me.WXYList, Me.M_Config, False)
    End Sub
    ''' <summary>
    ''' Places the section title above the highest point of the pier top outline, using the third
    ''' component of the bounding box maximum as that height.
    ''' </summary>
    Private Sub GetTitle(ByVal MovePt() As Double, ByVal ScaleK As Double, ByVal WXYList As Entity.List)
        Dim tBoundingMinPt() As Double = Nothing
        Dim tBoundingMaxPt() As Double = Nothing
        Me.GetTopBoundingBox(tBoundingMinPt, tBoundingMaxPt)

        Dim tTitlePt(2) As Double
        tTitlePt(0) = MovePt(0)
        ' Example: MovePt(1) = 200, top height 1.5, ScaleK 50 gives 200 + 75 + 20 = 295, so the
        ' fixed 20 is a gap in sheet units that does not scale.
        tTitlePt(1) = MovePt(1) + tBoundingMaxPt(2) * ScaleK + 20
        Dim tTitle As Block.SectionTitle
        Dim Title As String = "橋墩正視圖"
        tTitle = New Block.SectionTitle(tTitlePt, Title, 4, 2, 1000.0# / ScaleK, 0.6)
        tTitle.AddList(WXYList)
    End Sub
#End Region


#Region "公開取得墩柱"
    '墩柱
    Public Overridable Sub GetPierFrontLines(ByVal Site As PierAltitude, ByVal DwgPierHeight As Double, ByRef PLs As List(Of Pline), ByRef Lis As List(Of Line))
        ' Both ByRef lists are always replaced, so whatever the caller passed in is discarded.
        Lis = New List(Of Line)
        PLs = New List(Of Pline)
        Dim tI As Integer
        '取Topbeam底部輪廓線
        Dim tTopDataPier As DataIO.PierSolid = Site.PierSolid
        Dim tLines As List(Of Line)
        Dim tPLines As List(Of Pline)
        Dim tSolid As DataIO.TopBeamSolid = Site.TopBeamSolid
        tTopDataPier.LeftHalfGap = Site.LeftHalfGap
        tTopDataPier.RightHalfGap = Site.RightHalfGap
        tTopDataPier.TopCenterY = Site.PierTopCenterY
        tTopDataPier.TopLeftY = Site.PierTopLeftY
        tTopDataPier.TopRightY = Site.PierTopRightY
        Dim tFirstBottomLI As Line = Nothing
        ' Only when the top beam has at least one section and a solid: the beam takes the site's
        ' gaps and top heights and draws its own outline.
        If tSolid.Size.SecCount > 0 And tSolid.Solid IsNot Nothing Then
            tSolid.LeftHalfGap = Site.LeftHalfGap
            tSolid.RightHalfGap = Site.RightHalfGap
            tSolid.TopCenterY = Site.PierTopCenterY
            tSolid.TopLeftY = Site.PierTopLeftY
            tSolid.TopRightY = Site.PierTopRightY

            tSolid.GeFrontLines(Lis, PLs)
            ' The last top beam line, taken as the beam's bottom edge, is copied and later used to
            ' cut the pier outline.
            If Lis IsNot Nothing AndAlso Lis.Count > 0 Then tFirstBottomLI = Lis(Lis.Count - 1).Copy
            '把頂部寬度清空,避免重複計算
            tTopDataPier.TopCenterY = 0
            tTopDataPier.TopLeftY = 0
            tTopDataPier.TopRightY = 0
        End If
        tLines = New List(Of Line)
        tPLines = New List(Of Pline)
        tTopDataPier.GeFrontLines(DwgPierHeight, tLines, tPLines)
        If tFirstBottomLI IsNot Nothing Then '把第1個TopBeam的底部輪廓向墩柱內延長打斷
            TrimFrontEntities(tLines, tPLines, tFirstBottomLI)
        End If
        ' Pier entities are appended after the top beam entities, so the combined lists keep beam
        ' first, pier second.
        For tI = 0 To tLines.Count - 1
            Lis.Add(tLines(tI))
        Next
        For tI = 0 To tPLines.Count - 1
            PLs.Add(tPLines(tI))
        Next
    End Sub
    ''' <summary>
    ''' Cuts every pier line and polyline against TrimLine with TrimLeft, keeps only the non-Nothing
    ''' results, and hands both lists back as new List objects.
    ''' </summary>
    Friend Shared Sub TrimFrontEntities(ByRef Lis As List(Of Line), ByRef PLs As List(Of Pline), ByVal TrimLine As Line)
        ' Lengthens the cutting line by 10 at each end so it still crosses pier edges that reach
        ' beyond the beam's bottom edge; being ByVal, the caller's line is untouched.
        TrimLine = TrimLine.Extend(10, 10)
        Dim tKLines As New List(Of Line)
        Dim tLI As Line
        Dim tI As Integer
        Dim tPLs As New List(Of Pline)
        Dim tPL As Pline
        For tI = 0 To Lis.Count - 1
            tLI = Entity.GetTrim.TrimLeft(Lis(tI), TrimLine)
            If tLI IsNot Nothing Then tKLines.Add(tLI)
        Next
        For tI = 0 To PLs.Count - 1
            tPL = Entity.GetTrim.TrimLeft(PLs(tI), TrimLine)
            If tPL IsNot Nothing Then tPLs.Add(tPL)
        Next
        ' Items that TrimLeft returns as Nothing are left out, so the returned lists can be
        ' shorter than the ones passed in.
        Lis = Nothing
        PLs = Nothing
        Lis = tKLines
        PLs = tPLs
    End Sub
    '墩中心線
    Public Function GetPierCenterLine(ByVal Site As PierAltitude, ByVal DwgPierHeight As Double) As List(Of Line)
        ' Builds vertical reference lines in pier-local coordinates, where y = 0 is the pier top
        ' centre and the pier bottom is at -|DwgPierHeight|.
        Dim tPierEx As Double
        Dim tLI As Line
        Dim tLines As New List(Of Line)
        tPierEx = Site.PierEx
        ' A second center line is drawn only when the pier body is offset; the line at x = 0 is
        ' always drawn.
        If tPierEx <> 0 Then '加入墩身偏移量中心線
            tLI = New Line
            tLI.Pt1(0) = tPierEx
            tLI.Pt1(1) = 0.2
            tLI.Pt2(0) = tPierEx
            tLI.Pt2(1) = -Math.Abs(DwgPierHeight) - 0.3
            tLI.Layer = ConstCadField.PierCenterLine
            tLines.Add(tLI)
        End If
        ' Runs from 0.2 above the top to 0.3 below the bottom. Example: DwgPierHeight -8 gives y
        ' from 0.2 to -8.3.
        tLI = New Line
        tLI.Pt1(0) = 0
        tLI.Pt1(1) = 0.2
        tLI.Pt2(0) = 0
        tLI.Pt2(1) = -Math.Abs(DwgPierHeight) - 0.3
        tLI.Layer = ConstCadField.PilePierDistanceLine
        tLines.Add(tLI)


        ' Row tops are measured against the centre top height, so each side's row line is lifted
        ' by that side's height difference.
        Dim tOffset As Double = Site.PierTopCenterY
        Dim tXiArr() As Double = Site.Pad.GetPadRowXi
        Dim tI As Integer
        If tXiArr Is Nothing Then Return tLines
        For tI = 0 To tXiArr.GetUpperBound(0)
            ' Rows left of centre use the left top height and rows right of centre use the right
            ' one. An x between -0.001 and 0.01 gets no row line. Example: PierTopLeftY 10.2,
            ' PierTopCenterY 10.0 gives a line from 0.7 down to 0.0.
            If tXiArr(tI) < -0.001 Then
                tLI = New Line
                tLI.Pt1(0) = tXiArr(tI)
                tLI.Pt1(1) = Site.PierTopLeftY - tOffset + 0.5
                tLI.Pt2(0) = tXiArr(tI)
                tLI.Pt2(1) = Site.PierTopLeftY - tOffset - 0.2
                tLI.Layer = ConstCadField.RowCenterLine
                tLines.Add(tLI)
            ElseIf tXiArr(tI) > 0.01 Then
                tLI = New Line
                tLI.Pt1(0) = tXiArr(tI)
                tLI.Pt1(1) = Site.PierTopRightY - tOffset + 0.5
                tLI.Pt2(0) = tXiArr(tI)
                tLI.Pt2(1) = Site.PierTopRightY - tOffset - 0.2
                tLI.Layer = ConstCadField.RowCenterLine
                tLines.Add(tLI)
            End If
        Next
        Return tLines
    End Function
    '坡墊
    Public Overridable Sub GetPadPLine(ByVal Site As PierAltitude, ByRef Lis As List(Of Line), ByRef PLs As List(Of Pline))
        ' Returns a closed-looking four-point outline per pad and per support, plus two diagonal
        ' lines per support; empty lists when the pad list is Nothing.
        PLs = New List(Of Pline)
        Lis = New List(Of Line)
        Dim tPad As DataIO.Pad = Site.Pad

        Dim tI As Integer
        Dim tLI As Line
        Dim tPL As Pline
        Dim tPt As Point
        Dim tOffset As Double = Site.PierTopCenterY
        Dim tListPadData As List(Of DataIO.PadData) = tPad.Pads
        Dim tWidth2 As Double
        Dim tHeight As Double
        If tListPadData Is Nothing Then Exit Sub
        For tI = 0 To tListPadData.Count - 1
            tPL = New Pline
            tPt = New Point
            ' Pad rectangle, centred on Xi with width WidthX and spanning PadBottomY to PadTopY,
            ' lowered by the centre top height to match the pier-local frame.
            tPt.Pt(0) = tListPadData(tI).Xi - tListPadData(tI).WidthX / 2
            tPt.Pt(1) = tListPadData(tI).PadBottomY - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi - tListPadData(tI).WidthX / 2
            tPt.Pt(1) = tListPadData(tI).PadTopY - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi + tListPadData(tI).WidthX / 2
            tPt.Pt(1) = tListPadData(tI).PadTopY - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi + tListPadData(tI).WidthX / 2
            tPt.Pt(1) = tListPadData(tI).PadBottomY - tOffset
            tPL.Pts.Add(tPt)
            PLs.Add(tPL)
            '墊鐵
            tWidth2 = tListPadData(tI).SupportData.WidthX
            tPL = New Pline
            tPt = New Point
            tHeight = tListPadData(tI).SupportData.HeightY / 1000.0#
            tPt.Pt(0) = tListPadData(tI).Xi - tWidth2 / 2 / 1000
            tPt.Pt(1) = tListPadData(tI).PadTopY - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi - tWidth2 / 2 / 1000
            tPt.Pt(1) = tListPadData(tI).PadTopY + tHeight - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi + tWidth2 / 2 / 1000
            tPt.Pt(1) = tListPadData(tI).PadTopY + tHeight - tOffset
            tPL.Pts.Add(tPt)
            tPt = New Point
            tPt.Pt(0) = tListPadData(tI).Xi + tWidth2 / 2 / 1000
            tPt.Pt(1) = tListPadData(tI).PadTopY - tOffset
            tPL.Pts.Add(tPt)
            PLs.Add(tPL)
            ' Diagonals from corner 0 to 2 and from 1 to 3 cross the support as an X. They are
            ' cloned, so they do not share coordinate arrays with the polyline.
            tLI = New Line
            tLI.Pt1 = CType(tPL.Pts(0).Pt.Clone, Double())
            tLI.Pt2 = CType(tPL.Pts(2).Pt.Clone, Double())
            Lis.Add(tLI)
            tLI = New Line
            tLI.Pt1 = CType(tPL.Pts(1).Pt.Clone, Double())
            tLI.Pt2 = CType(tPL.Pts(3).Pt.Clone, Double())
            Lis.Add(tLI)
        Next
    End Sub
    '頂部側邊線()
    Public Overridable Function GetTopSidePline() As Pline
        ' Returns Nothing when there is no top side block or its height is 0.01 or less; the
        ' caller then adds nothing.
        Dim tPL As Pline = Nothing
        Dim tPt As Point
        Dim tY As Double
        Dim tZeroY As Double
        Dim tX As Double = 0
        Dim tMidX As Double
        Dim tHeight As Double = Me._site.Pad.TopDH
        If Me._topSideBlock IsNot Nothing AndAlso Me._topSideBlock.Height > 0.01 Then
            Dim tData As DataIO.DataSideBlock = Me._topSideBlock

            ' A nonzero pad top difference makes a six-point stepped outline with the step at one
            ' gap edge; otherwise a plain four-point box of LengthX by Height sits on y = 0.
            If Math.Abs(tHeight) > 0.01 Then
                ' Reached only for a negative difference, since its size already exceeds 0.01. The
                ' left part stays at 0 and the right part is raised by -TopDH, stepping at
                ' -LeftHalfGap.
                If tHeight < 0.01 Then
                    tY = 0
                    tZeroY = -tHeight
                    tMidX = -Me._site.LeftHalfGap
                Else
                    tY = -tHeight
                    tZeroY = 0
                    tMidX = Me._site.LeftHalfGap
                End If
                ' Example: TopDH -0.3, LeftHalfGap 0.5, LengthX 2, Height 0.4 gives (-1,0)
                ' (-1,0.4) (-0.5,0.4) (-0.5,0.7) (1,0.7) (1,0.3). A positive 0.3 instead lowers
                ' the left part to -0.3 and steps at +0.5.
                tPL = New Pline
                tPt = New Point
                tPt.Pt(0) = tX - tData.LengthX / 2
                tPt.Pt(1) = tY
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX - tData.LengthX / 2
                tPt.Pt(1) = tY + tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tMidX
                tPt.Pt(1) = tY + tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tMidX
                tPt.Pt(1) = tZeroY + tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX + tData.LengthX / 2
                tPt.Pt(1) = tZeroY + tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX + tData.LengthX / 2
                tPt.Pt(1) = tZeroY
                tPL.Pts.Add(tPt)
            Else
                tPL = New Pline
                tPt = New Point
                tPt.Pt(0) = tX - tData.LengthX / 2
                tPt.Pt(1) = 0
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX - tData.LengthX / 2
                tPt.Pt(1) = tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX + tData.LengthX / 2
                tPt.Pt(1) = tData.Height
                tPL.Pts.Add(tPt)
                tPt = New Point
                tPt.Pt(0) = tX + tData.LengthX / 2
                tPt.Pt(1) = 0
                tPL.Pts.Add(tPt)
            End If
            tData = Nothing
        End If
        Return tPL
    End Function
    '墩樁中心線
    Public Shared Function GetPileCenterLine(ByVal Site As PierAltitude, ByVal DwgPileLength As Double) As List(Of Line)
        ' Shared and driven only by Site; returns an empty list when the pile cap has no pile
        ' positions.
        Dim tI As Integer
        Dim tLI As Line
        Dim tPilePtX() As Double
        Dim Lines As List(Of Line)
        '墩樁中心線
        Lines = New List(Of Line)
        tPilePtX = Site.BaseSolid.Front.PileCenterX
        If tPilePtX Is Nothing Then Return Lines
        For tI = 0 To tPilePtX.GetUpperBound(0)
            tLI = New Line
            tLI.Pt1(0) = tPilePtX(tI)
            ' Coordinates are measured from the pier bottom. Each line starts 0.2 above the pile
            ' embedment and ends 0.2 below the pile tip. Example: BaseHeight 2, PileIn 0.1,
            ' DwgPileLength 30 gives y from -1.7 to -32.2.
            tLI.Pt1(1) = -Site.BaseSolid.Size.BaseHeight + Site.BaseSolid.Size.PileIn + 0.2
            tLI.Pt2(0) = tPilePtX(tI)
            tLI.Pt2(1) = -Site.BaseSolid.Size.BaseHeight - DwgPileLength - 0.2
            Lines.Add(tLI)
        Next
        Return Lines
    End Function

#End Region

#Region "公開取得標註"
    '墩值
    Friend Overridable Function GetTopDimensions() As List(Of DimAligned)
        ' Builds one overall width dimension at the top, plus a chain of pad positions between the
        ' same two ends on an inner row.
        Dim tDimAl As DimAligned
        Dim tDims As New List(Of DimAligned)
        Dim tLine As Line = Nothing
        Dim tDimsGroup As DimAlignedGroup
        Dim tMinPt(2) As Double
        Dim tMaxPt(2) As Double
        Dim tI As Integer
        Dim tPierLayer As String
        '取最大最小值,標註整體總寬
        tPierLayer = Me.PierLayer
        ' With a top beam the extents come from the beam's top outline, otherwise from the pier's
        ' top outline. The third component of the maximum is used as the height of the dimension
        ' line.
        If Me._topBeam.Solid IsNot Nothing Then   '有頂帽梁時
            Me._topBeam.GetTopPline(Nothing, Nothing, tMinPt, tMaxPt)
        Else '沒有頂帽梁時
            Me.GetTopBoundingBox(tMinPt, tMaxPt)
        End If
        tLine = New Line
        tLine.Pt1(0) = tMinPt(0)
        tLine.Pt1(1) = tMaxPt(2)
        tLine.Pt2(0) = tMaxPt(0)
        tLine.Pt2(1) = tMaxPt(2)
        ' The overall dimension takes a copy, so it does not share the Line object that is later
        ' handed to the group.
        tDimAl = New DimAligned(Me.M_Config)
        tDimAl.BaseLine = tLine.Copy
        tDimAl.TextDistance = -Me.DimOffset1
        tDims.Add(tDimAl)

        Dim tDimsXi() As Double

        ' Chain stations come from PlanePier.GetTopDimXi between the two extents, using _dimPads.
        ' The group's AllDim may be Nothing, in which case only the overall dimension is returned.
        tDimsXi = PlanePier.GetTopDimXi(tMinPt(0), tMaxPt(0), Me._dimPads)
        tDimsGroup = New DimAlignedGroup(Me.M_Config, tDimsXi)
        tDimsGroup.BaseLine = tLine
        tDimsGroup.TextDistance = -Me.DimOffset0
        tDimsGroup.SpaceScaled = True
        tDimsGroup.BaseLineChanged = True
        tDimsGroup.SpaceScaleK = Me.M_Config.ScaleK
        tDimsGroup.GetDim()
        If tDimsGroup.AllDim Is Nothing = False Then
            For tI = 0 To tDimsGroup.AllDim.Length - 1
                tDims.Add(tDimsGroup.AllDim(tI))
            Next
        End If
        Return tDims
    End Function
    '側面下側的墩樁
    Friend Overridable Function GetBottomDimensions() As List(Of DimAligned)
        ' Dimensions along the pile cap, in the pier-local frame: three widths at the cap bottom,
        ' a pier chain at the cap top, and a pile chain at the bottom of the layer.
        Dim tDims As New List(Of DimAligned)
        Dim tDimsXi() As Double
        Dim tDimsGroup As DimAlignedGroup
        Dim tLine As Line
        Dim tY As Double
        Dim tDimAl As DimAligned
        Dim tLeft As Double
        Dim tRight As Double
        Dim tI As Integer
        Dim tColumnIn As Double
        tColumnIn = Me._site.BaseEx
        ' The cap is centred on BaseEx. Example: BaseEx 0.5, BottomLengthX 6 gives a left end of
        ' -2.5 and a right end of 3.5; with DwgPierHeight -8 and BaseHeight 2, tY is -10.
        tLeft = tColumnIn - Me._site.BaseSolid.Size.BottomLengthX / 2
        tRight = tColumnIn + Me._site.BaseSolid.Size.BottomLengthX / 2
        tY = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight)

        tDimAl = New DimAligned(Me.M_Config)
        tDimAl.BaseLine = New Line
        tDimAl.BaseLine.Pt1(0) = tLeft
        tDimAl.BaseLine.Pt1(1) = tY
        tDimAl.BaseLine.Pt2(0) = tRight
        tDimAl.BaseLine.Pt2(1) = tY
        tDimAl.TextDistance = -Me.DimOffset0

        tDims.Add(tDimAl)

        ' The extra widths outside the cap, LayerToSide on the left and then on the right, share
        ' the cap-bottom line and the inner offset.
        tDimAl = New DimAligned(Me.M_Config)
        tDimAl.BaseLine = New Line
        tDimAl.BaseLine.Pt1(0) = tLeft - Me._site.BaseSolid.Size.LayerToSide
        tDimAl.BaseLine.Pt1(1) = tY
        tDimAl.BaseLine.Pt2(0) = tLeft
        tDimAl.BaseLine.Pt2(1) = tY
        tDimAl.TextDistance = -Me.DimOffset0
        tDims.Add(tDimAl)

        tDimAl = New DimAligned(Me.M_Config)
        tDimAl.BaseLine = New Line
        tDimAl.BaseLine.Pt1(0) = tRight
        tDimAl.BaseLine.Pt1(1) = tY
        tDimAl.BaseLine.Pt2(0) = tRight + Me._site.BaseSolid.Size.LayerToSide
        tDimAl.BaseLine.Pt2(1) = tY
        tDimAl.TextDistance = -Me.DimOffset0
        tDims.Add(tDimAl)

        ' Pier foot extents sampled just above the pier bottom supply the chain stations across
        ' the cap top.
        Dim tMinPt As List(Of Point) = Nothing
        Dim tMaxPt As List(Of Point) = Nothing
        Me.GetBottomBoundingBox(tMinPt, tMaxPt)
        tDimsXi = BasePlanePier.GetDimPierXi(tLeft, tRight, tMinPt, tMaxPt)
        tDimsGroup = New DimAlignedGroup(Me.M_Config, tDimsXi)
        tLine = New Line
        tLine.Pt1(0) = tLeft
        tLine.Pt1(1) = tY + Me._site.BaseSolid.Size.BaseHeight
        tLine.Pt2(0) = tRight
        tLine.Pt2(1) = tY + Me._site.BaseSolid.Size.BaseHeight
        tDimsGroup.TextDistance = -Me.DimOffset1
        tDimsGroup.BaseLine = tLine
        tDimsGroup.SpaceScaled = True
        tDimsGroup.BaseLineChanged = True
        tDimsGroup.SpaceScaleK = Me.M_Config.ScaleK
        tDimsGroup.GetDim()
        If tDimsGroup.AllDim Is Nothing = False Then
            For tI = 0 To tDimsGroup.AllDim.Length - 1
                tDims.Add(tDimsGroup.AllDim(tI))
            Next
        End If
        ' The pile chain sits LayerHeight below the cap bottom, with a positive offset that puts
        ' its text on the opposite side from the other rows.
        tDimsXi = BasePlanePier.GetDimPileXi(Me._site.BaseSolid.Size, tLeft, tRight)
        tDimsGroup = New DimAlignedGroup(Me.M_Config, tDimsXi)
        tLine = New Line
        tLine.Pt1(0) = tLeft
        tLine.Pt1(1) = tY - Me._site.BaseSolid.Size.LayerHeight
        tLine.Pt2(0) = tRight
        tLine.Pt2(1) = tY - Me._site.BaseSolid.Size.LayerHeight
        tDimsGroup.TextDistance = Me.DimOffset1
        tDimsGroup.BaseLine = tLine
        tDimsGroup.SpaceScaled = True
        tDimsGroup.BaseLineChanged = True
        tDimsGroup.SpaceScaleK = Me.M_Config.ScaleK
        tDimsGroup.GetDim()
        If tDimsGroup.AllDim Is Nothing = False Then
            For tI = 0 To tDimsGroup.AllDim.Length - 1
                tDims.Add(tDimsGroup.AllDim(tI))
            Next
        End If
        Return tDims
    End Function
    ''' <summary>
    ''' Fills MinPt and MaxPt from the pier's top outline. GetTitle and GetTopDimensions (when there
    ''' is no top beam) read them, with the third component used as the height.
    ''' </summary>
    Overridable Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Me._site.PierSolid.GetPierTopPline(Nothing, Nothing, MinPt, MaxPt)
    End Sub
    '取得墩樁的包圍區
    Overridable Sub GetBottomBoundingBox(ByRef MinPts As List(Of Point), ByRef MaxPts As List(Of Point))
        ' Takes the y of the last left-side corner of the pier front, adds 1, and forces the
        ' result negative. Example: corner y -8 gives -7; corner y 8 gives -9.
        Dim tPierBottomY As Double = Me._pierSolid.Front.LeftData.Corner(Me._pierSolid.Front.LeftData.Corner.Count - 1).Pt(1) + 1
        Dim tY As Double = -Math.Abs(tPierBottomY)
        Me._site.PierSolid.GetPierBottomBoundBox(tY, MinPts, MaxPts)
    End Sub
    '頂部
    Public Function GetDimV()
        ' Vertical dimensions stacked at x = MinSideX: top beam depth, pile length, cap height,
        ' the span from pier bottom to beam bottom, and an optional layer height.
        Dim tDims As New List(Of DimAligned)
        Dim tDim As DimAligned
        Dim tBottomY As Double = 0
        If Me._topBeam.Solid IsNot Nothing Then
            ' Beam depth is taken from the last input section's Y0 and forced negative. Without a
            ' top beam tBottomY stays 0, so the span below it reaches the pier top.
            tBottomY = Me._topBeam.Size.InputSec(Me._topBeam.Size.InputSec.Count - 1).Y0
            tBottomY = -Math.Abs(tBottomY)
            tDim = New DimAligned(Me.M_Config)
            tDim.BaseLine = New Line
            tDim.BaseLine.Pt1(0) = Me.MinSideX
            tDim.BaseLine.Pt1(1) = tBottomY
            tDim.BaseLine.Pt2(0) = tDim.BaseLine.Pt1(0)
            tDim.BaseLine.Pt2(1) = 0
            tDim.TextDistance = -Me.DimOffset1
            tDims.Add(tDim)
        End If
        tDim = New DimAligned(Me.M_Config)
        tDim.BaseLine = New Line
        tDim.BaseLine.Pt1(0) = Me.MinSideX
        ' Pile length runs from the cap bottom down by DwgPileLength.
        tDim.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight + Me.DwgPileLength)
        tDim.BaseLine.Pt2(0) = tDim.BaseLine.Pt1(0)
        tDim.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight)
        tDim.TextDistance = -Me.DimOffset1
        ' When RealPileLength is zero, this dimension's text is replaced with
        ' ConstField.AllPileLength.
        If Me.RealPileLength = 0 Then tDim.TextReplace = ConstField.AllPileLength
        tDims.Add(tDim)

        ' Cap height, from the cap bottom up to the pier bottom.
        tDim = New DimAligned(Me.M_Config)
        tDim.BaseLine = New Line
        tDim.BaseLine.Pt1(0) = Me.MinSideX
        tDim.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight)
        tDim.BaseLine.Pt2(0) = tDim.BaseLine.Pt1(0)
        tDim.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight))
        tDim.TextDistance = -Me.DimOffset1
        tDims.Add(tDim)

        ' From the pier bottom up to tBottomY. When RealPierHeight is zero its text is replaced
        ' with ConstField.NoChangeLongString.
        tDim = New DimAligned(Me.M_Config)
        tDim.BaseLine = New Line
        tDim.BaseLine.Pt1(0) = Me.MinSideX
        tDim.BaseLine.Pt1(1) = -Math.Abs(Me.DwgPierHeight)
        tDim.BaseLine.Pt2(0) = tDim.BaseLine.Pt1(0)
        tDim.BaseLine.Pt2(1) = tBottomY
        tDim.TextDistance = -Me.DimOffset1
        If Me.RealPierHeight = 0 Then tDim.TextReplace = ConstField.NoChangeLongString
        tDims.Add(tDim)
        ' The layer dimension below the cap is added only when the layer is thicker than 0.01,
        ' matching the condition used for the hatch.
        If Me._site.BaseSolid.Size.LayerHeight > 0.01 Then
            tDim = New DimAligned(Me.M_Config)
            tDim.BaseLine = New Line
            tDim.BaseLine.Pt1(0) = Me.MinSideX
            tDim.BaseLine.Pt1(1) = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight + Me._site.BaseSolid.Size.LayerHeight)
            tDim.BaseLine.Pt2(0) = tDim.BaseLine.Pt1(0)
            tDim.BaseLine.Pt2(1) = -(Math.Abs(Me.DwgPierHeight) + Me._site.BaseSolid.Size.BaseHeight)
            tDim.TextDistance = -Me.DimOffset0
            tDims.Add(tDim)
        End If
        Return tDims
    End Function
#End Region

End Class
