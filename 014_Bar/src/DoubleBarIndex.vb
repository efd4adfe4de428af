''' <summary>
''' Double Bar的排列形式：水平并列，上下叠置
''' </summary>
''' <remarks></remarks>
Public Enum DoubleBarIndex
    无 = 0
    水平并列 = 1
    上下叠置 = 2
    TheSecond = 3
    ' The pile-cap drawing (021) names them so.
    [Single] = 无
    [Double] = 水平并列
    Lap = 上下叠置
End Enum
