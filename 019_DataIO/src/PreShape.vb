Imports Shape

Public Class PreShape
    Inherits BeamSize
    ''' <summary>
    ''' Part number; it is the second field of the main table and file, and CheckData and
    ''' CheckDataOK require it to be non-empty.
    ''' </summary>
    Public NumberIndex As String
    ''' <summary>
    ''' Outline points. Each corner holds an x in Pt(0), a y in Pt(1) and a Radius, and x must not
    ''' decrease from start to end. Input aligns the section points to this outline's first and last
    ''' x.
    ''' </summary>
    Public vPts As Curve
    ''' <summary>
    ''' Section points, in the same corner format as vPts. After Input they always start at the
    ''' outline's first x and end at its last x.
    ''' </summary>
    Public pBasePts As Curve
    ''' <summary>
    ''' Input sets this only to -1 (stored value 1 or -1) or 0 (any other stored value). It is written
    ''' back as the sixth main field.
    ''' </summary>
    Public AlignWeb As Integer
    Public pSite As List(Of PlaneSite)
    ''' <summary>
    ''' Vertical-leg hole rows. Each row's FileID is read from the file, and WriteVSite fills it
    ''' from DataID on save.
    ''' </summary>
    Public vSite As List(Of VerticalSite)

    ''' <summary>
    ''' Passes the identifiers to BeamSize, which uses them through GetDataPath to locate the data
    ''' folder for all three files.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)

    End Sub
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Main data file. The three file names share one folder and one DataID suffix and differ only
    ''' in their prefix.
    ''' </summary>
    Public Overrides ReadOnly Property FileName As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\PreShape_" & DataID & FileEXT
        End Get
    End Property
    Public ReadOnly Property pSiteFileName As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\PreShape_pSite_" & DataID & FileEXT
        End Get
    End Property
    Public ReadOnly Property vSiteFileName As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\PreShape_vSite_" & DataID & FileEXT
        End Get
    End Property

    ''' <summary>
    ''' Reading this property while the flag is set pops a message box on every read, so check it
    ''' once per use.
    ''' </summary>
    Public Property DataError() As Boolean
        Get
            If _DataError Then MsgBox("构件" & DataID & "基本肢料孔位数据存在质量问题!")
            Return _DataError
        End Get
        Set(ByVal value As Boolean)
            _DataError = value
        End Set
    End Property
    Private _DataError As Boolean

    Public Property Location As PreLocation
        Get
            Return _Location
        End Get
        Set(ByVal value As PreLocation)
            _Location = value
        End Set
    End Property
    Private _Location As PreLocation

    Public Property MaterialIndex() As String
        Get
            Return _MaterialIndex
        End Get
        Set(ByVal value As String)
            _MaterialIndex = value
        End Set
    End Property
    Private _MaterialIndex As String

    Public Property StartAnchorIndex() As String
        Get
            Return _StartAnchorIndex
        End Get
        Set(ByVal value As String)
            _StartAnchorIndex = value
        End Set
    End Property
    Private _StartAnchorIndex As String

    Public Property EndAnchorIndex() As String
        Get
            Return _EndAnchorIndex
        End Get
        Set(ByVal value As String)
            _EndAnchorIndex = value
        End Set
    End Property
    Private _EndAnchorIndex As String

    ''' <summary>
    ''' 返回三个List数组，用于显示
    ''' </summary>
    Public Sub InputData(ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String), ByRef ArrB() As List(Of String))
        Input()
        Arr0 = GetMainArray()
        ArrA = GetVPtsArray()
        ArrB = GetBasePtsArray()
    End Sub
    ''' <summary>
    ''' Reads both hole files and then builds their tables; each table is Nothing when its list is
    ''' empty.
    ''' </summary>
    Public Sub InputSite(ByRef ArrC() As List(Of String), ByRef ArrD() As List(Of String))
        InputPSite()
        InputVSite()
        ArrC = GetPSiteArray()
        ArrD = GetVSiteArray(vSite)
    End Sub

    ''' <summary>
    ''' The six entries are converted to strings in a fixed order, and Writedata writes exactly
    ''' entries 0 to 5 in this order. Changing the order or count breaks the file layout Input
    ''' expects.
    ''' </summary>
    Friend Function GetMainArray() As List(Of String)
        Dim Arr0 As New List(Of String)
        Arr0.Add(Me.MaterialIndex)
        Arr0.Add(Me.NumberIndex)

        Arr0.Add(Me.StartAnchorIndex)
        Arr0.Add(Me.EndAnchorIndex)

        Arr0.Add(Me.Location)
        Arr0.Add(Me.AlignWeb)
        Return Arr0
    End Function
    ''' <summary>
    ''' Each row is a 1-based row number, x, y and radius. The row number is display-only: Writedata
    ''' skips column 0 when saving.
    ''' </summary>
    Friend Function GetVPtsArray() As List(Of String)()
        Dim ArrA() As List(Of String) = Nothing
        Dim nrowA As Integer = 0
        If Not vPts Is Nothing AndAlso Not vPts.Corner Is Nothing Then nrowA = vPts.Corner.Count
        If nrowA > 0 Then
            ReDim ArrA(nrowA - 1)
            For i As Integer = 0 To nrowA - 1
                ArrA(i) = New List(Of String)
                With vPts.Corner(i)
                    ArrA(i).Add(i + 1)
                    ArrA(i).Add(.Pt(0))
                    ArrA(i).Add(.Pt(1))
                    ArrA(i).Add(.Radius)
                End With
            Next
        End If
        Return ArrA
    End Function
    Friend Function GetBasePtsArray() As List(Of String)()

        Dim ArrB() As List(Of String) = Nothing

        Dim nrowB As Integer = 0
        If Not pBasePts Is Nothing AndAlso Not pBasePts.Corner Is Nothing Then nrowB = pBasePts.Corner.Count
        If nrowB > 0 Then
            ReDim ArrB(nrowB - 1)
            For i As Integer = 0 To nrowB - 1
                ArrB(i) = New List(Of String)
                With pBasePts.Corner(i)
                    ArrB(i).Add(i + 1)
                    ArrB(i).Add(.Pt(0))
                    ArrB(i).Add(.Pt(1))
                    ArrB(i).Add(.Radius)
                End With
            Next
        End If

        Return ArrB
    End Function

    ''' <summary>
    ''' Six columns per plane-site row, in the same order WritePSite saves them and InputPSite reads
    ''' them back.
    ''' </summary>
    Friend Function GetPSiteArray() As List(Of String)()
        Dim ArrC() As List(Of String)
        If pSite Is Nothing OrElse pSite.Count <= 0 Then Return Nothing
        ReDim ArrC(pSite.Count - 1)
        For i As Integer = 0 To pSite.Count - 1
            ArrC(i) = New List(Of String)
            With pSite(i)
                ArrC(i).Add(.WebIDStr)
                ArrC(i).Add(.DZi)
                ArrC(i).Add(.DZj)
                ArrC(i).Add(.StartSaw)
                ArrC(i).Add(.EndSaw)
                ArrC(i).Add(.Mirror)
            End With
        Next
        Return ArrC
    End Function
    ''' <summary>
    ''' Shared so it can tabulate any vertical-site list. FileID is left out of the eight columns;
    ''' WriteVSite supplies DataID in its place when saving.
    ''' </summary>
    Friend Shared Function GetVSiteArray(ByVal vSite As List(Of VerticalSite)) As List(Of String)()
        Dim ArrD() As List(Of String)
        If vSite Is Nothing OrElse vSite.Count <= 0 Then Return Nothing
        ReDim ArrD(vSite.Count - 1)
        For i As Integer = 0 To vSite.Count - 1
            ArrD(i) = New List(Of String)
            With vSite(i)
                ArrD(i) = New List(Of String)
                ArrD(i).Add(.PierID)
                ArrD(i).Add(.Xp)
                ArrD(i).Add(.Yi)
                ArrD(i).Add(.StartStage)
                ArrD(i).Add(.EndStage)
                ArrD(i).Add(.StartSlot)
                ArrD(i).Add(.EndSlot)
                ArrD(i).Add(.Mirror)
            End With
        Next
        Return ArrD
    End Function

    ''' <summary>
    ''' Saves all three files in turn, each built from the current fields through the same table
    ''' builders used for display.
    ''' </summary>
    Public Shadows Sub Writedata()

        Dim Arr0 As List(Of String) = GetMainArray()
        Dim ArrA() As List(Of String) = GetVPtsArray()
        Dim ArrB() As List(Of String) = GetBasePtsArray()
        Dim ArrC() As List(Of String) = GetPSiteArray()
        Dim ArrD() As List(Of String) = GetVSiteArray(vSite)

        Writedata(Arr0, ArrA, ArrB)
        WritePSite(ArrC)
        WriteVSite(ArrD)
    End Sub


    ''' <summary>
    ''' 输入所有数据
    ''' </summary>
    Public Sub InputData()

        Input()
        InputPSite()
        InputVSite()
    End Sub
    ''' <summary>
    ''' Reads fields in the exact order Writedata writes them: six main values, an outline count
    ''' with x, y and radius per point, then a section count with the same triples. Errors are
    ''' skipped rather than raised, so a short file leaves later fields at their defaults.
    ''' </summary>
    Public Overrides Sub Input()
        If Not IO.File.Exists(FileName) Then Exit Sub

        On Error Resume Next
        FileOpen(1, FileName, OpenMode.Binary)
        ' Starts reading at the first byte of the file.
        Seek(1, 1)
        FileGetObject(1, MaterialIndex)
        FileGetObject(1, NumberIndex)
        FileGetObject(1, StartAnchorIndex)
        FileGetObject(1, EndAnchorIndex)
        FileGetObject(1, Location)
        Dim tt As Integer
        FileGetObject(1, tt)
        ' Only a stored 1 or -1 gives AlignWeb = -1; any other value, including a missing one, gives 0.
        If tt = 1 OrElse tt = -1 Then AlignWeb = -1 Else AlignWeb = 0
        vPts = New Curve
        Dim Count As Integer = 0
        FileGetObject(1, Count)
        Dim i As Integer
        If Count > 0 Then
            vPts.Corner = New List(Of CornerPt)
            For i = 0 To Count - 1
                Dim p As New CornerPt
                FileGetObject(1, p.Pt(0))
                FileGetObject(1, p.Pt(1))
                FileGetObject(1, p.Radius)
                vPts.Corner.Add(p)
            Next
        End If
        Dim Count1 As Integer = 0
        pBasePts = New Curve
        FileGetObject(1, Count1)
        If Count1 > 0 Then
            For i = 0 To Count1 - 1
                Dim p As New CornerPt
                FileGetObject(1, p.Pt(0))
                FileGetObject(1, p.Pt(1))
                FileGetObject(1, p.Radius)
                pBasePts.Corner.Add(p)
            Next
        End If
        ' With fewer than two stored section points, a flat two-point section is built at the
        ' outline's first and last x, with y and radius left at their defaults. This branch reads
        ' vPts.Corner, so it relies on the outline having been loaded.
        If Count1 = 0 OrElse pBasePts Is Nothing OrElse pBasePts.Corner Is Nothing OrElse
                pBasePts.Corner.Count < 2 Then
            pBasePts = New Curve
            Dim p As New CornerPt
            p.Pt(0) = vPts.Corner(0).Pt(0)
            pBasePts.Corner.Add(p)
            p = New CornerPt
            p.Pt(0) = vPts.Corner(vPts.Corner.Count - 1).Pt(0)
            pBasePts.Corner.Add(p)
        Else
            ' Shifts the whole section so that it starts at the outline's start, then snaps its
            ' last point to the outline's end. Example: outline x runs 100 to 900 and section x is
            ' 0, 300, 750. Here d1 = 0, the shift gives 100, 400, 850, and the snap makes it 100,
            ' 400, 900.
            Dim d1 As Double = pBasePts.Corner(0).Pt(0)
            For i = 0 To pBasePts.Corner.Count - 1
                pBasePts.Corner(i).Pt(0) = pBasePts.Corner(i).Pt(0) + vPts.Corner(0).Pt(0) - d1
            Next
            pBasePts.Corner(pBasePts.Corner.Count - 1).Pt(0) = vPts.Corner(vPts.Corner.Count - 1).Pt(0)
        End If
        FileClose(1)
    End Sub


    ''' <summary>
    ''' Reads a count followed by six fields per plane site. If the count is zero or the file is
    ''' missing, pSite is left unchanged.
    ''' </summary>
    Public Sub InputPSite()
        If Not IO.File.Exists(pSiteFileName) Then Exit Sub

        On Error Resume Next
        FileOpen(1, pSiteFileName, OpenMode.Binary)
        Seek(1, 1)
        Dim Count As Integer
        FileGetObject(1, Count)
        Dim i As Integer
        If Count > 0 Then
            pSite = New List(Of PlaneSite)
            For i = 0 To Count - 1
                Dim p As New PlaneSite
                FileGetObject(1, p.WebIDStr)
                FileGetObject(1, p.DZi)
                FileGetObject(1, p.DZj)
                FileGetObject(1, p.StartSaw)
                FileGetObject(1, p.EndSaw)
                FileGetObject(1, p.Mirror)
                pSite.Add(p)
            Next
        End If
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Uses file number 3, so it does not share a handle number with the main and plane-site reads.
    ''' Each row's FileID comes first, matching the DataID that WriteVSite writes before each row.
    ''' </summary>
    Friend Sub InputVSite()
        If Not IO.File.Exists(vSiteFileName) Then Exit Sub

        On Error Resume Next
        FileOpen(3, vSiteFileName, OpenMode.Binary)
        Seek(3, 1)
        Dim Count As Integer
        FileGetObject(3, Count)
        vSite = New List(Of VerticalSite)
        Dim i As Integer
        If Count > 0 Then
            For i = 0 To Count - 1
                Dim p As New VerticalSite
                FileGetObject(3, p.FileID)
                FileGetObject(3, p.PierID)
                FileGetObject(3, p.Xp)
                FileGetObject(3, p.Yi)
                FileGetObject(3, p.StartStage)
                FileGetObject(3, p.EndStage)
                FileGetObject(3, p.StartSlot)
                FileGetObject(3, p.EndSlot)
                FileGetObject(3, p.Mirror)
                vSite.Add(p)
            Next
        End If
        FileClose(3)
        ' The warning appears only when the file exists but yields no rows; a missing file exits
        ' earlier without a message.
        If vSite Is Nothing OrElse vSite.Count = 0 Then
            MsgBox("没有竖肢孔位数据")
        End If
    End Sub

    ''' <summary>
    ''' Writes a row count before each point block, so an empty or missing table is written as count
    ''' 0. Only columns 1 to 3 of each row are saved.
    ''' </summary>
    Public Shadows Sub Writedata(ByVal Arr0 As List(Of String), ByVal ArrA() As List(Of String), ByVal ArrB() As List(Of String))

        Try

        FileOpen(2, FileName, OpenMode.Binary)
        Dim i As Integer
        For i = 0 To 5
            FilePutObject(2, Arr0(i))
        Next
        Dim n As Integer = If(ArrA Is Nothing OrElse ArrA.Length = 0, 0, UBound(ArrA) + 1)
        FilePutObject(2, n)
        If n > 0 Then
            For i = 0 To n - 1
                FilePutObject(2, ArrA(i)(1))
                FilePutObject(2, ArrA(i)(2))
                FilePutObject(2, ArrA(i)(3))
            Next
        End If
        n = If(ArrB Is Nothing OrElse ArrB.Length = 0, 0, UBound(ArrB) + 1)
        FilePutObject(2, n)
        If n > 0 Then
            For i = 0 To n - 1
                FilePutObject(2, ArrB(i)(1))
                FilePutObject(2, ArrB(i)(2))
                FilePutObject(2, ArrB(i)(3))
            Next
        End If

        Finally
            FileClose(2)
        End Try
    End Sub

    Public Sub WritePSite(ByVal ArrC() As List(Of String))
        FileOpen(2, pSiteFileName, OpenMode.Binary)

        Dim n As Integer = 0
        If Not ArrC Is Nothing AndAlso ArrC.Length > 0 Then n = UBound(ArrC) + 1
        FilePutObject(2, n)
        If n > 0 Then
            For j As Integer = 0 To n - 1
                FilePutObject(2, ArrC(j)(0))
                FilePutObject(2, ArrC(j)(1))
                FilePutObject(2, ArrC(j)(2))
                FilePutObject(2, ArrC(j)(3))
                FilePutObject(2, ArrC(j)(4))
                FilePutObject(2, ArrC(j)(5))
            Next
        End If
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Writes DataID as each row's file identifier, followed by the eight table columns. InputVSite
    ''' reads back the same nine values per row.
    ''' </summary>
    Public Sub WriteVSite(ByVal ArrD() As List(Of String))
        FileOpen(4, vSiteFileName, OpenMode.Binary)

        Dim i As Integer

        Dim n As Integer = 0
        If Not ArrD Is Nothing Then n = UBound(ArrD) + 1
        FilePutObject(4, n)
        If n > 0 Then
            For j As Integer = 0 To n - 1
                FilePutObject(4, DataID)
                For i = 0 To 7
                    FilePutObject(4, ArrD(j)(i))
                Next
            Next
        End If

        FileClose(4)
    End Sub

    ''' <summary>
    ''' Gathers section radii first and then outline radii, keeping only values above 1.0 and
    ''' holding at most 1001 entries. The array is trimmed to the number found before RejectSame is
    ''' applied; Nothing is returned when no radius qualifies.
    ''' </summary>
    Public Function GetRadius() As Double()
        Dim Radius(1000) As Double
        Dim j As Integer
        If Not pBasePts Is Nothing Then
            For i As Integer = 0 To pBasePts.Corner.Count - 1

                If pBasePts.Corner(i).Radius > 1.0# Then
                    Radius(j) = pBasePts.Corner(i).Radius
                    j += 1
                End If
            Next
        End If
        If Not vPts Is Nothing Then
            For i As Integer = 0 To vPts.Corner.Count - 1

                If vPts.Corner(i).Radius > 1.0# Then
                    Radius(j) = vPts.Corner(i).Radius
                    j += 1
                End If
            Next
        End If
        If j > 0 Then
            ReDim Preserve Radius(j - 1)
            Radius = Maths.Array.RejectSame(Radius, 0.01)
        Else
            Radius = Nothing
        End If

        Return Radius
    End Function

    ''' <summary>
    ''' Shows a separate message for each problem it finds. The ordering checks report every
    ''' out-of-order pair, so an unsorted outline can raise several messages.
    ''' </summary>
    Private Sub CheckData()
        If MaterialIndex = "" Then MsgBox("没有指定材料代号")
        If NumberIndex = "" Then MsgBox("没有指定零件编号")
        If StartAnchorIndex = "" Then MsgBox("没有指定开始锚点")
        If EndAnchorIndex = "" Then MsgBox("没有指定终止锚点")
        If vPts Is Nothing OrElse vPts.Corner Is Nothing OrElse vPts.Corner.Count <= 1 Then
            MsgBox("构件" & DataID & "没有轮廓线数据")
        Else
            For i As Integer = 1 To vPts.Corner.Count - 1
                If vPts.Corner(i).Pt(0) < vPts.Corner(i - 1).Pt(0) Then
                    MsgBox("构件" & DataID & "轮廓线数据必须是由始端到终端的顺序")
                End If
            Next
        End If

        ' An absent or empty section passes this check; only a section with exactly one point, or
        ' with a decreasing x, is reported.
        If Not pBasePts Is Nothing AndAlso Not pBasePts.Corner Is Nothing Then
            If pBasePts.Corner.Count = 1 Then
                MsgBox("构件" & DataID & "截面必须有两个及两个以上的点")
            ElseIf pBasePts.Corner.Count > 1 Then
                For i As Integer = 1 To pBasePts.Corner.Count - 1
                    If pBasePts.Corner(i).Pt(0) < pBasePts.Corner(i - 1).Pt(0) Then
                        MsgBox("构件" & DataID & "截面数据必须是由始端到终端的顺序")
                    End If
                Next
            End If
        End If
        If pSite Is Nothing OrElse pSite.Count = 0 Then MsgBox("没有螺栓作业线孔位数据")
    End Sub
    ''' <summary>
    ''' Applies the same rules as CheckData, silently. An empty code, an outline with fewer than two
    ''' points, a one-point or unsorted section, or no plane sites each make it return False.
    ''' </summary>
    Public Function CheckDataOK() As Boolean
        CheckDataOK = True
        If MaterialIndex = "" Then CheckDataOK = False
        If NumberIndex = "" Then CheckDataOK = False
        If StartAnchorIndex = "" Then CheckDataOK = False
        If EndAnchorIndex = "" Then CheckDataOK = False
        If vPts Is Nothing OrElse vPts.Corner Is Nothing OrElse vPts.Corner.Count <= 1 Then
            CheckDataOK = False
        Else
            For i As Integer = 1 To vPts.Corner.Count - 1
                If vPts.Corner(i).Pt(0) < vPts.Corner(i - 1).Pt(0) Then
                    CheckDataOK = False
                    Exit For
                End If
            Next
        End If

        If Not pBasePts Is Nothing AndAlso Not pBasePts.Corner Is Nothing Then
            If pBasePts.Corner.Count = 1 Then
                CheckDataOK = False
            ElseIf pBasePts.Corner.Count > 1 Then
                For i As Integer = 1 To pBasePts.Corner.Count - 1
                    If pBasePts.Corner(i).Pt(0) < pBasePts.Corner(i - 1).Pt(0) Then
                        CheckDataOK = False
                        Exit For
                    End If
                Next
            End If
        End If
        If pSite Is Nothing OrElse pSite.Count = 0 Then CheckDataOK = False
    End Function

    ''' <summary>
    ''' Builds the copy with the parameterless constructor. Curves and plane sites are copied
    ''' through their own Copy methods; every other field is assigned directly.
    ''' </summary>
    Public Function Copy() As PreShape
        Dim p As New PreShape
        p.UserID = Me.UserID
        p.BeamDir = Me.BeamDir
        p.BeamID = Me.BeamID
        p.DataID = Me.DataID
        p.NumberIndex = Me.NumberIndex
        p.MaterialIndex = Me.MaterialIndex
        p.AlignWeb = Me.AlignWeb
        If Not vPts Is Nothing Then p.vPts = vPts.Copy
        If Not pBasePts Is Nothing Then p.pBasePts = Me.pBasePts.Copy
        If Not pSite Is Nothing Then
            p.pSite = New List(Of PlaneSite)
            For i As Integer = 0 To pSite.Count - 1
                Dim p1 As PlaneSite = pSite(i).Copy
                p.pSite.Add(p1)
            Next
        End If
        If Not vSite Is Nothing Then p.vSite = New List(Of VerticalSite)(vSite)
        p.Location = Location
        p.StartAnchorIndex = StartAnchorIndex
        p.EndAnchorIndex = EndAnchorIndex
        p.MaterialIndex = MaterialIndex

        Return p
    End Function

End Class
