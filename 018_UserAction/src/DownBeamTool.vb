''' <summary>
''' Holds what one beam download needs and offers four methods that differ only in the gate value,
''' the path builder and the server folder. Each method runs these steps in order: gate, paths,
''' overwrite prompt, download, server report, unpack, zip delete, then confirmation.
''' </summary>
Public Class DownBeamTool
    ''' <summary>
    ''' Used only for the local path; the constructor fills it from its UserPath argument.
    ''' </summary>
    Public UserID As String '????š¿?????
    ''' <summary>
    ''' Names the server folder in DownBeamDir and DownBeamFile, and is sent as KeyName in every
    ''' report.
    ''' </summary>
    Public UserName As String '?û???
    Public BeamDir As String '????????
    Public BeamID As String
    Public RailWay As String
    ''' <summary>
    ''' Stores each argument without checks, so empty values reach the path builders as they are.
    ''' </summary>
    Sub New(ByVal UserPath As String, ByVal UserName As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As String)
        '?§¹???
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
    End Sub
    Sub DownBeamDir()
        ' A False result ends the method before any path, prompt or network step.
        If Not CheckGlobleUserData.CheckFunValid(7) Then
            Exit Sub
        End If

        Dim userPathDir As String
        Dim publicPathDir As String
        ' Local and server paths come from one builder and differ only in the first argument, so
        ' the two folders mirror each other.
        userPathDir = Http.InitUserPath.GetFilePath(Me.UserID, Me.BeamDir, Me.RailWay)
        publicPathDir = Http.InitUserPath.GetFilePath(Me.UserName, Me.BeamDir, Me.RailWay)
        Dim strfilename As String
        ' The zip is written inside the local folder, e.g. a local path C:\d gives C:\d\model.zip.
        strfilename = userPathDir + "\model.zip"
        ' Only an existing local folder triggers the prompt; Cancel returns before anything is
        ' downloaded.
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        ' The report runs after the download and before unpacking, with the fixed data name
        ' my_clp.clp.
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)

        MsgBox("download success", MsgBoxStyle.OkOnly, "Sucess")

    End Sub

    Sub DownBeamFile()
        If Not CheckGlobleUserData.CheckFunValid(8) Then
            Exit Sub
        End If
        '???????????
        Dim userPathDir As String
        Dim publicPathDir As String

        ' GetDataPath adds BeamID, so one beam's data is fetched instead of the whole folder.
        userPathDir = Http.InitUserPath.GetDataPath(Me.UserID, Me.BeamDir, Me.BeamID, Me.RailWay)

        publicPathDir = Http.InitUserPath.GetDataPath(Me.UserName, Me.BeamDir, Me.BeamID, Me.RailWay)

        Dim strfilename As String
        strfilename = userPathDir + "\model.zip"
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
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
    End Sub


    Sub DownMeBeamDir()
        If Not CheckGlobleUserData.CheckFunValid(9) Then
            Exit Sub
        End If

        Dim userPathDir As String
        Dim publicPathDir As String
        userPathDir = Http.InitUserPath.GetFilePath(Me.UserID, Me.BeamDir, Me.RailWay)
        ' The server folder comes from Http.HttpTool.keyname plus \model instead of UserName, e.g.
        ' abc\model for keyname abc.
        publicPathDir = Http.InitUserPath.GetFilePath(Http.HttpTool.keyname & "\model", Me.BeamDir, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\model.zip"
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        ' KeyName is still UserName, not the keyname used for the server path.
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)

        MsgBox("download success", MsgBoxStyle.OkOnly, "Sucess")
    End Sub

    Sub DownMeBeamFile()
        If Not CheckGlobleUserData.CheckFunValid(10) Then
            Exit Sub
        End If
        '???????????
        Dim userPathDir As String
        Dim publicPathDir As String
        userPathDir = Http.InitUserPath.GetDataPath(Me.UserID, Me.BeamDir, Me.BeamID, Me.RailWay)
        ' Combines both variations: BeamID in the path and the keyname-based server folder.
        publicPathDir = Http.InitUserPath.GetDataPath(Http.HttpTool.keyname & "\model", Me.BeamDir, Me.BeamID, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\model.zip"
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        '??à¢?????
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)
        ' Reached only if no earlier call threw.
        MsgBox("download file success", MsgBoxStyle.OkOnly, "Sucess")
    End Sub
End Class
