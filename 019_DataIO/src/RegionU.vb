Public Structure RegionU
    Public Zn As Double

    Public MidWidthN As Double


    Public LeftWallWidthN0 As Double
    Public LeftWallWidthN1 As Double
    Public RightWallWidthN0 As Double
    Public RightWallWidthN1 As Double

    Public Zi As Double

    Public MidWidthI As Double


    Public LeftWallWidthI0 As Double
    Public LeftWallWidthI1 As Double
    Public RightWallWidthI0 As Double
    Public RightWallWidthI1 As Double

    Public Zj As Double

    Public MidWidthJ As Double


    Public LeftWallWidthJ0 As Double
    Public LeftWallWidthJ1 As Double
    Public RightWallWidthJ0 As Double
    Public RightWallWidthJ1 As Double

End Structure
