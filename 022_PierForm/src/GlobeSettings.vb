''' <summary>
''' Program-wide switches read by the bearing-pad form. Calculate mode is a program switch, not a
''' keyed lookup, and ships off.
''' </summary>
Friend NotInheritable Class GlobeSettings
    Friend Shared CalculateMode As Boolean = False
End Class
