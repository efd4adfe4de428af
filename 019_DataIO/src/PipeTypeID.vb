''' <summary>
''' Members are numbered 0 to 2, with the first being the default.
''' </summary>
Public Enum PipeTypeID
    无
    钢管
    PVC
End Enum
