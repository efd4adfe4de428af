''' <summary>
''' All nine fields are Double and start at zero, so an unset field cannot be told from a real
''' zero.
''' </summary>
Public Structure MidBeamData
    Public Yi As Double
    Public WidthX As Double
    Public Height As Double
    Public TopDz As Double
    Public TopDy As Double
    Public LowDz As Double
    Public LowDy As Double
    Public EndSideDz As Double
    Public EndSideDx As Double
End Structure
