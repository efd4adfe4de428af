''' <summary>
''' Members are numbered 0 to 3, and the first is the default value.
''' </summary>
Public Enum BaseShapeID
    矩形
    平行四边形
    工形
    王形
End Enum
