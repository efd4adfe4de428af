''' <summary>
''' 按照立面模块、左视图模块或平面模块来确定尺寸线的间隔
''' </summary>
Public Class DimRange

    Public Host As SystemData.Datas
    ''' <summary>
    ''' 立面开始X坐标、结束X坐标
    ''' </summary>
    Public StartX, EndX As Double
    ''' <summary>
    ''' StartX,EndX直接标注的尺寸点线
    ''' </summary>
    Public InRangeXi() As Double
    Public SpreadSpace As Double
    Private ThisBeam As BeamData.Datas
    Public EnabledDrawingX() As XEabled, EnabledDimX() As XEabled, MidXi() As Double
    ''' <summary>
    ''' 绘制线之间的相隔
    ''' </summary>
    Public LinesBlank() As XBlank, DimBlank() As XBlank, MaxLinesBlank, MaxDimBlank As XBlank
    Friend DimPositions() As Double
    ''' <summary>
    ''' X2面所有测绘点坐标
    ''' </summary>
    Private SideXi() As Double
    Public Space() As Double, TextReplace() As String, DimX() As Double
    ''' <summary>
    ''' If Beam is Nothing the constructor stops after storing it, leaving Host, StartX, EndX and
    ''' SideXi unset. A SpreadSpace of 0, which is also the default, becomes 0.15, so every "3 *
    ''' SpreadSpace" gap test below uses at least 0.45 unless a positive value is passed.
    ''' </summary>
    Public Sub New(Beam As BeamData.Datas, StartSideX As Double, EndSideX As Double, Xi() As Double, Optional ByVal SpreadSpace As Double = 0)
        ThisBeam = Beam
        If Beam Is Nothing Then Exit Sub
        Host = Beam.MySys
        StartX = StartSideX : EndX = EndSideX : SideXi = Xi
        Me.SpreadSpace = SpreadSpace
        If Me.SpreadSpace = 0 Then Me.SpreadSpace = 0.15
    End Sub
    ''' <summary>
    ''' The steps must run in this order. InRangeXi feeds Space, DimX and BuildSpans. BuildSpans
    ''' fills EnabledDrawingX, which GetLinesBlank reads. DimPositions, copied from DimX, is what
    ''' GetDimBlank reads. NotAtXm lists X positions near which no dimension point should sit.
    ''' </summary>
    Public Sub GetDimSpace(NotAtXm() As Double, ArangeGrid As Boolean, GrideInGrid As Boolean)
        '所有尺寸线
        InRangeXi = GetInRangeXi(SideXi, StartX - 0.001, EndX + 0.001)
        Space = GetSpread.GetSpaceFromXi(InRangeXi) : GetSpread.ChangeTextReplace(InRangeXi(0) - StartX, EndX - InRangeXi(UBound(InRangeXi)), Space, TextReplace, Host, False, False)
        DimX = GetSpread.GetXiFromSpace(StartX, Space, True, True) : If DimX IsNot Nothing Then DimPositions = DimX.Clone
        BuildSpans(NotAtXm, ArangeGrid, GrideInGrid)
        GetLinesBlank()
        GetDimBlank()
    End Sub
    ''' <summary>
    ''' 根据限制的各个尺寸标注位置,尺寸线根据空缺选择绘制顺序
    ''' </summary>
    Friend Sub BuildSpans(ByVal NotAtXm() As Double, ByVal ArangeGrid As Boolean, ByVal GrideInGrid As Boolean)
        Dim i, j, m As Integer
        Dim gu() As Double
        Dim XiRange() As XEabled
        Dim k As Integer
        Dim ScaleFactor As Double
        Dim SW As Boolean
        Dim RangeCompress(10000) As XEabled
        SW = False
        ScaleFactor = Host.ScaleK / 50
        ' Distance20 splits InRangeXi into point windows, and SW comes back True when the span is
        ' short enough to be one window. ArangeRange sorts that array in place, because element
        ' changes on a ByVal array still reach the caller.
        XiRange = Distance20(SW) : ArangeRange(XiRange) '小分割0 - 20mm
        ' Short spans skip the NotAtXm adjustment, and MidXi is assigned only on this branch.
        If Not SW Then XiRange = DimNotStand(XiRange, NotAtXm) : MidXi = GetMidPt(InRangeXi) '调整标注,以并去除NotStand Xm 的标注
        If XiRange IsNot Nothing Then
            k = 0
            For i = 0 To UBound(XiRange)
                ' Windows whose Values are Nothing are dropped, so RangeCompress holds only the k
                ' filled windows in order.
                If XiRange(i).Values IsNot Nothing Then RangeCompress(k) = XiRange(i) : k += 1
            Next
        End If
        ReDim Preserve RangeCompress(k - 1)
        ReDim EnabledDimX(k - 1) : ReDim EnabledDrawingX(k - 1)
        Dim uuu As Double = Host.ScaleK / 50
        For i = 0 To UBound(RangeCompress)
            ' Windows with at most 7 values are kept whole. Windows with 8 to 15 values keep their
            ' first three and last three. Larger windows keep three at each end plus the GetMidPt
            ' window. For example, 20 values give 3 + 6 (indices 6 to 11) + 3 = 12.
            If UBound(RangeCompress(i).Values) < 15 Then '5*3
                If UBound(RangeCompress(i).Values) < 7 Then
                    EnabledDimX(i).Values = RangeCompress(i).Values
                Else
                    ReDim EnabledDimX(i).Values(5)
                    For m = 0 To 2
                        EnabledDimX(i).Values(m) = RangeCompress(i).Values(m)
                    Next
                    For m = 0 To 2
                        EnabledDimX(i).Values(m + 3) = RangeCompress(i).Values(UBound(RangeCompress(i).Values) - 2 + m)
                    Next
                End If
            Else
                ReDim EnabledDimX(i).Values(1000)
                j = 0
                For m = 0 To 2
                    EnabledDimX(i).Values(j) = RangeCompress(i).Values(m)
                    j += 1
                Next
                gu = GetMidPt(RangeCompress(i).Values)
                For m = 0 To UBound(gu)
                    EnabledDimX(i).Values(j) = gu(m) : j += 1
                Next
                For m = 0 To 2
                    EnabledDimX(i).Values(j) = RangeCompress(i).Values(UBound(RangeCompress(i).Values) - 2 + m)
                    j += 1
                Next
                ReDim Preserve EnabledDimX(i).Values(j - 1)
            End If
        Next
        ' EnabledDrawingX keeps the full windows for placing lines, while EnabledDimX keeps the
        ' thinned ones for dimension points. Both are sorted by first value, which also sets their
        ' Start and End.
        EnabledDrawingX = RangeCompress.Clone : ArangeRange(EnabledDrawingX) : ArangeRange(EnabledDimX)
    End Sub
    ''' <summary>
    ''' Collects the free intervals along the span. These are from StartX to the first drawing
    ''' window, between consecutive windows, and from the last window to EndX. Only intervals wider
    ''' than 3 * SpreadSpace are kept. The array gets count + 2 slots, which is one spare beyond the
    ''' count + 1 possible gaps.
    ''' </summary>
    Private Sub GetLinesBlank()
        Dim i As Integer, m As Integer, Space As Double
        Dim LastESub, LastEadd As Double
        ReDim LinesBlank(UBound(EnabledDrawingX) + 3)
        LastESub = StartX : LastEadd = EnabledDrawingX(0).Values(0) : m = 0
        If LastEadd - LastESub > 3 * SpreadSpace Then
            LinesBlank(m).Start = LastESub : LinesBlank(m).End = LastEadd : m += 1
        End If
        For i = 1 To UBound(EnabledDrawingX)
            LastESub = EnabledDrawingX(i - 1).Values(UBound(EnabledDrawingX(i - 1).Values)) : LastEadd = EnabledDrawingX(i).Values(0)
            If LastEadd - LastESub > 3 * SpreadSpace Then
                LinesBlank(m).Start = LastESub : LinesBlank(m).End = LastEadd : m += 1
            End If
        Next
        LastESub = EnabledDrawingX(UBound(EnabledDrawingX)).Values(UBound(EnabledDrawingX(UBound(EnabledDrawingX)).Values)) : LastEadd = EndX
        If LastEadd - LastESub > 3 * SpreadSpace Then
            LinesBlank(m).Start = LastESub : LinesBlank(m).End = LastEadd : m += 1
        End If
        ' When no interval is wide enough, three fallback blanks are used. With StartX 0, EndX 6
        ' and SpreadSpace 0.15, they are [0, 0.15], [2.85, 3.15] and [5.85, 6].
        If m = 0 Then
            ReDim Preserve LinesBlank(2)
            LinesBlank(0).Start = StartX : LinesBlank(0).End = StartX + SpreadSpace
            LinesBlank(1).Start = (StartX + EndX) / 2 - SpreadSpace : LinesBlank(1).End = (StartX + EndX) / 2 + SpreadSpace
            LinesBlank(2).Start = EndX - SpreadSpace : LinesBlank(2).End = EndX
        Else
            ReDim Preserve LinesBlank(m - 1)
        End If
        Space = 0
        ' The comparison is strict, so on equal widths the earlier blank remains MaxLinesBlank.
        For i = 0 To UBound(LinesBlank)
            If Space < LinesBlank(i).End - LinesBlank(i).Start Then
                Space = LinesBlank(i).End - LinesBlank(i).Start
                MaxLinesBlank.Start = LinesBlank(i).Start : MaxLinesBlank.End = LinesBlank(i).End
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like GetLinesBlank but on gaps between consecutive DimPositions, with no edge gaps to
    ''' StartX or EndX. With SpreadSpace 0.15, positions 0, 0.3 and 1.0 give a single blank [0.3,
    ''' 1.0], since 0.7 &gt; 0.45.
    ''' </summary>
    Private Sub GetDimBlank()
        Dim i As Integer, m As Integer, Space, Max As Double
        If DimPositions Is Nothing Then Exit Sub
        ReDim DimBlank(UBound(DimPositions))
        m = 0
        For i = 1 To UBound(DimPositions)
            Space = DimPositions(i) - DimPositions(i - 1)
            If Space > 3 * SpreadSpace Then
                DimBlank(m).Start = DimPositions(i - 1) : DimBlank(m).End = DimPositions(i) : m += 1
            End If
        Next
        If m = 0 Then
            ReDim Preserve DimBlank(2)
            DimBlank(0).Start = StartX : DimBlank(0).End = StartX + SpreadSpace
            DimBlank(1).Start = (StartX + EndX) / 2 - SpreadSpace : DimBlank(1).End = (StartX + EndX) / 2 + SpreadSpace
            DimBlank(2).Start = EndX - SpreadSpace : DimBlank(2).End = EndX
        Else
            ReDim Preserve DimBlank(m - 1)
        End If
        Max = 0
        For i = 0 To UBound(DimBlank)
            If Max < DimBlank(i).End - DimBlank(i).Start Then
                Max = DimBlank(i).End - DimBlank(i).Start
                MaxDimBlank.Start = DimBlank(i).Start : MaxDimBlank.End = DimBlank(i).End
            End If
        Next
    End Sub
    ''' <summary>
    ''' M20 scales the point-count thresholds by drawing scale. With ScaleK 50, M20 is 0.4. Under 9
    ''' points (UBound &lt; 8) the whole span is one window and SW is True. Otherwise windows 0 and
    ''' 1 hold the first and last 7 points. Above UBound 16 a middle window is added. Above 32 two
    ''' windows are added halfway between the ends and the middle. Above 64 four more are added
    ''' between those.
    ''' </summary>
    Private Function Distance20(ByRef SW As Boolean) As XEabled()
        Dim XiRange() As XEabled, i As Integer, m As Integer, M20, N20 As Double
        M20 = 20 / Host.ScaleK : SW = False
        '小分割0-20mm
        Dim CC As Integer = UBound(InRangeXi)
        If UBound(InRangeXi) < Math.Max(Int(20 * M20), 6) Then
            ReDim XiRange(0)
            XiRange(0).Values = InRangeXi.Clone() : SW = True
        Else
            ReDim XiRange(1)
            ReDim XiRange(0).Values(6), XiRange(1).Values(6)
            For i = 0 To 6
                XiRange(0).Values(i) = InRangeXi(i)
            Next
            For i = 0 To 6
                XiRange(1).Values(i) = InRangeXi(UBound(InRangeXi) - 6 + i)
            Next
            If UBound(InRangeXi) > Int(40 * M20) Then                    ' >20*2
                ReDim Preserve XiRange(2)
                XiRange(2).Values = GetMidPt(InRangeXi)
                If UBound(InRangeXi) > 80 * M20 Then      '>4*20
                    ReDim Preserve XiRange(4)
                    ' Each quarter window is taken from the points lying strictly between the last
                    ' value of one existing window and the first value of the next, so the windows
                    ' already built must exist first.
                    XiRange(3).Values = GetMidInRange(InRangeXi, XiRange(0).Values(UBound(XiRange(0).Values)), XiRange(2).Values(0)) : XiRange(4).Values = GetMidInRange(InRangeXi, XiRange(2).Values(UBound(XiRange(2).Values)), XiRange(1).Values(0))
                    If UBound(InRangeXi) > 160 * M20 Then           ' >4*40
                        ReDim Preserve XiRange(8)
                        XiRange(5).Values = GetMidInRange(InRangeXi, XiRange(0).Values(UBound(XiRange(0).Values)), XiRange(3).Values(0)) : XiRange(6).Values = GetMidInRange(InRangeXi, XiRange(3).Values(UBound(XiRange(3).Values)), XiRange(2).Values(0))
                        XiRange(7).Values = GetMidInRange(InRangeXi, XiRange(2).Values(UBound(XiRange(2).Values)), XiRange(4).Values(0)) : XiRange(8).Values = GetMidInRange(InRangeXi, XiRange(4).Values(UBound(XiRange(4).Values)), XiRange(1).Values(0))
                    End If
                End If
            End If
        End If
        Distance20 = XiRange
    End Function
    ''' <summary>
    ''' Returns the GetMidPt selection of only those InRangeXi points lying strictly between _A and
    ''' _B.
    ''' </summary>
    Private Function GetMidInRange(ByVal Xi() As Double, ByVal _A As Double, ByVal _B As Double) As Double()
        Dim ja(), ds() As Double
        ja = GetInRangeXi(Xi, _A, _B) : ds = GetMidPt(ja) : Return ds
    End Function

    Private Function GetInRangeXi(ByVal Xi() As Double, ByVal SubX As Double, ByVal AddX As Double) As Double()
        Dim i, j As Integer, XList() As Double
        If Xi Is Nothing Then Exit Function
        ReDim XList(UBound(Xi))
        j = 0
        For i = 0 To UBound(Xi)
            If Xi(i) > SubX And Xi(i) < AddX Then
                XList(j) = Xi(i) : j += 1
            End If
        Next
        ' XList is cut to the j matches, then passed through RejectSame with a 0.001 tolerance and
        ' MintoMax.
        ReDim Preserve XList(j - 1)
        XList = Maths.Array.RejectSame(XList, 0.001) : Maths.Array.MintoMax(XList)
        Return XList
    End Function
    ''' <summary>
    ''' A selection-style pass that swaps Values between windows until they are ordered by their
    ''' first value. It then sets each window's Start and End to its first and last value, which
    ''' later code relies on.
    ''' </summary>
    Private Sub ArangeRange(ByVal Xe() As XEabled)
        Dim i As Integer, j As Integer
        If Xe Is Nothing Then Exit Sub
        Dim XX() As Double
        For i = 0 To UBound(Xe) - 1
            For j = i To UBound(Xe)
                If Xe(j).Values(0) < Xe(i).Values(0) Then
                    XX = Xe(i).Values.Clone() : Xe(i).Values = Xe(j).Values.Clone() : Xe(j).Values = XX.Clone()
                End If
            Next
        Next
        For i = 0 To UBound(Xe)
            Xe(i).Start = Xe(i).Values(0) : Xe(i).End = Xe(i).Values(UBound(Xe(i).Values))
        Next
    End Sub
    ''' <summary>
    ''' Looks for each avoided X inside a window that strictly contains it. Each test reads the
    ''' windows as left by the previous avoided X, so when two avoided Xs fall in one window, both
    ''' results are kept in Xeb.
    ''' </summary>
    Private Function DimNotStand(ByVal Xe() As XEabled, ByVal Xm() As Double) As XEabled()
        Dim i As Integer, j As Integer, k As Integer, m As Integer, Xeb() As XEabled, Xx As Double, AddX, SubX As Double
        If Xe Is Nothing Then Return Nothing
        If Xm Is Nothing Then DimNotStand = Xe : Exit Function
        ReDim Xeb(UBound(Xe)) : Xeb = Xe.Clone
        For m = 0 To UBound(Xm)
            Xx = Xm(m)
            For i = 0 To UBound(Xe)
                If Xe(i).Values(0) < Xx And Xe(i).Values(UBound(Xe(i).Values)) > Xx Then
                    ' In the first window, the first point at or up to SpreadSpace after Xx is the
                    ' split point. The points from there on are moved further along via
                    ' NotAtXmSub.
                    If i = 0 Then
                        For j = 0 To UBound(Xe(i).Values)
                            If Xe(i).Values(j) - Xx >= 0 And Xe(i).Values(j) - Xx <= SpreadSpace Then
                                Dim Max As Double = 2 * SpreadSpace
                                Xeb(i) = NotAtXmSub(Xe(i), j, 2 * SpreadSpace) : Exit For
                            End If
                        Next
                    ElseIf i = UBound(Xe) Then
                        Dim Max As Double = 2 * SpreadSpace
                        For j = 0 To UBound(Xe(i).Values)
                            If Xx - Xe(i).Values(j) >= 0 And Xx - Xe(i).Values(j) <= SpreadSpace Then Xeb(i) = NotAtXmAdd(Xe(i), j, Max) : Exit For
                        Next
                    Else
                        For j = 0 To UBound(Xe(i).Values)
                            If Xe(i).Values(j) - Xx >= 0 And Xe(i).Values(j) - Xx <= SpreadSpace Then
                                ' A middle window is moved toward its wider neighbouring gap. If
                                ' the gap before it is larger, the whole window is rebuilt from
                                ' its last index with distance (End - Xx) + 2 * SpreadSpace.
                                ' Otherwise it is rebuilt from index 0 with distance (Xx - Start)
                                ' + 2 * SpreadSpace.
                                SubX = Xe(i).Start - Xe(i - 1).End : AddX = Xe(i + 1).Start - Xe(i).End
                                If SubX > AddX Then Xeb(i) = NotAtXmAdd(Xe(i), UBound(Xe(i).Values), (Xe(i).End - Xx) + 2 * SpreadSpace) : Exit For
                                Xeb(i) = NotAtXmSub(Xe(i), 0, (Xx - Xe(i).Start) + 2 * SpreadSpace) : Exit For
                            End If
                        Next
                    End If
                End If
            Next
            Xe = Xeb.Clone
        Next
        DimNotStand = Xeb
    End Function
    ''' <summary>
    ''' 以XM为中心,截取SpaceMax距离的线段
    ''' </summary>
    Private Function NotAtXmSub(ByVal Xe As XEabled, ByVal Kx As Integer, ByVal Max As Double) As XEabled
        ' The search looks for the first SideXi point more than Max beyond Values(Kx). If none is
        ' found, j0 stays 0.
        Dim k, j, j0 As Integer, rxc As XEabled, AC As Boolean
        rxc.Values = Xe.Values.Clone() : AC = False
        For k = 0 To UBound(SideXi)
            If SideXi(k) - Xe.Values(Kx) > Max Then
                j0 = k : AC = True : Exit For
            End If
        Next
        j = 0
        ' Values before Kx are kept. From Kx on they are replaced by consecutive SideXi points
        ' starting at j0. For example, with Kx 2 and j0 10, Values(2), Values(3) and so on become
        ' SideXi(10), SideXi(11) and so on. Indices past the end of SideXi are skipped, shortening
        ' the result.
        For k = 0 To UBound(Xe.Values)
            If k >= Kx Then
                Dim tj As Integer = j0 - Kx + k
                If tj >= 0 And tj <= UBound(SideXi) Then rxc.Values(j) = SideXi(tj) : j += 1
            Else
                rxc.Values(j) = Xe.Values(k) : j += 1
            End If
        Next
        If j > 0 Then ReDim Preserve rxc.Values(j - 1)
        rxc.Start = rxc.Values(0)
        rxc.End = rxc.Values(UBound(rxc.Values))
        Return rxc
    End Function
    ''' <summary>
    ''' 以XM为中心,截取SpaceMax距离的线段
    ''' </summary>
    Private Function NotAtXmAdd(ByVal Xe As XEabled, ByVal Kx As Integer, ByVal Max As Double) As XEabled
        Dim k, j, j0 As Integer, rxc As XEabled, AC As Boolean
        rxc.Values = Xe.Values.Clone() : AC = False
        ' The reference point here is Values(Kx), and j0 becomes the first SideXi point more than
        ' Max beyond it.
        For k = 0 To UBound(SideXi)
            If SideXi(k) - Xe.Values(Kx) > Max Then
                j0 = k : AC = True : Exit For
            End If
        Next
        j = 0
        ' Values up to Kx are replaced so that Kx lands on SideXi(j0). With Kx 3 and j0 20,
        ' Values(0) to Values(3) become SideXi(17) to SideXi(20). Later values are kept.
        For k = 0 To UBound(Xe.Values)
            If k <= Kx Then
                Dim tj As Integer = j0 - Kx + k
                If tj >= 0 And tj <= UBound(SideXi) Then rxc.Values(j) = SideXi(tj) : j += 1
            Else
                rxc.Values(j) = Xe.Values(k) : j += 1
            End If
        Next
        If j > 0 Then ReDim Preserve rxc.Values(j - 1)
        rxc.Start = rxc.Values(0)
        rxc.End = rxc.Values(UBound(rxc.Values))
        Return rxc
    End Function
    ''' <summary>
    ''' Start and End are valid only after ArangeRange or the NotAtXm functions have set them from
    ''' Values.
    ''' </summary>
    Public Structure XEabled 'Values<5*3  !!
        ''' <summary>
        ''' 绘制范围
        ''' </summary>
        Dim Start, [End] As Double
        Dim Values() As Double
    End Structure
    Public Structure XBlank
        Dim Start, [End] As Double
        Public Function MidX() As Double
            Return (Start + [End]) / 2
        End Function
    End Structure
    ''' <summary>
    ''' Picks a window around the middle index. With 10 points (UBound 9), MiddlePoint is 4 and the
    ''' result is Xi(1) to Xi(6). With 11 points (UBound 10), MiddlePoint is 5 and the result is
    ''' Xi(1) to Xi(7). Fewer than 6 points are returned whole.
    ''' </summary>
    Public Shared Function GetMidPt(ByVal Xi() As Double) As Double()
        Dim i, j, k, MiddlePoint As Integer, XX() As Double
        MiddlePoint = Int(UBound(Xi) / 2) : i = 5 : k = Math.Min(3, MiddlePoint) : If 2 * MiddlePoint - UBound(Xi) = 0 Then i = 6 : k = Math.Min(4, MiddlePoint)
        If UBound(Xi) < 5 Then XX = Xi.Clone() : Return XX
        ReDim XX(i) : j = 0
        For i = 0 To i
            XX(i) = Xi(MiddlePoint - k + i)
        Next
        Return XX
    End Function
    ''' <summary>
    ''' 获取与目标X最接近的中值坐标
    ''' </summary>
    Public Function GetXkAtMidSpace(ByVal Xk As Double) As Double
        Dim k As Integer, Mx As Double
        Mx = Xk
        ' The first adjacent pair that brackets Xk wins, so an Xk equal to a point maps into the
        ' interval before it. With points 0, 1.2 and 2.0, Xk 0.5 gives 0.6. An Xk outside all
        ' points is returned unchanged.
        For k = 1 To UBound(InRangeXi)
            If Xk >= InRangeXi(k - 1) And Xk <= InRangeXi(k) Then
                Mx = (InRangeXi(k - 1) + InRangeXi(k)) / 2 : Exit For
            End If
        Next
        Return Mx
    End Function
End Class
