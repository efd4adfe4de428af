Public Structure SecCorner
    Public Yn As Double
    Public DXn As Double
    Public DZn As Double
    Public SlopeN As Double

    Public Yi As Double
    Public DXi As Double
    Public DZi As Double
    Public SlopeI As Double


    Public Yj As Double
    Public DXj As Double
    Public DZj As Double
    Public SlopeJ As Double

End Structure
