''' <summary>
''' The part's hidden-string table, whose data is gone: a string comes back as a
''' placeholder made from its key.
''' </summary>
Friend NotInheritable Class DSS
    Friend Shared Function Chr(ByVal k As Integer) As String
        Return "S" & k
    End Function
End Class
