''' <summary>
''' Hidden flag lookup of this part (GUIDE 1, hidden-lookups.md row 021): the table is gone, so
''' every key reads False.
''' </summary>
Friend Module FlagLookup
    Friend Function TestAreaByCode(ByVal Key As Integer) As Boolean
        Return False
    End Function
End Module
