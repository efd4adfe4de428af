''' <summary>
''' The part's hidden-string table, whose data is gone: a string comes back as a placeholder made
''' from its key alone, the same for the same key. Nothing is decoded.
''' </summary>
Friend Class SysCAD
    Friend Shared Function IniText(ByVal k As Integer) As String
        Return "S" & k
    End Function
End Class
