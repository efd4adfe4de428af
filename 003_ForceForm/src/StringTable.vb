Namespace Global.Resources2
    ''' <summary>
    ''' The part's hidden string and flag table, whose data is gone. A string is a placeholder made
    ''' from its key alone. A flag answers the side on which its caller does its work: True for the
    ''' keys in TrueFlags, False for every other key.
    ''' </summary>
    Friend Class StringTable
        Friend Shared ReadOnly TrueFlags As Integer() = {176, 188}

        Friend Shared Function GetString(ByVal k As Integer) As String
            Return "S" & k
        End Function

        Friend Shared Function GetFlag(ByVal k As Integer) As Boolean
            Return Array.IndexOf(TrueFlags, k) >= 0
        End Function
    End Class
End Namespace
