Imports DataIO
Imports FormSet
Imports ForceIO
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class AddPart3
    ''' <summary>
    ''' Beam identity copied from the Part3 settings; its UserID, BeamDir, BeamID and RailWay
    ''' fields build every folder path here, and it is handed to each IO reader.
    ''' </summary>
    Private Size As DataIO.BeamSize
    ''' <summary>
    ''' Paragraph collection of the active document, taken once in the constructor.
    ''' </summary>
    Private cp As Word.Paragraphs
    ''' <summary>
    ''' Report settings that drive every decision below: which sections run (OutUnitLoad,
    ''' OutLiveLoad, OutSuportR), which pictures go in (DwgForce, DwgDis, DwgStrength,
    ''' DwgStress), the ID lists handed to each table, the fonts and sizes, and the heading file
    ''' names.
    ''' </summary>
    Private Para As Part3
    Private Msg As ShowMsg
    ''' <summary>
    ''' Running table number. It starts at 1 and each table helper raises it by one after
    ''' inserting its table. AddWord1 and AddWord2 share it, so AddWord2's tables go on counting
    ''' from where AddWord1 stopped.
    ''' </summary>
    Private TableID1 As Integer
    ''' <summary>
    ''' Running figure number. It is raised only when a picture file exists and is inserted,
    ''' and, like TableID1, it carries over from AddWord1 into AddWord2.
    ''' </summary>
    Private DwgID1 As Integer
    ''' <summary>
    ''' Heading texts written by AddWord1, in document order. The array is sized to the number
    ''' used before it is saved to Para.TitleFileName3. It is Nothing when no heading was
    ''' written.
    ''' </summary>
    Friend TitleArray() As String
    ''' <summary>
    ''' Heading texts written by AddWord2, trimmed and saved to Para.TitleFileName4 in the same
    ''' way as TitleArray.
    ''' </summary>
    Friend TitleArray2() As String

    ''' <summary>
    ''' Binds the builder to the open document and resets both counters to 1. Create a new
    ''' instance for each report so that table and figure numbers start over.
    ''' </summary>
    Sub New(ByVal P3 As Part3, ByVal Msg As ShowMsg)
        ThisDocument = Globals.ThisDocument
        cp = ThisDocument.Paragraphs
        Para = P3
        Size = P3.Size
        Me.Msg = Msg
        TableID1 = 1
        DwgID1 = 1
    End Sub
    ''' <summary>
    ''' Fixed stage identifier for the load-case readers. AddWord1 passes it, or the same
    ''' literal 999, as a string when it creates each StageIO.
    ''' </summary>
    Public ReadOnly Property StageID As Integer
        Get
            Return 999
        End Get
    End Property
    ''' <summary>
    ''' Root folder for result pictures: the beam's force-book folder followed by "\DragForce\".
    ''' Every picture-path property below builds on it.
    ''' </summary>
    Public ReadOnly Property PicPath As String
        Get
            Return BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\DragForce\"
        End Get
    End Property
    ''' <summary>
    ''' Default property, so Me(name) gives the same path. The picture for a load-case force
    ''' file sits in the Sum subfolder as "usage-" plus the name plus ".jpg".
    ''' </summary>
    Default Public ReadOnly Property UsagForcePicFile(ByVal Type As String) As String
        Get
            Return PicPath & "Sum\usage-" & Type & ".jpg"
        End Get
    End Property
    ''' <summary>
    ''' Displacement picture for a load-case file, kept in the Dis subfolder with the same
    ''' "usage-" naming as the force pictures.
    ''' </summary>
    ReadOnly Property UsagDisPicFile(ByVal Type As String) As String
        Get
            Return PicPath & "Dis\usage-" & Type & ".jpg"
        End Get
    End Property
    ''' <summary>
    ''' Live-load force picture path: the UsageLive subfolder, then the live-load file name, a
    ''' hyphen, the ForceType text exactly as given, and ".jpg".
    ''' </summary>
    ReadOnly Property UsagLiveForcePicFile(ByVal LiveLoadType As String, ByVal ForceType As String) As String
        Get
            Return PicPath & "UsageLive\" & LiveLoadType & "-" & ForceType & ".jpg"
        End Get
    End Property
    ''' <summary>
    ''' Live-load displacement picture, kept in the same UsageLive subfolder with a "usage-"
    ''' prefix.
    ''' </summary>
    ReadOnly Property UsagLiveDisPicFile(ByVal LiveLoadType As String) As String
        Get
            Return PicPath & "UsageLive\usage-" & LiveLoadType & ".jpg"
        End Get
    End Property
    ReadOnly Property StengthPicFile(ByVal GroupID As Integer, ByVal Stength As String) As String
        Get
            Return PicPath & "Stength\Group" & CStr(GroupID) & "\" & Stength & ".jpg"
        End Get
    End Property
    ''' <summary>
    ''' Summed displacement picture for a group, kept in the same per-group folder as the
    ''' strength pictures.
    ''' </summary>
    ReadOnly Property UsagSumDisPicFile(ByVal GroupID As Integer) As String
        Get
            Return PicPath & "Stength\Group" & CStr(GroupID) & "\DisSum.jpg"
        End Get
    End Property
    ''' <summary>
    ''' Writes the single-load-case chapter: dead-load forces, displacements and support
    ''' reactions, then live-load forces, displacements and reactions. For each result file it
    ''' adds a numbered heading and a table, plus pictures where the picture file exists, and
    ''' records every heading in TitleArray. At the end the heading list is saved to
    ''' Para.TitleFileName3.
    ''' </summary>
    Public Sub AddWord1(ByVal StyleA As Word.Style)
        '计算书插入表格
        Dim Usage() As List(Of String)
        Dim Path As String
        Dim Files() As String
        Dim Name As String
        Dim iCol As Integer
        Dim StageIO As StageIO
        Dim iColStart As Integer
        Dim NowID As Integer
        Dim PicFileName As String
        Dim Title As String
        Dim LiveIO As UsageLiveIO
        ' Returns at once when neither unit-load nor live-load output is requested. In that
        ' case TitleArray keeps its previous value and no heading file is written.
        If Not Para.OutUnitLoad And Not Para.OutLiveLoad Then Exit Sub
        ' Result files are searched for directly in the beam's force-book folder. Pictures
        ' come from the DragForce subfolder under the same root.
        Path = BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\"
        Name = "工况"
        ' From here on, a runtime error in this method moves execution to the next statement
        ' instead of raising. A bad file or a failed Word call therefore does not stop the
        ' rest of the report.
        On Error Resume Next
        ' Room for 1001 headings, indexed by NowID. NowID starts at 0 and always points to the
        ' next free slot.
        TitleArray = New String(1000) {}
        '一期恒载工况内力
        Files = Method.GetFiles(Path, "UsageA-[0-9]+.OUT")
        ' Every later section, the live-load ones included, sits inside this block. Nothing is
        ' written unless unit-load or live-load output is on, and each section below applies
        ' its own conditions.
        If Para.OutUnitLoad Or Para.OutLiveLoad Then
            ' Chapter heading, inserted at title size with the last argument True. Every later
            ' heading in this method passes False and uses the text size.
            TitleArray(NowID) = "1.成桥铁路工况一期恒载工况内力"
            WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTitleSize, True)
            NowID += 1
            ' Offset for the live-load heading numbers. It stays 0 unless the support-reaction
            ' section runs.
            iColStart = 0
            If Para.OutUnitLoad And Files IsNot Nothing And Para.ForceID IsNot Nothing And Para.DwgForce Then
                For i As Integer = 0 To UBound(Files)
                    TitleArray(NowID) = "1.1.1." + CStr(i + 1) + " " + Files(i)
                    WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                    NowID += 1
                    ' Sub-heading counter for this file. It is reset only here and in the
                    ' live-load force loop, so the displacement and reaction headings go on
                    ' from its last value.
                    iCol = 1
                    StageIO = New StageIO(Size, CStr(999))
                    Usage = StageIO.InputForce(Files(i))
                    ' A file that yields no data gets only its heading, with no table and no
                    ' picture.
                    If Usage IsNot Nothing Then
                        TitleArray(NowID) = "1.1.1." + CStr(i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        ' Inserts the force table. UsagStrTable also raises TableID1.
                        UsagStrTable(Usage, Files(i), StyleA)
                        PicFileName = UsagForcePicFile(Files(i))
                        ' A picture is optional. When the file is missing, the picture is
                        ' skipped and DwgID1 keeps its value, so figure numbers stay without
                        ' gaps.
                        If Para.DwgForce And IO.File.Exists(PicFileName) Then
                            Title = "图" + CStr(DwgID1) + " " + Files(i) + "内力图"
                            WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                            DwgID1 += 1
                        End If
                    End If
                    StageIO = Nothing
                    Usage = Nothing
                Next i
            End If
            '一期恒载位移
            Files = Method.GetFiles(Path, "dis-usageB-[0-9]+.OUT")
            ' Displacement files are matched by their own pattern and gated only by unit-load
            ' output and a displacement ID list. Their pictures also need DwgDis.
            If Para.OutUnitLoad And Files IsNot Nothing And Para.DisID IsNot Nothing Then
                For i As Integer = 0 To UBound(Files)
                    StageIO = New StageIO(Size, CStr(StageID))
                    Usage = StageIO.InputDisplacement(Files(i))
                    If Usage IsNot Nothing Then
                        ' The sub-number is the running iCol. For example, after one force
                        ' file iCol is 2, so the first displacement heading reads "1.1.2.1.2".
                        TitleArray(NowID) = "1.1.2." + CStr(i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        UsagDisTable(Usage, Files(i), StyleA)
                        PicFileName = UsagDisPicFile(Files(i))
                        If Para.DwgDis And IO.File.Exists(PicFileName) Then
                            Title = "图" + CStr(DwgID1) + " " + Files(i) + "位移图"
                            WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                            DwgID1 += 1
                        End If
                    End If
                    StageIO = Nothing
                    Usage = Nothing
                Next i
            End If
            '一期恒载支座反力
            Files = Method.GetFiles(Path, "Usage-support[0-9]+.OUT")
            ' Support-reaction tables need Para.OutSuportR. This section never inserts a
            ' picture.
            If Para.OutUnitLoad And Files IsNot Nothing And Para.OutSuportR Then
                For i As Integer = 0 To UBound(Files)
                    StageIO = New StageIO(Size, CStr(StageID))
                    Usage = StageIO.InputSupportR(Files(i))
                    If Usage IsNot Nothing Then
                        TitleArray(NowID) = "1.1.3." + CStr(i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        UsagSupputTable(Usage, Files(i), StyleA)
                    End If
                    StageIO = Nothing
                    Usage = Nothing
                Next i
                ' The number of support files becomes the live-load heading offset. For
                ' example, with three support files the first live-load file is numbered
                ' "4.1.4".
                iColStart = UBound(Files) + 1
            End If
            '一期活载内力
            Dim PicFileNames() As String = {"Cq.jpg", "Cm.jpg", "Cv.jpg", "Dq.jpg", "Dm.jpg", "Dv.jpg"}
            Files = Method.GetFiles(Path, "UsageLive[0-9]+.OUT")
            If Para.OutLiveLoad And Files IsNot Nothing And Para.DwgForce And Para.ForceID IsNot Nothing Then
                For i As Integer = 0 To UBound(Files)
                    ' Live-load file headings use "4.1.", shifted by iColStart, so the
                    ' numbering continues after the support files.
                    TitleArray(NowID) = "4.1." + CStr(iColStart + i + 1) + " " + Files(i)
                    WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                    NowID += 1
                    iCol = 1
                    LiveIO = New UsageLiveIO(Size)
                    Usage = LiveIO.InputForce(Files(i))
                    If Usage IsNot Nothing Then
                        TitleArray(NowID) = "4.1." + CStr(iColStart + i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        LiveLoadStrTable(Usage, Files(i), StyleA)
                        If Para.DwgForce Then
                            ' Up to six pictures per live-load file. Only those whose file
                            ' exists are inserted, and each one takes the next figure number.
                            For j As Integer = 0 To 5
                                Title = "图" + CStr(DwgID1) + " " + Files(i) + PicFileNames(j) + "内力图"
                                PicFileName = UsagLiveForcePicFile(Files(i), IO.Path.GetFileNameWithoutExtension(PicFileNames(j)))
                                If IO.File.Exists(PicFileName) Then
                                    WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                                    DwgID1 += 1
                                End If
                            Next j
                        End If
                        LiveIO = Nothing
                        Usage = Nothing
                    End If
                Next i
            End If
            '一期活载位移
            Files = Method.GetFiles(Path, "LiveDis-usageD-[0-9]+.OUT")
            ' Live-load displacements need both a displacement ID list and DwgDis, even for
            ' the table itself.
            If Para.OutLiveLoad And Files IsNot Nothing And Para.DwgDis And Para.DisID IsNot Nothing Then
                For i As Integer = 0 To UBound(Files)
                    LiveIO = New UsageLiveIO(Size)
                    Usage = LiveIO.InputDisplacement(Files(i))
                    If Usage IsNot Nothing Then
                        ' The live-load displacement, "4.2.", and reaction, "4.3.", headings
                        ' use the same iColStart offset and the running iCol.
                        TitleArray(NowID) = "4.2." + CStr(iColStart + i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        LiveLoadDisTable(Usage, Files(i), StyleA)
                        PicFileName = UsagLiveDisPicFile(Files(i))
                        If Para.DwgDis And IO.File.Exists(PicFileName) Then
                            Title = "图" + CStr(DwgID1) + " " + Files(i) + "位移图"
                            WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                            DwgID1 += 1
                        End If
                    End If
                Next i
                LiveIO = Nothing
                Usage = Nothing
            End If
            '一期活载支反力
            Files = Method.GetFiles(Path, "LiveSuportR[0-9]+.OUT")
            ' Live-load support reactions are gated only by live-load output and OutSuportR.
            If Para.OutLiveLoad And Files IsNot Nothing And Para.OutSuportR Then
                For i As Integer = 0 To UBound(Files)
                    LiveIO = New UsageLiveIO(Size)
                    Usage = LiveIO.InputSupportR(Files(i))
                    If Usage IsNot Nothing Then
                        TitleArray(NowID) = "4.3." + CStr(iColStart + i + 1) + "." + CStr(iCol) + " " + Files(i) + "作用表"
                        WordMethod.InsertTitle(TitleArray(NowID), Para.PageTitleFont, Para.PageTextSize, False)
                        NowID += 1
                        iCol += 1
                        LiveLoadSupportRTable(Usage, Files(i), StyleA)
                    End If
                Next i
                LiveIO = Nothing
                Usage = Nothing
            End If
        End If
        ' The heading list is cut to the slots actually used before it is saved. For example,
        ' with 12 headings NowID is 12 and the array is resized to indices 0 to 11. With none,
        ' TitleArray becomes Nothing and no file is written.
        If NowID > 0 Then
            ReDim Preserve TitleArray(NowID - 1)
            WordMethod.WriteTitle(TitleArray, Para.TitleFileName3)
        Else
            TitleArray = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes the load-combination chapter. For each group in Para.GroupID it adds a group
    ''' heading, then numbered subsections for strength forces, axial force, stress,
    ''' displacement, final tensioning and support reactions, as each setting allows. It records
    ''' the headings in TitleArray2 and saves them to Para.TitleFileName4. This method has no
    ''' error trap, so an exception from a reader or a Word call leaves it before the headings
    ''' are saved.
    ''' </summary>
    Public Sub AddWord2(ByVal StyleA As Word.Style)
        Dim i, TitleID, Depth, MaxID As Integer
        Dim Title As String
        Dim PicFileName As String
        Dim NowID As Integer
        '强度
        '强度，工况、内力组
        If Para.GroupID Is Nothing OrElse Para.GroupID.Length = 0 Then Exit Sub
        TitleArray2 = New String(1000) {}
        ' Chapter number, 4 by default or 3 when Para.Title3 is Nothing. It is the first
        ' heading and the prefix of every heading, table caption and figure caption below.
        TitleID = 4
        TitleArray2(NowID) = "4"
        If Para.Title3 Is Nothing Then
            TitleID = 3
            TitleArray2(NowID) = "3"
        End If
        WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTitleSize, True)
        NowID += 1
        MaxID = UBound(Para.GroupID)
        ' Group headings are numbered by position in the list, not by group ID. For example,
        ' with TitleID 4, the second entry (i = 1) with group ID 7 is headed "4.2", and its
        ' text includes 7.
        For i = 0 To MaxID
            '强度工况组
            TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "强度计算工况组" + CStr(Para.GroupID(i)) + "内力组"
            WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
            NowID += 1
            ' Depth numbers the subsections within one group. It restarts at 1 for each group
            ' and goes up only when a subsection is written, so skipped sections leave no
            ' gaps.
            Depth = 1
            ' Or: the strength force and axial-force tables are both inserted when either an
            ' ID list is set or strength pictures are requested.
            If Para.StrengthID IsNot Nothing Or Para.DwgStrength Then
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "内力"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                ' Table captions become "表<chapter>-<TableID1>". Because TableID1 continues
                ' from AddWord1, after five earlier tables the first one here reads "表4-6".
                StrengthTable(Para.GroupID(i), StyleA, TitleID)
                PicFileName = StengthPicFile(Para.GroupID(i), "usageC")
                If Para.DwgStrength And IO.File.Exists(PicFileName) Then
                    ' Figure captions also carry the chapter number, as "图4-<DwgID1>". DwgID1
                    ' continues from AddWord1's figures.
                    Title = "图" + CStr(TitleID) + "-" + CStr(DwgID1) + " 工况组" + CStr(Para.GroupID(i)) + "内力图"
                    WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                    DwgID1 += 1
                End If
                '强度、轴力
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "轴力"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                StrengthQTable(Para.GroupID(i), StyleA, TitleID)
                PicFileName = StengthPicFile(Para.GroupID(i), "Usageq")
                If Para.DwgStrength And IO.File.Exists(PicFileName) Then
                    Title = "图" + CStr(TitleID) + "-" + CStr(DwgID1) + " 工况组" + CStr(Para.GroupID(i)) + "轴力图"
                    WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                    DwgID1 += 1
                End If
            End If
            ' The stress subsection runs when a stress ID list exists or stress pictures are
            ' requested.
            If (Para.StressID IsNot Nothing) Or Para.DwgStress Then
                '应力
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "应力"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                UsageStress(Para.GroupID(i), StyleA, TitleID)
                PicFileName = StengthPicFile(Para.GroupID(i), "UsageS")
                If Para.DwgStress And IO.File.Exists(PicFileName) Then
                    Title = "图" + CStr(TitleID) + "-" + CStr(DwgID1) + " 工况组" + CStr(Para.GroupID(i)) + "应力图"
                    WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                    DwgID1 += 1
                End If
            End If

            '位移
            If Para.DisID Is Nothing = False Or Para.DwgDis Then
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "位移"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                UsageDisp(Para.GroupID(i), StyleA, TitleID)
                PicFileName = UsagSumDisPicFile(Para.GroupID(i))
                If Para.DwgDis And IO.File.Exists(PicFileName) Then
                    Title = "图" + CStr(TitleID) + "-" + CStr(DwgID1) + " 工况组" + CStr(Para.GroupID(i)) + "位移图"
                    WordMethod.InsertPicture(Msg, Title, PicFileName, Para.PageTextFont, Para.PageTextSize)
                    DwgID1 += 1
                End If
            End If

            '最后张拉
            If Para.PreStressID IsNot Nothing Then
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "最后张拉"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                PreStress(Para.GroupID(i), StyleA, TitleID)
            End If

            '支座反力
            If Para.OutSuportR Then
                TitleArray2(NowID) = CStr(TitleID) + "." + CStr(i + 1) + "." + CStr(Depth) + "强度计算工况组" + CStr(Para.GroupID(i)) + "支座反力"
                WordMethod.InsertTitle(TitleArray2(NowID), Para.PageTitleFont, Para.PageTextSize + 1, False)
                NowID += 1
                Depth = Depth + 1
                SupportR(Para.GroupID(i), StyleA, TitleID)
            End If
        Next i
        ' As in AddWord1, the heading list is cut to the NowID entries written and saved.
        ' Since the chapter heading is always written first, NowID is at least 1 here.
        If NowID > 0 Then
            ReDim Preserve TitleArray2(NowID - 1)
            WordMethod.WriteTitle(TitleArray2, Para.TitleFileName4)
        Else
            TitleArray2 = Nothing
        End If
    End Sub
    Private Sub UsagStrTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "内力表"
        Dim TitleHead() As Integer = {30, 60, 52, 52, 55, 52, 52, 55}
        Dim TitleArray() As String = {"作用编号", "作用名称", "轴力（kN）", "剪力Qz（kN）", "剪力Qy（kN）", "弯距Mx（kN-m）", "弯距My（kN-m）", "弯距My（kN-m）"}
        WordMethod.InserTable(Msg, NewUsage, Para.ForceID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Load-case displacement table with four columns. Para.DisID is passed with the rows.
    ''' </summary>
    Private Sub UsagDisTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "位移表"
        Dim TitleHead() As Integer = {60, 90, 90, 90}
        Dim TitleArray() As String = {"节点编号", "水平位移(mm)", "竖向位移(mm)", "转角(rad)"}
        WordMethod.InserTable(Msg, NewUsage, Para.DisID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Load-case support-reaction table. It passes Para.SupportID with the rows.
    ''' </summary>
    Private Sub UsagSupputTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "支座反力表"
        Dim TitleHead() As Integer = {60, 90, 90, 90}
        Dim TitleArray() As String = {"支座编号", "水平反力(kN)", "竖向反力(kN)", "弯距M(kN-m)"}
        WordMethod.InserTable(Msg, NewUsage, Para.SupportID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Live-load force table with nine width entries and nine header texts.
    ''' </summary>
    Private Sub LiveLoadStrTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "内力表"
        Dim TitleHead() As Integer = {30, 50, 40, 52, 52, 52, 52, 52, 52}
        Dim TitleArray() As String = {"作用编号", "作用名称", "作用类型", "轴向力N(kN)", "剪切力Q(kN)", "剪切力V(kN)", "扭矩τ(kN)", "弯距M(kN-m)", "弯距M(kN-m)"}
        WordMethod.InserTable(Msg, NewUsage, Para.ForceID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Live-load displacement table with seven columns. AddWord2's UsageDisp uses the same
    ''' headers.
    ''' </summary>
    Private Sub LiveLoadDisTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "位移表"
        Dim TitleHead() As Integer = {30, 60, 60, 60, 60, 60, 60}
        Dim TitleArray() As String = {"作用编号", "作用名称", "水平位移Y(kN)", "垂直位移Z(kN)", "纵向水平位移X|", "扭转角度X", "截面偏平面y轴|"}
        WordMethod.InserTable(Msg, NewUsage, Para.DisID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Live-load support-reaction table. Its headers and widths match the group table built in
    ''' SupportR.
    ''' </summary>
    Private Sub LiveLoadSupportRTable(ByVal NewUsage() As List(Of String), ByVal Title As String, ByVal Style As Word.Style)
        Dim TitleName As String = "表" + CStr(TableID1) + " " + Title + "支座反力表"
        Dim TitleHead() As Integer = {40, 60, 60, 60, 60, 60, 60}
        Dim TitleArray() As String = {"支座编号", "作用名称", "反力Rx(kN)", "反力Ry(kN)", "反力Rz(kN)", "弯距Mx(kN-m)", "弯距My(kN-m)"}
        WordMethod.InserTable(Msg, NewUsage, Para.SupportID, TitleName, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Group force table. It reads group results with the highway or railway reader, chosen by
    ''' Size.RailWay. Both readers get the group ID as text, and parameter i is the chapter
    ''' number used in the caption.
    ''' </summary>
    Private Sub StrengthTable(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim NewUsage() As List(Of String)
        Dim StageIO As HW_mIO
        Dim StageIO1 As Rw_MIO
        If Size.RailWay = False Then
            StageIO = New HW_mIO(Size, CStr(GroupID))
            NewUsage = StageIO.InputArray0()
            StageIO = Nothing
        Else
            StageIO1 = New Rw_MIO(Size, CStr(GroupID))
            NewUsage = StageIO1.InputArray0()
            StageIO1 = Nothing
        End If
        ' Caption "表<chapter>-<TableID1> 强度<group>-内力". For example, chapter 4, table 6 and
        ' group 2 give "表4-6 强度2-内力".
        Dim Title As String = "表" + CStr(i) + "-" + CStr(TableID1) + " 强度" + CStr(GroupID) + "-内力"
        Dim TitleHead() As Integer = {30, 60, 70, 70, 70, 70, 45}
        Dim TitleArray() As String = {"偏心距(mm)", "作用编号", "作用名称", "轴向力N(kN)", "剪切力Q(kN)", "剪切力V(kN)", "扭转τ(kN)"}
        WordMethod.InserTable(Msg, NewUsage, Para.StrengthID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Axial-force table for a group, with the same reader choice by Size.RailWay as
    ''' StrengthTable.
    ''' </summary>
    Private Sub StrengthQTable(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim NewUsage() As List(Of String)
        Dim StageIO As Hw_QIO
        Dim StageIO1 As Rw_QIO
        If Size.RailWay = False Then
            StageIO = New Hw_QIO(Size, CStr(GroupID))
            NewUsage = StageIO.InputArray0()
            StageIO = Nothing
        Else
            StageIO1 = New Rw_QIO(Size, CStr(GroupID))
            NewUsage = StageIO1.InputArray0()
            StageIO1 = Nothing
        End If

        ' This caption text is the same as StrengthTable's. The two tables differ only in
        ' their running table number.
        Dim Title As String = "表" + CStr(i) + "-" + CStr(TableID1) + " 强度" + CStr(GroupID) + "-内力"
        Dim TitleHead() As Integer = {28, 60, 52, 52, 52, 52, 52, 52, 52, 52}
        Dim TitleArray() As String = {"偏心距(mm)", "作用编号", "作用名称", "作用类型", "轴向力N(kN)", "剪切力Q(kN)", "剪切力V(kN)", "扭矩τ(kN)", "弯距M(kN-m)"}
        ' For railway beams, both arrays are cut to indices 0 to 8. TitleHead drops its last
        ' 52, and TitleArray keeps its nine headers.
        If Size.RailWay Then
            ReDim Preserve TitleHead(8)
            ReDim Preserve TitleArray(8)
        End If
        WordMethod.InserTable(Msg, NewUsage, Para.StrengthID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Group stress table. Rows come from UsageStressIO.InputArray with the key "UsageStress",
    ''' and Para.StressID is passed along. Parameter i is the chapter number in the caption.
    ''' </summary>
    Private Sub UsageStress(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim NewUsage() As List(Of String)
        '应力计算表
        Dim StageIO As UsageStressIO = New UsageStressIO(Size, CStr(GroupID))
        NewUsage = StageIO.InputArray("UsageStress")
        Dim Title As String = "表" + CStr(i) + "-" + CStr(TableID1) + " 工况组" + CStr(GroupID) + "压力"
        Dim TitleHead() As Integer = {28, 60, 34, 34, 34, 34, 34, 34, 34, 34, 34, 34, 40}
        Dim TitleArray() As String = {"作用编号", "作用名称", "截面点坐标y直角", "截面面积(m×m)", "截面宽度b(m)", "截面抵抗矩Wy(m×m×m)", "截面抵抗矩Wz(m×m×m)", "截面面积矩Sz(m×m×m)", "中性轴至截面点的距离Ycg(m)", "中性轴至截面点的距离Ziy(m)", "截面面积SN(m×m)", "截面宽度bN(m)", "截面中心高度hN"}
        WordMethod.InserTable(Msg, NewUsage, Para.StressID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        StageIO = Nothing
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Group displacement table read through Displace_IO for the given group. It uses the
    ''' live-load displacement headers.
    ''' </summary>
    Private Sub UsageDisp(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim NewUsage() As List(Of String)
        Dim DispIO As Displace_IO = New Displace_IO(Size, CStr(GroupID))
        NewUsage = DispIO.InputArray0()
        Dim Title As String = "表" + CStr(i) + "-" + CStr(TableID1) + " 工况组" + CStr(GroupID) + "-位移"
        Dim TitleHead() As Integer = {30, 60, 60, 60, 60, 60, 60}
        Dim TitleArray() As String = {"作用编号", "作用名称", "水平位移Y(kN)", "垂直位移Z(kN)", "纵向水平位移X|", "扭转角度X", "截面偏平面y轴|"}
        WordMethod.InserTable(Msg, NewUsage, Para.DisID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
        TableID1 += 1
        DispIO = Nothing
        NewUsage = Nothing
        TitleHead = Nothing
        TitleArray = Nothing
    End Sub
    ''' <summary>
    ''' Final-tensioning table. It has one row per LastPrestress file in the group's PreStress
    ''' folder, made by PreStressRow from the curve that LastPrestressIO returns. Nothing is
    ''' inserted when Para.PreStressID is Nothing or no file matches, and TableID1 then stays the
    ''' same.
    ''' </summary>
    Private Sub PreStress(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim Row() As String
        Dim NewUsage() As List(Of String)
        Dim Files() As String
        Dim TitleArray() As String
        Dim TitleHead() As Integer
        Dim Path As String
        Dim Forces() As Maths.Fx
        Dim j, k As Integer
        Dim PreIO As LastPrestressIO
        Dim Title As String
        If Para.PreStressID IsNot Nothing Then
            Path = BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\PreStress\Group" & CStr(GroupID)
            Files = Method.GetFiles(Path, "LastPrestress[0-9]+.OUT")
            If Files Is Nothing Then Exit Sub
            ' Forces and NewUsage are sized to the file count so that row j lines up with file
            ' j.
            ReDim Forces(UBound(Files))
            ReDim NewUsage(UBound(Files))
            PreIO = New LastPrestressIO(Size, CStr(GroupID))
            For j = 0 To UBound(Files)
                Forces(j) = PreIO.GetPreStress(Files(j))
                Row = PreStressRow(Files(j), Forces(j))
                NewUsage(j) = New List(Of String)
                ' Copies the twelve cells from PreStressRow into the row list that InserTable
                ' takes.
                For k = 0 To UBound(Row)
                    NewUsage(j).Add(Row(k))
                Next k
            Next j
            Title = "表" + CStr(i) + "-" + CStr(TableID1) + " 工况组" + CStr(GroupID) + "最后张拉"
            TitleHead = New Integer() {40, 40, 40, 40, 40, 40, 40, 40, 40, 40, 32, 38}
            ' Nine sample positions from 0 to L in eighths, then the limit and the verdict.
            ' These match the twelve cells PreStressRow builds.
            TitleArray = New String() {"钢束", "0", "L/8", "L/4", "3L/8", "L/2", "5L/8", "3L/4", "7L/8", "L", "控制值", "结论"}
            ' Unlike every other table here, this call passes True as the last InserTable
            ' argument.
            WordMethod.InserTable(Msg, NewUsage, Para.PreStressID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, True)
            TableID1 += 1
            PreIO = Nothing
            NewUsage = Nothing
            TitleHead = Nothing
            TitleArray = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Group support-reaction table from SupportR_IO with the key "SupportR". It rechecks
    ''' OutSuportR and returns without a table or a new number when no data comes back.
    ''' </summary>
    Private Sub SupportR(ByVal GroupID As Integer, ByVal Style As Word.Style, ByVal i As Integer)
        Dim NewUsage() As List(Of String)
        Dim TitleArray() As String
        Dim TitleHead() As Integer
        Dim SupIO As SupportR_IO
        Dim Title As String
        If Para.OutSuportR Then
            SupIO = New SupportR_IO(Size, CStr(GroupID))
            NewUsage = SupIO.InputSupportRGroup("SupportR")
            If NewUsage Is Nothing Then Exit Sub
            Title = "表" + CStr(i) + "-" + CStr(TableID1) + " 工况组" + CStr(GroupID) + "支座反力"
            TitleHead = New Integer() {40, 60, 60, 60, 60, 60, 60}
            TitleArray = New String() {"支座编号", "作用名称", "反力Rx(kN)", "反力Ry(kN)", "反力Rz(kN)", "弯距Mx(kN-m)", "弯距My(kN-m)"}
            WordMethod.InserTable(Msg, NewUsage, Para.SupportID, Title, TitleHead, TitleArray, Style, Para.PageTextFont, Para.PageTextSize, False)
            TableID1 += 1
            SupIO = Nothing
            NewUsage = Nothing
            TitleHead = Nothing
            TitleArray = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Builds one final-tensioning row: the file name, nine values of Force at the eighth
    ''' points from its first to its last Xi, Force.K, and a verdict. The verdict flips to "不满足"
    ''' if any sampled value exceeds K.
    ''' </summary>
    Private Function PreStressRow(ByVal FileName As String, ByVal Force As Maths.Fx) As String()
        Dim Row() As String
        Dim j As Integer
        Dim State As String
        Dim X0, X1, Y As Double
        Dim NewFx As Maths.Fx = New Maths.Fx()
        ' Twelve cells, indices 0 to 11, to match the table headers.
        Row = New String(11) {}
        Row(0) = FileName
        X0 = Force.Xi(0)
        X1 = Force.Xi(UBound(Force.Xi))
        State = "满足"
        For j = 0 To 8
            ' VB's / is floating-point division, so j / 8 gives 0, 0.125 … 1. For example, X0
            ' = 0 and X1 = 32 give the sample points 0, 4, 8 … 32.
            Dim X As Double = X0 + (X1 - X0) * (j / 8)
            Y = Force.GetMidY(X)
            ' Each value is shown to one decimal place, with a leading zero for values under
            ' 1. For example, 0.46 shows as "0.5".
            Row(j + 1) = FormatNumber(Y, 1, TriState.True)
            ' The test is strictly greater than, so a value equal to K still counts as "满足".
            If Y > Force.K Then State = "不满足"
        Next j
        Row(10) = CStr(Force.K)
        Row(11) = State
        Return Row
    End Function
End Class
