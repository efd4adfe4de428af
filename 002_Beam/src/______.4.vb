Imports FormSet
Imports DataIO
Imports BeamData

Partial Public Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the current beam's preset shapes with the template data on this form: every preset
    ''' file listed for the beam is deleted first, then the form data is saved against
    ''' CurrentPlaneSide.Datas.
    ''' </summary>
    Private CurrentBeamSize As BeamSize
    Private frmMsg As FormSet.ShowMsg
    Friend ModeName As String
    Friend CurrentPlaneSide As PlaneSide

    Private Sub ReplacePreShape(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Authority.NotActive(104) Then Exit Sub
        frmMsg.Clear() : frmMsg.AddMsg("数据保存中……", False)
        Dim bmMain As New BeamMain(ModeName, CurrentBeamSize.BeamDir, CurrentBeamSize.BeamID, CurrentBeamSize.RailWay)
        Dim lstNames() As String = bmMain.GetPreShapeFiles
        ' GetPreShapeFiles can return Nothing, and then the delete loop is skipped.
        If Not IsNothing(lstNames) Then
            For I As Int32 = 0 To UBound(lstNames)
                bmMain.DeletePreShape(lstNames(I), False)
            Next
        End If
        ' The form data is gathered only after all old presets are deleted.
        Dim BmModel As PreModelA = GetPreDataA.GetFormData(Me)
        BmModel.SavePreShape(CurrentPlaneSide.Datas)
        frmMsg.AddMsg("数据保存完毕。", False)
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Dispose closes the form and frees its resources.
        Me.Dispose()
    End Sub

End Class
