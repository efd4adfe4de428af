''' <summary>
''' Plain holder of stirrup data with public fields and no logic.
''' </summary>
Public Class SecHoop
    Public xID As Integer
    Public Diameter As Integer
    Public Xidi As Double
    Public Xidj As Double
    Public Xi As Double
    Public Xj As Double
    Public Z_Count As Integer
    Public X_Space As Double
    Public Mat As SystemData.Reinforce
    Public Enabled As Boolean
End Class
