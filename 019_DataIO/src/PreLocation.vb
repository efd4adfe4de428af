''' <summary>
''' Members are numbered 0 to 2 in declaration order.
''' </summary>
Public Enum PreLocation
    顶板纵向束
    腹板纵向束
    底板纵向束
End Enum
