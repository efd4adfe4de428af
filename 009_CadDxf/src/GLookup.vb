''' <summary>
''' The g lookup of Blocks, keyed by a quoted number. Its data is gone: each entry reads as a
''' placeholder made from its key alone where a string is wanted, and as the part's flag of that
''' key where a flag is tested. Nothing is decoded.
''' </summary>
Friend Module GLookup

    Friend Function g(ByVal key As String) As HiddenEntry
        Return New HiddenEntry(key)
    End Function

End Module

Friend Class HiddenEntry
    Private ReadOnly _key As String

    Public Sub New(ByVal key As String)
        _key = key
    End Sub

    Public Shared Widening Operator CType(ByVal e As HiddenEntry) As String
        Return "S" & e._key
    End Operator

    Public Shared Operator IsTrue(ByVal e As HiddenEntry) As Boolean
        Return Resources.StringTable.GetFlag(CInt(e._key))
    End Operator

    Public Shared Operator IsFalse(ByVal e As HiddenEntry) As Boolean
        Return Not Resources.StringTable.GetFlag(CInt(e._key))
    End Operator
End Class
