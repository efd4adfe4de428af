''' <summary>
''' Hidden-string lookups of this part (GUIDE 1, hidden-lookups.md rows 005): LayoutStr, HstApp, c1
''' and QVwt3hMXN4 are one table under four names, and HstApp.Contains and GetVersion are its flags.
''' The table is gone: a string is a placeholder made from its key alone and every flag reads False.
''' </summary>
Friend Module StringLookup
    Friend ReadOnly HstApp As New HstTable

    Friend Function LayoutStr(ByVal Key As Integer) As String
        Return "S" & Key
    End Function

    Friend Function c1(ByVal Key As Integer) As String
        Return LayoutStr(Key)
    End Function

    Friend Function QVwt3hMXN4(ByVal Key As Integer) As String
        Return LayoutStr(Key)
    End Function

    Friend Function GetVersion(ByVal Key As Integer) As Boolean
        Return False
    End Function
End Module

Friend NotInheritable Class HstTable
    Default Friend ReadOnly Property Item(ByVal Key As Integer) As String
        Get
            Return LayoutStr(Key)
        End Get
    End Property

    Friend Function Contains(ByVal Key As Integer) As Boolean
        Return False
    End Function
End Class
