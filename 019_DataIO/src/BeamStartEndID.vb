''' <summary>
''' Members are numbered 0 to 2, and a new variable holds the first.
''' </summary>
Public Enum BeamStartEndID
    正交
    直线斜交
    梁端折线

End Enum
