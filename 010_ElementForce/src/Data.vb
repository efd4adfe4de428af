Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing

Imports Shape
Imports SystemData
Imports Entity
Imports Bar
Imports Maths

''' <summary>
''' ConstructionData is a value type, but its array fields are references, so a copy of the
''' structure shares EleIn, EleOut, PressIn, PressOut, SupportIn and SupportOut with the original.
''' Each array stays Nothing until it is assigned.
''' </summary>
Public Structure ConstructionData
    Public TempU As Double  '上缘升温度
    Public TempD As Double  '下缘升温度
    Public Temp0 As Double  '实体梁横纵向等效温度
    Public Days As Integer  '砼龄期
    Public t0, ts As Integer    '砼收缩、徐变开始时间
    Public ConSTR As String
    Public sEleIn, sEleOut As String
    Public sPressIn, sPressOut As String
    Public EleIn(), EleOut() As Integer '内侧单元组、外侧单元组
    Public PressIn(), PressOut() As Integer '内侧索力、外侧索力
    Public SupportIn(), SupportOut() As Integer '内侧支座、外侧支座
End Structure
Public Enum ElementType
    桥面单元
    桥墩单元
    塔单元
    索单元
    拱圈单元
    吊杆单元
    其它结构
End Enum
''' <summary>
''' Concrete has the value 0, so a new SectionData starts with MatType set to Concrete.
''' </summary>
Public Enum MatTypeID
    Concrete
    Steel
End Enum
Public Structure SectionData
    Public MatType As MatTypeID
    Public MatID As String
    Public MainSec As Boolean 'True--主梁单元
    Public HollowSec As Boolean
    Public RowCount As Integer  '只对MainSec为False(主梁以外的其它构件)有效
    ''' <summary>
    ''' This field is an array of lists. Both the outer array and every list in it start as Nothing
    ''' and must be created before use.
    ''' </summary>
    Public Array As List(Of String)()
    Public SecPt As Shape.Curve
    Public Trapezoid() As Shape.Trapezoid
End Structure
Public Structure SlopeData  '沿一定斜率增减的钢筋—纵向等间距钢筋排列
    Public Diameter As Integer
    Public Xidi, Xidj As Double '钢筋截断面在梁端的纵向距离
    Public Xi, Xj As Double '在梁端截面钢筋数
    Public Count As Integer '钢筋排数
    Public DY As Double '竖直方向钢筋间距
    Public TopDeck As Boolean 'True--顶板，False--底板
    Public PLine As Pline
    Public Mat As Reinforce
End Structure
Public Enum xBarSite
    顶板钢筋
    底板钢筋
End Enum
''' <summary>
''' With the implicit values 0 and 1, CBool turns AtTop into False and AtLow into True, which is the
''' mapping the notes give.
''' </summary>
Public Enum CompressSite
    AtTop 'False--上缘
    AtLow 'True--下缘
End Enum
''' <summary>
''' The same 0 and 1 values make AtLeft convert to False and AtRight to True.
''' </summary>
Public Enum SlopeSecSite
    AtLeft 'False--单元截面的左侧
    AtRight 'True--单元截面的右侧
End Enum
''' <summary>
''' Member values are implicit and positional, so 无 is 0 and is the value of any unset LoadTypeID
''' field. Inserting a member shifts every value after it.
''' </summary>
Public Enum LoadTypeID
    无
    公路I级
    公路Ⅱ级
    中活载
    ZK活载
    中活载特载
    ZK特载
    自定义公路特载1
    自定义公路特载2
    自定义铁路特载1
    自定义铁路特载2
    人行道人群
    满人人群
End Enum
''' <summary>
''' 一级 is 0, so an unassigned grade reads as 一级.
''' </summary>
Public Enum SafeGradeIndex
    一级
    二级
    三级
End Enum
#Region "面积、惯性矩"
Public Structure SecProperty
    Public X0 As Double '计算截面坐标
    Public MatProperty As Properties
    Public PerimeterU As Double '截面周长
    Public Appendage As Boolean
    Public Trapezoids As List(Of Trapezoid)
    Public Sign As Short
    Public E As Double
    Public A As Double  '面积
    Public Jx As Double
    Public IZ As Double
    Public Iy As Double
    Public SumS As Double
    Public Y0 As Double '重心距离
    ''' <summary>
    ''' Ay and Yy are parallel arrays: the same index holds one shape's area and that shape's
    ''' centroid distance.
    ''' </summary>
    Public Ay() As Double  '各图形的面积
    Public Yy() As Double  '各图形的重心距离
    Public WebWidth() As Double '宽度
    Public WebYi() As Double    '坐标
    Public WebSi() As Double
    Public NodeID As Integer  '计算节点
    Public SecPLine As List(Of Pline)
End Structure
Public Structure SecPreV
    Public MatID As String
    Public xID As Integer
    Public Diameter As Integer
    Public Xidi, Xidj As Double     '张拉端截断面相对梁端的距离
    Public Xi, Xj As Double     '端点在梁端截面钢筋数
    Public Z_Count As Integer   '与主桁面平行方向的长度内排列的预应力管数目
    Public X_Space As Double    '管道间距
    Public Mat As SystemData.vPreStress
End Structure
#End Region
#Region "单元刚度、内力"
Public Structure SectionStress
    Public MaxTopStress As Double
    Public MinTopStress As Double
    Public MaxLowStress As Double
    Public MinLowStress As Double
    Public MaxZLStress As Double
    Public MinZLStress As Double
End Structure
''' <summary>
''' SecStressI and SecStressJ are embedded by value, so copying an EleStress copies all of its
''' stress figures.
''' </summary>
Public Structure EleStress
    Public EleID As Integer
    Public NI, NJ As Integer
    Public SecStressI As SectionStress
    Public SecStressJ As SectionStress
    Public LimitedScc As Double
    Public LimitedSct As Double
    Public LimitedScp As Double
    Public LimitedStp As Double
End Structure
''' <summary>
''' INFi and INFj are references, so copies of an InfF share them.
''' </summary>
Public Structure InfF
    Public EleID As Integer
    Public NI, NJ As Integer
    Public INFi() As Fx
    Public INFj() As Fx
End Structure
''' <summary>
''' The six arrays come in Max and Min pairs for each force kind. Copies of the structure share
''' these arrays.
''' </summary>
Public Structure LiveEleForce
    Public EleID As Integer
    Public NI, NJ As Integer
    Public MaxNF() As Double
    Public MinNF() As Double
    Public MaxQF() As Double
    Public MinQF() As Double
    Public MaxMF() As Double
    Public MinMF() As Double
End Structure
#End Region
