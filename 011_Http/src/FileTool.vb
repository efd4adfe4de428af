Public Class FileTool

    ''' <summary>
    ''' 创建文件
    ''' </summary>
    Public Shared Function WriteClientFile(ByVal FilePath As String, ByVal FileSize As Integer) As String
        Dim WriteIndex As Integer = 0
        Try
            ' Strips the file name to leave its folder, e.g. "C:\t\a.bin" gives "C:\t\", so that
            ' the folder can be created first.
            Dim path As String = FilePath.Replace(CStr(getNameByPath(FilePath)), "")
            If Not IO.Directory.Exists(path) Then IO.Directory.CreateDirectory(path)
            ' Deleting first makes the file start empty, because binary mode writes over an
            ' existing file in place and keeps its old trailing bytes.
            If IO.File.Exists(FilePath) Then IO.File.Delete(FilePath)
            ' File number 11 is fixed, so no other FileOpen may hold it while this runs; 102
            ' DateTime records are written per unit of FileSize.
            FileOpen(11, FilePath, OpenMode.Binary)
            Try
                For WriteIndex = 1 To (102 * FileSize)
                    FilePutObject(11, DateTime.Now)
                Next
            Finally
                FileClose(11)
            End Try
        Catch ex As Exception
            ' Failures are shown in a message box, and the function still returns an empty string.
            MsgBox(ex.ToString())
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' 删除文件
    ''' </summary>
    Public Shared Function DeleteClientFile(ByVal FilePath As String) As String

        If IO.File.Exists(FilePath) Then
            IO.File.Delete(FilePath)
        End If

        Return ""
    End Function

    ''' <summary>
    ''' get filename
    ''' </summary>
    Public Shared Function getNameByPath(ByVal filePath As String) As Object
        ' With "C:\t\a.bin" this gives "a.bin"; a path without a backslash is returned whole.
        Dim fileame As String = filePath
        If Not filePath.LastIndexOf("\") < 0 Then
            fileame = filePath.Substring(filePath.LastIndexOf("\") + 1)
        End If
        Return fileame
    End Function

End Class
