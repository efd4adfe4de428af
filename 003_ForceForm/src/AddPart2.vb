Imports DataIO
Imports FormSet
Imports Word = Microsoft.Office.Interop.Word
''' <summary>
''' Writes the construction-stage chapter into one Word document. PicNo and TbIndex are shared
''' across every stage, so all figures and tables in the chapter get one running sequence each.
''' </summary>
Public Class AddPart2

    Private m_BeamSize As BeamSize
    Private m_Doc As Word.Document
    Private m_Paras As Word.Paragraphs
    ''' <summary>
    ''' Supplies everything that drives the output: stage count and stage numbers, the ordered
    ''' heading texts, the row-ID sets, the drawing flags and the fonts.
    ''' </summary>
    Private m_P2 As Part2

    Private m_Msg As ShowMsg

    ''' <summary>
    ''' Both counters start at 1, so each new instance numbers its first figure 图 2-1 and its first
    ''' table 表 2-1.
    ''' </summary>
    Public Sub New(ByVal Doc As Word.Document, ByVal P2 As Part2, ByVal Msg As ShowMsg)
        m_Doc = Doc
        m_Paras = Doc.Paragraphs
        m_P2 = P2
        m_BeamSize = P2.Size
        m_Msg = Msg
        PicNo = 1
        TbIndex = 1
    End Sub
    ''' <summary>
    ''' Every drawing path begins with this folder, which is built from the beam's user, direction,
    ''' ID and railway.
    ''' </summary>
    Public ReadOnly Property PicPath() As String
        Get
            Return BeamMain.GetForceBookPath(m_BeamSize.UserID, m_BeamSize.BeamDir, m_BeamSize.BeamID, m_BeamSize.RailWay) + _
                "7、结构计算\"
        End Get
    End Property
    ''' <summary>
    ''' As the default property, instance(sID) returns this path. For stage 3 it is PicPath +
    ''' "第3施工阶段内力轮廓图.dwg".
    ''' </summary>
    Default Public ReadOnly Property StageForcePicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath + "第" + CStr(StageID) + "施工阶段内力轮廓图.dwg"
        End Get
    End Property
    Public ReadOnly Property StageDisPicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath + "第" + CStr(StageID) + "施工阶段变形图.dwg"
        End Get
    End Property
    Public ReadOnly Property StageStressPicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath + "第" + CStr(StageID) + "施工阶段最不利荷载组合时封闭轨排按实际梁面计算正应力图.dwg"
        End Get
    End Property
    ''' <summary>
    ''' Headings are taken from Title in the order sections are written. Entry 0 is the page title.
    ''' Each stage then takes one entry for its own heading and one for each enabled section, so
    ''' Title must list them in exactly that sequence.
    ''' </summary>
    Public Sub AddWord(ByVal StyleA As Word.Style)
        ' With zero stages nothing is added, not even the blank lines.
        If m_P2.StageNum = 0 Then Return
        ' Any failing statement below is skipped and the next one runs. An error raised inside a
        ' called Add method returns here and resumes after that call, so the counter increment
        ' inside that method does not happen.
        On Error Resume Next
        m_Doc.Content.InsertAfter(vbCrLf)
        ' TitleIndex starts at 0 by default.
        Dim StageNo, TitleIndex As Integer
        WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTitleSize, True)
        TitleIndex = TitleIndex + 1
        For StageNo = 1 To m_P2.StageNum
            WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTextSize + 1, False)
            TitleIndex = TitleIndex + 1
            ' StageNo counts from 1 but StageID is indexed from 0. sID is the stage's own number,
            ' used in file names, captions and table titles.
            Dim sID As Integer = m_P2.StageID(StageNo - 1)
            Dim PicFile As String
            Dim Caption As String
            ' A section heading is written whenever table rows are configured or a drawing is
            ' requested. This happens even if the drawing file then turns out to be missing.
            If m_P2.ForceID IsNot Nothing Or m_P2.DwgForce Then
                WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTextSize + 1, False)
                TitleIndex = TitleIndex + 1
                If m_P2.ForceID IsNot Nothing Then AddStageForce(sID, StyleA)
                PicFile = Me.StageForcePicFile(sID)
                ' The figure is added only when the flag is set and the file exists. PicNo
                ' advances only on insertion, so numbers stay consecutive. If stage 1 has no force
                ' drawing, its displacement drawing becomes 图 2-1.
                If m_P2.DwgForce And IO.File.Exists(PicFile) Then
                    Caption = "图 2-" + CStr(PicNo) + " 第" + CStr(sID) + "施工阶段内力轮廓图"
                    WordMethod.InsertPicture(m_Doc, m_Msg, Caption, PicFile, m_P2.PageTextFont, m_P2.PageTextSize)
                    PicNo = PicNo + 1
                End If
            End If
            If m_P2.DisID IsNot Nothing Or m_P2.DwgDis Then
                WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTextSize + 1, False)
                TitleIndex = TitleIndex + 1
                If m_P2.DisID IsNot Nothing Then AddStageDis(sID, StyleA)
                PicFile = Me.StageDisPicFile(sID)
                If m_P2.DwgDis And IO.File.Exists(PicFile) Then
                    Caption = "图 2-" + CStr(PicNo) + " 第" + CStr(sID) + "施工阶段变形图"
                    WordMethod.InsertPicture(m_Doc, m_Msg, Caption, PicFile, m_P2.PageTextFont, m_P2.PageTextSize)
                    PicNo = PicNo + 1
                End If
            End If
            If m_P2.StressID IsNot Nothing Or m_P2.DwgStress Then
                WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTextSize + 1, False)
                TitleIndex = TitleIndex + 1
                If m_P2.StressID IsNot Nothing Then AddStageStress(sID, StyleA)
                PicFile = StageStressPicFile(sID)
                If m_P2.DwgStress And IO.File.Exists(PicFile) Then
                    Caption = "图 2-" + CStr(PicNo) + " 第" + CStr(sID) + "施工阶段最不利荷载组合时封闭轨排按实际梁面计算正应力图"
                    WordMethod.InsertPicture(m_Doc, m_Msg, Caption, PicFile, m_P2.PageTextFont, m_P2.PageTextSize)
                    PicNo = PicNo + 1
                End If
            End If
            ' Support reactions have no drawing, so only OutSuportR decides whether this heading
            ' and table appear.
            If m_P2.OutSuportR Then
                WordMethod.InsertTitle(m_Doc, m_P2.Title(TitleIndex), m_P2.PageTitleFont, m_P2.PageTextSize + 1, False)
                TitleIndex = TitleIndex + 1
                AddStageSupportR(sID, StyleA)
            End If
        Next
        m_Doc.Content.InsertAfter(vbCrLf)
    End Sub
    ''' <summary>
    ''' These counters are independent. Tables and figures each run 2-1, 2-2 and so on through the
    ''' whole chapter.
    ''' </summary>
    Dim PicNo As Integer
    Dim TbIndex As Integer
    ''' <summary>
    ''' Reads the stage's force data and passes it to InserTable with m_P2.ForceID. Widths and
    ''' Headers both hold eight entries and must stay the same length.
    ''' </summary>
    Private Sub AddStageForce(ByVal StageID As Integer, ByVal TableStyle As Word.Style)
        Dim Reader As ForceIO.StageIO = New ForceIO.StageIO(m_BeamSize, CStr(StageID))
        Dim Data() As List(Of String) = Reader.InputForce("1")

        Dim TableTitle As String
        TableTitle = "表 2-" + CStr(TbIndex) + " 第" + CStr(StageID) + "施工阶段内力"
        Dim Widths() As Integer = {30, 60, 52, 52, 55, 52, 52, 55}
        Dim Headers() As String = {"截面号", "内容", "轴力(N)", "剪力(V)", "弯矩(M)", "轴力(N)", "剪力(V)", "弯矩(M)"}
        WordMethod.InserTable(m_Doc, m_Msg, Data, m_P2.ForceID, TableTitle, Widths, Headers, TableStyle, m_P2.PageTextFont, m_P2.PageTextSize, False)
        TbIndex = TbIndex + 1
    End Sub

    ''' <summary>
    ''' Same flow as AddStageForce, but for displacement data, filtered by DisID, in four columns.
    ''' </summary>
    Private Sub AddStageDis(ByVal StageID As Integer, ByVal TableStyle As Word.Style)
        Dim Reader As ForceIO.StageIO = New ForceIO.StageIO(m_BeamSize, CStr(StageID))
        Dim Data() As List(Of String) = Reader.InputDisplacement("1")
        Dim TableTitle As String
        TableTitle = "表 2-" + CStr(TbIndex) + " 第" + CStr(StageID) + "施工阶段位移"
        Dim Widths() As Integer = {60, 90, 90, 90}
        Dim Headers() As String = {"截面位置", "转角(1/rad)", "水平位移(cm)", "垂直向上拱(cm)"}
        WordMethod.InserTable(m_Doc, m_Msg, Data, m_P2.DisID, TableTitle, Widths, Headers, TableStyle, m_P2.PageTextFont, m_P2.PageTextSize, False)
        TbIndex = TbIndex + 1
    End Sub

    ''' <summary>
    ''' Stress data comes from StagePC_StressIO read through its StageEleSectionIO Input method,
    ''' which takes no argument. It is filtered by StressID and laid out in nine columns.
    ''' </summary>
    Private Sub AddStageStress(ByVal StageID As Integer, ByVal TableStyle As Word.Style)
        Dim Reader As ForceIO.StagePC_StressIO = New ForceIO.StagePC_StressIO(m_BeamSize, CStr(StageID))
        Dim Data() As List(Of String) = DirectCast(Reader, ForceIO.StageEleSectionIO).Input()
        Dim TableTitle As String
        TableTitle = "表 2-" + CStr(TbIndex) + " 第" + CStr(StageID) + "施工阶段最不利荷载组合时封闭轨排按实际梁面计算轨排正应力"
        Dim Widths() As Integer = {35, 50, 50, 50, 50, 50, 50, 50, 50}
        Dim Headers() As String = {"截面", "荷载类型", "Nmd(kN)", "σ1md(MPa)", "σ2md(MPa)", "σmt1(MPa)", "σmt2(MPa)", "mtc1(MPa)", "mtc2(MPa)"}
        WordMethod.InserTable(m_Doc, m_Msg, Data, m_P2.StressID, TableTitle, Widths, Headers, TableStyle, m_P2.PageTextFont, m_P2.PageTextSize, False)
        TbIndex = TbIndex + 1
    End Sub

    ''' <summary>
    ''' Reaction rows are filtered by SupportID. The table is numbered from the same TbIndex as the
    ''' force, displacement and stress tables.
    ''' </summary>
    Private Sub AddStageSupportR(ByVal StageID As Integer, ByVal TableStyle As Word.Style)
        Dim Reader As ForceIO.StageIO = New ForceIO.StageIO(m_BeamSize, CStr(StageID))
        Dim Data() As List(Of String) = Reader.InputSupportR("1")
        Dim TableTitle As String
        TableTitle = "表 2-" + CStr(TbIndex) + " 第" + CStr(StageID) + "施工阶段支座反力"
        Dim Widths() As Integer = {60, 90, 90, 90}
        Dim Headers() As String = {"临时支承编号", "最大反力(kN)", "最小反力(kN)", "最大反力工况"}
        WordMethod.InserTable(m_Doc, m_Msg, Data, m_P2.SupportID, TableTitle, Widths, Headers, TableStyle, m_P2.PageTextFont, m_P2.PageTextSize, False)
        TbIndex = TbIndex + 1
    End Sub
End Class
