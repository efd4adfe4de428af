Public Structure Force

    ''' <summary>
    ''' 单元号
    ''' </summary>
    ''' <remarks></remarks>
    Public EleID As Integer

    ''' <summary>
    ''' 单元I端码
    ''' </summary>
    ''' <remarks></remarks>
    Public NI As Integer

    ''' <summary>
    ''' 单元j端码
    ''' </summary>
    ''' <remarks></remarks>
    Public NJ As Integer

    ''' <summary>
    ''' 大弯矩下弯矩
    ''' </summary>
    ''' <remarks></remarks>
    Public MaxKi As Double

    ''' <summary>
    ''' 大弯矩下弯矩
    ''' </summary>
    ''' <remarks></remarks>
    Public MinKi As Double

    ''' <summary>
    ''' 大弯矩下弯矩
    ''' </summary>
    ''' <remarks></remarks>
    Public MaxKj As Double

    ''' <summary>
    ''' 大弯矩下弯矩
    ''' </summary>
    ''' <remarks></remarks>
    Public MinKj As Double

    ''' <summary>
    ''' 截面受压区面积
    ''' </summary>
    ''' <remarks></remarks>
    Public FAIc As Double

    ''' <summary>
    ''' 轴力作用于塑性铰中心的偏心距
    ''' </summary>
    ''' <remarks></remarks>
    Public Y0 As Double

    ''' <summary>
    ''' I端荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public Fi() As Double

    ''' <summary>
    ''' j端荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public Fj() As Double

    ''' <summary>
    ''' I端最大荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public MaxFi() As Double

    ''' <summary>
    ''' I端最小荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public MinFi() As Double

    ''' <summary>
    ''' j端最大荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public MaxFj() As Double

    ''' <summary>
    ''' j端最小荷载分量向量[fx, fy, mz], MX,lm
    ''' </summary>
    ''' <remarks></remarks>
    Public MinFj() As Double

    ''' <summary>
    ''' 单元荷载向量[fx, fy, mz, fx, fy, MX,lm]
    ''' </summary>
    ''' <remarks></remarks>
    Public Fij() As Double


    Public R(,) As Double
    Public RT(,) As Double

    Public Layer As String

#Region "  "

    Public Function GetFij() As Double
        Fij = GetFij(Fi, Fj)
    End Function

    ''' <summary>
    ''' Joins the two end vectors as [Fi0..Fi2, Fj0..Fj2]. ReDim Preserve pads a shorter vector with
    ''' zeros or cuts a longer one to three terms. Because the arrays are passed ByVal, the caller's
    ''' variables keep their own arrays.
    ''' </summary>
    Public Shared Function GetFij(ByVal Fi() As Double, ByVal Fj() As Double) As Double()
        ReDim Preserve Fi(2)
        ReDim Preserve Fj(2)
        Dim F(5) As Double
        Dim i As Integer
        For i = 0 To 2
            F(i) = Fi(i)
            F(3 + i) = Fj(i)
        Next i
        Return F
    End Function

    Public Shared Function GetFi(ByVal Fij() As Double) As Double()
        ReDim Preserve Fij(5)
        Dim F(2) As Double
        Dim i As Integer
        For i = 0 To 2
            F(i) = Fij(i)
        Next i
        Return F
    End Function

    ''' <summary>
    ''' Returns terms 3 to 5 of Fij, the J end, after the same padding to six terms.
    ''' </summary>
    Public Shared Function GetFj(ByVal Fij() As Double) As Double()
        ReDim Preserve Fij(5)
        Dim F(2) As Double
        Dim i As Integer
        For i = 0 To 2
            F(i) = Fij(3 + i)
        Next i
        Return F
    End Function

#End Region

    ''' <summary>
    ''' Returns Nothing for a null or empty list. Otherwise it builds one Force per ID left in EID
    ''' after Maths.Array.RejectSame. Each Fij is accumulated from all matching entries, and NI, NJ,
    ''' R and RT come from the last matching entry.
    ''' </summary>
    Public Shared Function RejectSameForce(ByVal EFs As List(Of Force)) As List(Of Force)
        If EFs Is Nothing OrElse EFs.Count = 0 Then Return Nothing

        Dim EID() As Integer
        ReDim EID(EFs.Count - 1)
        For i As Integer = 0 To EFs.Count - 1
            EID(i) = EFs(i).EleID
        Next

        EID = Maths.Array.RejectSame(EID)

        '合并同一单元的荷载分量
        RejectSameForce = New List(Of Force)
        For i As Integer = 0 To UBound(EID)
            Dim FF As New Force
            ReDim FF.Fij(5)
            FF.EleID = EID(i)
            For j As Integer = 0 To EFs.Count - 1
                If EFs(j).EleID = FF.EleID Then
                    FF.NI = EFs(j).NI
                    FF.NJ = EFs(j).NJ
                    FF.R = EFs(j).R
                    FF.RT = EFs(j).RT
                    FF.Fij = Maths.Matrix.Add(FF.Fij, EFs(j).Fij)
                End If
            Next
            RejectSameForce.Add(FF)
        Next
    End Function

End Structure


Public Class EquivalentForce

    ''' <summary>
    ''' 组集等效节点荷载
    ''' </summary>
    ''' <param name="eForce">无序等效节点荷载</param>
    ''' <returns>有序等效节点荷载</returns>
    ''' <remarks></remarks>
    Public Shared Function GetNodeForce(ByVal eForce() As Force) As Double()
        '最大节点号
        Dim BigN As Integer = 0
        Dim I As Integer

        ' Node numbers are 1-based, so the largest one fixes the vector length at 3 * BigN. An
        ' empty array leaves BigN = 0 and gives an empty vector.
        For I = 0 To UBound(eForce)
            If BigN < eForce(I).NI Then BigN = eForce(I).NI
            If BigN < eForce(I).NJ Then BigN = eForce(I).NJ
        Next

        '_______初始化荷载数组___________________________
        Dim NF(3 * BigN - 1) As Double

        '将单元荷载组集成结构荷载
        For I = 0 To UBound(eForce)

            ' Node n occupies slots 3(n-1) to 3(n-1)+2. For NI = 2, S1 = 3 and the I-end terms go
            ' to NF(3..5). Contributions from every element that shares a node are added together.
            Dim S1 As Integer = 3 * (eForce(I).NI - 1)
            Dim S2 As Integer = 3 * (eForce(I).NJ - 1)
            For j As Integer = 0 To 2
                NF(S1 + j) = NF(S1 + j) + eForce(I).Fij(j) '单元荷载矩阵的前3行组成节点I荷载
                NF(S2 + j) = NF(S2 + j) + eForce(I).Fij(j + 3) '单元荷载矩阵的后3行组成节点j荷载
            Next
        Next

        Return NF
    End Function

#Region "单元力的分类"

    ''' <summary>
    ''' 基本单元发生集中荷载时求解的等效节点力(顺时针为正)
    ''' </summary>
    ''' <param name="FY">荷载大小(与Y轴平行为正)</param>
    ''' <param name="Xi">起始点距坐标原点距离</param>
    ''' <param name="L">单元长度</param>
    ''' <remarks></remarks>
    Public Shared Function GetPYForce2D(ByVal FY As Double, ByVal Xi As Double, ByVal L As Double) As Double()
        Dim x As Double '自由端至荷载作用点的水平距离
        Dim Y As Double '自由端至荷载作用点的悬臂段
        '单元两端的等效节点力
        Dim F() As Double

        x = Xi
        Y = L - Xi
        '基本单元发生集中荷载时单元两端的等效节点力
        '(顺时针为正)
        ReDim F(5)
        ' A load parallel to local Y gives no axial terms. It only produces end shears (terms 1
        ' and 4) and end moments (terms 2 and 5), and the J moment takes the opposite sign.
        F(0) = 0
        F(1) = FY * Y ^ 2 * (3 * x + Y) / L ^ 3
        F(2) = FY * x * Y ^ 2 / L ^ 2
        F(3) = 0
        F(4) = FY * x ^ 2 * (x + 3 * Y) / L ^ 3
        F(5) = -FY * x ^ 2 * Y / L ^ 2
        GetPYForce2D = F
        Exit Function
    End Function

    ''' <summary>
    ''' 单元发生梯形分布荷载求得的等效节点力,分布为均布
    ''' </summary>
    ''' <param name="q">集度</param>
    ''' <param name="Xi">分布起始点距坐标原点距离</param>
    ''' <param name="Xj">分布结束点距坐标原点距离</param>
    ''' <param name="L">单元长度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQYForce2D(ByVal q As Double, ByVal Xi As Double, ByVal Xj As Double, ByVal L As Double) As Double()
        ' A uniform intensity is passed as q at both ends.
        Return GetQYForce2D(q, q, Xi, Xj, L)
    End Function

    ''' <summary>
    ''' 将基本单元划分后求得的等效节点力合为单元等效节点力
    ''' </summary>
    ''' <param name="q1">分布起始点的集度</param>
    ''' <param name="q2">分布结束点的集度</param>
    ''' <param name="L">单元长度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQYForce2D(ByVal q1 As Double, ByVal q2 As Double, ByVal L As Double) As Double()
        ' The load is spread over the whole element, from 0 to L.
        Return GetQYForce2D(q1, q2, 0, L, L)
    End Function


    ''' <summary>
    ''' 计算单元任意梯形荷载等效节点力
    ''' </summary>
    ''' <param name="q1">分布起始点的集度</param>
    ''' <param name="q2">分布结束点的集度</param>
    ''' <param name="Xi">分布起始点距杆件左端距离</param>
    ''' <param name="Xj">分布结束点距杆件左端距离</param>
    ''' <param name="L">单元长度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQYForce2D(ByVal q1 As Double, ByVal q2 As Double, ByVal Xi As Double, ByVal Xj As Double, ByVal L As Double) As Double()
        Dim num, i, j As Integer
        Dim h, FY As Double
        Dim Pi, Pj As Double
        '等效节点力
        Dim Fi(), Fj() As Double
        Dim Fx(), Q() As Double
        Dim jtemp As Double

        '当分布荷载为零时，默认的等效节点力
        Fi = New Double(5) {}
        Fj = New Double(5) {}

        ' If both intensities are below 0.001 in magnitude, the load counts as zero and six zeros
        ' are returned.
        If Math.Abs(q1) < 0.001 And Math.Abs(q2) < 0.001 Then
            Return Fj
        End If

        ' Reversed ends are swapped so the strips run from the smaller position; q1 and q2 are not
        ' swapped.
        jtemp = Xi
        If Xj < Xi Then
            Xi = Xj
            Xj = jtemp
        End If

        '将荷载分布段以20等分
        ReDim Q(20)
        num = 20
        h = (Xj - Xi) / num
        Q(0) = Xi
        For i = 1 To num
            Q(i) = Q(i - 1) + h
        Next

        '计算节点Q(i)和Q(i + 1)之间的等效节点荷载
        For i = 0 To UBound(Q) - 1
            Pi = Q(i)
            Pj = Q(i + 1)
            '单元中心点的集度
            Dim qi As Double = GetMidQ(q1, q2, Xi, Xj, L, Pi)
            Dim qj As Double = GetMidQ(q1, q2, Xi, Xj, L, Pj)
            '荷载等效集中力
            FY = (qi + qj) / 2R * (Pj - Pi)
            '集中力到杆件左节点的距离
            jtemp = Pi + (Pj - Pi) * (2R * qj + qi) / 3R / (qi + qj + 0.001R)
            ' The point-load case is solved on the element length L, and the results of all strips are
            ' added into Fj.
            Fx = GetPYForce2D(FY, jtemp, L)

            For j = 0 To 5
                Fj(j) = Fj(j) + Fx(j)
            Next
        Next
        Return Fj
    End Function

    ''' <summary>
    ''' Gives the axial form of a uniform distributed load. The end shears of the transverse result
    ''' (terms 1 and 4) are reused as the axial end forces (terms 0 and 3), and all other terms stay
    ''' zero.
    ''' </summary>
    Public Shared Function GetQXForce2D(ByVal q As Double, ByVal Xi As Double, ByVal Xj As Double, ByVal L As Double) As Double()
        Dim m() As Double
        Dim MID = GetQYForce2D(q, Xi, Xj, L)
        m = New Double(5) {}
        m(0) = MID(1)
        m(3) = MID(4)
        Return m
    End Function


    ''' <summary>
    ''' 单元发生线性变化的分布荷载时求解等效节点力(顺时针为正)
    ''' </summary>
    ''' <param name="q1">自由端处荷载集度 (与Y轴平行为正)</param>
    ''' <param name="q2">固定端处荷载集度(与Y轴平行为正)</param>
    ''' <param name="L">单元长度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQXForce2D(ByVal q1 As Double, ByVal q2 As Double, ByVal Xi As Double, ByVal Xj As Double, ByVal L As Double) As Double()
        ' Applies the same mapping to a load that varies linearly from q1 to q2.
        Dim m() As Double
        Dim MID = GetQYForce2D(q1, q2, Xi, Xj, L)
        m = New Double(5) {}
        m(0) = MID(1)
        m(3) = MID(4)
        Return m
    End Function
#End Region

#Region "特定荷载的等效节点力"
    '＊＊＊＊＊＊＊＊＊＊＊特定荷载的等效节点力＊＊＊＊＊＊FY＊＊＊＊＊

    '＊＊＊单元发生集中荷载时求等效节点力＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

    Public Shared Function GetPXForce2D(ByVal FX As Double, ByVal Xi As Double, ByVal L As Double) As Double()
        ' For an axial point load, FX is split linearly between the two axial end forces.
        ' FX = 10 at x = 2 on L = 4 gives 5 at each end.
        Dim m() As Double
        m = New Double(5) {}
        m(0) = FX * (L - Xi) / L
        m(3) = FX * Xi / L
        Return m
    End Function

    ''' <summary>
    ''' Splits Qx / L evenly between the two axial terms; for example, Qx = 8 and L = 2 give 2 at
    ''' each end.
    ''' </summary>
    Public Shared Function GetQXForce2D(ByVal Qx As Double, ByVal L As Double) As Double()
        Dim Temp() As Double
        Temp = New Double(5) {}
        Temp(0) = Qx / L / 2
        Temp(1) = 0
        Temp(2) = 0
        Temp(3) = Qx / L / 2
        Temp(4) = 0
        Temp(5) = 0
        Return Temp
    End Function

    ''' <summary>
    ''' Used for self-weight: gives the axial share of a load that varies from Qxi to Qxj over the
    ''' full length.
    ''' </summary>
    Public Shared Function GetQXForce2D(ByVal Qxi As Double, ByVal Qxj As Double, ByVal L As Double) As Double()
        Dim M() As Double
        Dim MID = GetQYForce2D(Qxi, Qxj, L)
        M = New Double(5) {}
        M(0) = MID(1)
        M(3) = MID(4)
        Return M
    End Function

#End Region

    ''' <summary>
    ''' Half of MX goes to each end moment, with the same sign at both ends.
    ''' </summary>
    Public Shared Function GetMForce2D(ByVal MX As Double) As Double()
        Dim m() As Double
        m = New Double(5) {}
        m(0) = 0
        m(1) = 0
        m(2) = MX / 2
        m(3) = 0
        m(4) = 0
        m(5) = MX / 2
        Return m
    End Function

    ''' <summary>
    ''' Splits Qx / L evenly between the two moment terms in the same way.
    ''' </summary>
    Public Shared Function GetMForce2D(ByVal Qx As Double, ByVal L As Double) As Double()
        Dim Temp() As Double
        Temp = New Double(5) {}
        Temp(0) = 0
        Temp(1) = 0
        Temp(2) = Qx / L / 2
        Temp(3) = 0
        Temp(4) = 0
        Temp(5) = Qx / L / 2
        Return Temp
    End Function


    ''' <summary>
    ''' 单元在线性分布荷载作用下，将任一点的值线性内插求得
    ''' </summary>
    ''' <param name="q1">首端的集度</param>
    ''' <param name="q2">末端的集度</param>
    ''' <param name="Xi">任意位置荷载分布起点距离左节点的距离</param>
    ''' <param name="Xj">任意位置荷载分布末端距离左节点的距离</param>
    ''' <param name="L">单元长度</param>
    ''' <param name="Xk">任意点到左节点距离</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetMidQ(ByVal q1 As Double, ByVal q2 As Double, ByVal Xi As Double, ByVal Xj As Double, ByVal L As Double, ByVal Xk As Double) As Double
        ' Outside Xi to Xj, allowing a 0.0001 tolerance, the intensity is zero. Inside it is
        ' linear; for example, q1 = 2 and q2 = 6 over 0 to 4 give 3 at Xk = 1.
        If Xk < Xi - 0.0001R Or Xk > Xj + 0.0001R Then Return 0

        GetMidQ = q1 + (Xk - Xi) / (Xj - Xi) * (q2 - q1)
    End Function


    ''' <summary>
    ''' 定义荷载方向：X,M
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ForceDir
        ''' <summary>
        ''' 定义平行与X方向的力，FX,QX为结构坐标，qx为杆件坐标
        ''' </summary>
        ''' <remarks></remarks>
        X方向 = 0

        ''' <summary>
        ''' 定义平行与Y方向的力，FY,QY为结构坐标，qy为杆件坐标
        ''' </summary>
        ''' <remarks></remarks>
        Y方向 = 1

        ''' <summary>
        ''' 定义弯矩方向，MF
        ''' </summary>
        ''' <remarks></remarks>
        MZ方向 = 2
    End Enum

    ''' <summary>
    ''' Maps the stored direction text to ForceDir. Any other text leaves the default value, X方向
    ''' (0).
    ''' </summary>
    Public Shared Function GetForceDir2D(ByVal STR As String) As ForceDir

        If STR = "来自杆件坐标系X方向的力" Then GetForceDir2D = ForceDir.X方向
        If STR = "来自结构坐标系X方向的力" Then GetForceDir2D = ForceDir.X方向
        If STR = "来自杆件坐标系Y方向的力" Then GetForceDir2D = ForceDir.Y方向
        If STR = "来自M方向的力" Then GetForceDir2D = ForceDir.MZ方向
    End Function


    ''' <summary>
    ''' Maps a direction back to its text. A value that matches nothing returns the empty string.
    ''' </summary>
    Public Shared Function GetForceDir2D(ByVal Dir As ForceDir) As String
        GetForceDir2D = ""
        If Dir = ForceDir.X方向 Then GetForceDir2D = "来自杆件坐标系X方向的力"
        If Dir = ForceDir.Y方向 Then GetForceDir2D = "来自杆件坐标系Y方向的力"
        If Dir = ForceDir.MZ方向 Then GetForceDir2D = "来自M方向的力"
    End Function
End Class
