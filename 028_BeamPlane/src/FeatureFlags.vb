Namespace FeatureRoot
    ''' <summary>
    ''' The part's hidden-string table, whose data is gone: a string comes back as a
    ''' placeholder made from its key, and a flag is True only for the keys in TrueKeys.
    ''' </summary>
    Friend NotInheritable Class FeatureFlags
        Friend Shared Function IdFindNum(ByVal k As Integer) As String
            Return "S" & k
        End Function
        ' The keys on whose True side the guarded code does its work; every other key answers False.
        Friend Shared ReadOnly TrueKeys As Integer() = {224, 228, 236, 240, 244, 252}
        Friend Shared Function GetFlag(ByVal k As Integer) As Boolean
            Return TrueKeys.Contains(k)
        End Function
    End Class
End Namespace
