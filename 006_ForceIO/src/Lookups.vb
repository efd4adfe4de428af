''' <summary>
''' The part's hidden-string lookups (hidden-lookups.md, rows 006). Nothing is decoded: each
''' returns a placeholder made from its key.
''' </summary>
Friend Module NoideBLookup
    Friend Function NoideB(ByVal Key As String) As String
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
