Imports System.IO
Imports DataIO
Imports Http
''' <summary>
''' Each public method downloads one compressed item from the server, unpacks it under the local
''' path built from UserID, and reports the download. All of them read the fields set once by the
''' constructor.
''' </summary>
Public Class DownPierTool

    ''' <summary>
    ''' UserID holds the local root passed in as UserPath and names the local target. UserName names
    ''' the server copy in the any-user methods and is always sent in the report.
    ''' </summary>
    Public UserID, UserName, RailWay, PierDir, PierFile As String

    Public Sub New(UserPath As String, UserName As String, PierDir As String, PierFile As String, RailWay As String)
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.PierDir = PierDir
        Me.PierFile = PierFile
        Me.RailWay = RailWay
    End Sub

    Public Sub DownPierDir()
        If IsWebGLTemple() Then
            ' The same helper is called twice with only the first argument changed: UserID gives
            ' where to unpack locally, and UserName gives the name requested from the server.
            Dim DownToPath As String = PierMain.GetFilePath(UserID, PierDir, RailWay)
            Dim DownToFileName As String = PierMain.GetFilePath(UserName, PierDir, RailWay)
            ' The archive lands beside the target, for example target C:\U\P gives C:\U\P.bz2. It
            ' is deleted only after unpacking returns, so an exception from unpacking leaves it on
            ' disk.
            Dim TempFile As String = DownToPath + ".bz2"

            If Directory.Exists(DownToPath) Then
                ' MsgBox style 1 is OK/Cancel, and Cancel returns before any download, so nothing
                ' local changes. The prompt appears only when a directory already exists at the
                ' target path.
                If MsgBox("确定强制刷新吗？", 1) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' Steps run in a fixed order: download to the archive, report to the server, unpack
            ' over the target, then delete the archive.
            HttpTool.downFile(DownToFileName, TempFile, True)
            Dim Cmd As String = "强制下载桩基Dir:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=any/PierDir")

            DataDeCompress.UncompressFile(DownToPath, TempFile, True)
            File.Delete(TempFile)
            MsgBox("强制下载桩基Dir  成功!", MsgBoxStyle.OkOnly, "成功!")
        End If
    End Sub

    Public Sub DownPierFile()
        If IsWebGLTemple() Then
            ' The flow matches DownPierDir, but the path helper also takes PierFile, so a single
            ' child file of the pier folder is fetched.
            Dim DownToPath As String = PierMain.GetDataPath(UserID, PierDir, PierFile, RailWay)
            Dim DownToFileName As String = PierMain.GetDataPath(UserName, PierDir, PierFile, RailWay)
            Dim TempFile As String = DownToPath + ".bz2"

            If Directory.Exists(DownToPath) Then
                If MsgBox("确定强制刷新吗？", 1) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            HttpTool.downFile(DownToFileName, TempFile, True)
            Dim Cmd As String = "强制下载桩基子文件:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=any/PierDir/ChildFile")

            DataDeCompress.UncompressFile(DownToPath, TempFile, True)
            File.Delete(TempFile)
            MsgBox("强制下载桩基Dir的子文件  成功!", MsgBoxStyle.OkOnly, "成功!")
        End If
    End Sub

    Public Sub DownMePierDir()
        If Not IsWebGLTemple() Then Exit Sub
        Dim DownToPath As String = PierMain.GetFilePath(UserID, PierDir, RailWay)
        ' The server name is built from HttpTool.keyname plus "_Defult" instead of another user's
        ' name, while the local target is still under UserID.
        Dim DownToFileName As String = PierMain.GetFilePath(HttpTool.keyname + "_Defult", PierDir, RailWay)
        Dim TempFile As String = DownToPath + ".bz2"

        If Directory.Exists(DownToPath) Then
            If MsgBox("确定强制刷新吗？", 1) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        HttpTool.downFile(DownToFileName, TempFile, True)
        Dim Cmd As String = "强制下载我的桩基Dir:"
        HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=me/PierDir")

        DataDeCompress.UncompressFile(DownToPath, TempFile, True)
        File.Delete(TempFile)
        MsgBox("强制下载我的桩基Dir  成功!", MsgBoxStyle.OkOnly, "成功!")
    End Sub

    Public Sub DownMePierFile()
        If IsWebGLTemple() Then
            Dim DownToPath As String = PierMain.GetDataPath(UserID, PierDir, PierFile, RailWay)
            Dim DownToFileName As String = PierMain.GetDataPath(HttpTool.keyname + "_Defult", PierDir, PierFile, RailWay)
            Dim TempFile As String = DownToPath + ".bz2"

            If Directory.Exists(DownToPath) Then
                If MsgBox("确定强制刷新吗？", 1) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            HttpTool.downFile(DownToFileName, TempFile, True)
            Dim Cmd As String = "强制下载我系统的桩基子文件:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=me/PierDir/ChildFile")

            DataDeCompress.UncompressFile(DownToPath, TempFile, True)
            File.Delete(TempFile)
            MsgBox("我系统的强制下载桩基Dir的子文件  成功!", MsgBoxStyle.OkOnly, "成功!")
        End If
    End Sub

End Class
