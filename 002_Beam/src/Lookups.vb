''' <summary>
''' Hidden-string lookups of this part. The table is gone: a string is a placeholder made from its
''' key alone. A flag answers the side on which its caller does its work: True for the keys in
''' TrueFlags, False for every other key.
''' </summary>
Friend Class ResourceLookup
    Friend Shared ReadOnly TrueFlags As Integer() = {56, 68, 72, 128, 132, 136, 148}
    Friend NotInheritable Class Table
        Friend Shared Function GetString(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function IsSet(ByVal Key As Integer) As Boolean
            Return Array.IndexOf(TrueFlags, Key) >= 0
        End Function
    End Class
    Friend NotInheritable Class ApplyData
        Friend Shared Function GetMsg(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
    End Class
    Friend NotInheritable Class Lookup
        Friend Shared Function GetText(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function CheckRegister(ByVal Key As Integer) As Boolean
            Return Table.IsSet(Key)
        End Function
    End Class
    Friend NotInheritable Class Store
        Friend Shared Function Check(ByVal Key As Integer) As Boolean
            Return Table.IsSet(Key)
        End Function
    End Class
End Class

Friend Class Authority
    Friend Shared Function NotActive(ByVal Key As Integer) As Boolean
        Return ResourceLookup.Table.IsSet(Key)
    End Function
End Class
