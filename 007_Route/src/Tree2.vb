Imports FormSet

Partial Public Class Tree2
    Inherits Route.Tree1

    Friend Overrides Sub TreeView1_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' When DeBug is set, the handler returns before any check, so no warning is shown.
        If DeBug Then Exit Sub
        Dim txt = ""
        Dim sel = ""
        ' Both values stay "" when DataMain is Nothing, which leads to the first warning below.
        If Not DataMain Is Nothing Then
            txt = DataMain.FileDir
            sel = DataMain.FileID
        End If

        ' FileDir is checked before FileID, so only one warning shows even when both are empty.
        If txt = "" Then
            With New ShowMsg(RightPanel, False, 11)
                .AddMsg(New String(2) {Tag1, Tag14, Nothing})
                .RichTextBoxA.ForeColor = Color.Red
            End With
        ElseIf sel = "" Then
            With New ShowMsg(RightPanel, False, 11)
                .AddMsg(New String(2) {Tag15, Tag16, Nothing})
                .RichTextBoxA.ForeColor = Color.Red
            End With
        Else
            ' A click away from any node gives Nothing and ends the handler.
            Dim KNode As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
            If KNode Is Nothing Then Exit Sub
            ' The branch is picked from e.Node's caption, not from KNode's.
            Select Case e.Node.Text
            End Select
        End If
    End Sub
End Class
