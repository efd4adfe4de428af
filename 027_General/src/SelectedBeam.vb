Imports DataIO
Imports Maths
Imports Shape


''' <summary>
''' Holds the selected beams as parallel arrays indexed 0 to Count-1: folder, file ID, the pier
''' string and the parsed pier list, where entry i gives beam i and the piers where it is placed.
''' </summary>
Public Class SelectedBeam
    Public Count As Integer
    Public FileDir() As String
    Public FileID() As String
    ''' <summary>
    ''' Only Input fills this, as folder &amp; "/" &amp; ID; GetData resizes it but leaves every
    ''' entry empty, so GetFileDir_ID then returns Nothing.
    ''' </summary>
    Public FileDir_ID() As String
    Public PierNumSTR() As String
    ''' <summary>
    ''' Stays Nothing per entry until GetPierNumID parses PierNumSTR, and GetBeamsSite reads it, so
    ''' that call must come first.
    ''' </summary>
    Public PierNum() As List(Of String)
    Public RouteMain As RouteMain
    Dim sUserID As String
    Dim isRailWay As Boolean
    ''' <summary>
    ''' 构造函数
    ''' </summary>
    ''' <param name="RouteMain"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal RouteMain As DataIO.RouteMain)
        Me.RouteMain = RouteMain
        sUserID = RouteMain.UserID
        isRailWay = RouteMain.RailWay
    End Sub
    Public ReadOnly Property FileName As String
        Get
            FileName = RouteMain.GetDataPath & "\SelectedBeamsW.Dat"
        End Get
    End Property
    ''' <summary>
    ''' 将变量导入数组
    ''' </summary>
    ''' <param name="ArrA"></param>
    ''' <remarks></remarks>
    Public Sub GetArray(ByRef ArrA As List(Of String)())
        ' With no entries ArrA is left as the caller passed it; otherwise each row is {1-based
        ' index, folder, ID, pier string}, with the index stored as text.
        If Count <= 0 Then Exit Sub
        ReDim ArrA(Count - 1)
        For i = 0 To Count - 1
            ArrA(i) = New List(Of String)
            ArrA(i).Add(i + 1)
            ArrA(i).Add(FileDir(i))
            ArrA(i).Add(FileID(i))
            ArrA(i).Add(PierNumSTR(i))
        Next
    End Sub
    ''' <summary>
    ''' Inverse of GetArray: item 0 (the row index) is ignored and items 1 to 3 are read, so rows
    ''' must have at least four items.
    ''' </summary>
    Public Sub GetData(ByVal ArrA As List(Of String)())
        Count = 0
        If ArrA IsNot Nothing AndAlso ArrA.Length > 0 Then Count = UBound(ArrA) + 1
        If Count <= 0 Then Exit Sub
        ReDim FileDir(Count - 1)
        ReDim FileID(Count - 1)
        ReDim FileDir_ID(Count - 1)
        ReDim PierNumSTR(Count - 1)
        ReDim PierNum(Count - 1)
        For i = 0 To Count - 1
            FileDir(i) = ArrA(i).Item(1)
            FileID(i) = ArrA(i).Item(2)
            PierNumSTR(i) = ArrA(i).Item(3)
        Next
    End Sub
    ''' <summary>
    ''' Reads Count and then one folder, ID, pier string triplet per entry, in the same order Write
    ''' stores them; On Error Resume Next means a damaged file leaves partly filled arrays with no
    ''' error raised.
    ''' </summary>
    Public Sub Input()
        If Not IO.File.Exists(FileName) Then Exit Sub
        On Error Resume Next
        FileOpen(20, FileName, OpenMode.Binary)
        ' Position 1 is the first byte of the file, so Count is always read from the start.
        Seek(20, 1)
        FileGetObject(20, Me.Count)
        Dim i As Integer
        If Count > 0 Then
            ReDim FileDir(Count - 1), FileID(Count - 1), FileDir_ID(Count - 1), PierNumSTR(Count - 1), PierNum(Count - 1)
            For i = 0 To Count - 1
                FileGetObject(20, FileDir(i))
                FileGetObject(20, FileID(i))
                FileGetObject(20, PierNumSTR(i))
                FileDir_ID(i) = FileDir(i) & "/" & FileID(i)
            Next
        End If
        FileClose(20)
    End Sub
    '从字符串获取桩号列表
    Public Sub GetPierNumID()
        ' Entries with an empty folder or ID keep PierNum Nothing and their pier string unchanged.
        If FileDir Is Nothing Then Exit Sub
        ReDim PierNum(UBound(FileDir))
        For i = 0 To UBound(FileDir)
            If FileDir(i) <> "" And FileID(i) <> "" Then
                PierNum(i) = GetPierNum(PierNumSTR(i))
                If PierNum(i) IsNot Nothing Then
                    Dim sizeData As New DataIO.BeamSize(sUserID, FileDir(i), FileID(i), isRailWay)
                    sizeData.Input()
                    sizeData.GetData()
                    ' Overlapping placements are dropped against the beam's span count before the
                    ' string is rebuilt, so PierNumSTR afterwards holds only the kept piers joined
                    ' by ";".
                    RejectPierListByBSLen(sizeData, PierNum(i))
                    PierNumSTR(i) = ""
                    For j = 0 To PierNum(i).Count - 1
                        If PierNum(i)(j) <> "" And PierNum(i)(j) <> ";" Then
                            If PierNumSTR(i) = "" Then
                                PierNumSTR(i) = PierNum(i)(j)
                            Else
                                PierNumSTR(i) = PierNumSTR(i) & ";" & PierNum(i)(j)
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' A pier j is cleared when its number lies above a kept pier i by less than SpanNum, because a
    ''' beam placed at i covers i to i+SpanNum-1. With SpanNum 3 and pier numbers 5, 6, 9: 6 is
    ''' cleared (6-5=1&lt;3) and 9 stays (9-5=4), giving 5 and 9. A pier that has been cleared is
    ''' not used as i again.
    ''' </summary>
    Private Sub RejectPierListByBSLen(ByVal bsData As DataIO.BeamSize, ByRef selectPiers As List(Of String))
        If Not selectPiers Is Nothing Then
            If selectPiers.Count = 0 Then Exit Sub
            Dim i, j As Integer
            Dim curPier As String = ""
            Dim endPier As String = ""
            ' Numbers are taken once up front, so clearing an entry does not change the number it
            ' was stored with.
            Dim segNum As Integer() = New Integer(selectPiers.Count - 1) {}
            Dim spanNum As Integer = bsData.SpanNum
            For i = 0 To selectPiers.Count - 1
                AutoBeams.GetPrefix(selectPiers.Item(i), curPier, segNum(i), endPier)
            Next
            For i = 0 To selectPiers.Count - 1
                For j = 0 To selectPiers.Count - 1
                    If ((i <> j) And selectPiers(i) <> "") Then
                        If segNum(j) > segNum(i) And segNum(j) - segNum(i) < spanNum Then selectPiers(j) = ""
                    End If
                Next
            Next
            Dim selectPiers1 As New List(Of String)
            For i = 0 To selectPiers.Count - 1
                If selectPiers(i) <> "" Then selectPiers1.Add(selectPiers(i))
            Next
            selectPiers = New List(Of String)
            ' The list is ByRef, so the caller's list is replaced by the one with cleared entries
            ' removed.
            selectPiers = selectPiers1
        End If
    End Sub
    ''' <summary>
    ''' Exchange sort in ascending order of the number GetPrefix takes from LeftPierID; prefix and
    ''' suffix are not compared, and equal numbers keep no defined order.
    ''' </summary>
    Private Sub SortDatas(ByRef Datas As List(Of SpanData))
        Dim curPier As String = "", li As Integer, rj As Integer
        Dim TmpData As SpanData
        Dim endPier As String = ""
        For i = 0 To Datas.Count - 2
            For j = i + 1 To Datas.Count - 1
                AutoBeams.GetPrefix(Datas(i).LeftPierID, curPier, li, endPier)
                AutoBeams.GetPrefix(Datas(j).LeftPierID, curPier, rj, endPier)
                'Datas与Datas之间具有留空的关系，桩号并不是连续的，这与deque不同
                If rj < li Then
                    TmpData = Datas(i)
                    Datas(i) = Datas(j)
                    Datas(j) = TmpData
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Each start pier expands to SpanNum consecutive left piers with the same prefix and suffix,
    ''' all tagged with this beam's BeamFileID; a start numbered 5 with SpanNum 3 gives 5, 6, 7.
    ''' Returns Nothing when there are no piers.
    ''' </summary>
    Private Function GetDatas(ByVal cBeamSiteData As BeamSize, ByVal PierNum As List(Of String)) As List(Of SpanData)
        If PierNum Is Nothing OrElse PierNum.Count = 0 Then Return Nothing
        Dim Datas As New List(Of SpanData)
        Dim curPier As String = "", li As Integer
        Dim TmpData As SpanData
        Dim endPier As String = ""
        For i = 0 To PierNum.Count - 1
            AutoBeams.GetPrefix(PierNum(i), curPier, li, endPier)
            For j = 0 To cBeamSiteData.SpanNum - 1
                TmpData = New SpanData()
                TmpData.LeftPierID = curPier & (li + j) & endPier
                TmpData.BeamDirFile = cBeamSiteData.BeamFileID
                Datas.Add(TmpData)
            Next
        Next
        Return Datas
    End Function
    ''' <summary>
    ''' FileDir_ID is not stored; Input rebuilds it from folder and ID. Errors are suppressed as in
    ''' Input.
    ''' </summary>
    Public Sub Write()
        On Error Resume Next
        FileOpen(10, FileName, OpenMode.Binary)
        FilePutObject(10, Me.Count)
        If Count > 0 And FileDir IsNot Nothing And FileID IsNot Nothing Then
            Dim i As Integer, Str As String
            For i = 0 To Count - 1
                FilePutObject(10, FileDir(i))
                FilePutObject(10, FileID(i))
                ' The pier string is passed through CompressContinune before storing, and Input
                ' reads it back without reversing this.
                Str = Maths.Array.CompressContinune(PierNumSTR(i))
                FilePutObject(10, Str)
            Next
        End If
        FileClose(10)
    End Sub
    '由外部调用，输入
    Public Sub OverWiteBeamsSite()
        ' Must run first: it fills PierNum and clears overlaps, and the emptiness test below
        ' depends on the rewritten PierNumSTR.
        GetPierNumID()
        Dim BeamsSite As New BeamsSite(RouteMain)
        BeamsSite.Input()
        ' Only when every pier string is empty is the automatic arrangement used instead of the
        ' user's list.
        If DataIsNothing(PierNumSTR) = False Then
            WriteBeamsSite(BeamsSite)
        Else
            Dim CAutoBeam As New AutoBeams(RouteMain)
            With CAutoBeam
                .AutoArrangeBeam()
            End With
        End If
    End Sub
    Private Sub WriteBeamsSite(ByVal site As BeamsSite)
        site.Datas = GetBeamsSite()
        ' The site is only renumbered by AutoMile and saved when at least one span was produced.
        If Not site.Datas Is Nothing AndAlso site.Datas.Length > 0 Then
            AutoBeams.AutoMile(site) : site.Write()
        End If
    End Sub
    ''' <summary>
    ''' Returns one more entry than there are spans: the first holds the first left pier with no
    ''' beam, and each later entry holds a span's beam together with the next span's left pier.
    ''' Sorted left piers 5, 6, 7 with beam A give (5,""), (6,A), (7,A), (8,A).
    ''' </summary>
    Public Function GetBeamsSite() As SpanData()
        Dim Datas1 As New List(Of SpanData)
        Dim i As Integer, Str0 As String = "", Number0 As Integer
        Dim sizeData As BeamSize, Datas As List(Of SpanData)
        For i = 0 To Count - 1
            If FileDir(i) <> "" And FileID(i) <> "" Then
                sizeData = New BeamSize(sUserID, FileDir(i), FileID(i), isRailWay)
                sizeData.Input() : sizeData.GetData()
                Datas = GetDatas(sizeData, PierNum(i))
                If Not Datas Is Nothing Then
                    For j = 0 To Datas.Count - 1
                        Datas1.Add(Datas(j))
                    Next
                End If
            End If
        Next
        ' Sorting is needed because spans from different beams were appended beam by beam, not in
        ' pier order.
        Call SortDatas(Datas1)
        If Datas1.Count = 0 Then Return Nothing
        Datas = New List(Of SpanData)
        Str0 = ""
        Dim Suffix As String = ""
        ' The end pier of the last span is the last left pier's number plus one, keeping its
        ' prefix and suffix; this and the next lines assume at least one span was gathered.
        Dim preString As String = Datas1(Datas1.Count - 1).LeftPierID
        AutoBeams.GetPrefix(preString, Str0, Number0, Suffix)
        Dim newData As SpanData
        newData = New SpanData
        newData.LeftPierID = Datas1(0).LeftPierID
        newData.BeamDirFile = ""
        Datas.Add(newData)
        For i = 0 To Datas1.Count - 1
            newData = New SpanData
            newData.BeamDirFile = Datas1.Item(i).BeamDirFile
            If i = Datas1.Count - 1 Then
                newData.LeftPierID = Str0 & (Number0 + 1) & Suffix 'Last_EndNo
            Else
                newData.LeftPierID = Datas1.Item(i + 1).LeftPierID
            End If
            Datas.Add(newData)
        Next
        ReDim GetBeamsSite(Datas.Count - 1)
        For i = 0 To Datas.Count - 1
            GetBeamsSite(i) = Datas(i)
        Next
    End Function
    Public Shared Function GetPierNum(ByVal Str As String) As List(Of String)
        ' Returns Nothing for an empty string; otherwise it keeps every non-empty part that
        ' ApartString returns, so a lone ";" part is kept as well.
        If Str = "" Then Return Nothing
        Dim pierParts As String()
        pierParts = Maths.Array.ApartString(Str, True)
        Dim PierNumList As New List(Of String)
        For i = 0 To UBound(pierParts)
            If pierParts(i) <> "" Or pierParts(i) = ";" Then PierNumList.Add(pierParts(i))
        Next
        Return PierNumList
    End Function
    ''' <summary>
    ''' Gives the non-empty folder/ID pairs with duplicates removed by RejectSame, or Nothing when
    ''' none are left.
    ''' </summary>
    Public Function GetFileDir_ID() As String()
        If FileDir_ID Is Nothing OrElse FileDir_ID.Length = 0 Then Return Nothing
        Dim Result(UBound(FileDir_ID)) As String
        Dim i As Integer, Number As Integer = 0

        For i = 0 To UBound(FileDir_ID)
            If FileDir_ID(i) <> "" Then
                Result(Number) = FileDir_ID(i)
                Number = Number + 1
            End If
        Next
        If Number > 0 Then
            ReDim Preserve Result(Number - 1)
            Result = Maths.Array.RejectSame(Result)
        Else
            Result = Nothing
        End If
        Return Result
    End Function
    ''' <summary>
    ''' True for Nothing, an empty array, or an array whose entries are all empty strings.
    ''' </summary>
    Public Shared Function DataIsNothing(ByVal Data As String()) As Boolean
        DataIsNothing = True
        If Data Is Nothing OrElse Data.Length = 0 Then
            DataIsNothing = True
        Else
            For i = 0 To UBound(Data)
                If Data(i) <> "" Then
                    Return False
                End If
            Next
        End If
    End Function
End Class
