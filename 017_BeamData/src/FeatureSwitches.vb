Namespace Global.Guards
    ''' <summary>
    ''' The part's hidden string table, whose data is gone. Every accessor reads one key space and
    ''' returns a placeholder made from the key alone, the same for the same key.
    ''' </summary>
    Friend Class FeatureSwitches
        Friend Shared Function GetStr(ByVal k As Integer) As String
            Return "S" & k
        End Function

        Friend Shared Function ControlLine(ByVal k As Integer) As String
            Return GetStr(k)
        End Function
    End Class
End Namespace

''' <summary>
''' The same string table under the name the volume report uses.
''' </summary>
Friend Module HelpTextLookup
    Friend Function helpText(ByVal k As Integer) As String
        Return Guards.FeatureSwitches.GetStr(k)
    End Function
End Module
