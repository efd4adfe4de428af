Imports Maths.Algebra

Public Class GeneralK
    ''' <summary>
    ''' Assembles the global stiffness of 2D elements into the half-band rows made by GetK. Node n
    ''' (1-based) owns rows 3(n-1) to 3(n-1)+2. Each row keeps its diagonal in K(0) and the entries
    ''' to its right in K(1), K(2) and so on. NJ must be greater than NI so that the off-diagonal
    ''' offsets stay non-negative.
    ''' </summary>
    Public Shared Function GetGeneralK2D(Eles As List(Of Element2D), NodeNum As Integer) As RowK()
        Dim GK() As RowK

        GK = GetK(Eles, NodeNum)
        Dim n As Integer

        For n = 1 To NodeNum
            Dim ni As Integer = 3 * (n - 1)

            For m = 0 To Eles.Count - 1
                If Eles(m).NI = n Then
                    Dim j As Integer
                    '对角线元素
                    For j = 0 To 2
                        Dim k As Integer
                        For k = j To 2
                            ' Only entries with k ≥ j are stored because the lower half mirrors
                            ' them. For node 2 (ni = 3), Kii0(1, 2) goes to row 4, K(1), which is
                            ' column 5.
                            GK(ni + j).K(k - j) += Eles(m).Kii0(j, k)
                        Next
                    Next
                    '非对角线元素
                    Dim njm As Integer = 3 * (Eles(m).NJ - Eles(m).NI)
                    For j = 0 To 2
                        Dim k As Integer
                        For k = 0 To 2
                            GK(ni + j).K(njm + k - j) += Eles(m).Kij0(j, k)
                        Next
                    Next
                End If
                If Eles(m).NJ = n Then
                    Dim j As Integer
                    '对角线元素
                    For j = 0 To 2
                        Dim k As Integer
                        For k = j To 2
                            GK(ni + j).K(k - j) += Eles(m).Kjj0(j, k)
                        Next
                    Next
                End If
            Next
        Next

        '对角线上为0的，改成1.0E+20。
        For m = 0 To UBound(GK)
            ' A near-zero diagonal marks a degree of freedom that no element stiffens. The huge
            ' value keeps the system solvable and drives that displacement to about zero.
            If Math.Abs(GK(m).K(0)) < 0.5 Then
                GK(m).K(0) = 1.0E+20
            End If
        Next

        Return GK
    End Function

    ''' <summary>
    ''' Performs the same assembly, storage layout and diagonal patch as GetGeneralK2D, but uses the
    ''' element KF matrices instead of the K matrices.
    ''' </summary>
    Public Shared Function GetCreepK(Eles As List(Of Element2D), NodeNum As Integer)
        Dim GK() As RowK

        GK = GetK(Eles, NodeNum)
        Dim n As Integer

        For n = 1 To NodeNum
            Dim ni As Integer = 3 * (n - 1)

            For m = 0 To Eles.Count - 1
                If Eles(m).NI = n Then
                    Dim j As Integer
                    '对角线元素
                    For j = 0 To 2
                        Dim k As Integer
                        For k = j To 2
                            GK(ni + j).K(k - j) += Eles(m).KFii0(j, k)
                        Next
                    Next
                    '非对角线元素
                    Dim njm As Integer = 3 * (Eles(m).NJ - Eles(m).NI)
                    For j = 0 To 2
                        Dim k As Integer
                        For k = 0 To 2
                            GK(ni + j).K(njm + k - j) += Eles(m).KFij0(j, k)
                        Next
                    Next
                End If
                If Eles(m).NJ = n Then
                    Dim j As Integer
                    '对角线元素
                    For j = 0 To 2
                        Dim k As Integer
                        For k = j To 2
                            GK(ni + j).K(k - j) += Eles(m).KFjj0(j, k)
                        Next
                    Next
                End If
            Next
        Next

        '对角线上为0的，改成1.0E+20。
        For m = 0 To UBound(GK)
            If Math.Abs(GK(m).K(0)) < 0.5 Then
                GK(m).K(0) = 1.0E+20
            End If
        Next

        Return GK
    End Function

    ''' <summary>
    ''' Allocates one row per degree of freedom, three per node. Each row is sized so that all three
    ''' rows of node i end at the last column of node i + Bwidth. Bwidth is the farthest any element
    ''' starting at or before node i reaches beyond node i.
    ''' </summary>
    Private Shared Function GetK(Eles As List(Of Element2D), n As Integer) As RowK()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim Bwidth As Integer

        Dim GK() As RowK

        'K 为二维数组。当叠加单元刚度矩阵时，总刚矩阵应该可以容纳。总刚矩阵最大带宽为 3 * (Eles(m).NJ - Eles(m).NI)
        ReDim GK(3 * n - 1) '这样，GK(i).K(0)，在不同行有不同的长度，为序号起往后的有效值  表示行，由于对称，列不要。

        For i = 1 To n '结点数
            j = 3 * (i - 1)

            GK(j).Ni = 3 * i '起始行号，即K存储起始位置/i的q行总刚码
            GK(j + 1).Ni = 3 * i + 1
            GK(j + 2).Ni = 3 * i + 2

            'K 为一维数组 配置内存，根据，腰板实体框.dwg
            '即行信息 有效带宽范围 j 3*i - 2
            '结构对称，只存储一半
            Bwidth = 0
            For k = 1 To i '仅用于 计算K的Index。也就是 i行的整体刚度矩阵
                For m = 0 To Eles.Count - 1
                    If Eles(m).NI = k Then
                        ' With one element from node 1 to node 3, node 1 gets Idiff = 2, node 2
                        ' gets 1 and node 3 gets 0.
                        Dim Idiff As Integer = Eles(m).NJ - Eles(m).NI - (i - k)
                        Bwidth = Math.Max(Bwidth, Idiff)
                    End If
                Next
            Next
            ' Keeps the band of the last nodes inside the matrix.
            Bwidth = Math.Min(n - i, Bwidth)
            Dim BoundK As Integer = 3 * Bwidth '上限
            ' With Bwidth = 2 at node 1, row 0 gets K(0..8) for columns 0 to 8, row 1 gets K(0..7)
            ' for columns 1 to 8, and row 2 gets K(0..6) for columns 2 to 8.
            ReDim GK(j + 0).K(BoundK + 2) '对角线及以后（因为对称性）
            ReDim GK(j + 1).K(BoundK + 1) '对角线及以后（因为对称性）
            ReDim GK(j + 2).K(BoundK + 0) '对角线及以后（因为对称性）
        Next

        Return GK
    End Function

    ''' <summary>
    ''' Expands the half-band rows into a full dense matrix and passes it to ResultEquation. Memory
    ''' grows with the square of the degree-of-freedom count, unlike GetDisplace.
    ''' </summary>
    Public Shared Function GetDisplaceB(GK() As RowK, F() As Double) As Double()
        Dim A(,) As Double
        A = RowToMatrix(GK)

        Dim DK() As Double
        DK = ResultEquation(A, F)

        Return DK
    End Function

    Public Shared Function RowToMatrix(RK() As RowK) As Double(,)
        Dim i As Integer
        Dim j As Integer

        Dim DK(,) As Double
        ReDim DK(UBound(RK), UBound(RK))

        '入口为：第j行 第i个数。（即j -> i j -> j+i）
        For i = 0 To UBound(RK)
            For j = 0 To UBound(RK(i).K)
                Dim n As Integer
                ' Entry K(j) of row i is column i + j. It is written to both (i, i+j) and (i+j, i)
                ' because only the upper half is stored.
                n = i + j
                DK(i, n) = RK(i).K(j)
                DK(n, i) = DK(i, n)
            Next
        Next

        Return DK
    End Function

    ''' <summary>
    ''' Solves GK·D = F by Gaussian elimination directly on the half-band rows, using symmetry. Rows
    ''' are copied first, so the caller's GK is left unchanged.
    ''' </summary>
    Public Shared Function GetDisplace(ByVal GK() As RowK, ByVal F() As Double) As Double()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim Beta As Double
        Dim Belt As Integer
        Dim DK() As Double

        '入口参数
        If GK Is Nothing Or F Is Nothing Then
            Return Nothing
        End If

        ' F is ByVal, so this resize pads with zeros or trims only the local reference, giving one
        ' load entry per row.
        ReDim Preserve F(UBound(GK))
        '以下循环用于建立局部数组 K.Duplicate C  T相应修改

        Dim T(UBound(GK)) As RowK
        For m = 0 To UBound(GK)
            T(m) = GK(m).Copy
        Next
        DK = F.Clone()

        For i = 0 To UBound(T) - 1 'Gauss消元。注意针对对称矩阵进行了常数项的调整！
            For j = 1 To UBound(T(i).K)
                ' By symmetry, T(i).K(j) is both the upper entry (i, i+j) and the lower entry
                ' (i+j, i) being eliminated, so it serves as the multiplier's numerator.
                Beta = T(i).K(j) / (T(i).K(0) + 10.0 ^ -20) '添加10**-20，使Debug的时候不报错
                m = i + j '行号
                Belt = UBound(T(i).K) - j
                '这一部分实际上是：只对上三角有意义的部分有效(下三角等于上三角)
                'UBound(T(i).K) - j ：在上三角中该元素之后还有多少元素。一般来说和总刚带宽一致，除了为了保证有解设定的特殊值带宽不在此列。
                'UBound(T(m).K) ：在上三角中等于对角线元素的第一行T(m).K不存在带宽限制，有多少算多少
                'PS：可参考文件(腰板实体框.dwg)中 自定义出来的 附录A 计算机计算基础
                '         前提假设了对角元素不为0，所以不用判断 m<n
                Belt = Math.Min(Belt, UBound(T(m).K))
                For k = 0 To Belt
                    '因为对称矩阵特性，实际上T(m).K(k)仅在 k=0 或 k=j+k<=UBound(T(m).K)，才能发生实际的数值变化
                    'K 为一维数组 配置内存，根据
                    T(m).K(k) -= T(i).K(j + k) * Beta
                Next
                DK(m) -= DK(i) * Beta 'DK(M) 和 DK(I)仅仅相等行号中的数，才有实际的数值变化
            Next
        Next

        ' Back substitution: each row subtracts the already-known later displacements, but only
        ' within its stored band, and then divides by its reduced diagonal.
        For n = UBound(T) To 0 Step -1
            For i = n + 1 To UBound(T)
                m = i - n
                If m <= UBound(T(n).K) Then
                    DK(n) -= DK(i) * T(n).K(m)
                End If
            Next
            DK(n) = DK(n) / T(n).K(0)

        Next
        Return DK
    End Function
End Class


''' <summary>
''' Represents one stored matrix row: K holds the diagonal and the entries to its right. GetK sets
''' Ni to 3, 4 and 5 for the rows of node 1, and so on.
''' </summary>
Public Structure RowK
    Public Ni As Integer
    Public Nj As Integer
    Public K() As Double

    Public Function Copy() As RowK
        Dim nK As New RowK
        nK.Ni = Me.Ni
        nK.Nj = Me.Nj
        ' Clone gives the copy its own array, so GetDisplace can change the copy without touching
        ' the source row.
        nK.K = Me.K.Clone
        Return nK
    End Function
End Structure
