Namespace FeatureRoot
    ''' <summary>
    ''' The part's hidden-string table, whose data is gone (GUIDE 1): a string comes back as a
    ''' placeholder made from its key, and every flag is False.
    ''' </summary>
    Friend NotInheritable Class FeatureFlags
        Friend Shared Function l2A3pXistA(ByVal k As Integer) As String
            Return "S" & k
        End Function
        Friend Shared Function IdFindNum(ByVal k As Integer) As String
            Return "S" & k
        End Function
        Friend Shared Function nIG3FHHHtM(ByVal k As Integer) As Boolean
            Return False
        End Function
    End Class
End Namespace
