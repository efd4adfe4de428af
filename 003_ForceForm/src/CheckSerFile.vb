Imports FormSet

''' <summary>
''' Holds the beam to check and the message panel that receives progress lines. CheckFile does all
''' the work, and one instance can run it repeatedly.
''' </summary>
Public Class CheckSerFile
    Public BeamSize As DataIO.BeamSize
    Public Msg As FormSet.ShowMsg
    Public json As String
    Public Sub New(ByVal BeamSize As DataIO.BeamSize, ByVal msg As ShowMsg, ByVal json As String)
        Me.BeamSize = BeamSize
        Me.Msg = msg
        Me.json = json
    End Sub
    ''' <summary>
    ''' Runs three steps in a fixed order: upload the beam folder, then upload or request the route,
    ''' then, when JISuan is True, upload the force input folder. It returns False when the
    ''' beam folder is missing, when JISuan is True and the force input folder is missing, or
    ''' when any step throws.
    ''' </summary>
    Public Function CheckFile(ByVal JISuan As Boolean) As Boolean
        Try
            Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " 开始检查构件情况！", True)
            ' The local path is built from the user's ID. The server key in the next branch is
            ' built by the same method with HttpTool.keyname in its place, so both keys share the
            ' same BeamDir, BeamID and RailWay segments.
            Dim Path As String = DataIO.BeamMain.GetDataPath(BeamSize.UserID, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay)
            If System.IO.Directory.Exists(Path) Then
                Dim CmpKey As String = DataIO.BeamMain.GetDataPath(Http.HttpTool.keyname, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay) + ".zip"
                Dim ZipFileName As String = Path + ".zip"
                ' The zip is written beside the folder as Path plus .zip and is deleted after
                ' posting, so no archive stays on disk once the post returns.
                Http.DataDeCompress.PackageFolder(Path, ZipFileName, True)
                Dim reply As String = Http.HttpTool.PostFile(ZipFileName, CmpKey)
                If reply.StartsWith("Server File Exist") Then
                End If
                IO.File.Delete(ZipFileName)
            Else
                If JISuan Then
                    Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " 该梁空间不存在！梁名为：" & BeamSize.BeamID & ",系统无法进行计算！", True)
                Else
                    Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " 该梁空间不存在！梁名为：" & BeamSize.BeamID & ",请重新进行选择！", True)
                End If
                Return False
            End If

            Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " 开始检查接口文件！", True)
            ' Input fills RouteID and ItemDir from the beam's site data. An empty or missing
            ' RouteID skips the whole route step.
            Dim ABC = New DataIO.BeamSite(BeamSize)
            ABC.Input()
            If ABC.RouteID <> "" And ABC.RouteID IsNot Nothing Then
                Dim RoutePath = DataIO.RouteMain.GetDataPath(BeamSize.UserID, ABC.ItemDir, ABC.RouteID, BeamSize.RailWay)
                ' With no local route folder there is nothing to zip, so the key gets no .zip
                ' suffix and the server is asked to supply the route instead.
                If Not System.IO.Directory.Exists(RoutePath) Then
                    Dim CmpKey As String = DataIO.RouteMain.GetDataPath(Http.HttpTool.keyname, ABC.ItemDir, ABC.RouteID, BeamSize.RailWay)
                    Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " 正在从服务器下载路线" & ABC.ItemDir & "请注意查看后台服务器！", True)
                    Http.HttpTool.PostSend("http://203.0.113.10/Force/Tool/RouteToDomain" _
                                     , "PUBLIC_KEY_PLACEHOLDER" & Http.HttpTool.keyname & "空格分割" & CmpKey)
                Else
                    Dim CmpKey As String = DataIO.RouteMain.GetDataPath(Http.HttpTool.keyname, ABC.ItemDir, ABC.RouteID, BeamSize.RailWay) + ".zip"
                    Dim ZipFileName As String = RoutePath + ".zip"
                    Http.DataDeCompress.PackageFolder(RoutePath, ZipFileName, True)
                    Dim reply As String = Http.HttpTool.PostFile(ZipFileName, CmpKey)
                    If reply.StartsWith("Server File Exist") Then
                    End If
                    IO.File.Delete(ZipFileName)
                End If
            End If

            If JISuan Then
                Dim a As Object = New Random
                Dim Path1 As String = DataIO.BeamMain.GetForceInputPath(BeamSize.UserID, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay)
                If IO.Directory.Exists(Path1) Then
                    Dim CmpKey As String = DataIO.BeamMain.GetForceInputPath(Http.HttpTool.keyname, BeamSize.BeamDir, BeamSize.BeamID, BeamSize.RailWay) + ".zip"
                    Dim ZipFileName As String = Path1 + ".zip"
                    Http.DataDeCompress.PackageFolder(Path1, ZipFileName, True)
                    Dim reply As String = Http.HttpTool.PostFile(ZipFileName, CmpKey)
                    ' Unlike the two earlier uploads, this delete first checks that the zip
                    ' exists.
                    If IO.File.Exists(ZipFileName) Then
                        IO.File.Delete(ZipFileName)
                    End If
                Else
                    Msg.AddMsg(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " 机车数据文件夹不存在！", True)
                    Return False
                End If

            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
