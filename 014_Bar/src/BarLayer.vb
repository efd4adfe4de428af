''' <summary>
''' 1根筋和2根筋叠放的情况下，第2根筋的重叠位置
''' </summary>
''' <remarks></remarks>
Public Enum BarLayer
    水平并列 = 0
    水平居中 = 1
    之上 = 2
    之下 = 3
    独立无父系 = 4
End Enum
