Imports System.IO
Imports Entity
''' <summary>
''' Holds a project's descriptive details in a binary file whose path joins RouteMain.GetItemPath,
''' for the user and railway flag, with the item folder. Input and Write move eight fields in the
''' same fixed order, starting with EngName, so both must change together.
''' </summary>
Public Class DataItem
    Public ItemTypeID As Short
    Public Company As String
    Public EngName As String
    Public ItemName As String
    Public Department As String
    Public CalPerson As String
    Public CheckPerson As String
    Public DateNow As String
    Public RailWay As Boolean

    Private Partition_id As String
    Private Item_Dir As String
    Sub New(ByVal UserID As String, ByVal ItemDir As String, ByVal RailWay As Boolean)
        Me.Partition_id = UserID
        Me.Item_Dir = ItemDir
        Me.RailWay = RailWay
    End Sub
    Public ReadOnly Property DataIndex() As String
        Get
            Return RouteMain.GetItemPath(Partition_id, RailWay) + "\" + Item_Dir + "\Iop.dat"
        End Get
    End Property


    ''' <summary>
    ''' With no path or no file, the fields keep their current values.
    ''' </summary>
    Public Sub Input()
        If DataIndex Is Nothing OrElse DataIndex = "" Then Exit Sub
        If Not File.Exists(DataIndex) Then Exit Sub
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        FileGetObject(2, EngName)
        FileGetObject(2, Company)

        FileGetObject(2, Department)
        FileGetObject(2, CalPerson)
        FileGetObject(2, CheckPerson)
        FileGetObject(2, DateNow)
        FileGetObject(2, ItemTypeID)
        FileGetObject(2, ItemName)
        FileClose(2)
    End Sub

    Public Sub Write()
        FileOpen(3, DataIndex, OpenMode.Binary)
        ' Seeking to position 1 starts writing at the beginning of the file.
        Seek(3, 1)
        FilePutObject(3, EngName)
        FilePutObject(3, Company)

        FilePutObject(3, Department)
        FilePutObject(3, CalPerson)
        FilePutObject(3, CheckPerson)
        FilePutObject(3, DateNow)
        FilePutObject(3, ItemTypeID)
        FilePutObject(3, ItemName)
        FileClose(3)
    End Sub
    
End Class
