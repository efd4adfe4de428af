''' <summary>
''' Members mirror PierShapeID, each holding the same integer as the member of the same name.
''' </summary>
Public Enum PierType
    矩形墩
    圆柱墩
    板式墩
    大头板
    通用型
    ' Template kinds the pier-body template form (022 墩身模板) is opened for.
    台身
    墩身
    盖梁
    承台
End Enum
