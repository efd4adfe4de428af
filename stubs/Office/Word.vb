' Stand-in for Microsoft.Office.Interop.Word: no Word runs here. A document is a list of paragraphs
' that records the text, font, bold, underline, alignment and picture of each one as the code adds
' them (nothing is ever saved), with only the types and members the project uses.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
        wdAlignParagraphRight = 2
        wdAlignParagraphJustify = 3
        wdAlignParagraphDistribute = 4
        wdAlignParagraphJustifyMed = 5
        wdAlignParagraphJustifyHi = 7
        wdAlignParagraphJustifyLow = 8
        wdAlignParagraphThaiJustify = 9
    End Enum

    Public Enum WdUnderline
        wdUnderlineNone = 0
        wdUnderlineSingle = 1
        wdUnderlineDouble = 3
    End Enum

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As Documents
        Public Property Visible As Boolean
        Public Property ScreenUpdating As Boolean
        Friend Active As Document

        Public Sub New()
            Documents = New Documents(Me)
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Active
            End Get
        End Property
    End Class

    Public Class Documents
        Private ReadOnly App As Application
        Private Added As Integer

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        ' New documents are named Document1, Document2, ... and become the active one.
        Public Function Add() As Document
            Added += 1
            App.Active = New Document("Document" & Added)
            Return App.Active
        End Function

        ' The file's content is not read: the document starts empty under the file's name.
        Public Function Open(ByVal FileName As Object) As Document
            App.Active = New Document(IO.Path.GetFileName(CStr(FileName)))
            Return App.Active
        End Function
    End Class

    Public Class Document
        Public ReadOnly Property Name As String
        Friend ReadOnly Paras As New List(Of Paragraph)

        ' A new document holds one empty paragraph, its final mark.
        Friend Sub New(ByVal Name As String)
            Me.Name = Name
            Paras.Add(New Paragraph(Me))
        End Sub

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return Content.Paragraphs
            End Get
        End Property

        Public ReadOnly Property Content As Range
            Get
                Return New Range(Me, Nothing)
            End Get
        End Property

        Public Function Range() As Range
            Return Content
        End Function

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes()
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return New Window(Me)
            End Get
        End Property

        ' Puts Text at character Pos of paragraph Index (0-based). Each CR+LF, CR or LF is one
        ' paragraph break; a paragraph made by a break takes the format of the one it was split from.
        Friend Sub Insert(ByVal Index As Integer, ByVal Pos As Integer, ByVal Text As String)
            Dim Pieces() As String = Text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
            Dim P As Paragraph = Paras(Index)
            Dim Tail As String = P.Text.Substring(Pos)
            P.Text = P.Text.Substring(0, Pos) & Pieces(0)
            For i As Integer = 1 To Pieces.Length - 1
                P = P.Split()
                Index += 1
                Paras.Insert(Index, P)
                P.Text = Pieces(i)
            Next
            P.Text &= Tail
        End Sub
    End Class

    Public Class Paragraph
        Friend ReadOnly Doc As Document
        Friend Text As String = ""
        Friend FontName As String = "宋体"
        Friend FontSize As Single = 10.5
        Friend Bold As Boolean
        Friend Underline As WdUnderline
        Friend Picture As String
        Public Property Alignment As WdParagraphAlignment

        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub

        Friend Function Split() As Paragraph
            Return New Paragraph(Doc) With {.FontName = FontName, .FontSize = FontSize, .Bold = Bold, .Underline = Underline, .Alignment = Alignment}
        End Function

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, Me)
            End Get
        End Property
    End Class

    ' A live view of the paragraphs of a range: it grows as text is added.
    Public Class Paragraphs
        Implements IEnumerable
        Private ReadOnly Rng As Range

        Friend Sub New(ByVal Rng As Range)
            Me.Rng = Rng
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rng.Items.Count
            End Get
        End Property

        ' 1-based; out of range throws, as Word does.
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Paragraph
            Get
                Return Rng.Items(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Rng.Items.ToArray().GetEnumerator()
        End Function
    End Class

    ' Either the whole document (Para Is Nothing), which grows with InsertAfter, or one paragraph
    ' with its mark.
    Public Class Range
        Private ReadOnly Doc As Document
        Private ReadOnly Para As Paragraph

        Friend Sub New(ByVal Doc As Document, ByVal Para As Paragraph)
            Me.Doc = Doc
            Me.Para = Para
        End Sub

        Friend Function Items() As List(Of Paragraph)
            If Para Is Nothing Then Return Doc.Paras
            Return New List(Of Paragraph) From {Para}
        End Function

        ' Text after the document's final mark goes in front of it.
        Public Sub InsertAfter(ByVal Text As String)
            Dim Index As Integer = Doc.Paras.Count - 1
            If Para IsNot Nothing AndAlso Doc.Paras.IndexOf(Para) < Index Then
                Doc.Insert(Doc.Paras.IndexOf(Para) + 1, 0, Text)
            Else
                Doc.Insert(Index, Doc.Paras(Index).Text.Length, Text)
            End If
        End Sub

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ' -1 when all is bold, 0 when none is, 9999999 (wdUndefined) when mixed.
        Public Property Bold As Integer
            Get
                Dim n As Integer = Items.Where(Function(p) p.Bold).Count()
                If n = 0 Then Return 0
                If n = Items.Count Then Return -1
                Return 9999999
            End Get
            Set(ByVal value As Integer)
                For Each p In Items() : p.Bold = (value <> 0) : Next
            End Set
        End Property

        Public Property Underline As WdUnderline
            Get
                Return Items(0).Underline
            End Get
            Set(ByVal value As WdUnderline)
                For Each p In Items() : p.Underline = value : Next
            End Set
        End Property

        ' Each paragraph's text followed by its mark (vbCr).
        Public ReadOnly Property Text As String
            Get
                Return String.Concat(Items.Select(Function(p) p.Text & vbCr))
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly Rng As Range

        Friend Sub New(ByVal Rng As Range)
            Me.Rng = Rng
        End Sub

        Public Property Name As String
            Get
                Return Rng.Items(0).FontName
            End Get
            Set(ByVal value As String)
                For Each p In Rng.Items() : p.FontName = value : Next
            End Set
        End Property

        Public Property Size As Single
            Get
                Return Rng.Items(0).FontSize
            End Get
            Set(ByVal value As Single)
                For Each p In Rng.Items() : p.FontSize = value : Next
            End Set
        End Property
    End Class

    ' Only a parameter type in the code.
    Public Class Style
    End Class

    Public Class InlineShapes
        ' The picture is kept as its file path on the first paragraph of Range.
        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing, Optional ByVal SaveWithDocument As Object = Nothing, Optional ByVal Range As Object = Nothing) As InlineShape
            If Range IsNot Nothing Then CType(Range, Range).Items(0).Picture = FileName
            Return New InlineShape()
        End Function
    End Class

    Public Class InlineShape
    End Class

    ' Page layout is not computed: the document shows as one page holding one rectangle, whose
    ' range is the whole document, height 0 and one line per paragraph.
    Public Class Window
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Panes As Panes
            Get
                Return New Panes(Doc)
            End Get
        End Property
    End Class

    Public Class Panes
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public Function Item(ByVal Index As Integer) As Pane
            Return New Pane(Doc)
        End Function
    End Class

    Public Class Pane
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Pages As Pages
            Get
                Return New Pages(Doc)
            End Get
        End Property
    End Class

    Public Class Pages
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Count As Integer = 1
        Public Function Item(ByVal Index As Integer) As Page
            Return New Page(Doc)
        End Function
    End Class

    Public Class Page
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Rectangles As Rectangles
            Get
                Return New Rectangles(Doc)
            End Get
        End Property
    End Class

    Public Class Rectangles
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Count As Integer = 1
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Rectangle
            Get
                Return New Rectangle(Doc)
            End Get
        End Property
    End Class

    Public Class Rectangle
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Height As Integer = 0
        Public ReadOnly Property Lines As Lines
            Get
                Return New Lines(Doc)
            End Get
        End Property
        Public ReadOnly Property Range As Range
            Get
                Return Doc.Content
            End Get
        End Property
    End Class

    Public Class Lines
        Private ReadOnly Doc As Document
        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Doc.Paras.Count
            End Get
        End Property
    End Class

End Namespace
