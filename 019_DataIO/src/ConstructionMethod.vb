''' <summary>
''' Members are numbered 0 to 3, so inserting one shifts the values after it.
''' </summary>
Public Enum ConstructionMethod
    支架现浇
    悬臂现浇
    预制整体架设
    预制分段安装
End Enum
