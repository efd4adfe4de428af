Imports Entity.Block.category.impletation
Imports Entity.Maths.category
Imports ElementForce
Imports DataIO
Imports system.io
Imports Entity

Public Class ForceResultFile
    Friend Beam As BeamSize
    Friend GroupId As String
    Private _DataID As String
    ''' <summary>
    ''' Stores the beam and the group id used to build FilePath; DataID stays unset until a per-load
    ''' file is written or read.
    ''' </summary>
    Sub New(Size As BeamSize, GroupID As String)
        Beam = Size
        Me.GroupId = GroupID
    End Sub
    ''' <summary>
    ''' Selects which per-load file FileName points to. WriteItemFile, InputFile and InputArray
    ''' overwrite it as a side effect, so it always holds the last load type touched.
    ''' </summary>
    Property DataID As String
        Get
            Return _DataID
        End Get
        Set(value As String)
            _DataID = value
        End Set
    End Property
    ''' <summary>
    ''' Deletes only files matching *.txt in the group folder, which includes the summary file.
    ''' Per-load .id files do not match the pattern and are kept.
    ''' </summary>
    Sub ClearPath()
        Dim names As String()
        ' If the folder does not exist, GetFiles raises an error that is ignored, names stays
        ' Nothing and the method exits without deleting anything.
        On Error Resume Next
        names = IO.Directory.GetFiles(FilePath, "*.txt")
        If names Is Nothing Then Exit Sub
        For Each Name As String In names
            File.Delete(Name)
        Next
    End Sub
    ''' <summary>
    ''' The trailing backslash matters: FileName0 and FileName append straight onto it, so both
    ''' files land inside the group's folder.
    ''' </summary>
    ReadOnly Property FilePath As String
        Get
            FilePath = BeamMain.GetForceResultPath(Beam.UserID, Beam.BeamDir, Beam.BeamID, Beam.RailWay) & "\" & GroupId & "\"
        End Get
    End Property
    ''' <summary>
    ''' Both suffixes are overridable, so a derived class can change the extension of the summary
    ''' file or the per-load files without touching the write or read code.
    ''' </summary>
    Overridable ReadOnly Property Suffix0 As String
        Get
            Suffix0 = ".txt"
        End Get
    End Property
    Overridable ReadOnly Property Suffix() As String
        Get
            Suffix = ".id"
        End Get
    End Property
    ''' <summary>
    ''' The result is FilePath followed directly by Suffix0, so the summary file is named ".txt"
    ''' inside the group folder.
    ''' </summary>
    ReadOnly Property FileName0() As String
        Get
            FileName0 = FilePath & Suffix0
        End Get
    End Property
    ''' <summary>
    ''' Combines FilePath, DataID and ".id"; for DataID "LC1" this is "...\GroupId\LC1.id".
    ''' </summary>
    ReadOnly Property FileName() As String
        Get
            FileName = FilePath & DataID & Suffix
        End Get
    End Property
    ''' <summary>
    ''' Rows end with a bare line feed and fields are separated by tabs; the readers split the files
    ''' back on this layout.
    ''' </summary>
    ReadOnly Property EnterKey As Char
        Get
            EnterKey = vbLf
        End Get
    End Property
    ReadOnly Property Space As Char
        Get
            Space = vbTab
        End Get
    End Property
    ''' <summary>
    ''' Save Force Only As Data *.id Files
    ''' </summary>
    Sub WriteGroupItem(LoadType As String, EleF As List(Of Force))
        Call Me.WriteItemFile(EleF, LoadType)
    End Sub
    Sub WriteGroupSum(EleF As List(Of Force))
        Call Me.WriteSumFile(EleF)
    End Sub
    ''' <summary>
    ''' Writes two rows per element, the i end first and then the j end, each with ten tab-separated
    ''' fields and a trailing tab. The reader depends on this pairing.
    ''' </summary>
    Friend Overridable Sub WriteItemFile(EleF As List(Of Force), LoadType As String)
        Dim i As Integer, j As Integer
        Dim tmpStr(9) As String
        Dim tmpSwp(9) As String
        Dim strOut As String
        Dim strOuS As String
        Dim strTmp As String = ""
        For i = 0 To EleF.Count - 1
            tmpStr(0) = EleF(i).EleID
            tmpStr(1) = EleF(i).NI & "-" & EleF(i).NJ
            ' Forces, Y0, FAIc and limits are written with one decimal and a leading zero, so the
            ' stored values are rounded.
            tmpStr(2) = FormatNumber(EleF(i).MaxFi(2), 1, TriState.True)
            tmpStr(3) = FormatNumber(EleF(i).MinFi(2), 1, TriState.True)
            tmpStr(4) = FormatNumber(EleF(i).Y0, 1, TriState.True)
            tmpStr(5) = FormatNumber(EleF(i).FAIc, 1, TriState.True)
            tmpStr(6) = FormatNumber(EleF(i).MaxKi, 1, TriState.True)
            tmpStr(7) = FormatNumber(EleF(i).MinKi, 1, TriState.True)

            ' Combined value for the i end. For MaxFi(2)=10, MaxKi=1.2, FAIc=0.9 and Y0=1.1 it
            ' gives 10*1.2*0.9*1.1 = 11.88.
            Dim MaxFcr As Double = EleF(i).MaxFi(2) * EleF(i).MaxKi * EleF(i).FAIc * EleF(i).Y0
            Dim MinFcr As Double = EleF(i).MinFi(2) * EleF(i).MinKi * EleF(i).FAIc * EleF(i).Y0
            ' A digit count of -1 uses the regional default for decimals. These two columns are
            ' written but never read back by GetEleItemForce.
            tmpStr(8) = FormatNumber(MaxFcr, -1)
            tmpStr(9) = FormatNumber(MinFcr, -1)

            tmpSwp(0) = EleF(i).EleID
            tmpSwp(1) = EleF(i).NI & "-" & EleF(i).NJ
            tmpSwp(2) = FormatNumber(EleF(i).MaxFj(2), 1, TriState.True)
            tmpSwp(3) = FormatNumber(EleF(i).MinFj(2), 1, TriState.True)
            tmpSwp(4) = FormatNumber(EleF(i).Y0, 1, TriState.True)
            tmpSwp(5) = FormatNumber(EleF(i).FAIc, 1, TriState.True)
            tmpSwp(6) = FormatNumber(EleF(i).MaxKj, 1, TriState.True)
            tmpSwp(7) = FormatNumber(EleF(i).MinKj, 1, TriState.True)

            MaxFcr = EleF(i).MaxFj(2) * EleF(i).MaxKj * EleF(i).FAIc * EleF(i).Y0
            MinFcr = EleF(i).MinFj(2) * EleF(i).MinKj * EleF(i).FAIc * EleF(i).Y0
            tmpSwp(8) = FormatNumber(MaxFcr, -1)
            tmpSwp(9) = FormatNumber(MinFcr, -1)

            strOut = ""
            strOuS = ""
            For j = 0 To 9
                strOut = strOut & tmpStr(j) & Space
                strOuS = strOuS & tmpSwp(j) & Space
            Next
            strTmp = strTmp & strOut & EnterKey & strOuS & EnterKey
        Next
        ' DataID is set only after the text is built, so FileName names the load type's file. An
        ' existing file with that name is replaced.
        DataID = LoadType
        File.WriteAllText(FileName, strTmp)
    End Sub
    ''' <summary>
    ''' Writes the summary file in the same paired-row layout, with seven fields per row. The last
    ''' field is the OK/NG mark for that end.
    ''' </summary>
    Friend Overridable Sub WriteSumFile(EleF As List(Of Force))
        'Save Force Only As Standard *.txt Files
        Dim i As Integer, j As Integer
        Dim tmpStr(6) As String
        Dim tmpSwp(6) As String
        Dim strOut As String
        Dim strOuS As String
        Dim strTmp As String = ""

        For i = 0 To EleF.Count - 1
            tmpStr(0) = EleF(i).EleID
            tmpStr(1) = EleF(i).NI & "-" & EleF(i).NJ
            tmpStr(2) = FormatNumber(EleF(i).MaxFi(2), 1, TriState.True)
            tmpStr(3) = FormatNumber(EleF(i).MinFi(2), 1, TriState.True)
            tmpStr(4) = FormatNumber(EleF(i).MaxKi, 1, TriState.True)
            tmpStr(5) = FormatNumber(EleF(i).MinKi, 1, TriState.True)
            ' The formatted strings are passed where Double is expected, so the comparison uses
            ' the one-decimal values as written to the file.
            tmpStr(6) = EvaluateLimit(tmpStr(2), tmpStr(3), tmpStr(4), tmpStr(5))

            tmpSwp(0) = EleF(i).EleID
            tmpSwp(1) = EleF(i).NI & "-" & EleF(i).NJ
            tmpSwp(2) = FormatNumber(EleF(i).MaxFj(2), 1, TriState.True)
            tmpSwp(3) = FormatNumber(EleF(i).MinFj(2), 1, TriState.True)
            tmpSwp(4) = FormatNumber(EleF(i).MaxKj, 1, TriState.True)
            tmpSwp(5) = FormatNumber(EleF(i).MinKj, 1, TriState.True)
            tmpSwp(6) = EvaluateLimit(tmpSwp(2), tmpSwp(3), tmpSwp(4), tmpSwp(5))

            strOut = ""
            strOuS = ""
            For j = 0 To 6
                strOut = strOut & tmpStr(j) & Space
                strOuS = strOuS & tmpSwp(j) & Space
            Next
            strTmp = strTmp & strOut & EnterKey & strOuS & EnterKey
        Next
        File.WriteAllText(FileName0, strTmp)
    End Sub
    ''' <summary>
    ''' Returns NG when the maximum force exceeds the upper limit or the minimum force falls below
    ''' the lower limit. For a maximum of 12.3 against 12.0 the result is NG. For a minimum of -5.0
    ''' against -4.5 the result is also NG.
    ''' </summary>
    Friend Function EvaluateLimit(MaxFi As Double, MinFi As Double, MaxKi As Double, MinKi As Double) As String
        EvaluateLimit = "OK"
        If MaxFi > MaxKi Or MinFi < MinKi Then
            EvaluateLimit = "NG"
        End If
    End Function

    ''' <summary>
    ''' 读Result.txt文件，得到string行
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function InputFile0() As String
        ' Reads the summary file at FileName0; no DataID is needed.
        InputFile0 = StageIO.GetString(FileName0)
    End Function
    ''' <summary>
    ''' 读Result.txt文件，得到strTmp文件矩阵
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function InputArray0() As List(Of String)()
        InputArray0 = StageIO.GetArray(FileName0)
    End Function
    ''' <summary>
    ''' 读*.id文件，得到string行
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function InputFile(FileID As String) As String
        ' Sets DataID first so that FileName resolves to the requested load type's file.
        DataID = FileID
        InputFile = StageIO.GetString(FileName)
    End Function
    ''' <summary>
    ''' 读*.id文件，得到strTmp文件矩阵
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InputArray(FileID As String) As List(Of String)()
        DataID = FileID
        InputArray = StageIO.GetArray(FileName)
    End Function
    ''' <summary>
    ''' 读*.id文件，得到一个LoadType的, 按单元位置和V正负，得到材料面积属性
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetEleItemForce(ItemID As String, Ele As DataElement) As List(Of Force)
        ' Rebuilds one load type's forces from the file written by WriteItemFile. Row i supplies
        ' the i end plus Y0 and FAIc, and row i+1 supplies only the j-end forces and limits.
        Dim tmpA As List(Of String)()
        tmpA = Me.InputArray(ItemID)
        ' When InputArray yields Nothing, the method returns Nothing rather than an empty list, so
        ' callers must test for it.
        If tmpA Is Nothing Then Return Nothing
        Dim ARowCount = UBound(tmpA) + 1
        Dim rtnEleF As New List(Of Force)
        Dim eForce As Force
        For i = 0 To UBound(tmpA) Step 2
            ' A row whose first field is empty is skipped. Its partner row is not consumed,
            ' because the loop advances by two.
            If tmpA(i)(0) = "" Then Continue For
            eForce = New Force
            ' Each array is sized to three elements so that index 2, the only component stored in
            ' the file, can be assigned.
            ReDim eForce.MaxFi(2), eForce.MinFi(2), eForce.MaxFj(2), eForce.MinFj(2)
            eForce.EleID = CInt(tmpA(i)(0))
            ' Element ids are treated as 1-based positions in Ele.Eles. The node pair is taken
            ' from Ele, not from the node field in the file.
            eForce.NI = Ele.Eles(eForce.EleID - 1).NI
            eForce.NJ = Ele.Eles(eForce.EleID - 1).NJ
            eForce.MaxFi(2) = CDbl(tmpA(i)(2))
            eForce.MinFi(2) = CDbl(tmpA(i)(3))
            eForce.Y0 = CDbl(tmpA(i)(4))
            eForce.FAIc = CDbl(tmpA(i)(5))
            eForce.MaxKi = CDbl(tmpA(i)(6))
            eForce.MinKi = CDbl(tmpA(i)(7))
            eForce.MaxFj(2) = CDbl(tmpA(i + 1)(2))
            eForce.MinFj(2) = CDbl(tmpA(i + 1)(3))
            eForce.MaxKj = CDbl(tmpA(i + 1)(6))
            eForce.MinKj = CDbl(tmpA(i + 1)(7))
            rtnEleF.Add(eForce)
        Next
        Return rtnEleF
    End Function
    ''' <summary>
    ''' 读*.id文件, 得到Sum力，按单元位置和V正负，得到材料面积属性
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetEleSumForce(Ele As DataElement) As List(Of Force)
        Dim tmpA As List(Of String)()
        ' Reads the summary file. Its columns 4 and 5 are limits rather than the Y0 and FAIc
        ' columns of the per-load file, so Y0 and FAIc are left unset here and the OK/NG field is
        ' not read.
        tmpA = Me.InputArray0()
        If tmpA Is Nothing Then Return Nothing
        Dim ARowCount = UBound(tmpA) + 1
        Dim rtnEleF As New List(Of Force)
        Dim eForce As Force
        For i = 0 To UBound(tmpA) Step 2
            If tmpA(i)(0) = "" Then Continue For
            eForce = New Force
            ReDim eForce.MaxFi(2), eForce.MinFi(2), eForce.MaxFj(2), eForce.MinFj(2)
            eForce.EleID = CInt(tmpA(i)(0))
            eForce.NI = Ele.Eles(eForce.EleID - 1).NI
            eForce.NJ = Ele.Eles(eForce.EleID - 1).NJ
            eForce.MaxFi(2) = CDbl(tmpA(i)(2))
            eForce.MinFi(2) = CDbl(tmpA(i)(3))
            eForce.MaxKi = CDbl(tmpA(i)(4))
            eForce.MinKi = CDbl(tmpA(i)(5))
            eForce.MaxFj(2) = CDbl(tmpA(i + 1)(2))
            eForce.MinFj(2) = CDbl(tmpA(i + 1)(3))
            ' The j-end limits come from the second row of the pair at the same column positions
            ' as the i end.
            eForce.MaxKj = CDbl(tmpA(i + 1)(4))
            eForce.MinKj = CDbl(tmpA(i + 1)(5))
            rtnEleF.Add(eForce)
        Next
        Return rtnEleF
    End Function

End Class
