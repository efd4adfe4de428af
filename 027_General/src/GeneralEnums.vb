''' <summary>
''' 墩台类型: set from the beams on each side of a pier (SpanData.GetData, PierAltitude).
''' </summary>
Public Enum PierTypeID
    连续梁中墩
    边跨连接墩
    刚构墩
    起点桥墩
    终点桥墩
    起点桥台
    终点桥台
End Enum
''' <summary>
''' 坐标风格, in the order of the 绘桥型图 combo box items.
''' </summary>
Public Enum DimStyleH
    标注型
    文字型
End Enum
''' <summary>
''' 采用的平面, in the order of the 绘桥型图 combo box items.
''' </summary>
Public Enum PlaneDrawing
    上平面
    下平面
    上下平面
End Enum
''' <summary>
''' Language of the program: the span tables are read and written only for the Chinese version,
''' and the program ships in Chinese.
''' </summary>
Public Enum _LanguageID
    China
    English
End Enum
Public Module GeneralConstants
    Public LanguageID As _LanguageID = _LanguageID.China
End Module
