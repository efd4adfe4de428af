Imports System.IO

''' <summary>
''' UserID, BeamDir, BeamID and RailWay come from BeamSize and choose the beam's data folder.
''' </summary>
Public Class DataBar : Inherits BeamSize
    ''' <summary>
    ''' N1 to N4 hold the row counts of Data1 to Data4 as read from or written to the file.
    ''' </summary>
    Public N1 As Integer, N2 As Integer, N3 As Integer, N4 As Integer, N5 As Integer
    ''' <summary>
    ''' Each element is one table row. Data1 and Data2 rows hold 11 strings, Data3 rows hold 9 and
    ''' Data4 rows hold 6.
    ''' </summary>
    Public Data1() As List(Of String)
    Public Data2() As List(Of String)
    Public Data3() As List(Of String)
    Public Data4() As List(Of String)
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Public Sub New()

    End Sub
    Public Overrides ReadOnly Property FileName() As String
        Get
            FileName = BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) + "\DATA.DAT"
        End Get
    End Property
    Public Sub InputData()
        If Not File.Exists(Me.FileName) Then Exit Sub
        ' The file holds four tables in turn. Each table is an Integer count followed by count
        ' times row-width strings.
        FileOpen(32, Me.FileName, OpenMode.Binary)
        Seek(32, 1)
        Dim I As Integer, J As Integer, P As String
        On Error Resume Next
        FileGetObject(32, N1)
        ' A count outside 1 to 99 means no rows are read and Data1 keeps its earlier contents.
        ' Reading still lines up, because WriteData writes no rows for such a count.
        If N1 > 0 And N1 < 100 Then
            ReDim Data1(N1 - 1)
            For I = 0 To N1 - 1
                Data1(I) = New List(Of String)
                For J = 0 To 10
                    ' P is reset to an empty string before each read, so each value is read back
                    ' as a String.
                    P = ""
                    FileGetObject(32, P)
                    Data1(I).Add(P)
                Next
            Next
        End If
        FileGetObject(32, N2)
        If N2 > 0 And N2 < 100 Then
            ReDim Data2(N2 - 1)
            For I = 0 To N2 - 1
                Data2(I) = New List(Of String)
                For J = 0 To 10
                    P = ""
                    FileGetObject(32, P)
                    Data2(I).Add(P)
                Next
            Next
        End If
        FileGetObject(32, N3)
        If N3 > 0 And N3 < 100 Then
            ReDim Data3(N3 - 1)
            For I = 0 To N3 - 1
                Data3(I) = New List(Of String)
                For J = 0 To 8
                    P = ""
                    FileGetObject(32, P)
                    Data3(I).Add(P)
                Next
            Next
        End If
        FileGetObject(32, N4)
        If N4 > 0 And N4 < 100 Then
            ReDim Data4(N4 - 1)
            For I = 0 To N4 - 1
                Data4(I) = New List(Of String)
                For J = 0 To 5
                    P = ""
                    FileGetObject(32, P)
                    Data4(I).Add(P)
                Next
            Next
        End If
        FileClose(32)
    End Sub
    Public Sub WriteData()
        Dim I As Integer, J As Integer
        On Error Resume Next
        FileOpen(12, Me.FileName, OpenMode.Binary)
        N1 = 0
        ' The row count is the upper bound plus one. For example, Data1 with indices 0 to 2 gives
        ' N1 = 3, and Nothing gives 0.
        If Data1 IsNot Nothing Then N1 = UBound(Data1) + 1
        FilePutObject(12, N1)
        ' Rows are written under the same 1 to 99 check that InputData applies. A table of 100
        ' rows or more therefore stores only its count.
        If N1 > 0 And N1 < 100 Then
            For I = 0 To N1 - 1
                For J = 0 To 10
                    ' Each Data1 row must hold at least 11 strings, and only the first 11 are
                    ' written.
                    FilePutObject(12, Data1(I)(J))
                Next
            Next
        End If
        N2 = 0
        If Data2 IsNot Nothing Then N2 = UBound(Data2) + 1
        FilePutObject(12, N2)
        If N2 > 0 And N2 < 100 Then
            For I = 0 To N2 - 1
                For J = 0 To 10
                    FilePutObject(12, Data2(I)(J))
                Next
            Next
        End If
        N3 = 0
        If Data3 IsNot Nothing Then N3 = UBound(Data3) + 1
        ' Data3 rows are 9 strings wide here and in InputData, so both loops must change together.
        FilePutObject(12, N3)
        If N3 > 0 And N3 < 100 Then
            For I = 0 To N3 - 1
                For J = 0 To 8
                    FilePutObject(12, Data3(I)(J))
                Next
            Next
        End If
        N4 = 0
        If Data4 IsNot Nothing Then N4 = UBound(Data4) + 1
        ' Data4 is the last table, so its 6-string rows end the file's data.
        FilePutObject(12, N4)
        If N4 > 0 And N4 < 100 Then
            For I = 0 To N4 - 1
                For J = 0 To 5
                    FilePutObject(12, Data4(I)(J))
                Next
            Next
        End If
        FileClose(12)
    End Sub
End Class
