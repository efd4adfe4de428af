Imports DataIO
Imports Guards.FeatureSwitches

''' <summary>
''' Holds one beam's geometry: section size, out-sections, slabs, webs, diaphragms (Grids),
''' holes and arms. Everything is loaded and aligned in the constructors, so the query methods
''' below rely on that finished state. Shared section objects are changed in place, so Webs,
''' Web.Webs and WebGroups all see the same adjusted CenterX values.
''' </summary>
Public Class Datas
    Public MySys As SystemData.Datas
    Public SizeData As BeamSize
    Public vSection As vSection
    Public Segment As Segment
    Public GapX() As Double
    Public OutSec As List(Of DataOutSec)
    Public TopDeck As TopDeck
    Public LowDeck As LowDeck
    Public Web As Web
    ''' <summary>
    ''' One list of sections per web, in the same array as Web.Webs. Index 0 is the reference
    ''' web used for candidate X positions in GetMaxWebHeightX and GetDivideXi.
    ''' </summary>
    Public Webs() As List(Of WebSec)
    Public Grids As List(Of DataGrid)
    Public WebGroups() As WebGroup
    Public Holes As Holes
    Public Arm() As ArmData
    Public UserID As String
    Public BeamDir As String
    Public BeamID As String
    Public RailWay As Boolean
    ''' <summary>
    ''' Whether the elevation dimensions the outer section (BeamVertical.DimOutSection); off until a
    ''' caller sets it.
    ''' </summary>
    Public DimOutSection As Boolean
    ''' <summary>
    ''' A single reader reused for every input. Each read needs SetData on the target object
    ''' first and then Input, so the order of these two calls matters.
    ''' </summary>
    Dim BIn As BeamMain
    ''' <summary>
    ''' Reads the beam size from input, then builds everything else from it. SizeData.GetData
    ''' must run before GetMainData, because every later step reads its spans, lengths and
    ''' support distances.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
        BIn = New BeamMain(UserID, BeamDir, BeamID, RailWay)
        SizeData = New BeamSize
        BIn.SetData(SizeData)
        BIn.Input()
        SizeData.GetData()
        GetMainData()
    End Sub
    ''' <summary>
    ''' Takes an already-filled BeamSize instead of reading one. Only the reader for the
    ''' remaining inputs is created here.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize)
        Me.UserID = Size.UserID
        Me.BeamDir = Size.BeamDir
        Me.BeamID = Size.BeamID
        Me.RailWay = Size.RailWay
        SizeData = Size
        BIn = New BeamMain(UserID, BeamDir, BeamID, RailWay)
        GetMainData()
    End Sub
    ''' <summary>
    ''' Segment.GetUnit runs before the arm data and GapX are taken from Segment.
    ''' vSection.GetOutline runs before GetBeamData, and later height queries depend on both.
    ''' GetBeamData comes last because it needs SizeData for absolute positions.
    ''' </summary>
    Private Sub GetMainData()
        MySys = New SystemData.Datas(Me.BIn.UserID)
        MySys.GetData()
        Segment = New Segment(SizeData)
        Segment.GetUnit()
        Arm = Segment.DivideData.GetArmData(SizeData)
        GapX = Segment.GetGapX
        Holes = New Holes(UserID, BeamDir, BeamID, RailWay)
        Holes.Input()
        vSection = New vSection(SizeData)
        vSection.GetOutline()
        GetBeamData()
    End Sub
    Public Property StartPierMile As Double
    ''' <summary>
    ''' Distance of the beam's start side from the start pier, for example 100 + 0.6 = 100.6
    ''' when LeftGap is 0.6.
    ''' </summary>
    Public ReadOnly Property BeamStartSideX As Double
        Get
            Return StartPierMile + SizeData.LeftGap
        End Get
    End Property
    Public Property FatalError As Boolean
    ''' <summary>
    ''' Loads slabs, diaphragms and webs, then snaps slab and web boundaries to the diaphragm
    ''' faces before grouping the web sections. The grouping must run after the snapping,
    ''' because it reads the adjusted CenterX values.
    ''' </summary>
    Private Sub GetBeamData()
        Dim ctldeck As New DataTopDeck
        BIn.SetData(ctldeck)
        BIn.Input()
        ' Converts the input positions to absolute X along the beam, measured against
        ' SizeData.
        ctldeck.GetAbsolutX(SizeData)
        TopDeck = New TopDeck(ctldeck.Datas)
        Dim cblDeck As New DataLowDeck
        BIn.SetData(cblDeck)
        BIn.Input()
        ' The bottom slab is handled as a DataTopDeck, so it uses the same absolute-X
        ' conversion and Datas list as the top slab.
        CType(cblDeck, DataTopDeck).GetAbsolutX(SizeData)
        LowDeck = New LowDeck(CType(cblDeck, DataTopDeck).Datas)
        OutSec = DataOutSec.GetDatas(SizeData)
        Grids = DataGrid.GetDatas(SizeData)
        If Grids IsNot Nothing AndAlso Grids.Count > 0 Then
            ' The first and last diaphragms always get a zero angle, whatever the input says.
            Grids(0).Angle = 0
            Grids(Grids.Count - 1).Angle = 0
            ' For each diaphragm, any slab section boundary that falls strictly inside its
            ' widened band moves to the nearer band edge. For example, X0 = 20, Thickness =
            ' 0.4 and tDx = 0.5 give a band from 19.3 to 20.7. A section at 19.5 moves to
            ' 19.3, one at 20.2 moves to 20.7, and one exactly at 20 stays.
            For i As Integer = 0 To Grids.Count - 1
                Dim xK As Double = Grids(i).X0
                Dim GridXStart As Double = Grids(i).X0 - Grids(i).Thickness / 2 - Grids(i).tDx
                Dim GridXEnd As Double = Grids(i).X0 + Grids(i).Thickness / 2 + Grids(i).tDx
                For j As Integer = 0 To Me.TopDeck.Datas.Count - 1
                    If TopDeck.Datas(j).X0 > GridXStart AndAlso TopDeck.Datas(j).X0 < xK Then
                        ' The element is copied out, changed and stored back, which is what
                        ' makes the change stick when the element type is a structure.
                        Dim sect = TopDeck.Datas(j)
                        sect.X0 = GridXStart
                        TopDeck.Datas(j) = sect
                    End If
                    If TopDeck.Datas(j).X0 > xK AndAlso TopDeck.Datas(j).X0 < GridXEnd Then
                        Dim sect = TopDeck.Datas(j)
                        sect.X0 = GridXEnd
                        TopDeck.Datas(j) = sect
                    End If
                Next
                ' The bottom slab uses its own widening bDx instead of tDx. The diaphragm
                ' centre xK stays the same.
                GridXStart = Grids(i).X0 - Grids(i).Thickness / 2 - Grids(i).bDx
                GridXEnd = Grids(i).X0 + Grids(i).Thickness / 2 + Grids(i).bDx
                For j As Integer = 0 To Me.LowDeck.Datas.Count - 1
                    If LowDeck.Datas(j).X0 > GridXStart AndAlso LowDeck.Datas(j).X0 < xK Then
                        Dim sect = LowDeck.Datas(j)
                        sect.X0 = GridXStart
                        LowDeck.Datas(j) = sect
                    End If
                    If LowDeck.Datas(j).X0 > xK AndAlso LowDeck.Datas(j).X0 < GridXEnd Then
                        Dim sect = LowDeck.Datas(j)
                        sect.X0 = GridXEnd
                        LowDeck.Datas(j) = sect
                    End If
                Next
            Next
        End If
        Dim RBWeb As New DataWeb
        BIn.SetData(RBWeb)
        BIn.Input()
        RBWeb.GetAbsolutX(SizeData)
        Web = New Web(SizeData, RBWeb.MidWebNum, RBWeb.Datas)
        Webs = Web.Webs
        If Webs IsNot Nothing AndAlso Grids IsNot Nothing Then
            ' Only interior webs (not the first or last) and interior diaphragms (not the
            ' first or last) are checked. VB's And binds tighter than Or, so each test reads
            ' "strictly inside the diaphragm, or within 0.02 of its face".
            For i As Integer = 1 To UBound(Webs) - 1
                If Webs(i) IsNot Nothing AndAlso Webs(i).Count > 0 Then
                    For j As Integer = 1 To Grids.Count - 2
                        Dim LegXi = Grids(j).X0 - Grids(j).Thickness / 2
                        Dim LegXj = Grids(j).X0 + Grids(j).Thickness / 2
                        If Webs(i)(0).X0 > LegXi And Webs(i)(0).X0 < LegXj Or Math.Abs(Webs(i)(0).X0 - LegXi) < 0.02 Then
                            ' Only CenterX moves, and X0 keeps the input position. For
                            ' example, a diaphragm at 30 with thickness 0.6 has its left face
                            ' at 29.7, so a first section at 29.8 gets CenterX 29.72.
                            Webs(i)(0).CenterX = LegXi + 0.02
                        End If
                        If Webs(i)(Webs(i).Count - 1).X0 > LegXi And Webs(i)(Webs(i).Count - 1).X0 < LegXj Or Math.Abs(Webs(i)(Webs(i).Count - 1).X0 - LegXj) < 0.02 Then
                            Webs(i)(Webs(i).Count - 1).CenterX = LegXj - 0.02
                        End If
                    Next
                End If
            Next
        End If
        WebGroups = GetInSectionGroup()
    End Sub
    Public Function GetGridCenterX() As Double()
        ' Returns the diaphragm centres sorted ascending, skipping Nothing entries. The result
        ' is Nothing when Grids is Nothing or holds no usable entry.
        Dim xK() As Double, d As Integer
        If Grids Is Nothing Then Return Nothing
        ReDim xK(Grids.Count - 1)
        d = 0
        For i As Integer = 0 To Grids.Count - 1
            If Grids(i) IsNot Nothing Then
                xK(d) = Grids(i).X0
                d += 1
            End If
        Next
        If d > 0 Then
            ReDim Preserve xK(d - 1)
            Maths.Array.MintoMax(xK)
        Else
            xK = Nothing
        End If
        Return xK
    End Function
    Public Property LineFileIndex As String
    ''' <summary>
    ''' Checks each input category in turn and adds one message per problem. Msg.DataFatalErr is
    ''' reset before each category, so a category's success message depends only on its own
    ''' checks. FatalError collects the result over all categories.
    ''' </summary>
    Public Sub CheckData(Msg As FormSet.ShowMsg)
        FatalError = False
        SizeData.CheckData(Msg)
        If Msg.DataFatalErr Then FatalError = True
        Dim L As Double = SizeData.SumL
        ' This reset means a fatal result from SizeData.CheckData does not block the
        ' out-section success message.
        Msg.DataFatalErr = False
        If OutSec Is Nothing OrElse OutSec.Count = 0 Then
            Msg.AddMsg(GetStr(150), False)
            Msg.DataFatalErr = True
            FatalError = True
        Else
            ' Out-sections must cover the whole beam from 0 to SumL, within 0.0001 at each
            ' end.
            If OutSec(0).X0 > 0.0001 Or OutSec(OutSec.Count - 1).X0 < L - 0.0001 Then
                Msg.AddMsg(GetStr(188), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            For i As Integer = 0 To OutSec.Count - 1
                DataOutSec.CheckOutData(i + 1, OutSec(i), Msg)
            Next
        End If
        If Not Msg.DataFatalErr Then Msg.AddMsg(GetStr(234), False) Else FatalError = True
        Msg.DataFatalErr = False
        If Me.TopDeck Is Nothing OrElse TopDeck.Datas Is Nothing OrElse TopDeck.Datas.Count = 0 Then
            Msg.AddMsg(GetStr(258), False)
            Msg.DataFatalErr = True
            FatalError = True
        Else
            If TopDeck.Datas(0).X0 > 0.0001 Or TopDeck.Datas(TopDeck.Datas.Count - 1).X0 < L - 0.0001 Then
                Msg.AddMsg(GetStr(298), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            For i As Integer = 0 To Me.TopDeck.Datas.Count - 1
                ' A slab thickness below 0.001 counts as zero and is fatal.
                If TopDeck.Datas(i).H < 0.001 Then
                    Msg.AddMsg(GetStr(342) & i + 1 & GetStr(362), False)
                    Msg.DataFatalErr = True
                    FatalError = True
                End If
            Next
        End If
        If Not Msg.DataFatalErr Then Msg.AddMsg(GetStr(380), False)
        Msg.DataFatalErr = False
        If Me.LowDeck Is Nothing OrElse LowDeck.Datas Is Nothing OrElse LowDeck.Datas.Count = 0 Then
            Msg.AddMsg(GetStr(402), False)
            Msg.DataFatalErr = True
            FatalError = True
        Else
            If LowDeck.Datas(0).X0 > 0.0001 Or LowDeck.Datas(LowDeck.Datas.Count - 1).X0 < L - 0.0001 Then
                Msg.AddMsg(GetStr(442), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            For i As Integer = 0 To Me.LowDeck.Datas.Count - 1
                If LowDeck.Datas(i).H < 0.001 Then
                    Msg.AddMsg(GetStr(486) & i + 1 & GetStr(506), False)
                    Msg.DataFatalErr = True
                    FatalError = True
                End If
            Next
        End If
        If Not Msg.DataFatalErr Then Msg.AddMsg(GetStr(524), False)
        Msg.DataFatalErr = False
        If Me.Web.Webs Is Nothing OrElse Me.Web.Webs.Length = 0 Then
            Msg.AddMsg(GetStr(546), False)
            Msg.DataFatalErr = True
            FatalError = True
        Else
            ' The web groups together must start at 0 and end at SumL, with the same 0.0001
            ' tolerance.
            If WebGroups(0).StartX > 0.0001 Or WebGroups(UBound(WebGroups)).EndX < L - 0.0001 Then
                Msg.AddMsg(GetStr(586), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            For i As Integer = 0 To UBound(Me.Web.Webs)
                ' A section with WebH below 0.001 only gets a message. The web becomes fatal
                ' only when fewer than two usable sections remain, because at least two points
                ' are needed to span a range.
                Dim n As Integer = 0 'WebSec有效参数的个数
                For j As Integer = 0 To Me.Web.Webs(i).Count - 1
                    If Web.Webs(i)(j).WebH < 0.001 Then
                        Msg.AddMsg(GetStr(630) & i + 1 & GetStr(646) & j + 1 & GetStr(658), False)
                    Else
                        n += 1
                    End If
                Next
                If n < 2 Then
                    Msg.AddMsg(GetStr(700) & i + 1 & GetStr(716), False)
                    Msg.DataFatalErr = True
                    FatalError = True
                End If
            Next
        End If
        If Not Msg.DataFatalErr Then Msg.AddMsg(GetStr(740), False)
        Msg.DataFatalErr = False
        If Grids Is Nothing OrElse Grids.Count = 0 Then
            Msg.AddMsg(GetStr(762), False)
            Msg.DataFatalErr = True
            FatalError = True
        Else
            For i As Integer = 0 To Grids.Count - 1
                If Grids(i).Thickness < 0.001 Then
                    Msg.AddMsg(GetStr(798) & i + 1 & GetStr(818), False)
                    Msg.DataFatalErr = True
                    FatalError = True
                End If
                ' A diaphragm angle over 60 degrees is fatal, while over 50 is only a warning.
                ' For example, 55 gives a warning and 65 gives a fatal error.
                If Math.Abs(Grids(i).Angle) > 60 Then
                    Msg.AddMsg(GetStr(878) & i + 1 & GetStr(898), False)
                    Msg.DataFatalErr = True
                    FatalError = True
                ElseIf Math.Abs(Grids(i).Angle) > 50 Then
                    Msg.AddMsg(GetStr(836) & i + 1 & GetStr(856), False)
                End If
            Next
            ' The first diaphragm's left face must not lie further in than the left support
            ' distance. The next check applies the same rule to the last diaphragm and the
            ' right end.
            If Grids(0).X0 - Grids(0).Thickness / 2 > SizeData.LeftSupportToSide Then
                Msg.AddMsg(GetStr(922) & 1 & GetStr(938), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            If SizeData.SumL - (Grids(Grids.Count - 1).X0 + Grids(Grids.Count - 1).Thickness / 2) > SizeData.RightSupportToSide Then
                Msg.AddMsg(GetStr(976), False)
                Msg.DataFatalErr = True
                FatalError = True
            End If
            ' Every pair of diaphragms is compared as closed intervals, so faces that just
            ' touch count as overlapping. For example, [9.7, 10.3] and [10.1, 10.9] overlap.
            For i As Integer = 0 To Grids.Count - 2
                Dim GridXi As Double = Grids(i).X0 - Grids(i).Thickness / 2
                Dim GridXj As Double = Grids(i).X0 + Grids(i).Thickness / 2
                For j As Integer = i + 1 To Grids.Count - 1
                    Dim xj As Double = Grids(j).X0 - Grids(j).Thickness / 2
                    Dim Xk As Double = Grids(j).X0 + Grids(j).Thickness / 2
                    If Xk >= GridXi And xj <= GridXj Then
                        Msg.AddMsg(GetStr(1030) & i + 1 & GetStr(1046) & j + 1 & GetStr(1060), False)
                        Msg.DataFatalErr = True
                        FatalError = True
                    End If
                Next
            Next
        End If
        If Not Msg.DataFatalErr Then Msg.AddMsg(GetStr(1074), False)

    End Sub
    ''' <summary>
    ''' Finds the section interval of one web (the Web parameter, not the field) that contains
    ''' Xk. It then returns, through SecStartX and SecEndX, the bounds of the WebGroup holding
    ''' that interval's start X0. The list needs at least two sections. If no group matches, the
    ''' ByRef values keep whatever the caller passed in.
    ''' </summary>
    Public Sub GetInSectionRange(Xk As Double, Web As List(Of WebSec), ByRef SecStartX As Double, ByRef SecEndX As Double)
        Dim d As Integer, x1, x2 As Double, Fi As Boolean
        ' A point before the first CenterX uses the first interval, and one past the last uses
        ' the last interval, each with a 0.001 tolerance.
        If Xk - 0.001 < Web(0).CenterX Then
            d = 0
        ElseIf Xk + 0.001 > Web(Web.Count - 1).CenterX Then
            d = Web.Count - 2
        Else
            Fi = False
            ' Two sections less than 0.01 apart mark a step at one point. A point sitting on
            ' that pair goes to the neighbouring long interval, not the tiny one. For example,
            ' with CenterX 0, 10, 10.005 and 20, Xk = 10 gives d = 0 and Xk = 10.005 gives d =
            ' 2.
            For i As Integer = 0 To Web.Count - 2
                x1 = Web(i).CenterX
                x2 = Web(i + 1).CenterX
                If i > 0 And x2 - x1 < 0.01 AndAlso x2 - x1 < x1 - Web(i - 1).CenterX AndAlso Math.Abs(Xk - x1) < 0.0001 Then
                    d = i - 1
                    Fi = True
                    Exit For
                ElseIf i < Web.Count - 2 And x2 - x1 < 0.01 AndAlso x2 - x1 < Web(i + 2).CenterX - x2 AndAlso Math.Abs(Xk - x2) < 0.0001 Then
                    d = i + 1
                    Fi = True
                    Exit For
                End If
            Next
            If Not Fi Then
                ' The ordinary search uses X0, not CenterX, with intervals closed at the start
                ' and open at the end. If nothing matches, d stays 0.
                For i As Integer = 0 To Web.Count - 2
                    If Xk >= Web(i).X0 And Xk < Web(i + 1).X0 Then
                        d = i
                        Exit For
                    End If
                Next
            End If
        End If
        Xk = Web(d).X0
        For i As Integer = 0 To UBound(WebGroups)
            If Xk >= WebGroups(i).StartX And Xk <= WebGroups(i).EndX Then
                SecStartX = WebGroups(i).StartX
                SecEndX = WebGroups(i).EndX
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the segment whose interval (DivideXi, DivideXj] holds Xk. Points before the
    ''' first or after the last segment clamp to that segment. If Xk falls in no interval, Xi
    ''' and Xj are left unchanged.
    ''' </summary>
    Public Sub GetSegmentRange(Xk As Double, ByRef Xi As Double, ByRef Xj As Double)
        If Xk <= Segment.DivideXi(0) Then
            Xi = Segment.DivideXi(0)
            Xj = Segment.DivideXj(0)
        ElseIf Xk >= Segment.DivideXj(UBound(Segment.DivideXj)) Then
            Xi = Segment.DivideXi(UBound(Segment.DivideXj))
            Xj = Segment.DivideXj(UBound(Segment.DivideXj))
        Else
            For i As Integer = 0 To UBound(Segment.DivideXj)
                If Xk > Segment.DivideXi(i) And Xk <= Segment.DivideXj(i) Then
                    Xi = Segment.DivideXi(i)
                    Xj = Segment.DivideXj(i)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Cuts the beam into ranges at every web's first and last point, after snapping those
    ''' points to diaphragm centres. Each range lists the webs that have at least two sections
    ''' inside it. For example, full-length webs plus one web from 20 to 60, with diaphragms
    ''' there, give the cuts 0, 20, 60 and SumL, which make three groups.
    ''' </summary>
    Public Function GetInSectionGroup() As WebGroup()
        If Me.Web.Webs Is Nothing OrElse Me.Web.Webs.Length = 0 Then Return Nothing
        Dim n() As WebGroup, d As Integer
        Dim w() As List(Of WebSec), Xk() As Double, Xi As Double, Xj As Double
        ' There is room for 1001 end points, which is two per web.
        ReDim Xk(1000)
        d = 0
        For i As Integer = 0 To UBound(Webs)
            If Webs(i) IsNot Nothing AndAlso Webs(i).Count > 0 Then
                ' Snapping writes back into the shared section objects, so later readers of
                ' Webs see the snapped CenterX.
                Webs(i)(0).CenterX = GetCenterX(Webs(i)(0).CenterX)
                Xk(d) = Webs(i)(0).CenterX
                d += 1
                Webs(i)(Webs(i).Count - 1).CenterX = GetCenterX(Webs(i)(Webs(i).Count - 1).CenterX)
                Xk(d) = Webs(i)(Webs(i).Count - 1).CenterX
                d += 1
            End If
        Next
        ReDim Preserve Xk(d - 1)
        ' End points closer than 0.001 merge into one, and each neighbouring pair of the
        ' sorted list becomes a group. A single distinct point gives an empty array.
        Xk = Maths.Array.RejectSame(Xk, 0.001)
        Maths.Array.MintoMax(Xk)
        ReDim n(UBound(Xk) - 1)
        For i As Integer = 0 To UBound(Xk) - 1
            Xi = Xk(i)
            Xj = Xk(i + 1)
            n(i) = New WebGroup
            ReDim w(UBound(Me.Web.Webs))
            For j As Integer = 0 To UBound(Me.Web.Webs)
                If Webs(j) IsNot Nothing AndAlso Webs(j).Count > 0 Then
                    w(j) = New List(Of WebSec)
                    For K As Integer = 0 To Webs(j).Count - 1
                        ' The ±0.0001 margin means sections at a shared boundary belong to
                        ' both neighbouring groups.
                        If Webs(j)(K).CenterX >= Xi - 0.0001 And Webs(j)(K).CenterX <= Xj + 0.0001 Then
                            w(j).Add(Webs(j)(K))
                        End If
                    Next
                End If
            Next
            If w Is Nothing Then Continue For
            d = 0
            n(i) = New WebGroup
            n(i).StartX = Xi
            n(i).EndX = Xj
            n(i).LimitedXi = Xi
            n(i).LimitedXj = Xj
            ' A group touching the beam's start or end zone gets the open limit −1000 or 1000
            ' instead of its real edge.
            If Grids IsNot Nothing AndAlso Grids.Count > 0 AndAlso n(i).LimitedXi < Grids(0).X0 + Grids(0).Thickness / 4 Then n(i).LimitedXi = -1000
            If Grids IsNot Nothing AndAlso Grids.Count > 0 AndAlso n(i).LimitedXj > SizeData.SumL - Grids(Grids.Count - 1).Thickness / 4 Then n(i).LimitedXj = 1000
            ' Only webs with two or more sections in the range are kept, packed to the front.
            ' The index in n(i).Webs therefore no longer equals the web's index in Webs.
            Dim w2(UBound(w)) As List(Of WebSec)
            For j As Integer = 0 To w.Length - 1
                If w(j) IsNot Nothing AndAlso w(j).Count >= 2 Then
                    w2(d) = w(j)
                    d += 1
                End If
            Next
            If d > 0 Then
                ReDim Preserve w2(d - 1)
                n(i).Webs = CType(w2.Clone, List(Of WebSec)())
            Else
                w2 = Nothing
                n(i).Webs = Nothing
            End If
        Next
        Return n
    End Function
    ''' <summary>
    ''' Snaps an X to the nearer of the two diaphragm centres around it. Within a quarter of a
    ''' thickness of the first or last diaphragm, it goes to 0 or SumL. For example, with
    ''' centres 0.5 (thickness 1.2) and 32.5, 0.6 gives 0 and 31 gives 32.5. A value in neither
    ''' case is returned unchanged.
    ''' </summary>
    Private Function GetCenterX(Xk As Double) As Double
        Dim d As Double = Xk
        If Grids Is Nothing OrElse Grids.Count = 0 Then Return d
        If Xk < Grids(0).X0 + Grids(0).Thickness / 4 Then
            d = 0
        ElseIf Xk >= SizeData.SumL - Grids(Grids.Count - 1).Thickness / 4 Then
            d = SizeData.SumL
        Else
            For i As Integer = 1 To Grids.Count - 1
                If Xk >= Grids(i - 1).X0 And Xk <= Grids(i).X0 Then
                    Dim x1 = Math.Abs(Xk - Grids(i - 1).X0)
                    Dim x2 = Math.Abs(Xk - Grids(i).X0)
                    If x1 < x2 Then
                        d = Grids(i - 1).X0
                    Else
                        d = Grids(i).X0
                    End If
                    Exit For
                End If
            Next
        End If
        Return d
    End Function
    ''' <summary>
    ''' Finds, within the construction unit that holds Xi, the X where the clear web height is
    ''' greatest. When no unit holds Xi, or the unit is shorter than 0.01, the whole beam from 0
    ''' to SumL is searched.
    ''' </summary>
    Public Function GetMaxWebHeightX(ByVal Xi As Double) As Double
        Dim x1 As Double, x2 As Double
        For i As Integer = 0 To UBound(Segment.ConUnits)
            Dim z As Double = Segment.ConUnits(i).LeftX
            Dim z2 As Double = Segment.ConUnits(i).RightX
            If Xi >= z - 0.001 And Xi <= z2 + 0.001 Then
                x1 = z
                x2 = z2
                Exit For
            End If
        Next
        If (x2 - x1) < 0.01 Then
            x1 = 0
            x2 = SizeData.SumL
        End If
        Dim Xk() As Double
        Dim d As Integer
        ReDim Xk(1000)
        d = 0
        ' Candidates are the range ends plus the reference web's section positions strictly
        ' inside the range, up to 1001 points.
        Xk(d) = x1
        d += 1
        For i As Integer = 0 To Web.Webs(0).Count - 1
            Dim XZ As Double = Web.Webs(0)(i).X0
            If XZ > x1 And XZ < x2 Then
                Xk(d) = XZ
                d += 1
            End If
        Next
        Xk(d) = x2
        d += 1
        ReDim Preserve Xk(d - 1)
        Dim MaxH As Double = 0
        For i As Integer = 0 To UBound(Xk)
            Dim hCpy As Double = vSection.GetBeamHeight(Xk(i))
            Dim d1 As DeckSecData = TopDeck.GetMidDeck(Xk(i))
            Dim d2 As DeckSecData = LowDeck.GetMidDeck(Xk(i))
            Dim hMax1 As Double = d1.H
            Dim dy1 As Double = Math.Max(d1.SideDY, d1.MidDY)
            Dim hMax2 As Double = d2.H
            Dim dy2 As Double = Math.Max(d2.SideDY, d2.MidDY)
            ' The clear height is the beam height minus each slab's thickness and the larger
            ' of its side and middle offsets. For example, 3.0 − 0.25 − 0.3 − 0.3 − 0.2 =
            ' 1.95.
            Dim hTotal As Double = hCpy - hMax1 - dy1 - hMax2 - dy2
            ' Ties keep the first X found. If no candidate is above zero, the function returns
            ' its default of 0.
            If MaxH < hTotal Then
                MaxH = hTotal
                GetMaxWebHeightX = Xk(i)
            End If
        Next
    End Function
    ''' <summary>
    ''' Gives the top slab section and web sections at the middle of the span that holds Xk, for
    ''' the chosen side. Points at or before 0 use the first span, and points at or after SumL
    ''' use the last.
    ''' </summary>
    Public Sub GetMidSpanSec(Xk As Double, Edge As PlaneSide, ByRef TopDeckK As DeckSecData, ByRef WebK As List(Of WebSec))
        Dim Xj As Double
        If Xk <= 0 Then
            Xj = (SizeData.SpanXI(0) + SizeData.SpanXJ(0)) / 2
        ElseIf Xk >= SizeData.SumL Then
            Xj = (SizeData.SpanXI(UBound(SizeData.SpanXI)) + SizeData.SpanXJ(UBound(SizeData.SpanXI))) / 2
        Else
            ' The loop does not stop, so an X on a shared span end takes the later span. If no
            ' span matches, Xj stays 0. For example, a span from 0 to 32 gives 16.
            For i As Integer = 0 To UBound(SizeData.SpanXI)
                If Xk >= SizeData.SpanXI(i) And Xk <= SizeData.SpanXJ(i) Then
                    Xj = (SizeData.SpanXI(i) + SizeData.SpanXJ(i)) / 2
                End If
            Next
        End If
        TopDeckK = Me.TopDeck.GetMidDeck(Xj)
        WebK = Web.GetMidWeb(Edge, Xj)
    End Sub
    ''' <summary>
    ''' Merges the section X positions of both slabs, the reference web and GapX into one
    ''' ascending list of division points.
    ''' </summary>
    Public Function GetDivideXi() As Double()
        Dim dou() As Double = Nothing
        Dim dou2() As Double
        dou2 = Me.TopDeck.GetDeckSecXi
        dou = Maths.Array.AddArray(dou, dou2)
        dou2 = Me.LowDeck.GetDeckSecXi
        dou = Maths.Array.AddArray(dou, dou2)
        dou2 = Web.GetWebSecXi(Web.Webs(0))
        dou = Maths.Array.AddArray(dou, dou2)
        dou = Maths.Array.AddArray(dou, GapX)
        dou = Maths.Array.RejectSame(dou, 0.001)
        Maths.Array.MintoMax(dou)
        Return dou
    End Function
End Class
