Namespace Global.FormSet
    ''' <summary>
    ''' Shared sink for the messages the bar table readers raise when a table lacks a required
    ''' group (no top bar, no stirrup). The messages are kept in order as they come.
    ''' </summary>
    Friend Class ErrorMsg
        Friend Shared ReadOnly Msg As New ErrorMsg
        Friend ReadOnly Lines As New List(Of String)

        Friend Sub AddMsg(ByVal Text As String)
            Lines.Add(Text)
        End Sub
    End Class
End Namespace
