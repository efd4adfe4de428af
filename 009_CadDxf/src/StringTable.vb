Namespace Global.Resources

    ''' <summary>
    ''' The part's hidden-string table, whose data is gone. Every accessor shares one string key
    ''' space and one flag key space: a string comes back as a placeholder made from its key alone,
    ''' and a flag is False for every key. Nothing is decoded.
    ''' </summary>
    Friend Class StringTable

        Public Shared Function GetString(ByVal key As Integer) As String
            Return "S" & key
        End Function

        Public Shared Function GgkeComUK(ByVal key As Integer) As String
            Return GetString(key)
        End Function

        Public Shared Function GetFlag(ByVal key As Integer) As Boolean
            Return False
        End Function

        Public Shared Function aatBQZicd(ByVal key As Integer) As Boolean
            Return GetFlag(key)
        End Function

        Public Shared Function IsReady(ByVal key As Integer) As Boolean
            Return GetFlag(key)
        End Function

    End Class

End Namespace
