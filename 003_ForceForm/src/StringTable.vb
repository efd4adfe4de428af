Namespace Global.Resources2
    ''' <summary>
    ''' The part's hidden string and flag table, whose data is gone. A string is a placeholder made
    ''' from its key alone; every flag reads False.
    ''' </summary>
    Friend Class StringTable
        Friend Shared Function GetString(ByVal k As Integer) As String
            Return "S" & k
        End Function

        Friend Shared Function GetFlag(ByVal k As Integer) As Boolean
            Return False
        End Function
    End Class
End Namespace
