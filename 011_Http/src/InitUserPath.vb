Imports System.IO
Public Class InitUserPath
#Region "公有字段"
    Public Shared UserPath As String = Application.StartupPath + "\" + HttpTool.keyname
    Public Shared gongluitempath As String
    Public Shared tieluitempath As String
    Public Shared Systempath As String
    Public Shared drawingpath As String
    Public Shared tieludirpath As String
    Public Shared gongludirpath As String
    Public Shared gongluPierdirpath As String
    Public Shared tieluPierdirpath As String
    Public Shared GongluModelPath As String
    Public Shared TieluModelPath As String

#End Region
   
    Public Shared Sub InitPath()
#If NOAUTH = 1 Then
#Else
        On Error Resume Next
        gongluitempath = UserPath + "\gonglutemp"
        tieluitempath = UserPath + "\tieluitemp"
        Systempath = UserPath + "\System"
        drawingpath = UserPath + "\drawingtemp"
        tieludirpath = UserPath + "\tieludir"
        gongludirpath = UserPath + "\gongludir"
        gongluPierdirpath = UserPath + "\gongluPierdir"
        tieluPierdirpath = UserPath + "\tieluPierdir"
        GongluModelPath = UserPath + "\GongluModel"
        TieluModelPath = UserPath + "\TieluModel"

        If Not Directory.Exists(UserPath) Then
            Directory.CreateDirectory(UserPath)
        End If
        Dim savefilepath As String = ""
        Dim filemd5 As String = ""
        Dim downfilename As String = ""
        Dim scForm As String = ""
        Dim postData As String = ""
        If Not Directory.Exists(Systempath) Then
            Directory.CreateDirectory(Systempath)
            Err.Clear()
            filemd5 = Systempath
            downfilename = HttpTool.datacenteruser & ".270"
            savefilepath = filemd5 & ".zip"
            HttpTool.downFile(downfilename, savefilepath, True)
            scForm = "ssh.ashx"
            postData = "sso=5&root=" & HttpTool.datacenteruser & "&file=" & downfilename & "&md5key="
            HttpTool.PostSend(scForm, postData)
            DataDeCompress.UncompressFile(filemd5, savefilepath, True)
            If Err.Number <> 0 Or Not System.IO.File.Exists(savefilepath) Then Directory.Delete(Systempath, True)
            System.IO.File.Delete(savefilepath)
            scForm = "suw.ashx"
            postData = "sso=0&root=" + HttpTool.datacenteruser + "&file=" + downfilename + "&md5key=" + HttpTool.keyname

            HttpTool.PostSend(scForm, postData)
        End If

        If Not Directory.Exists(drawingpath) Then
            Directory.CreateDirectory(drawingpath)
        End If
        If Not Directory.Exists(gongluitempath) Then
            Directory.CreateDirectory(gongluitempath)
        End If
        If Not Directory.Exists(tieluitempath) Then
            Directory.CreateDirectory(tieluitempath)
        End If
        If Not Directory.Exists(tieludirpath) Then
            Directory.CreateDirectory(tieludirpath)
        End If
        If Not Directory.Exists(gongludirpath) Then
            Directory.CreateDirectory(gongludirpath)
        End If
        If Not Directory.Exists(gongluPierdirpath) Then
            Directory.CreateDirectory(gongluPierdirpath)
        End If
        If Not Directory.Exists(tieluPierdirpath) Then
            Directory.CreateDirectory(tieluPierdirpath)
        End If
        If Not Directory.Exists(GongluModelPath) Then
            Directory.CreateDirectory(GongluModelPath)
            Err.Clear()
            filemd5 = GongluModelPath
            downfilename = HttpTool.datacenteruser & ".310"
            savefilepath = filemd5 & ".zip"
            HttpTool.downFile(downfilename, savefilepath, True)
            scForm = "ssh.ashx"
            postData = "sso=5&root=" & HttpTool.datacenteruser & "&file=" & downfilename & "&md5key="
            HttpTool.PostSend(scForm, postData)
            DataDeCompress.UncompressFile(filemd5, savefilepath, True)
            If Err.Number <> 0 Or Not System.IO.File.Exists(savefilepath) Then Directory.Delete(GongluModelPath, True)
            System.IO.File.Delete(savefilepath)
        End If
        If Not Directory.Exists(TieluModelPath) Then
            Directory.CreateDirectory(TieluModelPath)
            Err.Clear()
            filemd5 = TieluModelPath
            downfilename = HttpTool.datacenteruser & ".320"
            savefilepath = filemd5 & ".zip"
            HttpTool.downFile(downfilename, savefilepath, True)
            scForm = "ssh.ashx"
            postData = "sso=5&root=" & HttpTool.datacenteruser & "&file=" & downfilename & "&md5key="
            HttpTool.PostSend(scForm, postData)
            DataDeCompress.UncompressFile(filemd5, savefilepath, True)
            If Err.Number <> 0 Or Not System.IO.File.Exists(savefilepath) Then Directory.Delete(TieluModelPath, True)
            System.IO.File.Delete(savefilepath)
        End If
#End If
    End Sub

    Public Shared Function GetDirPath(ByVal UserID As String, ByVal RailWay As Boolean) As String
        Dim tPath As String = UserID & "\gonglu"
        If RailWay = True Then
            tPath = UserID & "\tielu"
        End If
        Return tPath
    End Function

    Public Shared Function GetFilePath(ByVal UserID As String, ByVal BeamDir As String, ByVal RailWay As Boolean) As String
        Return GetDirPath(UserID, RailWay) & "\" & BeamDir
    End Function

    Public Shared Function GetDataPath(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean) As String
        Return GetFilePath(UserID, BeamDir, RailWay) & "\" & BeamID
    End Function

    Public Shared Function getSystemPath(ByVal UserID As String) As String
        Return UserID & "\System"
    End Function

End Class
