''' <summary>
''' A new value has Prefix and Ki set to Nothing and all seven Double fields at zero.
''' </summary>
Public Structure CrossData
    Public Prefix As String
    Public Ki As String
    Public Xi As Double
    Public LeftAutitudeZi As Double
    Public RightAutitudeZi As Double
    Public LeftTopi As Double
    Public RightTopi As Double
    Public LeftBottomi As Double
    Public RightBottomi As Double


End Structure
