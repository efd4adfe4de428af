Namespace Global.FeatureFlags
    ''' <summary>
    ''' The part's hidden-string table, whose data is gone. Every accessor shares one string key
    ''' space and one flag key space: a string comes back as a placeholder made from its key alone,
    ''' and a flag is False for every key, the side on which each caller does its work. Nothing is
    ''' decoded.
    ''' </summary>
    Friend Class FeatureFlags
        Friend Shared Function GetString(ByVal k As Integer) As String
            Return "S" & k
        End Function

        Friend Shared Function GetText(ByVal k As Integer) As String
            Return GetString(k)
        End Function

        Friend Shared Function Enable(ByVal k As Integer) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace Global.Entity
    ''' <summary>
    ''' The same flag table under the name the bar index code uses.
    ''' </summary>
    Friend Class Model
        Friend Shared Function HasCopy(ByVal k As Integer) As Boolean
            Return Global.FeatureFlags.FeatureFlags.Enable(k)
        End Function
    End Class
End Namespace

''' <summary>
''' The same string table under the bare names the material and spacing code use.
''' </summary>
Friend Module StringLookup
    Friend Function MaterialIndex_(ByVal k As Integer) As String
        Return Global.FeatureFlags.FeatureFlags.GetString(k)
    End Function

    Friend Function GetUnicode(ByVal k As Integer) As String
        Return Global.FeatureFlags.FeatureFlags.GetString(k)
    End Function
End Module
