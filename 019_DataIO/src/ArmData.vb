''' <summary>
''' Copies share the Xi, Xj and Order arrays; each array starts as Nothing.
''' </summary>
Public Structure ArmData
    Public PierCenterX As Double
    Public Num As Integer
    Public LeftSideFirst As Boolean
    Public Xi() As Double
    Public Xj() As Double
    Public Order() As Integer
End Structure
