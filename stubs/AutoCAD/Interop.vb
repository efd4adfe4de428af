' AutoCAD STAND-IN, not AutoCAD. BRM drives AutoCAD through its ActiveX interop
' (Autodesk.AutoCAD.Interop and .Common); AutoCAD cannot run here, so this library takes
' its place. It declares only the types, members and enums the parts call,
' keeps every entity the code adds in a plain in-memory drawing, answers what the code reads back
' (coordinates, text, insertion points, bounding boxes, solid volumes) and appends one text line
' per entity drawn to the file named by the environment variable BRM_ACAD_DUMP (default:
' acad-drawing.txt in the working folder). No rendering, no DXF/DWG reading or writing.

Namespace Autodesk.AutoCAD.Interop

    ''' <summary>
    ''' The application, created by CreateObject("AutoCAD.Application"). Under Mono every
    ''' CreateObject makes a new object, so the documents and the active document are Shared: all
    ''' AcadApplication objects see one running AutoCAD.
    ''' </summary>
    <ProgId("AutoCAD.Application")>
    Public Class AcadApplication
        Friend Shared ReadOnly Docs As New List(Of AcadDocument)
        Friend Shared Active As AcadDocument
        Public Property Visible As Boolean
        Public Property WindowState As AcWindowState = AcWindowState.acNorm
        Public ReadOnly Property Documents As New AcadDocuments

        ''' <summary>There is no window: 0 makes ParentForm.SetForm do nothing.</summary>
        Public ReadOnly Property HWND As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>A started AutoCAD has one empty drawing open.</summary>
        Public ReadOnly Property ActiveDocument As AcadDocument
            Get
                If Active Is Nothing Then Documents.Add()
                Return Active
            End Get
        End Property

        Public Sub ZoomWindow(LowerLeft As Object, UpperRight As Object)
        End Sub
    End Class

    ''' <summary>The versioned ProgIds the code asks for reach the same application.</summary>
    <ProgId("AutoCAD.Application.17.2")>
    Public Class AcadApplication172 : Inherits AcadApplication
    End Class
    <ProgId("AutoCAD.Application.18.2")>
    Public Class AcadApplication182 : Inherits AcadApplication
    End Class
    <ProgId("AutoCAD.Application.18")>
    Public Class AcadApplication18 : Inherits AcadApplication
    End Class
    <ProgId("CADVersion")>
    Public Class AcadApplicationCADVersion : Inherits AcadApplication
    End Class

    Public Class AcadDocuments
        ''' <summary>A new empty drawing, which becomes the active one.</summary>
        Public Function Add() As AcadDocument
            Return Activate(New AcadDocument("Drawing" & (AcadApplication.Docs.Count + 1) & ".dwg"))
        End Function

        ''' <summary>Shows a file (mostly a DXF the project wrote itself): a new active drawing named after it; the file is not read.</summary>
        Public Function Open(Name As String) As AcadDocument
            Return Activate(New AcadDocument(Name))
        End Function

        Private Function Activate(Doc As AcadDocument) As AcadDocument
            AcadApplication.Docs.Add(Doc)
            AcadApplication.Active = Doc
            Dump.Write("document" & vbTab & Doc.Name)
            Return Doc
        End Function
    End Class

    Public Class AcadDocument
        Friend ReadOnly Name As String
        Public ReadOnly Property ModelSpace As AcadModelSpace
        Public ReadOnly Property Layers As New AcadLayers
        Public ReadOnly Property Linetypes As New AcadLineTypes
        Public ReadOnly Property TextStyles As AcadTextStyles
        Public Property ActiveTextStyle As AcadTextStyle
        Public ReadOnly Property Blocks As New AcadBlocks
        Public ReadOnly Property Utility As New AcadUtility
        Public ReadOnly Property SelectionSets As AcadSelectionSets

        ''' <summary>A new drawing holds layer 0, the linetypes ByBlock, ByLayer and Continuous, and the active text style Standard.</summary>
        Friend Sub New(Name As String)
            Me.Name = Name
            ModelSpace = New AcadModelSpace(Me)
            TextStyles = New AcadTextStyles(Me)
            SelectionSets = New AcadSelectionSets(Me)
            Layers.Add("0")
            For Each lt As String In {"ByBlock", "ByLayer", "Continuous"}
                Linetypes.Load(lt, "")
            Next
            ActiveTextStyle = TextStyles.Add("Standard")
            ActiveTextStyle.FontFile = "txt"
            ActiveTextStyle.BigFontFile = ""
        End Sub

        Public ReadOnly Property Application As AcadApplication
            Get
                Return New AcadApplication
            End Get
        End Property
    End Class
End Namespace
