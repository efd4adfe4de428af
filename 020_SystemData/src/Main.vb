Public Class Main
    Public DataID As String
    Public Arr0 As List(Of String)
    Public ArrA(), ArrB() As List(Of String)

    Public UserID As String
    ''' <summary>
    ''' The constructor only stores UserID; the shared members below take the user ID as a parameter
    ''' instead of reading this field.
    ''' </summary>
    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub

    Public Const CadVersion As String = "AutoCAD.Application.17"

    ''' <summary>Program switch for the developers' own runs; shipped off.</summary>
    Public Const BeDeveloper As Boolean = False

    ''' <summary>
    ''' The user's system-data folder (the System folder that InitUserPath fills), with a trailing
    ''' separator, as Params\..., Data\... are appended to it directly.
    ''' </summary>
    Friend Const IO_PATH_SAVE_VPRE As String = "\System\"
    Friend Const COMMON_FOLDER_NAME As String = "\"
    Friend Const CAD_FOLDER_NAME As String = "\CAD\"

    ''' <summary>
    ''' File name endings. PRE is the ending vPreStress writes, so GetVpreFiles lists the records
    ''' that vPreStress.AutoData creates.
    ''' </summary>
    Friend NotInheritable Class Extension
        Friend Const PRE As String = ".DAT"
        Friend Const DXF As String = ".dxf"
        Friend Const DWG As String = ".dwg"
    End Class

    ''' <summary>
    ''' The path is plain string concatenation of UserID and IO_PATH_SAVE_VPRE, so any separator
    ''' must already be in those values.
    ''' </summary>
    Shared Function DataPath(ByVal UserID As String) As String
        Return (UserID & IO_PATH_SAVE_VPRE)
    End Function

    ''' <summary>
    ''' This lists the files under DataPath whose names match "*" plus Extension.PRE.
    ''' </summary>
    Shared Function GetVpreFiles(ByVal UserID As String) As String()
        Return Maths.Files.GetFiles(DataPath(UserID), "*" & Extension.PRE)
    End Function

    Shared Sub DeleteVpreFile(ByVal UserID As String, ByVal FileID As String)
        Dim FilePath As String
        Dim str As String = "删除办公信息文件 " & FileID
        ' DefaultButton2 makes No the default button, and only a No answer cancels the deletion.
        If MsgBox(str, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "删除文件") = vbNo Then Exit Sub
        ' A missing file is skipped without any message.
        FilePath = DataPath(UserID) & COMMON_FOLDER_NAME & FileID & Extension.PRE
        If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)
    End Sub
    Shared Function GetBorderFiles(ByVal UserID As String) As String()
        Return Maths.Files.GetFiles(DataPath(UserID), "*" & Extension.DXF)
    End Function

    Shared Sub DeleteBorderFile(ByVal UserID As String, ByVal FileID As String)
        Dim FilePath As String
        Dim str As String = "删除图纸 " & FileID
        If MsgBox(str, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "删除文件") = vbNo Then Exit Sub
        ' A border drawing is deleted in two forms, the DXF file in COMMON_FOLDER_NAME and the DWG
        ' file in CAD_FOLDER_NAME. Each existence check is separate, so either file may be absent.
        FilePath = DataPath(UserID) & COMMON_FOLDER_NAME & FileID & Extension.DXF
        If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)
        FilePath = DataPath(UserID) & CAD_FOLDER_NAME & FileID & Extension.DWG
        If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)
    End Sub
End Class
