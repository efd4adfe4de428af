'过滤部分无用部位
Public Class ValidSection
    ''' <summary>
    ''' Number of inner openings. The section splits into m_Count + 1 segments, so every per-segment
    ''' array here is indexed from 0 to m_Count.
    ''' </summary>
    Dim m_Count As Integer
    ''' <summary>
    ''' Merged outer outline built from m_OutSecs in InitSection. When it is Nothing, every range
    ''' helper exits early and the segment arrays stay Nothing.
    ''' </summary>
    Dim m_Curve As Shape.Curve
    Dim m_OutSecs() As Shape.Curve
    ''' <summary>
    ''' Inner opening outlines, ordered left to right, so opening k lies between segment k and
    ''' segment k + 1. When this is Nothing, m_Count is zero and the whole section is one segment.
    ''' </summary>
    Dim m_InSecs() As Shape.Curve
    Dim m_Size As DataIO.BeamSize
    ''' <summary>
    ''' Loaded through Input in InitSection and passed to DataWidth.GetKB when GetValidWidth limits
    ''' the flange overhangs.
    ''' </summary>
    Dim m_Width As SystemData.ValidWidth
    Dim m_Uid As String = ""
    Dim m_System As String = ""
    Dim m_Group As String = ""
    Dim m_IsColumn As Boolean = False
    ''' <summary>
    ''' Filled by GetInOutBorderRangeTopX. The top and bottom arrays are read together in
    ''' GetValidWidth, GetWholeWidth and GetValidPLine.
    ''' </summary>
    Dim m_TopLeftXi() As Double     '上部各段左端x坐标
    Dim m_TopRightXi() As Double    '上部各段右端x坐标
    ''' <summary>
    ''' Filled by GetActOutLineBottomPoints from the lower corners of the outline and of the
    ''' openings.
    ''' </summary>
    Dim m_LowLeftXi() As Double     '下部各段左端x坐标
    Dim m_LowRightXi() As Double    '下部各段右端x坐标

    ''' <summary>
    ''' 截面初始化
    ''' </summary>
    ''' <param name="uid">所属构件</param>
    ''' <param name="group">用途，梁或柱</param>
    ''' <param name="system">体系，PKPM或盈建科</param>
    ''' <param name="outsec">外轮廓，包含一个截面，或者两个截面（柱）</param>
    ''' <param name="bIsColumn">是否为柱</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal uid As String, ByVal group As String, ByVal system As String, ByVal outsec() As Shape.Curve,
                   ByVal bIsColumn As Boolean)
        m_OutSecs = outsec
        ' All segment geometry is computed once here; the public methods only read the cached
        ' arrays.
        InitSection(group, uid, system, bIsColumn)
    End Sub

    ''' <summary>
    ''' Outline and openings from the main sections of Sec; the width tables are the user's.
    ''' </summary>
    Public Sub New(ByVal Sec As DataSec, ByVal Size As DataIO.BeamSize)
        m_Size = Size
        m_OutSecs = DataSec.GetOutSecPt(Sec.MainSEC)
        m_InSecs = DataSec.GetInSecPt(Sec.MainSEC)
        InitSection(Size.UserID, "", "", False)
    End Sub

    Private Sub InitSection(ByVal group As String, ByVal uid As String, ByVal system As String, ByVal bIsColumn As Boolean)
        ' This must come first, because the count and all range helpers depend on m_Curve.
        m_Curve = DataSec.GetOutLinePts(m_OutSecs)
        If m_Curve Is Nothing Then Exit Sub
        m_Width = New SystemData.ValidWidth(group)
        m_Width.Input()
        ' m_Count must be set before the helpers below, since each one sizes its arrays to m_Count
        ' + 1 and indexes m_InSecs only up to m_Count - 1.
        If m_InSecs Is Nothing Then
            m_Count = 0
        Else
            m_Count = UBound(m_InSecs) + 1
        End If
        ' The top extent of segment k runs from the corner of the previous opening that faces it
        ' to the corner of the next opening that faces it. The first and last segments use the
        ' outline's top corner line at their outer ends.
        GetInOutBorderRangeTopX(m_TopLeftXi, m_TopRightXi)
        GetActOutLineBottomPoints(m_LowLeftXi, m_LowRightXi)
    End Sub

    ''' <summary>
    ''' For each segment, the core width is the gap between its own corners. Each side overhang is
    ''' the room from that corner out to the outer limit (outline edge or mid-opening), passed
    ''' through DataWidth.GetKB with the section size, the loaded ValidWidth data and Xi. The array
    ''' layout is the same as in GetWholeWidth.
    ''' </summary>
    Public Function GetValidWidth(ByVal Xi As Double) As DataWidth
        Dim i As Integer
        Dim s1 As Double
        Dim A1(), A2() As Double
        Dim B1 As Double

        Dim w As DataWidth
        w = New DataWidth(m_Size)
        w.DataID = FormSet.Language.speTxt(324)
        ' Count is one more than the number of openings, and each ReDim to m_Count gives exactly
        ' that many slots.
        w.Count = m_Count + 1
        ReDim w.TB0(m_Count)
        ReDim w.TBmL(m_Count)
        ReDim w.TBmR(m_Count)
        ReDim w.DB0(m_Count)
        ReDim w.DBmL(m_Count)
        ReDim w.DBmR(m_Count)

        '下面处理上方部分，取有效配筋宽度
        A1 = Nothing
        A2 = Nothing
        ' A1 holds the left outer limit of each segment's top: the outline's left edge, or the
        ' middle of the opening to its left. A2 holds the middle of the opening to its right, or
        ' the outline's right edge.
        GetOutLineTopPoints(A1, A2)
        Dim B11 As Double()
        Dim B12 As Double()

        B11 = Nothing
        B12 = Nothing
        ' The bottom outer limits use the midpoints of the openings' lower corners, so two
        ' adjacent segments share each opening's bottom half and half.
        GetInOutBorderRangeLowX(B11, B12)

        For i = 0 To m_Count
            w.TB0(i) = m_TopRightXi(i) - m_TopLeftXi(i)
            ' s1 is the room left of the top core and B1 the room right of it; GetKB turns each
            ' into the overhang that is counted.
            s1 = m_TopLeftXi(i) - A1(i)
            B1 = A2(i) - m_TopRightXi(i)
            w.TBmL(i) = DataWidth.GetKB(m_Size, m_Width, s1, Xi)
            w.TBmR(i) = DataWidth.GetKB(m_Size, m_Width, B1, Xi)
            ' The bottom core is measured between the actual bottom corners, not between the
            ' midpoint limits.
            w.DB0(i) = m_LowRightXi(i) - m_LowLeftXi(i)
            s1 = m_LowLeftXi(i) - B11(i)
            B1 = B12(i) - m_LowRightXi(i)
            w.DBmL(i) = DataWidth.GetKB(m_Size, m_Width, s1, Xi)
            w.DBmR(i) = DataWidth.GetKB(m_Size, m_Width, B1, Xi)
        Next
        Return w
    End Function

    ''' <summary>
    ''' Same layout as GetValidWidth, but the overhangs are the full geometric distances with no
    ''' GetKB step. Take top corners at x 100 and 900, a box from 0 to 1000 and one opening with top
    ''' corners at 400 and 600. Segment 0 then gets TB0 = 400 - 100 = 300, TBmL = 100 - 0 = 100 and
    ''' TBmR = 500 - 400 = 100, where 500 is the opening's mid x.
    ''' </summary>
    Public Function GetWholeWidth() As DataWidth
        Dim i As Integer
        Dim w As DataWidth
        Dim B11 As Double()
        Dim B12 As Double()
        Dim A1() As Double
        Dim A2() As Double

        w = New DataWidth(m_Size)
        w.DataID = FormSet.Language.speTxt(332)
        w.Count = m_Count + 1
        ReDim w.TB0(m_Count)
        ReDim w.TBmL(m_Count)
        ReDim w.TBmR(m_Count)
        ReDim w.DB0(m_Count)
        ReDim w.DBmL(m_Count)
        ReDim w.DBmR(m_Count)
        A1 = Nothing
        A2 = Nothing
        GetOutLineTopPoints(A1, A2)

        B11 = Nothing
        B12 = Nothing
        GetInOutBorderRangeLowX(B11, B12)

        For i = 0 To m_Count
            w.TB0(i) = m_TopRightXi(i) - m_TopLeftXi(i)
            w.TBmL(i) = m_TopLeftXi(i) - A1(i)
            w.TBmR(i) = A2(i) - m_TopRightXi(i)
            w.DB0(i) = m_LowRightXi(i) - m_LowLeftXi(i)
            w.DBmL(i) = m_LowLeftXi(i) - B11(i)
            w.DBmR(i) = B12(i) - m_LowRightXi(i)
        Next
        Return w
    End Function

    ''' <summary>
    ''' 获取有效截面轮廓线（每一段单独一个pline）
    ''' </summary>
    ''' <param name="DataW"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetValidPLine(ByVal DataW As DataWidth) As System.Collections.Generic.List(Of Entity.Pline)
        ' Builds one closed outline per segment, in segment order. It places vertical cut lines at
        ' the segment limits widened by DataW and trims copies of the outline's top and bottom
        ' polylines and of the neighbouring openings to them. It then chains the pieces and closes
        ' the result.
        Dim iSec As Integer
        Dim m_Curv As Shape.Curve
        Dim m_Plines As System.Collections.Generic.List(Of Entity.Pline)
        Dim l1 As Entity.Line
        Dim l2 As Entity.Line
        Dim b2 As Double
        Dim b1 As Double
        Dim B11 As Double
        Dim B12 As Double
        Dim baseline As Entity.Line
        Dim baseline2 As Entity.Line
        Dim Toplinepline As Entity.Pline
        Dim LowLine As Entity.Pline
        Dim topPl As Entity.Pline
        Dim pl As Entity.Pline
        Dim pl1 As Entity.Pline
        Dim curSc As Entity.Pline
        Dim leftBound As Entity.Pline
        Dim rightBound As Entity.Pline
        Dim plRes As Entity.Pline
        Dim pp() As Double
        Dim BoundingBox() As Double

        leftBound = Nothing
        rightBound = Nothing
        ' The outline is rebuilt from m_OutSecs. BoundingBox receives the minimum corner and pp
        ' the maximum, matching how GetOutLineTopPoints reads GetBoundingBox.
        m_Curv = DataSec.GetOutLinePts(m_OutSecs)
        pp = New Double(2) {}
        BoundingBox = New Double(2) {}
        m_Curv.GetBoundingBox(BoundingBox, pp, Nothing)
        Toplinepline = Shape.BeamSec.GetOutSecTopLine(m_Curv)
        LowLine = Shape.BeamSec.GetOutSecLowPLine(m_Curv)
        m_Plines = New System.Collections.Generic.List(Of Entity.Pline)
        For iSec = 0 To m_Count
            ' b1 and b2 are the top limits widened by DataW's overhangs, and B11 and B12 the
            ' bottom ones. For example, a TopLeftXi of 100 with a TBmL of 60 gives b1 = 40.
            b1 = m_TopLeftXi(iSec) - DataW.TBmL(iSec)
            b2 = m_TopRightXi(iSec) + DataW.TBmR(iSec)
            B11 = m_LowLeftXi(iSec) - DataW.DBmL(iSec)
            B12 = m_LowRightXi(iSec) + DataW.DBmR(iSec)
            l1 = Nothing
            ' A left cut line is made only when b1 lies more than 0.001 inside the outline's left
            ' edge. Otherwise l1 stays Nothing and the segment keeps the outer edge untrimmed.
            If b1 - BoundingBox(0) > 0.001 Then
                l1 = GetVerticalLine(b1)
            End If
            l2 = Nothing
            ' The same test on the right edge, against the box maximum pp(0).
            If pp(0) - b2 > 0.001 Then
                l2 = GetVerticalLine(b2)
            End If
            baseline = GetVerticalLine(B11)
            baseline2 = GetVerticalLine(B12)
            ' Copies are trimmed, so the shared top and bottom polylines stay whole for the next
            ' segment.
            topPl = Toplinepline.Copy(False)
            pl = LowLine.Copy(False)
            ' The first segment is bounded on the left only by the optional cut line. On the right
            ' it is bounded by the first opening's outline, joined to the cut lines by
            ' GetBorderPline.
            If iSec = 0 Then
                pl1 = Nothing
                leftBound = Nothing
                If l1 IsNot Nothing Then
                    leftBound = l1.ToPline()
                End If
                If m_Count > 0 Then
                    curSc = m_InSecs(iSec).GetPLine(0.1)
                    rightBound = GetBorderPline(curSc, baseline2, l2)
                Else
                    If l2 IsNot Nothing Then rightBound = l2.ToPline()
                    curSc = Nothing
                End If
            ElseIf iSec = m_Count Then
                pl1 = m_InSecs(iSec - 1).GetPLine(0.1)
                leftBound = GetBorderPline(pl1, baseline, l1)
                curSc = Nothing
                rightBound = Nothing
                If l2 IsNot Nothing Then rightBound = l2.ToPline()
            Else
                pl1 = m_InSecs(iSec - 1).GetPLine(0.1)
                curSc = m_InSecs(iSec).GetPLine(0.1)
                leftBound = GetBorderPline(pl1, baseline, l1)
                rightBound = GetBorderPline(curSc, baseline2, l2)
            End If
            ' This must run before LinkPlines, because TrimPlines replaces topPl, pl, pl1 and
            ' curSc ByRef with their trimmed pieces.
            TrimPlines(topPl, pl, pl1, curSc, leftBound, rightBound)
            plRes = LinkPlines(topPl, pl, pl1, curSc)
            plRes = plRes.GetClosedPLine()
            m_Plines.Add(plRes)
        Next
        Return m_Plines
    End Function

    ''' <summary>
    ''' Builds a four-point boundary. It starts 10 below the lowest crossing of lb with pl and rises
    ''' to 0.001 above that crossing. It then steps to 0.001 below the highest crossing of lin with
    ''' pl and ends 10 above it. It returns Nothing when either line misses pl.
    ''' </summary>
    Private Function GetBorderPline(ByVal pl As Entity.Pline, ByVal lb As Entity.Line, ByVal lin As Entity.Line) As Entity.Pline

        Dim ptr() As Double
        Dim fpl As New Entity.Pline
        Dim p As Entity.Point
        Dim Lines As System.Collections.Generic.List(Of Entity.Point)
        Dim ptr1() As Double

        Lines = Entity.Cross.GetIntersectionPts(lb, pl)
        If Lines Is Nothing Then
            ptr = Nothing : Exit Function
        End If
        ' After the ascending sort, item 0 is the lowest crossing.
        SortByY(Lines)
        ptr = DirectCast(Lines.Item(0).Pt.Clone, Double())
        Lines = Entity.Cross.GetIntersectionPts(lin, pl)
        If Lines Is Nothing Then
            ptr1 = Nothing : Exit Function
        End If
        SortByY(Lines)
        ' The last item after sorting is the highest crossing on lin.
        ptr1 = DirectCast(Lines.Item(Lines.Count - 1).Pt.Clone, Double())
        p = New Entity.Point
        p.Pt(0) = ptr(0)
        p.Pt(1) = ptr(1) - 10
        fpl.Pts.Add(p)
        p = New Entity.Point
        p.Pt(0) = ptr(0)
        p.Pt(1) = ptr(1) + 0.001
        fpl.Pts.Add(p)
        p = New Entity.Point
        p.Pt(0) = ptr1(0)
        p.Pt(1) = ptr1(1) - 0.001
        fpl.Pts.Add(p)
        p = New Entity.Point
        p.Pt(0) = ptr1(0)
        p.Pt(1) = ptr1(1) + 10
        fpl.Pts.Add(p)
        Return fpl

    End Function

    ''' <summary>
    ''' Ascending sort by Y using pairwise exchanges. It swaps the coordinate arrays between list
    ''' items, not the items themselves, so each Point object keeps its place but changes its
    ''' coordinates. A Nothing list is ignored.
    ''' </summary>
    Private Sub SortByY(ByRef v As System.Collections.Generic.List(Of Entity.Point))

        If v Is Nothing Then Exit Sub
        Dim ic As Integer
        Dim tem As Double()
        For ic = 0 To v.Count - 2
            Dim ksr As Integer
            For ksr = ic + 1 To v.Count - 1
                If v.Item(ksr).Pt(1) < v.Item(ic).Pt(1) Then
                    tem = DirectCast(v.Item(ic).Pt.Clone, Double())
                    v.Item(ic).Pt = DirectCast(v.Item(ksr).Pt.Clone, Double())
                    v.Item(ksr).Pt = DirectCast(tem.Clone, Double())
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Vertical segment at x = Xt running from y -100 to 100, so it can only cut outline parts
    ''' within that y span.
    ''' </summary>
    Private Function GetVerticalLine(ByVal Xt As Double) As Entity.Line
        Dim lin As New Entity.Line
        lin.Pt1(0) = Xt
        lin.Pt1(1) = -100
        lin.Pt2(0) = Xt
        lin.Pt2(1) = 100
        Return lin
    End Function

    ''' <summary>
    ''' tpl is always the left cut and bpl the right cut. The top and bottom polylines are trimmed
    ''' on both sides, the previous opening only on the left and the current opening only on the
    ''' right. A multiple trim can leave several pieces; these are merged and only the first is
    ''' kept.
    ''' </summary>
    Private Sub TrimPlines(ByRef oplin As Entity.Pline, ByRef olnln As Entity.Pline,
                      ByRef oupLi As Entity.Pline, ByRef osct As Entity.Pline,
                      ByVal tpl As Entity.Pline, ByVal bpl As Entity.Pline)
        Dim vSts() As Entity.Pline
        oplin = Entity.GetTrim.TrimLeft(oplin, tpl, False)
        oplin = Entity.GetTrim.TrimRight(oplin, bpl, False)
        olnln = Entity.GetTrim.TrimLeft(olnln, tpl, False)
        olnln = Entity.GetTrim.TrimRight(olnln, bpl, False)
        If oupLi IsNot Nothing Then
            vSts = Entity.GetMultpTrim.MultipleTrimLeft(oupLi, tpl, False)
            vSts = MergePlines(vSts)
            oupLi = vSts(0).Copy(False)
        End If
        If osct IsNot Nothing Then
            vSts = Entity.GetMultpTrim.MultipleTrimRight(osct, bpl, False)
            vSts = MergePlines(vSts)
            osct = vSts(0).Copy(False)
        End If
    End Sub

    ''' <summary>
    ''' 合并轮廓线
    ''' </summary>
    ''' <param name="tp"></param>
    ''' <param name="down"></param>
    ''' <param name="dowp"></param>
    ''' <param name="insec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LinkPlines(ByVal tp As Entity.Pline,
                              ByVal down As Entity.Pline,
                              ByVal dowp As Entity.Pline,
                              ByVal insec As Entity.Pline) As Entity.Pline
        ' Chains the pieces in a fixed order: top, previous opening, bottom, current opening. Any
        ' Nothing piece is skipped, and the first one present is copied as the start. The result
        ' is Nothing when all four are Nothing.
        Dim fdown As Entity.Pline
        fdown = Nothing
        If tp IsNot Nothing Then
            fdown = tp.Copy(False)
        End If
        If dowp IsNot Nothing Then
            If fdown IsNot Nothing Then
                fdown = Entity.Pline.LinkTwoPlines(fdown, dowp, False)
            Else
                fdown = dowp.Copy(False)
            End If
        End If
        If down IsNot Nothing Then
            If fdown IsNot Nothing Then
                fdown = Entity.Pline.LinkTwoPlines(fdown, down, False)
            Else
                fdown = down.Copy(False)
            End If
        End If
        If insec IsNot Nothing Then
            If fdown IsNot Nothing Then
                fdown = Entity.Pline.LinkTwoPlines(fdown, insec, False)
            Else
                fdown = insec.Copy(False)
            End If
        End If
        Return fdown
    End Function

    ''' <summary>
    ''' 连接首尾相接的轮廓线
    ''' </summary>
    ''' <param name="vtr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MergePlines(ByVal vtr() As Entity.Pline) As Entity.Pline()
        ' Single pairwise pass: when any of the four end pairings of two pieces lie within 0.001,
        ' the later piece is linked onto the earlier one and set to Nothing. The remaining pieces
        ' are then packed into a new array. The result is Nothing for a Nothing input or when no
        ' piece is left.
        Dim i1, i2 As Integer
        Dim t1, t2, t3, t4 As Double
        Dim i As Integer
        Dim tfr() As Entity.Pline
        If vtr Is Nothing Then Return Nothing
        '连接多个轮廓线（如果可以）
        For i = 0 To UBound(vtr) - 1
            For i1 = i + 1 To UBound(vtr)
                If vtr(i) IsNot Nothing And vtr(i1) IsNot Nothing Then
                    t1 = Maths.Geometry.Distance(vtr(i).Pt1, vtr(i1).Pt1)
                    t2 = Maths.Geometry.Distance(vtr(i).Pt1, vtr(i1).Pt2)
                    t3 = Maths.Geometry.Distance(vtr(i).Pt2, vtr(i1).Pt1)
                    t4 = Maths.Geometry.Distance(vtr(i).Pt2, vtr(i1).Pt2)
                    If t1 < 0.001 Or t2 < 0.001 Or t3 < 0.001 Or t4 < 0.001 Then
                        vtr(i) = Entity.Pline.LinkTwoPlines(vtr(i), vtr(i1), False)
                        vtr(i1) = Nothing
                    End If
                End If
            Next
        Next
        i2 = 0
        ' tfr is sized like the input, then shrunk with ReDim Preserve to the i2 pieces kept.
        ReDim tfr(UBound(vtr))
        For i = 0 To UBound(vtr)
            If vtr(i) Is Nothing Then Continue For
            tfr(i2) = vtr(i) : i2 = i2 + 1
        Next
        If i2 > 0 Then
            ReDim Preserve tfr(i2 - 1)
        Else
            tfr = Nothing
        End If
        Return tfr
    End Function

    ''' <summary>
    ''' 取上面的配筋宽度
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetOutLineTopPoints(ByRef TopX() As Double,
                                    ByRef BttX() As Double)
        ' Fills the outer top limits per segment. TopX starts at the box's left x for segment 0,
        ' and otherwise at the mid x of the previous opening's two top corners. BttX ends at the
        ' mid x of the next opening's top corners, or at the box's right x for the last segment.
        ' With no openings, the single segment spans the whole box.
        Dim i As Integer

        If m_Curve Is Nothing Then Exit Sub
        ReDim TopX(m_Count)
        ReDim BttX(m_Count)
        Dim blt As Double()
        Dim BBtt As Double()
        Dim outblt As Double()
        Dim outtbt As Double()
        blt = Nothing
        BBtt = Nothing
        ' blt receives the box minimum and BBtt the maximum.
        m_Curve.GetBoundingBox(blt, BBtt, Nothing)
        outblt = New Double(2) {}
        outtbt = New Double(2) {}
        For i = 0 To m_Count
            If i = 0 Then
                TopX(i) = blt(0)
                If m_Count > 0 Then
                    Shape.BeamSec.GetInSectionCornerPt(m_InSecs(i), outblt, outtbt, Nothing, Nothing)
                    BttX(i) = (outblt(0) + outtbt(0)) / 2
                Else
                    BttX(i) = BBtt(0)
                End If
            ElseIf i = m_Count Then
                BttX(i) = BBtt(0)
                Shape.BeamSec.GetInSectionCornerPt(m_InSecs(i - 1), outblt, outtbt, Nothing, Nothing)
                TopX(i) = (outblt(0) + outtbt(0)) / 2
            Else
                Shape.BeamSec.GetInSectionCornerPt(m_InSecs(i - 1), outblt, outtbt, Nothing, Nothing)
                TopX(i) = (outblt(0) + outtbt(0)) / 2
                Shape.BeamSec.GetInSectionCornerPt(m_InSecs(i), outblt, outtbt, Nothing, Nothing)
                BttX(i) = (outblt(0) + outtbt(0)) / 2
            End If
        Next
    End Sub


    ''' <summary>
    ''' 取下面配筋宽度
    ''' </summary>
    ''' <param name="outxi"></param>
    ''' <param name="outext"></param>
    ''' <remarks></remarks>
    Private Sub GetInOutBorderRangeLowX(ByRef outxi() As Double, ByRef outext() As Double)
        ' Same scheme as GetOutLineTopPoints, applied to the bottom. The outer ends come from the
        ' outline's low corner line (Pt1 on the left, Pt2 on the right), and the midpoints come
        ' from the openings' lower corners.
        Dim iSec As Integer
        Dim mlb As Entity.Line
        Dim outblt() As Double
        Dim outtbt() As Double
        Dim sca() As Shape.Curve

        If m_Curve Is Nothing Then Exit Sub
        ReDim outxi(m_Count)
        ReDim outext(m_Count)
        ReDim outblt(2)
        ReDim outtbt(2)
        sca = m_InSecs
        mlb = Shape.BeamSec.GetOutSectionLowCornerPt(m_Curve, 0, 0)
        For iSec = 0 To m_Count
            If iSec = 0 Then
                outxi(iSec) = mlb.Pt1(0)
                If m_Count > 0 Then
                    Shape.BeamSec.GetInSectionCornerPt(sca(iSec), Nothing, Nothing, outblt, outtbt)
                    outext(iSec) = (outblt(0) + outtbt(0)) / 2
                Else
                    outext(iSec) = mlb.Pt2(0)
                End If
            ElseIf iSec = m_Count Then
                outext(iSec) = mlb.Pt2(0)
                Shape.BeamSec.GetInSectionCornerPt(sca(iSec - 1), Nothing, Nothing, outblt, outtbt)
                outxi(iSec) = (outblt(0) + outtbt(0)) / 2
            Else
                Shape.BeamSec.GetInSectionCornerPt(sca(iSec - 1), Nothing, Nothing, outblt, outtbt)
                outxi(iSec) = (outblt(0) + outtbt(0)) / 2
                Shape.BeamSec.GetInSectionCornerPt(sca(iSec), Nothing, Nothing, outblt, outtbt)
                outext(iSec) = (outblt(0) + outtbt(0)) / 2
            End If
        Next
    End Sub

    ''' <summary>
    ''' 取上面配筋宽度
    ''' </summary>
    ''' <param name="outxt"></param>
    ''' <param name="OutBI"></param>
    ''' <remarks></remarks>
    Private Sub GetInOutBorderRangeTopX(ByRef outxt() As Double, ByRef OutBI() As Double)
        ' Core top extent per segment. The outer ends come from the outline's top corner line.
        ' Inner ends use the exact x of the neighbouring opening's corner that faces the segment,
        ' not a midpoint.
        Dim iSec As Integer
        Dim Lin As Entity.Line
        Dim outblt() As Double
        Dim outtbt() As Double
        Dim sct As Shape.Curve

        If m_Curve Is Nothing Then Exit Sub
        ReDim outxt(m_Count)
        ReDim OutBI(m_Count)
        ReDim outblt(2)
        ReDim outtbt(2)
        Lin = Shape.BeamSec.GetOutSectionTopCornerPt(m_Curve)
        For iSec = 0 To m_Count
            If iSec = 0 Then
                outxt(iSec) = Lin.Pt1(0)
                If m_Count > 0 Then
                    Shape.BeamSec.GetInSectionCornerPt(m_InSecs(iSec), outblt, Nothing, Nothing,
                                                       Nothing)
                    OutBI(iSec) = outblt(0)
                Else
                    OutBI(iSec) = Lin.Pt2(0)
                End If
            ElseIf iSec = m_Count Then
                OutBI(iSec) = Lin.Pt2(0)
                Shape.BeamSec.GetInSectionCornerPt(m_InSecs(iSec - 1), Nothing, outtbt, Nothing,
                                                   Nothing)
                outxt(iSec) = outtbt(0)
            Else
                sct = m_InSecs(iSec - 1)
                Shape.BeamSec.GetInSectionCornerPt(sct, Nothing, outtbt, Nothing, Nothing)
                outxt(iSec) = outtbt(0)
                sct = m_InSecs(iSec)
                Shape.BeamSec.GetInSectionCornerPt(sct, outblt, Nothing, Nothing, Nothing)
                OutBI(iSec) = outblt(0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 取实际配筋宽度
    ''' </summary>
    ''' <param name="outxi"></param>
    ''' <param name="outext"></param>
    ''' <remarks></remarks>
    Private Sub GetActOutLineBottomPoints(ByRef outxi() As Double, ByRef outext() As Double)
        ' Bottom counterpart of GetInOutBorderRangeTopX. It uses the outline's low corner line and
        ' each neighbouring opening's lower corner that faces the segment.
        Dim iSec As Integer
        Dim Lin As Entity.Line
        Dim sct() As Shape.Curve
        Dim outblt() As Double
        Dim outtbt() As Double

        If m_Curve Is Nothing Then Exit Sub
        ReDim outxi(m_Count)
        ReDim outext(m_Count)
        Lin = Shape.BeamSec.GetOutSectionLowCornerPt(m_Curve, 0, 0)
        sct = m_InSecs
        outblt = New Double(2) {}
        outtbt = New Double(2) {}
        For iSec = 0 To m_Count
            If iSec = 0 Then
                outxi(iSec) = Lin.Pt1(0)
                If m_Count > 0 Then
                    Shape.BeamSec.GetInSectionCornerPt(sct(iSec), Nothing, Nothing, outblt, Nothing)
                    outext(iSec) = outblt(0)
                Else
                    outext(iSec) = Lin.Pt2(0)
                End If
            ElseIf iSec = m_Count Then
                outext(iSec) = Lin.Pt2(0)
                Shape.BeamSec.GetInSectionCornerPt(sct(iSec - 1), Nothing, Nothing, Nothing, outtbt)
                outxi(iSec) = outtbt(0)
            Else
                Shape.BeamSec.GetInSectionCornerPt(sct(iSec - 1), Nothing, Nothing, Nothing, outtbt)
                outxi(iSec) = outtbt(0)
                Shape.BeamSec.GetInSectionCornerPt(sct(iSec), Nothing, Nothing, outblt, Nothing)
                outext(iSec) = outblt(0)
            End If
        Next
    End Sub

End Class
