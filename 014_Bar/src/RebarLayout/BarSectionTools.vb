Imports Bar
Namespace Global.RebarLayout
Module BarSectionTools
    ''' <summary>
    ''' Splits the value string with SeparateSimpleStrings and converts the parts to Double. The
    ''' first part is O. Each later part goes to MaxFrameL if it exceeds 40, otherwise to ZeroLineY,
    ''' and a later value overwrites an earlier one of the same kind. For example, "12;5;3000" gives
    ''' O=12, ZeroLineY=5 and MaxFrameL=3000. A single value "12" gives ZeroLineY=12 and
    ''' MaxFrameL=0.
    ''' </summary>
    Public Sub ParseBarValues(ByVal I As String, ByRef O As Double, ByRef ZeroLineY As Double, ByRef MaxFrameL As Double)
        Dim STR() As String, i0%
        ' I 传入字符串，格式为“O;ZeroY;MaxFrameL”，若传入简单的“O”类型字符串也可处理。
        ' 第一个值为O；其后的值中大于40者为MaxFrameL，否则为ZeroLineY
        If I Is Nothing Then
            ' A Nothing input leaves all three ByRef arguments as the caller passed them.
            Exit Sub
        End If
        STR = Maths.Array.SeparateSimpleStrings(I)
        O = STR(0)
        ' ZeroLineY defaults to O, so it keeps that value when no later part is 40 or less.
        ZeroLineY = O
        MaxFrameL = 0
        For i0 = 1 To UBound(STR)
            If CDbl(STR(i0)) > 40 Then
                MaxFrameL = STR(i0)
            Else
                ZeroLineY = STR(i0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Takes the largest outer diameter over up to five bar groups and rounds it with CInt. Groups
    ''' passed as Nothing add 0, so they never raise the result. For example, outer diameters 25.4
    ''' and 28.6 give 29.
    ''' </summary>
    Public Function GetMaxRoundedDiameter(ByVal BarA() As Bar.Data, ByVal BarB() As Bar.Data, Optional ByVal BarC() As Bar.Data = Nothing, Optional ByVal BarD() As Bar.Data = Nothing, Optional ByVal BarE() As Bar.Data = Nothing) As Double
        Dim Lmax0 As Double, LmaxI As Integer

        ' 输入：   BarA, BarB -- 钢筋数组
        '          BarC ... BarE -- 最多可添加到5组钢筋，可选
        ' 输出：   所有输入的钢筋数组中的钢筋外径的最大值（取整），用于绘制最外轮廓线。
        LmaxI = 0
        Lmax0 = GetMaxOutDiameter(BarA)
        ' CInt rounds to the nearest integer, with halves going to the even integer, each time the
        ' running maximum is updated.
        LmaxI = CInt(Math.Max(Lmax0, LmaxI))
        Lmax0 = GetMaxOutDiameter(BarB)
        LmaxI = CInt(Math.Max(Lmax0, LmaxI))
        Lmax0 = GetMaxOutDiameter(BarC)
        LmaxI = CInt(Math.Max(Lmax0, LmaxI))
        Lmax0 = GetMaxOutDiameter(BarD)
        LmaxI = CInt(Math.Max(Lmax0, LmaxI))
        Lmax0 = GetMaxOutDiameter(BarE)
        LmaxI = CInt(Math.Max(Lmax0, LmaxI))

        Return LmaxI
    End Function
    ''' <summary>
    ''' MaxV starts at 0, so a Nothing or empty array returns 0. Nothing entries are skipped, and a
    ''' negative diameter never wins.
    ''' </summary>
    Public Function GetMaxOutDiameter(ByVal Bars() As Bar.Data) As Double
        Dim MaxV As Double, i0 As Integer, D0 As Double
        ' 输出：   钢筋数组中钢筋外径的最大值
        If Bars IsNot Nothing AndAlso Bars.Length > 0 Then
            For i0 = 0 To UBound(Bars)
                If Bars(i0) IsNot Nothing Then
                    D0 = Bars(i0).OutDiameter
                    MaxV = Math.Max(MaxV, D0)
                End If
            Next
        End If
        Return MaxV
    End Function
    ''' <summary>
    ''' D gives each diameter's suffix by its position. A bar whose Index equals STR and whose
    ''' Diameter equals D(i1) becomes STR_i1, using the first matching position. For example, with
    ''' D={20,25}, a bar "3" of diameter 25 becomes "3_1". Position 0 and unlisted diameters leave
    ''' the label bare.
    ''' </summary>
    Public Sub LabelBarsByDiameter(ByVal STR As String, ByRef Bars() As Bar.Data, ByVal D() As Integer)
        Dim i0 As Integer, i1 As Integer, STR0 As String
        '根据不同的直径给相同的序号添加下标
        If Bars Is Nothing Then
            Exit Sub
        End If

        For i0 = 0 To UBound(Bars)
            If Bars(i0) IsNot Nothing Then
                If Bars(i0).Index = STR Then
                    For i1 = 0 To UBound(D)
                        If Bars(i0).Diameter = D(i1) And i1 > 0 Then
                            STR0 = STR & "_" & i1
                            Bars(i0).Index = STR0
                            Exit For
                        End If
                    Next
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Collects the diameters of bars labelled STR, then walks the array RejectSame returns from
    ''' that list. For each entry it appends "_" and D to matching bars when D&gt;0, then increments
    ''' D. So the first entry keeps bare labels when D starts at 0, and D carries over to the next
    ''' call. A bar that has been suffixed no longer equals STR, so later entries cannot suffix it
    ''' again.
    ''' </summary>
    Public Sub CopyBar_Index(ByVal STR As String, ByRef Bars() As Bar.Data, ByRef D%)
        Dim DList(1000) As Integer, DDiff() As Integer
        Dim i0%, i1%, N0%
        '在测试时发现相同直径钢筋的序号一致时在截面中序号不能正确排列，故在此子程序中将相同序号根据所带的直径加下标，第一个序号无下标。

        ' 输入：       STR  -- 钢筋的序号，是可能有重复的序号，一般来自一个Layer
        '             Bars  -- 输入钢筋数组
        ' 输入输出：   D    -- 每遇到一种直径，D自动加1，D大于0时在序号后加下标
        ' 输出：  Null

        If Bars Is Nothing Then
            Exit Sub
        End If

        ' This resizes the list to one slot per bar; slots past N0 stay 0.
        ReDim DList(UBound(Bars))
        N0 = 0
        For i0 = 0 To UBound(Bars)
            If Bars(i0) IsNot Nothing AndAlso Bars(i0).Index = STR Then
                DList(N0) = Bars(i0).Diameter
                N0 = N0 + 1
            End If
        Next
        ' When no bar carries STR, D is left unchanged.
        If N0 > 0 Then
            ReDim Preserve DList(N0 - 1)
            DDiff = Maths.Array.RejectSame(DList)
            For i1 = 0 To UBound(DDiff)
                For i0 = 0 To UBound(Bars)
                    If Bars(i0) IsNot Nothing AndAlso (Bars(i0).Index = STR And Bars(i0).Diameter = DDiff(i1)) AndAlso D > 0 Then
                        Bars(i0).Index = Bars(i0).Index & "_" & D
                    End If
                Next
                D = D + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' This is the single-bar form of the same numbering. When D is 0 nothing changes and D is not
    ''' incremented.
    ''' </summary>
    Public Sub NumberSingleBar(ByVal STR As String, ByRef BB As Bar.Data, ByRef D%)
        '序号相同且D大于0时添加下标，D自动加1
        If BB Is Nothing Then
            Exit Sub
        End If

        If BB.Index = STR Then
            If D > 0 Then
                BB.Index = BB.Index & "_" & D
                D = D + 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the last "_", "-", ":" or space as the split point. For "Pt-R-A1-11" that is the "-" at
    ''' position 8, giving PTName "Pt-R-A1" and GeoName "11". With no separator, both outputs get
    ''' the whole id. A trailing separator leaves GeoName empty.
    ''' </summary>
    Public Sub SplitAtDelimiter(ByVal AM_ID As String, ByRef GeoName As Object, ByRef PTName As Object)
        '将构件：Pt-R-A1-11 分拆为PtName = Pt-R-A1, GeoName = 11。
        Dim str As String, i As Integer, Istr As String, CharN As Boolean, NameLen As Integer, SeparateI As Integer
        CharN = False
        Istr = AM_ID
        NameLen = Len(AM_ID)
        For i = 1 To Len(AM_ID)
            str = Mid(Istr, i, 1)
            If str = "_" Or str = "-" Or str = ":" Or str = " " Or str = "" Then
                CharN = True
                SeparateI = i
            End If
        Next i
        If CharN = False Then
            GeoName = AM_ID
            PTName = AM_ID
        Else
            PTName = Mid(AM_ID, 1, SeparateI - 1)
            GeoName = Mid(AM_ID, SeparateI + 1, NameLen - SeparateI)
        End If
    End Sub

    '钢筋顶点
    Public Function SimplifyPolyline(ByVal X() As Double, ByVal Y() As Double, ByVal d1 As Double, ByVal d2 As Double) As Entity.Point()

        ' Removes interior vertices that lie on the segment between their original neighbours,
        ' then moves the first and last vertices along the end segments by d1 and d2.
        Dim Flag() As Boolean, i0 As Integer, N As Integer, X2(2) As Double, X3(2) As Double, X1(2) As Double
        Dim XOrig() As Double, XEnd() As Double
        Dim Xii() As Double, Yii() As Double
        Dim PtsRe() As Entity.Point
        ' 去除共线的中间点，并将起终点沿端部线段向外延长。
        ' 输入:       X(), Y()   -- 空间曲线在平面上的投影坐标点X、Y
        '             d1,  d2    -- 起点、终点向外延长的长度
        ' 输出:       PtsRe()    -- 调整后空间曲线上的转向点。

        '查找共线的中间点
        ReDim Flag(UBound(Y))
        For i0 = 0 To UBound(Y)
            Flag(i0) = True
        Next
        ' A vertex is collinear when dist(prev,next) equals dist(prev,cur)+dist(cur,next) to
        ' within 0.001. In the points (0,0),(5,0),(10,0),(10,5), the vertex (5,0) gives 10 against
        ' 5+5 and is dropped. The vertex (10,0) gives 7.07 against 10 and is kept. The end points
        ' are never tested, so they always remain.
        For i0 = 1 To UBound(Y) - 1
            X2(0) = X(i0 - 1)
            X2(1) = Y(i0 - 1)
            X3(0) = X(i0 + 1)
            X3(1) = Y(i0 + 1)
            X1(0) = X(i0)
            X1(1) = Y(i0)
            If Math.Abs(Maths.Geometry.Distance(X2, X3) - Maths.Geometry.Distance(X2, X1) - Maths.Geometry.Distance(X3, X1)) < 0.001 Then
                Flag(i0) = False
            End If
        Next
        ReDim Xii(UBound(Y)), Yii(UBound(Y))
        N = 0
        For i0 = 0 To UBound(Y)
            If Flag(i0) = True Then
                Xii(N) = X(i0)
                Yii(N) = Y(i0)
                N = N + 1
            End If
        Next
        ReDim Preserve Xii(N - 1), Yii(N - 1)

        ReDim PtsRe(N - 1)
        For i0 = 0 To UBound(Xii)
            PtsRe(i0) = New Entity.Point
            PtsRe(i0).Pt(0) = Xii(i0)
            PtsRe(i0).Pt(1) = Yii(i0)
        Next
        ' Indexes 1 and N-2 need at least two kept vertices. The negated distances follow the
        ' routine's own note, extending each end outward away from its neighbour.
        XOrig = Maths.Geometry.PointAtLine(-d1, PtsRe(0).Pt, PtsRe(1).Pt)
        XEnd = Maths.Geometry.PointAtLine(-d2, PtsRe(N - 1).Pt, PtsRe(N - 2).Pt)
        ' Clone stores the new coordinates as separate arrays, not the ones PointAtLine returned.
        PtsRe(0).Pt = XOrig.Clone
        PtsRe(N - 1).Pt = XEnd.Clone
        Return PtsRe

    End Function
End Module
End Namespace
