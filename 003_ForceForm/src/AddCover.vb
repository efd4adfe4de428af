Public Class AddCover
    Private Size As DataIO.BeamSize
    Private Insert As Boolean
    Private WordText As Microsoft.Office.Interop.Word.Paragraphs
    Private WordCover As Cover
    Private WordShowMsg As FormSet.ShowMsg

    Private WordHandleVal As Integer
    Private Part1 As Part1
    Private Part2 As Part2
    Private Part3 As Part3
    Private WordDoc As Microsoft.Office.Interop.Word.Document

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' Takes the beam size from the cover object, so the cover must already be built. Add must run
    ''' before MapTitlesToPages, because only Add stores the document and the three parts that
    ''' ReadTitle and ReadTitleLevel read.
    ''' </summary>
    Public Sub New(ByVal Cover As Cover, ByVal Msg As FormSet.ShowMsg)
        WordCover = Cover
        Size = Cover.Size
        WordShowMsg = Msg
    End Sub

    Public Property WordHandle As Integer
        Get
            Return WordHandleVal
        End Get
        Set(ByVal value As Integer)
            WordHandleVal = value
        End Set
    End Property

    '新添加一部分

    Public Sub Add(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal Part1 As Part1, ByVal Part2 As Part2, ByVal Part3 As Part3)
        WordDoc = Doc
        Me.Part1 = Part1
        Me.Part2 = Part2
        Me.Part3 = Part3
        WordShowMsg.AddMsg(ID2331, False)
        WordShowMsg.AddMsg(ID2371, False)
        '收集所有标题
        Dim TitleStr As String() = ReadTitle()
        Dim Level As Integer()
        If TitleStr Is Nothing OrElse TitleStr.Length <= 0 Then
            Level = Nothing
        Else
            ReDim Level(UBound(TitleStr))
        End If
        '内容
        WordCover.AddWord(Doc)
        '添加目录及其他
        WordCover.AddContent(Doc, TitleStr, Level)
    End Sub
    Friend Sub MapTitlesToPages()
        Dim TitleStr As String() = ReadTitle()
        Dim Level As Integer() = ReadTitleLevel(TitleStr, WordShowMsg)
    End Sub
    '读取各部分标题
    Private Function ReadTitle() As String()
        ' Titles are joined in document order: all of Part1, then Part2, then Part3's Title3 and
        ' Title4. ReadTitleLevel depends on this order when it matches titles one after another.
        Dim Titles As String() = Part1.Title
        Dim Titles2 As String() = Part2.Title
        Dim Titles3 As String() = Part3.Title3
        Dim Titles4 As String() = Part3.Title4
        Dim Title_All As String() = Titles
        Title_All = Maths.Array.AddArray(Title_All, Titles2)
        Title_All = Maths.Array.AddArray(Title_All, Titles3)
        Title_All = Maths.Array.AddArray(Title_All, Titles4)
        Return Title_All
    End Function

    Private Function ReadTitleLevel(ByVal TitleStr As String(), ByVal ShowMsg As FormSet.ShowMsg) As Integer()
        ShowMsg.AddMsg(ID2406, False)
        Dim Output() As Integer
        Dim o As Integer, i As Integer, j As Integer, n As Integer, m As Integer, Count As Integer
        Dim RectHeight As Integer
        Dim TitlePage As Microsoft.Office.Interop.Word.Page
        Dim TitleParas As Microsoft.Office.Interop.Word.Paragraphs
        Dim TitleRange As Microsoft.Office.Interop.Word.Range
        Dim R As Microsoft.Office.Interop.Word.Rectangles
        Dim ParNumA As Integer
        Dim ParNumB As Integer
        Dim ParNumC As Integer
        Dim Text As String

        ' One slot per title, and a title that is never found keeps page 0. The index o is the
        ' first title still unmatched, so each search starts after the last hit and titles can
        ' only be found in the order they were collected.
        ReDim Output(UBound(TitleStr))
        j = 1
        With WordDoc.ActiveWindow
            Dim Pages As Microsoft.Office.Interop.Word.Pages = .Panes.Item(1).Pages
            '启动错误检查
            On Error Resume Next
            ParNumA = Pages.Count
            o = 0
            For i = j To ParNumA
                TitlePage = Pages.Item(i)
                '行张数
                R = TitlePage.Rectangles
                ParNumB = R.Count
                For n = 1 To ParNumB
                    '行高
                    RectHeight = Pages.Item(i).Rectangles(n).Height
                    '每张行数
                    Count = Pages.Item(i).Rectangles(n).Lines.Count
                    '每张中的段落数
                    TitleParas = Pages.Item(i).Rectangles(n).Range.Paragraphs
                    ParNumC = TitleParas.Count
                    For m = 1 To ParNumC
                        ' The in-page percentage counts the finished rectangles plus the share of
                        ' the current one. On a page with 2 rectangles of 4 paragraphs each, n = 1
                        ' and m = 2 show Int(0.5 / 2 * 100) = 25%.
                        ShowMsg.ShowMsg("正在检索标题... 第" & i & " 页 , 共 " & Pages.Count & " 页... 页内进度：" & Int(((n - 1) + m / ParNumC) / ParNumB * 100) & "%...", False)
                        '搜寻含有标题的段落并获得其编号
                        TitleRange = TitleParas(m).Range
                        ' Word returns -1 only when the whole range is bold, so paragraphs with
                        ' mixed formatting are never taken as titles.
                        If TitleRange.Bold = -1 Then
                            Text = TitleRange.Text
                            ' The length includes the trailing paragraph mark, which the next line
                            ' drops. A bold paragraph of four characters plus its mark has length
                            ' 5, passes the 3 to 29 filter, and is compared as its four
                            ' characters.
                            If Len(Text) > 2 And Len(Text) < 30 Then
                                Text = Left(Text, Len(Text) - 1)
                                '分级
                                For j = o To UBound(TitleStr)
                                    If Text = TitleStr(j) Then
                                        Output(j) = i
                                        o = j + 1
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next m
                Next n
            Next i
        End With
        Return Output
    End Function
End Class
