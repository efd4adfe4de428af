Imports System.IO

' Moved here from 019_DataIO/src/Web.vb to break the DataIO/FormSet cycle: FormMethod reads
' GetExlFormPath. It keeps its name DataIO.Path for its callers.
Namespace Global.DataIO
Public Class Path
    ''' <summary>
    ''' Reads one string object from a fixed settings file. A missing file brings up a message
    ''' box, and an empty or unread value falls back to a built-in default folder.
    ''' </summary>
    Public Shared Function GetPicturePath(ByVal UserID As String) As String
        Dim PictureDirPathfile As String = "D:\NorviVel#eBase.Data.del", PictureDirPath As String = ""
        On Error Resume Next
        If File.Exists(PictureDirPathfile) Then
            FileOpen(2, PictureDirPathfile, OpenMode.Binary)
            Seek(2, 1)
            FileGetObject(2, PictureDirPath)
            FileClose(2)
        Else
            MsgBox("ݺͼƬ·ļ", , "Open")
        End If
        If PictureDirPath = "" Then Return "D:\eBasePictureĬݼ\"
        ' A trailing backslash is added so callers can append a file name directly.
        Return PictureDirPath & "\"
    End Function
    Public Shared Function GetExlFormPath(ByVal UserID As String) As String
        ' The spreadsheet template is looked for in the folder the application was started
        ' from.
        Return System.Windows.Forms.Application.StartupPath & "\eBase数据样本表.xls"
    End Function
End Class
End Namespace
