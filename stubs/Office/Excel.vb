' Stand-in for Microsoft.Office.Interop.Excel: no Excel runs here. It keeps workbooks, their sheets,
' cell values and comments, and the form controls added to a sheet, with only the types and members
' the project uses. Formats are accepted and not kept.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property ScreenUpdating As Boolean
        Public Property Caption As String = "Microsoft Excel"
        ' No window: 0 makes ParentForm skip docking.
        Public ReadOnly Property Hwnd As Integer = 0
        Public ReadOnly Property Workbooks As New Workbooks
        Public ReadOnly Property ActiveWindow As New Window

        ' The sheets of the active (last added) workbook.
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Workbooks.Items.Last().Worksheets
            End Get
        End Property
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of Workbook)

        ' A template's content is not read: each new workbook has three empty sheets.
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim Book As New Workbook(Me)
            Items.Add(Book)
            Return Book
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Owner As Workbooks
        Friend ReadOnly Worksheets As New Sheets

        Friend Sub New(ByVal Owner As Workbooks)
            Me.Owner = Owner
            For i As Integer = 1 To 3
                Worksheets.Items.Add(New Worksheet(Worksheets))
            Next
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            Owner.Items.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ' 1-based.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return Items(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Window
        Public Property SplitRow As Integer
        Public Property FreezePanes As Boolean
        Public Property ScrollRow As Integer
    End Class

    Public Class Worksheet
        Private ReadOnly Owner As Sheets
        Friend ReadOnly Values As New Dictionary(Of (Integer, Integer), Object)
        Friend ReadOnly Notes As New Dictionary(Of (Integer, Integer), String)
        Friend ReadOnly OLEs As New List(Of OLEObject)

        Friend Sub New(ByVal Owner As Sheets)
            Me.Owner = Owner
        End Sub

        Public Sub Delete()
            Owner.Items.Remove(Me)
        End Sub

        Public Sub Activate()
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ' The rectangle spanned by two cells.
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Dim A As Range = Cell1, B As Range = If(Cell2, Cell1)
            Return New Range(Me, Math.Min(A.Row1, B.Row1), Math.Min(A.Col1, B.Col1), Math.Max(A.Row2, B.Row2), Math.Max(A.Col2, B.Col2))
        End Function

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        ' Without Index the list of controls (its Count is read); with Index the control, 1-based.
        Public Function OLEObjects(Optional ByVal Index As Object = Nothing) As Object
            If Index Is Nothing Then Return OLEs
            Return OLEs(CInt(Index) - 1)
        End Function

        ' Pastes the clipboard text, tab-separated columns and one row per line, from Destination on.
        Public Sub Paste(Optional ByVal Destination As Object = Nothing, Optional ByVal Link As Object = Nothing)
            Dim At As Range = If(Destination, Cells)
            Dim Rows() As String = System.Windows.Forms.Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(CChar(vbLf)).Split(CChar(vbLf))
            For r As Integer = 0 To Rows.Length - 1
                Dim Cols() As String = Rows(r).Split(CChar(vbTab))
                For c As Integer = 0 To Cols.Length - 1
                    Values((At.Row1 + r, At.Col1 + c)) = Cols(c)
                Next
            Next
        End Sub
    End Class

    ' A rectangle of cells of one sheet, 1-based and inclusive.
    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer)
            Me.Sheet = Sheet
            Me.Row1 = Row1 : Me.Col1 = Col1 : Me.Row2 = Row2 : Me.Col2 = Col2
        End Sub

        ' The cell at (RowIndex, ColumnIndex) counted from this range's top-left cell.
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Range
            Get
                Dim r As Integer = Row1 + CInt(RowIndex) - 1, c As Integer = Col1 + CInt(ColumnIndex) - 1
                Return New Range(Sheet, r, c, r, c)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ' Read: the top-left cell's value, Nothing when empty. Set: every cell of the range.
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                Sheet.Values.TryGetValue((Row1, Col1), v)
                Return v
            End Get
            Set(ByVal v As Object)
                For r As Integer = Row1 To Row2
                    For c As Integer = Col1 To Col2
                        Sheet.Values((r, c)) = v
                    Next
                Next
            End Set
        End Property

        ' Clears values and comments of the range.
        Public Sub Clear()
            For Each Key In Sheet.Values.Keys.Concat(Sheet.Notes.Keys).ToList()
                If Key.Item1 >= Row1 AndAlso Key.Item1 <= Row2 AndAlso Key.Item2 >= Col1 AndAlso Key.Item2 <= Col2 Then
                    Sheet.Values.Remove(Key)
                    Sheet.Notes.Remove(Key)
                End If
            Next
        End Sub

        ' The top-left cell's comment, or Nothing.
        Public ReadOnly Property Comment As Comment
            Get
                If Not Sheet.Notes.ContainsKey((Row1, Col1)) Then Return Nothing
                Return New Comment(Sheet, (Row1, Col1))
            End Get
        End Property

        ' Throws when the cell already has a comment, as Excel does.
        Public Function AddComment(Optional ByVal Text As Object = Nothing) As Comment
            Sheet.Notes.Add((Row1, Col1), CStr(Text))
            Return Comment
        End Function

        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Interior As New Interior
        Public ReadOnly Property Borders As New Borders
        Public Property HorizontalAlignment As Object
        Public Property WrapText As Object
        Public Property Locked As Object

        Public Sub Merge(Optional ByVal Across As Object = Nothing)
        End Sub
    End Class

    Public Class Comment
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Key As (Integer, Integer)

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Key As (Integer, Integer))
            Me.Sheet = Sheet
            Me.Key = Key
        End Sub

        Public Sub Delete()
            Sheet.Notes.Remove(Key)
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
        Public Property Name As Object
        Public Property Size As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Interior
        Public Property ColorIndex As Object
    End Class

    Public Class Borders
        Public Property LineStyle As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Shapes
        Private ReadOnly Sheet As Worksheet

        Friend Sub New(ByVal Sheet As Worksheet)
            Me.Sheet = Sheet
        End Sub

        ' Adds a form control ("Forms.Label.1", "Forms.ComboBox.1", ...) to the sheet's OLEObjects.
        Public Function AddOLEObject(Optional ByVal ClassType As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing, Optional ByVal IconFileName As Object = Nothing, Optional ByVal IconIndex As Object = Nothing, Optional ByVal IconLabel As Object = Nothing, Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing, Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing) As Object
            Dim Ole As New OLEObject
            Sheet.OLEs.Add(Ole)
            Return Ole
        End Function
    End Class

    Public Class OLEObject
        Public ReadOnly Property [Object] As Object = New FormsControl

        ' The MSForms control behind an OLEObject, reached late-bound by the code.
        Public Class FormsControl
            Private ReadOnly Items As New List(Of String)
            Public Property Caption As String
            Public Property BackColor As Integer
            Public ReadOnly Property Font As New Font
            Public Property FontBold As Boolean
            Public Property Text As String = ""

            Public Sub Clear()
                Items.Clear()
            End Sub

            Public Sub AddItem(ByVal Item As String)
                Items.Add(Item)
            End Sub

            Public ReadOnly Property ListCount As Integer
                Get
                    Return Items.Count
                End Get
            End Property

            Public ReadOnly Property List(ByVal Index As Integer, ByVal Column As Integer) As Object
                Get
                    Return Items(Index)
                End Get
            End Property
        End Class
    End Class

End Namespace
