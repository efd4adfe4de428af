'排筋使用此数据
Public Class xBarData
    ''' <summary>
    ''' These are public fields with no checks or defaults beyond the language's, so whoever fills a
    ''' bar row must set every value it needs.
    ''' </summary>
    Public Diameter As Integer
    Public xID As Integer
    Public Xidi As Double
    Public Xidj As Double
    Public Xi As Double
    Public Xj As Double
    Public Count As Integer
    Public DY As Double
    Public BarIndex As String
    Public Site As xBarSite
    Public Mat As SystemData.Reinforce
    Public Enabled As Boolean
End Class
