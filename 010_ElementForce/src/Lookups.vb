''' <summary>
''' The part's hidden-string and flag lookups. Nothing is decoded:
''' a string is a placeholder made from its key. A flag answers the side on which its caller does its
''' work: True for the keys in TrueFlags, False for every other key.
''' </summary>
Friend Class Method
    Friend Shared ReadOnly TrueFlags As Integer() = {1500, 1504, 1516, 1520, 1528, 1532, 1536}
    Friend Shared Function Ispass(ByVal Key As Integer) As Boolean
        Return Array.IndexOf(TrueFlags, Key) >= 0
    End Function
End Class

Namespace Global.FormSet
    Friend Class Language
        Friend Shared Function speTxt(ByVal Key As Integer) As String
            Return "S" & Key
        End Function
    End Class
End Namespace
