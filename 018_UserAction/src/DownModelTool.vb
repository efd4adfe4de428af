Public Class DownModelTool
    Public UserID As String '????š¿?????
    Public UserName As String '?û???
    ''' <summary>
    ''' Boolean here, unlike the string RailWay of the beam and item tools, and passed straight to
    ''' GetModelPath.
    ''' </summary>
    Public RailWay As Boolean
    Public FileName As String
    Sub New(ByVal UserPath As String, ByVal RailWay As Boolean, ByVal UserName As String)
        '?§¹???
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.RailWay = RailWay
    End Sub

    Sub DownModel()
        If Not CheckGlobleUserData.CheckFunValid(15) Then
            Exit Sub
        End If
        ' From here any runtime error stops the remaining steps and is reported to the user instead
        ' of the success message.
        On Error GoTo DownFailed
        ' This method has no existence check or prompt, so the download begins as soon as the gate
        ' passes.
        Dim userPathDir As String = DataIO.BeamMain.GetModelPath(Me.UserID, Me.RailWay)
        Dim publicPathDir As String = DataIO.BeamMain.GetModelPath(Me.UserName, Me.RailWay)

        Dim strfilename As String = userPathDir & "\model.zip"
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        '??à¢?????
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)
        MsgBox("download file success", MsgBoxStyle.OkOnly, "Sucess")
        Exit Sub
DownFailed:
        MsgBox("download file failed: " & Err.Description, MsgBoxStyle.OkOnly, "Error")

    End Sub

End Class
