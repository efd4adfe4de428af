Imports Entity
Imports Maths

''' <summary>
''' Arc of Tower Arm
''' </summary>
Public Class ArcSection
    ''' <summary>
    ''' Center X
    ''' </summary>
    Public CenterX As Double

    ''' <summary>
    ''' Center Y
    ''' </summary>
    Public CenterY As Double

    ''' <summary>
    ''' Diameter
    ''' </summary>
    Private Diameter As Double

    ''' <summary>
    ''' Radius
    ''' </summary>
    Private Radius As Double

    ''' <summary>
    ''' Low Arm Whole Pline
    ''' </summary>
    Public LowWholePline As Pline

    ''' <summary>
    ''' Top Arm Whole Pline
    ''' </summary>
    Public TopWholePline As Pline

    ''' <summary>
    ''' Low Arm Half Pline
    ''' </summary>
    Public LowHalfPline As Pline

    ''' <summary>
    ''' Top Arm Half Pline
    ''' </summary>
    Public TopHalfPline As Pline

    ''' <summary>
    ''' Backing field for Gap; it stays zero until Gap is set or first read.
    ''' </summary>
    Private m_Gap As Double
    ''' <summary>
    ''' Space between Top and Low Arm
    ''' </summary>
    Public Property Gap() As Double
        Get
            ' Nothing for a Double compares as 0, so a gap never set, or set to zero, becomes a
            ' tenth of the radius on first read and is kept; for a diameter of 200 the radius is
            ' 100 and the gap is 10.
            If m_Gap = Nothing Then
                m_Gap = Radius / 10
            End If
            Return m_Gap
        End Get
        Set(ByVal Value As Double)
            m_Gap = Value
        End Set
    End Property

    ''' <summary>
    ''' Arm Height
    ''' </summary>
    Public ReadOnly Property ArcHeight() As Double
        Get
            Dim _Height As Double
            ' The arm height scales with the radius, so a radius of 100 gives a height of 20.
            _Height = 0.2 * Radius
            Return _Height
        End Get
    End Property

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="CenterX">Center X</param>
    ''' <param name="CenterY">Center Y</param>
    ''' <param name="Diameter">Diameter</param>
    Public Sub New(ByVal CenterX As Double, ByVal CenterY As Double, ByVal Diameter As Double)
        Me.CenterX = CenterX
        Me.CenterY = CenterY
        ' Radius, not the Diameter field, is what every shape calculation reads.
        Me.Radius = Diameter / 2
    End Sub

    ''' <summary>
    ''' Get Pline
    ''' </summary>
    Public Sub GetPLine()
        ' Both arms read the same Gap, ArcHeight and Radius, so they come out mirrored about
        ' CenterY; AddList adds whatever the four Pline fields hold, so this must run first.
        AdjustTopArm()
        AdjustLowArm()
    End Sub

    ''' <summary>
    ''' Get Low Arm Pline
    ''' </summary>
    Private Sub AdjustLowArm()
        ' The low arm mirrors the top arm below CenterY: each offset that AdjustTopArm adds to
        ' CenterY is subtracted here.
        Dim _WholeCurve As New Curve
        Dim _HalfCurve As New Curve

        Dim TopCorner As New CornerPt

        ' End points have a corner radius of 0, so the outline ends at a sharp point there.
        TopCorner.Pt(0) = CenterX - Radius
        TopCorner.Pt(1) = CenterY - Gap - ArcHeight
        TopCorner.Radius = 0
        _HalfCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        ' Inner corners sit 0.1875 of the radius in from each end with a corner radius of 0.625 of
        ' the radius; for a radius of 100 they are 81.25 apart and rounded with 62.5.
        TopCorner.Pt(0) = CenterX - Radius + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap
        TopCorner.Radius = 0.625 * Radius
        _HalfCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap
        TopCorner.Radius = 0.625 * Radius
        _HalfCurve.Corner.Add(TopCorner)

        ' The low half outline spans only the left half, from CenterX - Radius to CenterX, while
        ' the top half spans the right half.
        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX
        TopCorner.Pt(1) = CenterY - Gap - ArcHeight
        TopCorner.Radius = 0
        _HalfCurve.Corner.Add(TopCorner)

        ' All four outlines use the same DivideNum and GetPLine argument, so they are produced
        ' with matching settings.
        _HalfCurve.DivideNum = 8
        LowHalfPline = _HalfCurve.GetPLine(0.1)

        ' With CenterY 0, a radius of 100, a gap of 10 and a height of 20, the whole low outline
        ' starts at y -30, dips to -50 on the left, rises to -10 on the right and ends at -30.
        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - Radius
        TopCorner.Pt(1) = CenterY - Gap - ArcHeight
        TopCorner.Radius = 0
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - Radius + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap - 2 * ArcHeight
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap - 2 * ArcHeight
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        ' The right-hand inner corners lie at the gap line while the left-hand ones lie two
        ' heights lower, giving the whole outline its wave shape rather than a symmetric arch.
        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY - Gap
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius
        TopCorner.Pt(1) = CenterY - Gap - ArcHeight
        TopCorner.Radius = 0
        _WholeCurve.Corner.Add(TopCorner)

        _WholeCurve.DivideNum = 8
        LowWholePline = _WholeCurve.GetPLine(0.1)
    End Sub

    ''' <summary>
    ''' Get Top Arc Pline
    ''' </summary>
    Private Sub AdjustTopArm()
        ' The top arm builds the whole outline first, then the half; the two curves share no
        ' corners, so the order does not change the result.
        Dim _WholeCurve As New Curve
        Dim _HalfCurve As New Curve

        Dim TopCorner As New CornerPt

        TopCorner.Pt(0) = CenterX - Radius
        TopCorner.Pt(1) = CenterY + Gap + ArcHeight
        TopCorner.Radius = 0
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - Radius + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        ' Here the right-hand corners rise two heights above the gap while the left-hand ones stay
        ' at the gap, the reverse of the low arm, so the two whole outlines are reflections of
        ' each other.
        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap + 2 * ArcHeight
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap + 2 * ArcHeight
        TopCorner.Radius = 0.625 * Radius
        _WholeCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius
        TopCorner.Pt(1) = CenterY + Gap + ArcHeight
        TopCorner.Radius = 0
        _WholeCurve.Corner.Add(TopCorner)

        _WholeCurve.DivideNum = 8
        TopWholePline = _WholeCurve.GetPLine(0.1)

        ' The top half outline runs from CenterX to CenterX + Radius, matching the right half of
        ' the whole top outline's first and last points at its ends.
        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX
        TopCorner.Pt(1) = CenterY + Gap + ArcHeight
        TopCorner.Radius = 0
        _HalfCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap
        TopCorner.Radius = 0.625 * Radius
        _HalfCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius - 0.1875 * Radius
        TopCorner.Pt(1) = CenterY + Gap
        TopCorner.Radius = 0.625 * Radius
        _HalfCurve.Corner.Add(TopCorner)

        TopCorner = New CornerPt
        TopCorner.Pt(0) = CenterX + Radius
        TopCorner.Pt(1) = CenterY + Gap + ArcHeight
        TopCorner.Radius = 0
        _HalfCurve.Corner.Add(TopCorner)
        _HalfCurve.DivideNum = 8
        TopHalfPline = _HalfCurve.GetPLine(0.1)
    End Sub

    ''' <summary>
    ''' Add List
    ''' </summary>
    ''' <param name="List">List</param>
    Public Sub AddList(ByVal List As Entity.List)
        ' The outlines are added in the order top whole, low whole, top half, low half; the list
        ' receives the same objects that the fields hold.
        List.PLines.Add(TopWholePline)
        List.PLines.Add(LowWholePline)
        List.PLines.Add(TopHalfPline)
        List.PLines.Add(LowHalfPline)
    End Sub

End Class
