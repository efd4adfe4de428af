Imports Entity

''' <summary>
''' The outline of an I-section centred on the origin. Height is the overall depth and MidHeight the
''' depth between the inner flange faces. MidWidth is the web thickness, and DX and DY are the
''' horizontal and vertical legs of a straight cut at each web-to-flange corner.
''' </summary>
Public Class I_Shape
    Private _yDir As Boolean
    Private _topWidth As Double
    Private _lowWidth As Double
    Private _midWidth As Double
    Private _height As Double
    Private _midHeight As Double
    Private _dx As Double
    Private _dy As Double

    Public Sub New()
    End Sub

    Public Property YDir As Boolean
        Get
            Return Me._yDir
        End Get
        Set(ByVal value As Boolean)
            Me._yDir = value
        End Set
    End Property

    Public Property TopWidth As Double
        Get
            Return Me._topWidth
        End Get
        Set(ByVal value As Double)
            Me._topWidth = value
        End Set
    End Property

    Public Property LowWidth As Double
        Get
            Return Me._lowWidth
        End Get
        Set(ByVal value As Double)
            Me._lowWidth = value
        End Set
    End Property

    Public Property MidWidth As Double
        Get
            Return Me._midWidth
        End Get
        Set(ByVal value As Double)
            Me._midWidth = value
        End Set
    End Property

    Public Property Height As Double
        Get
            Return Me._height
        End Get
        Set(ByVal value As Double)
            Me._height = value
        End Set
    End Property

    Public Property MidHeight As Double
        Get
            Return Me._midHeight
        End Get
        Set(ByVal value As Double)
            Me._midHeight = value
        End Set
    End Property

    Public Property DX As Double
        Get
            Return Me._dx
        End Get
        Set(ByVal value As Double)
            Me._dx = value
        End Set
    End Property

    Public Property DY As Double
        Get
            Return Me._dy
        End Get
        Set(ByVal value As Double)
            Me._dy = value
        End Set
    End Property

    ''' <summary>
    ''' Builds 16 corners counterclockwise from the bottom-left, then repeats the first point to
    ''' close the polyline. The bottom flange edges are placed at ±LowWidth/2 and the top flange
    ''' edges at ±TopWidth/2. Later corners copy
    ''' coordinates from earlier ones by list index, so the order of the additions must be kept.
    ''' </summary>
    Public Overridable Function GetOutLine() As Pline
        Dim item1 As Pline
        Dim item2 As Point

        item1 = New Pline()
        item2 = New Point()
        ' Example: LowWidth 200 and Height 400 put this corner at (-100, -200).
        item2.Pt(0) = -Me.LowWidth / 2.0
        item2.Pt(1) = -Me.Height / 2.0
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = Me.LowWidth / 2.0
        item2.Pt(1) = -Me.Height / 2.0
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(1).Pt(0)
        item2.Pt(1) = -Me.MidHeight / 2.0
        item1.Pts.Add(item2)

        ' Example: with MidWidth 10, MidHeight 360, DX 5 and DY 5, this corner is (10, -180) and
        ' the next is (5, -175), joined by the corner cut. With DX and DY both 0 the two coincide
        ' and the outline has a repeated vertex.
        item2 = New Point()
        item2.Pt(0) = Me.MidWidth / 2.0 + Me.DX
        item2.Pt(1) = item1.Pts(2).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = Me.MidWidth / 2.0
        item2.Pt(1) = -Me.MidHeight / 2.0 + Me.DY
        item1.Pts.Add(item2)

        ' The right web face runs from -MidHeight/2 + DY up to MidHeight/2 - DY.
        item2 = New Point()
        item2.Pt(0) = item1.Pts(4).Pt(0)
        item2.Pt(1) = Me.MidHeight / 2.0 - Me.DY
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(3).Pt(0)
        item2.Pt(1) = Me.MidHeight / 2.0
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = Me.TopWidth / 2.0
        item2.Pt(1) = item1.Pts(6).Pt(1)
        item1.Pts.Add(item2)

        ' The top flange's outer edge is at Height/2, and its inner face at MidHeight/2 is taken
        ' from corner 6.
        item2 = New Point()
        item2.Pt(0) = item1.Pts(7).Pt(0)
        item2.Pt(1) = Me.Height / 2.0
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = -Me.TopWidth / 2.0
        item2.Pt(1) = item1.Pts(8).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(9).Pt(0)
        item2.Pt(1) = item1.Pts(6).Pt(1)
        item1.Pts.Add(item2)

        ' The left side mirrors corners 3 to 6 across X = 0 and reuses their Y values.
        item2 = New Point()
        item2.Pt(0) = -Me.MidWidth / 2.0 - Me.DX
        item2.Pt(1) = item1.Pts(6).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = -Me.MidWidth / 2.0
        item2.Pt(1) = item1.Pts(5).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(12).Pt(0)
        item2.Pt(1) = item1.Pts(4).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(11).Pt(0)
        item2.Pt(1) = item1.Pts(2).Pt(1)
        item1.Pts.Add(item2)

        item2 = New Point()
        item2.Pt(0) = item1.Pts(0).Pt(0)
        item2.Pt(1) = item1.Pts(2).Pt(1)
        item1.Pts.Add(item2)

        ' The list ends with 17 entries whose first and last are the same point.
        item1.Pts.Add(item1.Pts(0))
        Return item1
    End Function
End Class
