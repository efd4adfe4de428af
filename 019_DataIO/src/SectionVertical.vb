Imports Entity
Imports Shape
Imports Maths

#Region "Study.Hull"
''' <summary>
''' 船型参考线资料
''' </summary>
Public Class VerticalSite

    '' <summary>
    '' 档案编号
    '' </summary>
    Public FileID As String

    '' <summary>
    '' 墩号
    '' </summary>
    Public PierID As Integer

    '' <summary>
    '' 精轧参考线
    '' </summary>
    Public Xp As Double

    '' <summary>
    '' 热轧参考线
    '' </summary>
    Public Xi As Double

    '' <summary>
    '' 第一刀高度(热轧面基准)
    '' </summary>
    Public Yi As Double

    '' <summary>
    '' 开始段数
    '' </summary>
    Public StartStage As Integer

    '' <summary>
    '' 结束段数
    '' </summary>
    Public EndStage As Integer

    '' <summary>
    '' 开始槽名
    '' </summary>
    Public StartSlot As String

    '' <summary>
    '' 结束槽名
    '' </summary>
    Public EndSlot As String

    '' <summary>
    '' 船型参考线是否要对称(0=不对称,1=对称)
    '' </summary>
    Public Mirror As Integer

    ''' <summary>
    ''' Converts reference-line records between objects and string rows, loads and saves them per
    ''' data file, and computes their absolute X positions; it also stores the base point and anchor
    ''' points of a side anchor block in a binary file. PreSite.Input collects every record from
    ''' each "hull" data file through PreShape. Write regroups the records by FileID and hands each
    ''' group back to a PreShape to save. GetArray and GetData keep one shared column order (index,
    ''' FileID, PierID, Xp, Yi, StartStage, EndStage, StartSlot, EndSlot, Mirror). Xi and MirrorX
    ''' are never stored; GetXi fills them from a BeamSize. MirrorX is filled by GetXi with the
    ''' pier's absolute X at offset 0, while Xi uses offset Xp.
    ''' </summary>
    Public MirrorX As Double
End Class

''' <summary>
''' 前处理船型资料
''' </summary>
Public Class PreSite
    Inherits BeamSize

    '' <summary>
    '' 船型参考线资料
    '' </summary>
    Public Site As List(Of VerticalSite)

    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' 取得船型参考线资料
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array0 = Nothing
        ArrayA = Nothing
        ArrayB = Nothing

        '' 船型参考线资料
        If Site IsNot Nothing AndAlso Site.Count >= 1 Then
            ' ArrayA gets one row per record; with no records all three outputs stay Nothing.
            ReDim ArrayA(Site.Count - 1)
            For i As Integer = 0 To Site.Count - 1
                ArrayA(i) = New List(Of String)
                With Site(i)
                    ' Column 0 is a 1-based row number, so the second record's row starts with 2;
                    ' GetData skips this column and reads fields from index 1.
                    ArrayA(i).Add(i + 1)
                    ArrayA(i).Add(.FileID)
                    ArrayA(i).Add(.PierID)
                    ArrayA(i).Add(.Xp)
                    ArrayA(i).Add(.Yi)
                    ArrayA(i).Add(.StartStage)
                    ArrayA(i).Add(.EndStage)
                    ArrayA(i).Add(.StartSlot)
                    ArrayA(i).Add(.EndSlot)
                    ArrayA(i).Add(.Mirror)
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Site from rows in the column order written by GetArray. Each cell is converted
    ''' implicitly, so text that is not numeric in a numeric column raises a conversion error.
    ''' Array0 and ArrayB are not read.
    ''' </summary>
    Friend Overrides Sub GetData(ByVal Array0 As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        Dim i As Integer
        Dim VS As VerticalSite

        '' 船型参考线资料
        Site = Nothing
        ' With no rows, Site is left Nothing rather than empty.
        If ArrayA IsNot Nothing AndAlso ArrayA.Length >= 1 Then
            Site = New List(Of VerticalSite)

            For i = 0 To UBound(ArrayA)
                VS = New VerticalSite
                With VS
                    .FileID = ArrayA(i)(1)
                    .PierID = ArrayA(i)(2)
                    .Xp = ArrayA(i)(3)
                    .Yi = ArrayA(i)(4)
                    .StartStage = ArrayA(i)(5)
                    .EndStage = ArrayA(i)(6)
                    .StartSlot = ArrayA(i)(7)
                    .EndSlot = ArrayA(i)(8)
                    .Mirror = ArrayA(i)(9)
                End With
                Site.Add(VS)
            Next
        End If
    End Sub

    ''' <summary>
    ''' 从资料表中取得数据
    ''' </summary>
    Public Overrides Sub Input()

        Dim Files() As String
        Dim b As Integer, i As Integer

        ' Only files under this beam's data path whose names match "hull" are gathered; Site
        ' starts empty, so it is empty rather than Nothing when none are found.
        Dim FileDir As String = BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay)
        Files = Maths.Files.GetDirFiles(FileDir, "hull")

        '' 船型参考线资料
        Site = New List(Of VerticalSite)
        If Files IsNot Nothing AndAlso Files.Length >= 1 Then

            For i = 0 To UBound(Files)
                ' Drops the last eight characters so the rest can serve as PreShape.DataID; a name
                ' left empty is skipped.
                Files(i) = Mid(Files(i), 1, Len(Files(i)) - 8)

                If Files(i) <> "" Then
                    Dim PreShape As New PreShape(UserID, BeamDir, BeamID, RailWay)
                    PreShape.DataID = Files(i)

                    ' Each data file is loaded by its own PreShape, and its vSite records are
                    ' appended in file order, so Site mixes records from every file.
                    PreShape.Input()
                    If PreShape.vSite IsNot Nothing AndAlso PreShape.vSite.Count >= 1 Then
                        For b = 0 To PreShape.vSite.Count - 1
                            Site.Add(PreShape.vSite(b))
                        Next
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' 将船型资料写入档案中
    ''' </summary>
    Sub WriteData()
        Write()
    End Sub
    Public Overrides Sub Write()
        Dim i As Integer

        ' Any runtime error skips to the next statement, so a failure while saving one FileID
        ' group does not stop the remaining groups.
        On Error Resume Next

        '' 船型参考线
        Dim FileID() As String = Nothing
        Dim ArrayA() As List(Of String) = Nothing

        If Site IsNot Nothing AndAlso Site.Count >= 1 Then
            ReDim FileID(Site.Count - 1)
            For i = 0 To Site.Count - 1
                FileID(i) = Site(i).FileID
            Next
            ' The FileIDs taken from Site pass through RejectSame, and each resulting ID gets one
            ' PreShape and one WriteVSite call.
            FileID = Maths.Array.RejectSame(FileID)
            For i = 0 To UBound(FileID)
                Dim PreShape As New PreShape(UserID, BeamDir, BeamID, RailWay)
                PreShape.DataID = FileID(i)
                ' The group handed to PreShape holds copies, so PreShape never holds Site's own
                ' objects.
                PreShape.vSite = GetVSite(FileID(i))
                ArrayA = PreShape.GetVSiteArray(PreShape.vSite)
                PreShape.WriteVSite(ArrayA)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns new copies of the records whose FileID matches exactly, in Site order. Xi and
    ''' MirrorX are not copied, so the saved group carries only the stored columns. Site must not be
    ''' Nothing here.
    ''' </summary>
    Private Function GetVSite(ByVal FileID As String) As List(Of VerticalSite)
        Dim i As Integer
        Dim VS As VerticalSite
        GetVSite = New List(Of VerticalSite)
        For i = 0 To Site.Count - 1
            If Site(i).FileID <> FileID Then Continue For
            VS = New VerticalSite()
            VS.FileID = Site(i).FileID
            VS.PierID = Site(i).PierID
            VS.Xp = Site(i).Xp
            VS.Yi = Site(i).Yi
            VS.StartStage = Site(i).StartStage
            VS.EndStage = Site(i).EndStage
            VS.StartSlot = Site(i).StartSlot
            VS.EndSlot = Site(i).EndSlot
            VS.Mirror = Site(i).Mirror
            GetVSite.Add(VS)
        Next
    End Function

    ''' <summary>
    ''' 取得各船型参考线绝对坐标
    ''' </summary>
    Public Shared Sub GetXi(ByVal Size As BeamSize, ByRef vSite As List(Of VerticalSite))
        Dim a As VerticalSite
        Dim d As VerticalSite
        Dim i As Integer

        ' An empty or missing list is left unchanged.
        If vSite Is Nothing OrElse vSite.Count = 0 Then Exit Sub

        For i = 0 To vSite.Count - 1
            a = vSite(i)
            d = New VerticalSite
            ' VerticalSite is a class, so d is the same object as vSite(i), and the record is
            ' updated in place. For PierID 3 and Xp 2.5, MirrorX = GetAbsoluteX(3, 0) and Xi =
            ' GetAbsoluteX(3, 2.5).
            d = vSite(i)
            d.MirrorX = Size.GetAbsoluteX(a.PierID, 0)
            d.Xi = Size.GetAbsoluteX(a.PierID, a.Xp)
            vSite(i) = d
        Next
    End Sub
End Class

''' <summary>
''' 侧角隔舱模块资料
''' </summary>
Public Class SideAnchorBlock

    '' <summary>
    '' 侧角隔舱基准点
    '' </summary>
    Public Pt0() As Double

    '' <summary>
    '' 侧角隔舱定位点资料
    '' </summary>
    Public Pts As List(Of Point)

    '' <summary>
    '' 侧固定角钢独立形状
    '' </summary>
    Public SideLine As Pline

    Friend UserID As String
    Friend BeamDir As String
    Friend BeamID As String
    Friend RailWay As Boolean
    Friend FileID As String

    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean, ByVal FileID As String)
        Me.UserID = UserID
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
        Me.FileID = FileID
    End Sub

    Public Overridable ReadOnly Property FileName() As String
        Get
            ' Each block is kept in its own "<FileID>.san" file under the beam's data path.
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\" & FileID & ".san"
        End Get
    End Property

    Public Property StartSide() As Boolean
    Public Property CenterLine() As Line
    Public Property X0() As Double

    ''' <summary>
    ''' 取得侧角隔舱模块资料
    ''' </summary>
    Public Function GetArray() As List(Of String)

        ' Row 0 is the base point as "x,y", and every later row is one anchor point; only the
        ' first two coordinates are kept. With no anchor points the result is Nothing even when a
        ' base point exists.
        GetArray = New List(Of String)

        '' 侧角隔舱模块基准点及定位点资料
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing

        ' Makes sure Pt0 has three elements before reading it; if Pt0 was Nothing, it becomes a
        ' zero-filled array.
        ReDim Preserve Pt0(2)

        GetArray.Add(Pt0(0) & "," & Pt0(1))

        For i As Integer = 0 To Pts.Count - 1
            GetArray.Add(Pts(i).Pt(0) & "," & Pts(i).Pt(1))
        Next
    End Function

    ''' <summary>
    ''' Reads rows in the layout made by GetArray. A base-point row with fewer than two numbers
    ''' leaves Pt0 as it was. Point rows with fewer than two numbers are dropped, so Pts can end up
    ''' shorter than Array.Count - 1.
    ''' </summary>
    Public Sub GetData(ByVal Array As List(Of String))
        Dim i As Integer
        Dim ArrayA() As Double
        Dim P0 As Point

        On Error Resume Next

        '' 侧角隔舱模块基准点及定位点资料
        Dim S As String = CStr(Array(0))
        ArrayA = Maths.Array.ApartDouble(S, False)

        If ArrayA IsNot Nothing AndAlso ArrayA.Length >= 2 Then
            ReDim Pt0(2)
            Pt0(0) = ArrayA(0)
            Pt0(1) = ArrayA(1)
        End If

        Pts = New List(Of Point)
        For i = 1 To Array.Count - 1
            ArrayA = Maths.Array.ApartDouble(Array(i), False)
            If ArrayA IsNot Nothing AndAlso ArrayA.Length >= 2 Then
                P0 = New Point
                P0.Pt(0) = ArrayA(0)
                P0.Pt(1) = ArrayA(1)
                Pts.Add(P0)
            End If
        Next
    End Sub

    Public Sub Input()
        Dim FileNO As Integer
        Dim m As Integer
        Dim Pt As Point

        ' When the file is missing, Pt0 and Pts keep their current values.
        If Not IO.File.Exists(FileName) Then Exit Sub
        On Error Resume Next

        ReDim Pt0(2)

        Pts = New List(Of Point)

        ' Reads the layout written by Write: two Doubles for the base point, an Integer count,
        ' then one pair of Doubles for each point. Seek 1 is the first byte of the file.
        FileOpen(3, FileName, OpenMode.Binary)
        '' 侧角隔舱模块基准点及定位点资料
        Seek(3, 1)
        FileGetObject(3, Pt0(0))
        FileGetObject(3, Pt0(1))
        FileGetObject(3, m)
        If m > 0 Then
            Dim ArrayA(2) As Double
            For FileNO = 0 To m - 1
                FileGetObject(3, ArrayA(0))
                FileGetObject(3, ArrayA(1))
                Pt = New Point
                ' ArrayA is reused on every pass, so each Point gets its own cloned array; without
                ' the clone, all the points would share the last pair read.
                Pt.Pt = ArrayA.Clone
                Pts.Add(Pt)
            Next
        End If
        FileClose(3)
    End Sub

    Public Sub Write()
        Dim FileNO As Integer
        Dim m As Integer

        On Error Resume Next

        ' Writes the layout that Input reads. The count is always written, and the point pairs
        ' only when at least one point exists.
        ReDim Preserve Pt0(2)
        FileOpen(2, FileName, OpenMode.Binary)

        FilePutObject(2, Pt0(0))
        FilePutObject(2, Pt0(1))

        '' 侧角隔舱模块基准点及定位点资料(计算用数据)
        If Pts IsNot Nothing AndAlso Pts.Count > 0 Then
            m = Pts.Count
            FilePutObject(2, m)
            For FileNO = 0 To m - 1
                FilePutObject(2, Pts(FileNO).Pt(0))
                FilePutObject(2, Pts(FileNO).Pt(1))
            Next
        Else
            FilePutObject(2, m)
        End If
        FileClose(2)
    End Sub
End Class

#End Region
