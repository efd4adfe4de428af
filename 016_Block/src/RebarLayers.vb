''' <summary>
''' The layers that the bar guides are drawn on.
''' </summary>
Friend NotInheritable Class RebarLayers
    Friend Const PointsGuide As String = "PointsGuide"
    Friend Const Donuts As String = "Donuts"
End Class
