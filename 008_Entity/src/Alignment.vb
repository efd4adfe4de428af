''' <summary>
''' Values are implicit, so Left is zero and Average four.
''' </summary>
Public Enum Alignment
    Left
    Middle
    Right
    TwoSide
    Average
    ' Names used by the section-bar drawing (001).
    LeftAlign = Left
    CenterAlign = Middle
    RightAlign = Right
    AutoAlign = 5
    Higher
    FromLeftToRight
    FromRightToLeft
    SpreadAndStrandSpace
End Enum
