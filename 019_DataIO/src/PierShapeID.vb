''' <summary>
''' Members are numbered 0 to 4, and the first is the default value.
''' </summary>
Public Enum PierShapeID
    矩形墩
    圆柱墩
    板式墩
    大头板
    通用型
End Enum
