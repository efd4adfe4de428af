''' <summary>
''' The part's hidden-string and flag lookups (hidden-lookups.md, rows 010). Nothing is decoded:
''' a string is a placeholder made from its key, a flag is False for every key.
''' </summary>
Friend Class Method
    Friend Shared Function Ispass(ByVal Key As Integer) As Boolean
        Return False
    End Function
End Class

Friend Class CRhTTfVKdQlXBE8fOD
    Friend Class A3aCM9QDteFBOBJMCe
        Friend Shared Function o6gnP5IFVs(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
    End Class
End Class

Namespace Global.FormSet
    Friend Class Language
        Friend Shared Function speTxt(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
    End Class
End Namespace
