Imports Http

''' <summary>
''' Saves PierType, PierID and RailWay to a binary file named from HttpTool.keyname, relative to the
''' current directory; UserID is held in memory and never written.
''' </summary>
Public Class PierDeaultFile
    Public UserID As String
    Public PierType As String
    Public PierID As String
    Public cFile As String
    Public RailWay As String
    Public Sub New(ByVal UserID As String, ByVal PierType As String, ByVal PierID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.PierType = PierType
        Me.PierID = PierID
        ' The Boolean is stored as its CStr text, so it is written and read back as a string.
        Me.RailWay = CStr(RailWay)
        cFile = "Pier" + HttpTool.keyname + ".dat"
    End Sub
    Public Sub New(ByVal UserID As String)
        ' This constructor sets only the user ID and the file name, so the other fields stay
        ' Nothing until Input fills them.
        Me.UserID = UserID
        cFile = "Pier" + HttpTool.keyname + ".dat"
    End Sub
    Public Sub Write()
        On Error Resume Next
        ' Deleting first leaves only the three new values in the file, with no bytes left over
        ' from an earlier, longer write.
        If System.IO.File.Exists(cFile) Then System.IO.File.Delete(cFile)
        FileOpen(11, cFile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        FilePutObject(11, PierType)
        FilePutObject(11, PierID)
        FilePutObject(11, RailWay)
        FileClose(11)
    End Sub
    Public Sub Input()
        On Error Resume Next
        ' With no file, the fields keep whatever values they already had.
        If Not System.IO.File.Exists(cFile) Then Exit Sub
        FileOpen(21, cFile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        Seek(21, 1)
        ' The values are read back in the same order that Write puts them.
        FileGetObject(21, PierType)
        FileGetObject(21, PierID)
        FileGetObject(21, RailWay)
        FileClose(21)
    End Sub
End Class
