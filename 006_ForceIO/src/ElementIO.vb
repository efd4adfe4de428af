Imports System.IO
Imports ElementForce
Imports DataIO
Imports Maths
Imports Entity

''' <summary>
''' 单元文件读写
''' </summary>
Public Class ElementIO
    ''' <summary>
    ''' Beam identity that every result path is built from; it is set only in the constructor.
    ''' </summary>
    Dim _Size As BeamSize

    Public Sub New(ByVal Size As BeamSize)
        _Size = Size
    End Sub

    ''' <summary>
    ''' Does nothing when StageResultOn is False. Otherwise it makes sure the result folder
    ''' exists, passes it to DeleteDir, then creates it again so the folder is there for the
    ''' writers that follow.
    ''' </summary>
    Public Sub ClearPath()

        '清空目录
        If StageResultOn = False Then Exit Sub

        ' From here on, a failing MkDir or DeleteDir call is skipped and the next step still
        ' runs, so this method does not raise errors from these steps.
        On Error Resume Next
        If Directory.Exists(FilePath) = False Then MkDir(FilePath)
        If Directory.Exists(FilePath) = True Then Files.DeleteDir(FilePath)
        MkDir(FilePath)

    End Sub

    Public ReadOnly Property FilePath() As String
        Get
            ' Built from the user, directory, beam ID and railway of _Size, with a trailing
            ' backslash so element or bind IDs can be appended directly.
            Return BeamMain.GetForceResultPath(_Size.UserID, _Size.BeamDir, _Size.BeamID, _Size.RailWay) & "\"
        End Get
    End Property
    ''' <summary>
    ''' 每个节段单元的名称
    ''' </summary>
    Default Public ReadOnly Property SecPropertyFile(ByVal EleID As String) As String
        Get
            SecPropertyFile = FilePath & EleID & "\"
        End Get
    End Property

    Public ReadOnly Property BindFile(ByVal BindID As String) As String
        Get
            BindFile = FilePath & BindID & "\"
        End Get
    End Property

    ''' <summary>
    ''' Writes each element in list order, one binary file per element; elements that cannot be
    ''' written are filtered out inside WriteEles.
    ''' </summary>
    Public Sub WriteElement(ByVal Eles As List(Of ElementForce.Element2D))
        '写入单元中
        For i As Integer = 0 To Eles.Count - 1
            WriteEles(Eles(i))
        Next
    End Sub

    Public Sub WriteBindvPLine(ByVal Binds As List(Of PreBind))
        '写入单元中
        If Binds Is Nothing Then Exit Sub
        ' An empty list returns early, just as a missing list does.
        If Binds.Count = 0 Then Exit Sub
        For i As Integer = 0 To Binds.Count - 1
            WriteBind(Binds(i))
        Next
    End Sub

    ''' <summary>
    ''' 两节点间的Section
    ''' </summary>
    Private Sub WriteEles(ByVal Ele As Element2D)

        ' No file is written when stage output is off, or when the element or either end
        ' section is missing.
        If StageResultOn = False Then Exit Sub
        If Ele Is Nothing Then Exit Sub
        If Ele.SectionI Is Nothing Then Exit Sub
        If Ele.SectionJ Is Nothing Then Exit Sub

        '写成一个二进制文件
        Dim File As String = SecPropertyFile(Ele.ID)

        ' Fixed file number 3 is used, so only one element file is open at a time.
        ' FilePutObject writes each value in sequence, so a reader must take them back in
        ' exactly this order.
        FileOpen(3, File, OpenMode.Binary)
        Try
        ' The file starts with five material values: E, then the four strength values.
        FilePutObject(3, Ele.MainMat.E)
        FilePutObject(3, Ele.MainMat.fck_fc)
        FilePutObject(3, Ele.MainMat.ftk_fct)
        FilePutObject(3, Ele.MainMat.fcd_fs)
        FilePutObject(3, Ele.MainMat.ftd_fs_)
        ' The I-end block holds position, top and bottom Y, then Y0, A and IZ for SecV and
        ' then for SecH.
        With Ele.SectionI
            FilePutObject(3, .SecX0)
            FilePutObject(3, .SecTopY)
            FilePutObject(3, .SecBottomY)
            FilePutObject(3, .SecV.Y0)
            FilePutObject(3, .SecV.A)
            FilePutObject(3, .SecV.IZ)
            FilePutObject(3, .SecH.Y0)
            FilePutObject(3, .SecH.A)
            FilePutObject(3, .SecH.IZ)
            ' The web table is written only when WebYi has entries. Its row count comes first,
            ' followed by four values per row; for example, 3 webs give Row = 3 and then 12
            ' values. Without webs, no count is written and the J block follows at once.
            If .SecV.WebYi IsNot Nothing AndAlso .SecV.WebYi.Length > 0 Then
                Dim Row As Integer = UBound(.SecV.WebYi) + 1
                FilePutObject(3, Row)
                For i As Integer = 0 To Row - 1
                    FilePutObject(3, .SecV.WebYi(i))
                    FilePutObject(3, .SecV.WebWidth(i))
                    FilePutObject(3, .SecV.WebSi(i))
                    ' SecH.WebSi is read with the same index as the SecV arrays, so it must
                    ' have at least Row entries.
                    FilePutObject(3, .SecH.WebSi(i))
                Next
            End If
        End With
        With Ele.SectionJ
            FilePutObject(3, .SecX0)
            FilePutObject(3, .SecTopY)
            FilePutObject(3, .SecBottomY)
            FilePutObject(3, .SecV.Y0)
            FilePutObject(3, .SecV.A)
            FilePutObject(3, .SecV.IZ)
            FilePutObject(3, .SecH.Y0)
            FilePutObject(3, .SecH.A)
            FilePutObject(3, .SecH.IZ)
            If .SecV.WebYi IsNot Nothing AndAlso .SecV.WebYi.Length > 0 Then
                Dim Row As Integer = UBound(.SecV.WebYi) + 1
                FilePutObject(3, Row)
                For i As Integer = 0 To Row - 1
                    FilePutObject(3, .SecV.WebYi(i))
                    FilePutObject(3, .SecV.WebWidth(i))
                    FilePutObject(3, .SecV.WebSi(i))
                    FilePutObject(3, .SecH.WebSi(i))
                Next
            End If
        End With
        Finally
        ' Closing releases file number 3 for the next element.
        FileClose(3)
        End Try

    End Sub

    Private Sub WriteBind(ByVal Bind As PreBind)

        If StageResultOn = False Then Exit Sub
        If Bind Is Nothing Then Exit Sub
        If Bind.vPline Is Nothing Then Exit Sub

        '写成一个二进制文件
        Dim File As String = BindFile(Bind.ID)

        ' File number 2 is used for tendon polylines.
        FileOpen(2, File, OpenMode.Binary)
        With Bind.vPline
            ' Points are written only when there are at least two: a count, then an X,Y pair
            ' per point. For example, 4 points give 4 followed by 8 values. With fewer points,
            ' the file is created but left empty.
            If .Pts IsNot Nothing AndAlso .Pts.Count > 1 Then
                FilePutObject(2, .Pts.Count)
                For i As Integer = 0 To .Pts.Count - 1
                    FilePutObject(2, .Pts(i).Pt(0))
                    FilePutObject(2, .Pts(i).Pt(1))
                Next
            End If
        End With
        FileClose(2)

    End Sub
End Class

Public Class StageEleSectionIO
    Inherits StagePreStressIO
    ''' <summary>
    ''' DataID and Suffix are set after the base constructor runs; FileName comes from the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize, ByVal StageID As String)
        MyBase.New(Size, StageID)
        DataID = "Element2D_Section.txt"
        Suffix = "单元几何信息"
    End Sub

    Public Sub WriteElementSection(ByVal StageEles As List(Of Element2D))
        If StageResultOn = False Then Exit Sub
        ' SortEle reorders the caller's list in place, by ascending ID.
        Call SortEle(StageEles)
        ' With no elements, nothing is written and any existing file is left unchanged.
        If StageEles.Count = 0 Then Exit Sub
        Dim Src As String = ""
        For i As Integer = 0 To StageEles.Count - 1
            ' The minimum web width starts at 100, so the value written is never above 100.
            ' For example, widths 0.5 and 0.8 give 0.5.
            Dim WebWidth As Double = 100.0#
            If StageEles(i).SectionI.SecV.WebWidth IsNot Nothing Then
            For j As Integer = 0 To UBound(StageEles(i).SectionI.SecV.WebWidth)
                WebWidth = Math.Min(WebWidth, StageEles(i).SectionI.SecV.WebWidth(j))
            Next
            End If
            Dim Height As Double = StageEles(i).SectionI.BeamH

            Src = Src & StageEles(i).ID & Space
            Src = Src & StageEles(i).NI & Space
            ' FormatNumber uses fixed decimals with digit grouping switched on, so large
            ' values get group separators, e.g. 1234.5 becomes 1,234.500.
            Src = Src & FormatNumber(StageEles(i).PtI(0), 3, True) & Space
            Src = Src & FormatNumber(Height, 3, True) & Space
            Src = Src & FormatNumber(WebWidth, 3, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionI.SecM.A, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionI.SecH.A, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionI.SecH.IZ, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionI.SecH.Y0, 3, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionI.SecH.Y0 + Height, 3, True) & EnterKey

            WebWidth = 100.0#
            If StageEles(i).SectionJ.SecV.WebWidth IsNot Nothing Then
            For j As Integer = 0 To UBound(StageEles(i).SectionJ.SecV.WebWidth)
                WebWidth = Math.Min(WebWidth, StageEles(i).SectionJ.SecV.WebWidth(j))
            Next
            End If
            Height = StageEles(i).SectionJ.BeamH

            ' The J-end line repeats the element ID, paired with NJ and PtJ.
            Src = Src & StageEles(i).ID & Space
            Src = Src & StageEles(i).NJ & Space
            Src = Src & FormatNumber(StageEles(i).PtJ(0), 3, True) & Space
            Src = Src & FormatNumber(Height, 3, True) & Space
            Src = Src & FormatNumber(WebWidth, 3, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionJ.SecM.A, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionJ.SecH.A, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionJ.SecH.IZ, 6, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionJ.SecH.Y0, 3, True) & Space
            Src = Src & FormatNumber(StageEles(i).SectionJ.SecH.Y0 + Height, 3, True) & EnterKey
        Next
        ' The whole table replaces the file's previous contents.
        File.WriteAllText(FileName, Src)
    End Sub

    Private Sub SortEle(ByVal Eles As List(Of Element2D))
        If StageResultOn = False Then Exit Sub
        ' A pairwise exchange sort: after pass i, position i holds the smallest remaining ID.
        ' It takes O(n²) comparisons.
        For i As Integer = 0 To Eles.Count - 2
            For j As Integer = i + 1 To Eles.Count - 1
                If Eles(j).ID < Eles(i).ID Then
                    Dim Temp As Element2D = Eles(j)
                    Eles(j) = Eles(i)
                    Eles(i) = Temp
                End If
            Next
        Next
    End Sub

    Public Function InputFile() As String
        Dim Have As Boolean = File.Exists(FileName)
        ' Returns Nothing when the stage file does not exist, otherwise its full text.
        If Have = False Then Return Nothing
        Return My.Computer.FileSystem.ReadAllText(FileName)
    End Function

    Public Function Input() As List(Of String)()
        Dim Have As Boolean = File.Exists(FileName)
        If Have = False Then Return Nothing
        Dim Src As String = My.Computer.FileSystem.ReadAllText(FileName)
        ' GetStageEleSection indexes the result as rows of fields, Data(row)(column).
        Dim Data() As List(Of String) = Maths.Array.GetArray(Src)
        Return Data
    End Function

    ''' <summary>
    ''' 读取阶段单元截面信息
    ''' </summary>
    Public Function GetStageEleSection(ByVal Ele As ElementForce.DataElement) As List(Of ElementForce.Force)
        ' When stage output is off, the function returns Nothing.
        If StageResultOn = False Then Exit Function
        Dim Data() As List(Of String) = Input()
        If Data Is Nothing Then Return Nothing
        Dim Length As Integer = UBound(Data) + 1
        GetStageEleSection = New List(Of ElementForce.Force)
        For i As Integer = 0 To UBound(Data) Step 2
            If Data(i)(0) = "" OrElse Data(i)(0) = "" Then Continue For
            Dim Temp As New Force
            ReDim Temp.Fi(2)
            ReDim Temp.Fj(2)
            If Data(i)(0) = "" Then Continue For
            Temp.EleID = CInt(Data(i)(0))
            ' Node numbers come from the model element, not from file column 1. Ele.Eles is
            ' indexed by EleID - 1, so ID 5 reads Eles(4), which assumes IDs are 1-based
            ' positions.
            Temp.NI = Ele.Eles(Temp.EleID - 1).NI
            Temp.NJ = Ele.Eles(Temp.EleID - 1).NJ
            Temp.Fi(0) = CDbl(Data(i)(6))
            Temp.Fi(1) = CDbl(Data(i)(7))
            Temp.Fi(2) = CDbl(Data(i)(8))

            Temp.Fj(0) = CDbl(Data(i + 1)(6))
            Temp.Fj(1) = CDbl(Data(i + 1)(7))
            Temp.Fj(2) = CDbl(Data(i + 1)(8))

            GetStageEleSection.Add(Temp)
        Next
    End Function

End Class
