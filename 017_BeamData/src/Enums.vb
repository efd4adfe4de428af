''' <summary>
''' Lengthwise drawing range; members take implicit Integer values 0 to 3 in declaration order, so
''' 全绘 is the default value and reordering members changes any stored or cast numbers.
''' </summary>
Public Enum DrawingVerticalRange
    ''' <summary>
    ''' 全绘
    ''' </summary>
    全绘
    ''' <summary>
    ''' 绘纵向一半
    ''' </summary>
    绘纵向一半
    ''' <summary>
    ''' 分跨绘
    ''' </summary>
    分跨绘
    ''' <summary>
    ''' 分段绘
    ''' </summary>
    分段绘
End Enum

''' <summary>
''' Cross-section part to draw, valued 0 to 2; it is a separate type from DrawingPlanePart despite
''' the shared names, so values need an explicit cast between them.
''' </summary>
Public Enum DrawingSecPart
    ''' <summary>
    ''' 全绘
    ''' </summary>
    全绘
    ''' <summary>
    ''' 绘左侧一半
    ''' </summary>
    绘左侧一半
    ''' <summary>
    ''' 绘右侧一半
    ''' </summary>
    绘右侧一半
End Enum
''' <summary>
''' Plan part to draw; adds 顶底板各绘一半 as value 3, which has no counterpart in DrawingSecPart.
''' </summary>
Public Enum DrawingPlanePart
    ''' <summary>
    ''' 全绘
    ''' </summary>
    全绘
    ''' <summary>
    ''' 绘左侧一半
    ''' </summary>
    绘左侧一半
    ''' <summary>
    ''' 绘右侧一半
    ''' </summary>
    绘右侧一半
    ''' <summary>
    ''' 顶底板绘一半
    ''' </summary>
    顶底板各绘一半
End Enum
