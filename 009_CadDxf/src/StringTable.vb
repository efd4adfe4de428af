Namespace Global.Resources

    ''' <summary>
    ''' The part's hidden-string table, whose data is gone. Every accessor shares one string key
    ''' space and one flag key space: a string comes back as a placeholder made from its key alone,
    ''' and a flag answers the side on which its call site does its work: True for the keys in
    ''' TrueKeys, False for every other key. Nothing is decoded.
    ''' </summary>
    Friend Class StringTable

        Private Shared ReadOnly TrueKeys As Integer() = {12, 20, 24, 28, 36, 40, 48, 52, 60, 112, 124, 128}

        ''' <summary>
        ''' A placeholder names no encoding the run-time knows; where one is asked for by name
        ''' (AddDxf.WriteFile), it stands for the machine's default encoding.
        ''' </summary>
        Shared Sub New()
            System.Text.Encoding.RegisterProvider(New PlaceholderEncoding)
        End Sub

        Private Class PlaceholderEncoding
            Inherits System.Text.EncodingProvider

            Public Overrides Function GetEncoding(ByVal name As String) As System.Text.Encoding
                If name Like "S#*" Then Return System.Text.Encoding.Default
                Return Nothing
            End Function

            Public Overrides Function GetEncoding(ByVal codepage As Integer) As System.Text.Encoding
                Return Nothing
            End Function
        End Class

        Public Shared Function GetString(ByVal key As Integer) As String
            Return "S" & key
        End Function

        Public Shared Function GetFlag(ByVal key As Integer) As Boolean
            Return Array.IndexOf(TrueKeys, key) >= 0
        End Function

        Public Shared Function IsReady(ByVal key As Integer) As Boolean
            Return GetFlag(key)
        End Function

    End Class

End Namespace
