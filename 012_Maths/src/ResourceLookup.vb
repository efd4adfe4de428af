''' <summary>
''' Hidden-string table of this assembly (its data is gone): a string key gives a placeholder
''' made from the key alone. A flag answers the side on which its caller does its work: True for
''' the keys in TrueFlags, False for every other key.
''' </summary>
Friend Class ResourceLookup
    Friend Shared ReadOnly TrueFlags As Integer() = {4}
    Friend Shared Function GetString(ByVal Key As Integer) As String
        Return "S" & Key
    End Function

    Friend Shared Function GetFlag(ByVal Key As Integer) As Boolean
        Return System.Array.IndexOf(TrueFlags, Key) >= 0
    End Function
End Class
