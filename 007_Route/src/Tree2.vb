Imports FormSet

Partial Public Class Tree2
    Inherits Route.Tree1
    ' Debug switch and warning texts of the lost part of this class: the switch takes its shipped
    ' value (off); the texts are gone, so they are placeholders made from their names.
    Private Const DeBug As Boolean = False
    Private Const Tag1 As String = "Tag1"
    Private Const Tag14 As String = "Tag14"
    Private Const Tag15 As String = "Tag15"
    Private Const Tag16 As String = "Tag16"

    Sub New(MyTree As TreeView, BtnPanel As SetButtonPanel, MsgPanel As Panel, ByRef RightPanel As Panel)
        MyBase.New(MyTree, BtnPanel, MsgPanel, RightPanel)
    End Sub

    Friend Overrides Sub ClickNode(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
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
            With New FormSet.ShowMsg(RightPanel, False, 11)
                .AddMsg(New String(2) {Tag1, Tag14, Nothing})
                .RichTextBoxA.ForeColor = Color.Red
            End With
        ElseIf sel = "" Then
            With New FormSet.ShowMsg(RightPanel, False, 11)
                .AddMsg(New String(2) {Tag15, Tag16, Nothing})
                .RichTextBoxA.ForeColor = Color.Red
            End With
        Else
            ' A click away from any node gives Nothing and ends the handler.
            Dim KNode As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
            If KNode Is Nothing Then Exit Sub
            ' The branch is picked from e.Node's caption, not from KNode's.
            Select Case e.Node.Text
                Case "导入线路"
                    Dim F As New 导入线路(DataMain, 1, New FormSet.ShowMsg(MsgPanel, False, 11)) : F.Show()
                Case "绘桥型图"
                    Dim F As New 绘桥型图(DataMain, RightPanel) : F.Show()
                Case "绘支座平面"
                    Dim F As New 绘支座平面(DataMain, RightPanel) : F.Show()
                Case "绘桩位平面"
                    Dim F As New 绘桩位平面(DataMain, RightPanel) : F.Show()
                Case "绘墩台构造图"
                    Dim F As New 绘墩台构造图(DataMain, RightPanel) : F.Show()
            End Select
        End If
    End Sub
End Class
