Imports Maths.Array

''' <summary>
''' Divides a beam of total length SumL into construction units, each with its own stage number and
''' construction days. The constructor loads the division data through a DataIO.BeamMain. GetUnit
''' must run before the other members are used: it fills DivideX, DivideXi/DivideXj,
''' DivideOrder/DivideDate, Units, ConUnits and LastStage in that order. Units keeps every interval
''' between segment joints and support centres. ConUnits merges neighbouring intervals of the same
''' stage and adds cumulative days. GetConstructXi and GetGapX read ConUnits to give joint
''' coordinates for drawing.
''' </summary>
Public Class Segment
    '悬臂以主梁最外边为分界
    ''' <summary>
    ''' 梁体尺寸数据集
    ''' </summary>
    ''' <remarks></remarks>
    Private Size As DataIO.BeamSize

    ''' <summary>
    ''' 主要数据集，包含划分数据
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public DivideData As DataIO.DivideData

    '主要数据
    ''' <summary>
    ''' 总分块数
    ''' </summary>
    ''' <remarks></remarks>
    Public Count As Integer
    ''' <summary>
    ''' 各节点坐标，需由计算产生（0为左边零点），注意此值和节点号不直接关系，只通过下标间接关系
    ''' </summary>
    ''' <remarks></remarks>
    Public DivideX() As Double
    '各单元数组
    ''' <summary>
    ''' 各单元数组（按梁长顺序，而非按时间顺序）
    ''' </summary>
    ''' <remarks></remarks>
    Public Units() As OneUnit
    ''' <summary>
    ''' 连续化单元数组（同梁长等长度，但相邻若为同时施工，则合并）
    ''' </summary>
    ''' <remarks></remarks>
    Public ConUnits() As OneUnit
    '默认二级数据文件路径
    ''' <summary>
    ''' 该节段所属梁项自动文件路径（输入划分数据后可直接获取梁长，用于校正）
    ''' </summary>
    ''' <remarks></remarks>
    Public ItemPath As String
    ''' <summary>
    ''' 该节段梁项自动文件名称
    ''' </summary>
    ''' <remarks></remarks>
    Public BeamIndex As String
    '以下属性由数据集BeamSize传入
    ''' <summary>
    ''' 全跨长
    ''' </summary>
    ''' <remarks></remarks>
    Public SumL As Double
    '每跨内将各跨节点按施工顺序排列后，由后至前各项顺序组合计算的完整数组
    ''' <summary>
    ''' 该值排序由小到大
    ''' </summary>
    ''' <remarks></remarks>
    Public DivideXi() As Double
    ''' <summary>
    ''' Right ends of the intervals that start at DivideXi, so DivideXj(i) = DivideXi(i + 1) for
    ''' every interval but the last.
    ''' </summary>
    Public DivideXj() As Double
    ''' <summary>
    ''' After GetUnit these hold one value per interval, taken from the segment that contains it,
    ''' not one per input segment.
    ''' </summary>
    Public DivideDate() As Integer
    '对于各单元数组，施工梯队分别存入对应元素
    Public DivideOrder() As Integer
    ''' <summary>
    ''' 最后阶段号
    ''' </summary>
    ''' <remarks></remarks>
    Public LastStage As Integer
    Private User, BeamDir, B_ID As String
    Private Railway As Boolean


    ''' <summary>
    ''' The DivideData object is passed to BeamMain.SetData before Input is called, so whatever
    ''' Input loads goes into this segment's DivideData.
    ''' </summary>
    Public Sub New(ByVal Size As DataIO.BeamSize)
        Me.Size = Size
        User = Size.UserID
        BeamDir = Size.BeamDir
        B_ID = Size.BeamID
        Railway = Size.RailWay
        '初始化划分数据集
        Dim m = New DataIO.BeamMain(User, BeamDir, B_ID, Railway)
        DivideData = New DataIO.DivideData
        '将梁体总信息值传入划分数据集
        m.SetData(DivideData)
        m.Input()
    End Sub
    ''' <summary>
    ''' 调用划分数据生成个体划分单元并施工计算（包括文件读取校正）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetUnit()
        ' A runtime error in any later step is passed on to the caller instead of being
        ' skipped, so partly filled arrays are not used without notice.
        On Error GoTo 0
        Dim i, j As Integer
        '存入划分节点数组
        DivideDate = DivideData.Dates
        DivideOrder = DivideData.Order
        SumL = Size.SumL
        ' AutoData is called only when no segment lengths exist, so later steps always have at
        ' least the lengths it supplies.
        If DivideData.Length Is Nothing OrElse DivideData.Length.Length = 0 Then DivideData.AutoData()
        Dim n As Integer '节段总数
        '计算该段梁长
        n = UBound(DivideData.Length) + 1
        Dim LeftP(n - 1), RightP(n - 1) As Double
        '下面计算各节点位置
        LeftP(0) = 0
        ' Segments are laid end to end from zero, e.g. lengths 10, 20, 15 give LeftP 0, 10, 30 and
        ' RightP 10, 30, 45.
        For i = 0 To n - 1
            RightP(i) = LeftP(i) + DivideData.Length(i)
            If i < n - 1 Then LeftP(i + 1) = RightP(i)
        Next
        '全梁边界修正（例如，该段梁尾部的上层梁有悬臂，则会造成右边界超过全梁边界，在后面需将其修正，方法是将该分梁右边界统一设置为相同值）
        For i = 0 To n - 1
            ' With SumL = 40 the example above clamps to RightP 10, 30, 40, so no segment reaches
            ' past the beam end.
            If LeftP(i) > SumL Then LeftP(i) = SumL
            If RightP(i) > SumL Then RightP(i) = SumL
        Next
        ' The last segment is also stretched to SumL when the lengths add up to less, so the
        ' segments always cover the whole beam.
        RightP(n - 1) = SumL
        '加入支座节点,包括零点和最后一个节点
        ReDim DivideX(10000) : n = 0
        DivideX(n) = 0 : n += 1
        For i = 0 To UBound(DivideData.Length)
            DivideX(n) = DivideX(n - 1) + RightP(i) - LeftP(i) : n += 1
        Next
        ' Support centres become extra nodes, so a support inside a segment splits it into two
        ' intervals.
        Dim s As Double() = Size.GetSupportCenterX '已按顺序排好
        For i = 0 To UBound(s)
            DivideX(n) = s(i) : n += 1
        Next
        DivideX(n) = SumL : n += 1
        ReDim Preserve DivideX(n - 1)
        '排序，删除重复的节点
        DivideX = RejectSame(DivideX, 0.001)
        MintoMax(DivideX) '排序，由小到大
        '-------------------
        '下面计算各单元    2009年2月19日
        '1.划分单元区间，存入DivideXi(),DivideXj()
        ReDim DivideXi(UBound(DivideX) - 1)
        ReDim DivideXj(UBound(DivideX) - 1)
        ReDim DivideOrder(UBound(DivideX) - 1)
        ReDim DivideDate(UBound(DivideX) - 1)
        For i = 0 To UBound(DivideX) - 1
            DivideXi(i) = DivideX(i)
            DivideXj(i) = DivideX(i + 1)
            For j = 0 To UBound(LeftP)
                ' The first segment that contains the interval within 0.0001 gives its stage and
                ' days, e.g. a support at 25 splits segment [10, 30] into [10, 25] and [25, 30],
                ' and both get that segment's Order and Dates; an interval that fits no segment
                ' stays at 0.
                If DivideXi(i) > LeftP(j) - 0.0001 And DivideXj(i) < RightP(j) + 0.0001 Then
                    DivideOrder(i) = DivideData.Order(j)
                    DivideDate(i) = DivideData.Dates(j)
                    Exit For
                End If
            Next
        Next
        ' DivideUnit needs the per-interval arrays filled above, and Continuous then needs Units.
        DivideUnit()
        Continuous()
        LastStage = GetLastStage()
    End Sub

    ''' <summary>
    ''' Largest stage number in the input segments, or 0 if none is positive.
    ''' </summary>
    Public Function GetLastStage() As Integer
        Dim i, m As Integer
        m = 0
        For i = 0 To UBound(DivideData.Order)
            If m < DivideData.Order(i) Then m = DivideData.Order(i)
        Next
        Return m
    End Function

    Private Sub DivideUnit()
        Dim i As Integer
        If DivideX IsNot Nothing Then
            '检验划分单元数组是否有节点左边界与右边界相等（例如出现对称点，同为右边界时，虽然施工次序相反，但无需梯间末端铰，此时
            '将施工次序后者的那个单元（左边界）设置为前者阶段号，只是左端设置为连续，便可以消去这个多余的铰），现在暂时基于所有阶段为对称的情况下简单起
            ReDim Units(UBound(DivideXi))
            ' A beam of length 0 (no sizes entered yet) has a single node and so no units.
            If Units.Length = 0 Then Exit Sub
            For i = 0 To UBound(Units)
                Units(i) = New OneUnit
                '简单赋值
                Units(i).LeftX = DivideXi(i)
                Units(i).RightX = DivideXj(i)
                Units(i).ConstructionDays = DivideDate(i)
                Units(i).SerialNum = DivideOrder(i)
            Next
            ' The beam's outer ends never extend.
            Units(0).LeftBarExtend = False
            Units(UBound(Units)).RightBarExtend = False
            ' At each joint the unit with the smaller stage number extends toward the later one,
            ' e.g. stages 2 then 1 make the right unit extend its left end; equal stages leave
            ' both flags as they are.
            For i = 1 To UBound(Units)
                If DivideOrder(i - 1) > DivideOrder(i) Then
                    Units(i - 1).RightBarExtend = False
                    Units(i).LeftBarExtend = True
                ElseIf DivideOrder(i - 1) < DivideOrder(i) Then
                    Units(i - 1).RightBarExtend = True
                    Units(i).LeftBarExtend = False
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' 连续化单元（按阶段号将单元连续，不仅是按天数连续）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Continuous()
        ' Runs of neighbouring units with the same stage are joined into one ConUnit that keeps
        ' the first unit's LeftX and the last unit's RightX.
        If Units Is Nothing OrElse Units.Length = 0 Then Exit Sub
        Dim n As Integer = 0, t() As Integer, SumD() As Integer, i, j As Integer
        '以简单计算连续化单元个数（按阶段号作为判断标准）
        ReDim ConUnits(UBound(Units))
        ConUnits(0) = Units(0).Copy
        For i = 1 To UBound(Units)
            ' The merged unit keeps the days of its first unit; the stage totals below use the
            ' largest days among the merged units.
            If Units(i).SerialNum = Units(i - 1).SerialNum Then
                ConUnits(n).RightX = Units(i).RightX
            Else
                n += 1
                ConUnits(n) = Units(i).Copy
            End If
        Next
        ReDim Preserve ConUnits(n)
        ' SumD is sized per ConUnit but only its first UBound(t) + 1 entries are used, one per
        ' distinct stage.
        ReDim t(UBound(ConUnits)), SumD(UBound(ConUnits))
        For i = 0 To UBound(ConUnits)
            t(i) = ConUnits(i).SerialNum
        Next
        t = RejectSame(t)
        MintoMax(t)
        '求各阶段天数， 如果其下有多个单元段，则取其中最大值，认为该阶段持续了这个时间
        For i = 0 To UBound(t)
            For j = 0 To UBound(ConUnits)
                If ConUnits(j).SerialNum = t(i) Then
                    If SumD(i) < ConUnits(j).ConstructionDays Then SumD(i) = ConUnits(j).ConstructionDays  '取其中最大值，存入第i个元素
                End If
            Next
        Next
        '将天数连续化，存入第一个元素
        Dim SumC(UBound(t)) As Integer
        ' Stages are summed in ascending order, e.g. 10, 7 and 5 days for stages 1, 2, 3 give
        ' ContinuousDays 10, 17 and 22, the day each stage ends counted from 0.
        SumC(0) = SumD(0) '以0为零点计
        For i = 1 To UBound(t)
            '从第二个单元开始
            SumC(i) = SumC(i - 1) + SumD(i)
        Next
        '连续化的天数通过节点号来依次赋值给元素
        '赋完值的元素的节点天数连续
        For i = 0 To UBound(t)
            For j = 0 To UBound(ConUnits)
                If ConUnits(j).SerialNum = t(i) Then
                    ConUnits(j).ContinuousDays = SumC(i)
                End If
            Next
        Next
        ' The flags are set again because merged units kept the flags of their first unit;
        ' neighbouring ConUnits always differ in stage, so every inner joint is set here.
        ConUnits(0).LeftBarExtend = False
        ConUnits(UBound(ConUnits)).RightBarExtend = False
        For i = 1 To UBound(ConUnits)
            If ConUnits(i - 1).SerialNum > ConUnits(i).SerialNum Then
                ConUnits(i - 1).RightBarExtend = False
                ConUnits(i).LeftBarExtend = True
            ElseIf ConUnits(i - 1).SerialNum < ConUnits(i).SerialNum Then
                ConUnits(i - 1).RightBarExtend = True
                ConUnits(i).LeftBarExtend = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' 获取梁建造时各节点X坐标，用于图示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConstructXi() As Double()
        ' The 1001-slot buffer is trimmed after filling; 0 and SumL are added in case ConUnits is
        ' missing or does not reach the beam ends.
        Dim t(1000) As Double, n, i As Integer
        '加上零点和最后一个点，防止缺漏
        n = 0 : t(n) = 0 : n += 1

        If ConUnits IsNot Nothing Then
            t(n) = ConUnits(0).LeftX : n += 1
            For i = 0 To UBound(ConUnits)
                t(n) = ConUnits(i).RightX : n += 1
            Next
        End If
        t(n) = Size.SumL : n += 1
        ReDim Preserve t(n - 1)
        ' Nodes within 0.01 merge, e.g. units [0, 10], [10, 40], [40, 45] with SumL 45 give 0, 10,
        ' 40, 45.
        t = RejectSame(t, 0.01) '删除相同节点
        MintoMax(t)
        Return t
    End Function
    ''' <summary>
    ''' 获取梁体各节段之间的缝隙坐标（由Simplebeamdraw调用）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetGapX() As Double()
        ' Only inner joints are returned; for the example above the result is 10 and 40, and a
        ' single unit over the whole beam gives an empty array.
        If ConUnits Is Nothing OrElse ConUnits.Length = 0 Then Return Nothing
        '将梁体最左最右边的两点也算进去
        Dim t() As Double, t1() As Double, n, i As Integer
        If DivideX IsNot Nothing Then
            ' Room for the first LeftX plus every RightX, which are UBound(ConUnits) + 2 values.
            ReDim t(UBound(ConUnits) + 3)
            n = 0
            t(n) = ConUnits(0).LeftX : n += 1
            For i = 0 To UBound(ConUnits)
                t(n) = ConUnits(i).RightX : n += 1
            Next
            ReDim Preserve t(n - 1)
            t = RejectSame(t, 0.01) '删除相同节点
            MintoMax(t)
            '将以上节点删去最外面两点
            ReDim t1(UBound(t))
            n = 0
            ' Points within 0.001 of zero or of SumL are dropped, so only joints strictly inside
            ' the beam remain.
            For i = 0 To UBound(ConUnits)
                If Math.Abs(t(i)) > 0.001 And Math.Abs(t(i) - SumL) > 0.001 Then t1(n) = t(i) : n += 1
            Next
            ReDim Preserve t1(n - 1)
        Else
            t1 = Nothing
        End If
        Return t1
    End Function
    ''' <summary>
    ''' 获取分段梁中的最大需支承段数（按阶段号）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMaxCount()
        ' Same maximum as GetLastStage, but taken over the per-interval DivideOrder that GetUnit
        ' fills.
        Dim i, m As Integer
        m = 0
        For i = 0 To UBound(DivideOrder)
            If m < DivideOrder(i) Then m = DivideOrder(i)
        Next
        Return m
    End Function
    ''' <summary>
    ''' 定义梁单元
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OneUnit
        Public Property SerialNum As Integer                       '阶段号
        Public Property ConstructionDays As Integer                '建造天数
        Public Property ContinuousDays As Integer                  '将天数连续化
        Public Property LeftX As Double                            '单元左边界
        Public Property RightX As Double                           '单元右边界
        ReadOnly Property Length As Double                         '单元长度
            Get
                Return RightX - LeftX
            End Get
        End Property
        Public Property LeftBarExtend As Boolean                          '梁左端是否伸长
        Public Property RightBarExtend As Boolean                         '梁右端是否伸长
        ''' <summary>
        ''' Copies every stored property except ContinuousDays, which Continuous sets afterwards on
        ''' the copies.
        ''' </summary>
        Public Function Copy() As OneUnit
            Dim o As New OneUnit
            o.LeftX = LeftX
            o.RightX = RightX
            o.LeftBarExtend = LeftBarExtend
            o.RightBarExtend = RightBarExtend
            o.SerialNum = SerialNum
            o.ConstructionDays = ConstructionDays
            Return o
        End Function
    End Class

End Class
