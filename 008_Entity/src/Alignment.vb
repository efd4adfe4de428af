''' <summary>
''' Values are implicit, so Left is zero and Average four.
''' </summary>
Public Enum Alignment
    Left
    Middle
    Right
    TwoSide
    Average
End Enum
