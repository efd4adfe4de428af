Imports System.Windows.Forms

Public Class PierMain


    ''' <summary>
    ''' These four fields are the whole content of the index file, read and written in this
    ''' order.
    ''' </summary>
    Public PierSupportType As PierSupportIndex
    Public ShapeID As PierShapeID
    Public FrontMirror As Boolean
    Public LateralMirror As Boolean

    Public UserID$
    Public FileDir$
    Public FileID$

    Public RailWay As Boolean

    Public Sub New(ByVal UserID$, ByVal FileDir$, ByVal FileID$, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.FileDir = FileDir
        Me.FileID = FileID
        Me.RailWay = RailWay
    End Sub

    ''' <summary>
    ''' The index file lies inside the ID's data folder (the bare data path is that folder), beside PierPlane.ads.
    ''' </summary>
    Public ReadOnly Property FileIndex() As String
        Get
            Return GetDataPath(UserID, FileDir, FileID, RailWay) + "\Index.dat"
        End Get
    End Property

    ''' <summary>
    ''' A missing index file leaves all four fields at their current values.
    ''' </summary>
    Public Sub Input()
        If Not IO.File.Exists(FileIndex) Then Exit Sub

        On Error Resume Next

        FileOpen(1, FileIndex, OpenMode.Binary)

        ' Reading starts at the first byte, so the fields must come in the same order that
        ' Write puts them.
        Seek(1, 1)
        FileGetObject(1, PierSupportType)
        FileGetObject(1, FrontMirror)
        FileGetObject(1, LateralMirror)
        FileGetObject(1, ShapeID)

        FileClose(1)
        Exit Sub
    End Sub

    Public Sub Write()
        On Error GoTo WriteFailed

        ' Write uses file number 11 and Input uses 1, both hard-coded.
        FileOpen(11, FileIndex, OpenMode.Binary)

        FilePutObject(11, PierSupportType)
        FilePutObject(11, FrontMirror)
        FilePutObject(11, LateralMirror)
        FilePutObject(11, ShapeID)

        FileClose(11)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(11)
        Throw WriteError
    End Sub


    ''' <summary>
    ''' Relative folder named after the user, such as "U1_Pier", or "U1_RailWayPier" for railway
    ''' piers; it is created if missing, so the returned path always exists.
    ''' </summary>
    Public Shared Function GetDirPath(ByVal UserID$, ByVal RailWay As Boolean) As String
        Dim DirPath$ = UserID + "_Pier"
        If RailWay Then
            DirPath = UserID + "_RailWayPier"
        End If
        If Not IO.Directory.Exists(DirPath) Then
            My.Computer.FileSystem.CreateDirectory(DirPath)
        End If
        Return DirPath
    End Function

    ''' <summary>
    ''' Adds the pier folder under the user folder and creates it too, so building a data path
    ''' also creates its folders.
    ''' </summary>
    Public Shared Function GetFilePath(ByVal UserID$, ByVal FileDir$, ByVal RailWay As Boolean) As String
        Dim Path = GetDirPath(UserID, RailWay) + "\" + FileDir
        If Not IO.Directory.Exists(Path) Then
            My.Computer.FileSystem.CreateDirectory(Path)
        End If
        Return Path
    End Function

    Public Function GetDataPath() As String
        Return GetFilePath(UserID, FileDir, RailWay) + "\" + FileID
    End Function

    Public Shared Function GetDataPath(ByVal UserID$, ByVal FileDir$, ByVal FileID As String, ByVal RailWay As Boolean) As String
        Return GetFilePath(UserID, FileDir, RailWay) + "\" + FileID
    End Function


    ''' <summary>
    ''' Lists the pier folders under the user folder, the same list GetFileDir puts into a combo
    ''' box.
    ''' </summary>
    Public Shared Function GetPierDir(ByVal UserID$, ByVal RailWay As Boolean) As String()
        Dim DirPath = GetDirPath(UserID, RailWay)
        Return Method.GetDirName(DirPath)
    End Function

    ''' <summary>
    ''' Lists the entries inside one pier folder, the same list GetFileID puts into a combo box.
    ''' </summary>
    Public Shared Function GetPierID(ByVal UserID$, ByVal PierDir$, ByVal RailWay As Boolean) As String()
        Dim DirPath = GetFilePath(UserID, PierDir, RailWay)
        Return Method.GetDirName(DirPath)
    End Function

    Public Shared Sub GetFileDir(ByVal UserID$, ByVal RailWay As Boolean, _
                                 ByVal ShowFirstItem As Boolean, ByRef ComboBoxDir As ComboBox)
        Dim DirName = GetPierDir(UserID, RailWay)
        Method.AddComboboxDir(DirName, ShowFirstItem, ComboBoxDir)
    End Sub

    Public Shared Sub GetFileID(ByVal UserID$, ByVal FileDir$, ByVal RailWay As Boolean, _
                                ByVal ShowFirstItem As Boolean, ByRef ComboBoxID As ComboBox)
        Dim IDName = GetPierID(UserID, FileDir, RailWay)
        Method.AddComboboxDir(IDName, ShowFirstItem, ComboBoxID)
    End Sub

#Region "Delete Model"
    ''' <summary>
    ''' All model kinds share the one model folder from BeamMain.GetModelPath; only the file
    ''' suffix tells abutment, pier and column models apart.
    ''' </summary>
    Public Sub DeleteAbutmentModel(ByVal DataID$)
        Method.DeleteFile(BeamMain.GetModelPath(UserID, RailWay), DataID, "_AbutmentModel.Txt", "", "", True)
    End Sub

    Public Function GetAbutmentModelFiles() As String()
        Return Method.GetFiles(BeamMain.GetModelPath(UserID, RailWay), "_AbutmentModel.Txt")
    End Function

    Public Sub DeletePierModel(ByVal DataID$)
        Method.DeleteFile(BeamMain.GetModelPath(UserID, RailWay), DataID, "_PierModel.Txt", "", "", True)
    End Sub

    Public Function GetPierModelFiles() As String()
        Return Method.GetFiles(BeamMain.GetModelPath(UserID, RailWay), "_PierModel.Txt")
    End Function

    Public Sub DeleteColumnModel(ByVal DataID$)
        Method.DeleteFile(BeamMain.GetModelPath(UserID, RailWay), DataID, "_ColumnModel.Txt", "", "", True)
    End Sub

    Public Function GetColumnModelFiles() As String()
        Return Method.GetFiles(BeamMain.GetModelPath(UserID, RailWay), "_ColumnModel.Txt")
    End Function

#End Region

End Class
