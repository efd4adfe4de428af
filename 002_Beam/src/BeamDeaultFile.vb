Imports System.IO
Imports Http

Public Class BeamDeaultFile
    Public UserID As String
    Public BeamType As String
    Public BeamID As String
    Public cFile As String
    Public RailWay As String
    Public Sub New(ByVal UserID As String, ByVal BeamType As String, ByVal BeamID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.BeamType = BeamType
        Me.BeamID = BeamID
        Me.RailWay = RailWay
        ' Relative path, so the file sits in the current working directory.
        cFile = "." & HttpTool.keyname & ".File"
    End Sub
    Public Sub New(ByVal UserID As String)
        cFile = "." & HttpTool.keyname & ".File"
    End Sub

    Public Sub Write()
        ' Under a debugger nothing is saved; On Error Resume Next then skips any failing step, so
        ' errors never reach the caller.
        If System.Diagnostics.Debugger.IsAttached Then Exit Sub
        On Error Resume Next
        ' A Binary open does not shorten an existing file, so deleting first stops old bytes
        ' trailing after a shorter record.
        If File.Exists(cFile) = True Then
            File.Delete(cFile)
        End If
        FileOpen(11, cFile, OpenMode.Binary)
        ' Input reads these back in this same order, so both lists must change together.
        FilePutObject(11, BeamType)
        FilePutObject(11, BeamID)
        FilePutObject(11, RailWay)
        FileClose(11)
    End Sub
    Public Sub Input()
        If System.Diagnostics.Debugger.IsAttached Then Exit Sub
        On Error Resume Next
        If File.Exists(cFile) = True Then
            FileOpen(21, cFile, OpenMode.Binary)
            Seek(21, 1)
            FileGetObject(21, BeamType)
            FileGetObject(21, BeamID)
            FileGetObject(21, RailWay)
            FileClose(21)
        End If
    End Sub
End Class
