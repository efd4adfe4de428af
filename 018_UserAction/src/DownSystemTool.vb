Imports System.IO
Imports DataIO
Imports Http
''' <summary>
''' Fetches the System.Data file for a named user or for the key owner, unpacks it under UserID and
''' reports it. Unlike the pier tool, it overwrites without asking.
''' </summary>
Public Class DownSystemTool

    Public UserID, UserName, RailWay, FileName As String

    Public Sub New(UserPath As String, FileName As String, UserName As String)
        Me.UserID = UserPath
        Me.UserName = UserName
        Me.FileName = FileName
        Me.RailWay = RailWay
    End Sub

    Public Sub DownSystemDir()
        If IsWebGLTemple() Then
            ' The local target is fixed under UserID, for example C:\U gives C:\U\System.Data with
            ' archive C:\U\System.Data.bz2. The server name is UserName_System.Data.
            Dim DownToPath As String = UserID & "\System.Data"
            Dim DownToFileName As String = UserName & "_System.Data"
            Dim TempFile As String = DownToPath + ".bz2"
            HttpTool.downFile(DownToFileName, TempFile, True)
            Dim Cmd As String = "强制下载系统文件:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=any/non")

            DataDeCompress.UncompressFile(DownToPath, TempFile, True)
            File.Delete(TempFile)
            MsgBox("强制下载系统文件 成功!", MsgBoxStyle.OkOnly, "成功")

            ' A second report is sent only after the user dismisses the success box, and it adds
            ' HttpTool.keyname as the attribute field.
            Cmd = "系统命令下载文件:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 属性:" + HttpTool.keyname)
        End If
    End Sub

    Public Sub DownMeSystemDir()
        If IsWebGLTemple() Then
            Dim DownToPath As String = UserID & "\System.Data"
            ' The server name uses HttpTool.keyname rather than UserName, while UserName still
            ' appears in the report.
            Dim DownToFileName As String = HttpTool.keyname & "_System.Data"
            Dim TempFile As String = DownToPath + ".bz2"
            HttpTool.downFile(DownToFileName, TempFile, True)
            Dim Cmd As String = "强制下载我的系统文件:"
            HttpTool.PostSend(Cmd, "UserName:" + UserName + " FileName:" + DownToFileName.ToString() + " 下载参数：download=me/non")

            DataDeCompress.UncompressFile(DownToPath, TempFile, True)
            File.Delete(TempFile)
            MsgBox("强制下载我的系统文件 成功!", MsgBoxStyle.OkOnly, "成功")

        End If
    End Sub


End Class
