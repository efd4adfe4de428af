Option Explicit On
Imports BaseDllFunction
Imports DrawBar
Imports Maths

Public Class SetBar
    ''' <summary>
    ''' DetailHook is neither read by Input nor stored by Write, so it keeps only the value set in
    ''' memory.
    ''' </summary>
    Public DetailHook As HookStyle           '图中钢筋是否画出弯钩
    Public BeamNetCover As Double '梁的保护层厚
    Public PierNetCover As Double 'pier的保护层厚
    Public BaseNetCover As Double 'base的保护层厚
    Public PileNetCover As Double '桩的保护层厚
    Public NetSpace As Double 'net层间距
    Public IndexStyle As BarIndexStyle       '钢筋标注形式(指引出引注或标注)
    Public XBarAlign As SpreadAlignment        '标注多排主筋所需文字的方式
    Public OverlapType As OverlapTypeID      '重叠的柱子类型
    Public AutoSpace As Boolean    '绘制箍筋时是否智能地选择间距
    Public GuideArrow As ArrowStyle        '指引线箭头样式
    Public TextLayer As String             '指引线图层
    Public MainReinLyr As String           '主筋图层
    Public BarGuide As BarGuideStyle             '钢筋指示线类型
    Public DrawingHook As HookStyle           '钢筋着色形式
    Public WebXBarStyle As WebXBarID      '腰筋的画法
    Public SampleMaxLength As Double    '比例样的最大长度 mm
    Public SampleMinLength As Double    '比例样的最小长度
    Public SampleHGap As Double        '样本图之间的水平距离 mm
    Public SampleVGap As Double        '样本图之间的垂直距离 mm
    ''' <summary>
    ''' SampleScale is also left out of the file; CorrectData sets it to 50 whenever it is still
    ''' zero.
    ''' </summary>
    Public SampleScale As Double       '样本图比例
    Public ZBarAtGrid As Boolean
    Public WebBarAtGrid As Boolean
    Public InWebXBarDivide As InWebBarDivideStyle
    Public TopLowInWebXbarDivide As InWebBarDivideStyle

    Public LeftArmCornerType As ArmBarCornerType
    Public RightArmCornerType As ArmBarCornerType

    Public ExtendLengthX As Double '腰筋伸到基础内的长度（乘以保护层厚）
    Public ExtendLengthDx As Double
    Public RectangleXBarID As Boolean
    Public DoubleHoopStyle As DoubleHoopStyleID
    Public VerticalDoubleHoopDwg As VerticalDoubleHoopDwgID
    Public DwgOverlap As Boolean
    Public DrawingStyle As DrawingStyleID


    ''' <summary>
    ''' Selects the per-user data path that FileName builds on, so each user ID reads and writes its
    ''' own settings file.
    ''' </summary>
    Private m_UserID As String
    Private m_TextHeight As Double

    ''' <summary>
    ''' The parameterless constructor leaves m_UserID as Nothing, and FileName then passes that to
    ''' Main.DataPath.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal UserID As String)
        m_UserID = UserID
    End Sub
    ''' <summary>
    ''' Joins the user's data path with the text from Varibles_Ent(4345325), so Input and Write on
    ''' the same object always use the same file.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return Main.DataPath(m_UserID) & Varibles_Ent(4345325)
        End Get
    End Property
    ''' <summary>
    ''' Zero stands for "not set", so the getter returns 2 in that case and setting 0 restores the
    ''' default; this value is not saved to the file.
    ''' </summary>
    Public Property TextHeight As Double
        Get
            If m_TextHeight = 0 Then Return 2

            Return m_TextHeight
        End Get
        Set(ByVal Value As Double)
            m_TextHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Fields are read in a fixed order that must match Write exactly, since the file holds no
    ''' field names. A field added to one list but not the other, or at a different position, makes
    ''' every later field read the wrong bytes. In developer mode nothing is read and the fields
    ''' keep their current values.
    ''' </summary>
    Public Sub Input()
        If Not Main.BeDeveloper Then
            ' With errors resumed, a missing, short or unreadable file raises nothing: each failed
            ' read leaves its field at its current value, and CorrectData then replaces the zero
            ' ones.
            On Error Resume Next
            FileOpen(1, FileName, OpenMode.Binary)
            ' Visual Basic file positions start at 1, so this sets the read position to the first
            ' byte.
            Seek(1, 1)

            FileGetObject(1, BeamNetCover)
            FileGetObject(1, NetSpace)
            FileGetObject(1, IndexStyle)
            FileGetObject(1, XBarAlign)
            FileGetObject(1, OverlapType)
            FileGetObject(1, AutoSpace)
            FileGetObject(1, GuideArrow)
            FileGetObject(1, BarGuide)
            FileGetObject(1, DrawingHook)
            FileGetObject(1, WebXBarStyle)
            FileGetObject(1, SampleMaxLength)
            FileGetObject(1, SampleMinLength)
            FileGetObject(1, SampleHGap)
            FileGetObject(1, SampleVGap)
            ' ExtendLengthDx is stored before ExtendLengthX, which is the reverse of the
            ' declaration order; Write uses the same order.
            FileGetObject(1, ExtendLengthDx)
            FileGetObject(1, ExtendLengthX)
            FileGetObject(1, ZBarAtGrid)
            FileGetObject(1, WebBarAtGrid)
            FileGetObject(1, InWebXBarDivide)
            FileGetObject(1, TopLowInWebXbarDivide)

            FileGetObject(1, LeftArmCornerType)
            FileGetObject(1, RightArmCornerType)

            FileGetObject(1, RectangleXBarID)
            FileGetObject(1, PierNetCover)
            FileGetObject(1, BaseNetCover)
            FileGetObject(1, PileNetCover)
            FileGetObject(1, DoubleHoopStyle)

            FileGetObject(1, VerticalDoubleHoopDwg)
            FileGetObject(1, DwgOverlap)
            FileGetObject(1, DrawingStyle)

            FileClose(1)
            ' CorrectData runs after the file is closed, so its defaults cover both stored zeros
            ' and reads that failed.
            CorrectData()
        End If
    End Sub

    ''' <summary>
    ''' Zero is treated as unset, so a saved BeamNetCover of 0 reads back as 0.03 and a true zero
    ''' can't be kept. Enums other than GuideArrow, the Booleans and ExtendLengthDx get no default.
    ''' </summary>
    Private Sub CorrectData()
        If Not Main.BeDeveloper Then
            If BeamNetCover = 0.0# Then BeamNetCover = 0.03
            If PierNetCover = 0.0# Then PierNetCover = 0.03
            If BaseNetCover = 0.0# Then BaseNetCover = 0.03
            If PileNetCover = 0.0# Then PileNetCover = 0.03
            If NetSpace = 0.0# Then NetSpace = 0.05
            ' A stored ArrowStyle.无箭头 is always replaced by ArrowStyle.斜线 here, so that style
            ' never survives Input.
            If GuideArrow = ArrowStyle.无箭头 Then GuideArrow = ArrowStyle.斜线

            If SampleMaxLength = 0.0# Then SampleMaxLength = 50
            If SampleMinLength = 0.0# Then SampleMinLength = 10
            If SampleHGap = 0.0# Then SampleHGap = 10
            If SampleVGap = 0.0# Then SampleVGap = 10
            If SampleScale = 0.0# Then SampleScale = 50
            If ExtendLengthX = 0.0# Then ExtendLengthX = 1
        End If
    End Sub

    ''' <summary>
    ''' In developer mode the method returns without touching the file. FileOpen comes before On
    ''' Error Resume Next, so a failure to open raises to the caller, while failed writes after it
    ''' are skipped.
    ''' </summary>
    Public Sub Write()
        If Main.BeDeveloper Then Return
        FileOpen(2, FileName, OpenMode.Binary)
        On Error Resume Next
        ' The order of these calls is the file layout that Input reads back.
        FilePutObject(2, BeamNetCover)
        FilePutObject(2, NetSpace)
        FilePutObject(2, IndexStyle)
        FilePutObject(2, XBarAlign)
        FilePutObject(2, OverlapType)
        FilePutObject(2, AutoSpace)
        FilePutObject(2, GuideArrow)
        FilePutObject(2, BarGuide)

        FilePutObject(2, DrawingHook)
        FilePutObject(2, WebXBarStyle)
        FilePutObject(2, SampleMaxLength)
        FilePutObject(2, SampleMinLength)
        FilePutObject(2, SampleHGap)
        FilePutObject(2, SampleVGap)
        FilePutObject(2, ExtendLengthDx)
        FilePutObject(2, ExtendLengthX)
        FilePutObject(2, ZBarAtGrid)
        FilePutObject(2, WebBarAtGrid)
        FilePutObject(2, InWebXBarDivide)

        FilePutObject(2, TopLowInWebXbarDivide)
        FilePutObject(2, LeftArmCornerType)
        FilePutObject(2, RightArmCornerType)

        FilePutObject(2, RectangleXBarID)
        FilePutObject(2, PierNetCover)
        FilePutObject(2, BaseNetCover)
        FilePutObject(2, PileNetCover)
        FilePutObject(2, DoubleHoopStyle)

        FilePutObject(2, VerticalDoubleHoopDwg)
        FilePutObject(2, DwgOverlap)
        FilePutObject(2, DrawingStyle)
        FileClose(2)

    End Sub

End Class

''' <summary>
''' Holds the bar schedule table settings and keeps them in one binary file per user, in the same
''' way as SetBar. Input and Write use one fixed field order, and a zero means the value is unset.
''' </summary>
Public Class SetBarTable
    Public IndexWidth As Double    '行号所占宽度
    Public SampleWidth As Double    '图形所占宽度
    Public DiamWidth As Double    '直径列宽度
    Public OneLengthWidth As Double     '单根长度列宽度()
    Public CountWidth As Double         '根数列宽度
    Public SumLengthWidth As Double     '总长度列宽度
    Public PerWeightWidth As Double       '单重列宽度
    Public SumWeightWidth As Double       '总重列宽度
    Public TotleAmountWidth As Double   '总量列列宽度()
    Public RemarksWidth As Double        '备注列宽度
    Public TableWidth As Double     '表格总宽度
    Public RowHeight As Double     '表格每行的高度
    Public SampleHeight As Double   'sample字的高度
    Public TableTextH As Double   '表内文字高度
    Public BarOrder As IndexOrder      '顺序钢筋画到表格里的顺序
    Public WeightForDiameter As Boolean    '单重列写毛重(或单位长度重)
    ''' <summary>
    ''' Declared without a type, so it holds an Object, which FileGetObject fills with whatever
    ''' value was stored there.
    ''' </summary>
    Public AddPercent     '配筋率计算表用的添加比率
    Public ConcreteAmount As ConcreteAmountID

    Private m_UserID As String
    Sub New(ByVal UserID As String)
        m_UserID = UserID
    End Sub
    Sub New()
    End Sub
    Public ReadOnly Property FileName As String
        Get
            ' Uses the same per-user data path as SetBar but a different suffix, from
            ' Varibles_Ent(4211324), so the two settings files stay separate.
            Return Main.DataPath(m_UserID) & Varibles_Ent(4211324)
        End Get
    End Property

    Public Sub Input()
        If Not Main.BeDeveloper Then
            ' As in SetBar.Input, failed opens or reads are skipped, and the affected fields keep
            ' their values until the defaults below.
            On Error Resume Next
            FileOpen(1, FileName, OpenMode.Binary)
            Seek(1, 1)

            FileGetObject(1, IndexWidth)
            FileGetObject(1, SampleWidth)
            FileGetObject(1, DiamWidth)
            FileGetObject(1, OneLengthWidth)
            FileGetObject(1, CountWidth)
            FileGetObject(1, SumLengthWidth)
            FileGetObject(1, PerWeightWidth)
            FileGetObject(1, SumWeightWidth)
            FileGetObject(1, TotleAmountWidth)
            FileGetObject(1, RemarksWidth)
            FileGetObject(1, TableWidth)
            FileGetObject(1, TableTextH)
            FileGetObject(1, RowHeight)
            FileGetObject(1, SampleHeight)
            FileGetObject(1, BarOrder)
            FileGetObject(1, WeightForDiameter)
            FileGetObject(1, AddPercent)
            FileGetObject(1, ConcreteAmount)
            FileClose(1)
            ' Only these column widths, RowHeight and TableTextH get defaults, so a saved
            ' RowHeight of 0 reads back as 7. SampleWidth, PerWeightWidth, TotleAmountWidth,
            ' RemarksWidth, TableWidth and SampleHeight stay zero when unset.
            If IndexWidth = 0.0# Then IndexWidth = 10
            If DiamWidth = 0.0# Then DiamWidth = 10
            If OneLengthWidth = 0.0# Then OneLengthWidth = 20
            If CountWidth = 0.0# Then CountWidth = 15
            If SumLengthWidth = 0.0# Then SumLengthWidth = 20
            If SumWeightWidth = 0.0# Then SumWeightWidth = 15
            If RowHeight = 0.0# Then RowHeight = 7
            If TableTextH = 0.0# Then TableTextH = 2.5
        End If
    End Sub


    Public Sub Write()
        If Not Main.BeDeveloper Then
            ' FileOpen precedes On Error Resume Next, so a failure to open reaches the caller,
            ' while failed writes are skipped. The write order must stay the same as the read
            ' order in Input.
            FileOpen(2, FileName, OpenMode.Binary)
            On Error Resume Next
            FilePutObject(2, IndexWidth)
            FilePutObject(2, SampleWidth)
            FilePutObject(2, DiamWidth)
            FilePutObject(2, OneLengthWidth)
            FilePutObject(2, CountWidth)
            FilePutObject(2, SumLengthWidth)
            FilePutObject(2, PerWeightWidth)
            FilePutObject(2, SumWeightWidth)
            FilePutObject(2, TotleAmountWidth)
            FilePutObject(2, RemarksWidth)
            FilePutObject(2, TableWidth)
            FilePutObject(2, TableTextH)
            FilePutObject(2, RowHeight)
            FilePutObject(2, SampleHeight)
            FilePutObject(2, BarOrder)
            FilePutObject(2, WeightForDiameter)
            FilePutObject(2, AddPercent)
            FilePutObject(2, ConcreteAmount)
            FileClose(2)
        End If
    End Sub

End Class
