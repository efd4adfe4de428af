Imports System.IO

Public Class DataJaggedBlock
    ''' <summary>
    ''' Holds six dimensions of a jagged block. GetArray, GetData, Input and Write all handle them
    ''' in the same order H, L, B0, B1, DB, DC, and that order must stay the same in all four.
    ''' </summary>
    Public H As Double, L As Double, B0 As Double, B1 As Double, DB As Double, DC As Double
    Private m_UserID As String
    Private m_BeamDir As String
    Private m_BeamID As String
    Private m_FileID As String
    Private m_Railway As Boolean
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean, ByVal FileID As String)
        m_UserID = UserID
        m_BeamDir = BeamDir
        m_BeamID = BeamID
        m_Railway = RailWay
        m_FileID = FileID
    End Sub
    ''' <summary>
    ''' Builds the path from the beam's data folder plus "CUTL", the file ID and ".DAT". For
    ''' example, FileID "2" gives CUTL2.DAT in that folder.
    ''' </summary>
    Public Overridable ReadOnly Property FileName() As String
        Get
            FileName = BeamMain.GetDataPath(m_UserID, m_BeamDir, m_BeamID, m_Railway) + "\CUTL" + m_FileID + ".DAT"
        End Get
    End Property
    Public Function GetArray() As List(Of String)
        Dim Array As List(Of String) = New List(Of String)
        ' Each Double is turned into its string form when it is added, so the list holds six
        ' strings in field order.
        Array.Add(H)
        Array.Add(L)
        Array.Add(B0)
        Array.Add(B1)
        Array.Add(DB)
        Array.Add(DC)
        Return Array
    End Function
    Public Sub GetData(ByVal Array As List(Of String))
        ' If an entry is missing or cannot convert to Double, that assignment is skipped and the
        ' field keeps its previous value.
        On Error Resume Next
        H = Array(0)
        L = Array(1)
        B0 = Array(2)
        B1 = Array(3)
        DB = Array(4)
        DC = Array(5)
    End Sub
    Public Sub Input()
        ' When the file is absent, all six fields keep their current values.
        If Not File.Exists(Me.FileName) Then Exit Sub
        On Error Resume Next
        FileOpen(3, Me.FileName, OpenMode.Binary)
        ' Binary file positions start at 1, so this rewinds to the first byte before the six
        ' values are read in write order.
        Seek(3, 1)
        FileGetObject(3, H)
        FileGetObject(3, L)
        FileGetObject(3, B0)
        FileGetObject(3, B1)
        FileGetObject(3, DB)
        FileGetObject(3, DC)
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Stores the six values in the same order that Input reads them back.
    ''' </summary>
    Public Sub Write()
        FileOpen(2, Me.FileName, OpenMode.Binary)
        Try
            FilePutObject(2, H)
            FilePutObject(2, L)
            FilePutObject(2, B0)
            FilePutObject(2, B1)
            FilePutObject(2, DB)
            FilePutObject(2, DC)
        Finally
            FileClose(2)
        End Try
    End Sub
End Class
