Imports Microsoft.Office.Interop

''' <summary>
''' All members are Shared and keep no state. The document routines always append at the end of the
''' document, so they must be called in reading order.
''' </summary>
Public Class WordMethod
    Private Declare Function FindWnd% Lib "user32" Alias "FindWindowA" (ByVal lpClassName$, ByVal lpWindowName$)
    Private Declare Function ShowWnd% Lib "user32" Alias "ShowWindow" (ByVal hWnd As Integer, ByVal nCmdShow As Integer)

    Public Shared Function SetWord(ByVal DocFile As String) As Word.Application
        ' Errors are ignored from here on. A failed kill, a failed CreateObject or an unreadable
        ' DocFile never raises an exception, so the caller may get Nothing, or an application with
        ' no opened document.
        On Error Resume Next

        '2.0退出所有Word实例
        Dim p() As Process
        ' Every process named Winword is ended, not just ones this program started, so documents
        ' open in them close without being saved.
        If System.Diagnostics.Process.GetProcessesByName("Winword").Length > 0 Then
            p = System.Diagnostics.Process.GetProcessesByName("Winword")
            For i As Integer = 0 To p.Length - 1
                p(i).Kill()
            Next
        End If

        '1.创建Word实例
        Dim MyWord As Word.Application

        p = Nothing
        MyWord = CreateObject("Word.Application")
        ' In VB a Nothing path also compares equal to "", so it too creates a blank document
        ' instead of opening a file.
        If DocFile = "" Then
            MyWord.Documents.Add()
        Else
            MyWord.Documents.Open(DocFile)
        End If
        Return MyWord
    End Function
    '#Region "参数文件"
    Public Shared Function InputTitle(ByVal TitleFileName As String) As String()
        ' Because errors are ignored, a missing, locked or malformed file yields Nothing or a
        ' partly filled array rather than an exception.
        On Error Resume Next

        Dim Title() As String = Nothing
        Dim Count As Integer  '列数
        Dim I As Integer
        If IO.File.Exists(TitleFileName) Then
            ' The layout read here is an Integer count followed by that many strings. It must stay
            ' identical to what WriteTitle writes. Seek position 1 is the first byte.
            FileOpen(2, TitleFileName, OpenMode.Binary)
            Seek(2, 1)
            FileGetObject(2, Count)
            ' A count of zero or less leaves Title as Nothing.
            If Count > 0 Then
                ReDim Title(0 To Count - 1)
                For I = 0 To Count - 1
                    FileGetObject(2, Title(I))
                Next I
            End If
            FileClose(2)
        End If
        Return Title
    End Function
    '#End Region

    Public Shared Sub WriteTitle(ByVal Title() As String, ByVal TitleFileName As String)
        ' When Title is Nothing, no file is written at all.
        If Title Is Nothing = True Then Exit Sub
        Dim I As Integer
        Dim Count As Integer  '列数
        ' For example, indexes 0 to 4 give Count 5.
        Count = UBound(Title) + 1
        ' Binary mode does not shorten an existing file, so bytes left from a longer earlier list
        ' remain after the new data. InputTitle reads only Count entries and ignores them.
        FileOpen(3, TitleFileName, OpenMode.Binary)
        Seek(3, 1)
        FilePutObject(3, Count)
        For I = 0 To Count - 1
            FilePutObject(3, Title(I))
        Next I
        FileClose(3)
    End Sub

    Public Shared Sub InsertTitle(ByVal Doc As Word.Document, ByVal Title As String, ByVal PageTitleFont As String, _
                                 ByVal PageTextSize As Integer, ByVal ChapterTitle As Boolean)
        Dim PidNow As Integer
        With Doc.Paragraphs
            Doc.Content.InsertAfter(Title & vbCrLf)
            ' The appended text ends in a paragraph mark, which leaves the document's final empty
            ' paragraph after it. The new text is therefore paragraph Count - 1 of the 1-based
            ' collection.
            PidNow = .Count - 1
            .Item(PidNow).Range.Font.Name = PageTitleFont
            .Item(PidNow).Range.Font.Size = PageTextSize
            .Item(PidNow).Range.Bold = True
            ' Chapter titles are centred and other headings left aligned; both are bold.
            If ChapterTitle Then
                .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            Else
                .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End If
        End With
    End Sub

    Public Shared Sub InsertText(ByVal Doc As Word.Document, ByVal Title As String, ByVal PageTitleFont As String, _
                                 ByVal PageTextSize As Integer, ByVal AlignTwoSide As Boolean, Optional ByVal Bold As Boolean = False)
        Dim PidNow As Integer
        With Doc.Paragraphs
            Doc.Content.InsertAfter(Title & vbCrLf)
            PidNow = .Count - 1
            .Item(PidNow).Range.Font.Name = PageTitleFont
            .Item(PidNow).Range.Font.Size = PageTextSize
            .Item(PidNow).Range.Bold = Bold
            ' Distribute stretches every line, including the last, to both margins, while justify
            ' leaves the last line ragged.
            If AlignTwoSide Then
                .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphDistribute
            Else
                .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphJustify
            End If
        End With
    End Sub

    Public Shared Function GetOutPutArr(ByVal Arr() As List(Of String), _
                                  ByVal OutID() As Integer, ByVal GetBindID As Boolean) As List(Of String)()
        ' If the row list or the ID list is missing, the function returns Nothing rather than an
        ' empty array.
        Dim FristEnd As Boolean = (OutID Is Nothing) Or (Arr Is Nothing)
        If FristEnd = True Then Return Nothing
        Dim Reg2 As String = ""
        Dim Reg1 As String = ""
        Dim NewArr(0 To UBound(Arr)) As List(Of String)
        Dim I As Integer
        Dim J As Integer
        Dim NowUboud As Integer = -1
        Dim BoolNow As Boolean
        For I = 0 To UBound(Arr)
            ' With GetBindID, the first cell is split at its first underscore. The part before it
            ' is matched against the IDs, and the caller's list is overwritten with the part after
            ' it, so Arr is changed in place.
            If GetBindID Then
                Reg1 = ""
                GetBindIndex(Arr(I)(0), Reg2, Reg1)
                Arr(I)(0) = Reg1
            Else
                Reg2 = Arr(I)(0)
            End If
            For J = 0 To UBound(OutID)
                ' The key is converted with CDbl, so a non-numeric key throws and an empty key
                ' never matches. Example: rows starting "3_A" and "5_B" with OutID {5} keep only
                ' the second row, whose first cell is now "B".
                BoolNow = (Reg2 <> "") AndAlso (CDbl(Reg2) = OutID(J))
                If BoolNow Then
                    ' Matching rows are copied into new lists in Arr order, so the result shares
                    ' no list objects with Arr.
                    NewArr(NowUboud + 1) = New List(Of String)
                    For A As Integer = 0 To Arr(I).Count - 1
                        NewArr(NowUboud + 1).Add(Arr(I)(A))
                    Next
                    NowUboud = NowUboud + 1
                End If
            Next
        Next
        ' With no match, NowUboud stays -1 and the result is an empty array, not Nothing.
        ReDim Preserve NewArr(0 To NowUboud)
        Return NewArr
    End Function

    Public Shared Sub InsertPicture(ByVal Doc As Word.Document, ByVal Msg As ShowMsg, ByVal PicText As String, _
                                     ByVal PicFile As String, ByVal PageTextFont As String, _
                                    ByVal PageTextSize As Integer)
        Msg.AddMsg("插入图标" & PicText, False)
        Dim PidNow As Integer
        With Doc.Paragraphs
            ' The caption paragraph is added first, so it appears above the picture. It is
            ' centred, not bold, and double underlined.
            Doc.Content.InsertAfter(PicText & vbCrLf)
            PidNow = .Count - 1
            .Item(PidNow).Range.Font.Name = PageTextFont
            .Item(PidNow).Range.Font.Size = PageTextSize
            .Item(PidNow).Range.Bold = 0
            .Item(PidNow).Range.Underline = Word.WdUnderline.wdUnderlineDouble
            .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            ' A bare paragraph mark creates a fresh empty paragraph to hold the picture, keeping
            ' it out of the caption's paragraph.
            Doc.Content.InsertAfter(vbCr)
            PidNow = .Count - 1

            ' The picture is embedded in the document rather than linked to PicFile.
            Doc.InlineShapes.AddPicture(PicFile, False, True, Doc.Paragraphs(PidNow).Range)
            .Item(PidNow).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            ' The trailing break leaves an empty paragraph after the picture, so text appended
            ' later starts on its own line.
            Doc.Content.InsertAfter(vbCrLf)
        End With
    End Sub

    ''' <summary>
    ''' Example: "12_AB" has its underscore at position 3, giving BindNum "12" and BindID "AB".
    ''' </summary>
    Public Shared Sub GetBindIndex(ByVal BindIndex As String, ByRef BindNum As String, ByRef BindID As String)
        Dim TempChar As Char
        Dim TempInt As Integer
        TempInt = 0
        If BindIndex <> "" Then
            For I As Integer = 1 To Len(BindIndex)
                TempChar = Mid(BindIndex, I, 1)
                If TempChar = "_" Then
                    TempInt = I
                    Exit For
                End If
            Next I
        End If

        ' With no underscore, or one in first position, BindNum gets the whole input and BindID is
        ' left as the caller passed it.
        If TempInt > 1 Then
            BindNum = Left(BindIndex, TempInt - 1)
            BindID = Right(BindIndex, Len(BindIndex) - TempInt)
        Else
            BindNum = BindIndex
        End If
    End Sub


End Class
