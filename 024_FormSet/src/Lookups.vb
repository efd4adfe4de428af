''' <summary>
''' Hidden-string lookup of this part: the table is gone, so a string key gives a
''' placeholder made from the key alone. A flag answers the side on which its caller does its work:
''' True for the keys in TrueFlags, False for every other key.
''' </summary>
Friend Class InstanceReference
    Friend Shared ReadOnly TrueFlags As Integer() = {272}
    Friend Shared ReadOnly Instance As New InstanceReference

    Friend Function GetString(ByVal Key As Integer) As String
        Return "S" & Key
    End Function

    Friend Function Check(ByVal Key As Integer) As Boolean
        Return Array.IndexOf(TrueFlags, Key) >= 0
    End Function
End Class

''' <summary>
''' Loaded the string table of InstanceReference before first use; with the table gone there is
''' nothing to load.
''' </summary>
Friend Class RuntimeInitializer
    Friend Shared ReadOnly Instance As New RuntimeInitializer

    Friend Sub Initialize()
    End Sub
End Class
