''' <summary>
''' Hidden-string lookups of this part: LayoutStr is the string table and GetVersion its flags.
''' The table is gone: a string is a placeholder made from its key alone, and a flag answers the
''' side on which its call site does its work: True for the keys in TrueKeys, False for the others.
''' </summary>
Friend Module StringLookup
    Private ReadOnly TrueKeys As Integer() = {36, 44, 112, 116}

    Friend Function LayoutStr(ByVal Key As Integer) As String
        Return "S" & Key
    End Function

    Friend Function GetVersion(ByVal Key As Integer) As Boolean
        Return Array.IndexOf(TrueKeys, Key) >= 0
    End Function
End Module

