''' <summary>
''' Follows the same steps as the beam downloads but for route data, building paths through
''' DataIO.RouteMain and naming the archive route.zip instead of model.zip.
''' </summary>
Public Class DownItemTool
    ''' <summary>
    ''' Used only for the local path; set from the constructor's UserPath argument.
    ''' </summary>
    Public UserID As String '????š¿?????
    ''' <summary>
    ''' Server folder name in DownItemDir and DownRouteFile, and the KeyName sent in every report.
    ''' </summary>
    Public UserName As String '?û???
    Public RailWay As String
    Public ItemDir As String '????????
    ''' <summary>
    ''' Only the file methods read this; DownItemDir and DownMeItemDir ignore it.
    ''' </summary>
    Public RouteFile As String
    ''' <summary>
    ''' Stores the arguments without checks; callers of the directory methods still pass a
    ''' RouteFile, which those methods never read.
    ''' </summary>
    Sub New(ByVal UserPath As String, ByVal UserName As String, ByVal ItemDir As String, ByVal RouteFile As String, ByVal RailWay As String)
        '?§¹???
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.ItemDir = ItemDir
        Me.RouteFile = RouteFile
        Me.RailWay = RailWay
    End Sub
    Sub DownItemDir()
        ' A False result ends the method before any file or network work.
        If Not CheckGlobleUserData.CheckFunValid(11) Then
            Exit Sub
        End If
        Dim userPathDir As String
        Dim publicPathDir As String
        ' GetRoutePath takes the item folder only, so the whole folder is fetched; local and
        ' server paths differ only in the first argument.
        userPathDir = DataIO.RouteMain.GetRoutePath(Me.UserID, Me.ItemDir, Me.RailWay)
        publicPathDir = DataIO.RouteMain.GetRoutePath(Me.UserName, Me.ItemDir, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\route.zip"
        ' Cancel leaves an existing local folder as it was; with no existing folder the download
        ' starts without asking.
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        '??à¢?????
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        ' The report runs between download and unpack, with the fixed data name my_clp.clp.
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)

        MsgBox("download success", MsgBoxStyle.OkOnly, "Sucess")

    End Sub

    Sub DownRouteFile()
        If Not CheckGlobleUserData.CheckFunValid(12) Then
            Exit Sub
        End If
        Dim userPathDir As String
        Dim publicPathDir As String
        ' GetDataPath adds RouteFile, narrowing the download to one route file's data.
        userPathDir = DataIO.RouteMain.GetDataPath(Me.UserID, Me.ItemDir, Me.RouteFile, Me.RailWay)

        publicPathDir = DataIO.RouteMain.GetDataPath(Me.UserName, Me.ItemDir, Me.RouteFile, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\route.zip"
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
        '???????
        MsgBox("download file success", MsgBoxStyle.OkOnly, "Sucess")

    End Sub

    Sub DownMeItemDir()
        If Not CheckGlobleUserData.CheckFunValid(13) Then
            Exit Sub
        End If
        Dim userPathDir As String
        Dim publicPathDir As String
        userPathDir = DataIO.RouteMain.GetRoutePath(Me.UserID, Me.ItemDir, Me.RailWay)
        ' The server folder switches to Http.HttpTool.keyname plus \route, e.g. abc\route for
        ' keyname abc, while the local side still uses UserID.
        publicPathDir = DataIO.RouteMain.GetRoutePath(Http.HttpTool.keyname & "\route", Me.ItemDir, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\route.zip"
        If System.IO.Directory.Exists(userPathDir) Then
            If MsgBox("it is exist,whether coverr", MsgBoxStyle.OkCancel, "Follow") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '??????
        Http.HttpTool.downFile(publicPathDir, strfilename, True)
        '??à¢?????
        Dim serverUrl As String = "http://203.0.113.10/MELLAREN/ashx/Floder/downDir.ashx"
        ' KeyName here is still UserName, not the keyname used for the server path.
        Http.HttpTool.PostSend(serverUrl, "KeyName=" + Me.UserName + "&DirPath=" + publicPathDir + "&DataPath=my_clp.clp")
        '??à¢?????
        Http.DataDeCompress.UncompressFile(userPathDir, strfilename, True)
        '???????
        System.IO.File.Delete(strfilename)

        MsgBox("download success", MsgBoxStyle.OkOnly, "Sucess")

    End Sub

    Sub DownMeRouteFile()
        If Not CheckGlobleUserData.CheckFunValid(14) Then
            Exit Sub
        End If
        Dim userPathDir As String
        Dim publicPathDir As String
        userPathDir = DataIO.RouteMain.GetDataPath(Me.UserID, Me.ItemDir, Me.RouteFile, Me.RailWay)

        ' Same keyname-based server folder as DownMeItemDir, narrowed by RouteFile.
        publicPathDir = DataIO.RouteMain.GetDataPath(Http.HttpTool.keyname & "\route", Me.ItemDir, Me.RouteFile, Me.RailWay)
        Dim strfilename As String
        strfilename = userPathDir + "\route.zip"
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
        '???????
        MsgBox("download file success", MsgBoxStyle.OkOnly, "Sucess")
    End Sub
End Class
