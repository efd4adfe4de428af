Imports Maths.Algebra
Imports Maths.Array
Imports SystemData

''' <summary>
''' All members are Shared and keep no state; the eight-argument GetSpreadXi chains GetSpreadSpace,
''' GetSpaceI and GetXiFromSpace, GetSpaceFromXi turns positions back into segments, and
''' ChangeTextReplace labels the segments.
''' </summary>
Public Class GetSpread
    ''' <summary>
    ''' CInt rounds D / SpreadSpace to the nearest integer, and one more segment is added when the
    ''' leftover exceeds 0.01. For example, D=1000 and SpreadSpace=300 give 3 with a leftover of
    ''' 100, so the result is 4. A zero spacing returns 0.
    ''' </summary>
    Public Shared Function GetAverageSpaceNum(ByVal D As Double, ByVal SpreadSpace As Double) As Integer
        If SpreadSpace = 0 Then Return 0
        GetAverageSpaceNum = CInt(D / SpreadSpace)
        If D - SpreadSpace * GetAverageSpaceNum > 0.01 Then GetAverageSpaceNum += 1
    End Function
    Public Shared Function GetAverageSpace(ByVal D As Double, ByVal SpreadSpace As Double, Optional ByVal SpaceNum As Integer = 0) As Double()
        ' A nonzero SpaceNum from the caller overrides the count derived from the spacing.
        If SpaceNum = 0 Then SpaceNum = GetAverageSpaceNum(D, SpreadSpace)
        Dim Sub_Space_Average As Double = D / SpaceNum
        Sub_Space_Average = FormatNumber(Sub_Space_Average, 3)
        Dim Dim_Space() As Double
        ReDim Dim_Space(SpaceNum - 1)
        For i = 0 To SpaceNum - 1
            Dim_Space(i) = Sub_Space_Average
        Next
        Dim Sub_Space_Sum As Double = 0
        ' For an odd count, the middle segment takes whatever rounding left over, so the segments
        ' sum exactly to D. For example, D=1000 and 3 segments give 333.333, 333.334, 333.333.
        If Not EvenNumber(SpaceNum) Then
            ' Int(5 / 2) = 2, which is the centre index of five segments.
            Dim FirstNum As Integer = Int(SpaceNum / 2)
            For i = 0 To SpaceNum - 1
                If i = FirstNum Then Continue For
                Sub_Space_Sum += Dim_Space(i)
            Next
            Dim Sub_FirstCenter As Double = FormatNumber(D - Sub_Space_Sum, 3)
            Dim_Space(FirstNum) = Sub_FirstCenter
        Else
            ' For an even count of 4 or more, the two end segments share the leftover equally,
            ' rounded to four decimals. With two segments no correction is made.
            If SpaceNum >= 4 Then
                For i = 1 To SpaceNum - 2
                    Sub_Space_Sum += Dim_Space(i)
                Next
                Dim Sub_SecondCenter As Double = FormatNumber((D - Sub_Space_Sum) / 2, 4)
                Dim_Space(0) = Sub_SecondCenter
                Dim_Space(SpaceNum - 1) = Sub_SecondCenter
            End If
        End If
        Return Dim_Space
    End Function
    Public Shared Function GetSpreadXi(ByVal StartX As Double, ByVal EndX As Double, ByVal MidSpace As Double, ByVal MinSpace As Double, ByVal AlignMode As Alignment, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean, Optional ByVal SpaceNum As Integer = 0) As Double()
        '按平均分布
        If AlignMode = Alignment.Average Then
            ' Average mode ignores MinSpace and builds equal segments instead of full MidSpace
            ' steps.
            Dim Dim_Space() As Double = GetAverageSpace(EndX - StartX, MidSpace, SpaceNum)
            Return GetXiFromSpace(StartX, Dim_Space, IncludeI, IncludeJ)
        End If
        If AlignMode = Alignment.Middle Then
            ' The other modes only choose the StartSpace and EndSpace values passed to the
            ' overload. A nonzero value marks that end; TwoSide passes two equal values so that
            ' the both-ends branch applies.
            Return GetSpreadXi(StartX, EndX, MidSpace, MinSpace, 0, 0, IncludeI, IncludeJ)
        End If
        If AlignMode = Alignment.Left Then
            Return GetSpreadXi(StartX, EndX, MidSpace, MinSpace, MidSpace, 0, IncludeI, IncludeJ)
        End If
        If AlignMode = Alignment.Right Then
            Return GetSpreadXi(StartX, EndX, MidSpace, MinSpace, 0, MidSpace, IncludeI, IncludeJ)
        End If
        If AlignMode = Alignment.TwoSide Then
            Return GetSpreadXi(StartX, EndX, MidSpace, MinSpace, MidSpace, MidSpace, IncludeI, IncludeJ)
        End If
        Return GetSpreadXi(StartX, EndX, MidSpace, MinSpace, 0, 0, IncludeI, IncludeJ)
    End Function
    ''' <summary>
    ''' The result keeps only the values strictly between Xi and Xj, sorted by MintoMax. When none
    ''' qualify, ReDim to -1 leaves a zero-length array.
    ''' </summary>
    Public Shared Function GetXiFromTopPts(ByVal SpreadXi() As Double, ByVal Xi As Double, ByVal Xj As Double) As Double() '用于构建区域
        Dim DimXi(UBound(SpreadXi)) As Double
        Dim k As Integer = 0
        For i = 0 To UBound(SpreadXi)
            If SpreadXi(i) <= Xi Then Continue For
            If SpreadXi(i) >= Xj Then Continue For
            DimXi(k) = SpreadXi(i)
            k += 1
        Next
        ReDim Preserve DimXi(k - 1)
        MintoMax(DimXi)
        Return DimXi
    End Function
    Public Shared Function GetSpreadSpace(ByVal Xi As Double, ByVal Xj As Double, ByVal MidSpace As Double, ByVal MinSpace As Double, ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean) As Double()
        Dim D As Double = FormatNumber(Math.Abs(Xj - Xi), 3)
        ' CInt rounds to the nearest integer, and the tiny epsilon keeps an exact .5 ratio from
        ' rounding up. For example, 1000/400 gives 2, not 3.
        Dim SpaceNum As Integer = CInt(D / (MidSpace + 0.00000001))
        Dim LastSpace As Double = D - SpaceNum * MidSpace
        ' If rounding went up, the remainder is negative, so one step is given back. For example,
        ' D=1100 and MidSpace=300 give 4 and -100, which become 3 and 200.
        If LastSpace < 0 Then
            LastSpace += MidSpace
            SpaceNum -= 1
        End If
        LastSpace = FormatNumber(LastSpace, 3)
        ' A span shorter than one step is returned as a single segment of the signed difference Xj
        ' - Xi.
        If D < MidSpace Or SpaceNum = 0 Then '只有一个尺寸
            Dim OneSpace(0) As Double
            OneSpace(0) = Xj - Xi
            Return OneSpace
        End If
        ' These locals feed GetSpaceI: A0/A1 are the leading segments, B0/B1 the trailing ones,
        ' and LastD, LastD2 and LastD3 the centre segments. A value of zero means the segment is
        ' omitted.
        Dim A0 As Double = 0 '首项
        Dim A1 As Double = 0
        Dim B0 As Double = 0 '末项
        Dim B1 As Double = 0
        Dim LastD As Double = 0
        Dim LastD2 As Double = 0
        Dim LastD3 As Double = 0
        ' With exactly one step, the span is simply halved. For example, D=500 and MidSpace=300
        ' give 250 and 250 with no full steps.
        If SpaceNum = 1 Then
            A0 = FormatNumber(D / 2, 3)
            B0 = FormatNumber(D / 2, 3)
            SpaceNum = 0
        ElseIf StartSpace = 0 And EndSpace = 0 Then
            '首末两端无尺寸界线
            If LastSpace <= 0.001 Then
                ' A remainder of about zero is folded into one leading step, giving SpaceNum-1
                ' full steps after it.
                A0 = FormatNumber(MidSpace + LastSpace, 3)
                SpaceNum -= 1
            Else
                ' Otherwise one step plus the remainder is split between both ends. For example,
                ' D=1000 and MidSpace=300 give 200, 300, 300, 200.
                Dim LastV As Double = FormatNumber(MidSpace + LastSpace, 3)
                A0 = FormatNumber(LastV / 2, 3)
                B0 = LastV - A0
                SpaceNum -= 1
            End If
        ElseIf StartSpace > 0.001 And EndSpace = 0 Then
            '起点无尺寸界线 / 末端有尺寸界线
            A0 = 0
            A1 = 0
            ' Here full steps run from the start and the remainder goes at the end.
            B0 = LastSpace
            If LastSpace <= 0.01 Then
                B0 = FormatNumber(MidSpace + LastSpace, 3)
                SpaceNum -= 1
            Else
                ' A remainder above half a step stands alone. A smaller one is merged with a step
                ' and split into two end segments. For example, D=1000 and MidSpace=300 give 300,
                ' 300, 200, 200.
                If LastSpace > MidSpace / 2 Then
                    B0 = FormatNumber(LastSpace, 3)
                    B1 = 0
                Else
                    Dim LastV As Double = FormatNumber(MidSpace + LastSpace, 3)
                    B0 = FormatNumber(LastV / 2, 3)
                    B1 = LastV - B0
                    SpaceNum -= 1
                End If
            End If
        ElseIf EndSpace > 0.001 And StartSpace = 0 Then
            '起点有尺寸界限 / 末端无尺寸界线
            B0 = 0
            B1 = 0
            ' This mirrors the branch above, placing the odd segments at the start instead.
            A0 = LastSpace
            If LastSpace <= 0.01 Then
                A0 = FormatNumber(MidSpace + LastSpace, 3)
                SpaceNum -= 1
            Else
                If LastSpace > MidSpace / 2 Then
                    A0 = FormatNumber(LastSpace, 3)
                    A1 = 0
                Else
                    Dim LastV As Double = FormatNumber(MidSpace + LastSpace, 3)
                    A0 = FormatNumber(LastV / 2, 3)
                    A1 = LastV - A0
                    SpaceNum -= 1
                End If
            End If
        ElseIf StartSpace > 0.01 And EndSpace > 0.01 And Math.Abs(StartSpace - EndSpace) < 0.001 Then
            '两端都有尺寸界线
            A0 = 0
            A1 = 0
            B0 = 0
            B1 = 0
            ' Both ends carry steps, so the layout is built on half the span: SpaceNum steps, the
            ' centre segments, then SpaceNum steps, which GetSpaceI repeats.
            Dim D1 As Double = FormatNumber(Math.Abs(Xj - Xi) / 2, 3)
            SpaceNum = CInt(D1 / (MidSpace + 0.0001))
            LastSpace = D1 - SpaceNum * MidSpace
            If LastSpace < 0 Then
                LastSpace += MidSpace
                SpaceNum -= 1
            End If
            If SpaceNum = 0 Then
                ' With no full step in the half-span, a remainder of at most MinSpace/2 yields one
                ' segment covering D; otherwise D is split in two.
                If LastSpace <= MinSpace / 2 Then
                    LastD = FormatNumber(D, 3)
                    LastD2 = 0
                    LastD3 = 0
                Else
                    LastD = FormatNumber(D1, 3)
                    LastD2 = D - LastD
                    LastD3 = 0
                End If
            Else
                ' A remainder above MinSpace gives two centre segments. For example, D=1000,
                ' MidSpace=300 and MinSpace=50 give D1=500, one step and a remainder of 200, so
                ' the result is 300, 200, 200, 300.
                If LastSpace > MinSpace Then
                    LastD = LastSpace
                    LastD2 = D - 2 * SpaceNum * MidSpace - LastD
                    LastD3 = 0
                Else
                    ' A remainder of about zero absorbs one step on each side into the centre.
                    If 2 * LastSpace <= 0.01 Then
                        LastD = FormatNumber(MidSpace + LastSpace, 3)
                        SpaceNum -= 1
                        LastD2 = D - 2 * SpaceNum * MidSpace - LastD
                        LastD3 = 0
                    ElseIf 2 * LastSpace < MinSpace Then
                        LastD = FormatNumber((MidSpace + LastSpace) * 2 / 3, 3)
                        LastD3 = LastD
                        SpaceNum -= 1
                        LastD2 = D - 2 * SpaceNum * MidSpace - LastD - LastD3
                    Else
                        ' Otherwise a single centre segment takes twice the remainder.
                        LastD = FormatNumber(D - 2 * SpaceNum * MidSpace, 3)
                        LastD2 = 0
                        LastD3 = 0
                    End If
                End If
            End If
        End If
        Dim Spaces() As Double = GetSpaceI(SpaceNum, MidSpace, A0, A1, B0, B1, LastD, LastD2, LastD3)
        If Xj < Xi AndAlso Spaces IsNot Nothing Then
            For i = 0 To UBound(Spaces)
                Spaces(i) = -Spaces(i)
            Next
        End If
        Return Spaces
    End Function
    Public Shared Function GetSpreadXi(ByVal Xi As Double, ByVal Xj As Double, ByVal MidSpace As Double, ByVal MinSpace As Double, ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean) As Double()
        Dim Dim_Space() As Double = GetSpreadSpace(Xi, Xj, MidSpace, MinSpace, StartSpace, EndSpace, IncludeI, IncludeJ)
        Return GetXiFromSpace(Xi, Dim_Space, IncludeI, IncludeJ)
    End Function
    ''' <summary>
    ''' The array is filled in drawing order: L1, L2, Num steps, the optional centre block, then R1
    ''' and R2. Values that are zero or below are skipped, and no more than 10001 entries fit.
    ''' </summary>
    Public Shared Function GetSpaceI(ByVal Num As Integer, ByVal Space As Double, ByVal L1 As Double, ByVal L2 As Double, ByVal R1 As Double, ByVal R2 As Double, ByVal M1 As Double, ByVal M2 As Double, ByVal M3 As Double) As Double()
        If Num > 10000 Then Return Nothing
        Dim A0 As Integer = 0
        Dim DimSpace() As Double = Nothing
        Try
            ReDim DimSpace(10000)
        Catch ex As Exception
        End Try
        '起点尺寸线
        If L1 > 0 Then
            DimSpace(A0) = L1
            A0 += 1
        End If
        If L2 > 0 Then
            DimSpace(A0) = L2
            A0 += 1
        End If
        For i = 0 To Num - 1
            DimSpace(A0) = Space
            A0 += 1
        Next
        '中间位置
        If M1 > 0.001 Or M2 > 0.001 Then
            If M1 > 0 Then
                DimSpace(A0) = M1
                A0 += 1
            End If
            If M2 > 0 Then
                DimSpace(A0) = M2
                A0 += 1
            End If
            If M3 > 0 Then
                DimSpace(A0) = M3
                A0 += 1
            End If
            For i = 0 To Num - 1
                DimSpace(A0) = Space
                A0 += 1
            Next
        End If
        '末端尺寸线
        If R1 > 0 Then
            DimSpace(A0) = R1
            A0 += 1
        End If
        If R2 > 0 Then
            DimSpace(A0) = R2
            A0 += 1
        End If
        ' The array is trimmed to the entries actually written.
        ReDim Preserve DimSpace(A0 - 1)
        Return DimSpace
    End Function
    ''' <summary>
    ''' DimSpace and TextReplace are rebuilt in parallel. Runs of equal segments (within 0.0005)
    ''' collapse into one segment equal to the run's total, labelled "n×s" or "n×s=total". Other
    ''' segments get empty text unless ForcedReplaceText is set. FirstSpace and LastSpace, when
    ''' positive, wrap the result.
    ''' </summary>
    Public Shared Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double, ByRef DimSpace() As Double, ByRef TextReplace() As String, ByVal CTR As Datas, Optional ByVal ChangedScale As Boolean = False, Optional ByVal ForcedReplaceText As Boolean = False)
        '将相同数字可以插入个数
        '第一个尺寸
        If DimSpace Is Nothing Then Exit Sub
        ' A copy is kept because DimSpace is ByRef and gets reallocated below.
        Dim DimLast() As Double = DimSpace.Clone
        Dim DimArray As Integer = UBound(DimLast)

        ' The size leaves room for every input value plus FirstSpace and LastSpace.
        ReDim TextReplace(DimArray + 2)
        ReDim DimSpace(DimArray + 2)

        Dim Num As Integer = 0
        If FirstSpace > 0.001 Then
            DimSpace(Num) = FirstSpace
            TextReplace(Num) = ""
            If ForcedReplaceText Then
                If ChangedScale = False Then
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num))
                Else
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num) / CTR.ScaleK)
                End If
            End If
            Num += 1
        End If

        Dim CanInsertTextNum As Boolean = False '是否可将数字插入到Text中
        Dim InsertK As Integer = 0
        CanInsertTextNum = False
        Dim SameI As Integer
        Dim F2 As String
        Dim F1 As String
        For i = 0 To DimArray - 1
            Dim strText0 As String
            ' A run is tracked by counting equal neighbour pairs. SameI points into the run, so
            ' its value can be formatted when the run is flushed.
            If Math.Abs(DimLast(i) - DimLast(i + 1)) < 0.0005 Then
                CanInsertTextNum = True
                InsertK += 1
                SameI = i
            Else
                CanInsertTextNum = False
            End If
            ' A run is flushed when it breaks or reaches the final pair. For example,
            ' {200,300,300,300,200} becomes 200, 900 ("3×300"), 200.
            If CanInsertTextNum = False Or CanInsertTextNum And i = UBound(DimLast) - 1 Then
                If InsertK > 0 Then
                    ' The count of equal pairs plus one is the number of segments in the run.
                    InsertK += 1
                    Dim l As Double
                    If ChangedScale = False Then
                        strText0 = CTR.DimTextReplace(DimLast(SameI))
                        F1 = InsertK & "×" & strText0
                        F2 = "=" & CTR.DimTextReplace(InsertK * DimLast(SameI))
                    Else
                        strText0 = CTR.DimTextReplace(DimLast(SameI) / CTR.ScaleK)
                        F1 = InsertK & "×" & strText0
                        F2 = "=" & CTR.DimTextReplace(InsertK * DimLast(SameI) / CTR.ScaleK)
                    End If
                    ' The label width is estimated as characters × text height × 0.6.
                    l = Len(F1 + F2) * CTR.SetDWG.DimTextH * 0.6
                    DimSpace(Num) = InsertK * DimLast(SameI)
                    TextReplace(Num) = F1 + F2
                    ' The "=total" part is kept only for runs of more than five whose scaled
                    ' length exceeds that estimated width.
                    If InsertK > 5 And l < InsertK * DimLast(SameI) * CTR.ScaleK Then
                        TextReplace(Num) = F1 + F2
                    Else
                        TextReplace(Num) = F1
                    End If
                Else
                    DimSpace(Num) = DimLast(i)
                    TextReplace(Num) = ""
                    If ForcedReplaceText Then
                        If ChangedScale = False Then
                            TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num))
                        Else
                            TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num) / CTR.ScaleK)
                        End If
                    End If
                End If
                Num += 1
                InsertK = 0
            End If
        Next

        '最后两个尺寸
        If DimArray = 0 Then
            ' A single input value never enters the loop, so it is emitted here.
            DimSpace(Num) = DimLast(DimArray)
            TextReplace(Num) = ""
            If ForcedReplaceText Then
                If ChangedScale = False Then
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num))
                Else
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num) / CTR.ScaleK)
                End If
            End If
            Num += 1
        ElseIf DimArray > 0 AndAlso Math.Abs(DimLast(DimArray) - DimLast(DimArray - 1)) > 0.0005 Then
            ' The last value is emitted only when it differs from its neighbour; otherwise it was
            ' already folded into the final run.
            DimSpace(Num) = DimLast(DimArray)
            TextReplace(Num) = ""
            If ForcedReplaceText Then
                If ChangedScale = False Then
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num))
                Else
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num) / CTR.ScaleK)
                End If
            End If
            Num += 1
        End If

        ' LastSpace is appended here.
        If LastSpace > 0.001 Then
            DimSpace(Num) = LastSpace
            TextReplace(Num) = ""
            If ForcedReplaceText Then
                If ChangedScale = False Then
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num))
                Else
                    TextReplace(Num) = CTR.DimTextReplace(DimSpace(Num) / CTR.ScaleK)
                End If
            End If
            Num += 1
        End If
        ' Both arrays are trimmed to the same count, so their indexes stay paired.
        ReDim Preserve TextReplace(Num - 1)
        ReDim Preserve DimSpace(Num - 1)
    End Sub
    Public Shared Function GetSpaceFromXi(ByVal Xi() As Double) As Double() '获取尺寸段
        ' Fewer than two positions yield Nothing.
        If Xi Is Nothing Then Exit Function
        If UBound(Xi) < 1 Then Exit Function

        '算出每个Xi的尺寸值
        Dim Space() As Double
        ReDim Space(UBound(Xi) - 1)
        For i = 0 To UBound(Xi) - 1
            ' Absolute differences make the lengths independent of order, so {0,300,500} gives
            ' {300,200}.
            Space(i) = Math.Abs(Xi(i + 1) - Xi(i))
            Space(i) = FormatNumber(Space(i), 3)
        Next
        Return Space
    End Function
    ''' <summary>
    ''' Positions are running sums from X0. All segments except the last produce positions; X0 is
    ''' added only with IncludeI, and the final end only with IncludeJ. For example, X0=100 with
    ''' {300,200,300} gives 100, 400, 600, 900, or only 400, 600 with both flags false.
    ''' </summary>
    Public Shared Function GetXiFromSpace(ByVal X0 As Double, ByVal Space() As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean) As Double()
        If Space Is Nothing Then Exit Function
        Dim A0 As Integer = 0
        Dim Xi(UBound(Space) + 2) As Double '数组尺寸比尺寸段多1
        If IncludeI Then
            Xi(A0) = X0
            A0 += 1
        End If

        If Space IsNot Nothing And UBound(Space) > 0 Then
            For i = 0 To UBound(Space) - 1
                Dim X01 As Double
                If A0 > 0 Then
                    X01 = Xi(A0 - 1)
                Else
                    X01 = X0
                End If
                Xi(A0) = X01 + Space(i)
                A0 += 1
            Next
        End If
        If IncludeJ Then
            Dim X01 As Double
            If A0 > 0 Then
                X01 = Xi(A0 - 1)
            Else
                X01 = X0
            End If
            Xi(A0) = X01 + Space(UBound(Space))
            A0 += 1
        End If
        If A0 > 0 Then
            ReDim Preserve Xi(A0 - 1)
        Else
            ' If no position was produced, for example a single segment with both flags false, the
            ' result is Nothing.
            Xi = Nothing
        End If
        Return Xi
    End Function
    ''' <summary>
    ''' The first coordinate of each point is collected and sorted, and GetMidXi is applied to it. A
    ''' Nothing array returns Xk unchanged.
    ''' </summary>
    Public Shared Function GetMidPointX(ByVal Pt() As Point, ByVal Xk As Double) As Double '获取中点坐标
        Dim GetXk As Double = Xk
        If Pt Is Nothing Then Return GetXk
        Dim Xi(UBound(Pt)) As Double
        For i = 0 To UBound(Pt)
            Xi(i) = Pt(i).Pt(0)
        Next
        MintoMax(Xi)
        GetXk = GetMidXi(Xi, Xk)
        Return GetXk
    End Function
    ''' <summary>
    ''' Xi must be ascending. Xk is snapped to the nearer end of the interval [Xi(i-1), Xi(i)) that
    ''' contains it, with ties going to the lower end. Outside the range Xk is returned unchanged.
    ''' For example, {0,300,600} with 400 gives 300 and with 500 gives 600.
    ''' </summary>
    Public Shared Function GetNearXi(ByVal Xi() As Double, ByVal Xk As Double) As Double '获取靠近的Xi数值
        Dim GetXi As Double = Xk
        For i = 1 To UBound(Xi)
            If Xk >= Xi(i - 1) And Xk < Xi(i) Then
                GetXi = Xi(i - 1)
                If Xi(i) - Xk < Xk - Xi(i - 1) Then GetXi = Xi(i)
                Exit For
            End If
        Next
        Return GetXi
    End Function
    ''' <summary>
    ''' The same interval search is used, but the interval's midpoint is returned. For example,
    ''' {0,300,600} with 400 gives 450.
    ''' </summary>
    Public Shared Function GetMidXi(ByVal Xi() As Double, ByVal Xk As Double) As Double '获取中点坐标
        Dim GetXk As Double = Xk
        For i = 1 To UBound(Xi)
            If Xk >= Xi(i - 1) And Xk < Xi(i) Then
                GetXk = (Xi(i - 1) + Xi(i)) / 2
                Exit For
            End If
        Next
        Return GetXk
    End Function
    Public Shared Function GetCurrency(ByVal X As Double) As Double
        ' The value is floored to a whole thousandth, and half a thousandth is added when the
        ' dropped fraction is at least 0.5. For example, 1.2346 gives 1.2345 and 1.2342 gives
        ' 1.234.
        Dim A1 As Integer = Int(X * 1000)
        Dim B As Integer = Int(X * 1000 - A1 + 0.5)
        Dim A2 As Double = A1 / 1000 + B * 0.5 / 1000
        Return A2
    End Function
End Class
