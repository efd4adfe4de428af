''' <summary>
''' Members are numbered 0 to 2 in declaration order.
''' </summary>
Public Enum PreLocation
    顶板纵向束
    腹板纵向束
    底板纵向束
    ' Names the tendon templates of 002_Beam use for the same three locations.
    Top = 顶板纵向束
    TopPlane = 顶板纵向束
    Web = 腹板纵向束
    SidePlane = 腹板纵向束
    左 = 腹板纵向束
    预设 = 腹板纵向束
    Low = 底板纵向束
    直接输入 = 底板纵向束
End Enum
