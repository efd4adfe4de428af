Imports System.Globalization
Imports StringTable = Resources.StringTable

Partial Public Class AddDxf
#Region "3D solid object in Acad"

#End Region
#Region "private"

    ''' <summary>
    ''' Appends one line entity to F, and optionally trailing scale lines, built from two coordinate
    ''' sets: Pt1/Pt2 and the endpoints of VecLine. Numbers are written with a point as the
    ''' decimal separator.
    ''' </summary>
    Private Sub AddLine2(ByVal Add2DLine As Boolean, _
                         ByVal Index As Integer, _
                         ByVal Thick As Integer, _
                         ByVal LayerLine As String, _
                         ByVal Lay As String, _
                         ByVal xScale As Double, _
                         ByVal Pt1() As Double, _
                         ByVal Pt2() As Double, _
                         ByVal VecLine As Entity.Line, _
                         ByVal F As List(Of String))
        ' Nothing is written unless the StringTable.GetFlag(48) flag is true; when it is false,
        ' F is left untouched.
        If StringTable.GetFlag(48) Then
            F.Add(StringTable.GetString(4714))
            F.Add(StringTable.GetString(4720))
            F.Add(StringTable.GetString(4742))
            ' The handle comes from Index rather than the shared counter: Index 9 gives Hex(10),
            ' written as "A". _handleCounter is not advanced here.
            F.Add(Hex(Index + 1))
            F.Add(StringTable.GetString(4748))
            F.Add(StringTable.GetString(4758))
            F.Add(StringTable.GetString(4766))
            F.Add(StringTable.GetString(4776))
            F.Add(StringTable.GetString(4800))
            F.Add(StringTable.GetString(4806))
            F.Add(StringTable.GetString(4828))
            F.Add(StringTable.GetString(4838))
            F.Add(StringTable.GetString(4868))
            ' Thick is concatenated onto the preceding table entry as text, so it shares that line
            ' instead of taking a value line of its own.
            F.Add(StringTable.GetString(4874) & Thick)
            ' Each coordinate is written as a label line followed by a value line, taking X, Y and
            ' Z of Pt1 and then of Pt2; both arrays need at least three elements or indexing
            ' fails.
            F.Add(StringTable.GetString(4882)) : F.Add(Pt1(0).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4890)) : F.Add(Pt1(1).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4898)) : F.Add(Pt1(2).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4906)) : F.Add(Pt2(0).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4914)) : F.Add(Pt2(1).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4922)) : F.Add(Pt2(2).ToString(CultureInfo.InvariantCulture))
            F.Add(StringTable.GetString(4930))
            ' Add2DLine picks one of two table entries here, and the same flag later decides
            ' whether the xScale block is appended.
            If Add2DLine Then
                F.Add(StringTable.GetString(4938))
            Else
                F.Add(StringTable.GetString(4948))
            End If
            F.Add(StringTable.GetString(4958))
            F.Add(StringTable.GetString(4966))
            ' VecLine.Length is written as given by the entity; it is not recomputed from the
            ' points written below.
            F.Add(StringTable.GetString(4972)) : F.Add(VecLine.Length)
            ' The LayerLine pair is omitted when the string is empty, while Lay is always written.
            If LayerLine <> "" Then
                F.Add(StringTable.GetString(4980)) : F.Add(LayerLine)
            End If
            F.Add(StringTable.GetString(4986)) : F.Add(Lay)
            F.Add(StringTable.GetString(4992))
            F.Add(StringTable.GetString(5002))
            ' The second coordinate set comes from VecLine's own Pt1 and Pt2, which may differ
            ' from the Pt1 and Pt2 arguments above.
            F.Add(StringTable.GetString(5046)) : F.Add(VecLine.Pt1(0))
            F.Add(StringTable.GetString(5054)) : F.Add(VecLine.Pt1(1))
            F.Add(StringTable.GetString(5062)) : F.Add(VecLine.Pt1(2))
            F.Add(StringTable.GetString(5070)) : F.Add(VecLine.Pt2(0))
            F.Add(StringTable.GetString(5078)) : F.Add(VecLine.Pt2(1))
            F.Add(StringTable.GetString(5086)) : F.Add(VecLine.Pt2(2))
            ' For 2D lines three more entries close the entity, one of them carrying xScale as a
            ' value line.
            If Add2DLine Then
                F.Add(StringTable.GetString(5094)) : F.Add(xScale)
                F.Add(StringTable.GetString(5102))
                F.Add(StringTable.GetString(5112))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one dimension entity to F, using two points, the text DimText and the endpoints of
    ''' two reference lines.
    ''' </summary>
    Private Sub AddDimension(ByVal Index As Integer, _
                             ByVal Layer As String, _
                             ByVal Pt1() As Double, _
                             ByVal Pt2() As Double, _
                             ByVal Line1 As Entity.Line, _
                             ByVal Line2 As Entity.Line, _
                             ByVal DimText As String, _
                             ByVal F As List(Of String))
        ' The whole entity is gated by the StringTable.GetFlag(52) flag; when it is false,
        ' nothing is added.
        If StringTable.GetFlag(52) Then
            F.Add(StringTable.GetString(5156))
            F.Add(StringTable.GetString(5162))
            F.Add(StringTable.GetString(5184))
            ' Uses the counter's next value without storing it; the caller, AddCurveDim, moves the
            ' counter past it afterwards. With a counter of 9, this writes "A".
            F.Add(Hex(_handleCounter + 1))
            F.Add(StringTable.GetString(5190))
            F.Add(StringTable.GetString(5200))
            F.Add(StringTable.GetString(5238))
            ' A second hex value is offset from Index: Index 5 gives 905, written as "389".
            F.Add(Hex(900 + Index))
            F.Add(StringTable.GetString(5248))
            F.Add(StringTable.GetString(5258))
            F.Add(StringTable.GetString(5264))
            F.Add(StringTable.GetString(5274))
            F.Add(StringTable.GetString(5306))
            F.Add(StringTable.GetString(5316))
            F.Add(StringTable.GetString(5324))
            F.Add(StringTable.GetString(5334))
            F.Add(StringTable.GetString(5340))
            F.Add(StringTable.GetString(5350))
            F.Add(StringTable.GetString(5358))
            F.Add(StringTable.GetString(5368))
            F.Add(StringTable.GetString(5392))
            F.Add(StringTable.GetString(5398))
            F.Add(StringTable.GetString(5420))
            F.Add(StringTable.GetString(5430))
            F.Add(StringTable.GetString(5460))
            ' Index is also appended in decimal to this entry, so Index 5 produces the entry text
            ' followed by "5".
            F.Add(StringTable.GetString(5466) & Index)
            F.Add(StringTable.GetString(5474)) : F.Add(Layer)
            ' Pt1 and Pt2 are each written as X, Y, Z pairs; both need three elements.
            F.Add(StringTable.GetString(5480)) : F.Add(Pt1(0))
            F.Add(StringTable.GetString(5488)) : F.Add(Pt1(1))
            F.Add(StringTable.GetString(5496)) : F.Add(Pt1(2))
            F.Add(StringTable.GetString(5504)) : F.Add(Pt2(0))
            F.Add(StringTable.GetString(5512)) : F.Add(Pt2(1))
            F.Add(StringTable.GetString(5520)) : F.Add(Pt2(2))
            F.Add(StringTable.GetString(5528))
            F.Add(StringTable.GetString(5536))
            F.Add(StringTable.GetString(5544))
            F.Add(StringTable.GetString(5552))
            F.Add(StringTable.GetString(5558))
            F.Add(StringTable.GetString(5566))
            ' DimText is written unchanged; an empty string still produces its value line.
            F.Add(StringTable.GetString(5590)) : F.Add(DimText)
            F.Add(StringTable.GetString(5596))
            F.Add(StringTable.GetString(5606))
            ' Writes both endpoints of Line1 and then of Line2, six coordinates each, in that
            ' fixed order.
            F.Add(StringTable.GetString(5660)) : F.Add(Line1.Pt1(0))
            F.Add(StringTable.GetString(5668)) : F.Add(Line1.Pt1(1))
            F.Add(StringTable.GetString(5676)) : F.Add(Line1.Pt1(2))
            F.Add(StringTable.GetString(5684)) : F.Add(Line1.Pt2(0))
            F.Add(StringTable.GetString(5692)) : F.Add(Line1.Pt2(1))
            F.Add(StringTable.GetString(5700)) : F.Add(Line1.Pt2(2))
            F.Add(StringTable.GetString(5708)) : F.Add(Line2.Pt1(0))
            F.Add(StringTable.GetString(5716)) : F.Add(Line2.Pt1(1))
            F.Add(StringTable.GetString(5724)) : F.Add(Line2.Pt1(2))
            F.Add(StringTable.GetString(5732)) : F.Add(Line2.Pt2(0))
            F.Add(StringTable.GetString(5740)) : F.Add(Line2.Pt2(1))
            F.Add(StringTable.GetString(5748)) : F.Add(Line2.Pt2(2))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Writes one arc entity per usable element of Arcs, each with layer, line type, scale, centre,
    ''' radius and start and end angles.
    ''' </summary>
    Public Sub AddArc(ByVal Arcs As List(Of Entity.ARC), ByVal F As List(Of String))
        Dim Arc As Entity.ARC
        Dim i As Integer
        Dim Lay As String
        Dim LineT As String
        Dim LineScale As Double
        ' Arcs are written only when the StringTable.GetFlag(56) flag is false; when it is true,
        ' the method adds nothing.
        If StringTable.GetFlag(56) Then
        Else
            ' Lay and LineT start empty before the loop, and the same variables are passed to
            ' ResolveLineStyle for every arc.
            Lay = ""
            LineT = ""
            Dim Handle As String
            For i = 0 To Arcs.Count - 1
                Arc = Arcs(i)
                ' Skips null arcs, arcs without a centre, and radii of 0.0001 or less, so a zero
                ' or negative radius never reaches F.
                If Arc IsNot Nothing AndAlso Arc.Center IsNot Nothing AndAlso Arc.Radius > 0.0001 Then
                    ResolveLineStyle(Arc.Layer, Arc.LineType, CDbl(Arc.LineTypeScale), Lay, LineT, LineScale)
                    ' The counter advances only for arcs that pass the filter, so skipped arcs
                    ' consume no handle numbers.
                    _handleCounter += 1
                    Handle = Hex(_handleCounter)
                    F.Add(StringTable.GetString(5756))
                    F.Add(StringTable.GetString(5762))
                    F.Add(StringTable.GetString(5772)) : F.Add(Handle)
                    F.Add(StringTable.GetString(5778))
                    F.Add(StringTable.GetString(5788))
                    F.Add(StringTable.GetString(5796))
                    F.Add(StringTable.GetString(5806))
                    F.Add(StringTable.GetString(5830)) : F.Add(LineT)
                    F.Add(StringTable.GetString(5836)) : F.Add(Lay)
                    F.Add(StringTable.GetString(5842)) : F.Add(LineScale)
                    F.Add(StringTable.GetString(5850))
                    F.Add(StringTable.GetString(5860))
                    ' Center must hold at least three elements, since X, Y and Z are all read.
                    F.Add(StringTable.GetString(5884)) : F.Add(Arc.Center(0))
                    F.Add(StringTable.GetString(5892)) : F.Add(Arc.Center(1))
                    F.Add(StringTable.GetString(5900)) : F.Add(Arc.Center(2))
                    F.Add(StringTable.GetString(5908)) : F.Add(Arc.Radius)
                    F.Add(StringTable.GetString(5916))
                    F.Add(StringTable.GetString(5926))
                    ' The angles are written exactly as stored on the arc, with no conversion or
                    ' normalisation.
                    F.Add(StringTable.GetString(5944)) : F.Add(Arc.StartAngle)
                    F.Add(StringTable.GetString(5952)) : F.Add(Arc.EndAngle)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one entity per valid arrow and, when the arrow's AddLine is set, a second line entity
    ''' that runs from its vertex to its EndPt.
    ''' </summary>
    Public Sub AddArrow(ByVal Arrows As List(Of Entity.Arrow), ByVal F As List(Of String))
        If StringTable.GetFlag(60) Then
            ' A null or empty list returns before any table lookup or counter change.
            If Arrows Is Nothing OrElse Arrows.Count = 0 Then Exit Sub
            Dim Arw As Entity.Arrow
            Dim i As Integer
            ' Layer and line type come from fixed table entries, and scale 1 and colour 2 are
            ' constants, so every arrow shares the same styling.
            Dim Lay As String = StringTable.GetString(5960)
            Dim LineT As String = StringTable.GetString(5982)
            Dim LineScale As Double = 1
            Dim Color As Integer = 2
            Dim Handle As String
            Dim Dist As Double
            For i = 0 To Arrows.Count - 1
                Arw = Arrows(i)
                ' An arrow counts as valid only when it and both its VertexPt and ArrowEndPt
                ' arrays are non-null.
                Dim IsValid As Boolean = Not (Arw Is Nothing OrElse Arw.VertexPt Is Nothing OrElse Arw.ArrowEndPt Is Nothing)
                Dist = 0
                If IsValid Then
                    ' Planar distance from the vertex to the arrow end, ignoring Z: a vertex at
                    ' (0,0) and an end at (3,4) give 5.
                    Dist = ((Arw.VertexPt(0) - Arw.ArrowEndPt(0)) ^ 2 + (Arw.VertexPt(1) - Arw.ArrowEndPt(1)) ^ 2) ^ 0.5
                End If
                ' Dist stays 0 for invalid arrows, so the non-short-circuit And still rejects
                ' them. Arrows whose two points are within 0.000001 in the XY plane are also
                ' skipped.
                If IsValid And Dist > 0.000001 Then
                    ' Counter 9 becomes 10, and its handle "A" is written after the following
                    ' table entry.
                    _handleCounter += 1
                    Handle = Hex(_handleCounter)
                    F.Add(StringTable.GetString(6006))
                    F.Add(StringTable.GetString(6012))
                    F.Add(StringTable.GetString(6036)) : F.Add(Handle)
                    F.Add(StringTable.GetString(6042))
                    F.Add(StringTable.GetString(6052))
                    F.Add(StringTable.GetString(6060))
                    F.Add(StringTable.GetString(6070))
                    F.Add(StringTable.GetString(6094)) : F.Add(LineT)
                    F.Add(StringTable.GetString(6100)) : F.Add(Lay)
                    F.Add(StringTable.GetString(6106)) : F.Add(LineScale)
                    F.Add(StringTable.GetString(6114))
                    F.Add(StringTable.GetString(6124))
                    F.Add(StringTable.GetString(6152)) : F.Add(Color)
                    F.Add(StringTable.GetString(6160))
                    F.Add(StringTable.GetString(6168))
                    F.Add(StringTable.GetString(6174)) : F.Add(Arw.VertexPt(0))
                    F.Add(StringTable.GetString(6182)) : F.Add(Arw.VertexPt(1))
                    F.Add(StringTable.GetString(6190))
                    F.Add(StringTable.GetString(6198))
                    ' ArrowEndWidth is written three times, each after a different table entry;
                    ' only the X and Y of the two points are used here.
                    F.Add(StringTable.GetString(6204)) : F.Add(Arw.ArrowEndWidth)
                    F.Add(StringTable.GetString(6212)) : F.Add(Arw.ArrowEndPt(0))
                    F.Add(StringTable.GetString(6220)) : F.Add(Arw.ArrowEndPt(1))
                    F.Add(StringTable.GetString(6228)) : F.Add(Arw.ArrowEndWidth)
                    F.Add(StringTable.GetString(6236)) : F.Add(Arw.ArrowEndWidth)
                    ' The extra line gets its own handle, so an arrow with AddLine set consumes
                    ' two counter values.
                    If Arw.AddLine Then
                        _handleCounter += 1
                        Handle = Hex(_handleCounter)
                        F.Add(StringTable.GetString(6244))
                        F.Add(StringTable.GetString(6250))
                        F.Add(StringTable.GetString(6262)) : F.Add(Handle)
                        F.Add(StringTable.GetString(6268))
                        F.Add(StringTable.GetString(6278))
                        F.Add(StringTable.GetString(6286))
                        F.Add(StringTable.GetString(6296))
                        F.Add(StringTable.GetString(6320)) : F.Add(LineT)
                        F.Add(StringTable.GetString(6326)) : F.Add(Lay)
                        F.Add(StringTable.GetString(6332)) : F.Add(LineScale)
                        F.Add(StringTable.GetString(6340))
                        F.Add(StringTable.GetString(6350))
                        ' Unlike the arrow itself, this line writes Z as well, so VertexPt and
                        ' EndPt must each hold three elements, and EndPt must be non-null even
                        ' though the validity check never tests it.
                        F.Add(StringTable.GetString(6370)) : F.Add(Arw.VertexPt(0))
                        F.Add(StringTable.GetString(6378)) : F.Add(Arw.VertexPt(1))
                        F.Add(StringTable.GetString(6386)) : F.Add(Arw.VertexPt(2))
                        F.Add(StringTable.GetString(6394)) : F.Add(Arw.EndPt(0))
                        F.Add(StringTable.GetString(6402)) : F.Add(Arw.EndPt(1))
                        F.Add(StringTable.GetString(6410)) : F.Add(Arw.EndPt(2))
                    End If
                End If
            Next
        End If
    End Sub
End Class
