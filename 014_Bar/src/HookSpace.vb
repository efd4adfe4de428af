''' <summary>
''' 单根筋/边的分布中的钩子信息
''' </summary>
''' <remarks></remarks>
Public Structure HookSpace
    ''' <summary>
    ''' Coordinate of the first hook; Spacings lists only the hooks after it.
    ''' </summary>
    Public StartOffset As Double
    ''' <summary>
    ''' 中部等距分布的钩子的y坐标
    ''' </summary>
    ''' <remarks>不含StartOffset对应的点。下部Spacings为负数</remarks>
    Public Spacings() As Double
    ''' <summary>
    ''' Separate array, Nothing until assigned like Spacings.
    ''' </summary>
    Public HookL0() As Double

End Structure
