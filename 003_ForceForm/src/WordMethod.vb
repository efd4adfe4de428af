Imports Microsoft.Office.Interop
Public Class WordMethod
    '***********************************************************************************************
    '函数名称: InputTitle
    '功能说明：从文件中输入表头
    '参    数：TitleFileName:文件名
    '返 回 值：表头数组
    '**********************************************************************************************
    Public Shared Function InputTitle(ByVal TitleFileName As String) As String()
        ' Any runtime error skips only the failing step, so a missing or short file still reaches
        ' Return; when the file does not exist, Exit Function returns Nothing.
        On Error Resume Next
        Dim ArrayLength, I As Integer
        Dim Title As String()
        Title = Nothing
        If IO.File.Exists(TitleFileName) = False Then Exit Function
        ' File number 2 is fixed, so this call and any other open on number 2 must not overlap.
        FileOpen(2, TitleFileName, OpenMode.Binary)
        Seek(2, 1) '指向文件首
        ' The file holds a count followed by that many strings, the layout WriteTitle produces;
        ' FileGetObject reads each item back with the type it was written with.
        FileGetObject(2, ArrayLength)
        If ArrayLength > 0 Then
            ' A count of zero or less leaves Title as Nothing rather than an empty array.
            ReDim Title(ArrayLength - 1)
            For I = 0 To ArrayLength - 1
                FileGetObject(2, Title(I))
            Next
        End If
        FileClose(2)
        Return Title
    End Function
    '***********************************************************************************************
    '函数名称: WriteTitle
    '功能说明：将表头写入二进制文件
    '参    数：Title:表头 TitleFileName:文件名
    '返 回 值：无
    '**********************************************************************************************
    Public Shared Sub WriteTitle(ByVal Title As String(), ByVal TitleFileName As String)
        Dim ArrayLength, I As Integer
        If Title Is Nothing Then Exit Sub
        ' For a header {"No", "Name"} the count is 2, so the file gets 2, then "No", then "Name".
        ArrayLength = UBound(Title) + 1
        FileOpen(3, TitleFileName, OpenMode.Binary)
        ' Binary positions start at 1, so this writes from the first byte; existing bytes are
        ' overwritten but the file is not shortened.
        Seek(3, 1) '指向文件首
        FilePutObject(3, ArrayLength)
        For I = 0 To ArrayLength - 1
            FilePutObject(3, Title(I))
        Next
        FileClose(3)
    End Sub
    Public Shared Sub InsertTitle(ByVal Doc As Microsoft.Office.Interop.Word.Document, _
                                  ByVal Title As String, _
                                  ByVal PageTitleFont As String, _
                                  ByVal PageTextSize As Integer, _
                                  ByVal ChapterTitle As Boolean)
        Dim Index As Integer

        With Doc.Paragraphs
            Doc.Content.InsertAfter(Title + vbCrLf) '写标题
            ' The appended text ends with a paragraph break, so the last paragraph is the empty
            ' one after it and the new text is at Count - 1 (Item is 1-based).
            Index = .Count - 1 '段落指针
            .Item(Index).Range.Font.Name = PageTitleFont
            .Item(Index).Range.Font.Size = PageTextSize
            .Item(Index).Range.Bold = True
            ' Chapter titles are centred; other headings are left-aligned.
            If ChapterTitle = True Then
                .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            Else
                .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End If
        End With
    End Sub
    Public Shared Sub InsertText(ByVal Doc As Microsoft.Office.Interop.Word.Document, _
                                  ByVal Title As String, _
                                  ByVal PageTitleFont As String, _
                                  ByVal PageTextSize As Integer, _
                                  ByVal AlignTwoSide As Boolean, _
                                  Optional ByVal Bold As Boolean = False)
        Dim Index As Integer

        With Doc.Paragraphs
            Doc.Content.InsertAfter(Title + vbCrLf) '写标题
            Index = .Count - 1 '段落指针
            .Item(Index).Range.Font.Name = PageTitleFont
            .Item(Index).Range.Font.Size = PageTextSize
            .Item(Index).Range.Bold = Bold
            ' Distribute spreads characters across the whole line, including the last one, while
            ' Justify leaves the last line ragged.
            If AlignTwoSide = True Then
                .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphDistribute
            Else
                .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphJustify
            End If
        End With
    End Sub
    '***********************************************************************************************
    '函数名称: GetOutPutArr
    '功能说明：获取实际应该输入到文本中的数组数据
    '参    数：Arr：数据数组，OutID：输出ID,GetBindID:是否进行BINDID分解
    '返 回 值：新的List数组
    '**********************************************************************************************
    Public Shared Function GetOutPutArr(ByVal Arr As List(Of String)(), ByVal OutID As Integer(), ByVal GetBindID As Boolean) As List(Of String)()
        Dim TempArr As List(Of String)()
        Dim I, J, K As Integer
        Dim BindNum, BindID As String
        Dim Outindex As Integer

        If OutID Is Nothing Or Arr Is Nothing Then Return Nothing
        BindNum = ""
        BindID = ""
        ' The result is sized to the input and trimmed after the loop, since at most the number of
        ' matched rows is known only at the end.
        ReDim TempArr(UBound(Arr))
        For I = 0 To UBound(Arr)
            If GetBindID = True Then '需要获取BINDID
                BindID = ""
                GetBindIndex(Arr(I)(0), BindNum, BindID)
                ' The caller's list is changed, because the row is a reference: its first field
                ' keeps only the part after the dot.
                Arr(I)(0) = BindID
            Else
                BindNum = Arr(I)(0)
            End If
            For J = 0 To UBound(OutID)
                ' The match is numeric, so "07" matches 7. For a row starting "5.x" with OutID {5,
                ' 7}, BindNum is "5" and the row is copied once with its first field "x".
                If BindNum <> "" AndAlso CDbl(BindNum) = OutID(J) Then '找到索引
                    TempArr(Outindex) = New List(Of String)
                    For K = 0 To Arr(I).Count - 1
                        TempArr(Outindex).Add(Arr(I)(K))
                    Next
                    Outindex = Outindex + 1
                End If
            Next
        Next
        ' With no matches Outindex is 0 and the array becomes empty; kept rows stay in their input
        ' order.
        ReDim Preserve TempArr(Outindex - 1)
        Return TempArr
    End Function
    Public Shared Sub InsertPicture(ByVal Doc As Microsoft.Office.Interop.Word.Document, _
                                    ByVal Msg As FormSet.ShowMsg, _
                                    ByVal PicText As String, _
                                    ByVal PicFile As String, _
                                    ByVal PageTextFont As String, _
                                    ByVal PageTextSize As Integer)
        Dim Index As Integer

        Msg.AddMsg("输出图片" + PicText, False)
        With Doc.Paragraphs
            ' The caption is placed above the picture, centred and double-underlined.
            Doc.Content.InsertAfter(PicText + vbCrLf) '写章标题
            Index = .Count - 1 '段落指针
            .Item(Index).Range.Font.Name = PageTextFont
            .Item(Index).Range.Font.Size = PageTextSize
            .Item(Index).Range.Bold = False
            .Item(Index).Range.Underline = Word.WdUnderline.wdUnderlineDouble
            .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            ' An empty paragraph is added to hold the picture, which then sits at Count - 1 for
            ' the same reason as the caption.
            Doc.Content.InsertAfter(vbCrLf) '新段落
            Index = .Count - 1 '段落指针
            ' The picture is embedded in the document (not linked) and placed inline in that empty
            ' paragraph.
            Doc.InlineShapes.AddPicture(PicFile, False, True, Doc.Paragraphs.Item(Index).Range)
            .Item(Index).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            ' The trailing break keeps later text out of the picture's paragraph.
            Doc.Content.InsertAfter(vbCrLf) '新段落
        End With
    End Sub
    ''' <summary>
    ''' Writes Title as a centred caption, then the header row and the rows of Arr that GetOutPutArr
    ''' keeps for OutID, one paragraph per row with the cells separated by tabs. Nothing is written
    ''' when no row is kept.
    ''' </summary>
    Public Shared Sub InserTable(ByVal Doc As Microsoft.Office.Interop.Word.Document, _
                                 ByVal Msg As FormSet.ShowMsg, _
                                 ByVal Arr As List(Of String)(), _
                                 ByVal OutID As Integer(), _
                                 ByVal Title As String, _
                                 ByVal ColWidth As Integer(), _
                                 ByVal TitleRow As String(), _
                                 ByVal Style As Microsoft.Office.Interop.Word.Style, _
                                 ByVal PageTextFont As String, _
                                 ByVal PageTextSize As Integer, _
                                 ByVal GetBindID As Boolean)
        Dim Rows As List(Of String)() = GetOutPutArr(Arr, OutID, GetBindID)
        If Rows Is Nothing OrElse Rows.Length = 0 Then Exit Sub
        Msg.AddMsg("输出表格" + Title, False)
        InsertTitle(Doc, Title, PageTextFont, PageTextSize, True)
        InsertText(Doc, String.Join(vbTab, TitleRow), PageTextFont, PageTextSize, False, True)
        For Each Row As List(Of String) In Rows
            InsertText(Doc, String.Join(vbTab, Row), PageTextFont, PageTextSize, False)
        Next
    End Sub
    '***********************************************************************************************
    '函数名称: GetBindIndex
    '功能说明：获取BindIndex
    '参    数：BindIndex:根据索引,BindNum，BindID:返回的项目编号和BindID,
    '返 回 值：无
    '**********************************************************************************************
    Public Shared Sub GetBindIndex(ByVal BindIndex As String, ByRef BindNum As String, ByRef BindID As String)
        Dim I, J As Integer
        Dim C As Char

        I = 0
        If BindIndex <> "" Then
            ' Mid is 1-based, so J is the position of the first dot.
            For J = 1 To Len(BindIndex)
                C = Mid(BindIndex, J, 1)
                If C = "." Then
                    I = J
                    Exit For '找到索引
                End If
            Next
        End If
        ' For "12.3a" the dot is at 3, giving BindNum "12" and BindID "3a". With no dot, or a dot
        ' first, BindNum is the whole string and BindID is not assigned, so it keeps the caller's
        ' value.
        If I > 1 Then '容许BindIndex第1个字符不为"."，即取索引为1时BindID为""
            BindNum = Left(BindIndex, I - 1) '取序号
            BindID = Right(BindIndex, Len(BindIndex) - I) '取BindID
        Else
            BindNum = BindIndex
        End If
    End Sub
End Class
