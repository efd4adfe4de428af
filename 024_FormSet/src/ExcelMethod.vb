Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

''' <summary>
''' Shared, stateless helpers that all work on the Excel objects the caller passes in. Every control
''' creator follows one pattern: it adds an ActiveX control through Shapes.AddOLEObject, then takes
''' the highest OLEObjects index as the new control. SetGridRange and SetOneColumnGrid lay out entry
''' areas. GetGridArray and ShowGridArray read and write the content rows below such a header.
''' </summary>
Public Class ExcelMethod

    '新建excel工作簿，固定表头
    Public Shared Function NewWorkSheet1(ByVal Exl As Excel.Application, ByVal SplitRow As Integer)
        ' The deletions are exact count checks, run third sheet first. In a three-sheet workbook,
        ' deleting sheet 3 drops the count to 2, so the next check then deletes sheet 2. Any other
        ' count deletes nothing. Errors here are swallowed, so sheet setup continues.
        Try
            If Exl.Worksheets.Count = 3 Then
                Exl.Worksheets(3).Delete()
            End If
            If Exl.Worksheets.Count = 2 Then
                Exl.Worksheets(2).Delete()
            End If


        Catch ex As Exception
        End Try


        Dim WorkSheet1 As Excel.Worksheet

        WorkSheet1 = Exl.Worksheets(1)
        ' Activate must come first because ActiveWindow is the window showing the activated sheet;
        ' the split and freeze apply there.
        WorkSheet1.Activate()

        ' With SplitRow = 2, rows 1–2 stay frozen and the lower pane starts scrolling at row 3.
        ' SplitRow = 0 puts no rows above the split.
        Exl.ActiveWindow.SplitRow = SplitRow
        Exl.ActiveWindow.FreezePanes = True
        Exl.ActiveWindow.ScrollRow = SplitRow + 1
        ' No As clause is declared, so the worksheet is returned typed as Object and callers rely
        ' on late binding.
        NewWorkSheet1 = WorkSheet1

    End Function

    '新建excel工作薄，不删除sheet1，固定指定的表头
    Public Shared Function NewWorkSheet2(ByVal Exl As Excel.Application, ByVal SheetID As Integer, ByVal SplitRow As Integer)
        Dim WorkSheet1 As Excel.Worksheet
        Try
            ' Only a third sheet is removed, so sheets 1 and 2 stay available for SheetID.
            If Exl.Worksheets.Count = 3 Then
                Exl.Worksheets(3).Delete()
            End If

        Catch ex As Exception
        End Try

        ' SheetID is a 1-based index into Worksheets; an index that does not exist raises here,
        ' outside the Try.
        WorkSheet1 = Exl.Worksheets(SheetID)
        WorkSheet1.Activate()

        Exl.ActiveWindow.SplitRow = SplitRow
        Exl.ActiveWindow.FreezePanes = True
        Exl.ActiveWindow.ScrollRow = SplitRow + 1
        NewWorkSheet2 = WorkSheet1

    End Function

    '新建excel工作薄，只做一部分工作
    Public Shared Function NewWorkSheet3(ByVal Exl As Excel.Application, ByVal SheetID As Integer, ByVal SplitRow As Integer)
        Dim WorkSheet1 As Excel.Worksheet
        ' Same freeze logic as NewWorkSheet2, but no sheets are deleted.
        WorkSheet1 = Exl.Worksheets(SheetID)
        WorkSheet1.Activate()
        Exl.ActiveWindow.SplitRow = SplitRow
        Exl.ActiveWindow.FreezePanes = True
        Exl.ActiveWindow.ScrollRow = SplitRow + 1
        NewWorkSheet3 = WorkSheet1
    End Function


    '添加标题
    Public Shared Sub AddTitle(ByVal Range As Excel.Range, ByVal Text As String, ByVal BigTitle As Boolean, Optional ByVal ColorIndex As Integer = 33)
        ' Both title styles apply ColorIndex. Only the small (10.5 pt) style wraps text, so long
        ' column titles grow the row height instead of spilling over.
        Range.Value = Text
        Range.Font.Bold = True
        Range.Font.Name = "宋体"
        Range.HorizontalAlignment = 3
        If BigTitle Then
            Range.Font.Size = 12
            Range.Interior.ColorIndex = ColorIndex
        Else
            Range.Font.Size = 10.5
            Range.Interior.ColorIndex = ColorIndex
            Range.WrapText = True
        End If

    End Sub

    Public Shared Sub AddLabel(ByVal WorkSheet1 As Excel.Worksheet, ByVal MyCaption As String, ByVal MyLeft As Double, ByVal MyWidth As Double, Optional ByVal MyTop As Double = 5, Optional ByVal MyHeight As Double = 20)
        Dim oleIndex As Integer
        Dim oleobj1 As Excel.OLEObject
        ' The empty positional arguments skip the link, icon and file options; position and size
        ' are in points. The OLEObjects count is then used as the index of the control just added,
        ' which assumes a new control is appended last.
        WorkSheet1.Shapes.AddOLEObject("Forms.Label.1", , , , , , , MyLeft, MyTop, MyWidth, MyHeight)
        oleIndex = WorkSheet1.OLEObjects().Count
        oleobj1 = WorkSheet1.OLEObjects(oleIndex)
        ' Caption, BackColor and Font belong to the MSForms control and are reached late-bound
        ' through .Object.
        oleobj1.Object.Caption = MyCaption
        oleobj1.Object.BackColor = RGB(255, 255, 0)
        oleobj1.Object.Font.Size = 12
        oleobj1.Object.Font.Name = "宋体"
        oleobj1.Object.FontBold = 1
    End Sub

    Public Shared Function AddCheckBox(ByVal WorkSheet1 As Excel.Worksheet, ByVal MyCaption As String, ByVal MyLeft As Double, ByVal MyWidth As Double, Optional ByVal MyTop As Double = 5, Optional ByVal MyHeight As Double = 20) As Excel.OLEObject
        Dim oleIndex As Integer
        WorkSheet1.Shapes.AddOLEObject("Forms.CheckBox.1", , , , , , , MyLeft, MyTop, MyWidth, MyHeight)
        oleIndex = WorkSheet1.OLEObjects().Count
        ' The OLEObject is returned so the caller can read the check state or position it later.
        AddCheckBox = WorkSheet1.OLEObjects(oleIndex)
        AddCheckBox.Object.Caption = MyCaption
        AddCheckBox.Object.Font.Size = 12
        AddCheckBox.Object.Font.Name = "宋体"
        AddCheckBox.Object.FontBold = 1
        AddCheckBox.Object.BackColor = RGB(255, 128, 64)
    End Function

    Public Shared Function AddComboBox(ByVal WorkSheet1 As Excel.Worksheet, ByVal MyItems() As String, ByVal MyLeft As Double, ByVal MyWidth As Double, Optional ByVal MyTop As Double = 5, Optional ByVal MyHeight As Double = 20) As Excel.OLEObject
        Dim oleIndex As Integer
        WorkSheet1.Shapes.AddOLEObject("Forms.ComboBox.1", , , , , , , MyLeft, MyTop, MyWidth, MyHeight)
        oleIndex = WorkSheet1.OLEObjects().Count
        AddComboBox = WorkSheet1.OLEObjects(oleIndex)
        AddComboBox.Object.Font.Size = 12
        AddComboBox.Object.Font.Name = "宋体"
        AddComboBox.Object.FontBold = 1
        AddComboBox.Object.BackColor = RGB(0, 255, 255)
        ' ComboBoxAddItem clears the list first, so the new box holds exactly MyItems.
        ComboBoxAddItem(AddComboBox, MyItems)
    End Function

    Public Shared Sub ComboBoxAddItem(ByVal OLE1 As Excel.OLEObject, ByVal MyItems() As String)
        ' Clearing first makes repeated calls replace the list rather than append to it. A Nothing
        ' array also blanks the displayed text. An empty array gives UBound = -1, so the loop is
        ' skipped.
        OLE1.Object.Clear()
        If MyItems Is Nothing Then   '2012-05-22加
            OLE1.Object.text = ""
            Exit Sub
        End If

        For i As Integer = 0 To UBound(MyItems)
            OLE1.Object.additem(MyItems(i))
        Next
    End Sub

    Public Shared Function AddListBox(ByVal WorkSheet1 As Excel.Worksheet, ByVal MyItems() As String, ByVal MyLeft As Double, ByVal MyWidth As Double, Optional ByVal MyTop As Double = 5, Optional ByVal MyHeight As Double = 20) As Excel.OLEObject
        Dim oleIndex As Integer
        WorkSheet1.Shapes.AddOLEObject("Forms.ListBox.1", , , , , , , MyLeft, MyTop, MyWidth, MyHeight)
        oleIndex = WorkSheet1.OLEObjects().Count
        AddListBox = WorkSheet1.OLEObjects(oleIndex)
        AddListBox.Object.Font.Size = 12
        AddListBox.Object.Font.Name = "宋体"
        AddListBox.Object.FontBold = 1
        AddListBox.Object.BackColor = RGB(0, 255, 255)
        ' A Nothing item list still returns the styled, empty list box.
        If MyItems Is Nothing Then Exit Function
        For i As Integer = 0 To UBound(MyItems)
            AddListBox.Object.additem(MyItems(i))
        Next
    End Function

    Public Shared Function AddButton(ByVal WorkSheet1 As Excel.Worksheet, ByVal MyCaption As String, ByVal MyLeft As Double, ByVal MyWidth As Double, ByVal ColorIndex As Integer, Optional ByVal MyTop As Double = 5, Optional ByVal MyHeight As Double = 20) As Excel.OLEObject
        Dim oleIndex As Integer
        WorkSheet1.Shapes.AddOLEObject("Forms.CommandButton.1", , , , , , , MyLeft, MyTop, MyWidth, MyHeight)
        oleIndex = WorkSheet1.OLEObjects().Count
        AddButton = WorkSheet1.OLEObjects(oleIndex)
        AddButton.Object.Caption = MyCaption
        AddButton.Object.Font.Size = 12
        AddButton.Object.Font.Name = "宋体"
        ' The yellow background is the default. The Select only overrides it for 1–8 and 99; for
        ' example ColorIndex 3 gives RGB(255, 0, 0), while 10 keeps the yellow.
        AddButton.Object.BackColor = RGB(255, 255, 0)
        Select Case ColorIndex
            Case 1
                AddButton.Object.BackColor = RGB(0, 0, 0)
            Case 2
                AddButton.Object.BackColor = RGB(255, 255, 255)
            Case 3
                AddButton.Object.BackColor = RGB(255, 0, 0)
            Case 4
                AddButton.Object.BackColor = RGB(0, 255, 0)
            Case 5
                AddButton.Object.BackColor = RGB(0, 0, 255)
            Case 6
                AddButton.Object.BackColor = RGB(255, 255, 0)
            Case 7
                AddButton.Object.BackColor = RGB(255, 0, 255)
            Case 8
                AddButton.Object.BackColor = RGB(0, 255, 255)
            Case 99
                AddButton.Object.BackColor = RGB(255, 220, 60)
        End Select
    End Function

    Public Shared Function ComboBoxNameExist(ByVal Text As String, ByVal OLE1 As Excel.OLEObject) As Boolean
        Dim i As Integer
        Dim t As String
        Dim c As Integer
        ComboBoxNameExist = False
        '判断是否已经存在该单位代码
        Try
            c = OLE1.Object.ListCount
        Catch ex As Exception
            c = 0
        End Try
        If c = 0 Then
            Exit Function
        End If
        For i = 0 To c - 1
            ' Only column 0 of each row is compared, with plain String equality. The loop returns
            ' on the first match.
            t = OLE1.Object.List(i, 0)
            If t = Text Then
                ComboBoxNameExist = True
                Exit Function
            End If
        Next

    End Function

    Public Shared Sub SetGridRange(ByVal WorkSheet1 As Excel.Worksheet, ByVal StartRowIndex As Integer, ByVal HeadColumnIndex As Integer, ByVal ColumnTitle() As String, ByVal Comment() As String, ByVal ContentRowCount As Integer, Optional ByVal BorderColorIndex As Integer = 5, Optional ByVal InteriorColorIndex As Integer = 20, Optional ByVal FontSize As Double = 12)
        Dim ColumnCount As Integer
        Dim i As Integer
        Dim MyComment As Excel.Comment
        Dim MyRange As Excel.Range
        Dim MyRange2 As Excel.Range
        ' With On Error Resume Next, a failing Excel call is skipped and later formatting still
        ' runs. Zero row or column indices are promoted to 1 because Excel cells are 1-based.
        On Error Resume Next
        If ColumnTitle Is Nothing OrElse ColumnTitle.Length = 0 Then Exit Sub
        If StartRowIndex = 0 Then StartRowIndex = 1
        If HeadColumnIndex = 0 Then HeadColumnIndex = 1
        ColumnCount = UBound(ColumnTitle) + 1
        For i = 0 To ColumnCount - 1
            ' Example: StartRowIndex 3, HeadColumnIndex 2, four titles and ContentRowCount 10 give
            ' headers in (3,2)–(3,5). Borders cover (3,2)–(13,5), and the unlocked entry area is
            ' (4,2)–(13,5).
            WorkSheet1.Cells(StartRowIndex, HeadColumnIndex + i).Value = ColumnTitle(i)
        Next


        '单元格注释
        If Not (Comment Is Nothing) AndAlso Comment.Length > 0 Then
            ' Comments pair with titles by index, so Comment(i) annotates the header of column
            ' HeadColumnIndex + i. Empty entries leave that header's existing comment untouched.
            For i = 0 To UBound(Comment)
                If Not (Comment(i) = "") Then

                    MyComment = WorkSheet1.Cells(StartRowIndex, HeadColumnIndex + i).Comment
                    If Not (MyComment Is Nothing) Then
                        ' Excel allows one comment per cell, so the old one is deleted before
                        ' AddComment.
                        MyComment.Delete()
                    End If
                    WorkSheet1.Cells(StartRowIndex, HeadColumnIndex + i).AddComment(Comment(i))
                End If
            Next
        End If

        MyRange2 = WorkSheet1.Range(WorkSheet1.Cells(StartRowIndex, HeadColumnIndex), WorkSheet1.Cells(StartRowIndex, HeadColumnIndex + ColumnCount - 1))
        MyRange2.Interior.ColorIndex = 45
        MyRange2.Font.Bold = True
        MyRange2.Font.Name = "宋体"
        MyRange2.Font.Size = FontSize
        MyRange2.HorizontalAlignment = 3
        MyRange2.WrapText = True

        ' The border range spans the header row plus ContentRowCount rows. With ContentRowCount 0,
        ' only the header row is bordered.
        MyRange = WorkSheet1.Range(WorkSheet1.Cells(StartRowIndex, HeadColumnIndex), WorkSheet1.Cells(StartRowIndex + ContentRowCount, HeadColumnIndex + ColumnCount - 1))
        MyRange.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
        MyRange.Borders.ColorIndex = BorderColorIndex

        '单元格底色
        MyRange2 = WorkSheet1.Range(WorkSheet1.Cells(StartRowIndex + 1, HeadColumnIndex), WorkSheet1.Cells(StartRowIndex + ContentRowCount, HeadColumnIndex + ColumnCount - 1))
        MyRange2.Interior.ColorIndex = InteriorColorIndex
        ' Unlocking only the content cells lets them stay editable after the sheet is protected,
        ' while the headers remain locked.
        MyRange2.Locked = False


    End Sub

    Public Shared Sub SetOneColumnGrid(ByVal WorkSheet1 As Excel.Worksheet, ByVal TitleRowIndex As Integer, ByVal TitleColumnIndex As Integer, ByVal RowTitle() As String, ByVal Comment() As String, Optional ByVal AddColumTitle As Boolean = True, Optional ByVal BorderColorIndex As Integer = 5, Optional ByVal InteriorColorIndex As Integer = 20)
        Dim RowCount As Integer
        Dim i As Integer
        Dim MyRange As Excel.Range
        Dim TitleRange1 As Excel.Range
        Dim TitleRange2 As Excel.Range
        Dim MyRange2 As Excel.Range
        ' The layout is vertical. Labels sit in TitleColumnIndex from the row after TitleRowIndex,
        ' and values go in the column to their right. Errors are skipped as in SetGridRange.
        On Error Resume Next
        If RowTitle Is Nothing OrElse RowTitle.Length = 0 Then Exit Sub
        If TitleRowIndex = 0 Then TitleRowIndex = 1
        If TitleColumnIndex = 0 Then TitleColumnIndex = 1
        RowCount = UBound(RowTitle) + 1

        ' Even when the header texts are omitted, TitleRowIndex stays reserved. The labels still
        ' start one row below it, and the border still includes it.
        If AddColumTitle Then
            TitleRange1 = WorkSheet1.Cells(TitleRowIndex, TitleColumnIndex)
            TitleRange2 = WorkSheet1.Cells(TitleRowIndex, TitleColumnIndex + 1)
            AddTitle(TitleRange1, "数据项", False, 45)
            AddTitle(TitleRange2, "当前值", False, 45)
        End If


        For i = 0 To RowCount - 1
            WorkSheet1.Cells(TitleRowIndex + i + 1, TitleColumnIndex).Value = RowTitle(i)
        Next


        '单元格注释
        If Not (Comment Is Nothing) AndAlso Comment.Length > 0 Then
            For i = 0 To UBound(Comment)
                If Not (Comment(i) = "") Then
                    ' Unlike SetGridRange, an existing comment is not deleted first. On a cell
                    ' that already has one, the AddComment error is skipped and the old comment
                    ' stays.
                    WorkSheet1.Cells(TitleRowIndex + i + 1, TitleColumnIndex).AddComment(Comment(i))
                End If
            Next
        End If

        MyRange = WorkSheet1.Range(WorkSheet1.Cells(TitleRowIndex + 1, TitleColumnIndex), WorkSheet1.Cells(TitleRowIndex + RowCount, TitleColumnIndex))
        MyRange.Interior.ColorIndex = 17
        MyRange.Font.Name = "宋体"
        MyRange.HorizontalAlignment = 4
        MyRange.WrapText = False

        ' The border covers both columns from the title row to the last label. For three labels at
        ' (1,1), that is (1,1)–(4,2).
        TitleRange1 = WorkSheet1.Range(WorkSheet1.Cells(TitleRowIndex, TitleColumnIndex), WorkSheet1.Cells(TitleRowIndex + RowCount, TitleColumnIndex + 1))
        TitleRange1.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
        TitleRange1.Borders.ColorIndex = BorderColorIndex


        '单元格底色
        MyRange2 = WorkSheet1.Range(WorkSheet1.Cells(TitleRowIndex + 1, TitleColumnIndex + 1), WorkSheet1.Cells(TitleRowIndex + RowCount, TitleColumnIndex + 1))
        MyRange2.Interior.ColorIndex = InteriorColorIndex
        MyRange2.HorizontalAlignment = 3
        MyRange2.Locked = False


    End Sub
    Public Shared Function GetOneColumnArray(ByVal WorkSheet1 As Excel.Worksheet, ByVal RowCount As Integer, ByVal StartRowIndex As Integer, ByVal ColumnIndex As Integer) As List(Of String)
        Dim i As Integer
        Dim t As String
        ' A RowCount of 0 leaves the result as Nothing rather than an empty list.
        If RowCount = 0 Then Exit Function
        GetOneColumnArray = New List(Of String)
        For i = 0 To RowCount - 1
            ' The cell Value is converted to String by late binding. Numbers become their text,
            ' and an empty cell gives Nothing.
            t = WorkSheet1.Cells(StartRowIndex + i, ColumnIndex).Value
            GetOneColumnArray.Add(t)
        Next
    End Function

    Public Shared Sub ShowOneColumnArray(ByVal WorkSheet1 As Excel.Worksheet, ByVal Str As List(Of String), ByVal StartRow As Integer, ByVal ColumnIndex As Integer)
        Dim i As Integer
        Dim RowCount As Integer
        If Str Is Nothing Then Exit Sub
        RowCount = Str.Count
        For i = 0 To RowCount - 1
            ' In VB, Nothing = "" is True, so both empty and Nothing entries are skipped. The
            ' cells they map to keep their current content.
            If Not (Str(i) = "") Then
                WorkSheet1.Cells(StartRow + i, ColumnIndex).Value = Str(i)
            End If
        Next
    End Sub


    Public Shared Function GetGridArray(ByVal WorkSheet1 As Excel.Worksheet, ByVal ColumnCount As Integer, ByVal StartRow As Integer, ByVal StartColumn As Integer, Optional ByVal SeekColumnIndex As Integer = 0, Optional ByVal MaxRowCount As Integer = 1000) As List(Of String)()
        Dim RowCount As Integer
        Dim i As Integer
        Dim j As Integer
        Dim GridArray() As List(Of String)
        ' Returns Nothing when ColumnCount is 0 or when no non-empty row starts at StartRow.
        If ColumnCount = 0 Then Exit Function
        ' The row count comes from GetExlRowCount, which looks only at the first three columns
        ' from StartColumn. Each counted row is then read across ColumnCount columns. Example:
        ' data in rows 5–7 and a blank row 8 give RowCount 3 and GridArray(0..2).
        RowCount = GetExlRowCount(WorkSheet1, StartRow, StartColumn, MaxRowCount)
        If RowCount = 0 Then Exit Function
        GridArray = New List(Of String)(RowCount - 1) {}
        For i = 0 To RowCount - 1
            GridArray(i) = New List(Of String)
            For j = 0 To ColumnCount - 1
                GridArray(i).Add(WorkSheet1.Cells(StartRow + i, StartColumn + j).Value)
            Next
        Next
        GetGridArray = GridArray
    End Function

    Public Shared Sub ShowGridArray(ByVal WorkSheet1 As Excel.Worksheet, ByVal Str As List(Of String)(), ByVal StartRow As Integer, ByVal StartColumn As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim RowCount As Integer
        If Str Is Nothing Then Exit Sub
        ' Rows may have different lengths, and Nothing rows are skipped. Empty strings leave the
        ' existing cell values unchanged, as in ShowOneColumnArray.
        RowCount = UBound(Str) + 1
        For i = 0 To RowCount - 1
            If Not (Str(i) Is Nothing) Then
                For j = 0 To Str(i).Count - 1
                    If Not (Str(i)(j) = "") Then
                        WorkSheet1.Cells(StartRow + i, StartColumn + j).Value = Str(i)(j)
                    End If
                Next
            End If
        Next
    End Sub


    Public Shared Sub PasteGridArray(ByVal WorkSheet1 As Excel.Worksheet, ByVal Str As List(Of String)(), ByVal StartRow As Integer, ByVal StartColumn As Integer)
        Dim MyClipboard As String
        If Str Is Nothing Then Exit Sub
        On Error Resume Next
        ' Maths.Array.Copy builds one string from Str. That string replaces the clipboard contents
        ' and is pasted with its top-left corner at (StartRow, StartColumn), so how it spreads
        ' over cells depends on that string's layout. Any failure, including clipboard access, is
        ' skipped silently.
        MyClipboard = Maths.Array.Copy(Str)
        Clipboard.Clear()
        Clipboard.SetDataObject(MyClipboard)
        WorkSheet1.Paste(WorkSheet1.Cells(StartRow, StartColumn))
        ' Restores normal error raising so later code in the caller is not silently resumed.
        On Error GoTo 0
    End Sub

    '计算可写入的行数
    Public Shared Function GetExlRowCount(ByVal WorkSheet1 As Excel.Worksheet, ByVal StartRow As Integer, ByVal StartColumnIndex As Integer, Optional ByVal MaxRowCount As Integer = 1000) As Integer
        Dim i As Integer
        Dim RowIsEmpty As Boolean
        Dim t As String
        Dim t1 As String
        Dim t2 As String
        ' Counts consecutive rows from StartRow until the first empty row. Example: rows 4 and 5
        ' hold data and row 6 is blank, so StartRow 4 gives 2. The loop stops once MaxRowCount
        ' rows are counted.
        i = 0
        GetExlRowCount = 0
        Do
            t = WorkSheet1.Cells(StartRow + i, StartColumnIndex).Value
            t1 = WorkSheet1.Cells(StartRow + i, StartColumnIndex + 1).Value
            t2 = WorkSheet1.Cells(StartRow + i, StartColumnIndex + 2).Value


            '若前三列皆为空，则表明此行是空行
            RowIsEmpty = (t = "") And (t1 = "") And (t2 = "")
            If RowIsEmpty Then
                Exit Do
            End If

            GetExlRowCount = GetExlRowCount + 1
            i = i + 1
        Loop While (i < MaxRowCount)
    End Function

    '设置信息区域
    Public Shared Function GetMsgRange(ByVal StartRange As Excel.Range, ByVal MergeRange As Excel.Range) As Excel.Range
        ' MyRange refers to the same StartRange object, so the formatting changes the caller's
        ' cells, and that same range is returned.
        Dim MyRange As Excel.Range
        MyRange = StartRange
        MyRange.Interior.ColorIndex = 6
        MyRange.WrapText = True
        MyRange.Font.Name = "仿宋_gb2312"
        MyRange.Font.Bold = True
        MyRange.Font.Size = 11
        MyRange.Font.ColorIndex = 5

        MergeRange.Borders.ColorIndex = 3
        ' Merge(True) merges each row of MergeRange separately rather than forming one block.
        MergeRange.Merge(True)
        GetMsgRange = MyRange
    End Function
End Class

''' <summary>
''' Lays out, reads and fills labelled blocks on an Excel worksheet by handing their geometry and
''' labels to shared ExcelMethod routines. ExlColumnBlock is one column of row titles with its
''' values in the next column to the right, and ExlGridRange is a grid with one titled column per
''' entry, whose body can be cleared and reformatted. In both, the title row sits at StartRow and
''' data starts one row below it. Start positions are clamped to at least 1, and a stored value of 0
''' falls back to a default: border colour 5, fill colour 20, and 1000 grid rows.
''' </summary>
Public Class ExlColumnBlock
    Dim sht As Worksheet
    Dim RowTitle() As String
    Dim Comment() As String
    Dim AddColumnTitle As Boolean
    Private sto_StartRow As Integer
    Private sto_StartColumn As Integer
    Private sto_BorderColorIndex As Integer
    Private sto_InteriorColorIndex As Integer

    Public Sub New(ByVal WorkSheet1 As Worksheet, ByVal RowTitle As String(), ByVal Comment As String(), Optional ByVal AddColumTitle As Boolean = True)
        sht = WorkSheet1
        Me.RowTitle = RowTitle
        Me.Comment = Comment
        AddColumnTitle = AddColumTitle
    End Sub

    ''' <summary>
    ''' Skips the title row: with StartRow unset it returns 2, so content starts on row 2.
    ''' </summary>
    Public ReadOnly Property Contant_StartRow As Integer
        Get
            Return StartRow + 1
        End Get
    End Property

    Public ReadOnly Property Contant_RowCount As Integer
        Get
            ' Drops the title row from RowCount, so three row titles give 3 content rows, and no
            ' titles give 0.
            Return RowCount - 1
        End Get
    End Property

    '''<summary>包括行标题和最后一行的内容行数</summary>
    Public ReadOnly Property RowCount As Integer
        Get
            ' Counts one title row plus one row per row title: three row titles give UBound 2 and
            ' a result of 4. Without row titles only the title row is counted.
            If Me.RowTitle IsNot Nothing Then Return UBound(Me.RowTitle) + 2 Else Return 1
        End Get
    End Property

    Public Property StartRow As Integer
        Get
            ' Zero, negative or never-set values become 1, because worksheet rows and columns
            ' start at 1.
            Return Math.Max(sto_StartRow, 1)
        End Get
        Set(ByVal value As Integer)
            sto_StartRow = value
        End Set
    End Property

    Public Property StartColumn As Integer
        Get
            Return Math.Max(sto_StartColumn, 1)
        End Get
        Set(ByVal value As Integer)
            sto_StartColumn = value
        End Set
    End Property

    Public Property BorderColorIndex As Integer
        Get
            ' Zero means the value was never set. Because of this, the getter can never return 0.
            If sto_BorderColorIndex = 0 Then Return 5 Else Return sto_BorderColorIndex
        End Get
        Set(ByVal value As Integer)
            sto_BorderColorIndex = value
        End Set
    End Property

    Public Property InteriorColorIndex As Integer
        Get
            If sto_InteriorColorIndex = 0 Then Return 20 Else Return sto_InteriorColorIndex
        End Get
        Set(ByVal value As Integer)
            sto_InteriorColorIndex = value
        End Set
    End Property

    Public Sub SetForm()
        ExcelMethod.SetOneColumnGrid(sht, StartRow, StartColumn, RowTitle, Comment, BorderColorIndex <> 0, 5, 20)
    End Sub

    Public Function GetArray() As List(Of String)
        ' Values are read from the column to the right of the row titles. With StartColumn 2, it
        ' reads column 3 from row Contant_StartRow for Contant_RowCount rows.
        Return ExcelMethod.GetOneColumnArray(sht, Contant_RowCount, Contant_StartRow, StartColumn + 1)
    End Function

    Public Sub ShowForm(ByVal Arr As List(Of String))
        ' Writes to the same cells that GetArray reads, so a list read back can be shown again
        ' unchanged.
        ExcelMethod.ShowOneColumnArray(sht, Arr, Contant_StartRow, StartColumn + 1)
    End Sub

End Class

Public Class ExlGridRange
    Dim sht As Worksheet
    Dim ColumnTitle() As String
    Dim Comment() As String
    Dim FontSize As Double
    Private sto_MaxRowCount As Integer
    Private sto_StartRow As Integer
    Private sto_StartColumn As Integer
    Private sto_BorderColorIndex As Integer
    Private sto_InteriorColorIndex As Integer
    Public Sub New(ByVal WorkSheet1 As Worksheet, ByVal ColumnTitle As String(), ByVal Comment As String(), Optional ByVal FontSize As Double = 12)
        sht = WorkSheet1
        Me.ColumnTitle = ColumnTitle
        Me.Comment = Comment
        Me.FontSize = FontSize
    End Sub
    Public ReadOnly Property Contant_StartRow As Integer
        Get
            Return StartRow + 1
        End Get
    End Property
    Public ReadOnly Property ColumnCount As Integer
        Get
            ' One grid column per column title, so three titles give 3 columns. Without titles the
            ' grid is 1 column wide.
            If Me.ColumnTitle IsNot Nothing Then Return UBound(Me.ColumnTitle) + 1 Else Return 1
        End Get
    End Property
    Public Property MaxRowCount As Integer
        Get
            ' Also sets how many body rows Clear resets.
            If sto_MaxRowCount = 0 Then Return 1000 Else Return sto_MaxRowCount
        End Get
        Set(ByVal value As Integer)
            sto_MaxRowCount = value
        End Set
    End Property
    Public Property StartRow As Integer
        Get
            Return Math.Max(sto_StartRow, 1)
        End Get
        Set(ByVal value As Integer)
            sto_StartRow = value
        End Set
    End Property
    Public Property StartColumn As Integer
        Get
            Return Math.Max(sto_StartColumn, 1)
        End Get
        Set(ByVal value As Integer)
            sto_StartColumn = value
        End Set
    End Property
    Public Property BorderColorIndex As Integer
        Get
            If sto_BorderColorIndex = 0 Then Return 5 Else Return sto_BorderColorIndex
        End Get
        Set(ByVal value As Integer)
            sto_BorderColorIndex = value
        End Set
    End Property
    Public Property InteriorColorIndex As Integer
        Get
            If sto_InteriorColorIndex = 0 Then Return 20 Else Return sto_InteriorColorIndex
        End Get
        Set(ByVal value As Integer)
            sto_InteriorColorIndex = value
        End Set
    End Property

    ''' <summary>默认设置字体解除锁定。</summary>
    Public Sub Clear()
        ' Covers the body below the title row. With StartRow 1, StartColumn 1, three titles and
        ' the default 1000 rows, this is A2:C1001, whose contents and formats are wiped.
        With sht.Range(sht.Cells(Me.StartRow + 1, Me.StartColumn), sht.Cells(Me.StartRow + Me.MaxRowCount, Me.StartColumn + Me.ColumnCount - 1))
            .Cells.Clear()
            ' This range starts at StartRow, so the title row gets its borders redrawn, but its
            ' contents are kept.
            Dim rng As Range = sht.Range(sht.Cells(Me.StartRow, Me.StartColumn), sht.Cells(Me.StartRow + Me.MaxRowCount, Me.StartColumn + Me.ColumnCount - 1))
            rng.Borders.ColorIndex = Me.BorderColorIndex
            .Interior.ColorIndex = Me.InteriorColorIndex
            ' Unlocked body cells stay editable if the sheet is later protected.
            .Locked = False
        End With
    End Sub

    Public Sub SetForm()
        ExcelMethod.SetGridRange(sht, Me.StartRow, Me.StartColumn, Me.ColumnTitle, Me.Comment, Me.MaxRowCount, Me.BorderColorIndex, Me.InteriorColorIndex, Me.FontSize)
    End Sub

    Public Function GetArray() As List(Of String)()
        Return ExcelMethod.GetGridArray(sht, ColumnCount, Contant_StartRow, StartColumn, 0, 1000)
    End Function

    Public Sub ShowForm(ByVal Arr As List(Of String)(), Optional ByVal Paste As Boolean = False)
        ' Both routes write to the same top-left cell below the title row.
        If Paste Then
            ExcelMethod.PasteGridArray(sht, Arr, Contant_StartRow, StartColumn)
        Else
            ExcelMethod.ShowGridArray(sht, Arr, Contant_StartRow, StartColumn)
        End If
    End Sub


End Class
