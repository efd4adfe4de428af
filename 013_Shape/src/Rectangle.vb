Public Class Rectangle
    Public BasePt() As Double 'For PreStress Polyline Method
    Private strText As String
    Private dblWidth As Double
    Private dblHeight As Double
    Private dblDX As Double
    Private dblDY As Double
    Private dblAngle As Double
    Private dblThickness As Double
    Private dblCenter() As Double
    Private blnHollow As Boolean
    Private strFileIndex As String
    ''' <summary>
    ''' Allocates three-element arrays so Center and BasePt can be indexed before anything is
    ''' assigned to them.
    ''' </summary>
    Sub New()
        ReDim dblCenter(2)
        ReDim BasePt(2)
    End Sub
    Property TextStringInSide() As String
        Get
            Return strText
        End Get
        Set(ByVal Value As String)
            strText = Value
        End Set
    End Property
    Property Width() As Double
        Get
            Return dblWidth
        End Get
        Set(ByVal Value As Double)
            dblWidth = Value
        End Set
    End Property
    Property Height() As Double
        Get
            Return dblHeight
        End Get
        Set(ByVal Value As Double)
            dblHeight = Value
        End Set
    End Property
    Property DX() As Double
        Get
            Return dblDX
        End Get
        Set(ByVal Value As Double)
            dblDX = Value
        End Set
    End Property
    Property DY() As Double
        Get
            Return dblDY
        End Get
        Set(ByVal Value As Double)
            dblDY = Value
        End Set
    End Property

    Property Angle() As Double
        Get
            Return dblAngle
        End Get
        Set(ByVal Value As Double)
            dblAngle = Value
        End Set
    End Property
    Property Thickness() As Double
        Get
            Return dblThickness
        End Get
        Set(ByVal Value As Double)
            dblThickness = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the array itself, so writing to Center(i) changes this rectangle
    ''' directly.
    ''' </summary>
    Property Center() As Double()
        Get
            Return dblCenter
        End Get
        Set(ByVal Value As Double())
            dblCenter = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the four corners in order: bottom-left, bottom-right, top-right, top-left, around
    ''' Center. Each corner carries DX and DY. For example, center (0,0) with width 4 and height 2
    ''' gives (-2,-1), (2,-1), (2,1), (-2,1). Angle is not applied, and the curve is marked closed.
    ''' </summary>
    Public Function GetCornerPt() As Curve
        Dim crvBox As New Curve
        Dim crvrn As New CornerPt
        crvrn.Pt(0) = Center(0) - Width / 2
        crvrn.Pt(1) = Center(1) - Height / 2
        crvrn.DX = DX
        crvrn.DY = DY
        crvBox.Corner.Add(crvrn)
        crvrn = New CornerPt
        crvrn.Pt(0) = Center(0) + Width / 2
        crvrn.Pt(1) = Center(1) - Height / 2
        crvrn.DX = DX
        crvrn.DY = DY
        crvBox.Corner.Add(crvrn)
        crvrn = New CornerPt
        crvrn.Pt(0) = Center(0) + Width / 2
        crvrn.Pt(1) = Center(1) + Height / 2
        crvrn.DX = DX
        crvrn.DY = DY
        crvBox.Corner.Add(crvrn)
        crvrn = New CornerPt
        crvrn.Pt(0) = Center(0) - Width / 2
        crvrn.Pt(1) = Center(1) + Height / 2
        crvrn.DX = DX
        crvrn.DY = DY
        crvBox.Corner.Add(crvrn)
        crvBox.Closed = True
        Return crvBox
    End Function
    ''' <summary>
    ''' The side-line methods give axis-aligned edges and ignore Angle. Top and bottom edges run
    ''' left to right; left and right edges run bottom to top.
    ''' </summary>
    Public Function GetTopSideLine() As Entity.Line
        Dim Line1 As New Entity.Line
        Line1.Pt1(0) = Center(0) - Width / 2
        Line1.Pt1(1) = Center(1) + Height / 2
        Line1.Pt2(0) = Center(0) + Width / 2
        Line1.Pt2(1) = Center(1) + Height / 2
        Return Line1
    End Function
    Public Function GetLowSideLine() As Entity.Line
        Dim Line1 As New Entity.Line
        Line1.Pt1(0) = Center(0) - Width / 2
        Line1.Pt1(1) = Center(1) - Height / 2
        Line1.Pt2(0) = Center(0) + Width / 2
        Line1.Pt2(1) = Center(1) - Height / 2
        Return Line1
    End Function
    Public Function GetLeftSideLine() As Entity.Line
        Dim Line1 As New Entity.Line
        Line1.Pt1(0) = Center(0) - Width / 2
        Line1.Pt1(1) = Center(1) - Height / 2
        Line1.Pt2(0) = Center(0) - Width / 2
        Line1.Pt2(1) = Center(1) + Height / 2
        Return Line1
    End Function
    Public Function GetRightSideLine() As Entity.Line
        Dim Line1 As New Entity.Line
        Line1.Pt1(0) = Center(0) + Width / 2
        Line1.Pt1(1) = Center(1) - Height / 2
        Line1.Pt2(0) = Center(0) + Width / 2
        Line1.Pt2(1) = Center(1) + Height / 2
        Return Line1
    End Function

    Public Overridable Function GetOutLine() As Entity.Pline
        Dim C As Curve = GetCornerPt()
        Dim PL As Entity.Pline = C.GetPLine(0.1)
        Return PL
    End Function
    ''' <summary>
    ''' Centres the text on the rectangle. The text height is the rectangle height minus 0.5, so a
    ''' height of 0.5 or less gives a non-positive text height. The width factor makes the drawn
    ''' text span 80% of Width; for example, Width 10 with a drawing width of 20 gives 0.4.
    ''' </summary>
    Public Function GetTextEntity() As Entity.Text
        Dim Text1 As New Entity.Text
        Text1.TextString = TextStringInSide
        ' Assigns the Center array itself, so later changes to the rectangle's center also move
        ' the text's insertion point.
        Text1.InsertPt = Center
        Text1.Height = Height - 0.5
        Text1.Width = 0.8 * Width / Text1.GetDrawingWidth(Text1.Height)
        Text1.Alignment = Entity.Text.acAlignment.acAlignmentMiddleCenter
        Return Text1
    End Function
    Property Hollow() As Boolean
        Get
            Return blnHollow
        End Get
        Set(ByVal Value As Boolean)
            blnHollow = Value
        End Set
    End Property
    Property FileIndex() As String
        Get
            Return strFileIndex
        End Get
        Set(ByVal Value As String)
            strFileIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies geometry and text only, with Center cloned. Thickness, Hollow, FileIndex and BasePt
    ''' keep their defaults, and a RectangleFillet copied this way comes back as a plain Rectangle
    ''' without its radius.
    ''' </summary>
    Public Function Copy() As Rectangle
        Dim Rec1 As New Rectangle
        Rec1.Center = CType(Center.Clone, Double())
        Rec1.Width = Width
        Rec1.Height = Height
        Rec1.DX = DX
        Rec1.DY = DY
        Rec1.Angle = Angle
        Rec1.TextStringInSide = TextStringInSide
        Return Rec1
    End Function

    ''' <summary>
    ''' Reads the seven values in the same order that Write stores them, so the two methods must
    ''' change together. Properties passed here receive the read value through VB's copy-back for
    ''' ByRef arguments. On Error Resume Next makes any failure, such as a missing file, silently
    ''' leave the remaining values unchanged.
    ''' </summary>
    Public Overridable Sub Input()
        On Error Resume Next
        FileOpen(3, FileIndex, OpenMode.Binary)
        ' Starts reading from the first byte of the file.
        Seek(3, 1)
        FileGetObject(3, Center(0))
        FileGetObject(3, Center(1))
        FileGetObject(3, Width)
        FileGetObject(3, Height)
        FileGetObject(3, DX)
        FileGetObject(3, DY)
        FileGetObject(3, Angle)
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Uses fixed file number 4 and has no error handling. Thickness, the inner text and Hollow are
    ''' not stored.
    ''' </summary>
    Public Overridable Sub Write()
        FileOpen(4, FileIndex, OpenMode.Binary)
        FilePutObject(4, Center(0))
        FilePutObject(4, Center(1))
        FilePutObject(4, Width)
        FilePutObject(4, Height)
        FilePutObject(4, DX)
        FilePutObject(4, DY)
        FilePutObject(4, Angle)
        FileClose(4)
    End Sub
End Class
Public Class RectangleFillet
    Inherits Rectangle
    Private dblFilletRadius As Double
    Property Radius() As Double
        Get
            Return dblFilletRadius
        End Get
        Set(ByVal Value As Double)
            dblFilletRadius = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same four corners as the base outline, but puts Radius on every corner instead of
    ''' DX and DY, so all four corners are rounded.
    ''' </summary>
    Public Overrides Function GetOutLine() As Entity.Pline
        Dim Crvrn As CornerPt
        Dim C As New Curve
        Crvrn = New CornerPt
        Crvrn.Pt(0) = Center(0) - Width / 2
        Crvrn.Pt(1) = Center(1) - Height / 2
        Crvrn.Radius = Radius
        C.Corner.Add(Crvrn)
        Crvrn = New CornerPt
        Crvrn.Pt(0) = Center(0) + Width / 2
        Crvrn.Pt(1) = Center(1) - Height / 2
        Crvrn.Radius = Radius
        C.Corner.Add(Crvrn)
        Crvrn = New CornerPt
        Crvrn.Pt(0) = Center(0) + Width / 2
        Crvrn.Pt(1) = Center(1) + Height / 2
        Crvrn.Radius = Radius
        C.Corner.Add(Crvrn)
        Crvrn = New CornerPt
        Crvrn.Pt(0) = Center(0) - Width / 2
        Crvrn.Pt(1) = Center(1) + Height / 2
        Crvrn.Radius = Radius
        C.Corner.Add(Crvrn)
        C.Closed = True
        Dim PL As Entity.Pline
        PL = C.GetPLine(0.1)
        Return PL
    End Function
End Class
