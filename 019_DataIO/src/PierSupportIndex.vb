''' <summary>
''' The two members are numbered 0 and 1, and the first is the default.
''' </summary>
Public Enum PierSupportIndex
    桥台
    桥墩

End Enum
