Imports Maths

''' <summary>
''' Builds an elevation marker from a base point. The vertex is offset from BasePoint by
''' VertexMoveDX/DY, the triangle sits above that vertex, the base line runs from the base point
''' toward the vertex, and the label lies along TextLine. Every geometric property is recomputed on
''' each read and nothing is cached, so a setter takes effect at the next read.
''' </summary>
Public Class Altitude
    Dim name As String
    Dim m_Scale As Double
    ''' <summary>
    ''' Zero means "not set": the Size property then falls back to the text height.
    ''' </summary>
    Dim m_Size As Double
    Dim m_BaseLineAtTop As Boolean
    Dim m_LeftDir As Boolean
    Dim m_VertexMoveDX As Double
    Dim m_VertexMoveDY As Double
    Dim m_TextMoveY As Double
    ''' <summary>
    ''' Holds X, Y, Z; indices 0 and 1 are read throughout, and Y also supplies the default label.
    ''' </summary>
    Dim m_BasePoint() As Double
    Dim m_TextHeight As Double
    Dim m_TextString As String

    ''' <summary>
    ''' ReDim gives a three-element base point of zeros, so reads of BasePoint(0..2) work before any
    ''' setter runs.
    ''' </summary>
    Public Sub New(ByVal TextHeight As Double)
        Me.m_TextHeight = TextHeight
        ReDim Me.m_BasePoint(2)
    End Sub


    Public Property LeftDir() As Boolean
        Get
            LeftDir = Me.m_LeftDir
        End Get
        Set(ByVal Value As Boolean)
            Me.m_LeftDir = Value
        End Set
    End Property

    Public Property BaseLineAtTop() As Boolean
        Get
            BaseLineAtTop = Me.m_BaseLineAtTop
        End Get
        Set(ByVal Value As Boolean)
            Me.m_BaseLineAtTop = Value
        End Set
    End Property

    Public Property VertexMoveDX() As Double
        Get
            VertexMoveDX = Me.m_VertexMoveDX
        End Get
        Set(ByVal Value As Double)
            Me.m_VertexMoveDX = Value
        End Set
    End Property

    Public Property VertexMoveDY() As Double
        Get
            VertexMoveDY = Me.m_VertexMoveDY
        End Get
        Set(ByVal Value As Double)
            Me.m_VertexMoveDY = Value
        End Set
    End Property

    Public Property TextMoveY() As Double
        Get
            TextMoveY = Me.m_TextMoveY
        End Get
        Set(ByVal Value As Double)
            Me.m_TextMoveY = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns and stores the array reference itself, so a caller who edits the returned array
    ''' moves the marker. A replacement array needs at least indices 0 and 1.
    ''' </summary>
    Public Property BasePoint() As Double()
        Get
            BasePoint = Me.m_BasePoint
        End Get
        Set(ByVal Value As Double())
            Me.m_BasePoint = Value
        End Set
    End Property

    Public ReadOnly Property VertexPoint() As Double()
        Get
            VertexPoint = ComputeVertexPoint()
        End Get
    End Property

    Public ReadOnly Property Triangle() As Entity.Pline
        Get
            Triangle = ComputeTriangle()
        End Get
    End Property

    ''' <summary>
    ''' A zero size falls back to the text height; e.g. m_Size 0 and text height 2.5 give 2.5.
    ''' Because of this, every Size-based offset scales with the text when no size is set.
    ''' </summary>
    Public Property Size() As Double
        Get
            Size = Me.m_Size
            If Size = 0 Then Size = Me.m_TextHeight
        End Get
        Set(ByVal Value As Double)
            Me.m_Size = Value
        End Set
    End Property

    ''' <summary>
    ''' When no text has been set, the label comes from the base point's Y coordinate passed through
    ''' FormatNumber with three decimals.
    ''' </summary>
    Public Property TextString() As String
        Get
            TextString = Me.m_TextString
            If TextString = "" Then
                Dim i As Double
                i = Me.m_BasePoint(1)
                TextString = FormatNumber(i, 3, , , TriState.False)
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_TextString = Value
        End Set
    End Property


    ''' <summary>
    ''' Works from the base point (10,5) with DX 4, DY 2 and Size 1. When |DY| &lt; 0.01, X = 10+4 =
    ''' 14. With LeftDir, X = 10-4-(1+0.5) = 4.5. Otherwise X = 10+4+Sign(4)*1.5 = 15.5. The
    ''' right-hand branch uses Sign(DX), so DX 0 adds no extra offset there. The left branch uses
    ''' Abs, so the vertex always lands left of the base point.
    ''' </summary>
    Private Function ComputeVertexPoint() As Double()
        Dim Pt() As Double
        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Function

        ReDim Pt(2)
        If Math.Abs(Me.m_VertexMoveDY) < 0.01 Then 'Se il vertice è a terra 
            Pt(0) = Me.m_BasePoint(0) + Me.m_VertexMoveDX
        ElseIf Me.m_LeftDir Then
            Pt(0) = Me.m_BasePoint(0) - Math.Abs(Me.m_VertexMoveDX) - (Math.Abs(Me.m_VertexMoveDY) / 2 + Me.Size / 2)
        Else
            Pt(0) = Me.m_BasePoint(0) + Me.m_VertexMoveDX + Math.Sign(Me.m_VertexMoveDX) * (Math.Abs(Me.m_VertexMoveDY) / 2 + Me.Size / 2)
        End If

        ' Y is shifted by DY in every branch, including the near-zero one.
        Pt(1) = Me.m_BasePoint(1) + Me.m_VertexMoveDY

        ComputeVertexPoint = Pt

    End Function

    Public ReadOnly Property TextLine() As Entity.Line
        Get
            TextLine = GetTextLine()
        End Get
    End Property
    Public ReadOnly Property BaseLine() As Entity.Pline
        Get
            BaseLine = ComputeBaseLine()
        End Get
    End Property

    ''' <summary>
    ''' The triangle's side is Size and it has its point down at the vertex, since 0.866 is about
    ''' sin 60°. The points are vertex, upper right, upper left, then the vertex again to close the
    ''' outline. With Size 1 and vertex (15.5,7) they are (15.5,7), (16,7.866), (15,7.866),
    ''' (15.5,7). GetTextLine reads Pts(1) and Pts(2) as the top corners, so this order must be
    ''' kept.
    ''' </summary>
    Private Function ComputeTriangle() As Entity.Pline
        Dim Pt() As Double
        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Function

        ComputeTriangle = New Entity.Pline
        Pt = Me.VertexPoint
        Dim vr As New Entity.Point
        vr.Pt = CType(Me.VertexPoint.Clone, Double())
        ComputeTriangle.Pts.Add(vr)
        vr = New Entity.Point
        vr.Pt(0) = Pt(0) + Me.Size * 0.5
        vr.Pt(1) = Pt(1) + Me.Size * 0.866
        ComputeTriangle.Pts.Add(vr)


        vr = New Entity.Point
        vr.Pt(0) = Pt(0) - Me.Size * 0.5
        vr.Pt(1) = Pt(1) + Me.Size * 0.866
        ComputeTriangle.Pts.Add(vr)
        vr = New Entity.Point
        vr.Pt(0) = Pt(0)
        vr.Pt(1) = Pt(1)
        ComputeTriangle.Pts.Add(vr)

    End Function

    Private Function ComputeBaseLine() As Entity.Pline
        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Function

        ComputeBaseLine = Nothing
        If Math.Abs(Me.m_VertexMoveDY) < -0.01 Then
            'se vertice sotto la base
            If Me.m_BaseLineAtTop Then Exit Function
            ComputeBaseLine = New Entity.Pline
            Dim vr As New Entity.Point
            vr.Pt = CType(Me.m_BasePoint.Clone, Double())
            ComputeBaseLine.Pts.Add(vr)
            vr = New Entity.Point
            vr.Pt(0) = Me.m_BasePoint(0) + Math.Abs(Me.m_VertexMoveDX)
            vr.Pt(1) = Me.m_BasePoint(1)
            ComputeBaseLine.Pts.Add(vr)
            Exit Function
        End If
        ' The four points are: the base point; DX out along the base Y; then |DY|/2 further while
        ' rising to the vertex height; then Size/2 more. With base (10,5), DX 4, DY 2 and Size 1
        ' they are (10,5), (14,5), (15,7), (15.5,7). The last point is the vertex X computed by
        ' ComputeVertexPoint for the right-hand case.
        ComputeBaseLine = New Entity.Pline

        Dim vr1 As New Entity.Point
        vr1.Pt = CType(Me.m_BasePoint.Clone, Double())
        ComputeBaseLine.Pts.Add(vr1)

        vr1 = New Entity.Point
        vr1.Pt(0) = Me.m_BasePoint(0) + Me.m_VertexMoveDX
        vr1.Pt(1) = Me.m_BasePoint(1)
        ComputeBaseLine.Pts.Add(vr1)

        vr1 = New Entity.Point
        vr1.Pt(0) = Me.m_BasePoint(0) + Me.m_VertexMoveDX + Math.Abs(Me.m_VertexMoveDY) / 2
        vr1.Pt(1) = Me.m_BasePoint(1) + Me.m_VertexMoveDY
        ComputeBaseLine.Pts.Add(vr1)

        vr1 = New Entity.Point
        vr1.Pt(0) = Me.m_BasePoint(0) + Me.m_VertexMoveDX + (Math.Abs(Me.m_VertexMoveDY) / 2 + Me.Size / 2)
        vr1.Pt(1) = Me.m_BasePoint(1) + Me.m_VertexMoveDY
        ComputeBaseLine.Pts.Add(vr1)

        ' sym runs vertically from the base point to a point 100 units above it. The result of
        ' Mirror over that line replaces the polyline, so the left-hand shape is built from the
        ' same right-hand points.
        If Me.m_LeftDir Then

            Dim sym As New Entity.Line
            sym.Pt1 = CType(Me.m_BasePoint.Clone, Double())
            sym.Pt2(0) = sym.Pt1(0)
            sym.Pt2(1) = sym.Pt1(1) + 100
            ComputeBaseLine = ComputeBaseLine.Mirror(sym)
        End If

    End Function

    ''' <summary>
    ''' The label's length allowance is half a text height per character plus one. For "12.345" (6
    ''' characters) at height 2, h = 0.5*7*2 = 7.
    ''' </summary>
    Private Function GetTextLine() As Entity.Line
        Dim Pt1() As Double
        Dim Pt2() As Double
        Dim Pt3() As Double
        Dim h As Double

        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Function

        GetTextLine = New Entity.Line
        ReDim Pt1(2)
        ReDim Pt2(2)
        ReDim Pt3(2)

        h = 0.5 * (Len(Me.TextString) + 1) * Me.m_TextHeight

        ' With the base line at the top, the text line lies on the triangle's top edge, between
        ' the upper corners Pts(2) and Pts(1), and is stretched by h through PointAtLine. Which
        ' corner it starts from depends on the direction.
        If Me.m_BaseLineAtTop Then
            h = 0.5 * (Len(Me.TextString) + 1) * Me.m_TextHeight
            Pt1 = CType(Me.Triangle.Pts(2).Pt.Clone, Double())
            Pt2 = CType(Me.Triangle.Pts(1).Pt.Clone, Double())
            If Me.m_LeftDir Then
                Pt3 = Geometry.PointAtLine(-1 * h, Pt1, Pt2)
                GetTextLine.Pt1 = CType(Pt3.Clone, Double())
                GetTextLine.Pt2 = CType(Pt1.Clone, Double())
            Else
                Pt3 = Geometry.PointAtLine(-1 * h, Pt2, Pt1)
                GetTextLine.Pt1 = CType(Pt2.Clone, Double())
                GetTextLine.Pt2 = CType(Pt3.Clone, Double())
            End If
            Exit Function
        End If


        ' Below the triangle the line also clears half the triangle, so with Size 1 the example h
        ' becomes 7.5. The line is horizontal at the vertex height and runs either 7.5 to the left
        ' of the vertex or 7.5 to the right of it.
        h = 0.5 * (Len(Me.TextString) + 1) * Me.m_TextHeight + Me.Size / 2

        Pt1 = CType(Me.VertexPoint.Clone, Double())
        ' In both branches Pt1 is the left end, which GetText uses as its anchor for left-aligned
        ' text.
        If Me.m_LeftDir Then
            GetTextLine.Pt1(0) = Pt1(0) - h
            GetTextLine.Pt1(1) = Pt1(1)
            GetTextLine.Pt2(0) = Pt1(0)
            GetTextLine.Pt2(1) = Pt1(1)
        Else

            GetTextLine.Pt1(0) = Pt1(0)
            GetTextLine.Pt1(1) = Pt1(1)
            GetTextLine.Pt2(0) = Pt1(0) + h
            GetTextLine.Pt2(1) = Pt1(1)

        End If

    End Function


    ''' <summary>
    ''' The text is anchored at TextLine.Pt1 plus an offset. Reading TextLine rebuilds the line, the
    ''' triangle and the vertex each time.
    ''' </summary>
    Function GetText() As Entity.Text
        Dim x As Double
        Dim y As Double
        Dim Pt() As Double

        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Function

        GetText = New Entity.Text
        GetText.TextString = Me.TextString
        ReDim Pt(2)
        Dim pt3(2) As Double
        Pt3 = CType(Me.TextLine.Pt1.Clone, Double())
        x = Me.Size / 10
        y = Me.TextMoveY
        ' A TextMoveY of zero means "default": the text is lifted a sixth of the text height, e.g.
        ' 0.5 at height 3.
        If y = 0 Then y = Me.m_TextHeight / 6
        ' Below the triangle the text also skips half the triangle: with Size 1, x = 0.1+0.5 =
        ' 0.6. In the top case x = 0.1.
        If Me.m_BaseLineAtTop = False Then x = Me.Size / 10 + Me.Size / 2
        ' In the left-hand case the offset is a fixed 0.1 whatever the size; both cases align the
        ' text left.
        If Me.m_LeftDir Then
            Pt(0) = Me.TextLine.Pt1(0) + 0.1
            Pt(1) = Me.TextLine.Pt1(1) + y
            GetText.Alignment = Entity.Text.acAlignment.Left
        Else
            Pt(0) = Me.TextLine.Pt1(0) + x
            Pt(1) = Me.TextLine.Pt1(1) + y
            GetText.Alignment = Entity.Text.acAlignment.Left
        End If
        GetText.InsertPt = Pt
        GetText.Height = Me.m_TextHeight
        GetText.TextStyle = g.GetObject("DTM").GetText
    End Function

    ''' <summary>
    ''' Each part is computed afresh here and added in a fixed order: triangle, then base line, then
    ''' text, then text line.
    ''' </summary>
    Sub AddList(ByVal List As Entity.List)
        Dim pline As Entity.Pline

        pline = ComputeTriangle()
        List.PLines.Add(pline)
        pline = ComputeBaseLine()
        List.PLines.Add(pline)

        List.Texts.Add(Me.GetText)
        List.Lines.Add(TextLine)

    End Sub


End Class
