Imports FormSet
Public Class SpreadWeb
    ''' <summary>
    ''' BarGroup, Plane, BeamInfo, SysDatas, X0, OutLine and InLine are all copied in by GetWebPt
    ''' from its first argument. Every other method reads them, so GetWebPt must run before
    ''' GetSpaces or GetDonut.
    ''' </summary>
    Friend BarGroup As Bars
    Friend BeamInfo As BeamData.Datas
    Private BeamHeight As Double
    Friend Plane As BeamData.PlaneSide
    Private BoxNum As Int32
    Private AlignText As String
    Friend TopMargin As Double
    Friend BottomMargin As Double
    Friend SideMargin As Double
    ''' <summary>
    ''' InLine.BoxNum sets the size of every per-web array. InLine.WebSec.Item(i).WebH supplies the
    ''' web height used to build each face line for donut points.
    ''' </summary>
    Public InLine As BeamData.InLine
    Public OutLine As BeamData.OutLine
    ''' <summary>
    ''' X0 is the longitudinal position passed to every section, beam-height and bar lookup, so all
    ''' results belong to the section at X0.
    ''' </summary>
    Public X0 As Double
    Friend SpanOffsets() As Double
    ''' <summary>
    ''' WebPt holds one entry per web, index 0 to BoxNum inclusive. Index 0 is handled as the left
    ''' outer web and index BoxNum as the right outer web.
    ''' </summary>
    Public WebPt() As BasePtWeb
    ''' <summary>
    ''' MidWebPt holds base points built from the section that GetWebPt rebuilds at X0. It is sized
    ''' by that section's WebSec count, not by BoxNum.
    ''' </summary>
    Private MidWebPt() As BasePtWeb
    Private SysDatas As SystemData.Datas
    ''' <summary>
    ''' LeftWebSpace and RightWebSpace are filled by GetSpaces, one entry per web. For an interior
    ''' web the right entry is simply assigned the left entry.
    ''' </summary>
    Public LeftWebSpace() As SpreadData
    Public RightWebSpace() As SpreadData
    ''' <summary>
    ''' LeftWebSideDonut is only set for web 0 and RightWebSideDonut only for web BoxNum; both are
    ''' assigned in GetDonut.
    ''' </summary>
    Public LeftWebSideDonut As List(Of Entity.Point)
    Public RightWebSideDonut As List(Of Entity.Point)
    ''' <summary>
    ''' WebLeftDonut and WebRightDonut are per-web point lists filled by GetDonut. An entry is
    ''' Nothing when that face's spacing or its SpreadZi is Nothing.
    ''' </summary>
    Public WebLeftDonut() As List(Of Entity.Point)
    Public WebRightDonut() As List(Of Entity.Point)

    Public Sub New()

    End Sub
    Public Sub GetWebPt(ByVal TopLowPt As BasePtXbar, ByVal LowTopPt As BasePtXbar,
                              ByVal LowLowPt As BasePtXbar)
        ' Every later method depends on the fields set below, so when LowTopPt is Nothing they all
        ' stay unset.
        If LowTopPt Is Nothing Then Exit Sub
        Me.BarGroup = TopLowPt.Bars
        Me.Plane = TopLowPt.Edge
        Me.BeamInfo = TopLowPt.Edge.Datas
        Me.SysDatas = Me.BeamInfo.MySys
        Me.X0 = TopLowPt.X0
        Me.OutLine = TopLowPt.OutLine
        Me.InLine = TopLowPt.InLine

        ' The beam height at X0 is needed to build the OutLine for the rebuilt section further
        ' down.
        Me.BeamHeight = Me.BeamInfo.vSection.GetBeamHeight(Me.X0)

        Dim OutSec As DataIO.DataOutSec = Me.OutLine.OutSec
        Me.BoxNum = Me.InLine.BoxNum

        ' ReDim takes an inclusive upper bound, so BoxNum = 2 gives three webs: 0, 1 and 2.
        ReDim Me.WebPt(Me.BoxNum)
        Dim i As Int32
        For i = 0 To Me.BoxNum
            Me.WebPt(i) = New BasePtWeb(i)
            Me.WebPt(i).GetBasePt(TopLowPt, LowTopPt, LowLowPt)
        Next

        ' MaxWebH feeds both the rebuilt InLine and each of the three base-point builders, so all
        ' of them share one web height.
        Dim MaxWebH As Double = Me.BeamInfo.GetMaxWebHeightX(Me.X0)


        ' The order matters here. GetOutPLine must run before the InLine is built from xxOutLine,
        ' and GetInPLines must run before the builders read xxInLine.
        Dim xxOutSec As DataIO.DataOutSec = BeamData.OutSec.GetMidOutSecData(Me.X0, Me.Plane)
        Dim xxOutLine As New BeamData.OutLine(xxOutSec, Me.BeamHeight)
        xxOutLine.GetOutPLine()

        Dim xxInLine As New BeamData.InLine(xxOutLine, Me.Plane, MaxWebH)
        xxInLine.GetInPLines()

        ' Each builder's GetBasePt runs before the builder is handed to BasePtWeb.GetBasePt, which
        ' reads the points it computed.
        Dim BasePtTopDeckLow As New BasePtTopDeckLow(MaxWebH, Me.BarGroup,
                                                 Me.Plane, xxOutLine, xxInLine)
        BasePtTopDeckLow.GetBasePt()

        Dim BasePtLowDeckTop As New BasePtLowDeckTop(MaxWebH, Me.BarGroup,
                                             Me.Plane, xxOutLine, xxInLine)
        BasePtLowDeckTop.GetBasePt()

        Dim BasePtLowDeckLow As New BasePtLowDeckLow(MaxWebH, Me.BarGroup,
                                             Me.Plane, xxOutLine, xxInLine)
        BasePtLowDeckLow.GetBasePt()


        ReDim Me.MidWebPt(xxInLine.WebSec.Count - 1)
        For i = 0 To xxInLine.WebSec.Count - 1
            Me.MidWebPt(i) = New BasePtWeb(i)
            Me.MidWebPt(i).GetBasePt(BasePtTopDeckLow, BasePtLowDeckTop, BasePtLowDeckLow)
        Next


    End Sub
    Private Function GetInWebBarData() As Data
        Dim BarData As Data
        ' The inner-web side bar data at X0 supplies the SpreadSpace used for the inner faces and
        ' the template for every inner-face SpreadData.
        BarData = Data.GetSectionBarI(Me.BeamInfo, Me.BarGroup.XBar.InWebSideXbars, Me.X0)
        Return BarData
    End Function
    ''' <summary>
    ''' GetSpaces needs WebPt from GetWebPt. An outer face is spread from its low-low base point up
    ''' to its top-low point, and the inner face of the same web then reuses those heights. With
    ''' BoxNum = 0 the single web takes only the first branch, so its right face gets inner-face
    ''' spacing.
    ''' </summary>
    Public Sub GetSpaces()
        ReDim Me.LeftWebSpace(Me.BoxNum)
        ReDim Me.RightWebSpace(Me.BoxNum)
        Dim i As Int32
        For i = 0 To Me.BoxNum
            If i = 0 Then
                Me.LeftWebSpace(i) = Me.GetLeftSideSpace(Me.WebPt(0).WebLeftLowLowPt)
                If Me.LeftWebSpace(i) IsNot Nothing Then
                    ' GetSpreadZi must fill the outer face's SpreadZi before GetSideWebSpace reads
                    ' it on the next line.
                    Me.LeftWebSpace(i).GetSpreadZi(Me.LeftWebSpace(i).MinSpace, True)
                    ' Passing the outer face's heights lets the inner face put bars at the same
                    ' levels, within the haunch limits.
                    Me.RightWebSpace(i) = Me.GetSideWebSpace(Me.WebPt(i).WebRightTopLowPt,
                                   Me.WebPt(i).WebRightLowTopPt,
                                   Me.GetInWebBarData.SpreadSpace,
                                   Me.LeftWebSpace(i).SpreadZi)
                End If
            ElseIf i = Me.BoxNum Then
                ' The right outer web mirrors web 0, taking the right face as the outer one and
                ' the left face as the inner one.
                Me.RightWebSpace(i) = Me.GetRightSideSpace(Me.WebPt(Me.BoxNum).WebRightLowLowPt)
                If Me.RightWebSpace(i) IsNot Nothing Then
                    Me.RightWebSpace(i).GetSpreadZi(Me.RightWebSpace(i).MinSpace, True)
                    Me.LeftWebSpace(i) = Me.GetSideWebSpace(Me.WebPt(i).WebLeftTopLowPt,
                              Me.WebPt(i).WebLeftLowTopPt,
                              Me.GetInWebBarData.SpreadSpace,
                              Me.RightWebSpace(i).SpreadZi)
                End If
            Else
                ' An interior web has inner faces on both sides. One spacing is computed and both
                ' faces use the same heights.
                Me.LeftWebSpace(i) = Me.GetMidWebSpace(Me.WebPt(i).WebLeftTopLowPt,
                                       Me.WebPt(i).WebLeftLowTopPt,
                                       Me.GetInWebBarData.SpreadSpace)
                If Me.LeftWebSpace(i) IsNot Nothing Then
                    Me.LeftWebSpace(i).GetSpreadZi(Me.LeftWebSpace(i).MinSpace, True)
                    ' Because of this assignment, both faces of an interior web share a single
                    ' SpreadData.
                    Me.RightWebSpace(i) = Me.LeftWebSpace(i)
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' GetDonut needs LeftWebSpace and RightWebSpace from GetSpaces. An outer face takes its points
    ''' along the corner arc when its radius exceeds 0.001; otherwise it uses the straight face
    ''' line.
    ''' </summary>
    Public Sub GetDonut(Optional ByVal Alignment As Entity.Alignment = Entity.Alignment.Left)
        Dim i As Int32
        Dim BarData As Data = Data.GetSectionBarI(Me.BeamInfo,
                                                  Me.BarGroup.XBar.InWebSideXbars,
                                                  Me.X0)

        Dim BottomBarData As Data
        If Me.BarGroup.BarSet.InWebXBarDivide = SystemData.InWebBarDivideStyle.分段搭接 Then
            BottomBarData = Me.BarGroup.XBar.InWebSideXbars(0)
        Else
            BottomBarData = Nothing
        End If
        Dim OutWebBar As Data
        OutWebBar = Me.BarGroup.XBar.OutWebXBar(0)

        Me.AlignText = Alignment

        ReDim Me.WebLeftDonut(Me.BoxNum)
        ReDim Me.WebRightDonut(Me.BoxNum)

        For i = 0 To Me.BoxNum
            If i = 0 Then
                ' A LeftR1 of 0.001 or less is treated as a sharp corner, so the left face falls
                ' back to the spacing heights.
                If Me.OutLine.OutSec.LeftR1 > 0.001 Then
                    Me.WebLeftDonut(i) = Me.GetLeftArcDonut
                    Me.LeftWebSideDonut = Me.GetLeftArcDonut
                Else
                    Me.WebLeftDonut(i) = Me.GetWebLeftSideDonut(i, Me.LeftWebSpace(i))
                    Me.LeftWebSideDonut = Me.GetWebLeftSideDonut(i, Me.LeftWebSpace(i))
                End If
            Else
                ' For every web except 0, the left face is an inner face and always uses the
                ' straight-line points.
                Me.WebLeftDonut(i) = Me.GetWebLeftSideDonut(i, Me.LeftWebSpace(i))
            End If


            ' The right side mirrors the left: only web BoxNum tests RightR1, and every other web
            ' uses the straight-line points.
            If i = Me.BoxNum Then
                If Me.OutLine.OutSec.RightR1 > 0.001 Then
                    Me.WebRightDonut(i) = Me.GetRightArcDonut
                    Me.RightWebSideDonut = Me.GetRightArcDonut
                Else
                    Me.WebRightDonut(i) = Me.GetWebRightSideDonut(i, Me.RightWebSpace(i))
                    Me.RightWebSideDonut = Me.GetWebRightSideDonut(i, Me.RightWebSpace(i))
                End If

            Else
                Me.WebRightDonut(i) = Me.GetWebRightSideDonut(i, Me.RightWebSpace(i))
            End If


        Next

    End Sub
    ''' <summary>
    ''' MinSpreadSpace and SpreadSpace both read only the first outer-web bar entry, OutWebXBar(0).
    ''' </summary>
    Public ReadOnly Property MinSpreadSpace As Double
        Get
            Return Me.BarGroup.XBar.OutWebXBar(0).MinSpreadSpace
        End Get
    End Property
    Public ReadOnly Property SpreadSpace As Double
        Get
            Return Me.BarGroup.XBar.OutWebXBar(0).SpreadSpace
        End Get
    End Property

    ''' <summary>
    ''' The result starts from the first LowLow bar's LineCenterToPlane. It adds
    ''' BLLBar(0).OutDiameter / 1000 when any section bar is marked DoubleBarIndex.上下叠置, then rounds
    ''' to 3 decimals. For example, 0.085 with OutDiameter 28 gives 0.113.
    ''' </summary>
    Private Function GetLowLowElevation() As Double
        Dim BLLelevation As Double
        Dim BLLBar() As Data = Data.GetSectionBars(Me.BeamInfo,
                                                 Me.BarGroup.XBar.LowLowXBar, Me.X0)
        Dim IsSuperposed As Boolean = False
        Dim i As Int32

        For i = 0 To UBound(BLLBar)

            If BLLBar(i).TheDouble = DoubleBarIndex.上下叠置 Then
                IsSuperposed = True
                Exit For
            End If
        Next

        BLLelevation = Me.BarGroup.XBar.LowLowXBar(0).LineCenterToPlane
        If IsSuperposed = True Then BLLelevation += BLLBar(0).OutDiameter / 1000
        BLLelevation =
         FormatNumber(BLLelevation, 3)
        Return BLLelevation
    End Function
    ''' <summary>
    ''' The range runs from the low-low base point up to web 0's top-low point. The lower end is
    ''' excluded and the upper end is included, aligned Right. If LowLowInWebXBar(0) is 上下叠置, the
    ''' start rises by its Diameter, so BasePt(1) = 0.30 with Diameter 0.02 gives 0.32.
    ''' </summary>
    Private Function GetLeftSideSpace(ByVal BasePt As Double()) As SpreadData
        Dim BarData As SpreadData
        Dim Zi As Double
        BarData = New SpreadData(Me.BarGroup.XBar.OutWebXBar(0))
        Zi = BasePt(1)
        If Me.BarGroup.XBar.LowLowInWebXBar(0).TheDouble = DoubleBarIndex.上下叠置 Then
            Zi += Me.BarGroup.XBar.LowLowInWebXBar(0).Diameter
        End If
        Dim Zj As Double = Me.WebPt(0).WebLeftTopLowPt(1)
        BarData.Zi = Zi
        BarData.Zj = Zj
        BarData.IncludeZi = False
        BarData.IncludeZj = True
        BarData.AlignMode = Entity.Alignment.Right
        Return BarData
    End Function
    ''' <summary>
    ''' GetRightSideSpace mirrors GetLeftSideSpace for the right outer web, using WebPt(BoxNum)'s
    ''' right top-low point as the upper end.
    ''' </summary>
    Private Function GetRightSideSpace(ByVal BasePt As Double()) As SpreadData
        Dim BarData As SpreadData
        Dim Zi As Double
        BarData = New SpreadData(Me.BarGroup.XBar.OutWebXBar(0))
        Zi = BasePt(1)
        If Me.BarGroup.XBar.LowLowInWebXBar(0).TheDouble = DoubleBarIndex.上下叠置 Then
            Zi += Me.BarGroup.XBar.LowLowInWebXBar(0).Diameter
        End If
        Dim Zj As Double = Me.WebPt(Me.BoxNum).WebRightTopLowPt(1)
        BarData.Zi = Zi
        BarData.Zj = Zj
        BarData.IncludeZi = False
        BarData.IncludeZj = True
        BarData.AlignMode = Entity.Alignment.Right
        Return BarData
    End Function
    ''' <summary>
    ''' The inner-face heights are collected in ascending position. First comes the lower corner,
    ''' only when LowSec.MidDY exceeds 0.04. Next come the outer heights lying strictly between Zk +
    ''' 0.03 and ZroadMb - 0.03. Last comes the upper corner, only when TopSec.MidDY exceeds 0.04.
    ''' For example, with Zk 0.5 and ZroadMb 2.0, the inputs 0.52, 0.8 and 1.98 keep only 0.8.
    ''' </summary>
    Private Function GetSideWebSpace(ByVal ToplowPt As Double(), ByVal LowTopPt As Double(),
                          ByVal MinSpace As Double, ByVal InSpreadZi As Double()) As SpreadData

        Dim Addi As Int32
        Dim ZroadMb As Double = ToplowPt(1)
        Dim Zk = LowTopPt(1)
        ' TemZi has 1001 slots and is trimmed to the filled count before it is returned.
        Dim TemZi(1000) As Double
        If Me.InLine.LowSec.MidDY > 0.04 Then
            TemZi(Addi) = LowTopPt(1)
            Addi += 1
        End If
        If InSpreadZi IsNot Nothing Then
            Dim i As Int32
            For i = 0 To UBound(InSpreadZi)
                If InSpreadZi(i) > Zk + 0.03 And InSpreadZi(i) < ZroadMb - 0.03 Then
                    TemZi(Addi) = InSpreadZi(i)
                    Addi += 1
                End If
            Next
        End If
        If Me.InLine.TopSec.MidDY > 0.04 Then
            TemZi(Addi) = ZroadMb
            Addi += 1
        End If


        Dim BB As New SpreadData(Me.GetInWebBarData)

        ' When nothing was collected, SpreadZi is set to Nothing, and GetWebLeftSideDonut and
        ' GetWebRightSideDonut then return Nothing for that face.
        If Addi > 0 Then

            ReDim Preserve TemZi(Addi - 1)
            BB.SpreadZi = CType(TemZi.Clone, Double())
        Else
            BB.SpreadZi = Nothing
        End If
        Return BB
    End Function

    Private Function GetMidWebSpace(ByVal ToplowPt As Double(), ByVal LowTopPt As Double(),
                           ByVal MinSpace As Double) As SpreadData

        Dim SpreadZi() As Double
        Dim i, Addi As Int32
        ' GetMidWebSpace returns Nothing when either point is missing, and GetSpaces then leaves
        ' both faces of that web unset.
        If (ToplowPt Is Nothing Or LowTopPt Is Nothing) Then Return Nothing
        Dim ZroadMb As Double = ToplowPt(1)

        Dim Zk = LowTopPt(1)

        Dim MidWebSec As Boolean = False
        ' MidWebSec is True only when the top haunch depth exceeds 0.04, and it is passed as the
        ' last flag to GetSpreadXi.
        If Me.InLine.TopSec.MidDY > 0.04 Then MidWebSec = True
        ' The spread ends at ZroadMb. Its lower end is cut afterwards by the Zk + 0.03 test below,
        ' not by the -100 passed here.
        SpreadZi = Entity.GetSpread.GetSpreadXi(-100.0, ZroadMb, MinSpace, MinSpace / 4,
                                         Entity.Alignment.Right, True, MidWebSec)
        ' Sorting ascending keeps TemZi in order: the optional lower corner first, then the rising
        ' spread heights.
        Maths.Array.MintoMax(SpreadZi)
        Dim TemZi(UBound(SpreadZi)) As Double

        If Me.InLine.LowSec.MidDY > 0.04 Then
            TemZi(Addi) = LowTopPt(1)
            Addi += 1
        End If

        For i = 0 To UBound(SpreadZi)
            ' Only the lower bound is tested, because the spread already stops at ZroadMb.
            If SpreadZi(i) > Zk + 0.03 Then
                TemZi(Addi) = SpreadZi(i)
                Addi += 1
            End If
        Next

        ' When Addi is 0, this yields an empty array rather than Nothing, so the face ends up with
        ' an empty point list.
        ReDim Preserve TemZi(Addi - 1)

        Dim BB As New SpreadData(Me.GetInWebBarData)

        BB.SpreadZi = CType(TemZi.Clone, Double())
        Return BB
    End Function

    ''' <summary>
    ''' The left corner arc line comes from OutDonutLine. Distances along it run from 0 to its
    ''' length at the first outer-web bar's SpreadSpace, aligned Left, and are then turned into
    ''' points by GetAtPlineDonut.
    ''' </summary>
    Private Function GetLeftArcDonut() As List(Of Entity.Point)
        Dim DonutBL As Entity.Pline

        Dim DonutLineSet As New OutDonutLine(Me.OutLine, Me.BarGroup)

        DonutBL = DonutLineSet.GetLeftWebArcDonutLine
        Dim LineLength As Double = DonutBL.Length


        Dim Space As Double = Me.BarGroup.XBar.OutWebXBar(0).SpreadSpace
        Dim Miles As Double() =
            Entity.GetSpread.GetSpreadXi(0, LineLength, Space,
                                         Space / 2,
                                         Entity.Alignment.Left, True, False)

        Dim Donuts As List(Of Entity.Point) =
            Me.GetAtPlineDonut(DonutBL, Miles)

        Return Donuts
    End Function

    ''' <summary>
    ''' GetRightArcDonut mirrors GetLeftArcDonut on the right corner arc line.
    ''' </summary>
    Private Function GetRightArcDonut() As List(Of Entity.Point)
        Dim DonutLineSet As New OutDonutLine(Me.OutLine, Me.BarGroup)
        Dim DonutBL As Entity.Pline = DonutLineSet.GetRightWebArcDonutLine
        Dim LineLength As Double = DonutBL.Length


        Dim Space As Double = Me.BarGroup.XBar.OutWebXBar(0).SpreadSpace
        Dim Miles As Double() =
            Entity.GetSpread.GetSpreadXi(0, LineLength, Space,
                                         Space / 2,
                                         Entity.Alignment.Left, True, False)

        Dim Donuts As List(Of Entity.Point) =
            Me.GetAtPlineDonut(DonutBL, Miles)

        Return Donuts

    End Function
    ''' <summary>
    ''' The face's SpreadZi heights are sorted ascending, and each one is placed on the left face
    ''' line built for web MidWebId at that web's WebH.
    ''' </summary>
    Public Function GetWebLeftSideDonut(ByVal MidWebId As Int32,
                                    ByVal BarSpace As SpreadData) As List(Of Entity.Point)
        If (BarSpace Is Nothing) OrElse BarSpace.SpreadZi Is Nothing Then Return Nothing

        Dim BarZi() As Double = BarSpace.SpreadZi
        Maths.Array.MintoMax(BarZi)

        Dim DonutL As Entity.Line
        DonutL = DonutLine.GetWebLeftDonutLine(MidWebId,
                                                   Me.InLine.WebSec.Item(MidWebId).WebH,
                                                   Me.BarGroup, Me.InLine)
        Dim Donuts As List(Of Entity.Point)
        Donuts = Me.GetLineDonut(BarZi, DonutL)
        Return Donuts
    End Function

    ''' <summary>
    ''' GetWebRightSideDonut mirrors GetWebLeftSideDonut, using the right face line of web MidWebId.
    ''' </summary>
    Public Function GetWebRightSideDonut(ByVal MidWebId As Int32,
                                     ByVal BarSpace As SpreadData) As List(Of Entity.Point)
        If (BarSpace Is Nothing) OrElse BarSpace.SpreadZi Is Nothing Then Return Nothing

        Dim BarZi() As Double = BarSpace.SpreadZi
        Maths.Array.MintoMax(BarZi)

        Dim DonutL As Entity.Line
        DonutL = DonutLine.GetWebRightDonutLine(MidWebId, Me.InLine.WebSec.Item(MidWebId).WebH,
                                                    Me.BarGroup, Me.InLine)
        Dim Donuts As List(Of Entity.Point)
        Donuts = Me.GetLineDonut(BarZi, DonutL)
        Return Donuts
    End Function

    ''' <summary>
    ''' Each point is where the face line crosses the horizontal line at one height, so the points
    ''' follow the order of BarZi.
    ''' </summary>
    Private Function GetLineDonut(ByVal BarZi() As Double, ByVal SourceL As Entity.Line) As List(Of Entity.Point)


        If BarZi Is Nothing Then Return Nothing
        Dim ptid As Int32
        Dim Donuts As New List(Of Entity.Point)


        For ptid = 0 To UBound(BarZi)
            Dim tPt As New Entity.Point
            tPt.Pt = Me.VOffsetPt(SourceL.ToPline, BarZi(ptid))
            Donuts.Add(tPt)
        Next


        Return Donuts
    End Function

    ''' <summary>
    ''' GetPlineDonut does the same as GetLineDonut, but crosses a polyline directly instead of
    ''' converting a Line.
    ''' </summary>
    Private Function GetPlineDonut(ByVal BarZi() As Double, ByVal SourcePL As Entity.Pline) As List(Of Entity.Point)

        If BarZi Is Nothing Then Return Nothing
        Dim ptid As Int32
        Dim Donuts As New List(Of Entity.Point)

        For ptid = 0 To UBound(BarZi)
            Dim tPt As New Entity.Point
            tPt.Pt = VOffsetPt(SourcePL, BarZi(ptid))
            Donuts.Add(tPt)
        Next
        Return Donuts


    End Function

    ''' <summary>
    ''' First, the cumulative length is written into each vertex's Mile, which changes PL itself.
    ''' Each distance in Li is then located with GetMidPoint. For vertices (0,0), (3,4) and (3,10),
    ''' the Miles are 0, 5 and 11, so Li = 7 falls on the second segment.
    ''' </summary>
    Public Shared Function GetAtPlineDonut(ByVal PL As Entity.Pline, ByVal Li() As Double) As List(Of Entity.Point)

        PL.Pts(0).Mile = 0
        Dim i As Int32
        Dim TotalL As Double, l As Double
        For i = 1 To PL.Pts.Count - 1
            l = Maths.Geometry.Distance(PL.Pts(i - 1).Pt, PL.Pts(i).Pt)
            TotalL += l
            PL.Pts(i).Mile = TotalL
        Next
        Dim Donuts As List(Of Entity.Point) = New List(Of Entity.Point)
        For i = 0 To UBound(Li)
            Dim tPt As New Entity.Point
            tPt.Pt = PL.GetMidPoint(Li(i))
            Donuts.Add(tPt)
        Next

        Return Donuts
    End Function
    Public Shared Function VOffsetPt(ByVal Line1 As Entity.Pline, ByVal Yk As Double) As Double()
        ' The horizontal line at Yk is intersected with Line1, and the crossing point is returned
        ' as the coordinate array.
        Dim Line2 As Entity.Line = Entity.Line.GetHLine(Yk)
        Dim IntersectionPT() As Double = Entity.Cross.GetIntersection(Line1, Line2)
        Return IntersectionPT
    End Function

End Class
