''' <summary>
''' Members are numbered 0 to 2, and a new variable holds the first.
''' </summary>
Public Enum BeamStartEndID
    正交
    直线斜交
    梁端折线
    ' Names the beam-siting form (002 箱梁定位) uses for the same three modes.
    Center = 正交
    SameK = 直线斜交
    DeferentK = 梁端折线

End Enum
