''' <summary>
''' Hidden-string table of this assembly (its data is gone): a string key gives a placeholder made
''' from the key alone. A flag answers the side on which its caller does its work: True for the keys
''' in TrueFlags, False for every other key. Varibles_Pub serves both kinds; its string keys are 17,
''' 18, 19, 37 and 44, the others are flags.
''' </summary>
Friend Module Lookups
    Friend ReadOnly TrueFlags As Integer() = {16, 32, 36, 40}
    Friend Function Varibles_Pub(ByVal Key As Integer) As Object
        Select Case Key
            Case 17, 18, 19, 37, 44
                Return "S" & Key
            Case Else
                Return Array.IndexOf(TrueFlags, Key) >= 0
        End Select
    End Function

    Friend Function Varibles_Ent(ByVal Key As Integer) As String
        Return "S" & Key
    End Function
End Module

''' <summary>Program switch: the material tables are withheld when it is on; shipped off.</summary>
Friend NotInheritable Class MaterialData
    Friend Const PrivateAccess As Boolean = False
End Class
