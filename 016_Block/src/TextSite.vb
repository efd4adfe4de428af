''' <summary>
''' Values are implicit from 0, so the Top sites are 0 to 6 and the Bottom sites 7 to 13.
''' </summary>
Public Enum TextSite
    TopLeft
    TopMiddle
    TopRight
    TopHalfLeft
    TopHalfRight
    TopLeftOut
    TopRightOut
    BottomLeft
    BottomMiddle
    BottomRight
    BottomHalfLeft
    BottomHalfRight
    BottomLeftOut
    BottomRightOut
    ' Sites named by the section-bar and pile drawings (001, 005).
    Top
    Bottom
    Left
    Right
    Up
    Down
    MidSite
    Center
    LeftSide
    RightSide
    LeftSite
    RightSite
    TopSpace
    TopSpaceRight
End Enum


''' <summary>
''' Middle is 0, so it is the default for an unset ArrowDir.
''' </summary>
Public Enum ArrowDir
    Middle
    Left
    Right
    ' The plan of the general drawings (027) names the left arrow so.
    LeftUp = Left
    ' The pile and pile-cap drawings (005, 021) name the sides so: above a horizontal cut, right
    ' of a vertical one.
    UpperLeft = Left
    UP = Left
    LORIGHT = Right
End Enum

Public Enum ArrowStyle
    无箭头
    斜线
    实心箭头
    空心箭头
    Arrow
End Enum

Public Enum TitleTextType
    全西文
    混合
    全中文
    NoGraph
    GiaiPhong
    ' Title kinds named by the pile drawing (005).
    DrawingTitle
    SectionTitle
    Up
End Enum
