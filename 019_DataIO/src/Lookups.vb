''' <summary>
''' String lookup of this part: the table is gone, so every key gives a
''' placeholder made from the key alone. GetSystemSetLayer and the Config names share its key space.
''' </summary>
Friend Module StringLookup
    Friend Function GetString(ByVal Key As Integer) As String
        Return "S" & Key
    End Function

    Friend Function GetSystemSetLayer(ByVal Key As Integer) As String
        Return GetString(Key)
    End Function

    Friend ReadOnly Property Config7032 As String
        Get
            Return GetString(7032)
        End Get
    End Property

    Friend ReadOnly Property Config7070 As String
        Get
            Return GetString(7070)
        End Get
    End Property
End Module

Namespace Global.CadDxf
    ''' <summary>
    ''' Layer-name lookup called as CadDxf.GVar from this part: index keys,
    ''' placeholder made from the key alone.
    ''' </summary>
    Friend Class GVar
        Friend Shared Function GetLayerName(ByVal Key As Integer) As String
            Return "L" & Key
        End Function
    End Class
End Namespace
