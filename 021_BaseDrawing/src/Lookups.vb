''' <summary>
''' Flag lookup of this part: the table is gone; a key
''' answers the side on which its call site does its work, True for the keys in TrueKeys and
''' False for the others.
''' </summary>
Friend Module FlagLookup
    Private ReadOnly TrueKeys As Integer() = {48, 52, 56, 60}

    Friend Function TestAreaByCode(ByVal Key As Integer) As Boolean
        Return Array.IndexOf(TrueKeys, Key) >= 0
    End Function
End Module
