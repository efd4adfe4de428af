Namespace ResourceStrings
    ''' <summary>
    ''' Hidden-string table of this part: its data is gone, so a string key gives a
    ''' placeholder made from the key alone, and a flag key answers the side on which its call site
    ''' does its work: True for the keys in TrueKeys, False for the others.
    ''' </summary>
    Friend Class ResourceLookup
        Private Shared ReadOnly TrueKeys As Integer() = {128, 448, 452, 456}

        Friend Shared Function GetString(ByVal Key As Integer) As String
            Return "S" & Key
        End Function

        Friend Shared Function GetFlag(ByVal Key As Integer) As Boolean
            Return Array.IndexOf(TrueKeys, Key) >= 0
        End Function
    End Class
End Namespace

Namespace InteropHelpers
    ''' <summary>
    ''' Type-handle lookup by a metadata token of the original build: it decodes nothing and
    ''' gives the same placeholder type for every key.
    ''' </summary>
    Friend Class TypeHandles
        Friend Shared Function GetTypeHandle(ByVal Key As Integer) As RuntimeTypeHandle
            Return GetType(Object).TypeHandle
        End Function
    End Class
End Namespace
