Imports System.IO
Public Class WorkDirTool
    Public Shared Function GetWorkPath(ByVal UserID As String, ByVal ProName As String) As String
#If NOAUTH = 1 Then
#Else
        Dim UserPath As String
        Dim proFilePath As String
        UserPath = System.Environment.CurrentDirectory & "\DatCache\" & UserID
        proFilePath = UserPath & "\" & ProName & ".procache"
        Dim str As String = ""
        If File.Exists(proFilePath) = False Then
            Return ""
        End If
        FileOpen(21, proFilePath, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        Try
            Seek(21, 1)

            FileGetObject(21, str, -1)
        Finally
            FileClose(21)
        End Try
        Return str
#End If
    End Function

    Public Shared Function GetWorkPath(ByVal UserID As String) As String
        Dim proFileDir As String
        proFileDir = System.Environment.CurrentDirectory & "\DatCache\" & UserID '真正的工作目录
        If Not My.Computer.FileSystem.DirectoryExists(proFileDir) Then
            My.Computer.FileSystem.CreateDirectory(proFileDir)
        End If
        Return proFileDir
    End Function

    Public Shared Sub SetWorkPath(ByVal UserID As String, ByVal ProName As String, ByVal Path As String)
#If NOAUTH = 1 Then
#Else
        Dim UserPath As String
        Dim proFilePath As String
        If ProName Is Nothing = True Or ProName = "" Then
            Exit Sub
        End If
        UserPath = System.Environment.CurrentDirectory & "\DatCache\" & UserID
        proFilePath = UserPath & "\" & ProName & ".procache"
        If My.Computer.FileSystem.DirectoryExists(UserPath) = False Then
            My.Computer.FileSystem.CreateDirectory(UserPath)
        End If
        If File.Exists(proFilePath) = True Then
            File.Delete(proFilePath)
        End If
        FileOpen(11, proFilePath, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        FilePutObject(11, Path, -1)
        FileClose(11)
#End If
    End Sub
End Class
