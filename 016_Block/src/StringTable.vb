''' <summary>
''' The part's hidden string and flag table, whose data is gone. A string is a placeholder made
''' from its key alone; every flag reads False, the side on which each of its call sites works.
''' </summary>
Friend Class StringTable
    Friend Shared Function GetString(ByVal k As Integer) As String
        Return "S" & k
    End Function

    Friend Shared Function GetFlag(ByVal k As Integer) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' The program switches (shipped off) and the named entries of the same table.
''' </summary>
Friend Module ProgramSwitches
    Friend ReadOnly g As New SwitchTable
End Module

Friend Class AutDBPrj
    Friend Enum Switch
        DEV
    End Enum
End Class

Friend Class SwitchTable
    Friend Function IsOn(ByVal s As AutDBPrj.Switch) As Boolean
        Return False
    End Function

    Friend Function GetObject(ByVal Key As String) As NamedEntry
        Return New NamedEntry(Key)
    End Function
End Class

Friend Class NamedEntry
    Private ReadOnly Key As String
    Sub New(ByVal Key As String)
        Me.Key = Key
    End Sub

    Friend ReadOnly Property GetText As String
        Get
            Return "S" & Key
        End Get
    End Property
End Class
