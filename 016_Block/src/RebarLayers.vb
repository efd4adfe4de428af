''' <summary>
''' The layers that the bar guides are drawn on.
''' </summary>
Friend NotInheritable Class RebarLayers
    Friend Const PointsGuide As String = "PointsGuide"
    Friend Const Donuts As String = "Donuts"
End Class

Namespace Global.SystemData
    ''' <summary>
    ''' The program's zone switch, a shipped value: off.
    ''' </summary>
    Friend NotInheritable Class Zone
        Friend Shared ReadOnly NTD As Boolean = False
    End Class
End Namespace
