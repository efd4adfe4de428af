Imports System.Math
Imports Shape
Imports Entity
Imports Block
Imports BeamData
Imports DataIO
Imports SystemData

Public Class PlanePier
    ''' <summary>
    ''' Settings object handed to every DimAligned and DimAlignedGroup built in GetDims; GetDims
    ''' also reads its DimSpace and ScaleK from here.
    ''' </summary>
    Dim m_Data As SystemData.Datas
    Dim m_User As String
    ''' <summary>
    ''' Pads from Site.Pad.PadDataA. GetTopPRectangles and AddPadIndex walk this list and the
    ''' right list separately. Pad rectangles, index lines and dimension stations use _allPads
    ''' instead.
    ''' </summary>
    Friend _leftPads As List(Of DataIO.PadData)
    Friend _rightPads As List(Of DataIO.PadData)
    Friend _allPads As List(Of DataIO.PadData)

    ''' <summary>
    ''' Only GetTopOutlineInLayer reads TopSolid. The main outline path in Drawing goes through
    ''' _site.PierSolid.
    ''' </summary>
    Dim TopSolid As DataIO.TopBeamSolid
    Dim PrSolid As DataIO.PierSolid

    ''' <summary>
    ''' Side blocks drawn by GetTopSideLines. A block that is Nothing, or whose Height is 0.01
    ''' or less, draws nothing.
    ''' </summary>
    Friend _leftTopSide As DataIO.DataSideBlock
    Friend _rightTopSide As DataIO.DataSideBlock

    Friend _site As PierAltitude

    ''' <summary>
    ''' Corners of the top outline's bounding box, filled only by Drawing. GetPadIndex and
    ''' GetSection index into these arrays, so Drawing must run first or they fail on Nothing.
    ''' </summary>
    Friend _topMinPoint() As Double
    Friend _topMaxPoint() As Double
    ''' <summary>
    ''' Shared output list. Every drawing method appends its entities here, either directly or
    ''' through ChangeCoord, instead of returning them.
    ''' </summary>
    Dim ElseEntity As Entity.List

    ''' <summary>
    ''' Drawing scale. ChangeCoord calls multiply model coordinates by it, and GetSection and
    ''' AddPadIndex use it directly. Dimension spacing uses m_Data.ScaleK instead.
    ''' </summary>
    Dim m_PrK As Double

    Dim m_PrLayer As String
    Dim m_PadLayer As String
    Dim m_SupportLayer As String
    ''' <summary>
    ''' When True, GetSymmetryLine returns the y = 0 line. GetPierOutLine then starts its Z
    ''' centre line at 0 and leaves out the X centre line, and GetSection shifts and renames its
    ''' title.
    ''' </summary>
    Dim m_Half As Boolean
    ''' <summary>
    ''' Offsets of dimension text from each base line: the X pair is for dimensions measured
    ''' along X, the Y pair for those along Y. GetDims negates some of them to put a chain on
    ''' the opposite side of the outline.
    ''' </summary>
    Dim m_DimOffsetX0 As Double

    Dim m_DimOffsetX1 As Double
    Dim m_DimOffsetY0 As Double

    Dim m_DimOffsetY1 As Double
    ''' <summary>
    ''' Output of Drawing, read by callers afterwards. It is not used inside this class.
    ''' </summary>
    Dim m_LastMinY As Double

    ''' <summary>
    ''' Takes references to the solids, pad lists and side blocks from Site once. Later methods
    ''' read these fields rather than going back to Site, except where they use _site for pier
    ''' type, offsets and sections.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude, ByVal List As Entity.List)
        m_Data = MySys
        Me._site = Site
        ElseEntity = List


        TopSolid = Site.TopBeamSolid
        PrSolid = Site.PierSolid
        _leftPads = Site.Pad.PadDataA
        _rightPads = Site.Pad.PadDataB
        _allPads = Site.Pad.Pads

        _leftTopSide = Site.LeftTopSide
        _rightTopSide = Site.RightTopSide
        m_User = MySys.UserID
    End Sub

    Public Property ScaleK As Double
        Get
            Return m_PrK
        End Get
        Set(value As Double)
            m_PrK = value
        End Set
    End Property
    Public Property PierLayer As String
        Get
            Return m_PrLayer
        End Get
        Set(value As String)
            m_PrLayer = value
        End Set
    End Property
    Public Property PadLayer As String
        Get
            Return m_PadLayer
        End Get
        Set(value As String)
            m_PadLayer = value
        End Set
    End Property

    Public Property SupportLayer As String
        Get
            Return m_SupportLayer
        End Get
        Set(value As String)
            m_SupportLayer = value
        End Set
    End Property
    Public Property DrawingHalf As Boolean
        Get
            Return m_Half
        End Get
        Set(value As Boolean)
            m_Half = value
        End Set
    End Property

    Public Property DimOffsetX0 As Double
        Get
            Return m_DimOffsetX0
        End Get
        Set(value As Double)
            m_DimOffsetX0 = value
        End Set
    End Property

    Public Property DimOffsetX1 As Double
        Get
            Return m_DimOffsetX1
        End Get
        Set(value As Double)
            m_DimOffsetX1 = value
        End Set
    End Property

    Public Property DimOffsetY0 As Double
        Get
            Return m_DimOffsetY0
        End Get
        Set(value As Double)
            m_DimOffsetY0 = value
        End Set
    End Property


    Public Property DimOffsetY1 As Double
        Get
            Return m_DimOffsetY1
        End Get
        Set(value As Double)
            m_DimOffsetY1 = value
        End Set
    End Property
    ''' <summary>
    ''' Written at the end of Drawing: the transformed minimum Y of the outline, less
    ''' DimOffsetY0, less another 5 drawing units.
    ''' </summary>
    Public Property LastMinY As Double
        Get
            Return m_LastMinY
        End Get
        Set(value As Double)
            m_LastMinY = value
        End Set
    End Property

    ''' <summary>
    ''' Builds every plan list in model coordinates, then hands each list to ChangeCoord with
    ''' BasePt, MovePt, Rotation and ScaleK, which transforms it and adds it to ElseEntity on
    ''' the given layer. The bounding box is computed first because GetTopSideLines and
    ''' GetPierOutLine take its Y range and corners, and later calls to GetPadIndex and
    ''' GetSection depend on it too.
    ''' </summary>
    Public Sub Drawing(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        ' Cleared so that GetTopBoundingBox, which takes them ByRef, redims fresh zeroed
        ' arrays.
        _topMinPoint = Nothing
        _topMaxPoint = Nothing
        GetTopBoundingBox(_topMinPoint, _topMaxPoint)
        Dim TopRectangles As List(Of Shape.Rectangle)
        Dim TopOutLineOfShapes As List(Of Entity.Pline)

        Dim SymmetryLine As Entity.Line

        Dim Pls() As List(Of Entity.Pline) = Nothing
        Dim Lis() As List(Of Entity.Line) = Nothing
        ' Top outline from PierSolid as arrays of lists. Either array may come back Nothing,
        ' which the loops below check for.
        GetTopOutline(Pls, Lis)
        TopRectangles = GetTopPRectangles()
        ' The left and right pad rectangles become closed outlines on PierLayer.
        TopOutLineOfShapes = GetOutLineOfShape(TopRectangles)

        Dim TopOutLines As List(Of Entity.Pline)
        ' Side blocks are measured inward from the minimum and maximum Y of the box.
        TopOutLines = GetTopSideLines(_topMinPoint(1), _topMaxPoint(1))

        Dim PadRectangles As List(Of Shape.Rectangle)
        Dim PadOutLineOfShapes As List(Of Entity.Pline)
        Dim PadOutLine As List(Of Entity.Line)
        ' Rectangles sized from each pad's SupportData. Their outlines go to SupportLayer and
        ' their diagonal crosses to PadLayer. When _allPads is empty all three lists are
        ' Nothing.
        PadRectangles = GetPadRectangles()
        PadOutLineOfShapes = GetOutLineOfShape(PadRectangles)
        PadOutLine = GetPadPLines(PadRectangles)


        Dim IndexLIs As List(Of Entity.Line)

        Dim PierOutline As List(Of Entity.Line)
        PierOutline = (GetPierOutLine(_topMinPoint, _topMaxPoint))
        IndexLIs = GetPadIndexLines()
        SymmetryLine = Nothing
        ' For the 终点桥台 pier type, only the side-block outlines and the centre lines are
        ' mirrored, about the vertical line x = -PierEx. Pads, pad rectangles and the pier top
        ' outline keep their positions.
        If _site.PierType = PierTypeID.终点桥台 Then
            SymmetryLine = CreateMirrorLine(-_site.PierEx)
            ChangeCoord.Mirror(TopOutLines, SymmetryLine)
            ChangeCoord.Mirror(PierOutline, SymmetryLine)

        End If

        Dim tmpHalfVB As Entity.Line
        ' Nothing in full view. In half view this is the y = 0 line, and it is passed to every
        ' ChangeCoord call along with the list.
        tmpHalfVB = GetSymmetryLine()

        If Not Pls Is Nothing Then
            For I = 0 To UBound(Pls)
                ChangeCoord.GetPlines(Pls(I), BasePt, MovePt, Rotation, ScaleK, PierLayer, tmpHalfVB, ElseEntity, False)
            Next
        End If
        If Not Lis Is Nothing Then
            For I = 0 To UBound(Lis)
                ChangeCoord.Getlines(Lis(I), BasePt, MovePt, Rotation, ScaleK, PierLayer, tmpHalfVB, ElseEntity, False)
            Next
        End If

        ChangeCoord.GetPlines(TopOutLineOfShapes, BasePt, MovePt, Rotation, ScaleK, PierLayer, tmpHalfVB, ElseEntity, False)
        ChangeCoord.GetPlines(TopOutLines, BasePt, MovePt, Rotation, ScaleK, PierLayer, tmpHalfVB, ElseEntity, False)

        ChangeCoord.GetPlines(PadOutLineOfShapes, BasePt, MovePt, Rotation, ScaleK, SupportLayer, tmpHalfVB, ElseEntity, False)
        ChangeCoord.Getlines(PadOutLine, BasePt, MovePt, Rotation, ScaleK, PadLayer, tmpHalfVB, ElseEntity, False)

        ' Centre lines and pad index lines go to fixed layer names, not to the layer
        ' properties.
        ChangeCoord.Getlines(PierOutline, BasePt, MovePt, Rotation, ScaleK, "桥台中线", tmpHalfVB, ElseEntity, False)


        ChangeCoord.Getlines(IndexLIs, BasePt, MovePt, Rotation, ScaleK, "标高指示线", tmpHalfVB, ElseEntity, False)

        Dim BB() As Double
        ' Transforms the minimum corner as a single point. For example, a transformed Y of 100
        ' with DimOffsetY0 of 15 gives a LastMinY of 80.
        BB = ChangeCoord.Change(_topMinPoint, BasePt, MovePt, ScaleK, Rotation)
        LastMinY = BB(1) - DimOffsetY0 - 5
    End Sub

    ''' <summary>
    ''' Returns the vertical line x = n running from y = -100 to 100. Drawing uses it as the
    ''' mirror axis, with n set to -PierEx.
    ''' </summary>
    Friend Function CreateMirrorLine(ByVal n As Double) As Entity.Line
        CreateMirrorLine = New Entity.Line
        CreateMirrorLine.Pt1(0) = n
        CreateMirrorLine.Pt1(1) = -100

        CreateMirrorLine.Pt2(0) = n
        CreateMirrorLine.Pt2(1) = 100

    End Function

    ''' <summary>
    ''' Draws TopSolid's top outline on PierLayer when it has a solid, then draws the PierSolid
    ''' top outline. The PierSolid outline goes to a fixed section layer when TopSolid has a
    ''' solid, and to PierLayer otherwise. It uses the same transform and half-view line as
    ''' Drawing.
    ''' </summary>
    Private Sub GetTopOutlineInLayer(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)

        Dim PL As List(Of Entity.Pline)
        Dim L As List(Of Entity.Line)
        Dim MinPt() As Double, MaxPt() As Double
        PL = Nothing
        L = Nothing
        Dim HalfVL As Entity.Line
        HalfVL = GetSymmetryLine()
        ' A TopSolid whose Solid is Nothing adds no top-beam lines.
        If Not TopSolid.Solid Is Nothing Then
            MinPt = Nothing
            MaxPt = Nothing
            TopSolid.GetTopPline(PL, L, MinPt, MaxPt)

            ChangeCoord.GetPlines(PL, BasePt, MovePt, Rotation, ScaleK, PierLayer, HalfVL, ElseEntity, False)
            ChangeCoord.Getlines(L, BasePt, MovePt, Rotation, ScaleK, PierLayer, HalfVL, ElseEntity, False)
        End If
        Dim SectionLayer As String
        SectionLayer = PierLayer
        If Not TopSolid.Solid Is Nothing Then
            SectionLayer = "桥台截面线宽"
        End If
        Dim S(2) As Double, D(2) As Double
        Dim I As Integer
        Dim Pls() As List(Of Entity.Pline) = Nothing
        Dim Lis() As List(Of Entity.Line) = Nothing
        GetTopOutline(Pls, Lis)
        If Not Pls Is Nothing Then
            For I = 0 To UBound(Pls)
                ChangeCoord.GetPlines(Pls(I), BasePt, MovePt, Rotation, ScaleK, SectionLayer, HalfVL, ElseEntity, False)
            Next
        End If
        If Not Lis Is Nothing Then
            For I = 0 To UBound(Lis)
                ChangeCoord.Getlines(Lis(I), BasePt, MovePt, Rotation, ScaleK, SectionLayer, HalfVL, ElseEntity, False)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Labels every pad using the X extent of the box cached by Drawing, so Drawing must be
    ''' called first. AddPadIndex places the labels already in drawing units.
    ''' </summary>
    Public Sub GetPadIndex(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double)
        AddPadIndex(_topMinPoint(0), _topMaxPoint(0), BasePt, MovePt, Rotation, ScaleK, ElseEntity)
    End Sub
    ''' <summary>
    ''' GetDims builds the dimensions in model coordinates, and ChangeCoord.GetDims transforms
    ''' them onto a fixed layer. DimPadSize adds the pad-size chains and moves the overall
    ''' dimensions out to the X1/Y1 offsets.
    ''' </summary>
    Public Sub GetDim(ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal DimPadSize As Boolean)

        Dim HalfVL As Entity.Line
        HalfVL = GetSymmetryLine()
        Dim DimS As List(Of DimAligned)
        DimS = GetDims(DimPadSize)

        ChangeCoord.GetDims(DimS, BasePt, MovePt, Rotation, ScaleK, "钢筋标注", HalfVL, ElseEntity, m_Data, False)
    End Sub
    ''' <summary>
    ''' Works in drawing units and applies no rotation. The model Y range is scaled by ScaleK
    ''' and shifted by MovePt(0), with 20 units of overrun on each side, and the cut line runs
    ''' horizontally at MovePt(1). For example, Y from -4 to 4 with ScaleK 10 and MovePt(0) 0
    ''' gives a line from -60 to 60.
    ''' </summary>
    Public Sub GetSection(ByVal MovePt() As Double)
        Dim L As Entity.Line
        L = New Entity.Line

        L.Pt1(0) = _topMinPoint(1) * ScaleK + MovePt(0) - 20
        L.Pt1(1) = MovePt(1)
        L.Pt2(0) = _topMaxPoint(1) * ScaleK + MovePt(0) + 20
        L.Pt2(1) = MovePt(1)


        Dim SecArrow As New Block.SectionArrow(L, "桥台右剖面", Block.ArrowDir.LeftUp)

        SecArrow.WideLineLength = 5

        SecArrow.AddList(ElseEntity)

        Dim T() As Double
        Dim P As Block.SectionTitle
        Dim TitleText As String
        ReDim T(2)
        ' The title sits 20 units beyond the scaled maximum model X. In half view it is
        ' centred at half the minimum Y, which is midway over the half running from minimum Y
        ' to 0; for example, a minimum Y of -4 with ScaleK 10 puts it at -20. In full view it
        ' is centred on MovePt(0).
        If m_Half Then

            T(0) = MovePt(0) + _topMinPoint(1) / 2 * ScaleK
            T(1) = MovePt(1) + _topMaxPoint(0) * ScaleK + 20
            TitleText = "桥台右半剖面图"
        Else

            T(0) = MovePt(0)
            T(1) = MovePt(1) + _topMaxPoint(0) * ScaleK + 20
            TitleText = "桥台剖面图"
        End If
        ' The fifth argument divides by ScaleK, so ScaleK must be non-zero to give a finite
        ' value.
        P = New SectionTitle(T, TitleText, 4, 2, 1000 / ScaleK, 0.6)

        P.AddList(ElseEntity)

    End Sub

    ''' <summary>
    ''' Returns Nothing in full view, so callers pass Nothing through to ChangeCoord. In half
    ''' view it returns a horizontal line at y = 0 from x = -100 to 100.
    ''' </summary>
    Private Function GetSymmetryLine() As Entity.Line
        GetSymmetryLine = Nothing
        If Not m_Half Then Exit Function

        GetSymmetryLine = New Entity.Line()
        GetSymmetryLine.Pt1(0) = -100
        GetSymmetryLine.Pt1(1) = 0

        GetSymmetryLine.Pt2(0) = 100
        GetSymmetryLine.Pt2(1) = 0

    End Function

    ''' <summary>
    ''' 花托边轮廓线
    ''' </summary>
    ''' <param name="PLs"></param>
    ''' <param name="Lis"></param>
    ''' <remarks></remarks>
    Public Overridable Sub GetTopOutline(ByRef PLs() As List(Of Entity.Pline), ByRef Lis() As List(Of Entity.Line))
        ' S and D receive extra output from GetPierTopPline, which this method throws away.
        ' GetTopBoundingBox, Drawing and GetTopOutlineInLayer all call this method, so an
        ' override that changes the outline also changes the bounding box and the dimensions.
        Dim S() As Double = Nothing, D() As Double = Nothing

        _site.PierSolid.GetPierTopPline(PLs, Lis, S, D)
    End Sub

    ''' <summary>
    ''' 花托边正方形
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetTopPRectangles() As List(Of Shape.Rectangle)

        ' Rectangles use each pad's own WidthX and LengthZ, unlike GetPadRectangles, which
        ' sizes them from SupportData. Left pads are added first, then right pads. A list that
        ' is Nothing or empty adds nothing, so the result may be empty but is never Nothing.
        Dim P As Shape.Rectangle
        GetTopPRectangles = New List(Of Shape.Rectangle)


        Dim I As Integer
        If Not _leftPads Is Nothing AndAlso _leftPads.Count > 0 Then
            For I = 0 To _leftPads.Count - 1
                P = New Shape.Rectangle()
                P.Center(0) = _leftPads.Item(I).Xi
                P.Center(1) = _leftPads.Item(I).Zi
                P.Width = _leftPads.Item(I).WidthX
                P.Height = _leftPads.Item(I).LengthZ
                GetTopPRectangles.Add(P)
            Next
        End If


        If Not _rightPads Is Nothing AndAlso _rightPads.Count > 0 Then
            For I = 0 To _rightPads.Count - 1
                P = New Shape.Rectangle()
                P.Center(0) = _rightPads.Item(I).Xi
                P.Center(1) = _rightPads.Item(I).Zi
                P.Width = _rightPads.Item(I).WidthX
                P.Height = _rightPads.Item(I).LengthZ
                GetTopPRectangles.Add(P)
            Next
        End If

    End Function

    ''' <summary>
    ''' Both centre lines are offset by PierEx and PierEz, which stay 0 for the 無墩台 support
    ''' type.
    ''' </summary>
    Private Function GetPierOutLine(ByVal MinPt() As Double, ByVal MaxPt() As Double) As List(Of Entity.Line)
        Dim Ex As Double, Ez As Double
        Dim I As Integer
        Dim Lin As Entity.Line
        Dim MoveD() As Double

        If _site.PierSupportType <> DataIO.PierSupportIndex.无墩台 Then
            Ex = _site.PierEx
            Ez = _site.PierEz
        End If

        GetPierOutLine = New List(Of Entity.Line)

        ' The Z centre line sits at x = Ex and overruns the box's Y range by 0.2 at each end.
        ' For example, Y from -4 to 4 with Ez 0 gives -4.2 to 4.2. In half view it instead
        ' starts at y = 0, giving 0 to 4.2.
        Lin = New Entity.Line
        Lin.Pt1(0) = Ex
        Lin.Pt1(1) = MinPt(1) + Ez - 0.2
        If m_Half Then
            Lin.Pt1(1) = 0
        End If
        Lin.Pt2(0) = Ex
        Lin.Pt2(1) = MaxPt(1) + Ez + 0.2

        ReDim MoveD(2)
        ' When the pier has more than one section along Z, the single line is replaced by one
        ' copy per SecData.Zi, each moved by (0, Zi). Otherwise the line is added once,
        ' unmoved.
        If _site.PierSupportType <> DataIO.PierSupportIndex.无墩台 AndAlso _site.PierSolid.SecData.CountZ > 1 Then
            For I = 0 To PrSolid.SecData.CountZ - 1
                MoveD(0) = 0
                MoveD(1) = PrSolid.SecData.Zi(I)
                GetPierOutLine.Add(Lin.Move(Nothing, MoveD))
            Next
        Else
            GetPierOutLine.Add(Lin)
        End If

        ' Full view only: an X centre line at y = 0 across the box's X range plus 0.2 at each
        ' end, shifted by Ex. It is copied per section in the same way as the Z line.
        If Not m_Half Then
            Lin = New Entity.Line
            Lin.Pt1(0) = Ex + MinPt(0) - 0.2
            Lin.Pt1(1) = 0
            Lin.Pt2(0) = Ex + MaxPt(0) + 0.2
            Lin.Pt2(1) = 0
            GetPierOutLine.Add(Lin)

            If _site.PierSupportType <> DataIO.PierSupportIndex.无墩台 AndAlso _site.PierSolid.SecData.CountZ > 1 Then
                For I = 0 To PrSolid.SecData.CountZ - 1
                    MoveD(0) = 0
                    MoveD(1) = PrSolid.SecData.Zi(I)
                    GetPierOutLine.Add(Lin.Move(Nothing, MoveD))
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Each pad gets a line along Z through its centre unless |Xi| is 0.01 or less, and a line
    ''' along X unless |Zi| is 0.01 or less. Each line overruns the pad edge by 0.1. For
    ''' example, Xi 2, Zi 0 and LengthZ 0.5 give one line at x = 2 from y = -0.35 to 0.35, and
    ''' no X line.
    ''' </summary>
    Private Function GetPadIndexLines() As List(Of Entity.Line)
        GetPadIndexLines = New List(Of Entity.Line)

        Dim I As Integer
        Dim Lin As Entity.Line
        If Not _allPads Is Nothing AndAlso _allPads.Count > 0 Then
            For I = 0 To _allPads.Count - 1
                If Abs(_allPads.Item(I).Xi) > 0.01 Then
                    Lin = New Entity.Line()
                    Lin.Pt1(0) = _allPads.Item(I).Xi
                    Lin.Pt1(1) = _allPads.Item(I).Zi - _allPads.Item(I).LengthZ / 2 - 0.1
                    Lin.Pt2(0) = _allPads.Item(I).Xi
                    Lin.Pt2(1) = _allPads.Item(I).Zi + _allPads.Item(I).LengthZ / 2 + 0.1
                    GetPadIndexLines.Add(Lin)
                End If

                If Abs(_allPads.Item(I).Zi) > 0.01 Then
                    Lin = New Entity.Line()
                    Lin.Pt1(0) = _allPads.Item(I).Xi - _allPads.Item(I).WidthX / 2 - 0.1
                    Lin.Pt1(1) = _allPads.Item(I).Zi
                    Lin.Pt2(0) = _allPads.Item(I).Xi + _allPads.Item(I).WidthX / 2 + 0.1
                    Lin.Pt2(1) = _allPads.Item(I).Zi
                    GetPadIndexLines.Add(Lin)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' MinPt and MaxPt are redimmed to zeros before the union, so the box always contains the
    ''' origin. For example, an outline spanning X from 1 to 5 gives a minimum X of 0. If
    ''' GetTopOutline returns no polylines, both corners stay at (0, 0, 0), and line lists never
    ''' widen the box.
    ''' </summary>
    Public Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim I As Integer, J As Integer
        Dim Lis() As List(Of Entity.Line)
        Dim BoxMax() As Double, BoxMin() As Double
        Dim Pls() As List(Of Entity.Pline) = Nothing
        Lis = Nothing
        GetTopOutline(Pls, Lis)
        BoxMin = Nothing
        BoxMax = Nothing
        ReDim MinPt(2)
        ReDim MaxPt(2)
        If Pls Is Nothing Then Exit Sub

        For I = 0 To UBound(Pls)
            If Not Pls(I) Is Nothing AndAlso Pls(I).Count > 0 Then
                For J = 0 To Pls(I).Count - 1
                    Pls(I).Item(J).GetBoundingBox(BoxMin, BoxMax)
                    MinPt(0) = Math.Min(MinPt(0), BoxMin(0))
                    MinPt(1) = Math.Min(MinPt(1), BoxMin(1))
                    MinPt(2) = Math.Min(MinPt(2), BoxMin(2))
                    MaxPt(0) = Math.Max(MaxPt(0), BoxMax(0))
                    MaxPt(1) = Math.Max(MaxPt(1), BoxMax(1))
                    MaxPt(2) = Math.Max(MaxPt(2), BoxMax(2))
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing for a Nothing or empty input. Otherwise it returns one outline per
    ''' rectangle, built by Rectangle.GetOutLine.
    ''' </summary>
    Private Function GetOutLineOfShape(ByVal Recs As List(Of Shape.Rectangle)) As List(Of Entity.Pline)
        If Recs Is Nothing OrElse Recs.Count = 0 Then Exit Function

        GetOutLineOfShape = New List(Of Entity.Pline)
        Dim I As Integer
        Dim Pl As Entity.Pline
        For I = 0 To Recs.Count - 1
            Pl = Recs(I).GetOutLine()
            GetOutLineOfShape.Add(Pl)
        Next
    End Function

    ''' <summary>
    ''' 返回花托、墩帽、侧梁边线
    ''' </summary>
    ''' <param name="LeftZ">花托左侧底标高</param>
    ''' <param name="RightZ">花托右侧底标高</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetTopSideLines(ByVal LeftZ As Double, ByVal RightZ As Double) As List(Of Entity.Pline)

        ' The left block starts at LeftZ + |SideZ| and extends toward +Y. The right block
        ' starts at RightZ - |SideZ| and extends toward -Y, so both lie inside the Y range
        ' passed in. X spans LengthX centred on Ex, which is 0 for 無墩台. For example, LeftZ -4,
        ' SideZ 0.5, SideDZ 0, WidthTop 0.4, LengthX 2 and Ex 0 give x = ±1 and y from -3.5 to
        ' -3.1.
        GetTopSideLines = New List(Of Entity.Pline)

        Dim PlSid As Entity.Pline
        Dim Pt As Entity.Point
        Dim Zi As Double


        Dim Ex As Double
        If _site.PierSupportType <> DataIO.PierSupportIndex.无墩台 Then Ex = _site.PierEx

        Dim Side As DataIO.DataSideBlock


        Side = _leftTopSide
        If Not Side Is Nothing Then
            If Side.Height > 0.01 Then
                Zi = LeftZ + Abs(Side.SideZ)

                PlSid = New Entity.Pline
                Pt = New Entity.Point
                Pt.Pt(0) = Ex - Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex - Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthTop
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex + Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthTop
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex + Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ
                PlSid.Pts.Add(Pt)
                ' When SideDZ is zero, the edge at Zi stays open and the outline has only
                ' three segments. Otherwise the first point is appended again to close it.
                If Abs(Side.SideDZ) > 0.001 Then

                    PlSid.Pts.Add(PlSid.Pts.Item(0))

                End If
                GetTopSideLines.Add(PlSid)

                ' When the bottom is wider than the top by more than 0.001, a second open
                ' three-sided outline covers the band between WidthTop and WidthBottom.
                If Side.WidthBottom - Side.WidthTop > 0.001 Then
                    PlSid = New Entity.Pline
                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex - Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthTop
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex - Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthBottom
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex + Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthBottom
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex + Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ + Side.WidthTop
                    PlSid.Pts.Add(Pt)

                    GetTopSideLines.Add(PlSid)
                End If
            End If
        End If
        Side = Nothing
        Side = _rightTopSide
        If Not Side Is Nothing Then
            If Side.Height > 0.01 Then
                ' Mirrors the left block: every width is subtracted, so the block extends
                ' toward -Y from RightZ.
                Zi = RightZ - Abs(Side.SideZ)

                PlSid = New Entity.Pline
                Pt = New Entity.Point
                Pt.Pt(0) = Ex - Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex - Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthTop
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex + Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthTop
                PlSid.Pts.Add(Pt)

                Pt = New Entity.Point
                Pt.Pt(0) = Ex + Side.LengthX / 2
                Pt.Pt(1) = Zi + Side.SideDZ
                PlSid.Pts.Add(Pt)
                If Abs(Side.SideDZ) > 0.001 Then

                    PlSid.Pts.Add(PlSid.Pts.Item(0))

                End If
                GetTopSideLines.Add(PlSid)

                If Side.WidthBottom - Side.WidthTop > 0.001 Then
                    PlSid = New Entity.Pline
                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex - Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthTop
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex - Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthBottom
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex + Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthBottom
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = Ex + Side.LengthX / 2
                    Pt.Pt(1) = Zi + Side.SideDZ - Side.WidthTop
                    PlSid.Pts.Add(Pt)

                    GetTopSideLines.Add(PlSid)
                End If
            End If
        End If
    End Function



    ''' <summary>
    ''' Works in drawing units. Each pad centre is transformed by ChangeCoord.Change, and a
    ''' leader polyline runs from it to a bend point offset in drawing Y, then 10 units
    ''' horizontally. The label is centred 5 units along that leg and 2 above it, at text height
    ''' 2.5. The ScaleK parameter shadows the property of the same name. Entities go straight
    ''' into List, without ChangeCoord.
    ''' </summary>
    Public Overridable Sub AddPadIndex(ByVal MinX As Double, ByVal MaxX As Double, ByVal BasePt() As Double,
                                       ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal List As Entity.List)

        Dim SecPt(2) As Double, TextPt(2) As Double
        Dim I As Integer, Zi As Double
        Dim PlSid As Entity.Pline
        Dim Pt As Entity.Point
        Dim T As Entity.Text


        If Not _rightPads Is Nothing AndAlso _rightPads.Count > 0 Then
            For I = 0 To _rightPads.Count - 1
                SecPt(0) = _rightPads.Item(I).Xi
                SecPt(1) = _rightPads.Item(I).Zi
                SecPt = ChangeCoord.Change(SecPt, BasePt, MovePt, ScaleK, Rotation)
                PlSid = New Entity.Pline
                Pt = New Entity.Point
                Pt.Pt = SecPt.Clone()
                PlSid.Pts.Add(Pt)
                ' The bend height for a right pad is the transformed Y + (|MaxX| - |Xi|) *
                ' ScaleK + 3. For example, MaxX 5, Xi 2 and ScaleK 10 give 33 above the pad.
                Zi = SecPt(1) + (Abs(MaxX) - Abs(_rightPads.Item(I).Xi)) * ScaleK + 3

                ' Pads with Zi below -0.001 run their leader to the right, starting half of
                ' LengthZ * ScaleK plus 2 from the centre. All other pads mirror this to the
                ' left.
                If _rightPads.Item(I).Zi < -0.001 Then
                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) + _rightPads.Item(I).LengthZ / 2 * ScaleK + 2
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) + _rightPads.Item(I).LengthZ / 2 * ScaleK + 2 + 10
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    TextPt(0) = SecPt(0) + _rightPads.Item(I).LengthZ / 2 * ScaleK + 2 + 5
                    TextPt(1) = Zi + 2
                Else

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) - _rightPads.Item(I).LengthZ / 2 * ScaleK - 2
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) - _rightPads.Item(I).LengthZ / 2 * ScaleK - 2 - 10
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    TextPt(0) = SecPt(0) - _rightPads.Item(I).LengthZ / 2 * ScaleK - 2 - 5
                    TextPt(1) = Zi + 2
                End If

                List.PLines.Add(PlSid)
                T = New Entity.Text()
                T.TextString = _rightPads.Item(I).Index & "号壳体"
                T.InsertPt = TextPt.Clone()
                T.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
                T.Height = 2.5
                List.Texts.Add(T)
            Next
        End If


        If Not _leftPads Is Nothing AndAlso _leftPads.Count > 0 Then
            For I = 0 To _leftPads.Count - 1
                SecPt(0) = _leftPads.Item(I).Xi
                SecPt(1) = _leftPads.Item(I).Zi

                SecPt = ChangeCoord.Change(SecPt, BasePt, MovePt, ScaleK, Rotation)
                PlSid = New Entity.Pline

                Pt = New Entity.Point
                Pt.Pt = SecPt.Clone()
                PlSid.Pts.Add(Pt)
                ' Left pads bend below instead, by (|MinX| - |Xi|) * ScaleK + 4.5, using the
                ' same left/right rule on Zi.
                Zi = SecPt(1) - (Abs(MinX) - Abs(_leftPads.Item(I).Xi)) * ScaleK - 4.5

                If _leftPads.Item(I).Zi < -0.001 Then
                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) + _leftPads.Item(I).LengthZ * ScaleK / 2 + 2
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) + _leftPads.Item(I).LengthZ * ScaleK / 2 + 2 + 10
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)
                    TextPt(0) = SecPt(0) + _leftPads.Item(I).LengthZ * ScaleK / 2 + 2 + 5
                    TextPt(1) = Zi + 2

                Else

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) - _leftPads.Item(I).LengthZ * ScaleK / 2 - 2
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    Pt = New Entity.Point
                    Pt.Pt(0) = SecPt(0) - _leftPads.Item(I).LengthZ * ScaleK / 2 - 2 - 10
                    Pt.Pt(1) = Zi
                    PlSid.Pts.Add(Pt)

                    TextPt(0) = SecPt(0) - _leftPads.Item(I).LengthZ * ScaleK / 2 - 2 - 5
                    TextPt(1) = Zi + 2
                End If
                List.PLines.Add(PlSid)
                T = New Entity.Text()
                T.TextString = _leftPads.Item(I).Index & "号壳体"
                T.InsertPt = TextPt.Clone()
                T.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
                T.Height = 2.5
                List.Texts.Add(T)
            Next

        End If

    End Sub

    Private Function GetPadRectangles() As List(Of Shape.Rectangle)

        ' Returns Nothing when there are no pads, which makes both GetOutLineOfShape and
        ' GetPadPLines return Nothing in Drawing.
        If _allPads Is Nothing OrElse _allPads.Count = 0 Then Exit Function

        GetPadRectangles = New List(Of Shape.Rectangle)

        Dim I As Integer
        Dim SupportData As SystemData.SpData
        Dim P As Shape.Rectangle
        Dim Sp As New SystemData.Support

        For I = 0 To _allPads.Count - 1

            Dim [Type] As Short
            [Type] = CShort(_allPads.Item(I).SupportType)
            SupportData = _allPads.Item(I).SupportData

            P = New Shape.Rectangle()


            P.Center(0) = _allPads.Item(I).Xi
            P.Center(1) = _allPads.Item(I).Zi
            ' SupportData sizes are divided by 1000. For example, a WidthX of 400 gives a
            ' rectangle 0.4 wide, centred on the pad's Xi and Zi.
            P.Width = SupportData.WidthX / 1000
            P.Height = SupportData.LengthZ / 1000
            GetPadRectangles.Add(P)
        Next

    End Function

    Private Function GetDims(ByVal DimPadSize As Boolean) As List(Of DimAligned)

        Dim MinPtTB As Entity.Line
        Dim GP As Entity.DimAlignedGroup


        Dim MaxYPT() As Double, MinYPT() As Double, Yi() As Double
        Dim Dim0 As Entity.DimAligned, I As Integer, J As Integer

        Dim TopCoord() As Double, BotCoord() As Double
        BotCoord = Nothing
        TopCoord = Nothing

        ' Despite their names, TopCoord receives the minimum corner and BotCoord the maximum
        ' corner of the box.
        GetTopBoundingBox(TopCoord, BotCoord)

        GetDims = New List(Of DimAligned)
        Dim0 = New Entity.DimAligned(m_Data)

        Dim0.BaseLine = New Entity.Line()

        ' Overall X length along the minimum-Y edge, at X1 when pad sizes are shown and X0
        ' otherwise.
        Dim0.BaseLine.Pt1(0) = TopCoord(0)
        Dim0.BaseLine.Pt1(1) = TopCoord(1)

        Dim0.BaseLine.Pt2(0) = BotCoord(0)
        Dim0.BaseLine.Pt2(1) = TopCoord(1)
        If DimPadSize Then
            Dim0.TextDistance = DimOffsetX1
        Else
            Dim0.TextDistance = DimOffsetX0
        End If

        GetDims.Add(Dim0)
        ' With DimPadSize, a second overall X dimension is placed along the maximum-Y edge, on
        ' the other side because the offset is negated.
        If DimPadSize Then

            Dim0 = New Entity.DimAligned(m_Data)

            Dim0.BaseLine = New Entity.Line()

            Dim0.BaseLine.Pt1(0) = TopCoord(0)
            Dim0.BaseLine.Pt1(1) = BotCoord(1)

            Dim0.BaseLine.Pt2(0) = BotCoord(0)
            Dim0.BaseLine.Pt2(1) = BotCoord(1)

            Dim0.TextDistance = -DimOffsetX1

            GetDims.Add(Dim0)

        End If
        ' Overall Y length along the maximum-X edge.
        Dim0 = New Entity.DimAligned(m_Data)

        Dim0.BaseLine = New Entity.Line()

        Dim0.BaseLine.Pt1(0) = BotCoord(0)
        Dim0.BaseLine.Pt1(1) = TopCoord(1)

        Dim0.BaseLine.Pt2(0) = BotCoord(0)
        Dim0.BaseLine.Pt2(1) = BotCoord(1)
        If DimPadSize Then
            Dim0.TextDistance = DimOffsetY1
        Else
            Dim0.TextDistance = DimOffsetY0
        End If

        ' When the section chain below is present, the overall Y dimension moves out by
        ' DimSpace so the two don't overlap.
        If Me._site.PierSupportType <> DataIO.PierSupportIndex.无墩台 Then
            If _site.PierSolid.SecData.CountZ > 1 Then
                Dim0.TextDistance += m_Data.DimSpace
            End If
        End If
        GetDims.Add(Dim0)


        If Me._site.PierSupportType <> DataIO.PierSupportIndex.无墩台 Then
            If _site.PierSolid.SecData.CountZ > 1 Then
                ReDim Yi(100)
                Yi(I) = TopCoord(1)
                I += 1
                Yi(I) = BotCoord(1)
                I += 1

                For J = 0 To PrSolid.SecData.CountZ - 1
                    Yi(I) = PrSolid.SecData.Zi(J)
                    I += 1

                Next

                ReDim Preserve Yi(I - 1)

                Maths.Array.MintoMax(Yi)

                MinPtTB = New Entity.Line

                MinPtTB.Pt1(0) = BotCoord(0)
                MinPtTB.Pt1(1) = TopCoord(1)

                MinPtTB.Pt2(0) = BotCoord(0)
                MinPtTB.Pt2(1) = BotCoord(1)

                GP = New Entity.DimAlignedGroup(m_Data, Yi)
                GP.BaseLine = MinPtTB
                GP.TextDistance = DimOffsetY1

                ' Every group is set up the same way: scaled spacing from m_Data.ScaleK and a
                ' changed base line, then GetDim fills AllDim. AllDim may be Nothing, which
                ' the loop checks for.
                GP.SpaceScaled = True
                GP.BaseLineChanged = True
                GP.SpaceScaleK = m_Data.ScaleK
                GP.GetDim()

                If Not GP.AllDim Is Nothing Then
                    For I = 0 To UBound(GP.AllDim)
                        GetDims.Add(GP.AllDim(I))
                    Next
                End If


            End If
        End If
        ' Chain of 0, the box's X limits and the pad centres from GetTopDimXi, drawn along the
        ' maximum-Y edge at -X0.
        MinPtTB = New Entity.Line
        MinPtTB.Pt1(0) = TopCoord(0)
        MinPtTB.Pt1(1) = BotCoord(1)
        MinPtTB.Pt2(0) = BotCoord(0)
        MinPtTB.Pt2(1) = BotCoord(1)

        MaxYPT = GetTopDimXi(TopCoord(0), BotCoord(0), _allPads)

        GP = New Entity.DimAlignedGroup(m_Data, MaxYPT)
        GP.BaseLine = MinPtTB
        GP.TextDistance = -DimOffsetX0
        GP.SpaceScaled = True
        GP.BaseLineChanged = True

        GP.SpaceScaleK = m_Data.ScaleK
        GP.GetDim()

        If Not GP.AllDim Is Nothing Then
            For I = 0 To UBound(GP.AllDim)
                GetDims.Add(GP.AllDim(I))
            Next
        End If


        ' Chain of 0, the box's Y limits and the pad centres from GetTopDimZi, drawn along the
        ' minimum-X edge at -Y0.
        Dim MinPtL As Entity.Line
        MinPtL = New Entity.Line

        MinPtL.Pt1(0) = TopCoord(0)
        MinPtL.Pt1(1) = TopCoord(1)

        MinPtL.Pt2(0) = TopCoord(0)
        MinPtL.Pt2(1) = BotCoord(1)
        MinYPT = GetTopDimZi(TopCoord(1), BotCoord(1), _allPads)

        GP = New Entity.DimAlignedGroup(m_Data, MinYPT)
        GP.BaseLine = MinPtL
        GP.TextDistance = -DimOffsetY0
        GP.SpaceScaled = True
        GP.BaseLineChanged = True

        GP.SpaceScaleK = m_Data.ScaleK
        GP.GetDim()

        If Not GP.AllDim Is Nothing Then
            For I = 0 To UBound(GP.AllDim)
                GetDims.Add(GP.AllDim(I))
            Next
        End If



        If DimPadSize Then
            Dim PadWidthD(), PadWidthD1() As Double

            ' Pad edges along Z for pads with Xi > -0.001, drawn on the maximum-X side at Y0,
            ' inside the overall dimension, which sits at Y1 in this mode.
            PadWidthD = GetRightPadWidthDimZi(TopCoord(1), BotCoord(1), _allPads)
            MinPtL = New Entity.Line

            MinPtL.Pt1(0) = BotCoord(0)
            MinPtL.Pt1(1) = TopCoord(1)

            MinPtL.Pt2(0) = BotCoord(0)
            MinPtL.Pt2(1) = BotCoord(1)

            GP = New Entity.DimAlignedGroup(m_Data, PadWidthD)
            GP.BaseLine = MinPtL
            GP.TextDistance = DimOffsetY0
            GP.SpaceScaled = True
            GP.BaseLineChanged = True
            GP.SpaceScaleK = m_Data.ScaleK
            GP.GetDim()

            If Not GP.AllDim Is Nothing Then
                For I = 0 To UBound(GP.AllDim)
                    GetDims.Add(GP.AllDim(I))
                Next
            End If

            PadWidthD1 = GetLeftPadWidthDimZi(TopCoord(1), BotCoord(1), _allPads)

            If Not PadWidthD1 Is Nothing Then
                ' The left-side chain is added only when it differs from the right-side one.
                ' Symmetric pads would otherwise draw the same chain twice.
                If Not ArrayIsSame(PadWidthD, PadWidthD1) Then

                    MinPtL = New Entity.Line

                    MinPtL.Pt1(0) = TopCoord(0)
                    MinPtL.Pt1(1) = TopCoord(1)

                    MinPtL.Pt2(0) = TopCoord(0)
                    MinPtL.Pt2(1) = BotCoord(1)

                    GP = New Entity.DimAlignedGroup(m_Data, PadWidthD1)
                    GP.BaseLine = MinPtL
                    GP.TextDistance = -DimOffsetY0
                    GP.SpaceScaled = True
                    GP.BaseLineChanged = True
                    GP.SpaceScaleK = m_Data.ScaleK
                    GP.GetDim()

                    If Not GP.AllDim Is Nothing Then
                        For I = 0 To UBound(GP.AllDim)
                            GetDims.Add(GP.AllDim(I))
                        Next
                    End If
                End If
            End If
            ' Pad edges along X, drawn along the minimum-Y edge at X0, inside the overall X
            ' dimension, which sits at X1 in this mode.
            MinPtL = New Entity.Line
            MinPtL.Pt1(0) = TopCoord(0)
            MinPtL.Pt1(1) = TopCoord(1)
            MinPtL.Pt2(0) = BotCoord(0)
            MinPtL.Pt2(1) = TopCoord(1)

            PadWidthD = GetTopPadWidthDimXi(TopCoord(0), BotCoord(0), _allPads)

            GP = New Entity.DimAlignedGroup(m_Data, PadWidthD)
            GP.BaseLine = MinPtL
            GP.TextDistance = DimOffsetX0
            GP.SpaceScaled = True
            GP.BaseLineChanged = True

            GP.SpaceScaleK = m_Data.ScaleK
            GP.GetDim()
            If Not GP.AllDim Is Nothing Then
                For I = 0 To UBound(GP.AllDim)
                    GetDims.Add(GP.AllDim(I))
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Each rectangle gets its two diagonals, forming a cross. Returns Nothing for a Nothing or
    ''' empty input.
    ''' </summary>
    Private Function GetPadPLines(ByVal Recs As List(Of Shape.Rectangle)) As List(Of Entity.Line)
        If Recs Is Nothing OrElse Recs.Count = 0 Then Exit Function

        GetPadPLines = New List(Of Entity.Line)
        Dim I As Integer
        Dim Lin As Entity.Line

        For I = 0 To Recs.Count - 1

            Lin = New Entity.Line()
            Lin.Pt1(0) = Recs.Item(I).Center(0) - Recs.Item(I).Width / 2
            Lin.Pt1(1) = Recs.Item(I).Center(1) - Recs.Item(I).Height / 2

            Lin.Pt2(0) = Recs.Item(I).Center(0) + Recs.Item(I).Width / 2
            Lin.Pt2(1) = Recs.Item(I).Center(1) + Recs.Item(I).Height / 2
            GetPadPLines.Add(Lin)

            Lin = New Entity.Line()
            Lin.Pt1(0) = Recs.Item(I).Center(0) + Recs.Item(I).Width / 2
            Lin.Pt1(1) = Recs.Item(I).Center(1) - Recs.Item(I).Height / 2

            Lin.Pt2(0) = Recs.Item(I).Center(0) - Recs.Item(I).Width / 2
            Lin.Pt2(1) = Recs.Item(I).Center(1) + Recs.Item(I).Height / 2
            GetPadPLines.Add(Lin)

        Next
    End Function
    ''' <summary>
    ''' Stations are MinX, MaxX and both X edges of every pad, then RejectSame with a 0.001
    ''' tolerance and MintoMax. For example, MinX -5, MaxX 5 and one pad at Xi 2, width 0.6
    ''' collect -5, 5, 1.7 and 2.3. The array has 101 slots, so at most 49 pads fit.
    ''' </summary>
    Public Shared Function GetTopPadWidthDimXi(ByVal MinX As Double, ByVal MaxX As Double, ByVal PadS As List(Of DataIO.PadData)) As Double()
        Dim I As Integer, J As Integer, TopXI() As Double

        ReDim TopXI(100)
        TopXI(I) = MinX
        I += 1
        TopXI(I) = MaxX
        I += 1
        If Not PadS Is Nothing AndAlso PadS.Count > 0 Then
            For J = 0 To PadS.Count - 1
                TopXI(I) = PadS(J).Xi - PadS(J).WidthX / 2
                I += 1
                TopXI(I) = PadS(J).Xi + PadS(J).WidthX / 2
                I += 1
            Next
        End If

        ReDim Preserve TopXI(I - 1)

        TopXI = Maths.Array.RejectSame(TopXI, 0.001)

        Maths.Array.MintoMax(TopXI)
        GetTopPadWidthDimXi = TopXI
    End Function
    Public Shared Function GetLeftPadWidthDimZi(ByVal MinZ As Double, ByVal MaxZ As Double, ByVal PadS As List(Of DataIO.PadData)) As Double()
        Dim I As Integer, J As Integer, TopDz() As Double

        ReDim TopDz(100)
        TopDz(I) = MinZ
        I += 1
        TopDz(I) = MaxZ
        I += 1
        If Not PadS Is Nothing AndAlso PadS.Count > 0 Then
            For J = 0 To PadS.Count - 1
                If PadS(J).Xi < -0.001 Then
                    TopDz(I) = PadS(J).Zi - PadS(J).LengthZ / 2
                    I += 1
                    TopDz(I) = PadS(J).Zi + PadS(J).LengthZ / 2
                    I += 1
                End If
            Next
        End If

        If I > 2 Then
            ReDim Preserve TopDz(I - 1)

            TopDz = Maths.Array.RejectSame(TopDz, 0.001)


            Maths.Array.MintoMax(TopDz)
        Else
            TopDz = Nothing
        End If

        GetLeftPadWidthDimZi = TopDz
    End Function
    ''' <summary>
    ''' Pads with Xi above -0.001 contribute, so pads on the centre line count as right-side
    ''' pads. The result is never Nothing and always holds at least MinZ and MaxZ. At most 49
    ''' pads fit.
    ''' </summary>
    Public Shared Function GetRightPadWidthDimZi(ByVal MinZ As Double, ByVal MaxZ As Double, ByVal PadS As List(Of DataIO.PadData)) As Double()
        Dim I As Integer, J As Integer, TopDz() As Double

        ReDim TopDz(100)
        TopDz(I) = MinZ
        I += 1
        TopDz(I) = MaxZ
        I += 1
        If Not PadS Is Nothing AndAlso PadS.Count > 0 Then
            For J = 0 To PadS.Count - 1
                If PadS(J).Xi > -0.001 Then
                    TopDz(I) = PadS(J).Zi - PadS(J).LengthZ / 2
                    I += 1
                    TopDz(I) = PadS(J).Zi + PadS(J).LengthZ / 2
                    I += 1
                End If
            Next
        End If

        ReDim Preserve TopDz(I - 1)

        TopDz = Maths.Array.RejectSame(TopDz, 0.001)


        Maths.Array.MintoMax(TopDz)

        GetRightPadWidthDimZi = TopDz
    End Function
    ''' <summary>
    ''' Stations are 0, MinX, MaxX and every pad centre Xi, so the centre line is always a
    ''' station. For example, MinX -5, MaxX 5 and pads at -2 and 2 collect 0, -5, 5, -2 and 2
    ''' before RejectSame and MintoMax. The array has 101 slots, so at most 98 pads fit.
    ''' </summary>
    Public Shared Function GetTopDimXi(ByVal MinX As Double, ByVal MaxX As Double, ByVal Pads As List(Of DataIO.PadData)) As Double()
        Dim I As Integer, T() As Double

        ReDim T(100)
        T(I) = 0
        I += 1
        T(I) = MinX
        I += 1
        T(I) = MaxX
        I += 1
        If Not Pads Is Nothing AndAlso Pads.Count > 0 Then
            For J = 0 To Pads.Count - 1
                T(I) = Pads(J).Xi
                I += 1
            Next
        End If


        ReDim Preserve T(I - 1)

        T = Maths.Array.RejectSame(T, 0.001)
        Maths.Array.MintoMax(T)

        GetTopDimXi = T
    End Function
    ''' <summary>
    ''' Same as GetTopDimXi, but uses MinZ, MaxZ and the pads' Zi values.
    ''' </summary>
    Public Shared Function GetTopDimZi(ByVal MinZ As Double, ByVal MaxZ As Double, ByVal Pads As List(Of DataIO.PadData)) As Double()
        Dim I As Integer, T() As Double

        ReDim T(100)
        T(I) = 0
        I += 1
        T(I) = MinZ
        I += 1
        T(I) = MaxZ
        I += 1
        If Not Pads Is Nothing AndAlso Pads.Count > 0 Then
            For J = 0 To Pads.Count - 1
                T(I) = Pads(J).Zi
                I += 1
            Next
        End If


        ReDim Preserve T(I - 1)

        T = Maths.Array.RejectSame(T, 0.001)
        Maths.Array.MintoMax(T)

        GetTopDimZi = T
    End Function

    ''' <summary>
    ''' Returns True when either array is Nothing, and False when the lengths differ. Otherwise
    ''' it returns False as soon as one pair of elements differs by more than 0.001.
    ''' </summary>
    Private Function ArrayIsSame(ByVal D() As Double, ByVal D1() As Double) As Boolean
        If D Is Nothing Or D1 Is Nothing Then Return True

        If UBound(D) <> UBound(D1) Then Return False

        Dim I As Integer
        ArrayIsSame = True


        For I = 0 To UBound(D)
            If Math.Abs(D(I) - D1(I)) > 0.001 Then
                ArrayIsSame = False
                Exit For
            End If
        Next
    End Function

End Class
