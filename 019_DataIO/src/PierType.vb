''' <summary>
''' Members mirror PierShapeID, each holding the same integer as the member of the same name.
''' </summary>
Public Enum PierType
    矩形墩
    圆柱墩
    板式墩
    大头板
    通用型
End Enum
