Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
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
