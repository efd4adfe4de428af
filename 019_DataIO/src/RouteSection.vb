Imports System.IO

Public Class RouteSection
    ''' <summary>
    ''' Written and read as the first value of the section file; nothing else in this class reads or
    ''' sets it.
    ''' </summary>
    Public Type As String
    ''' <summary>
    ''' Row count for the file. Write loops over it and Input reads it back before the rows. GetData
    ''' sets it to the number of string rows, but SectionDefault leaves it unchanged.
    ''' </summary>
    Public Num As Integer
    ''' <summary>
    ''' Parallel to RightData: entry i on both sides describes the same chainage Ki, and GetArray
    ''' and Write pair the two lists by index.
    ''' </summary>
    Public LeftData As List(Of SectionData)
    Public RightData As List(Of SectionData)
    Public RouteMain As RouteMain
    Public Sub New(RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    ReadOnly Property FileName As String
        Get
            ' Plain concatenation with no separator inserted, so GetDataPath must already end with
            ' one.
            Return RouteMain.GetDataPath & "SECTION_FILE_NAME"
        End Get
    End Property
    ''' <summary>
    ''' Returns Object, since no type is declared. Builds parallel arrays of chainage Ki and A0 from
    ''' LeftData in list order and asks GetMidY for the value at Kx. LeftData must be loaded, or the
    ''' Count access fails.
    ''' </summary>
    Public Function GetLeftCenterSeparatorWidth(Kx As Double)
        Dim Fx As New Maths.Fx
        ReDim Fx.Xi(LeftData.Count - 1), Fx.Yi(LeftData.Count - 1)
        For i As Integer = 0 To LeftData.Count - 1
            Fx.Xi(i) = LeftData(i).Ki
            Fx.Yi(i) = LeftData(i).A0
        Next
        Return Fx.GetMidY(Kx)
    End Function
    ''' <summary>
    ''' Same as the left version, but the points come from RightData's Ki and A0.
    ''' </summary>
    Public Function GetRightCenterSeparatorWidth(Kx As Double)
        Dim Fx As New Maths.Fx
        ReDim Fx.Xi(RightData.Count - 1), Fx.Yi(RightData.Count - 1)
        For i As Integer = 0 To RightData.Count - 1
            Fx.Xi(i) = RightData(i).Ki
            Fx.Yi(i) = RightData(i).A0
        Next
        Return Fx.GetMidY(Kx)
    End Function
    ''' <summary>
    ''' Flattens both sides into one 21-cell string row per chainage. Array and ArrayB are only
    ''' cleared. If LeftData is Nothing, ArrayA stays Nothing. Rows are counted from LeftData, so
    ''' RightData needs at least as many entries.
    ''' </summary>
    Public Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA As List(Of String)(), Optional ByRef ArrayB As List(Of String)() = Nothing)
        Array = Nothing
        ArrayA = Nothing
        ArrayB = Nothing
        'LeftData—begin
        If LeftData IsNot Nothing Then
            ReDim ArrayA(LeftData.Count - 1)
            For i As Integer = 0 To LeftData.Count - 1
                ArrayA(i) = New List(Of String)
                With LeftData(i)
                    ' Cell 0 is the chainage. Cells 1 to 10 run through the left side from H3 down
                    ' to A0, and cells 11 to 20 run through the right side from A0 up to H3, so
                    ' cell 10 is the left A0 and cell 11 the right A0.
                    ArrayA(i).Add(.Ki)
                    ArrayA(i).Add(.H3)
                    ArrayA(i).Add(.H2)
                    ArrayA(i).Add(.H1)
                    ArrayA(i).Add(.H0)
                    ArrayA(i).Add(.B3)
                    ArrayA(i).Add(.B2)
                    ArrayA(i).Add(.B1)
                    ArrayA(i).Add(.A2)
                    ArrayA(i).Add(.A1)
                    ArrayA(i).Add(.A0)
                End With
                With RightData(i)
                    ArrayA(i).Add(.A0)
                    ArrayA(i).Add(.A1)
                    ArrayA(i).Add(.A2)
                    ArrayA(i).Add(.B1)
                    ArrayA(i).Add(.B2)
                    ArrayA(i).Add(.B3)
                    ArrayA(i).Add(.H0)
                    ArrayA(i).Add(.H1)
                    ArrayA(i).Add(.H2)
                    ArrayA(i).Add(.H3)
                End With
            Next
        End If
    End Sub
    ''' <summary>
    ''' Inverse of GetArray: each row needs at least 21 cells in that layout. A null or empty ArrayA
    ''' leaves the existing lists and Num untouched.
    ''' </summary>
    Public Sub GetData(Array As List(Of String), ArrayA As List(Of String)(), Optional ArrayB As List(Of String)() = Nothing)
        If ArrayA IsNot Nothing AndAlso ArrayA.Length > 0 Then
            ' Setting Num to the row count makes a later Write save every row read here.
            Num = UBound(ArrayA) + 1
            LeftData = New List(Of SectionData)
            RightData = New List(Of SectionData)
            For i As Integer = 0 To UBound(ArrayA)
                '左侧
                Dim Data As New SectionData
                ' Each string cell is converted on assignment to the field's type, so a
                ' non-numeric cell raises an error.
                Data.Ki = ArrayA(i)(0)
                Data.H3 = ArrayA(i)(1)
                Data.H2 = ArrayA(i)(2)
                Data.H1 = ArrayA(i)(3)
                Data.H0 = ArrayA(i)(4)
                Data.B3 = ArrayA(i)(5)
                Data.B2 = ArrayA(i)(6)
                Data.B1 = ArrayA(i)(7)
                Data.A2 = ArrayA(i)(8)
                Data.A1 = ArrayA(i)(9)
                Data.A0 = ArrayA(i)(10)
                LeftData.Add(Data)
                '右侧
                Data = New SectionData
                ' Both sides take their chainage from the same cell 0.
                Data.Ki = ArrayA(i)(0)
                Data.A0 = ArrayA(i)(11)
                Data.A1 = ArrayA(i)(12)
                Data.A2 = ArrayA(i)(13)
                Data.B1 = ArrayA(i)(14)
                Data.B2 = ArrayA(i)(15)
                Data.B3 = ArrayA(i)(16)
                Data.H0 = ArrayA(i)(17)
                Data.H1 = ArrayA(i)(18)
                Data.H2 = ArrayA(i)(19)
                Data.H3 = ArrayA(i)(20)
                RightData.Add(Data)
            Next
        End If
    End Sub
    Public Sub Input()
        ' A failed open or read moves on to the next statement instead of throwing, so a short or
        ' damaged file can leave the lists partly filled.
        On Error Resume Next
        ' If there is no file, the default table is used and no file is created.
        Dim Exists As Boolean = File.Exists(FileName)
        If Exists = False Then
            SectionDefault()
            Return
        End If
        FileOpen(20, FileName, OpenMode.Binary)
        ' Binary file positions start at 1, so this moves to the first byte before the header is
        ' read.
        Seek(20, 1)
        ' The read order must match Write exactly: Type, then Num, then for each chainage the left
        ' record followed by the right record, each stored as Ki, A0–A2, B1–B3, H0–H3.
        FileGetObject(20, Type)
        FileGetObject(20, Num)
        If Num > 0 Then
            LeftData = New List(Of SectionData)
            RightData = New List(Of SectionData)
            For i As Integer = 0 To Num - 1
                '左
                Dim Data0 As New SectionData
                FileGetObject(20, Data0.Ki)
                FileGetObject(20, Data0.A0)
                FileGetObject(20, Data0.A1)
                FileGetObject(20, Data0.A2)
                FileGetObject(20, Data0.B1)
                FileGetObject(20, Data0.B2)
                FileGetObject(20, Data0.B3)
                FileGetObject(20, Data0.H0)
                FileGetObject(20, Data0.H1)
                FileGetObject(20, Data0.H2)
                FileGetObject(20, Data0.H3)
                LeftData.Add(Data0)
                '右
                Dim Data As New SectionData
                FileGetObject(20, Data.Ki)
                FileGetObject(20, Data.A0)
                FileGetObject(20, Data.A1)
                FileGetObject(20, Data.A2)
                FileGetObject(20, Data.B1)
                FileGetObject(20, Data.B2)
                FileGetObject(20, Data.B3)
                FileGetObject(20, Data.H0)
                FileGetObject(20, Data.H1)
                FileGetObject(20, Data.H2)
                FileGetObject(20, Data.H3)
                RightData.Add(Data)
            Next
        Else
            ' A stored count of zero or less gives the default table instead.
            SectionDefault()
        End If
        FileClose(20)
    End Sub
    ''' <summary>
    ''' Builds a two-row table for each side. One row is at chainage 0 and the other at chainage
    ''' 9999999999, and both have B1 = 10 with every other value 0.
    ''' </summary>
    Private Sub SectionDefault()
        LeftData = New List(Of SectionData)
        RightData = New List(Of SectionData)
        '第一个断面固定
        Dim Empty As New SectionData
        Empty.Ki = 0.0F
        Empty.A0 = 0
        Empty.A1 = 0
        Empty.A2 = 0
        Empty.B1 = 10
        Empty.B2 = 0
        Empty.B3 = 0
        Empty.H0 = 0
        Empty.H1 = 0
        Empty.H2 = 0
        Empty.H3 = 0
        LeftData.Add(Empty)
        RightData.Add(Empty)
        '最后一个断面固定
        Empty = New SectionData
        Empty.Ki = 9999999999.0
        Empty.A0 = 0
        Empty.A1 = 0
        Empty.A2 = 0
        Empty.B1 = 10
        Empty.B2 = 0
        Empty.B3 = 0
        Empty.H0 = 0
        Empty.H1 = 0
        Empty.H2 = 0
        Empty.H3 = 0
        LeftData.Add(Empty)
        RightData.Add(Empty)
    End Sub
    ''' <summary>
    ''' Saves in the layout Input reads back. The loop runs Num times, so both lists must hold at
    ''' least Num entries. After GetData this holds, because GetData sets Num from the row count.
    ''' </summary>
    Public Sub Write()
        FileOpen(31, FileName, OpenMode.Binary)
        Try
        FilePutObject(31, Type)
        FilePutObject(31, Num)
        If Num > 0 Then
            For I As Integer = 0 To Num - 1
                '左
                With LeftData(I)
                    FilePutObject(31, .Ki)
                    FilePutObject(31, .A0)
                    FilePutObject(31, .A1)
                    FilePutObject(31, .A2)
                    FilePutObject(31, .B1)
                    FilePutObject(31, .B2)
                    FilePutObject(31, .B3)
                    FilePutObject(31, .H0)
                    FilePutObject(31, .H1)
                    FilePutObject(31, .H2)
                    FilePutObject(31, .H3)
                End With
                '右
                With RightData(I)
                    FilePutObject(31, .Ki)
                    FilePutObject(31, .A0)
                    FilePutObject(31, .A1)
                    FilePutObject(31, .A2)
                    FilePutObject(31, .B1)
                    FilePutObject(31, .B2)
                    FilePutObject(31, .B3)
                    FilePutObject(31, .H0)
                    FilePutObject(31, .H1)
                    FilePutObject(31, .H2)
                    FilePutObject(31, .H3)
                End With
            Next
        End If
        Finally
        FileClose(31)
        End Try
    End Sub
End Class
