''' <summary>
''' Keeps a side anchorage block's input record together with flags and geometry set on it
''' later; the properties only store and return values, with no checks.
''' </summary>
Public Class SideAnchorBlock
    '侧边支座块
    Public Block As DataIO.SideAnchorBlock
    'Block 中包含侧边支座的所有数据
    'Block.id          编号
    'Block.Pt          坐标
    'Block.DirectionID 方向的梁编号
    'Block.Direction   方向
    'Block.Angle       角度

    Dim Xi As Double()
    Dim Yi As Double()

    Dim HXii As Double()
    Dim Fi As Double()

    Dim Zi As Double()

    ''' <summary>
    ''' Public polyline field that is set from outside the class; nothing here assigns it.
    ''' </summary>
    Public SideLine As Entity.Pline
    Private mStartSide As Boolean
    Private mCenterLine As Entity.Line
    Private mX0 As Double

    ''' <summary>
    ''' Takes only the block record; StartSide, CenterLine and X0 keep their defaults (False,
    ''' Nothing, 0) until they are set.
    ''' </summary>
    Public Sub New(ByVal Block As DataIO.SideAnchorBlock)
        Me.Block = Block
    End Sub

    Public Property StartSide As Boolean
        '是否为起始侧边支座
        Get
            Return mStartSide
        End Get
        Set(value As Boolean)
            mStartSide = value
        End Set
    End Property

    Public Property CenterLine As Entity.Line
        '轴向预应力索的直线部分
        Get
            Return mCenterLine
        End Get
        Set(value As Entity.Line)
            mCenterLine = value
        End Set
    End Property

    ''' <summary>
    ''' Stored coordinate with no range check.
    ''' </summary>
    Public Property X0 As Double
        Get
            Return mX0
        End Get
        Set(value As Double)
            mX0 = value
        End Set
    End Property

End Class
