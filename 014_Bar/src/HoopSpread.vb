''' <summary>
''' Holds the hoop layout for each web between StartX and EndX. Nothing is computed until
''' GetHoopSpread runs. The input fields are set once by the constructor and read by every instance
''' method.
''' </summary>
Public Class HoopSpread
    ''' <summary>
    ''' One list per web, indexed like WebCenterline. An entry stays Nothing when GetSpace finds no
    ''' zone on that web.
    ''' </summary>
    Public OutHoopSpace() As List(Of SpreadData)
    ''' <summary>
    ''' Paired hoops built by GetMidSpace from OutHoopSpace, one list per web. Single-bar zones add
    ''' no entry here.
    ''' </summary>
    Public MidHoopSpace() As List(Of SpreadData)
    Private MyBars As Bars
    Private StartX As Double
    Private EndX As Double
    Private Edge As BeamData.PlaneSide
    Private BeamDatas As BeamData.Datas
    Private SysDatas As SystemData.Datas
    ''' <summary>
    ''' One polyline per web. Index 0 and the last index are treated as the outer webs when the side
    ''' line is offset in GetSpace.
    ''' </summary>
    Private WebCenterline() As Entity.Pline
    ''' <summary>
    ''' Outer diameter of the crossing bar. It is divided by 1000 wherever it is used in a
    ''' clearance.
    ''' </summary>
    Private OutDiameter As Integer
    ''' <summary>
    ''' Only stores the inputs. BeamDatas and SysDatas are both reached through Edge, so later calls
    ''' see that edge's beam and system settings.
    ''' </summary>
    Sub New(ByVal Bars As Bars, ByVal Edge As BeamData.PlaneSide, ByVal WebCenterline() As Entity.Pline,
            ByVal XbarOutDiameter As Integer, ByVal StartX As Double, ByVal EndX As Double)
        MyBars = Bars
        Me.Edge = Edge
        BeamDatas = Edge.Datas
        Me.WebCenterline = WebCenterline
        SysDatas = BeamDatas.MySys
        Me.StartX = StartX
        Me.EndX = EndX
        OutDiameter = XbarOutDiameter
    End Sub

    ''' <summary>
    ''' Order matters here: GetMidSpace reads the SpreadZi values that GetOutSpace produced.
    ''' MidSpace also writes CenterZi and DrawingZi back onto the outer zones, which GetDrawingXi
    ''' reads later.
    ''' </summary>
    Public Sub GetHoopSpread()
        OutHoopSpace = GetOutSpace(MyBars.WebBar.HoopBars, StartX, EndX)
        MidHoopSpace = GetMidSpace(OutHoopSpace, SysDatas.ScaleK)
        If SysDatas.SetBar.DoubleHoopStyle = SystemData.DoubleHoopStyleID.大箍套小箍 Then
            For i As Integer = 0 To UBound(MidHoopSpace)
                If MidHoopSpace(i) Is Nothing Then Continue For
                For j As Integer = 0 To MidHoopSpace(i).Count - 1
                    ' Index is a String, so + concatenates. For example, "N5" becomes "N51000" for
                    ' every paired hoop, so they are listed apart from the outer hoops.
                    MidHoopSpace(i)(j).Bar.Index = MyBars.WebBar.HoopBar(0).Index + "1000"
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' 获取箍筋分布系数，其结果已判断不与水平筋冲突，在水平筋的间距内
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOutSpace(ByVal i() As Bar.Data, ByVal StartX As Double, ByVal EndX As Double) As List(Of SpreadData)()
        ' A range shorter than 0.1 or a missing bar set gives Nothing for all webs.
        If EndX - StartX < 0.1 Then Return Nothing
        If i Is Nothing Then Return Nothing
        Dim BarIndex(UBound(i)) As String
        For J = 0 To UBound(i)
            BarIndex(J) = i(J).Index
        Next

        Dim Zi, Zj, Dm As Double
        Dm = SysDatas.LongScale
        Dim HoopSpaces(UBound(WebCenterline)) As List(Of SpreadData)

        BarIndex = Maths.Array.RejectSame(BarIndex)


        Dim PlaneP0 As Entity.Pline = Edge.GetCrossLineAlignGrid(StartX, 0)
        Dim PlaneP1 As Entity.Pline = Edge.GetCrossLineAlignGrid(EndX, 0)
        Dim xx() As Double
        Dim yy() As Double
        Dim Space As List(Of SpreadData)

        ' Each web gets its own Zi..Zj. The cross lines at StartX and EndX are aligned to the grid
        ' and may be skewed, so they meet each web centerline, extended 100 at both ends, at
        ' different mileages. These are measured along the centre curve from BeamStartSideX.
        For J As Integer = 0 To UBound(WebCenterline)
            xx = Entity.Cross.GetIntersection(PlaneP0, WebCenterline(J).Extend(100, 100))
            yy = Entity.Cross.GetIntersection(PlaneP1, WebCenterline(J).Extend(100, 100))
            Zi = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(xx) - BeamDatas.BeamStartSideX
            Zj = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(yy) - BeamDatas.BeamStartSideX
            Space = GetSpace(J, BeamDatas.Grids, i, Zi, Zj)
            If Space IsNot Nothing Then
                HoopSpaces(J) = New List(Of SpreadData)
                For K As Integer = 0 To Space.Count - 1
                    ' Zones with Dz of 0.01 or less, or whose GetSpreadZi yields no positions, are
                    ' dropped. A web can therefore end up with an empty list rather than Nothing.
                    If Space(K).Dz > 0.01 Then
                        Space(K).GetSpreadZi(Space(K).MinSpace)
                        If Space(K).SpreadZi IsNot Nothing Then HoopSpaces(J).Add(Space(K))
                    End If
                Next
            End If
        Next
        Return HoopSpaces
    End Function
    ''' <summary>
    ''' 获取XbarId腹板上的箍筋分布区域长度,交叉鸿钢筋间,除去水平筋的部分
    ''' </summary>
    ''' <param name="WebID"></param>
    ''' <param name="Datas"></param>
    ''' <param name="Bars"></param>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <remarks></remarks>
    Public Function GetSpace(ByVal WebID As Integer, ByVal Datas As List(Of DataIO.DataGrid), ByVal Bars() As Bar.Data, ByVal StartX As Double, ByVal EndX As Double) As List(Of SpreadData)
        ' With WebBarAtGrid set, the whole StartX..EndX range is spread in one pass. Otherwise
        ' each gap between consecutive grids is spread on its own, and the results are appended in
        ' grid order.
        If Bars Is Nothing Then Return Nothing

        Dim Space As List(Of SpreadData) = Nothing
        Dim StartSpace As List(Of SpreadData)
        Dim Xi, Xj As Double
        Dim PlaneP0, PlaneP1 As Entity.Pline
        Dim SideLine As Entity.Pline
        Dim Yii() As Double
        Dim Yjj() As Double

        If SysDatas.SetBar.WebBarAtGrid = True Then
            Space = GetSpace(Bars, StartX, EndX)
            Return Space
        End If
        ' MinSpreadSpace of the first bar is used as the clear gap kept from each grid face. It is
        ' also the shortest gap still worth filling.
        Dim mm As Double = Bars(0).MinSpreadSpace

        For i As Integer = 0 To Datas.Count - 2

            Dim W1 As Double = BeamData.Web.GetWebThickness(Datas(i).X0, BeamDatas.Webs(WebID))
            Dim W2 As Double = BeamData.Web.GetWebThickness(Datas(i + 1).X0, BeamDatas.Webs(WebID))
            ' Outer webs are measured on a line offset inward by the larger of the web thicknesses
            ' at the two grids. Web 0 is offset to the right and the last web to the left. Inner
            ' webs use the centerline itself.
            SideLine = WebCenterline(WebID).Extend(100, 100)
            If WebID = 0 Then
                SideLine = Entity.OffSet.OffsetAtRight(SideLine, Math.Max(W1, W2))
            ElseIf WebID = UBound(WebCenterline) Then
                SideLine = Entity.OffSet.OffsetAtLeft(SideLine, Math.Max(W1, W2))
            End If
            ' Example: X0 = 10, Thickness = 0.4 and mm = 0.1 give Xi = 10 + 0.2 + 0.1 = 10.3. Xj
            ' is found the same way back from the next grid.
            Xi = Datas(i).X0 + Datas(i).Thickness / 2 + mm
            Xj = Datas(i + 1).X0 - Datas(i + 1).Thickness / 2 - mm

            Xi = Math.Max(StartX, Xi)
            Xj = Math.Min(EndX, Xj)
            PlaneP0 = Edge.GetCrossLineAlignGrid(Xi, 0)
            PlaneP1 = Edge.GetCrossLineAlignGrid(Xj, 0)
            ' The clamped stations are projected through the grid-aligned cross lines onto the
            ' side line and turned back into mileages. The gap therefore holds on that web's face.
            Yii = Entity.Cross.GetIntersection(PlaneP0, SideLine)
            Yjj = Entity.Cross.GetIntersection(PlaneP1, SideLine)
            Xi = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(Yii) - BeamDatas.BeamStartSideX
            Xj = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(Yjj) - BeamDatas.BeamStartSideX

            ' Gaps wholly outside the range, or no longer than mm, add nothing. If every gap is
            ' skipped, Space stays Nothing.
            If Xi > EndX Or Xj < StartX Then Continue For
            If Xj - Xi <= mm Then Continue For
            StartSpace = GetSpace(Bars, Xi, Xj)
            Space = Combine(Space, StartSpace)
        Next
        Return Space
    End Function

    ''' <summary>
    ''' Appends A and then B into a new list, treating Nothing as empty. When both inputs are
    ''' Nothing, the result is an empty list, not Nothing.
    ''' </summary>
    Public Shared Function Combine(ByVal SpaceA As List(Of SpreadData), ByVal SpaceB As List(Of SpreadData)) As List(Of SpreadData)
        Dim Space As New List(Of SpreadData)
        If SpaceA IsNot Nothing Then
            For i As Integer = 0 To SpaceA.Count - 1
                Space.Add(SpaceA(i))
            Next
        End If
        If SpaceB IsNot Nothing Then
            For i As Integer = 0 To SpaceB.Count - 1
                Space.Add(SpaceB(i))
            Next
        End If
        Return Space
    End Function

    ''' <summary>
    ''' Collects cloned CenterZi arrays from every zone, drops repeats and sorts them ascending.
    ''' CenterZi is only filled once MidSpace has run on these zones.
    ''' </summary>
    Public Shared Function GetDrawingXi(ByVal SpacesA As List(Of SpreadData)) As Double()
        If SpacesA Is Nothing Then Return Nothing
        Dim Xi As Double() = Nothing
        Dim XI2 As Double()
        For i As Integer = 0 To SpacesA.Count - 1
            XI2 = Nothing
            If SpacesA(i) IsNot Nothing Then
                If SpacesA(i).CenterZi IsNot Nothing Then
                    XI2 = SpacesA(i).CenterZi.Clone
                End If
            End If
            Xi = Maths.Array.AddArray(Xi, XI2)
        Next
        Xi = Maths.Array.RejectSame(Xi, 0.001)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' Same as GetDrawingXi but built from SpreadZi. The arrays are passed to AddArray without
    ''' cloning.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal SpacesA As List(Of SpreadData)) As Double()
        If SpacesA Is Nothing Then Return Nothing
        Dim Xi As Double() = Nothing
        Dim XI2 As Double()
        For i As Integer = 0 To SpacesA.Count - 1
            XI2 = Nothing
            If SpacesA(i) IsNot Nothing Then
                If SpacesA(i).SpreadZi IsNot Nothing Then
                    XI2 = SpacesA(i).SpreadZi
                End If
            End If
            Xi = Maths.Array.AddArray(Xi, XI2)
        Next
        Xi = Maths.Array.RejectSame(Xi, 0.001)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' 分布符合分布系数要求的长条型钢筋
    ''' </summary>
    ''' <param name="Bars"></param>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSpace(ByVal Bars() As Bar.Data, ByVal StartX As Double, ByVal EndX As Double) As List(Of SpreadData)
        ' Splits one range among the bars that reach into it, then balances the leftover lengths
        ' of the two end zones.
        If Bars Is Nothing Then Return Nothing
        Dim OutD As Double
        Dim Zi, Zj As Double
        Dim BarZi, BarZj As Double
        Dim i As Integer
        Dim Space As SpreadData
        Dim Spaces As New List(Of SpreadData)
        Dim Cg As Double = Bars(0).SpreadSpace
        For i = 0 To UBound(Bars)
            ' The clearance from the range end is the full crossing-bar diameter, plus half the
            ' hoop diameter, plus the net cover. Example: 28 and 16 with cover 0.035 give 0.028 +
            ' 0.008 + 0.035 = 0.071.
            OutD = OutDiameter / 1000 + Bars(i).OutDiameter / 2000 + SysDatas.SetBar.BeamNetCover
            Zi = StartX + OutD
            Zj = EndX - OutD
            ' Horizontally paired bars need room for the second bar, so both ends move in by one
            ' more hoop diameter.
            If Bars(i).TheDouble = DoubleBarIndex.水平并列 Then
                Zi = Zi + Bars(i).OutDiameter / 1000
                Zj = Zj - Bars(i).OutDiameter / 1000
            End If
            BarZi = Math.Max(Zi, Bars(i).StartXi)
            BarZj = Math.Min(Zj, Bars(i).EndXi)
            ' A bar takes part only where its own StartXi..EndXi overlaps the cleared range. Its
            ' zone is the clipped overlap.
            If Maths.Geometry.BeMixed(Bars(i).StartXi, Bars(i).EndXi, BarZi, BarZj) Then
                Space = New SpreadData(Bars(i))
                Space.Zi = BarZi
                Space.Zj = BarZj
                Spaces.Add(Space)
            End If
        Next
        If Spaces.Count = 0 Then Return Nothing
        ' Zones are sorted left to right before the first GetAlignment. That pass depends on index
        ' 0 being the leftmost zone and the last index being the rightmost.
        AlignmentSpace(Spaces)
        GetAlignment(Spaces, StartX, EndX)
        ' The outer limits are recomputed from the bars that now sit first and last. These ends
        ' are re-clamped because GetAlignment may have moved them.
        OutD = OutDiameter / 1000 + Spaces(0).Bar.OutDiameter / 2000 + SysDatas.SetBar.BeamNetCover
        Zi = StartX + OutD
        If Spaces(0).Bar.TheDouble = DoubleBarIndex.水平并列 Then Zi = Zi + Spaces(0).Bar.OutDiameter / 1000
        OutD = OutDiameter / 1000 + Spaces(Spaces.Count - 1).Bar.OutDiameter / 2000 + SysDatas.SetBar.BeamNetCover
        Zj = EndX - OutD
        If Spaces(Spaces.Count - 1).Bar.TheDouble = DoubleBarIndex.水平并列 Then Zj = Zj - Spaces(Spaces.Count - 1).Bar.OutDiameter / 1000
        Spaces(0).AlignMode = Alignment.Right
        Spaces(0).Zi = Math.Max(Zi, Spaces(0).Bar.StartXi)
        Spaces(Spaces.Count - 1).AlignMode = Alignment.Left
        Spaces(Spaces.Count - 1).Zj = Math.Min(Zj, Spaces(Spaces.Count - 1).Bar.EndXi)


        Dim d1, d2 As Double
        If Spaces.Count = 1 Then
            Spaces(0).IncludeZi = True
            Spaces(0).IncludeZj = True
            Spaces(0).AlignMode = Alignment.Middle
        End If
        If Spaces.Count = 1 Then Return Spaces
        ' d1 and d2 are what remains of each end zone after whole spacings. Example: Dz = 1.05
        ' with spacing 0.1 gives Int(10.5) = 10 and d1 = 0.05.
        d1 = Spaces(0).Dz - Int(Spaces(0).Dz / Spaces(0).SpreadSpace) * Spaces(0).SpreadSpace
        d2 = Spaces(Spaces.Count - 1).Dz - Int(Spaces(Spaces.Count - 1).Dz / Spaces(Spaces.Count - 1).SpreadSpace) * Spaces(Spaces.Count - 1).SpreadSpace


        Dim SpaceLarge As Double = Math.Max(Spaces(0).Bar.SpreadSpace, Spaces(Spaces.Count - 1).Bar.SpreadSpace)
        Dim SpaceSmall As Double = Math.Min(Spaces(0).Bar.SpreadSpace, Spaces(Spaces.Count - 1).Bar.SpreadSpace)
        ' When both leftovers together exceed the larger spacing, the first zone keeps its whole
        ' spacings plus half of the combined leftover. Example: d1 = 0.08 and d2 = 0.07 against
        ' 0.1 gives 0.15, so Zj moves to Zi + n·0.1 + 0.075.
        If d1 + d2 > SpaceLarge Then
            Spaces(0).Zj = Spaces(0).Zi + Int(Spaces(0).Dz / Spaces(0).SpreadSpace) * Spaces(0).SpreadSpace + (d1 + d2) / 2
            ' FormatNumber rounds to three decimals, and the string is converted back into the
            ' Double field.
            Spaces(0).Zi = FormatNumber(Spaces(0).Zi, 3)
            Spaces(0).Zj = FormatNumber(Spaces(0).Zj, 3)
            Spaces(0).AlignMode = Alignment.Right
            Spaces(Spaces.Count - 1).AlignMode = Alignment.Left
            Spaces(Spaces.Count - 1).Zj = Math.Min(Zj, Spaces(Spaces.Count - 1).Bar.EndXi)
        ElseIf d1 + d2 < SpaceSmall / 2 Then
            If Spaces(0).Dz > Spaces(Spaces.Count - 1).Dz Then
                Spaces(0).Zj = Spaces(0).Zi + Int(Spaces(0).Dz / Spaces(0).SpreadSpace) * Spaces(0).SpreadSpace - SpaceSmall / 2 + (d1 + d2) / 2
                Spaces(0).Zi = FormatNumber(Spaces(0).Zi, 3)
                Spaces(0).Zj = FormatNumber(Spaces(0).Zj, 3)
                Spaces(0).AlignMode = Alignment.Right
                Spaces(Spaces.Count - 1).AlignMode = Alignment.Left
                Spaces(Spaces.Count - 1).Zj = Math.Min(Zj, Spaces(Spaces.Count - 1).Bar.EndXi)
            Else
                Spaces(Spaces.Count - 1).Zi = Spaces(Spaces.Count - 1).Zj - Int(Spaces(Spaces.Count - 1).Dz / Spaces(Spaces.Count - 1).SpreadSpace) * Spaces(Spaces.Count - 1).SpreadSpace + SpaceSmall / 2 - (d1 + d2) / 2
                Spaces(Spaces.Count - 1).Zi = FormatNumber(Spaces(Spaces.Count - 1).Zi, 3)
                Spaces(Spaces.Count - 1).Zj = FormatNumber(Spaces(Spaces.Count - 1).Zj, 3)

                Spaces(Spaces.Count - 1).AlignMode = Alignment.Left
                Spaces(0).AlignMode = Alignment.Right
                Spaces(0).Zi = Math.Max(Zi, Spaces(0).Bar.StartXi)
            End If

        ElseIf Spaces(0).Bar.SpreadSpace < Spaces(Spaces.Count - 1).Bar.SpreadSpace Or (Spaces(0).Bar.SpreadSpace = Spaces(Spaces.Count - 1).Bar.SpreadSpace And d1 < d2) Then
            Spaces(0).Zj = Spaces(0).Zi + Int(Spaces(0).Dz / Spaces(0).SpreadSpace) * Spaces(0).SpreadSpace
            Spaces(0).Zi = FormatNumber(Spaces(0).Zi, 3)
            Spaces(0).Zj = FormatNumber(Spaces(0).Zj, 3)
            Spaces(0).AlignMode = Alignment.Middle
            Spaces(Spaces.Count - 1).AlignMode = Alignment.Left
            Spaces(Spaces.Count - 1).Zj = Math.Min(Zj, Spaces(Spaces.Count - 1).Bar.EndXi)
        Else
            Spaces(Spaces.Count - 1).Zi = Spaces(Spaces.Count - 1).Zj - Int(Spaces(Spaces.Count - 1).Dz / Spaces(Spaces.Count - 1).SpreadSpace) * Spaces(Spaces.Count - 1).SpreadSpace
            Spaces(Spaces.Count - 1).Zi = FormatNumber(Spaces(Spaces.Count - 1).Zi, 3)
            Spaces(Spaces.Count - 1).Zj = FormatNumber(Spaces(Spaces.Count - 1).Zj, 3)
            Spaces(Spaces.Count - 1).AlignMode = Alignment.Middle
            Spaces(0).AlignMode = Alignment.Right
            Spaces(0).Zi = Math.Max(Zi, Spaces(0).Bar.StartXi)
        End If
        ' A second GetAlignment reflows the inner zones against the end zones as just changed.
        GetAlignment(Spaces, StartX, EndX)
        Return Spaces
    End Function


    ''' <summary>
    ''' Exchange sort by zone midpoint, ascending. Each pass compares zone i with every later zone.
    ''' </summary>
    Private Shared Sub AlignmentSpace(ByRef Spaces As List(Of SpreadData))
        For i As Integer = 0 To Spaces.Count - 2
            For j As Integer = i + 1 To Spaces.Count - 1
                Dim Xi As Double = (Spaces(i).Zi + Spaces(i).Zj) / 2
                Dim Xj As Double = (Spaces(j).Zi + Spaces(j).Zj) / 2
                If Xj < Xi Then
                    Dim Space As SpreadData = Spaces(i)
                    Spaces(i) = Spaces(j)
                    Spaces(j) = Space
                End If
            Next
        Next
    End Sub
 
    ''' <summary>
    ''' 按照合理间隔校正两边的位置ZiMM到ZjMM
    ''' </summary>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <remarks></remarks>
    Public Sub GetAlignment(ByRef SpaceS As List(Of SpreadData), ByVal StartX As Double, ByVal EndX As Double)
        ' With zero or one zone nothing is moved, and IncludeZi and IncludeZj are left as they
        ' are.
        If SpaceS Is Nothing Then Exit Sub
        If SpaceS.Count <= 1 Then Exit Sub
        Dim i As Integer
        Dim OutI As Integer
        Dim Xm As Double = (StartX + EndX) / 2
        Dim IsFind As Boolean = False
        ' The anchor is the first zone strictly straddling the middle of StartX..EndX. Failing
        ' that, it is the longest zone, and index 0 if no zone has positive length.
        For i = 0 To SpaceS.Count - 1
            If SpaceS(i).Zi < Xm And SpaceS(i).Zj > Xm Then
                OutI = i
                IsFind = True
                Exit For
            End If
        Next
        If IsFind = False Then
            Dim m As Double
            For i = 0 To SpaceS.Count - 1
                If m < SpaceS(i).Zj - SpaceS(i).Zi Then
                    m = SpaceS(i).Zj - SpaceS(i).Zi
                    OutI = i
                End If
            Next
        End If
        ' The anchor is resized first. Its neighbours are then chained outward from its new ends,
        ' so the zones stay contiguous.
        SpaceS(OutI) = UniformSpace(SpaceS(OutI), StartX, EndX)

        UniformSpaceLeft(SpaceS, OutI)
        UniformSpaceRight(SpaceS, OutI)
        SpaceS(0).IncludeZi = True
        SpaceS(SpaceS.Count - 1).IncludeZj = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' 同等分布区域内钢筋
    ''' </summary>
    ''' <param name="Space0"></param>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UniformSpace(ByRef Space0 As SpreadData, ByVal StartX As Double, ByVal EndX As Double) As SpreadData
        Dim OutD, Zi, Zj As Double
        OutD = OutDiameter / 1000 + Space0.Bar.OutDiameter / 2000 + SysDatas.SetBar.BeamNetCover
        Zi = StartX + OutD
        Zj = EndX - OutD
        If Space0.Bar.TheDouble = DoubleBarIndex.水平并列 Then
            Zi = Zi + Space0.Bar.OutDiameter / 1000
            Zj = Zj - Space0.Bar.OutDiameter / 1000
        End If
        Dim mm As Double = Space0.SpreadSpace
        Dim dx As Double
        Dim c As Integer
        ' An anchor already within one spacing of either cleared end keeps its length. It is
        ' aligned to that end and both of its ends are included.
        If Math.Abs(Space0.Zi - Zi) < mm Then
            Space0.AlignMode = Alignment.Right
            Space0.IncludeZi = True
            Space0.IncludeZj = True
            Return Space0
        ElseIf Math.Abs(Space0.Zj - Zj) < mm Then
            Space0.AlignMode = Alignment.Left
            Space0.IncludeZi = True
            Space0.IncludeZj = True
            Return Space0
        End If
        Dim Space As SpreadData

        Space = Space0.Copy
        ' The count is rounded up once the remainder passes about a tenth of a spacing. Example:
        ' length 1.23 and spacing 0.1 give 1.27 / 0.1001 ≈ 12.69, which becomes c = 13 and dx =
        ' (1.3 − 1.23) / 2 = 0.035.
        c = (Space.Zj - Space.Zi + 0.4 * Space.SpreadSpace) / (Space.SpreadSpace + 0.0001)
        dx = (c * mm - (Space.Zj - Space.Zi)) / 2
        ' The change is split evenly between both ends. Where one side would pass a cleared end,
        ' the whole 2·dx goes to the other side. A negative dx shrinks the zone.
        If Space.Zi - dx < Zi Then
            Space.Zj = Space.Zj + dx * 2
        ElseIf Space.Zj + dx > Zj Then
            Space.Zi = Space.Zi - dx * 2
        Else
            Space.Zi = Space.Zi - dx
            Space.Zj = Space.Zj + dx
        End If


        ' The anchor's ends are shared with its neighbours, which include those ends themselves.
        ' The anchor therefore excludes both.
        Space.IncludeZi = False
        Space.IncludeZj = False
        Space.AlignMode = Alignment.Middle
        Return Space
    End Function

    ''' <summary>
    ''' Walks leftward from the anchor. Each zone ends where its right neighbour starts and keeps
    ''' its own rounded count of spacings. Zone 0 keeps its Zi and so absorbs the remainder.
    ''' </summary>
    Private Shared Sub UniformSpaceLeft(ByRef Spaces As List(Of SpreadData), ByVal j As Integer)
        For i As Integer = j - 1 To 0 Step -1
            Dim Space As SpreadData = Spaces(i).Copy
            Dim c As Integer = (Space.Zj - Space.Zi + 0.4 * Space.SpreadSpace) / (Space.SpreadSpace + 0.0001)
            Space.Zj = Spaces(i + 1).Zi
            If i > 0 Then Space.Zi = Space.Zj - c * Space.SpreadSpace
            Space.IncludeZi = False
            Space.IncludeZj = True
            Space.AlignMode = Alignment.Right
            Spaces(i) = Space
        Next
    End Sub

    ''' <summary>
    ''' Mirror of UniformSpaceLeft. Each zone starts at its left neighbour's Zj, and the last zone
    ''' keeps its Zj.
    ''' </summary>
    Private Shared Sub UniformSpaceRight(ByRef Spaces As List(Of SpreadData), ByVal j As Integer)
        For i As Integer = j + 1 To Spaces.Count - 1
            Dim Space As SpreadData = Spaces(i).Copy
            Dim c As Integer = (Space.Zj - Space.Zi + 0.4 * Space.SpreadSpace) / (Space.SpreadSpace + 0.0001)
            Space.Zi = Spaces(i - 1).Zj
            If i < Spaces.Count - 1 Then Space.Zj = Space.Zi + c * Space.SpreadSpace
            Space.IncludeZi = True
            Space.IncludeZj = False
            Space.AlignMode = Alignment.Left
            Spaces(i) = Space
        Next
    End Sub

    ''' <summary>
    ''' Builds the sorted stations StartX, every MidX strictly inside the range, and EndX. Stations
    ''' within 0.05 of each other are merged.
    ''' </summary>
    Public Shared Function GetMidX(ByVal StartX As Double, ByVal EndX As Double, ByVal MidX() As Double) As Double()
        Dim Xi(10000) As Double
        Dim J As Integer
        Xi(J) = StartX : J += 1
        If MidX IsNot Nothing Then
            For i As Integer = 0 To UBound(MidX)
                If MidX(i) > StartX And MidX(i) < EndX Then
                    Xi(J) = MidX(i) : J += 1
                End If
            Next
        End If
        Xi(J) = EndX : J += 1
        ReDim Preserve Xi(J - 1)
        Xi = Maths.Array.RejectSame(Xi, 0.05)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' 短箍筋分布
    ''' </summary>
    ''' <param name="ss"></param>
    ''' <param name="v"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMidSpace(ByRef ss() As List(Of SpreadData), ByVal v As Double) As List(Of SpreadData)()
        Dim Space As SpreadData
        If ss Is Nothing Then Return New List(Of SpreadData)() {}
        Dim Spaces(UBound(ss)) As List(Of SpreadData)
        For i As Integer = 0 To UBound(ss)
            If ss(i) Is Nothing Then
            Else
                Spaces(i) = New List(Of SpreadData)
                For j As Integer = 0 To ss(i).Count - 1
                    Space = MidSpace(ss(i)(j), v)
                    If Space IsNot Nothing Then
                        Spaces(i).Add(Space)
                    End If
                Next
            End If
        Next
        Return Spaces
    End Function

    ''' <summary>
    ''' The offset is mm / j with mm = 0.1 + 0.01·j. Example: j = 20 gives 0.3 / 20 = 0.015 either
    ''' side of each SpreadZi, so a pair is drawn that far apart. A scale below 0.01 is treated as
    ''' 20.
    ''' </summary>
    Private Function MidSpace(ByRef Space As SpreadData, ByVal j As Double) As SpreadData
        Dim mm As Double
        If Space.SpreadZi Is Nothing OrElse Space.SpreadZi.Length = 0 Then Return Nothing
        If j < 0.01 Then j = 20
        mm = 0.1 + 0.01 * j
        Dim SpaceNew As SpreadData
        ' Single bars are drawn at their spread positions and produce no paired zone.
        If Space.Bar.TheDouble = DoubleBarIndex.无 Then
            Space.CenterZi = Space.SpreadZi
            Space.DrawingZi = Space.SpreadZi
            Return Nothing
        Else
            ' The paired zone gets a bar from Bar.Copy and the same SpreadZi array. The original
            ' zone is shifted back and the new one forward.
            SpaceNew = New SpreadData(Space.Bar.Copy)
            SpaceNew.SpreadZi = Space.SpreadZi
        End If

        ReDim Space.CenterZi(UBound(Space.SpreadZi))
        ReDim SpaceNew.CenterZi(UBound(Space.SpreadZi))
        For i As Integer = 0 To UBound(Space.SpreadZi)
            Space.CenterZi(i) = (Space.SpreadZi(i) - mm / j)
            SpaceNew.CenterZi(i) = (Space.SpreadZi(i) + mm / j)
        Next
        Space.DrawingZi = Space.CenterZi
        SpaceNew.DrawingZi = SpaceNew.CenterZi
        Return SpaceNew
    End Function
     
    ''' <summary>
    ''' Returns Copy results of every bar whose Index equals Index, in input order. Returns Nothing
    ''' when none match.
    ''' </summary>
    Public Shared Function GetSameBars(ByVal Bars() As Bar.Data, ByVal Index As String) As Bar.Data()
        Dim i, j As Integer
        Dim barA(UBound(Bars)) As Bar.Data
        For i = 0 To UBound(Bars)
            If Bars(i).Index = Index Then
                barA(j) = Bars(i).Copy : j += 1
            End If
        Next
        If j > 0 Then
            ReDim Preserve barA(j - 1)
        Else
            barA = Nothing
        End If
        Return barA
    End Function

    ''' <summary>
    ''' Seeds the dimension stations with StartX − LeftL, StartX, EndX and EndX + RightL. It then
    ''' adds each group's stations inside the range, merges within 0.001 and sorts ascending.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal StartX As Double, ByVal EndX As Double, ByVal LeftL As Double, ByVal RightL As Double, ByVal GroupA() As BarGroup,
                                    Optional ByVal GroupB() As BarGroup = Nothing,
                                    Optional ByVal GroupC() As BarGroup = Nothing,
                                    Optional ByVal GroupD() As BarGroup = Nothing,
                                    Optional ByVal GroupE() As BarGroup = Nothing) As Double()
        Dim Xi(3) As Double
        Xi(0) = StartX - LeftL
        Xi(1) = StartX
        Xi(2) = EndX
        Xi(3) = EndX + RightL
        Dim XI2() As Double
        If GroupA IsNot Nothing Then XI2 = GetDimXi(GroupA, StartX, EndX) : Xi = Maths.Array.AddArray(Xi, XI2)
        If GroupB IsNot Nothing Then XI2 = GetDimXi(GroupB, StartX, EndX) : Xi = Maths.Array.AddArray(Xi, XI2)
        If GroupC IsNot Nothing Then XI2 = GetDimXi(GroupC, StartX, EndX) : Xi = Maths.Array.AddArray(Xi, XI2)
        If GroupD IsNot Nothing Then XI2 = GetDimXi(GroupD, StartX, EndX) : Xi = Maths.Array.AddArray(Xi, XI2)
        If GroupE IsNot Nothing Then XI2 = GetDimXi(GroupE, StartX, EndX) : Xi = Maths.Array.AddArray(Xi, XI2)

        Xi = Maths.Array.RejectSame(Xi, 0.001)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' Gathers the SpreadXi of every non-empty group that lie strictly between StartX and EndX.
    ''' Returns Nothing when no such value exists.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal BarGroup() As BarGroup, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim Xi(10000) As Double, dm As Double, j As Integer

        If BarGroup Is Nothing Then Return Nothing
        For i As Integer = 0 To UBound(BarGroup)
            If BarGroup(i) Is Nothing OrElse BarGroup(i).SpreadXi Is Nothing Then Continue For
            For k As Integer = 0 To UBound(BarGroup(i).SpreadXi)
                dm = BarGroup(i).SpreadXi(k)
                If dm > StartX And dm < EndX Then
                    Xi(j) = dm
                    j += 1
                End If
            Next
        Next
        If j > 0 Then
            ReDim Preserve Xi(j - 1)
            Xi = Maths.Array.RejectSame(Xi, 0.001)
            Maths.Array.MintoMax(Xi)
            Return Xi
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when SpreadXi is Nothing. Otherwise it keeps values strictly inside
    ''' StartX..EndX along with stations seeded from LeftL, StartX and EndX, merges within 0.001 and
    ''' sorts.
    ''' </summary>
    Public Shared Function GetDimXi(ByVal SpreadXi() As Double, ByVal StartX As Double, ByVal EndX As Double, ByVal LeftL As Double, ByVal RightL As Double) As Double()
        If SpreadXi Is Nothing Then Return Nothing
        Dim Xi(10000) As Double
        Dim dm As Double
        Dim j As Integer
        Xi(j) = StartX - LeftL
        j += 1
        Xi(1) = StartX
        j += 1
        Xi(j) = EndX
        j += 1
        Xi(j) = EndX + RightL

        j = 3
        For i As Integer = 0 To UBound(SpreadXi)
            dm = SpreadXi(i)
            If dm > StartX And dm < EndX Then
                Xi(j) = dm
                j += 1
            End If
        Next
        ReDim Preserve Xi(j - 1)
        Xi = Maths.Array.RejectSame(Xi, 0.001)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' Xi must be ascending. Returns the nearer end of the interval holding Xk, and the lower end
    ''' on a tie. Example: {0, 1, 2} and 1.6 give 2. A value outside Xi comes back unchanged.
    ''' </summary>
    Public Shared Function GetNearXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        Dim xd As Double = Xk
        For J As Integer = 1 To UBound(Xi)
            If Xk >= Xi(J - 1) And Xk < Xi(J) Then
                xd = Xi(J - 1)
                If Xi(J) - Xk < Xk - Xi(J - 1) Then xd = Xi(J)
                Exit For
            End If
        Next
        Return xd
    End Function
    ''' <summary>
    ''' Returns the midpoint of the interval of ascending Xi that holds Xk. Example: {0, 1, 2} and
    ''' 1.6 give 1.5. A value outside Xi comes back unchanged.
    ''' </summary>
    Public Shared Function GetMidXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        Dim xd As Double = Xk
        For J As Integer = 1 To UBound(Xi)
            If Xk >= Xi(J - 1) And Xk < Xi(J) Then
                xd = (Xi(J - 1) + Xi(J)) / 2
                Exit For
            End If
        Next
        Return xd
    End Function
End Class
