Imports DataIO
Imports DataIO.DataIO
Imports DataIO.FormatIO
Imports DataIO.Str
Imports FormSet
Imports FormSet.FormSet
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Word
Imports ForceForm.Common

''' <summary>
''' Holds the report cover text and font names. AutoData or Input fills the fields, Write saves them
''' to the cover file, and AddWord lays them out in a Word document.
''' </summary>
Public Class Cover
    ''' <summary>
    ''' Set by the constructor, but AutoData replaces it with the directory read from the user data.
    ''' </summary>
    Dim ItemDir As String

    Public EngName As String                 '工程名称
    Public ItemName As String                '子项名称
    Public BeamName As String                '结构名称
    Public Department As String              '编制单位
    Public DateID As String                  '时间
    Public Title As String                   '计算书名称

    Public EngName_Font_Name As String       '工程名称字体
    Public ItemName_Font_Name As String      '子项名称字体
    Public BeamName_Font_Name As String      '结构名称字体
    Public Title_Font_Name As String         '计算书名称字体
    Public Department_Font_Name As String    '编制单位字体
    Public Date_Font_Name As String          '时间字体

    ''' <summary>
    ''' These sizes are never written to the cover file; Input resets them to fixed defaults every
    ''' time it runs.
    ''' </summary>
    Public EngName_Font_Size As Integer      '工程名称字号
    Public ItemName_Font_Size As Integer     '子项名称字号
    Public BeamName_Font_Size As Integer     '结构名称字号
    Public Title_Font_Size As Integer        '计算书名称字号
    Public Department_Font_Size As Integer   '编制单位字号
    Public Date_Font_Size As Integer         '时间字号

    ''' <summary>
    ''' Stored as the last record of the cover file, after the six texts and six font names.
    ''' </summary>
    Public TextFile As String                '封面文字
    Public Size As BeamSize

    Public Sub New(ByVal ItemDir As String, ByVal Size As BeamSize)
        Me.ItemDir = ItemDir
        Me.Size = Size
    End Sub

    ''' <summary>
    ''' Input and Write both use this path, so they always read and write the same file. It is the
    ''' force book folder for this user, beam directory, beam ID and railway, plus the cover file
    ''' name.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            FileName = BeamMain.GetForceBookPath(Size.UserID, _
                                                 Size.BeamDir, _
                                                 Size.BeamID, Size.RailWay) & _
                FileName_ForceCover
        End Get
    End Property

    ''' <summary>
    ''' Adds the cover lines to the end of the document, one per Chr(10) paragraph break. Fonts are
    ''' then set by paragraph index counted from the start of Doc, so the indexes only fit when the
    ''' cover is the document's first content. If the document starts empty, paragraph 1 is the
    ''' leading blank line, 2 to 4 are the project, item and structure names, and 8 and 9 are the
    ''' title lines.
    ''' </summary>
    Public Sub AddWord(ByVal Doc As Document)
        '添加封面内容＝=================================================
        Dim Rng As Microsoft.Office.Interop.Word.Range = Doc.Range
        Dim Ph As Char = Chr(10)
        Dim Pgs As Paragraphs = Rng.Paragraphs
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(EngName & Ph)
        Rng.InsertAfter(ItemName & Ph)
        Rng.InsertAfter(BeamName & Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Title & Ph)
        Rng.InsertAfter("内力表" & Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter("施工阶段内力表")
        Rng.InsertAfter(Ph)
        Rng.InsertAfter("使用阶段内力表")
        Rng.InsertAfter(Ph)
        Rng.InsertAfter("二期恒载内力表")
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Ph)
        Rng.InsertAfter(Department & Ph)
        Rng.InsertAfter(DateID & Ph)

        ' Every paragraph is first centred at 20 pt as a base style; the lines below then override
        ' font names, the title size and bold.
        For Each Pg As Paragraph In Pgs
            Pg.Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphCenter
            Pg.Range.Font.Size = 20
        Next

        '设定字体格式==============================================================
        Rng.Paragraphs(2).Range.Font.Name = EngName_Font_Name
        Rng.Paragraphs(3).Range.Font.Name = ItemName_Font_Name
        Rng.Paragraphs(4).Range.Font.Name = BeamName_Font_Name
        Rng.Paragraphs(8).Range.Font.Name = Title_Font_Name
        ' The report title is the only line set larger than the 20 pt base.
        Rng.Paragraphs(8).Range.Font.Size = 32
        Rng.Paragraphs(8).Range.Bold = True
        Rng.Paragraphs(9).Range.Font.Name = EngName_Font_Name
        Rng.Paragraphs(9).Range.Bold = True
        Rng.Paragraphs(13).Range.Font.Name = EngName_Font_Name
        Rng.Paragraphs(14).Range.Font.Name = EngName_Font_Name
        Rng.Paragraphs(15).Range.Font.Name = EngName_Font_Name
        Rng.Paragraphs(17).Range.Font.Name = Department_Font_Name
        Rng.Paragraphs(18).Range.Font.Name = Date_Font_Name
    End Sub

    ''' <summary>
    ''' Builds the table of contents. Title and PageNum are parallel arrays read at the same index,
    ''' so PageNum needs at least as many entries as Title. If either array is Nothing, nothing is
    ''' inserted, not even the heading.
    ''' </summary>
    Public Sub AddContent(ByVal Doc As Document, _
                          ByVal Title() As String, _
                          ByVal PageNum() As Integer)
        If Title Is Nothing Or PageNum Is Nothing Then Exit Sub
        WordMethod.InsertTitle(Doc, "目录", "黑体", 20, True)

        Dim k As Integer, PageNumStr As String
        Dim Is_Title As Boolean, head As String
        Dim NumSub As Integer
        Dim Length_Sub As Integer, Length_PageNumStr As Integer
        Dim tint As Integer
        For k = 0 To UBound(Title)
            '检查是否包含空格
            head = Title(k)
            ' An entry that starts with a full-width space is kept as is and passed with Is_Title
            ' True. Any other entry gets two half-width spaces in front and Is_Title False.
            PageNumStr = Left(head, 1)
            Is_Title = True
            If PageNumStr <> "　" Then
                head = "  " & CStr(head)
                Is_Title = False
            End If
            ' Str always reserves a sign position, so a page number such as 5 becomes " 5", which
            ' has length 2.
            PageNumStr = Str(PageNum(k))
            Length_PageNumStr = Len(PageNumStr)
            ' Fills each line with dots to about 64 columns. Counted half-width characters take
            ' one column and every other character takes two. Example: "  3.1" with page 5 has
            ' three counted characters ("3", ".", "1") and two others (the spaces). That gives
            ' NumSub = 3 + 2 = 5 and tint = 64 − 5 − 4 = 55 dots.
            NumSub = CountHalfWidth(head)
            Length_Sub = Len(head) - NumSub
            NumSub = NumSub + Length_PageNumStr

            tint = 64 - NumSub - (Length_Sub * 2)
            ' If tint is zero or negative, the loop does not run and the page number follows the
            ' text directly.
            For j As Integer = 1 To tint
                head = head & "."
            Next
            head = head & PageNumStr

            WordMethod.InsertText(Doc, head, "仿宋", 12, True, Is_Title)
        Next
    End Sub

    ''' <summary>
    ''' Reads the cover file in the same record order that Write uses: six texts, six font names,
    ''' then TextFile. Because of On Error Resume Next, a failed step is skipped rather than
    ''' stopping the method. If the file does not exist, the fields keep their current values.
    ''' </summary>
    Public Sub Input()
        '打开文件输入封面相关信息=======================================
        On Error Resume Next
        If IO.File.Exists(FileName) Then
            FileOpen(2, FileName, OpenMode.Binary)

            ' VB file positions are 1-based, so position 1 is the first byte of the file.
            Seek(2, CLng(1))

            Dim tobj As Object
            ' tobj is loaded with the current value before each read. If a read fails, that value
            ' is assigned back and the field stays unchanged.
            tobj = EngName : FileGetObject(2, tobj) : EngName = tobj    '工程名称
            tobj = ItemName : FileGetObject(2, tobj) : ItemName = tobj  '子项名称
            tobj = BeamName : FileGetObject(2, tobj) : BeamName = tobj    '结构名称
            tobj = Department : FileGetObject(2, tobj) : Department = tobj      '编制单位
            tobj = Title : FileGetObject(2, tobj) : Title = tobj  '计算书名称
            tobj = DateID : FileGetObject(2, tobj) : DateID = tobj    '时间

            tobj = EngName_Font_Name : FileGetObject(2, tobj) : EngName_Font_Name = tobj   '工程名称字体
            tobj = ItemName_Font_Name : FileGetObject(2, tobj) : ItemName_Font_Name = tobj       '子项名称字体
            tobj = BeamName_Font_Name : FileGetObject(2, tobj) : BeamName_Font_Name = tobj     '结构名称字体
            tobj = Title_Font_Name : FileGetObject(2, tobj) : Title_Font_Name = tobj       '计算书名称字体
            tobj = Department_Font_Name : FileGetObject(2, tobj) : Department_Font_Name = tobj       '编制单位字体
            tobj = Date_Font_Name : FileGetObject(2, tobj) : Date_Font_Name = tobj       '时间字体

            tobj = TextFile : FileGetObject(2, tobj) : TextFile = tobj   '封面文字

            FileClose(2)
        End If

        '设置默认大小
        EngName_Font_Size = 18       '工程名称字号
        ItemName_Font_Size = 18   '子项名称字号
        BeamName_Font_Size = 18       '结构名称字号
        Title_Font_Size = 32       '计算书名称字号
        Department_Font_Size = 18    '编制单位字号
        Date_Font_Size = 18         '时间字号
    End Sub

    ''' <summary>
    ''' Fills the cover from the user and item records, the beam's span and type strings, and
    ''' today's date. Every font is set to 黑体.
    ''' </summary>
    Public Sub AutoData()
        Dim YearStr As String, aMonth As Integer, aDay As Integer
        Dim DateIDStr As String
        Dim UserData As New UserData(Size.UserID)   '读取用户信息
        UserData.Input()

        ItemDir = UserData.ItemDir
        Dim ItemData As New DataIO.DataItem(Size.UserID, ItemDir, Size.RailWay)   '读取子项信息
        ItemData.Input()

        Dim Spans_str As String, TypeBeam_str As String
        Spans_str = Size.GetSpansString()
        TypeBeam_str = Size.GetBeamTypeString()
        YearStr = Today.Year : aMonth = Today.Month : aDay = Today.Day
        ' Month and day are joined as plain integers, so they are not padded with zeros.
        DateIDStr = YearStr & "年" & aMonth & "月" & aDay & "日"

        EngName = ItemData.EngName            '工程名称
        ItemName = ItemData.ItemName          '子项名称
        BeamName = Spans_str & TypeBeam_str   '结构名称
        Title = "内力系数表"                  '计算书名称
        Department = ItemData.Department      '编制单位
        DateID = DateIDStr                    '日期

        EngName_Font_Name = "黑体"      '工程名称字体
        ItemName_Font_Name = "黑体"     '子项名称字体
        BeamName_Font_Name = "黑体"     '结构名称字体
        Title_Font_Name = "黑体"        '计算书名称字体
        Department_Font_Name = "黑体"   '编制单位字体
        Date_Font_Name = "黑体"         '时间字体
    End Sub

    ''' <summary>
    ''' Saves the same thirteen fields in exactly the order Input reads them. Reordering either
    ''' method would shift every field after the change. Because of On Error Resume Next, a failed
    ''' write is silently skipped.
    ''' </summary>
    Public Sub Write()
        On Error Resume Next
        FileOpen(3, FileName, OpenMode.Binary)

        '写入修改=========================================================
        Seek(3, CLng(1))

        ' A record number of -1 writes at the current position, so the records are stored one
        ' after another from byte 1.
        FilePutObject(3, EngName, -1)          '工程名称
        FilePutObject(3, ItemName, -1)         '子项名称
        FilePutObject(3, BeamName, -1)         '结构名称
        FilePutObject(3, Department, -1)       '编制单位
        FilePutObject(3, Title, -1)            '计算书名称
        FilePutObject(3, DateID, -1)           '时间

        FilePutObject(3, EngName_Font_Name, -1)          '工程名称字体
        FilePutObject(3, ItemName_Font_Name, -1)         '子项名称字体
        FilePutObject(3, BeamName_Font_Name, -1)         '结构名称字体
        FilePutObject(3, Title_Font_Name, -1)            '计算书名称字体
        FilePutObject(3, Department_Font_Name, -1)       '编制单位字体
        FilePutObject(3, Date_Font_Name, -1)             '时间字体

        FilePutObject(3, TextFile, -1)         '封面文字

        FileClose(3)
    End Sub

    '统计半角字符个数
    Private Function CountHalfWidth(ByVal Text As String) As Integer
        ' An empty string has no half-width characters, so AddContent sizes it by the page number
        ' alone.
        If Text = "" Then Return 0
        Dim Count As Integer
        Dim Ch As String, Code As Integer
        For i As Integer = 1 To Len(Text)
            Ch = Mid(Text, i, 1)
            Code = Asc(Ch)
            ' Only the codes 46 to 57 are counted, that is ".", "/" and the digits 0 to 9. Spaces,
            ' letters and other characters are not counted, so AddContent sizes them as two
            ' columns.
            If Code >= 46 And Code <= 57 Or Ch = "" Then Count = Count + 1
        Next
        Return Count
    End Function

End Class

''' <summary>
''' Keeps the beam size and message handler, plus the force data, stages and report parts that
''' GetData loads for the report.
''' </summary>
Public Class OpenWord
    Dim ItemDir As String
    Public Size As BeamSize
    Dim msgShow As ShowMsg
    Dim md As BeamData.Datas
    Dim db As ElementForce.DataMain     '各种大大小小的设置
    Dim de As ElementForce.DataElement  '单元内力
    Dim ds() As ElementForce.DataStage  '单元的阶段

    Dim pt1 As Part1
    Dim pt2 As Part2
    Dim pt3 As Part3

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    Public Sub New(ByVal ItemDir As String, ByVal Size As BeamSize, ByVal Msg As ShowMsg)
        Me.ItemDir = ItemDir
        Me.Size = Size
        Me.msgShow = Msg
    End Sub

    ''' <summary>
    ''' Loads the data and the three report parts, then writes the cover, the contents and parts 1
    ''' to 3 into a new Word document and shows it.
    ''' </summary>
    Public Sub AddWord(ByVal MsgPanel As Panel)
        GetData()
        Dim App As Microsoft.Office.Interop.Word.Application = CreateObject("Word.Application")
        Dim Doc As Document = App.Documents.Add()
        Dim StyleA As Style = Nothing
        Dim Cv As New Cover(ItemDir, Size)
        Cv.Input()
        Dim Ac As New AddCover(Cv, msgShow)
        Ac.Add(Doc, pt1, pt2, pt3)
        Dim A1 As New AddPart1(Doc, pt1, msgShow)
        A1.AddWord(StyleA)
        Dim A2 As New AddPart2(Doc, pt2, msgShow)
        A2.AddWord(StyleA)
        Dim A3 As New AddPart3(Doc, pt3, msgShow)
        A3.AddWord1(StyleA)
        A3.AddWord2(StyleA)
        Ac.MapTitlesToPages()
        App.Visible = True
    End Sub

    '数据相关
    Private Sub GetData()
        ' The order of steps matters here. db and de must be read before pt2 and pt3 receive them.
        ' de must know its element start sections before the stages are derived from it.
        db = New ElementForce.DataMain(Size) : db.Input()
        md = New BeamData.Datas(Size)  '数据信息
        de = New ElementForce.DataElement(Size) : de.Input()
        de.GetElementStartSection()
        ds = ElementForce.AutoStage.GetStages(de, Nothing)  '获取阶段

        ' pt1 is read first because its page text and title fonts and sizes are copied into pt2
        ' and pt3. This gives all three parts the same page formatting.
        pt1 = New Part1(Size) : pt1.Input()

        pt2 = New Part2(Size) : pt2.Input()
        pt2.GetData(db, de)
        pt2.PageTextFont = pt1.PageTextFont
        pt2.PageTextSize = pt1.PageTextSize
        pt2.PageTitleFont = pt1.PageTitleFont
        pt2.PageTitleSize = pt1.PageTitleSize

        pt3 = New Part3(Size) : pt3.Input()
        pt3.GetData(db, de)
        pt3.PageTextFont = pt1.PageTextFont
        pt3.PageTextSize = pt1.PageTextSize
        pt3.PageTitleFont = pt1.PageTitleFont
        pt3.PageTitleSize = pt1.PageTitleSize
    End Sub

End Class
