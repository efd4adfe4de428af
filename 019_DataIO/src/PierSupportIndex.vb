''' <summary>
''' The two members are numbered 0 and 1, and the first is the default.
''' </summary>
Public Enum PierSupportIndex
    桥台
    桥墩
    ' Names the general drawings (027) read: Abutment is 桥台; the pier form stores none of the others.
    Abutment = 桥台
    无墩台 = 2
    [Nothing] = 无墩台
    悬壁台 = 3
    PierB = 4

End Enum
