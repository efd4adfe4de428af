''' <summary>
''' Hidden-string lookups of this part (GUIDE 1, hidden-lookups.md row 022). The table is gone: a
''' string is a placeholder made from its key alone and every flag reads False.
''' </summary>
Friend Class AppResources
    Friend NotInheritable Class FeatureGate
        Friend Shared Function hZV3os9FEH(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function Language(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function EncryString(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
        Friend Shared Function EncryInt(ByVal Key As Integer) As Boolean
            Return False
        End Function
        Friend Shared Function ChooseForms(ByVal Key As Integer) As Boolean
            Return False
        End Function
    End Class
End Class

Friend Class NoName
    Friend Shared Function Layer(ByVal Key As Integer) As String
        Return "S" & Key
    End Function
End Class
