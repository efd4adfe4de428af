Imports System.IO
Imports DataIO
Imports ForceIO
Imports FormSet
Imports Maths
Imports Microsoft.Office.Interop.Word
''' <summary>
''' Writes the report's unit-load, live-load and combination chapters into one Word document.
''' The counters TableID and Bg live on the instance, so calling AddWord1 and then AddWord2 on
''' the same object makes the second chapter's table and picture numbers continue from the
''' first.
''' </summary>
Public Class AddPart3
    ''' <summary>
    ''' Beam identity taken from the Part3 settings; its user, directory, beam id and railway
    ''' flag locate every data and picture folder.
    ''' </summary>
    Private SizeA As BeamSize
    Private Doc1 As Microsoft.Office.Interop.Word.Document
    Private oParas As Paragraphs
    ''' <summary>
    ''' Report settings that decide which sections are output, the fonts and sizes, and the id
    ''' lists handed to each table.
    ''' </summary>
    Private P3P As Part3
    Private Msg1 As ShowMsg
    ''' <summary>
    ''' Running table number, starting at 1 and incremented after every table inserted by the
    ''' Add*Table helpers; it never resets between AddWord1 and AddWord2.
    ''' </summary>
    Private TableID As Integer
    ''' <summary>
    ''' Running picture number used in captions, starting at 1 and shared by both chapters; it
    ''' increases only when a picture file actually exists and is inserted.
    ''' </summary>
    Private Bg As Integer
    ''' <summary>
    ''' Headings written by AddWord1, in document order, later saved to P3P.TitleFileName3.
    ''' </summary>
    Friend _titles() As String
    ''' <summary>
    ''' Headings written by AddWord2, later saved to P3P.TitleFileName4.
    ''' </summary>
    Friend _secondTitles() As String
    ''' <summary>
    ''' Keeps references to the target document, settings and message sink, and starts both
    ''' numbering counters at 1.
    ''' </summary>
    Public Sub New(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal P3 As Part3, ByVal Msg As ShowMsg)
        Doc1 = Doc
        oParas = Doc.Paragraphs
        P3P = P3
        SizeA = P3.Size
        Msg1 = Msg
        TableID = 1
        Bg = 1
    End Sub
    ''' <summary>
    ''' Fixed stage id 999 passed to StageIO when reading unit-load results; the force loop
    ''' passes the same literal directly.
    ''' </summary>
    Public ReadOnly Property StageID() As Integer
        Get
            Return 999
        End Get
    End Property
    ''' <summary>
    ''' Root folder for all result pictures: the beam's force-book folder with UsageForceDir
    ''' appended.
    ''' </summary>
    Public ReadOnly Property PicPath() As String
        Get
            Return BeamMain.GetForceBookPath(SizeA.UserID, SizeA.BeamDir, SizeA.BeamID, SizeA.RailWay) & UsageForceDir
        End Get
    End Property
    ''' <summary>
    ''' Default indexer, so Me(name) returns the force picture path; for a name "A" the result
    ''' is PicPath &amp; "\ForcePic\A.PNG".
    ''' </summary>
    Default Public ReadOnly Property UsagForcePicFile(ByVal Type As String) As String
        Get
            Return PicPath & "\ForcePic\" & Type & ".PNG"
        End Get
    End Property
    Public ReadOnly Property UsagDisPicFile(ByVal Type As String) As String
        Get
            Return PicPath & "\DisplacePic\" & Type & ".PNG"
        End Get
    End Property
    ''' <summary>
    ''' Joins the live-load name and the force type with an underscore; a force type that starts
    ''' with a backslash, as the UsageFile entries do, turns the first part into a subfolder
    ''' name ending in "_".
    ''' </summary>
    Public ReadOnly Property UsagLiveForcePicFile(ByVal LiveLoadType As String, ByVal ForceType As String) As String
        Get
            Return PicPath & "\ForcePic\" & LiveLoadType & "_" & ForceType & ".PNG"
        End Get
    End Property
    Public ReadOnly Property UsagLiveDisPicFile(ByVal LiveLoadType As String) As String
        Get
            Return PicPath & "\DisplacePic\" & LiveLoadType & ".PNG"
        End Get
    End Property
    ''' <summary>
    ''' GroupID is concatenated as text, so group 2 with the axial type gives PicPath &amp;
    ''' "\StrengthPic\2_轴力.PNG".
    ''' </summary>
    Public ReadOnly Property StengthPicFile(ByVal GroupID As Integer, ByVal Stength As String) As String
        Get
            Return PicPath & "\StrengthPic\" & GroupID & "_" & Stength & ".PNG"
        End Get
    End Property
    ''' <summary>
    ''' One summed displacement picture per combination group, named Group_&lt;id&gt;.PNG.
    ''' </summary>
    Public ReadOnly Property UsagSumDisPicFile(ByVal GroupID As Integer) As String
        Get
            Return PicPath & "\SumDisplacementPic\Group_" & GroupID & ".PNG"
        End Get
    End Property
    ''' <summary>
    ''' Builds the unit-load and live-load chapter: per data file, a numbered heading, a table,
    ''' and pictures when their PNGs exist, then saves the heading list.
    ''' </summary>
    Public Sub AddWord1(ByVal StyleA As Microsoft.Office.Interop.Word.Style)
        ' With both outputs off nothing is written and _titles is left as it was.
        If (Not P3P.OutUnitLoad) And (Not P3P.OutLiveLoad) Then Exit Sub
        Dim FilePath, strDBDir As String
        Dim Files1() As String
        Dim FileName, FileFullName As String
        Dim i, LastTableID, Dim1 As Integer
        Dim outDt() As List(Of String)
        Dim iExcel As ForceIO.StageIO
        Dim j, PicID As Integer
        ' Base folder ending in a backslash; the data files are searched beneath it.
        FilePath = BeamMain.GetForceBookPath(SizeA.UserID, SizeA.BeamDir, SizeA.BeamID, SizeA.RailWay) & "\"
        strDBDir = "BeamForce"
        ' From here on any runtime error, including ones raised inside the called table and
        ' picture helpers, skips the failing statement and continues with the next one, so a
        ' bad file produces a missing table rather than stopping the chapter.
        On Error Resume Next
        ' Room for 1001 headings; j starts at 0 because locals default to zero, and the array
        ' is trimmed to j entries at the end.
        ReDim _titles(1000)
        Dim FileExc As String = "荷载图\*.txt"
        ' Each section reloads the list with the same pattern, so every loop walks the same
        ' files in the same order and the i + 1 numbering matches across sections.
        Files1 = Method.GetFiles(FilePath, FileExc)
        ' Every section below, live-load ones included, is nested inside this block, which
        ' runs when unit-load or live-load output is on; each section applies its own
        ' conditions.
        If P3P.OutUnitLoad Or P3P.OutLiveLoad Then
            _titles(j) = "荷载作用下桥梁变形图"
            WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTitleSize, True)
            j = j + 1
            LastTableID = 0
            If P3P.OutUnitLoad And (Not Files1 Is Nothing) And (Not P3P.ForceID Is Nothing) And P3P.DwgForce Then
                ' One numbered subsection per data file, in the order GetFiles returned them.
                For i = 0 To UBound(Files1)
                    _titles(j) = " " & i + 1 & ".  " & Files1(i)
                    WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                    j = j + 1
                    ' Dim1 restarts at 1 for each file here; it is the second level of the
                    ' heading number.
                    Dim1 = 1
                    ' A fresh reader per file, released after the file so the next file starts
                    ' clean.
                    iExcel = New ForceIO.StageIO(SizeA, 999)
                    outDt = iExcel.InputForce(Files1(i))
                    If Not outDt Is Nothing Then
                        ' A sub-heading and table are added only when the reader returned
                        ' data; a file with no force data keeps its top heading but gets no
                        ' table or picture.
                        _titles(j) = " " & i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        ' Uses the current TableID for the caption and advances it by one.
                        AddStageForceTable(outDt, Files1(i), StyleA)
                        FileFullName = UsagForcePicFile(Files1(i))
                        ' The picture is optional: a missing PNG is skipped and Bg is not
                        ' advanced, so captions stay consecutive.
                        If P3P.DwgForce And File.Exists(FileFullName) Then
                            FileName = " " & Bg & "、  " & Files1(i) & ""
                            WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                            Bg = Bg + 1
                        End If
                    End If
                    iExcel = Nothing
                    outDt = Nothing
                Next
            End If
            '荷载作用下桥梁变形图
            FileExc = "荷载图\*.txt"
            ' Displacement section for the same files, reusing i + 1 so each file's
            ' displacement heading sits under the same top number as its force heading.
            Files1 = Method.GetFiles(FilePath, FileExc)
            If P3P.OutUnitLoad And (Not Files1 Is Nothing) And (Not P3P.DisID Is Nothing) Then
                For i = 0 To UBound(Files1)
                    iExcel = New ForceIO.StageIO(SizeA, StageID)
                    outDt = iExcel.InputDisplacement(Files1(i))
                    If Not outDt Is Nothing Then
                        ' Dim1 is not reset here, so the sub-number continues from the force
                        ' loop; with two files that both had data, the force loop leaves Dim1
                        ' at 3, giving headings 1.3 and 2.4.
                        _titles(j) = " " & i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        AddStageDisTable(outDt, Files1(i), StyleA)
                        FileFullName = UsagDisPicFile(Files1(i))
                        If P3P.DwgDis And File.Exists(FileFullName) Then
                            FileName = " " & Bg & "、  " & Files1(i) & ""
                            WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                            Bg = Bg + 1
                        End If
                    End If
                    iExcel = Nothing
                    outDt = Nothing
                Next
            End If
            FileExc = "荷载图\*.txt"
            Files1 = Method.GetFiles(FilePath, FileExc)
            ' Support reactions are only read when OutSuportR is on; a table is added per file
            ' that returns data.
            If P3P.OutUnitLoad And (Not Files1 Is Nothing) And P3P.OutSuportR Then
                For i = 0 To UBound(Files1)
                    iExcel = New ForceIO.StageIO(SizeA, StageID)
                    outDt = iExcel.InputSupportR(Files1(i))
                    If Not outDt Is Nothing Then
                        _titles(j) = " " & i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        AddStageSupportTable(outDt, Files1(i), StyleA)
                    End If
                    iExcel = Nothing
                    outDt = Nothing
                Next
                ' LastTableID is set only when this support section ran; otherwise it stays 0.
                LastTableID = UBound(Files1) + 1
            End If
            ' Six picture suffixes looked up for every live-load file; each begins with a
            ' backslash, which also appears in the picture caption.
            Dim UsageFile() As String = {
                "\车辆作用下桥梁内力", "\车辆作用下桥梁变形",
                "\人群作用下桥梁内力", "\人群作用下桥梁变形",
                "\制动力作用下桥梁内力", "\制动力作用下桥梁变形"}
            Dim iXXX As UsageLiveIO
            FileExc = "荷载图\*.txt"
            Files1 = Method.GetFiles(FilePath, FileExc)
            ' Live-load force section: needs live output, files, DwgForce and ForceID.
            If P3P.OutLiveLoad And (Not Files1 Is Nothing) And P3P.DwgForce And (Not P3P.ForceID Is Nothing) Then
                For i = 0 To UBound(Files1)
                    ' Live-load top numbers follow the unit-load ones: with three files and
                    ' the support section run, LastTableID is 3 and the first live heading is
                    ' numbered 4.
                    _titles(j) = " " & LastTableID + i + 1 & ".  " & Files1(i)
                    WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                    j = j + 1
                    ' Dim1 restarts per file for the live-load headings.
                    Dim1 = 1
                    iXXX = New ForceIO.UsageLiveIO(SizeA)
                    outDt = iXXX.InputForce(Files1(i))
                    If Not outDt Is Nothing Then
                        _titles(j) = " " & LastTableID + i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        AddLiveForceTable(outDt, Files1(i), StyleA)
                        If P3P.DwgForce Then
                            ' Tries all six suffixes; only those whose PNG exists are
                            ' inserted, each taking the next Bg.
                            For PicID = 0 To 5
                                FileName = " " & Bg & "、  " & Files1(i) & UsageFile(PicID) & ""
                                ' For file "A" and the first suffix the path is
                                ' PicPath\ForcePic\A_ followed by that suffix and .PNG.
                                FileFullName = UsagLiveForcePicFile(Files1(i), UsageFile(PicID))
                                If File.Exists(FileFullName) Then
                                    WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                                    Bg = Bg + 1
                                End If
                            Next
                        End If
                        iXXX = Nothing
                        outDt = Nothing
                    End If
                Next
            End If
            FileExc = "荷载图\*.txt"
            Files1 = Method.GetFiles(FilePath, FileExc)
            ' Live-load displacement section, requiring DwgDis and DisID as well.
            If P3P.OutLiveLoad And (Not Files1 Is Nothing) And P3P.DwgDis And (Not P3P.DisID Is Nothing) Then
                For i = 0 To UBound(Files1)
                    iXXX = New ForceIO.UsageLiveIO(SizeA)
                    outDt = iXXX.InputDisplacement(Files1(i))
                    If Not outDt Is Nothing Then
                        ' Dim1 again carries on from the previous loop instead of restarting
                        ' per file.
                        _titles(j) = " " & LastTableID + i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        AddLiveDisTable(outDt, Files1(i), StyleA)
                        FileFullName = UsagLiveDisPicFile(Files1(i))
                        If P3P.DwgDis And File.Exists(FileFullName) Then
                            FileName = " " & Bg & "、  " & Files1(i) & ""
                            WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                            Bg = Bg + 1
                        End If
                    End If
                Next
                iXXX = Nothing
                outDt = Nothing
            End If
            FileExc = "荷载图\*.txt"
            Files1 = Method.GetFiles(FilePath, FileExc)
            ' Live-load support reactions, output only with OutSuportR on and a reader result
            ' per file.
            If P3P.OutLiveLoad And (Not Files1 Is Nothing) And P3P.OutSuportR Then
                For i = 0 To UBound(Files1)
                    iXXX = New ForceIO.UsageLiveIO(SizeA)
                    outDt = iXXX.InputSupportR(Files1(i))
                    If Not outDt Is Nothing Then
                        _titles(j) = " " & LastTableID + i + 1 & "." & Dim1 & "  " & Files1(i) & ""
                        WordMethod.InsertTitle(Doc1, _titles(j), P3P.PageTitleFont, P3P.PageTextSize, False)
                        j = j + 1
                        Dim1 = Dim1 + 1
                        AddLiveSupportTable(outDt, Files1(i), StyleA)
                    End If
                Next
                iXXX = Nothing
                outDt = Nothing
            End If
        End If
        ' Only headings actually written are kept; with none written, j is 0 and no title
        ' file is written.
        If j > 0 Then
            ' Shrinks the array to exactly j headings, keeping their order, before saving.
            ReDim Preserve _titles(j - 1)
            WordMethod.WriteTitle(_titles, P3P.TitleFileName3)
        Else
            _titles = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Builds the combination chapter: one numbered section per group id, each with optional
    ''' strength, stress, displacement, prestress and support subsections, then saves those
    ''' headings.
    ''' </summary>
    Public Sub AddWord2(ByVal StyleA As Microsoft.Office.Interop.Word.Style)
        Dim i, Dim3, DocTitleID, StrengthID As Integer
        Dim FileName, FileFullName As String
        ' OrElse stops the Length check from running on a Nothing array; with no groups the
        ' chapter and its title file are skipped.
        If Not (P3P.GroupID Is Nothing OrElse P3P.GroupID.Length = 0) Then
            ReDim _secondTitles(1000)
            ' Chapter number used in every heading and caption below: 4 by default, 3 when
            ' P3P.Title3 is Nothing, and the chapter heading text is chosen to match.
            Dim3 = 4
            _secondTitles(i) = "最不利组合内力、位移、承载能力结果"
            If P3P.Title3 Is Nothing Then
                Dim3 = 3
                _secondTitles(i) = "最不利组合内力、位移结果"
            End If
            WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTitleSize, True)
            i = i + 1
            ' One second-level section per group id, numbered from 1 in the order of
            ' P3P.GroupID.
            For DocTitleID = 0 To UBound(P3P.GroupID)
                _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "  " & P3P.GroupID(DocTitleID) & ""
                WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                i = i + 1
                ' Local third-level counter, restarted per group; it is not P3P.StrengthID,
                ' which is only used for the tables' id list.
                StrengthID = 1
                ' Or evaluates both sides; the block runs when either an id list is set or
                ' strength drawing is on, even if the other is absent.
                If (Not P3P.StrengthID Is Nothing) Or P3P.DwgStrength Then
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合强度图"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddStrengthTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                    ' Axial and deformation pictures for the group come from StrengthPic and
                    ' are inserted only when DwgStrength is on and the file exists.
                    FileFullName = StengthPicFile(P3P.GroupID(DocTitleID), "轴力")
                    If P3P.DwgStrength And File.Exists(FileFullName) Then
                        ' Combination captions use chapter.picture, for example 4.7 when six
                        ' pictures were inserted before.
                        FileName = " " & Dim3 & "." & Bg & "  " & P3P.GroupID(DocTitleID) & "组合轴力图"
                        WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                        Bg = Bg + 1
                    End If
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合变形图"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddStrengthForceTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                    FileFullName = StengthPicFile(P3P.GroupID(DocTitleID), "变形")
                    If P3P.DwgStrength And File.Exists(FileFullName) Then
                        FileName = " " & Dim3 & "." & Bg & "  " & P3P.GroupID(DocTitleID) & "组合变形图"
                        WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                        Bg = Bg + 1
                    End If
                End If
                ' The stress subsection takes the next third-level number, so its number
                ' depends on whether the strength block ran.
                If (Not P3P.StressID Is Nothing) Or P3P.DwgStress Then
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合应力图"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddStressTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                    FileFullName = StengthPicFile(P3P.GroupID(DocTitleID), "应力")
                    If P3P.DwgStress And File.Exists(FileFullName) Then
                        FileName = " " & Dim3 & "." & Bg & "  " & P3P.GroupID(DocTitleID) & "组合应力图"
                        WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                        Bg = Bg + 1
                    End If
                End If
                ' Displacement table and summed displacement picture for the group, shown when
                ' DisID is set or DwgDis is on.
                If (Not P3P.DisID Is Nothing) Or P3P.DwgDis Then
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合变形网格图"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddDisplaceTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                    ' Picture comes from SumDisplacementPic rather than the strength folder
                    ' used above.
                    FileFullName = UsagSumDisPicFile(P3P.GroupID(DocTitleID))
                    If P3P.DwgDis And File.Exists(FileFullName) Then
                        FileName = " " & Dim3 & "." & Bg & "  " & P3P.GroupID(DocTitleID) & "组合变形积分图"
                        WordMethod.InsertPicture(Doc1, Msg1, FileName, FileFullName, P3P.PageTextFont, P3P.PageTextSize)
                        Bg = Bg + 1
                    End If
                End If
                ' The heading is inserted whenever PreStressID is set, even if
                ' AddPreStressTable then returns without a table.
                If (Not P3P.PreStressID Is Nothing) Then
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合预应力表"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddPreStressTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                End If
                ' AddSupportGroupTable repeats this check and also skips the table when no
                ' data is read, leaving only the heading.
                If P3P.OutSuportR Then
                    _secondTitles(i) = Dim3 & "." & DocTitleID + 1 & "." & StrengthID & "  " & P3P.GroupID(DocTitleID) & "组合支反力图"
                    WordMethod.InsertTitle(Doc1, _secondTitles(i), P3P.PageTitleFont, P3P.PageTextSize + 1, False)
                    i = i + 1
                    StrengthID = StrengthID + 1
                    AddSupportGroupTable(P3P.GroupID(DocTitleID), StyleA, Dim3)
                End If
            Next
            ' i is at least 1 here because the chapter heading was counted, so the list is
            ' trimmed and saved.
            If i > 0 Then
                ReDim Preserve _secondTitles(i - 1)
                WordMethod.WriteTitle(_secondTitles, P3P.TitleFileName4)
            Else
                _secondTitles = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts one unit-load force table with eight fixed columns and a caption numbered by
    ''' TableID.
    ''' </summary>
    Private Sub AddStageForceTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        Dim TableTitle As String
        ' Caption is the table number plus the file name, for example 表3 followed by the name.
        TableTitle = "表" & TableID & "  " & CellText & ""
        ReDim ColWidth(7)
        ColWidth(0) = 30
        ColWidth(1) = 60
        ColWidth(2) = 52
        ColWidth(3) = 52
        ColWidth(4) = 55
        ColWidth(5) = 52
        ColWidth(6) = 52
        ColWidth(7) = 55
        ReDim TitleRow(7)
        TitleRow(0) = "轴力N(kN)"
        TitleRow(1) = "弯矩Mz(kN.m)"
        TitleRow(2) = "剪力Fxy(kN)"
        TitleRow(3) = "弯矩Mxy(kN.m)"
        TitleRow(4) = "中心线弯矩(kN.m)"
        TitleRow(5) = "偏心距(m)"
        TitleRow(6) = "钢束偏角(度)"
        TitleRow(7) = "有效预力(kN)"
        ' P3P.ForceID is passed along with the data; the widths and headers must keep eight
        ' entries each to match.
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.ForceID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        ' Advanced after insertion so the next table gets the next number.
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Unit-load displacement table, four columns, with P3P.DisID passed to InserTable.
    ''' </summary>
    Private Sub AddStageDisTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TableTitle As String
        TableTitle = "表" & TableID & "  " & CellText & ""
        Dim ColWidth(3) As Integer
        ColWidth(0) = 60
        ColWidth(1) = 90
        ColWidth(2) = 90
        ColWidth(3) = 90
        Dim TitleRow(3) As String
        TitleRow(0) = "节点号"
        TitleRow(1) = "X方向节点位移(m)"
        TitleRow(2) = "Y方向节点位移(m)"
        TitleRow(3) = "节点转角"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.DisID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Unit-load support reaction table, four columns, with P3P.SupportID passed to InserTable.
    ''' </summary>
    Private Sub AddStageSupportTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TableTitle As String
        TableTitle = "表" & TableID & "  " & CellText & ""
        Dim ColWidth(3) As Integer
        ColWidth(0) = 60
        ColWidth(1) = 90
        ColWidth(2) = 90
        ColWidth(3) = 90
        Dim TitleRow(3) As String
        TitleRow(0) = "计算工况"
        TitleRow(1) = "左支点反力(kN)"
        TitleRow(2) = "右支点反力(kN)"
        TitleRow(3) = "支点剪力(kN)"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.SupportID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Live-load force table with nine columns; widths and headers each hold nine entries.
    ''' </summary>
    Private Sub AddLiveForceTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TableTitle As String
        TableTitle = "表" & TableID & "  " & CellText & ""
        Dim ColWidth(8) As Integer
        ColWidth(0) = 30
        ColWidth(1) = 50
        ColWidth(2) = 40
        ColWidth(3) = 52
        ColWidth(4) = 52
        ColWidth(5) = 52
        ColWidth(6) = 52
        ColWidth(7) = 52
        ColWidth(8) = 52
        Dim TitleRow(8) As String
        TitleRow(0) = "截面号"
        TitleRow(1) = "内力组合"
        TitleRow(2) = "截面类型"
        TitleRow(3) = "轴力N (kN)"
        TitleRow(4) = "弯矩Mz (kN.m)"
        TitleRow(5) = "剪力Fxy (kN)"
        TitleRow(6) = "弯矩Mxy (kN.m)"
        TitleRow(7) = "扭矩Mx"
        TitleRow(8) = "剪力Fyz"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.ForceID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Live-load displacement table with seven columns, adding relative displacement and
    ''' rotation to the unit-load layout.
    ''' </summary>
    Private Sub AddLiveDisTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TableTitle As String
        TableTitle = "表" & TableID & "  " & CellText & ""
        Dim ColWidth(6) As Integer
        ColWidth(0) = 30
        ColWidth(1) = 60
        ColWidth(2) = 60
        ColWidth(3) = 60
        ColWidth(4) = 60
        ColWidth(5) = 60
        ColWidth(6) = 60
        Dim TitleRow(6) As String
        TitleRow(0) = "节点号"
        TitleRow(1) = "X方向节点位移(m)"
        TitleRow(2) = "Y方向节点位移(m)"
        TitleRow(3) = "X方向相对位移(m)"
        TitleRow(4) = "Y方向相对位移(m)"
        TitleRow(5) = "节点转角"
        TitleRow(6) = "相对转角"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.DisID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Live-load support table with seven columns, adding the support angles.
    ''' </summary>
    Private Sub AddLiveSupportTable(ByVal outDt() As List(Of String), ByVal CellText As String, ByVal Style As Microsoft.Office.Interop.Word.Style)
        Dim TableTitle As String
        TableTitle = "表" & TableID & "  " & CellText & ""
        Dim ColWidth(6) As Integer
        ColWidth(0) = 40
        ColWidth(1) = 60
        ColWidth(2) = 60
        ColWidth(3) = 60
        ColWidth(4) = 60
        ColWidth(5) = 60
        ColWidth(6) = 60
        Dim TitleRow(6) As String
        TitleRow(0) = "计算工况"
        TitleRow(1) = "左支点反力(kN)"
        TitleRow(2) = "右支点反力(kN)"
        TitleRow(3) = "支点剪力(kN)"
        TitleRow(4) = "左支点角(°)"
        TitleRow(5) = "右支点角(°)"
        TitleRow(6) = "相对转角"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.SupportID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Reads a group's combination strength results and inserts them as a seven-column table
    ''' numbered chapter.TableID.
    ''' </summary>
    Private Sub AddStrengthTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim outDt() As List(Of String)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        Dim iForceForm As ForceIO.HW_mIO
        Dim iRailForm As ForceIO.RwBeamIO
        ' Railway beams read through RwBeamIO and other beams through HwBeamIO; both expose
        ' InputArray0.
        If Not SizeA.RailWay Then
            iForceForm = New ForceIO.HW_mIO(SizeA, GroupID)
            outDt = iForceForm.InputArray0
            iForceForm = Nothing
        Else
            iRailForm = New ForceIO.RwBeamIO(SizeA, GroupID)
            outDt = iRailForm.InputArray0
            iRailForm = Nothing
        End If
        Dim TableTitle As String
        ' Caption combines the chapter number passed in and the running TableID, for example
        ' 表4.12 for group 1.
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合强度(正应力单位:MPa,剪应力单位:MPa)"
        ReDim ColWidth(6)
        ColWidth(0) = 30
        ColWidth(1) = 60
        ColWidth(2) = 70
        ColWidth(3) = 70
        ColWidth(4) = 70
        ColWidth(5) = 70
        ColWidth(6) = 45

        ReDim TitleRow(6)
        TitleRow(0) = "截面号"
        TitleRow(1) = "计算工况"
        TitleRow(2) = "上缘正应力σ1"
        TitleRow(3) = "下缘正应力σ4"
        TitleRow(4) = "主拉应力σp"
        TitleRow(5) = "主压应力σa"
        TitleRow(6) = "主剪应力τpa"

        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.StrengthID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Like AddStrengthTable, but reads through the query readers and shows forces next to the
    ''' edge and principal stresses.
    ''' </summary>
    Private Sub AddStrengthForceTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim outDt() As List(Of String)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        Dim iForceForm As ForceIO.HwQueryIO
        Dim iRailForm As ForceIO.RwQueryIO
        If Not SizeA.RailWay Then
            iForceForm = New ForceIO.HwQueryIO(SizeA, GroupID)
            outDt = iForceForm.InputArray0
            iForceForm = Nothing
        Else
            iRailForm = New ForceIO.RwQueryIO(SizeA, GroupID)
            outDt = iRailForm.InputArray0
            iRailForm = Nothing
        End If
        Dim TableTitle As String
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合强度(正应力单位:MPa,剪应力单位:MPa)"
        ' Ten widths and ten headers for non-railway beams.
        ReDim ColWidth(9)
        ColWidth(0) = 28
        ColWidth(1) = 60
        ColWidth(2) = 52
        ColWidth(3) = 52
        ColWidth(4) = 52
        ColWidth(5) = 52
        ColWidth(6) = 52
        ColWidth(7) = 52
        ColWidth(8) = 52
        ColWidth(9) = 52

        ReDim TitleRow(9)
        TitleRow(0) = "截面号"
        TitleRow(1) = "计算工况"
        TitleRow(2) = "上缘正应力σ1"
        TitleRow(3) = "下缘正应力σ4"
        TitleRow(4) = "轴力N(kN)"
        TitleRow(5) = "弯矩Mz(kN.m)"
        TitleRow(6) = "剪力Vy(kN)"
        TitleRow(7) = "主拉应力σp"
        TitleRow(8) = "主压应力σa"
        TitleRow(9) = "主剪应力τpa"

        ' For railway beams the widths and headers are both cut to nine.
        If SizeA.RailWay Then
            ReDim Preserve ColWidth(8)
            ReDim Preserve TitleRow(8)
        End If
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.StrengthID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Reads the group's combined stresses and inserts a thirteen-column table covering the
    ''' edge and flange stresses plus axial force.
    ''' </summary>
    Private Sub AddStressTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim outDt() As List(Of String)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        Dim iForceForm As New ForceIO.UsageStressIO(SizeA, GroupID)
        ' Widths and headers below both hold thirteen entries to match this layout.
        outDt = iForceForm.InputArray("组合应力")
        Dim TableTitle As String
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合应力图强度(应力单位 Mpa)"
        ReDim ColWidth(12)
        ColWidth(0) = 28
        ColWidth(1) = 60
        ColWidth(2) = 34
        ColWidth(3) = 34
        ColWidth(4) = 34
        ColWidth(5) = 34
        ColWidth(6) = 34
        ColWidth(7) = 34
        ColWidth(8) = 34
        ColWidth(9) = 34
        ColWidth(10) = 34
        ColWidth(11) = 34
        ColWidth(12) = 40

        ReDim TitleRow(12)
        TitleRow(0) = "截面号"
        TitleRow(1) = "计算工况"
        TitleRow(2) = "上缘正应力σ1"
        TitleRow(3) = "下缘正应力σ4"
        TitleRow(4) = "侧缘上缘应力σ2"
        TitleRow(5) = "侧缘上缘应力σ3"
        TitleRow(6) = "侧缘下缘应力σ5"
        TitleRow(7) = "侧缘下缘应力σ6"
        TitleRow(8) = "上翼缘正应力σ7"
        TitleRow(9) = "上翼缘正应力σ8"
        TitleRow(10) = "下缘正应力σ9"
        TitleRow(11) = "下缘正应力σ10"
        TitleRow(12) = "纵向轴力Nx (kN)"
        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.StressID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        iForceForm = Nothing
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Reads the group's combined displacements through Displace_IO and inserts a seven-column
    ''' table using P3P.DisID.
    ''' </summary>
    Private Sub AddDisplaceTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim outDt() As List(Of String)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        Dim iForceForm As New ForceIO.Displace_IO(SizeA, GroupID)
        outDt = iForceForm.InputArray0
        Dim TableTitle As String
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合位移图"
        ReDim ColWidth(6)
        ColWidth(0) = 30
        ColWidth(1) = 60
        ColWidth(2) = 60
        ColWidth(3) = 60
        ColWidth(4) = 60
        ColWidth(5) = 60
        ColWidth(6) = 60

        ReDim TitleRow(6)
        TitleRow(0) = "截面号"
        TitleRow(1) = "计算工况"
        TitleRow(2) = "X方向位移(m)"
        TitleRow(3) = "Y方向位移(m)"
        TitleRow(4) = "X方向相对位移(m)"
        TitleRow(5) = "Y方向相对位移(m)"
        TitleRow(6) = "截面角(°)"

        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.DisID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        iForceForm = Nothing
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Builds the group's prestress table row by row from the text files in its prestress
    ''' folder, one row per file.
    ''' </summary>
    Private Sub AddPreStressTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim FilePath As String
        Dim Files() As String
        Dim i, outDt1 As Integer
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        ' Without PreStressID no table is added and TableID stays unchanged.
        If P3P.PreStressID Is Nothing Then Exit Sub
        ' The group id is appended as a subfolder, so group 2 reads from the force-book
        ' folder's \2 directory.
        FilePath = BeamMain.GetForceBookPath(SizeA.UserID, SizeA.BeamDir, SizeA.BeamID, SizeA.RailWay) & "\" & GroupID
        Files = Method.GetFiles(FilePath, "预应力\*.txt")
        ' With no prestress files the heading inserted by the caller stands alone and TableID
        ' is not advanced.
        If Files Is Nothing Then Exit Sub
        ' One Fx result and one row list per file, sized from the file count.
        Dim UsagStress() As Fx = New Fx(UBound(Files)) {}
        Dim xt(UBound(Files)) As List(Of String)
        Dim iForceForm As New ForceIO.LastPrestressIO(SizeA, GroupID)

        Dim HH As String()
        ' Each file is read and turned into a twelve-cell row, which is copied into a List so
        ' InserTable gets the same row form as the other tables.
        For i = 0 To UBound(Files)
            UsagStress(i) = iForceForm.GetPreStress(Files(i))
            HH = GetPreStressRow(Files(i), UsagStress(i))
            xt(i) = New List(Of String)
            For outDt1 = 0 To UBound(HH)
                xt(i).Add(HH(outDt1))
            Next
        Next
        Dim TableTitle As String
        ' Same chapter.TableID numbering as the other combination tables.
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合步骤预应力表"
        ReDim ColWidth(11)
        ColWidth(0) = 40
        ColWidth(1) = 40
        ColWidth(2) = 40
        ColWidth(3) = 40
        ColWidth(4) = 40
        ColWidth(5) = 40
        ColWidth(6) = 40
        ColWidth(7) = 40
        ColWidth(8) = 40
        ColWidth(9) = 40
        ColWidth(10) = 32
        ColWidth(11) = 38

        ReDim TitleRow(11)
        TitleRow(0) = "截面号"
        TitleRow(1) = "X(m)"
        TitleRow(2) = "Y(m)"
        TitleRow(3) = "腹板X(m)"
        TitleRow(4) = "腹板Y(m)"
        TitleRow(5) = "有效预力(kN)"
        TitleRow(6) = "锚下张力(kN)"
        TitleRow(7) = "与水平夹角(°)"
        TitleRow(8) = "与竖直夹角(°)"
        TitleRow(9) = "与切点夹角(°)"
        TitleRow(10) = "X切线夹角(°)"
        TitleRow(11) = "Y切线夹角(°)"
        ' Passes True for the last argument, where every other table passes False.
        WordMethod.InserTable(Doc1, Msg1, xt, P3P.PreStressID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, True)
        TableID = TableID + 1
        iForceForm = Nothing
        xt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Reads the group's combined support reactions and inserts a seven-column table numbered
    ''' chapter.TableID.
    ''' </summary>
    Private Sub AddSupportGroupTable(ByVal GroupID As Integer, ByVal Style As Microsoft.Office.Interop.Word.Style, ByVal strID As Integer)
        Dim outDt() As List(Of String)
        Dim TitleRow() As String
        Dim ColWidth() As Integer
        ' Guards again so the table is never built when OutSuportR is off, even if called
        ' directly.
        If P3P.OutSuportR = False Then Exit Sub
        Dim iX As New ForceIO.SupportR_IO(SizeA, GroupID)
        outDt = iX.InputSupportRGroup("组合支反力")
        ' No data means no table and no TableID increment.
        If outDt Is Nothing Then Exit Sub
        Dim TableTitle As String
        TableTitle = "表" & strID & "." & TableID & "  结构" & GroupID & "组合支反力图"
        ReDim ColWidth(6)
        ColWidth(0) = 40
        ColWidth(1) = 60
        ColWidth(2) = 60
        ColWidth(3) = 60
        ColWidth(4) = 60
        ColWidth(5) = 60
        ColWidth(6) = 60

        ReDim TitleRow(6)
        TitleRow(0) = "截面号"
        TitleRow(1) = "计算工况"
        TitleRow(2) = "X方向剪力(kN)"
        TitleRow(3) = "Y方向剪力(kN)"
        TitleRow(4) = "轴向力(kN)"
        TitleRow(5) = "X切线夹角(°)"
        TitleRow(6) = "Y切线夹角(°)"

        WordMethod.InserTable(Doc1, Msg1, outDt, P3P.SupportID, TableTitle, ColWidth, TitleRow, Style, P3P.PageTextFont, P3P.PageTextSize, False)
        TableID = TableID + 1
        iX = Nothing
        outDt = Nothing
        ColWidth = Nothing
        TitleRow = Nothing
    End Sub
    ''' <summary>
    ''' Turns one prestress result into a twelve-cell row: the file name, nine values sampled
    ''' evenly along the curve, the limit K, and a label.
    ''' </summary>
    Private Function GetPreStressRow(ByVal FileName As String, ByVal xForce As Fx) As String()
        Dim xt As New Maths.Fx
        Dim i As Integer
        Dim s1() As String
        Dim tS As String
        ReDim s1(11)
        ' First cell is the file name without its 预应力 folder, which appears as the row's
        ' label and gives InserTable the number matched against PreStressID.
        s1(0) = IO.Path.GetFileName(FileName)
        ' The sampling range runs from the first to the last Xi value; Xi must hold at least
        ' one element or these lookups fail.
        Dim xStart As Double = xForce.Xi(0)
        Dim xEnd As Double = xForce.Xi(UBound(xForce.Xi))
        Dim GX, GY As Double

        tS = "完全抗裂截面"
        ' Nine samples at fractions 0, 1/8 up to 8/8; with Xi running from 0 to 40 the sample
        ' positions are 0, 5, 10 and so on up to 40.
        For i = 0 To 8
            ' i / 8 is floating division in VB, so the fractions are not truncated to 0.
            GX = xStart + (xEnd - xStart) * (i / 8)
            GY = xForce.GetMidY(GX)
            ' Each value is rounded to one decimal place with a leading zero for values below
            ' one.
            s1(i + 1) = FormatNumber(GY, 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
            ' The label starts as the first text and switches to the second as soon as any
            ' sampled value exceeds K; it never switches back.
            If GY > xForce.K Then tS = "出现裂纹截面"
        Next
        ' K is stored as its default string form, unlike the sampled values, which are
        ' formatted.
        s1(10) = xForce.K

        s1(11) = tS

        ' Returns all twelve cells; AddPreStressTable copies them into the row list in this
        ' order.
        GetPreStressRow = s1
    End Function
End Class
