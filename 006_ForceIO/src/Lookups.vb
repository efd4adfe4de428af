''' <summary>
''' The part's hidden-string lookups: GetString takes text keys, Resources2.ResourceLookup.GetString
''' number keys. Nothing is decoded: each returns a placeholder made from its key.
''' </summary>
Friend Module StringLookup
    Friend Function GetString(ByVal Key As String) As String
        Return "S" & Key
    End Function
End Module

Namespace Global.Resources2
    Friend Class ResourceLookup
        Friend Shared Function GetString(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
    End Class
End Namespace
