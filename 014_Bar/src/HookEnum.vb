''' <summary>
''' 弯钩的类型
''' </summary>
''' <remarks></remarks>
Public Enum HookEnum
    不绘弯钩 = 0
    真实弯钩 = 1
    示意弯钩 = 2
    ' Named by the pile drawing (005).
    直线 = 3
End Enum
