Imports System.IO

Public Class CheckSerFile
    Public BeamSize As DataIO.BeamSize
    Public Msg As FormSet.ShowMsg
    Public json As String
    Public Sub New(ByVal BeamSize As DataIO.BeamSize, ByVal msg As FormSet.ShowMsg, ByVal json As String)
        Me.BeamSize = BeamSize
        Me.Msg = msg
        Me.json = json
    End Sub

    ''' <summary>
    ''' Sends the user's Temp folder, then the beam data folder, then the route data, posting each
    ''' zip to the same path layout with HttpTool.keyname in place of the user ID. Returns False
    ''' when the beam data folder is missing or when any step throws.
    ''' </summary>
    Public Function CheckFile() As Boolean
        Try

            Msg.AddMsg(DateTime.Now.ToString("T") + "煤码传送截面" + "...", True)

            Dim tempPath = BeamSize.UserID + "\Temp"
            ' With no Temp folder this step is skipped and the run continues.
            If Directory.Exists(tempPath) Then

                '传送模式文件
                Dim s As String
                Dim fName = Http.HttpTool.keyname + "\Temp\App.zip"
                Dim dName = tempPath + ".AppJs.zip"
                ' The zip is built beside the folder it packs (inside, it would pack itself) and deleted once posted.
                Http.DataDeCompress.PackageFolder(tempPath, dName, True)
                s = Http.HttpTool.PostFile(dName, fName)
                If s.StartsWith("OK=") Then
                End If
                ' The zip is removed whatever the server replied.
                File.Delete(dName)
            End If
            Msg.AddMsg(DateTime.Now.ToString("T") + "煤码传送配筋" + "...", True)
            Dim sPath = DataIO.BeamMain.GetDataPath(BeamSize.UserID, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay)

            If Directory.Exists(sPath) Then
                Dim fName = DataIO.BeamMain.GetDataPath(Http.HttpTool.keyname, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay) + "\App.zip"
                Dim dName = sPath + ".AppJs.zip"
                Http.DataDeCompress.PackageFolder(sPath, dName, True)
                Dim s = Http.HttpTool.PostFile(dName, fName)
                If s.StartsWith("OK=") Then
                End If
                File.Delete(dName)
                ' The beam's files that lie beside its folder (<ID>DataWeb.cx, <ID>DWG.SMBD, <ID>Data.BeamSite, ...) go up as they are.
                For Each f In Directory.GetFiles(Path.GetDirectoryName(Path.GetFullPath(sPath)), BeamSize.BeamID & "?*")
                    Http.HttpTool.PostFile(f, fName.Substring(0, fName.Length - 8) & Path.GetFileName(f).Substring(BeamSize.BeamID.Length))
                Next
            Else
                '数据文件不存在
                Msg.AddMsg(DateTime.Now.ToString("T") + " " + BeamSize.BeamID + " 数据不存在", True)
                ' Stops here, so the site and route steps run only when the beam data folder
                ' exists.
                Return False

            End If

            Msg.AddMsg(DateTime.Now.ToString("T") + "煤码传送站信息" + "...", True)

            Dim BeamSite As DataIO.BeamSite
            BeamSite = New DataIO.BeamSite(BeamSize)
            ' Input loads the site record for this beam, which supplies RouteID and ItemDir.
            BeamSite.Input()


            ' An empty or Nothing RouteID means no route is linked, and the method ends with True.
            If BeamSite.RouteID <> "" And BeamSite.RouteID IsNot Nothing Then
                Dim sRoute As String
                sRoute = DataIO.RouteMain.GetDataPath(BeamSize.UserID, BeamSite.ItemDir, BeamSite.RouteID, BeamSize.RailWay)

                ' With no local route folder the server is asked to send it instead, using an
                ' echopath made of keyname, Data and the server-side route path.
                If Directory.Exists(sRoute) = False Then

                    Msg.AddMsg(DateTime.Now.ToString("T") + "上传线路信息" + BeamSite.ItemDir + "...", True)

                    Dim sServerPath = DataIO.RouteMain.GetDataPath(Http.HttpTool.keyname, BeamSite.ItemDir, BeamSite.RouteID, BeamSize.RailWay)

                    Http.HttpTool.PostSend("/Send", "echopath=" + Http.HttpTool.keyname + "\Data\" + sServerPath)

                Else

                    Dim sServerPathJs = DataIO.RouteMain.GetDataPath(Http.HttpTool.keyname, BeamSite.ItemDir, BeamSite.RouteID, BeamSize.RailWay) + "\App.zip"
                    Dim fName = sRoute + ".AppJs.zip"
                    Http.DataDeCompress.PackageFolder(sRoute, fName, True)
                    Dim s = Http.HttpTool.PostFile(fName, sServerPathJs)
                    If s.StartsWith("OK=") Then
                    End If

                    File.Delete(fName)


                End If
            End If
            Return True

        Catch ex As System.Exception
            Return False
        End Try
    End Function

End Class
