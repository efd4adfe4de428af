Imports Maths

'类:二维多段线
Public Class Pline
    ''' <summary>
    ''' Ordered vertex list read by every method. Coordinates are taken as Pt(0), Pt(1) and
    ''' Pt(2) for X, Y and Z. The constructor starts it empty, and most methods index Pts(0)
    ''' without checking, so they need at least one vertex.
    ''' </summary>
    Public Pts As List(Of Point)
    ''' <summary>
    ''' Backing field for Mile. It is separate from the per-vertex Mile values that GetMiles and
    ''' GetMidPoint(MileK) read, and Copy does not carry it.
    ''' </summary>
    Private myMile As Double '里程,一般用于二维桩号线
    Sub New()
        Pts = New List(Of Point)
    End Sub
#Region ""
    ''' <summary>
    ''' Returns a clone of the first vertex's coordinate array, so callers can edit it without
    ''' moving the vertex. On an empty list the index throws inside the Try and the result is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Pt1 As Double()
        Get
            Try
                If Not (Pts Is Nothing) Then Return Pts(0).Pt.Clone
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same as Pt1 but for the last vertex. On an empty list, index -1 throws and is caught,
    ''' giving Nothing; GetEndLine relies on that Nothing.
    ''' </summary>
    Public ReadOnly Property Pt2 As Double()
        Get
            Try
                If Not (Pts Is Nothing) Then Return Pts(Pts.Count - 1).Pt.Clone
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Reads Pts.Count directly, so Pts must not be Nothing. Every loop bound in the class
    ''' comes from this count.
    ''' </summary>
    Public ReadOnly Property PtNum As Integer
        Get
            Return Pts.Count
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on every read by walking all segments, so cache it in a local when it is used
    ''' inside a loop.
    ''' </summary>
    Public ReadOnly Property Length As Double
        Get
            Return GetLength()
        End Get
    End Property
    Public ReadOnly Property MidAngle As Double '获取中点斜角
        Get
            Return GetMidAngle()
        End Get
    End Property
    ''' <summary>
    ''' 获取起始角度
    ''' </summary>
    Public ReadOnly Property StartAngle As Double
        Get
            Return GetStartAngle()
        End Get
    End Property
    ''' <summary>
    ''' The angle comes from GetStartLine, so a run of coincident leading vertices is skipped
    ''' and the first real segment sets the direction.
    ''' </summary>
    Public Function GetStartAngle() As Double
        Dim ln As Line = GetStartLine()
        Return ln.Angle
    End Function
    ''' <summary>
    ''' 获取结束角度
    ''' </summary>
    Public ReadOnly Property EndAngle As Double
        Get
            Return GetEndAngle()
        End Get
    End Property
    ''' <summary>
    ''' Mirrors GetStartAngle: the segment from GetEndLine runs from the last distinct earlier
    ''' vertex to the final vertex, so the angle follows the direction of travel.
    ''' </summary>
    Public Function GetEndAngle() As Double
        Dim ln As Line = GetEndLine()
        Return ln.Angle
    End Function
    Public Property Mile As Double '里程
        Get
            Return myMile
        End Get
        Set(ByVal value As Double)
            myMile = value
        End Set
    End Property

    '相加用
    Public Shared Function AddArray(ByVal A0() As Pline, ByVal A1() As Pline) As Pline()
        ' Concatenates two arrays, dropping Nothing entries and sharing the element objects
        ' rather than copying them. Example: A0 = {p, Nothing}, A1 = Nothing gives i0 = 1, i1
        ' = -1, Res sized 2, one item stored, trimmed to {p}. When no non-Nothing element
        ' exists, the result is Nothing, not an empty array.
        If A0 Is Nothing And A1 Is Nothing Then Return Nothing
        Dim i0, i1, j As Integer
        i0 = -1 : i1 = -1
        If Not (A0 Is Nothing) Then i0 = UBound(A0)
        If Not (A1 Is Nothing) Then i1 = UBound(A1)
        Dim Res() As Pline = Nothing
        ' Upper bound i0 + i1 + 1 gives i0 + i1 + 2 slots, which is the combined element count
        ' when both arrays exist. A missing array contributes -1.
        ReDim Res(i0 + i1 + 1)
        For i = 0 To i0
            If Not (A0(i) Is Nothing) Then
                Res(j) = A0(i) : j += 1
            End If
        Next
        For i = 0 To i1
            If Not (A1(i) Is Nothing) Then
                Res(j) = A1(i) : j += 1
            End If
        Next
        If j > 0 Then
            ReDim Preserve Res(j - 1)
        Else
            Res = Nothing
        End If
        Return Res
    End Function
    ''' <summary>
    ''' 获取中点斜角
    ''' </summary>
    Public Function GetMidAngle() As Double '获取中点斜角
        ' Walks the cumulative lengths from GetPtLength to find the segment holding half the
        ' total length, then returns that segment's angle. The lower bound is strict, so a
        ' midpoint exactly on a vertex picks the segment ending there. Example:
        ' (0,0),(4,0),(4,4) gives Lw = 0,4,8 and Lm = 4, which matches segment (0,0)-(4,0). A
        ' zero-length polyline matches nothing, and the function ends without Return, giving
        ' 0.
        Dim Lw() As Double = GetPtLength()
        Dim LwI, LwJ, Lm As Double
        Lm = Length / 2 '获取中点的长度
        For i = 1 To PtNum - 1
            LwI = Lw(i - 1)
            LwJ = Lw(i)
            If Lm > LwI And Lm <= LwJ Then
                Return Geometry.Angle(Pts(i).Pt(0) - Pts(i - 1).Pt(0), Pts(i).Pt(1) - Pts(i - 1).Pt(1))
            End If
        Next
    End Function
    ''' <summary>
    ''' Plain stored values. Copy and Move carry Layer, LineType, LineTypeScale, ConstantWidth
    ''' and Closed. Mirror and Extend set only Layer, and Rotate, Scale, To2D and Opposite carry
    ''' none of them.
    ''' </summary>
    Public Property BasePt As Double()
    Public Property Enabled As Boolean '是否可用
    Public Property Closed As Boolean '是否闭合
    ' Layer
    Public Property Layer As String
    ' LineType
    Public Property LineType As String
    Public Property LineTypeScale As Double
    ' Trim Direction
    Public Property TrimDirection As String
    ' StartX
    Public Property StartX As Double
    ' EndX
    Public Property EndX As Double
    ' Index
    Public Property Index As String
    ' ConstantWidth
    Public Property ConstantWidth As Double
    ' WidthCount
    Private myWidthCount As Integer
    ''' <summary>
    ''' Setting the count resizes WidthSegmentNum, StartWidth and EndWidth together to that many
    ''' elements, keeping existing entries. A value of 0 produces zero-length arrays, and a
    ''' value below 0 makes ReDim throw.
    ''' </summary>
    Public Property WidthCount As Integer
        Get
            Return myWidthCount
        End Get
        Set(ByVal value As Integer)
            Me.myWidthCount = value
            ReDim Preserve WidthSegmentNum(myWidthCount - 1)
            ReDim Preserve StartWidth(myWidthCount - 1)
            ReDim Preserve EndWidth(myWidthCount - 1)

        End Set
    End Property
    ''' <summary>
    ''' 获取线长
    ''' </summary>
    Public Function GetLength() As Double
        Dim i As Integer
        Dim Ln As Double = 0
        For i = 1 To PtNum - 1
            If Not (Pts(i) Is Nothing) AndAlso Not (Pts(i - 1) Is Nothing) Then
                Ln = Ln + Geometry.Distance(Pts(i - 1).Pt, Pts(i).Pt)
            End If
        Next
        Return Ln
    End Function
    ''' <summary>
    ''' 拷贝
    ''' </summary>
    ''' <returns></returns>
    Public Function Copy(Optional ByVal Copy2D As Boolean = False) As Pline
        ' Deep-copies each non-Nothing vertex through Point.Copy and carries Enabled and the
        ' style properties. Mile, BasePt, Index, StartX, EndX and the width arrays stay at
        ' their defaults in the copy.
        Dim pl As Pline = Nothing
        pl = New Pline
        pl.Pts = New List(Of Point)
        For i = 0 To Pts.Count - 1
            If Not (Pts(i) Is Nothing) Then
                Dim cp As Point = Pts(i).Copy
                If Copy2D Then cp.Pt(2) = 0.0
                pl.Pts.Add(cp)
            End If
        Next
        pl.Enabled = Enabled
        pl.Layer = Layer
        pl.LineType = LineType
        pl.LineTypeScale = LineTypeScale
        pl.ConstantWidth = ConstantWidth
        pl.Closed = Closed
        Return pl
    End Function

    ''' <summary>
    ''' 转为二维
    ''' </summary>
    ''' <returns></returns>
    Public Function To2D() As Pline
        ' Builds new Points holding only X and Y, with Z forced to 0. The writes into pt.Pt
        ' rely on a fresh Point already owning a coordinate array. Style properties and Mile
        ' are not carried.
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        Dim pl As New Pline
        pl.Pts = New List(Of Point)
        Dim pt As Point
        For i = 0 To Pts.Count - 1
            pt = New Point
            pt.Pt(0) = Pts(i).Pt(0)
            pt.Pt(1) = Pts(i).Pt(1)
            pt.Pt(2) = 0.0
            pl.Pts.Add(pt)
        Next
        Return pl
    End Function
    ''' <summary>
    ''' 获取所有直线
    ''' </summary>
    ''' <returns></returns>
    Public Function GetLines() As List(Of Line)
        ' Works on ClearPt's result, so zero-length segments never appear. Example:
        ' (0,0),(0,0),(5,0) yields one line. Each line gets cloned endpoints. The result is
        ' Nothing rather than an empty list when fewer than two distinct vertices exist.
        Dim pl As Pline = ClearPt
        If pl Is Nothing OrElse pl.PtNum < 2 Then Return Nothing
        Dim Lns As List(Of Line) = New List(Of Line)
        Dim ln As Line
        For i = 0 To pl.Pts.Count - 2
            ln = New Line
            ln.Pt1 = pl.Pts(i).Pt.Clone
            ln.Pt2 = pl.Pts(i + 1).Pt.Clone
            Lns.Add(ln)
        Next
        Return Lns
    End Function
    ''' <summary>
    ''' 排序,当开放的多线线改变巜,需重新排序
    ''' </summary>
    Public Sub OrderPts()
        ' Resets every flag first so that Enabled = False left by an earlier call cannot drop
        ' a vertex now. The flags stay set on the shared Point objects afterwards.
        For i = 0 To Pts.Count - 1
            Pts(i).Enabled = True
        Next
        Dim dis1, dis2, dis3 As Double
        ' An interior vertex is dropped when either neighbour is farther from it than the two
        ' neighbours are from each other, meaning it does not sit between them. Example:
        ' (0,0),(10,0),(5,0) at j = 1 gives dis1 = 10, dis2 = 5, dis3 = 5, so (10,0) is
        ' dropped. All tests use the original list, and the end vertices are always kept.
        For j = 1 To Pts.Count - 2
            dis1 = Geometry.Distance(Pts(j).Pt, Pts(j - 1).Pt)
            dis2 = Geometry.Distance(Pts(j).Pt, Pts(j + 1).Pt)
            dis3 = Geometry.Distance(Pts(j + 1).Pt, Pts(j - 1).Pt)
            If dis1 > dis3 Or dis2 > dis3 Then
                Pts(j).Enabled = False
            End If
        Next
        Dim pl As New List(Of Point)
        For i = 0 To Pts.Count - 1
            If Not (Pts(i) Is Nothing) AndAlso Not (Pts(i).Pt Is Nothing) AndAlso Pts(i).Enabled Then
                pl.Add(Pts(i))
            End If
        Next
        ' The list is replaced, but the kept Point objects are the same instances as before.
        Pts = Nothing
        Pts = pl
    End Sub
    ''' <summary>
    ''' 获取对面的线
    ''' </summary>
    ''' <returns></returns>
    Public Function Opposite() As Pline
        ' Returns the vertices in reverse order as copies. Style properties and Mile are not
        ' carried.
        Dim pl2 As New Pline
        pl2.Pts = New List(Of Point)
        For i = 0 To Pts.Count - 1
            pl2.Pts.Add(Pts(Pts.Count - 1 - i).Copy)
        Next
        Return pl2
    End Function
    ''' <summary>
    ''' 按照X坐标从小到大的顺序排列
    ''' 用于面积计算
    ''' </summary>
    Public Sub OrderPtsMinToMaxX()
        ' In-place exchange sort by X, O(n²), that swaps list entries. Equal X values are not
        ' guaranteed to keep their original order.
        If Pts Is Nothing Then Exit Sub
        If Pts.Count = 0 Then Exit Sub
        Dim pt As Point
        For i = 0 To Pts.Count - 2
            For j = i + 1 To Pts.Count - 1
                If Pts(j).Pt(0) < Pts(i).Pt(0) Then
                    pt = Pts(j) : Pts(j) = Pts(i) : Pts(i) = pt
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' 获取桩号数组
    ''' </summary>
    ''' <returns></returns>
    Public Function GetMiles() As Double()
        ' Per-vertex chainage in vertex order. An empty list gives a zero-length array,
        ' because Dim L(-1) declares no elements.
        Dim L(Pts.Count - 1) As Double
        For i = 0 To Pts.Count - 1
            L(i) = Pts(i).Mile
        Next
        Return L
    End Function
    ''' <summary>
    ''' 获取中间点,中间所谓的中间,指的是到Pline的1/2点处
    ''' </summary>
    ''' <returns></returns>
    Public Function GetMidPoint() As Double() '获取中点
        ' Same segment search as GetMidAngle but with an inclusive lower bound, followed by
        ' linear interpolation of X and Y. Z stays 0 unless the matched segment has zero
        ' length. In that case Res becomes the vertex's own array, not a copy. Example:
        ' (0,0),(10,0),(10,10) gives Lw = 0,10,20 and Lm = 10, so t = 1 on the first segment
        ' and the result is (10,0,0). Fewer than two vertices leaves (0,0,0).
        Dim Lw() As Double = GetPtLength()
        Dim LwI, LwJ, Lm As Double
        Dim Res(2) As Double
        Lm = Length / 2 '获取中点的长度
        For i = 1 To PtNum - 1
            LwI = Lw(i - 1)
            LwJ = Lw(i)
            If Lm >= LwI And Lm <= LwJ Then
                If LwJ - LwI = 0 Then
                    Res = Pts(i).Pt
                Else
                    Res(0) = Pts(i - 1).Pt(0) + (Lm - LwI) / (LwJ - LwI) * (Pts(i).Pt(0) - Pts(i - 1).Pt(0))
                    Res(1) = Pts(i - 1).Pt(1) + (Lm - LwI) / (LwJ - LwI) * (Pts(i).Pt(1) - Pts(i - 1).Pt(1))
                End If
                Exit For
            End If
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 获取中间点
    ''' </summary>
    ''' <param name="MileK">桩号</param>
    ''' <returns></returns>
    Public Function GetMidPoint(ByVal MileK As Double) As Double()
        ' Interpolates the point at chainage MileK from the per-vertex Mile values, which are
        ' expected to rise along the list. Empty input gives (0,0,0). Values outside the first
        ' or last chainage return that end vertex's own array, not a copy.
        Dim Res(2) As Double
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Res
        If MileK < Pts(0).Mile Then Return Pts(0).Pt
        If MileK > Pts(Pts.Count - 1).Mile Then Return Pts(Pts.Count - 1).Pt

        Dim LwI, LwJ, Lm As Double
        For i = 1 To PtNum - 1
            LwI = Pts(i - 1).Mile
            LwJ = Pts(i).Mile
            ' The slack is -1e-6 below and +1e-5 above, so a value a hair past a vertex's
            ' chainage still matches the segment ending there.
            If MileK >= LwI - 0.000001 And MileK <= LwJ + 0.00001 Then
                Dim pt1, pt2 As Double()
                pt1 = Pts(i - 1).Pt
                pt2 = Pts(i).Pt
                ' The 1e-10 term keeps two equal chainages from dividing by zero. Example:
                ' miles 100 and 200 at (0,0,0) and (50,0,10) with MileK = 150 gives Lm ≈ 0.5
                ' and the point (25,0,5).
                Lm = (MileK - LwI) / (LwJ - LwI + 0.0000000001)
                Res(0) = pt1(0) + Lm * (pt2(0) - pt1(0))
                Res(1) = pt1(1) + Lm * (pt2(1) - pt1(1))
                Res(2) = pt1(2) + Lm * (pt2(2) - pt1(2))
                Exit For
            End If
        Next
        Return Res
    End Function

    ''' <summary>
    ''' 获取PlIne上每个节点的长度
    ''' </summary>
    ''' <returns></returns>
    Public Function GetPtLength() As Double() '获取PlIne上每个节点的长度
        ' Lw(i) is the running length from the first vertex to vertex i, with Lw(0) = 0.
        ' Unlike GetLength it does not skip Nothing vertices. Fewer than two vertices returns
        ' Nothing, which GetMidAngle and GetMidPoint only survive because their loops then do
        ' not run.
        If PtNum < 2 Then Return Nothing
        Dim Lw(PtNum - 1) As Double
        Dim Ln As Double
        Lw(0) = 0
        For i = 1 To PtNum - 1
            Ln = Geometry.Distance(Pts(i - 1).Pt, Pts(i).Pt)
            Lw(i) = Lw(i - 1) + Ln
        Next
        Return Lw
    End Function
    ''' <summary>
    ''' 镜像
    ''' </summary>
    ''' <param name="Axis">镜像轴线</param>
    ''' <returns></returns>
    Public Function Mirror(ByVal Axis As Line) As Pline
        ' Reflects each vertex through Point.Mirror into a new polyline and carries only
        ' Layer.
        Dim pl As Pline = Nothing
        Dim i As Integer
        ' When no axis is given, a substitute axis whose points both have X = 0 is built.
        If Axis Is Nothing Then
            Axis = New Line
            Axis.Pt1(0) = 0 : Axis.Pt1(1) = -10000
            Axis.Pt2(0) = 0 : Axis.Pt1(1) = 10000
        End If
        pl = New Pline
        pl.Pts = New List(Of Point)
        Dim Ptn(2) As Double
        ' The index counts down, but PtNum - 1 - i counts up, so the mirrored vertices keep
        ' the original order.
        For i = Pts.Count - 1 To 0 Step -1
            Dim pt As New Point
            pt.Pt = Pts(PtNum - 1 - i).Pt.Clone
            pt.Pt = pt.Mirror(Axis).Clone
            pl.Pts.Add(pt)
        Next
        pl.Layer = Layer
        Return pl
    End Function
    ''' <summary>
    ''' 删除重合点,原理是计算距离,一般用于做面
    ''' </summary>
    ''' <returns></returns>
    Public Function ClearPt() As Pline
        ' Keeps the first vertex, then each vertex more than 1e-6 from its predecessor in the
        ' original list. Example: (0,0),(0,0),(5,0),(5,0) becomes (0,0),(5,0). The kept Points
        ' are shared with this polyline, not copied. Fewer than two vertices gives Nothing.
        If PtNum < 2 Then Return Nothing
        Dim Res As Pline = New Pline
        Res.Pts = New List(Of Point)
        Dim pt0(2), pt1(2), Lw As Double
        Res.Pts.Add(Pts(0))
        For i = 1 To PtNum - 1
            If i > 0 Then pt0 = Pts(i - 1).Pt.Clone
            pt1 = Pts(i).Pt.Clone
            Lw = Geometry.Distance(pt0, pt1)
            If Lw > 0.000001 Then Res.Pts.Add(Pts(i))
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 删除重合点,按照距离来排除,一般用于过高处理的时候,例如过高为0.4米的时候,每0.4米取点
    ''' </summary>
    ''' <param name="DivideLength"></param>
    ''' <returns></returns>
    Public Function ClearPt(ByVal DivideLength As Double) As Pline
        ' Thins vertices by spacing. Each vertex is compared with the last vertex kept, not
        ' its original neighbour, and is kept only when more than DivideLength + 1e-4 away.
        ' Example: DivideLength 0.4 with X = 0, 0.3, 0.5, 0.8, 1.0 keeps 0, 0.5 and 1.0. Kept
        ' Points are shared, not copied.
        If PtNum < 2 Then Return Nothing
        Dim Res As Pline = New Pline
        Res.Pts = New List(Of Point)
        Dim Lw As Double
        Res.Pts.Add(Pts(0))
        For i = 1 To PtNum - 1 '一直检查点
            Dim Pt0 As Double()
            Dim Pt1 As Double()
            Pt0 = Res.Pts(Res.Pts.Count - 1).Pt
            Pt1 = Pts(i).Pt.Clone
            Lw = Geometry.Distance(Pt0, Pt1) '获取上一个加入Res中的最后一个点与Pts中该点和下一点之间的距离
            If Lw > DivideLength + 0.0001 Then
                Res.Pts.Add(Pts(i))
            Else
            End If
        Next
        ' Ensures the result ends on the original last vertex. Without this step a final
        ' vertex closer than DivideLength to the previous kept one would be lost, and the
        ' thinned line would stop short.
        Lw = Geometry.Distance(Res.Pt2, Pt2)
        If Lw > 0.0001 Then '最后与最后一个点要相同
            Res.Pts.Add(Pts(Pts.Count - 1))
        End If
        Return Res
    End Function
    ''' <summary>
    ''' 获取中点X根据Y
    ''' </summary>
    ''' <param name="Ym"></param>
    ''' <returns></returns>
    Public Function GetMidXFromY(ByVal Ym As Double) As Double
        ' Finds X on the polyline at height Ym. Heights outside the span between the first and
        ' last vertex clamp to that end vertex's X. The scan returns the first segment whose Y
        ' span holds Ym, so a line crossing Ym twice reports the earlier crossing. Horizontal
        ' segments never match, and no match gives 0. Example: (0,0),(10,5) with Ym = 2 gives
        ' 0 + 2 × 10 / 5 = 4.
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return 0
        If Pts(PtNum - 1).Pt(1) > Pts(0).Pt(1) Then '从最低点向最高点看
            If Ym <= Pts(0).Pt(1) Then Return Pts(0).Pt(0)
            If Ym >= Pts(PtNum - 1).Pt(1) Then Return Pts(PtNum - 1).Pt(0)
            Dim X1, Y1, X2, Y2 As Double
            For i = 0 To PtNum - 2
                X1 = Pts(i).Pt(0) : Y1 = Pts(i).Pt(1)
                X2 = Pts(i + 1).Pt(0) : Y2 = Pts(i + 1).Pt(1)
                'Y1 < Y2  如果左边的点在下面
                If (Y2 > Y1 And Ym >= Y1 And Ym <= Y2) Or (Y2 < Y1 And Ym <= Y1 And Ym >= Y2) Then
                    ' The 1e-20 term only guards the division. Segments with equal Y are
                    ' already excluded by the strict comparisons.
                    Return X1 + (Ym - Y1) * (X2 - X1) / (Y2 - Y1 + 1.0E-20)
                End If
            Next
        Else
            If Ym >= Pts(0).Pt(1) Then Return Pts(0).Pt(0)
            If Ym <= Pts(PtNum - 1).Pt(1) Then Return Pts(PtNum - 1).Pt(0)
            Dim X1, Y1, X2, Y2 As Double
            For i = 0 To PtNum - 2
                ' With the line descending, each segment's endpoints are swapped so the later
                ' vertex becomes (X1,Y1). The interpolation formula is symmetric, so the value
                ' matches the ascending case.
                X2 = Pts(i).Pt(0) : Y2 = Pts(i).Pt(1)
                X1 = Pts(i + 1).Pt(0) : Y1 = Pts(i + 1).Pt(1)
                If (Y2 > Y1 And Ym >= Y1 And Ym <= Y2) Or (Y2 < Y1 And Ym <= Y1 And Ym >= Y2) Then
                    Return X1 + (Ym - Y1) * (X2 - X1) / (Y2 - Y1 + 1.0E-20)
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' 获取中点Y根据X
    ''' </summary>
    ''' <param name="Xm"></param>
    ''' <returns></returns>
    Public Function GetMidYFromX(ByVal Xm As Double) As Double
        ' Finds Y at X = Xm by the same first-match segment scan. The clamps expect X to grow
        ' from the first vertex to the last. Vertical segments never match, and no match gives
        ' 0. Example: (0,0),(10,5) with Xm = 4 gives 0 + 4 × 5 / 10 = 2.
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return 0
        If Xm <= Pts(0).Pt(0) Then Return Pts(0).Pt(1)
        If Xm >= Pts(PtNum - 1).Pt(0) Then Return Pts(PtNum - 1).Pt(1)
        Dim X1, Y1, X2, Y2 As Double
        For i = 0 To PtNum - 2
            X1 = Pts(i).Pt(0) : Y1 = Pts(i).Pt(1)
            X2 = Pts(i + 1).Pt(0) : Y2 = Pts(i + 1).Pt(1)
            If (X2 > X1 And Xm >= X1 And Xm <= X2) Or (X2 < X1 And Xm <= X1 And Xm >= X2) Then
                Return Y1 + (Xm - X1) * (Y2 - Y1) / (X2 - X1 + 1.0E-20)
            End If
        Next
    End Function
    ''' <summary>
    ''' 平移
    ''' </summary>
    ''' <param name="Pt0">移动至的位置</param>
    ''' <param name="Pt1">移动起始位置</param>
    ''' <returns>返回移动后的PLine</returns>
    Public Function Move(ByVal Pt0() As Double, ByVal Pt1() As Double) As Pline
        ' Shifts every vertex by Pt1 - Pt0 in all three axes. Example: Pt0 = (1,1,0) and Pt1 =
        ' (4,5,0) move (0,0,0) to (3,4,0). A Nothing Pt0 is treated as the origin, but Pt1
        ' must be given. New Pline already owns an empty Pts, so vertices can be added
        ' directly.
        If Me Is Nothing OrElse Pts Is Nothing OrElse Pts.Count < 1 Then Return Nothing
        If Pt0 Is Nothing Then ReDim Pt0(2)
        Dim pl As New Pline
        For i = 0 To PtNum - 1
            Dim pt As New Point
            pt.Pt(0) = Pts(i).Pt(0) + Pt1(0) - Pt0(0)
            pt.Pt(1) = Pts(i).Pt(1) + Pt1(1) - Pt0(1)
            pt.Pt(2) = Pts(i).Pt(2) + Pt1(2) - Pt0(2)
            pl.Pts.Add(pt)
        Next
        pl.Layer = Layer
        pl.LineType = LineType
        pl.LineTypeScale = LineTypeScale
        pl.ConstantWidth = ConstantWidth
        pl.Closed = Closed
        Return pl
    End Function
    ''' <summary>
    ''' Y坐标的平移
    ''' </summary>
    ''' <param name="DY">移动距离</param>
    ''' <returns>返回移动后的PLine</returns>
    Public Function MoveY(ByVal DY As Double) As Pline
        ' Adds DY to Y only and carries the same style properties as Move. Mile values are not
        ' carried.
        If Me Is Nothing OrElse Pts Is Nothing OrElse Pts.Count < 1 Then Return Nothing
        Dim pl As New Pline
        For i = 0 To PtNum - 1
            Dim pt As New Point
            pt.Pt(0) = Pts(i).Pt(0)
            pt.Pt(1) = Pts(i).Pt(1) + DY
            pt.Pt(2) = Pts(i).Pt(2)
            pl.Pts.Add(pt)
        Next
        pl.Layer = Layer
        pl.LineType = LineType
        pl.LineTypeScale = LineTypeScale
        pl.ConstantWidth = ConstantWidth
        pl.Closed = Closed
        Return pl
    End Function
    ''' <summary>
    ''' 获取某个点到PLine的最短距离
    ''' </summary>
    ''' <param name="Point">该点</param>
    ''' <param name="Pline1">该其中一个线</param>
    ''' <returns></returns>
    Public Shared Function Distance(ByVal Point() As Double, ByVal Pline1 As Pline) As Double
        ' Returns the smallest distance from Point to any vertex or to the segments between
        ' them. Example: line (0,0),(10,0) and point (5,3) give 3. A polyline
        ' with no vertices gives 1e50.
        Dim ln As New Line
        Dim Dis, MinDis As Double
        Dim pt(2) As Double
        MinDis = 1.0E+50
        For i = 0 To Pline1.PtNum - 1
            pt = Pline1.Pts(i).Pt
            Dis = Geometry.Distance(pt, Point)
            MinDis = Math.Min(MinDis, Dis)
        Next
        ' A segment counts only where the foot of the perpendicular falls between its ends.
        Dim Segs As List(Of Line) = Pline1.GetLines()
        If Segs IsNot Nothing Then
            For Each Seg As Line In Segs
                Dim ptN() As Double = Seg.GetNearestPt(Point)
                If Geometry.Distance(Seg.Pt1, ptN) + Geometry.Distance(ptN, Seg.Pt2) - Geometry.Distance(Seg.Pt1, Seg.Pt2) < 0.0001 Then MinDis = Math.Min(MinDis, Geometry.Distance(ptN, Point))
            Next
        End If
        Return MinDis
    End Function
    ''' <summary>
    ''' Works on a Copy, so this polyline is never changed. Lengths within ±0.001 leave that end
    ''' as it is. The start is handled before the end, and the end step reads the possibly
    ''' trimmed pl, not Me. Layer is assigned last so that whichever branch produced pl carries
    ''' this polyline's layer.
    ''' </summary>
    Public Function Extend(ByVal StartLength As Double, ByVal EndLength As Double) As Pline
        If Me Is Nothing OrElse Pts Is Nothing OrElse Pts.Count < 1 Then Return Nothing
        Dim pl As Pline = Copy() '复制
        Dim i As Integer
        Dim Pt0(2), Pt1(2) As Double
        Dim ln As New Line
        Dim LenI As Double
        Dim pt As Point
        '设置起始点
        If Math.Abs(StartLength) > 0.001 Then '当起始点超过0.001
            Pt0 = pl.Pts(0).Pt.Clone
            ' Picks the first vertex more than 0.001 from the start as the direction point, so
            ' coincident leading vertices do not give a zero-length direction.
            For i = 1 To pl.PtNum - 1
                Pt1 = pl.Pts(i).Pt.Clone
                LenI = Geometry.Distance(Pt0, Pt1) '距离
                If LenI > 0.001 Then Exit For
            Next
            pt = New Point
            pt.Pt = Geometry.PointAtLine(-StartLength, Pt0, Pt1)
            ' A positive length replaces the first vertex with the point from
            ' Geometry.PointAtLine. A negative one builds a cutting line from
            ' Geometry.RightPoint and LeftPoint around Pt0 and that point, then hands the
            ' polyline to GetTrim.TrimLeft.
            If StartLength > 0 Then
                pl.Pts(0) = pt
            Else
                ln.Pt1 = Geometry.RightPoint(Pt0, pt.Pt, 10)
                ln.Pt2 = Geometry.LeftPoint(Pt0, pt.Pt, 10)
                pl = GetTrim.TrimLeft(pl, ln, False)
            End If
        End If

        '设置终了点
        If Math.Abs(EndLength) > 0.001 Then
            Pt0 = pl.Pts(pl.PtNum - 1).Pt.Clone
            ' Searches backwards for the end direction point. The cutting line takes LeftPoint
            ' and RightPoint in the order opposite to the start branch, and GetTrim.TrimRight
            ' is used.
            For i = pl.PtNum - 2 To 0 Step -1
                Pt1 = pl.Pts(i).Pt.Clone
                LenI = Geometry.Distance(Pt0, Pt1) '距离
                If LenI > 0.001 Then Exit For
            Next
            pt = New Point
            pt.Pt = Geometry.PointAtLine(-EndLength, Pt0, Pt1)
            If EndLength > 0 Then
                pl.Pts(pl.PtNum - 1) = pt
            Else
                ln.Pt1 = Geometry.LeftPoint(Pt0, pt.Pt, 10)
                ln.Pt2 = Geometry.RightPoint(Pt0, pt.Pt, 10)
                pl = GetTrim.TrimRight(pl, ln, False)
            End If
        End If
        pl.Layer = Layer
        Return pl
    End Function
    ''' <summary>
    ''' 旋转
    ''' </summary>
    ''' <param name="pt0"></param>
    ''' <param name="pt1"></param>
    ''' <returns></returns>
    Public Function Rotate(ByVal pt0() As Double, ByVal pt1() As Double) As Pline
        ' Turns the direction from pt0 to pt1 into an angle with Geometry.Angle, then rotates
        ' about pt0 by that angle.
        Dim Alf As Double = Geometry.Angle(pt0, pt1)
        Dim pl As Pline = Rotate(pt0, Alf)
        Return pl
    End Function
    ''' <summary>
    ''' 旋转
    ''' </summary>
    ''' <param name="Pt0">基点</param>
    ''' <param name="Alf">旋转的角度</param>
    ''' <returns></returns>
    Public Function Rotate(ByVal Pt0() As Double, ByVal Alf As Double) As Pline
        ' Rotates X and Y about Pt0 by Alf, in radians because Math.Cos and Math.Sin take
        ' radians. A Nothing Pt0 means the origin. Z is not written, so each new vertex keeps
        ' the Z a fresh Point starts with, and no style properties are carried. Example: Pt0 =
        ' (0,0) with Alf = π/2 maps (1,0) to (0,1).
        If Me Is Nothing OrElse Pts Is Nothing OrElse Pts.Count < 1 Then Return Nothing
        If Pt0 Is Nothing Then ReDim Pt0(2)
        Dim pl As New Pline
        For i = 0 To PtNum - 1
            Dim pt As New Point
            pt.Pt(0) = Pt0(0) + (Pts(i).Pt(0) - Pt0(0)) * Math.Cos(Alf) - (Pts(i).Pt(1) - Pt0(1)) * Math.Sin(Alf)
            pt.Pt(1) = Pt0(1) + (Pts(i).Pt(0) - Pt0(0)) * Math.Sin(Alf) + (Pts(i).Pt(1) - Pt0(1)) * Math.Cos(Alf)
            pl.Pts.Add(pt)
        Next
        Return pl
    End Function
    ''' <summary>
    ''' 缩放
    ''' </summary>
    ''' <param name="Pt0">缩放基点</param>
    ''' <param name="ScaleK">缩放倍数</param>
    ''' <returns>返回缩放后的PLine</returns>
    Public Function Scale(ByVal Pt0() As Double, ByVal ScaleK As Double) As Pline
        ' Scales all three axes about Pt0, which must be given because there is no origin
        ' default here. Example: Pt0 = (1,1,0) with ScaleK = 2 maps (2,3,0) to (3,5,0). Style
        ' properties are not carried.
        If Me Is Nothing OrElse Pts Is Nothing OrElse Pts.Count < 1 Then Return Nothing
        Dim pl As New Pline
        For i = 0 To PtNum - 1
            Dim pt As New Point
            pt.Pt(0) = Pt0(0) + (Pts(i).Pt(0) - Pt0(0)) * ScaleK
            pt.Pt(1) = Pt0(1) + (Pts(i).Pt(1) - Pt0(1)) * ScaleK
            pt.Pt(2) = Pt0(2) + (Pts(i).Pt(2) - Pt0(2)) * ScaleK
            pl.Pts.Add(pt)
        Next
        Return pl
    End Function
    ''' <summary>
    ''' 获取最大点
    ''' </summary>
    ''' <returns></returns>
    Public Function GetMaxPt() As Point
        ' Takes the maximum of each axis separately, so the result may not be a vertex.
        ' Example: (0,5),(3,1) gives (3,5). At least one vertex is required.
        Dim x, y, z As Double
        x = Pts(0).Pt(0) : y = Pts(0).Pt(1) : z = Pts(0).Pt(2)
        For i = 1 To PtNum - 1
            x = Math.Max(x, Pts(i).Pt(0))
            y = Math.Max(y, Pts(i).Pt(1))
            z = Math.Max(z, Pts(i).Pt(2))
        Next
        Dim p1 As New Point
        p1.Pt(0) = x : p1.Pt(1) = y : p1.Pt(2) = z
        Return p1
    End Function
    ''' <summary>
    ''' 获取最小点
    ''' </summary>
    ''' <returns></returns>
    Public Function GetMinPt() As Point
        ' Takes the minimum of each axis separately. Example: (0,5),(3,1) gives (0,1). Like
        ' GetMaxPt it requires at least one vertex.
        Dim x, y, z As Double
        x = Pts(0).Pt(0) : y = Pts(0).Pt(1) : z = Pts(0).Pt(2)
        For i = 1 To PtNum - 1
            x = Math.Min(x, Pts(i).Pt(0))
            y = Math.Min(y, Pts(i).Pt(1))
            z = Math.Min(z, Pts(i).Pt(2))
        Next
        Dim p1 As New Point
        p1.Pt(0) = x : p1.Pt(1) = y : p1.Pt(2) = z
        Return p1
    End Function
    ''' <summary>
    ''' 获取所有的X
    ''' </summary>
    ''' <returns></returns>
    Public Function GetXi() As Double()
        ' Collects X of each vertex that has coordinates, with j counting the kept ones.
        ' Returns Nothing when none qualify.
        Dim i As Integer
        Dim Xi(Pts.Count - 1) As Double
        Dim j As Integer
        For i = 0 To Pts.Count - 1
            If Not (Pts(i) Is Nothing) AndAlso Not (Pts(i).Pt Is Nothing) Then
                Xi(j) = Pts(i).Pt(0)
                j = j + 1
            End If
        Next
        If j > 0 Then
            ReDim Preserve Xi(j - 1)
        Else
            Xi = Nothing
        End If
        Return Xi
    End Function
    ''' <summary>
    ''' 获取从Xi到Xe之间包含的所有Xi
    ''' </summary>
    ''' <param name="StartX"></param>
    ''' <param name="EndX"></param>
    ''' <returns></returns>
    Public Function GetXi(ByVal StartX As Double, ByVal EndX As Double) As Double()
        ' Returns StartX, then the vertex X values strictly between StartX and EndX in vertex
        ' order (unsorted), then EndX. Example: X = 0,5,10,15 with StartX 3 and EndX 12 gives
        ' 3,5,10,12. UBound is taken of GetXi's result, so at least one usable vertex is
        ' needed.
        Dim i, j As Integer
        Dim Xi() As Double = GetXi() '所有点的X
        Dim Res((UBound(Xi) + 2)) As Double
        Res(j) = StartX : j += 1
        For i = 0 To UBound(Xi)
            If Xi(i) > StartX And Xi(i) < EndX Then
                Res(j) = Xi(i)
                j += 1
            End If
        Next
        Res(j) = EndX : j += 1
        ReDim Preserve Res(j - 1)
        Return Res
    End Function
    ''' <summary>
    ''' 获取所有的Y
    ''' </summary>
    ''' <returns></returns>
    Public Function GetYi() As Double()
        ' Y of every vertex by index. Unlike GetXi it does not skip Nothing entries.
        Dim Yi(Pts.Count - 1) As Double
        For i = 0 To Pts.Count - 1
            Yi(i) = Pts(i).Pt(1)
        Next
        Return Yi
    End Function
    ''' <summary>
    ''' 获取低段线专用Vertices格式的每个节点
    ''' </summary>
    ''' <returns></returns>
    Public Function GetLwPt() As Double() '获取LwPline的节点
        ' Flat X,Y pairs of length 2 × PtNum. Example: (1,2),(3,4) gives 1,2,3,4. An empty
        ' list gives a zero-length array.
        Dim Res((2 * PtNum - 1)) As Double
        For i = 0 To PtNum - 1
            Res(2 * i) = Pts(i).Pt(0)
            Res(2 * i + 1) = Pts(i).Pt(1)
        Next
        Return Res
    End Function
    ''' <summary>
    ''' Same layout with Z added: X,Y,Z triples of length 3 × PtNum.
    ''' </summary>
    Public Function Get3dLwPt() As Double() '获取LwPline的节点
        Dim Res((3 * PtNum - 1)) As Double
        For i = 0 To PtNum - 1
            Res(3 * i) = Pts(i).Pt(0)
            Res(3 * i + 1) = Pts(i).Pt(1)
            Res(3 * i + 2) = Pts(i).Pt(2)
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 获取边界区域
    ''' </summary>
    ''' <param name="MinPt">最小边界</param>
    ''' <param name="MaxPt">最大边界</param>
    ''' <remarks></remarks>
    Public Sub GetBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double) '获取边界区域
        ' The ReDims are overwritten at once by clones of the first vertex, so the output
        ' length follows that vertex's array. The clones keep the loop from writing into
        ' vertex 0. At least one vertex is required.
        ReDim MinPt(3)
        ReDim MaxPt(3)
        MinPt = Pts(0).Pt.Clone
        MaxPt = Pts(0).Pt.Clone
        For i = 1 To PtNum - 1
            MinPt(0) = Math.Min(MinPt(0), Pts(i).Pt(0))
            MinPt(1) = Math.Min(MinPt(1), Pts(i).Pt(1))
            MinPt(2) = Math.Min(MinPt(2), Pts(i).Pt(2))
            MaxPt(0) = Math.Max(MaxPt(0), Pts(i).Pt(0))
            MaxPt(1) = Math.Max(MaxPt(1), Pts(i).Pt(1))
            MaxPt(2) = Math.Max(MaxPt(2), Pts(i).Pt(2))
        Next
    End Sub
    ''' <summary>
    ''' Builds four vertices from A.Pt1, A.Pt2, B.Pt1 and B.Pt2 in that order, using cloned
    ''' arrays. There is no gap or direction check, so touching lines leave a repeated vertex at
    ''' the joint.
    ''' </summary>
    Public Shared Function LinkTwoLines(ByVal LineA As Line, ByVal LineB As Line) As Pline
        Dim pl As New Pline
        Dim pt As Point
        pt = New Point
        pt.Pt = LineA.Pt1.Clone
        pl.Pts.Add(pt)
        pt = New Point
        pt.Pt = LineA.Pt2.Clone
        pl.Pts.Add(pt)
        pt = New Point
        pt.Pt = LineB.Pt1.Clone
        pl.Pts.Add(pt)
        pt = New Point
        pt.Pt = LineB.Pt2.Clone
        pl.Pts.Add(pt)
        Return pl
    End Function
    ''' <summary>
    ''' 连接一个Pline数组或集合
    ''' 适用于线段没有交叉,只是节的首尾是连续的
    ''' </summary>
    ''' <param name="Plines">一个Pline集合</param>
    ''' <param name="Closed">是否闭合,如果闭合,则最后一个点与第一个点是一致的</param>
    ''' <returns></returns>
    Public Shared Function LinkPlines(ByVal Plines() As Pline, ByVal Closed As Boolean) As Pline
        ' Starts from a Copy of the first element and folds each later element on with
        ' LinkTwoPlines, in its given order with no reorientation. A single-element array
        ' returns just that copy.
        If Plines Is Nothing OrElse Plines.Length = 0 Then Return Nothing
        Dim Res As Pline
        If Not (Plines(0) Is Nothing) Then
            Res = Plines(0).Copy
        Else
            Res = Nothing
        End If
        If UBound(Plines) <= 0 Then Return Res
        For i = 1 To UBound(Plines)
            Res = LinkTwoPlines(Res, True, Plines(i), True, Closed AndAlso i = UBound(Plines))
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 连接两Plines数组
    ''' </summary>
    ''' <param name="PLineI">数组I</param>
    ''' <param name="PLineJ">数组J</param>
    ''' <returns></returns>
    Public Shared Function LinkPlines(ByVal PLineI() As Pline, ByVal PLineJ() As Pline) As Pline()
        ' Joins each PLineI entry whose end lies within 0.001 of a PLineJ entry's start,
        ' through the reorienting three-argument LinkTwoPlines. Both matched entries are set
        ' to Nothing in the caller's arrays, which also stops either being used again.
        ' Unmatched entries are then appended as copies. Example: I = {A ending at (5,0)} and
        ' J = {B starting at (5,0), C} give {A+B, copy of C}. If one array is Nothing, the
        ' other array itself is returned.
        Dim Dis As Double
        Dim j2 As Integer
        Dim Res() As Pline
        If PLineI Is Nothing And PLineJ Is Nothing Then
            Return Nothing
        ElseIf Not (PLineI Is Nothing) And PLineJ Is Nothing Then
            Return PLineI
        ElseIf PLineI Is Nothing And Not (PLineJ Is Nothing) Then
            Return PLineJ
        Else
            ' Sized to the total entry count, the most the result can hold. The final ReDim
            ' trims it to j2 entries, or to an empty array when j2 is 0.
            ReDim Res(UBound(PLineI) + UBound(PLineJ) + 2)
            Dim j As Integer
            For i = 0 To UBound(PLineI)
                For j = 0 To UBound(PLineJ)
                    If (Not (PLineI(i) Is Nothing)) And (Not (PLineJ(j) Is Nothing)) Then
                        Dis = Geometry.Distance(PLineI(i).Pt2, PLineJ(j).Pt1)
                        If Dis < 0.001 Then
                            Res(j2) = LinkTwoPlines(PLineI(i), PLineJ(j), False)
                            Res(j2).Layer = PLineI(i).Layer
                            j2 = j2 + 1
                            PLineI(i) = Nothing
                            PLineJ(j) = Nothing '这样表示已连接
                        End If
                    End If
                Next
            Next
            For i = 0 To UBound(PLineI)
                If Not (PLineI(i) Is Nothing) Then
                    Res(j2) = PLineI(i).Copy()
                    j2 = j2 + 1
                End If
            Next i
            For i = 0 To UBound(PLineJ)
                If Not (PLineJ(i) Is Nothing) Then
                    Res(j2) = PLineJ(i).Copy()
                    j2 = j2 + 1
                End If
            Next i
        End If
        ReDim Preserve Res(j2 - 1)
        Return Res
    End Function
    ''' <summary>
    ''' 连接两个Pline
    ''' 同CmbPline,适用于简单的线连接
    ''' </summary>
    ''' <param name="PLineA">线段A</param>
    ''' <param name="OrderAPositive">线段A的节点是否为正序</param>
    ''' <param name="PLineB">线段B</param>
    ''' <param name="OrderBPositive">线段B的节点是否为正序</param>
    ''' <param name="Closed">是否闭合</param>
    ''' <returns></returns>
    Public Shared Function LinkTwoPlines(ByVal PLineA As Pline, ByVal OrderAPositive As Boolean, ByVal PLineB As Pline, ByVal OrderBPositive As Boolean, ByVal Closed As Boolean) As Pline
        ' When one side is empty and the other has at least two vertices, that other Pline
        ' object itself is returned, not a copy.
        If (PLineA Is Nothing OrElse PLineA.PtNum = 0) And Not (PLineB Is Nothing OrElse PLineB.PtNum <= 1) Then
            Return PLineB
        ElseIf (PLineB Is Nothing OrElse PLineB.PtNum = 0) And Not (PLineA Is Nothing OrElse PLineA.PtNum <= 1) Then
            Return PLineA
        ElseIf (PLineA Is Nothing OrElse PLineA.PtNum = 0) And (PLineB Is Nothing OrElse PLineB.PtNum = 0) Then
            Return Nothing
        End If
        Dim pl As New Pline
        Dim Pt As Point
        ' Appends cloned coordinates of A and then B, each in the direction its flag chooses.
        ' No duplicate removal is done, so a shared joint vertex appears twice.
        If OrderAPositive Then
            For j = 0 To PLineA.PtNum - 1
                Pt = New Point
                Pt.Pt = PLineA.Pts(j).Pt.Clone
                pl.Pts.Add(Pt)
            Next j
        Else
            For j = PLineA.PtNum - 1 To 0 Step -1
                Pt = New Point
                Pt.Pt = PLineA.Pts(j).Pt.Clone
                pl.Pts.Add(Pt)
            Next j
        End If
        If OrderBPositive Then
            For j = 0 To PLineB.PtNum - 1
                Pt = New Point
                Pt.Pt = PLineB.Pts(j).Pt.Clone
                pl.Pts.Add(Pt)
            Next j
        Else
            For j = PLineB.PtNum - 1 To 0 Step -1
                Pt = New Point
                Pt.Pt = PLineB.Pts(j).Pt.Clone
                pl.Pts.Add(Pt)
            Next j
        End If
        ' Closing appends the first Point object again, so the closing vertex and the start
        ' are the same instance.
        If Closed = True Then pl.Pts.Add(pl.Pts(0))
        Return pl
    End Function
    ''' <summary>
    ''' 连接两个Pline
    ''' 同CmbPline,适用于简单的线连接
    ''' </summary>
    ''' <param name="PLineA">线段A</param>
    ''' <param name="PLineB">线段B</param>
    ''' <param name="Closed">是否闭合</param>
    ''' <returns></returns>
    Public Shared Function LinkTwoPlines(ByVal PLineA As Pline, ByVal PLineB As Pline, Optional ByVal Closed As Boolean = False) As Pline '连接两个Pline
        ' A missing side returns the other Pline object itself. Otherwise both are oriented so
        ' the result runs from A's far end to B's far end. The reassignments only replace the
        ' local parameters, so the caller's polylines stay as they are.
        If PLineA Is Nothing And Not (PLineB Is Nothing) Then
            Return PLineB
        ElseIf PLineB Is Nothing And Not (PLineA Is Nothing) Then
            Return PLineA
        ElseIf PLineA Is Nothing And PLineB Is Nothing Then
            Return Nothing
        End If
        Dim DisS, DisE As Double
        ' A is reversed when its start is nearer to B than its end is. Example: A (0,0)→(5,0)
        ' and B (10,0)→(5,0) give DisS = 5 and DisE = 0, so A stays.
        DisS = Math.Min(Geometry.Distance(PLineA.Pt1, PLineB.Pt1), Geometry.Distance(PLineA.Pt1, PLineB.Pt2))
        DisE = Math.Min(Geometry.Distance(PLineA.Pt2, PLineB.Pt1), Geometry.Distance(PLineA.Pt2, PLineB.Pt2))
        If DisS < DisE Then '那么做成的Pline,需要将pLineA的顺序转一下
            PLineA = PLineA.Opposite
        End If
        ' B is reversed when its end is nearer to A. Continuing the example, B's end (5,0) is
        ' 0 from A and its start is 5, so B becomes (5,0)→(10,0).
        DisS = Math.Min(Geometry.Distance(PLineB.Pt1, PLineA.Pt1), Geometry.Distance(PLineB.Pt1, PLineA.Pt2))
        DisE = Math.Min(Geometry.Distance(PLineB.Pt2, PLineA.Pt1), Geometry.Distance(PLineB.Pt2, PLineA.Pt2))
        If DisE < DisS Then '那么做成的Pline,需要将pLineB的顺序转一下
            PLineB = PLineB.Opposite
        End If
        Dim pl As New Pline
        Dim Pt As Point
        For j = 0 To PLineA.PtNum - 1
            Pt = New Point
            Pt.Pt = PLineA.Pts(j).Pt.Clone
            pl.Pts.Add(Pt)
        Next j
        For j = 0 To PLineB.PtNum - 1
            Pt = New Point
            Pt.Pt = PLineB.Pts(j).Pt.Clone
            pl.Pts.Add(Pt)
        Next j
        If Closed = True Then pl.Pts.Add(pl.Pts(0))
        ' ClearPt drops the doubled joint, turning (0,0),(5,0),(5,0),(10,0) into
        ' (0,0),(5,0),(10,0). Its result carries no style properties.
        Return pl.ClearPt '消除重复点
    End Function
    ''' <summary>
    ''' 获取起始线
    ''' </summary>
    Public Function GetStartLine() As Line
        ' Pairs the first vertex with the first later vertex more than 1e-4 away. If all
        ' vertices coincide, the last vertex is used. With one vertex the Line keeps its
        ' defaults, and an empty list throws on Pts(0).
        Dim ln As New Line
        Dim pt0(), pt1() As Double
        pt1 = Nothing
        pt0 = Pts(0).Pt.Clone
        For i = 1 To PtNum - 1
            pt1 = Pts(i).Pt.Clone
            If Geometry.Distance(pt0, pt1) > 0.0001 Then Exit For

        Next
        If Not (pt1 Is Nothing) Then
            ln.Pt1 = pt0.Clone
            ln.Pt2 = pt1.Clone
        End If
        Return ln
    End Function
    ''' <summary>
    ''' 获取最后一条线
    ''' </summary>
    ''' <returns></returns>
    Public Function GetEndLine() As Line
        ' The loop runs backwards from the second-to-last vertex, and the Line is oriented
        ' from that earlier vertex to the last one. An empty list returns Nothing through Pt2.
        If Pt2 Is Nothing Then Return Nothing
        Dim ln As New Line
        Dim pt0(), pt1() As Double
        pt1 = Nothing
        pt0 = Pt2.Clone
        For i = PtNum - 2 To 0 Step -1
            pt1 = Pts(i).Pt.Clone
            If Geometry.Distance(pt0, pt1) > 0.0001 Then Exit For
        Next
        If Not (pt1 Is Nothing) Then
            ln.Pt1 = pt1.Clone : ln.Pt2 = pt0.Clone
        End If
        Return ln
    End Function
    ''' <summary>
    '''  变更坐标
    ''' </summary>
    ''' <param name="PLine1"></param>
    ''' <param name="ScaleK"></param>
    ''' <param name="BasePt"></param>
    ''' <returns></returns>
    Public Shared Function ChangeCoordinates(ByVal PLine1 As Pline, ByVal ScaleK As Double, ByVal BasePt() As Double) As Pline
        ' Multiplies X and Y by ScaleK, then adds BasePt. Example: (2,3) with ScaleK 10 and
        ' BasePt (100,200) gives (120,230). Z is not written, Nothing vertices are skipped,
        ' and BasePt here is the parameter, not the property of the same name.
        If PLine1 Is Nothing OrElse PLine1.Pts Is Nothing OrElse PLine1.Pts.Count = 0 Then Return Nothing
        Dim pl As New Pline
        For i = 0 To PLine1.Pts.Count - 1
            If Not (PLine1.Pts(i) Is Nothing) Then
                Dim pt As New Point
                pt.Pt(0) = PLine1.Pts(i).Pt(0) * ScaleK + BasePt(0)
                pt.Pt(1) = PLine1.Pts(i).Pt(1) * ScaleK + BasePt(1)
                pl.Pts.Add(pt)
            End If
        Next
        pl.Layer = PLine1.Layer
        pl.LineType = PLine1.LineType
        pl.LineTypeScale = PLine1.LineTypeScale
        pl.ConstantWidth = PLine1.ConstantWidth
        Return pl
    End Function
    ''' <summary>
    ''' 获取从开始到结束的线
    ''' </summary>
    ''' <returns></returns>
    Public Function GetStartToEndLine() As Line
        ' Chord from the first vertex to the last. Pt1 and Pt2 are Nothing on an empty list,
        ' so the Clone calls throw there.
        Dim ln As New Line
        ln.Pt1 = Pt1.Clone
        ln.Pt2 = Pt2.Clone
        Return ln
    End Function
    ''' <summary>
    ''' Asks each segment from GetLines for its nearest point to PtI and keeps the closest. The
    ''' strict comparison keeps the earlier segment on ties. Fewer than two distinct vertices
    ''' gives Nothing.
    ''' </summary>
    Public Function GetNearestPt(ByVal PtI() As Double) As Double()
        Dim D, D2 As Double
        Dim Pt() As Double
        Dim ptD() As Double = Nothing
        Dim lns As List(Of Line) = GetLines()
        If lns Is Nothing Then Return Nothing
        D2 = 10000000000.0
        For i = 0 To lns.Count - 1
            Pt = lns(i).GetNearestPt(PtI)
            D = Geometry.Distance(Pt, PtI)
            If D < D2 Then D2 = D : ptD = Pt.Clone
        Next
        Return ptD
    End Function
    ''' <summary>
    ''' 获取中点,通过X坐标
    ''' </summary>
    ''' <param name="Xm">X中心坐标</param>
    ''' <returns></returns>
    Public Function GetMidPointFromX(ByVal Xm As Double) As Double()
        ' Like GetMidYFromX but interpolates both Y and Z and returns a full point. The end
        ' clamps return clones. If no segment matches, the result is (Xm,0,0). Example:
        ' (0,0,0),(10,5,20) with Xm = 4 gives (4,2,8).
        Dim Res(2) As Double
        Res(0) = Xm
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        If Xm <= Pts(0).Pt(0) Then Return Pts(0).Pt.Clone
        If Xm >= Pts(PtNum - 1).Pt(0) Then Return Pts(PtNum - 1).Pt.Clone
        Dim X1, Y1, Z1, X2, Y2, Z2 As Double
        For i = 0 To PtNum - 2
            X1 = Pts(i).Pt(0) : Y1 = Pts(i).Pt(1) : Z1 = Pts(i).Pt(2)
            X2 = Pts(i + 1).Pt(0) : Y2 = Pts(i + 1).Pt(1) : Z2 = Pts(i + 1).Pt(2)
            If (X2 > X1 And Xm >= X1 And Xm <= X2) Or (X2 < X1 And Xm <= X1 And Xm >= X2) Then
                Res(1) = Y1 + (Xm - X1) * (Y2 - Y1) / (X2 - X1 + 1.0E-20)
                Res(2) = Z1 + (Xm - X1) * (Z2 - Z1) / (X2 - X1 + 1.0E-20)
                Exit For
            End If
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 判断两边是否重合
    ''' </summary>
    ''' <param name="PlineI"></param>
    ''' <param name="PlineJ"></param>
    ''' <returns></returns>
    Public Shared Function CoinSide(ByVal PlineI As Pline, ByVal PlineJ As Pline) As Boolean
        ' True only for equal vertex counts where each same-index pair lies within 0.001 in X
        ' and Y. Z is ignored because Pt0(2) and Pt1(2) stay 0. A reversed copy of the same
        ' line counts as not coincident.
        Dim Res As Boolean = True
        If PlineI.Pts.Count <> PlineJ.Pts.Count Then Return False
        Dim Pt0(2), Pt1(2) As Double
        For i = 0 To PlineI.Pts.Count - 1
            Pt0(0) = PlineI.Pts(i).Pt(0)
            Pt0(1) = PlineI.Pts(i).Pt(1)
            Pt1(0) = PlineJ.Pts(i).Pt(0)
            Pt1(1) = PlineJ.Pts(i).Pt(1)
            Dim Dis As Double = Geometry.Distance(Pt0, Pt1)
            If Dis > 0.001 Then
                Res = False : Exit For
            End If
        Next
        Return Res
    End Function
    ''' <summary>
    ''' 获取起始处交线
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetStartCrossLine(ByVal PL As Pline) As Line
        ' Builds a line from Geometry.LeftPoint and RightPoint with offset 10 around the first
        ' segment, passing the segment's far point first, then lengthens it with
        ' Line.Extend(1000, 1000).
        Dim LN1 As Line = PL.GetStartLine
        Dim LN2 As New Line
        LN2.Pt1 = Geometry.LeftPoint(LN1.Pt2, LN1.Pt1, 10)
        LN2.Pt2 = Geometry.RightPoint(LN1.Pt2, LN1.Pt1, 10)
        LN2 = LN2.Extend(1000, 1000)
        Return LN2
    End Function
    Public Shared Function GetEndCrossLine(ByVal PL As Pline) As Line
        ' Same construction on GetEndLine's segment, passing the points in segment order and
        ' taking RightPoint before LeftPoint.
        Dim LN1 As Line = PL.GetEndLine
        Dim LN2 As New Line
        LN2.Pt1 = Geometry.RightPoint(LN1.Pt1, LN1.Pt2, 10)
        LN2.Pt2 = Geometry.LeftPoint(LN1.Pt1, LN1.Pt2, 10)
        LN2 = LN2.Extend(1000, 1000)
        Return LN2
    End Function
    ''' <summary>
    ''' 获取闭合的Pline
    ''' </summary>
    ''' <returns></returns>
    Public Function GetClosedPLine() As Pline
        ' Appends the source's own first Point, not the copy's, when the ends are more than
        ' 1e-4 apart. An already closed line comes back as a plain copy.
        Dim pl As Pline = Copy()
        Dim dis As Double = Geometry.Distance(Pt1, Pt2)
        If dis > 0.0001 Then pl.Pts.Add(Pts(0))
        Return pl
    End Function
    Public Function GetMidAngle(ByVal Xk As Double) As Double
        ' X outside the first and last vertex clamps to the start or end angle. Inside, the
        ' first segment with Xi ≤ Xk ≤ Xj gives the angle, so only segments running in +X can
        ' match. No match gives 0.
        If Xk <= Pt1(0) Then Return GetStartAngle()
        If Xk >= Pt2(0) Then Return GetEndAngle()
        Dim Xi, Xj As Double
        For i = 1 To PtNum - 1
            Xi = Pts(i - 1).Pt(0)
            Xj = Pts(i).Pt(0)
            If Xk >= Xi And Xk <= Xj Then Return Geometry.Angle(Pts(i).Pt(0) - Pts(i - 1).Pt(0), Pts(i).Pt(1) - Pts(i - 1).Pt(1))
        Next
    End Function
    ''' <summary>
    ''' Per-width-segment arrays kept the same length by the WidthCount setter. They stay
    ''' Nothing until WidthCount is set, and Copy does not carry them.
    ''' </summary>
    Public WidthSegmentNum() As Integer
    Public StartWidth() As Double
    Public EndWidth() As Double
#End Region
End Class
