''' <summary>
''' Hidden-string lookups of this part. The table is gone: a
''' string is a placeholder made from its key alone, and a flag answers the side on which its call
''' site does its work: True for the keys in TrueKeys, False for the others.
''' </summary>
Friend Class AppResources
    Friend NotInheritable Class FeatureGate
        Private Shared ReadOnly TrueKeys As Integer() = {104, 108, 112, 204, 208, 212}
        Friend Shared Function Language(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function EncryString(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function EncryInt(ByVal Key As Integer) As Boolean
            Return Array.IndexOf(TrueKeys, Key) >= 0
        End Function
        Friend Shared Function ChooseForms(ByVal Key As Integer) As Boolean
            Return EncryInt(Key)
        End Function
    End Class
End Class

Friend Class NoName
    Friend Shared Function Layer(ByVal Key As Integer) As String
        Return "S" & Key
    End Function
End Class
