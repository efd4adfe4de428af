''' <summary>
''' 结构计算中，点符号上箭头线型定义
''' </summary>
Public Enum ArrowHeadTypeID
    ''' <summary>
    ''' Values run without gaps from 0 to 20, so inserting a member would shift every later value
    ''' and change the meaning of stored integers.
    ''' </summary>
    acArrowDefault = 0 '箭头（实心闭合）
    acArrowDot = 1 '点
    acArrowDotSmall = 2 '点小
    acArrowDotBlank = 3 '点空心
    acArrowOrigin = 4 '原点标记
    acArrowOrigin2 = 5 '原点标记2
    acArrowOpen = 6 '箭头（空心打开）
    acArrowOpen90 = 7 '箭头（空心直角）
    acArrowOpen30 = 8 '箭头（空心 30 度）
    acArrowClosed = 9 '箭头（实心直角）
    acArrowSmall = 10 '墨水瓶
    acArrowNone = 11 '无
    acArrowOblique = 12 '倾斜
    acArrowBoxFilled = 13 '实心框
    acArrowBoxBlank = 14 '方框
    acArrowClosedBlank = 15 '空心闭合
    acArrowDatumFilled = 16 '基准三角形实心
    acArrowDatumBlank = 17 '基准三角形
    acArrowIntegral = 18 '整体符号
    acArrowArchTick = 19 '建筑标记
    acArrowUserDefined = 20 '用户箭头定义打开
End Enum

''' <summary>
''' 配筋绘制范围
''' </summary>
Public Enum DrawingRangeID
    不绘 = 0
    全绘 = 1
    绘纵向一半 = 2
    分跨绘 = 3
    分段绘 = 4
End Enum

''' <summary>
''' 绘图样式
''' </summary>
Public Enum DrawingStyleID
    简洁 = 0
    标准 = 1
    精细 = 2
End Enum

''' <summary>
''' 图纸类型
''' </summary>
Public Enum DrawingTypeID
    桥型图 = 0
    结构图 = 1
    钢筋图 = 2
    大样图 = 3
    ' Names the general drawings (027) set: the bridge-type drawing and the pier structure drawing.
    TYd = 桥型图
    PierSize = 结构图
    ' The pile and pile-cap reinforcement drawings (005, 021).
    Pile = 钢筋图
    Base = 钢筋图
End Enum

''' <summary>
''' 图纸单位
''' </summary>
Public Enum DrawingUnit
    ''' <summary>
    ''' The steps are not uniform: mm to cm is a factor of 10 and cm to m a factor of 100, so the
    ''' value cannot serve as a scale exponent.
    ''' </summary>
    mm = 0
    cm = 1
    m = 2
End Enum

''' <summary>
''' 高速公路荷载分类编码,不要轻易更改
''' </summary>
Public Enum HeightWayGroupType
    永久荷载 = 0
    可变荷载 = 1
    偶然作用 = 2
End Enum

''' <summary>
''' 高速公路荷载组合序列,不要轻易更改
''' </summary>
Public Enum HeightWayLoadIndex
    结构自重 = 0
    预应力 = 1
    土的重力 = 2
    土侧压力 = 3
    混凝土收缩徐变 = 4
    水的浮力 = 5
    基础变位 = 6
    车辆荷载 = 7
    车辆冲击力 = 8
    车辆离心力 = 9
    车辆引起的土的压力 = 10
    人群荷载 = 11
    车辆制动力 = 12
    风荷载 = 13
    流水压力 = 14
    冰压力 = 15
    温度 = 16
    支座摩阻力 = 17
    地震作用 = 18
    船舶或漂流物的撞击力 = 19
    汽车撞击力 = 20
End Enum

''' <summary>
''' 设置标注钩绘样式
''' </summary>
Public Enum HookStyle
    不绘弯钩 = 0    '不绘弯钩
    真实弯钩 = 1    '真实弯钩
    示意弯钩 = 2    '示意弯钩
End Enum

''' <summary>
''' No explicit values, so the members take 0, 1 and 2 in declaration order; reordering them changes
''' the meaning of stored values.
''' </summary>
Public Enum IndexOrder
    编号顺序 = 0
    直径由小到大 = 1
    直径由大到小 = 2
End Enum

Public Enum MaterialType
    ''' <summary>混凝土</summary>
    混凝土 = 0
    ''' <summary>钢材</summary>
    钢材 = 1
End Enum

''' <summary>
''' 铁路荷载分类编码,不要轻易更改
''' </summary>
Public Enum RailWayGroupType
    恒载主力 = 0
    活载主力 = 1
    附加力 = 2
    特殊荷载 = 3
End Enum

''' <summary>
''' 铁路荷载组合序列,不要轻易更改
''' </summary>
Public Enum RailWayLoadIndex
    结构构件及附属结构自重 = 0
    预加力 = 1
    混凝土收缩和徐变影响 = 2
    土压力 = 3
    静水压力及水浮力 = 4
    基础变位的影响 = 5
    列车竖向静荷载 = 6
    公路荷载_需要时考虑 = 7
    列车竖向动力作用 = 8
    长钢轨纵向水平力 = 9
    离心力 = 10
    横向摇摆力 = 11
    活载土压力 = 12
    人行道人行恒载 = 13
    制动力或牵引力 = 14
    风力 = 15
    流水压力 = 16
    冰压力 = 17
    温度变化的影响 = 18
    冻胀力 = 19
    列车脱轨荷载 = 20
    船只或排筏的撞击力 = 21
    汽车撞击力 = 22
    施工临时荷载 = 23
    地震力 = 24
    长钢轨断轨力 = 25
End Enum

''' <summary>连接器对齐方式，包含自动，上部对齐，下部对齐，排列个数</summary>
Public Enum SpreadAlignment
    ''' <summary>
    ''' The explicit values 0 to 3 keep a stored setting's meaning even if the members are reordered
    ''' in source.
    ''' </summary>
    AutoSet = 0
    Middle = 1
    Side = 2
    ConstantCount = 3
    CenterAlign = Middle
    Design = 4
End Enum

''' <summary>
''' 钢材表类型
''' </summary>
Public Enum vPreStressID
    HRB400 = 0
    KL400 = 1
End Enum

''' <summary>
''' With no explicit values, 最小腹板厚度排列 is 0 and 最大腹板厚度排列 is 1, so swapping them swaps the meaning of
''' stored values.
''' </summary>
Public Enum WebXBarID
    最小腹板厚度排列
    最大腹板厚度排列
End Enum

Public Enum WebCrossHoop
    绘点 = 0
    绘线 = 1
    点线同绘 = 2
End Enum

''' <summary>
''' 设置弯箍样式
''' </summary>
Public Enum DoubleHoopStyleID
    双筋重叠 = 0    '双筋重叠
    大箍套小箍 = 1  '大箍套小箍
End Enum

Public Enum VerticalDoubleHoopDwgID
    单线条 = 0
    双线条 = 1
End Enum

Public Enum OverlapTypeID
    水平并列 = 0
    上下重叠 = 1
End Enum


''' <summary>
''' 分段加通长 is set to 0, and 分段搭接 follows implicitly as 1.
''' </summary>
Public Enum InWebBarDivideStyle
    '绘制分段，分段完成
    分段加通长 = 0

    '绘制通长，分段搭接
    分段搭接
    JStyle
End Enum

' <summary>位置标识: 板</summary>
Public Enum PrsLocation
    顶板纵向束
    腹板纵向束
    底板纵向束
End Enum

''' <summary>箭头类型</summary>
Public Enum ArrowStyle
    '不绘制箭头
    无箭头 = 0
    '向左上斜线箭头
    斜线 = 1
    '实心箭头
    实心箭头 = 2
    '空心箭头
    空心箭头 = 3

End Enum

''' <summary>
''' Only the first member is numbered, so 向下折弯 becomes 1 and 圆端折弯 becomes 2.
''' </summary>
Public Enum ArmBarCornerType
    ''' <summary>不折弯</summary>
    不折弯 = 0
    ''' <summary>向下折弯</summary>
    向下折弯
    ''' <summary>圆端折弯</summary>
    圆端折弯
    NoneCorner
    NoneArmBar
    SamllArmBar
End Enum

''' <summary>
''' Implicit numbering gives 0 to 5, with the highway types at 0 to 3 and the railway types at 4 and
''' 5.
''' </summary>
Public Enum SupportType
    ''' <summary>板式橡胶支座</summary>
    公路板式橡胶支座 = 0
    ''' <summary>(GPZ系列公路盆式单向活动支座</summary>
    GPZ系列公路盆式单向活动支座
    ''' <summary>(GPZ系列公路盆式双向活动支座</summary>
    GPZ系列公路盆式双向活动支座
    ''' <summary>GPZ系列公路盆式固定支座</summary>
    GPZ系列公路盆式固定支座
    ''' <summary>铁路板式支座</summary>
    铁路板式支座
    ''' <summary>TPZ_1系列铁路盆式支座</summary>
    TPZ_1系列铁路盆式支座
End Enum
''' <summary>
''' 混凝土强度等级
''' </summary>
Public Enum ConcreteID
    ''' <summary>
    ''' Each step is 5 in grade, so grade = 20 + 5 × value; for example, C50 = 6 gives 20 + 30 = 50.
    ''' </summary>
    C20 = 0
    C25 = 1
    C30 = 2
    C35 = 3
    C40 = 4
    C45 = 5
    C50 = 6
    C55 = 7
    C60 = 8
    C65 = 9
    C70 = 10
End Enum

''' <summary>
''' 分离隔板数量 has no explicit value, so it follows 统计总量 as 2.
''' </summary>
Public Enum ConcreteAmountID
    ''' <summary>不统计这些预制块</summary>
    不统计 = 0
    ''' <summary>统计预制块总量</summary>
    统计总量 = 1
    ''' <summary>统计分离隔板数量</summary>
    分离隔板数量
End Enum

''' <summary>
''' N字头 is 0, and 园圈 takes 1 implicitly.
''' </summary>
Public Enum BarIndexStyle
    N字头 = 0
    园圈
    ' Styles named by the section-bar drawing (001).
    Style1
    TopFirstMark
    NormalBar
    VerticalBar
    _This
    _That
    ' Style named by the pile-cap drawing (021).
    JN
End Enum

Public Enum BarGuideStyle
    全部表示
    间断表示
    自动
End Enum

''' <summary>材料类型</summary>
Public Enum MaterialSerial
    ''' <summary>OVM系列</summary>
    OVM系列
    ''' <summary>YM系列</summary>
    YM系列
End Enum

''' <summary>角度制式</summary>
Public Enum AngleUnitEnum
    ''' <summary>十进制度</summary>
    十进制度
    ''' <summary>度分秒</summary>
    度分秒
    ''' <summary>百分度</summary>
    百分度
    ''' <summary>弧度</summary>
    弧度
    ''' <summary>勘测单位</summary>
    勘测单位
End Enum


''' <summary>
''' The channels are Double, so the type sets no range; a default instance has all three at 0, and
''' assignment copies the values.
''' </summary>
Public Structure RGBData
    ''' <summary>红色度</summary>
    Public R As Double
    ''' <summary>绿色度</summary>
    Public G As Double
    ''' <summary>蓝色读</summary>
    Public B As Double

End Structure

''' <summary>
''' A default instance has ID as Nothing and every size at 0; assignment copies the fields, but a
''' reference held in Rck, declared Object, is shared by both copies.
''' </summary>
Public Structure SpData
    Public ID As String
    Public WidthX As Double
    Public LengthZ As Double
    Public HeightY As Double
    ''' <summary>连接器强度，摩擦系数</summary>
    Public Rck As Object
End Structure
