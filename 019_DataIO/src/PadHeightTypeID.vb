''' <summary>
''' Members are numbered 0 to 2, and the first is the default value.
''' </summary>
Public Enum PadHeightTypeID
    自动计算
    垫石高度确定墩顶高程
    墩顶高差确定垫石高度
    ' The same three modes as the general drawings (027) name them.
    最大差值 = 自动计算
    分别调整 = 垫石高度确定墩顶高程
    按钢轨 = 墩顶高差确定垫石高度
End Enum
