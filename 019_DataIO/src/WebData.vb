''' <summary>
''' The three array fields start as Nothing, and copies of a value share them.
''' </summary>
Public Structure WebData
    Public Axis As String
    Public xSTR As String
    Public X0 As Double
    Public SideWebH As Double
    ''' <summary>
    ''' MidWebH, MidWebZi and MidWebAlignMode are text, unlike SideWebH.
    ''' </summary>
    Public MidWebH As String
    Public MidWebZi As String
    Public MidWebAlignMode As String
    Public WebCenterD() As Double
    Public WebLineTransition() As Short
    Public WebNo() As Short
    Public Angle As Double
End Structure
