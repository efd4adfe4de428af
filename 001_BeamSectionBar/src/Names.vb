''' <summary>
''' Marks appended to a stirrup's detail index when its outer web is sloped.
''' </summary>
Friend Enum GridDetailIndex
    LeftTopSlope = 1
    RightTopSlope = 2
End Enum

''' <summary>
''' Layer names the bar drawing passes to Entity.List.Add. The class that held them is gone, so
''' each name is made from its own member name.
''' </summary>
Friend Class BarType
    Friend Const StirrupTie As String = "StirrupTie"
End Class
