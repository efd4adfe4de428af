Namespace UVY8Zcj963fVkoRCSR
    ''' <summary>
    ''' Hidden-string table of this assembly (its data is gone): a string key gives a placeholder
    ''' made from the key alone, and every flag key gives False.
    ''' </summary>
    Friend Class ResourceLookup
        Friend Shared Function hFHuMw5VU(ByVal Key As Integer) As String
            Return "S" & Key
        End Function

        Friend Shared Function Sik8Hnbqr(ByVal Key As Integer) As Boolean
            Return False
        End Function
    End Class
End Namespace
