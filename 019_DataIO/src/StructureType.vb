''' <summary>
''' Members are numbered 0 to 4 in declaration order.
''' </summary>
Public Enum StructureType
    钢筋砼结构
    全预应力结构
    A类部分预应力
    B类部分预应力
    钢砼组合结构
End Enum
