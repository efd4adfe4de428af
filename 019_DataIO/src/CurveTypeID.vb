''' <summary>
''' Curve is 0, Line is 1 and Arc is 2, so Curve is the default.
''' </summary>
Public Enum CurveTypeID
    Curve
    Line
    Arc
    三次曲线 = Curve
End Enum
