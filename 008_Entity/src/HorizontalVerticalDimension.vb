Imports SystemData

''' <summary>
''' Models a horizontal or vertical dimension whose geometry is recomputed on every read from a few
''' stored values: the base line, the offset TextDistance, the extension-line lengths, the text move
''' direction and the shared Datas settings. DimLine is the base line shifted by TextDistance. The
''' length, text string, extension lines, arrowheads and text position are all derived from DimLine
''' plus sizes read from DimSettings.SetDWG, so changing BaseLine or TextDistance moves everything at
''' once. GetDimH and GetDimV build the base line from drawing coordinates, map it through the scale
''' and base point, and set the offset. Copy transfers the stored values into a DimAligned.
''' </summary>
Public Class DimHV

#Region "Parent which reference"

    ''' <summary>
    ''' Settings object passed to the constructor. Every size used for lines, arrows and text
    ''' (DimOffset, DimExtend, ArrowSize, DimTextH, TextWidth, DimTextGap) is read from its SetDWG
    ''' at call time, so later changes to those settings show up in dimensions that were already
    ''' built.
    ''' </summary>
    Friend DimSettings As Datas
    ''' <summary>
    ''' Copied from ScaleK at construction. TextString divides the drawn dimension-line length by it
    ''' to get the value shown; for example, a drawn length of 50 with a factor of 0.5 yields 100.
    ''' </summary>
    Friend ScaleFactor As Double
    Friend Unit As DrawingUnit


#End Region

    ''' <summary>
    ''' Text height already multiplied by the settings' TextScale in the constructor. It is used for
    ''' the fit test in GetTextMovement and for the sideways offsets in GetTextPosition, while the
    ''' TextLen estimate there reads the unscaled DimTextH instead.
    ''' </summary>
    Private m_DimTextH As Double 'Housing input for dim style text height module, used for calculate the position of text.

    Public TextCenter() As Double 'To Save the position of module: Returned by GetTextPosition(), SetPut by the SetTextPosition() (optional)

#Region "Constructor"
    ''' <summary>
    ''' Takes its scale, scaled text height and dimension style from the settings object and starts
    ''' with an empty base line. The instance has no usable geometry until BaseLine is assigned,
    ''' which GetDimH and GetDimV do for non-exchanged dimensions.
    ''' </summary>
    Sub New(ByVal MySys As Datas)
        Me.DimSettings = MySys
        Me.ScaleFactor = MySys.ScaleK
        Me.Unit = Unit
        'TextHeight will be automatic get dimstyle, but may get change by coder:
        Me.m_DimTextH = MySys.SetDWG.DimTextH * MySys.TextScale

        'TextGap will be automatic calculated, but may get change by coder:
        Me.TextGap = 0.1
        Me.DimLine1Suppress = False
        Me.DimLine2Suppress = False

        'Self Associate:
        'You can change the text string here, or by directly change each property
        Me.DimStyle = MySys.DimStyle

        ' An empty replacement makes TextString fall back to the measured value formatted by the
        ' settings.
        Me.TextReplace = ""


        'Coordinates:
        Me.BaseLine = New Line
        Me.TextCenter = New Double(2) {}
    End Sub
#End Region


    'Properties for common associate operation:
    'DimStyle, from system setting taking:
    Private m_DimStyleName As String
    Public Property DimStyle() As String
        Get
            Return Me.m_DimStyleName
        End Get
        Set(ByVal value As String)
            m_DimStyleName = value
        End Set
    End Property

    Private m_LeftLine_Length As Double
    Public Property LeftLineLength As Double
        Get
            Return Me.m_LeftLine_Length
        End Get
        Set(ByVal value As Double)
            Me.m_LeftLine_Length = value
        End Set
    End Property
    Private m_RightLine_Length As Double
    Public Property RightLineLength As Double
        Get
            Return Me.m_RightLine_Length
        End Get
        Set(ByVal value As Double)
            Me.m_RightLine_Length = value
        End Set
    End Property
    Private m_BaseLine_Changed As Boolean
    Public Property BaseLineChanged As Boolean
        Get
            Return Me.m_BaseLine_Changed
        End Get
        Set(ByVal value As Boolean)
            m_BaseLine_Changed = value
        End Set
    End Property
    Private m_BaseLine As Line
    Public Property BaseLine As Line
        Get
            Return Me.m_BaseLine
        End Get
        Set(ByVal value As Line)
            m_BaseLine = value
        End Set
    End Property
    Public Overridable ReadOnly Property DimDistance As Double
        Get
            Return Me.DimLine.Length
        End Get
    End Property
    ''' <summary>
    ''' Rebuilt on every access by offsetting BaseLine by TextDistance. Callers that read it
    ''' repeatedly, such as the arrow methods, recompute the offset each time and always see the
    ''' current BaseLine and distance.
    ''' </summary>
    Public ReadOnly Property DimLine() As Line
        Get
            Return OffSet.Offset(Me.BaseLine, Me.TextDistance)
        End Get
    End Property
    Public ReadOnly Property LeftLine() As Line
        Get
            Return GetLeftLine()
        End Get
    End Property

    Public ReadOnly Property RightLine As Line
        Get
            Return GetRightLine()
        End Get
    End Property
    Private m_DIM_ENABLE As Boolean
    Public Property Enabled As Boolean
        Get
            Return Me.m_DIM_ENABLE
        End Get
        Set(ByVal value As Boolean)
            Me.m_DIM_ENABLE = value
        End Set
    End Property 'boolean, is it activated or disabled
    Private m_TextDist As Double
    Public Property TextDistance As Double
        Get
            Return Me.m_TextDist
        End Get
        Set(ByVal value As Double)
            Me.m_TextDist = value
        End Set
    End Property 'DimLine offset distance
    'Self Associate:
    Private m_TextReplace As String
    Public Property TextReplace As String
        Get
            Return Me.m_TextReplace
        End Get
        Set(ByVal value As String)
            Me.m_TextReplace = value
        End Set
    End Property
    Public Overridable ReadOnly Property TextString As String
        Get

            ' In VB a Nothing string compares equal to an empty string, so the unset case takes
            ' the measured-value branch either way. Any non-empty replacement is returned
            ' verbatim, even if it no longer matches the measured length.
            If Me.TextReplace = Nothing Or Me.TextReplace = "" Then 'public dim text
                'Take from System
                Return Me.DimSettings.DimTextReplace(Me.DimLine.Length / Me.ScaleFactor)
            Else
                Return Me.TextReplace
            End If

        End Get
    End Property
    Private m_TypeH As Boolean
    Public ReadOnly Property TextMovement As Boolean
        Get
            Return False
        End Get
    End Property
    Public Function GetTextMovement() As Boolean
        Dim NewDimDistance As Double
        NewDimDistance = Me.DimLine.Length
        Dim NeedSpace As Double
        NeedSpace = Len(Me.TextString) * Me.m_DimTextH * Me.DimSettings.SetDWG.TextWidth * 0.7
        GetTextMovement = False
        If NeedSpace > NewDimDistance Then GetTextMovement = True
    End Function


    Private m_TextMoveDir As TextMoveDirection
    Public Property TextMoveDir As TextMoveDirection
        Get
            Return Me.m_TextMoveDir
        End Get
        Set(ByVal value As TextMoveDirection)
            Me.m_TextMoveDir = value
        End Set
    End Property


    'If Surpress, the dimension line will not be draw
    'While LeftLine, RightLine, and TextGap will still work

    Private m_DimLine1Surpress As Boolean
    Public Property DimLine1Suppress() As Boolean
        Get
            Return Me.m_DimLine1Surpress
        End Get
        Set(ByVal value As Boolean)
            Me.m_DimLine1Surpress = value
        End Set
    End Property
    Private m_DimLine2Surpress As Boolean
    Public Property DimLine2Suppress() As Boolean
        Get
            Return Me.m_DimLine2Surpress
        End Get
        Set(ByVal value As Boolean)
            Me.m_DimLine2Surpress = value
        End Set
    End Property
    'offset distance of the next base line from main line
    Private m_ExtentionOffset As Double
    ''' <summary>
    ''' A stored zero reads back as 0.5, because a Double compares equal to Nothing exactly when it
    ''' is zero; an explicit offset of zero therefore cannot be kept.
    ''' </summary>
    Public Property ExtensionOffset() As Double
        Get
            Dim NewVar As Double
            NewVar = Me.m_ExtentionOffset
            If NewVar = Nothing Then NewVar = 0.5
            Return NewVar
        End Get
        Set(ByVal value As Double)
            Me.m_ExtentionOffset = value
        End Set
    End Property
    'offset distance of the text from main line
    Private m_TextGap As Double
    ''' <summary>
    ''' As with ExtensionOffset, a stored zero reads back as the default 0.1, so setting TextGap to
    ''' 0 has no effect.
    ''' </summary>
    Public Property TextGap() As Double
        Get
            Dim NewVar As Double
            NewVar = Me.m_TextGap
            If NewVar = Nothing Then NewVar = 0.1
            Return NewVar
        End Get
        Set(ByVal value As Double)
            Me.m_TextGap = value
        End Set
    End Property
    ''' <summary>
    ''' Midpoint of the dimension line, with no gap or move direction applied; GetTextPosition is
    ''' the variant that offsets it.
    ''' </summary>
    Public Overridable ReadOnly Property TextPt() As Double()
        Get
            Return Me.DimLine.MidPoint
        End Get
    End Property
    Public Overridable ReadOnly Property TextAngle As Double
        Get
            Return Me.DimLine.Angle
        End Get
    End Property


    Public ReadOnly Property TextPosition As Double()
        Get
            Return GetTextPosition()
        End Get

    End Property 'Text_Position(double[])

    Public ReadOnly Property LeftArrow() As Point()
        Get
            Return GetLeftArrow()
        End Get
    End Property
    Public ReadOnly Property RightArrow As Point()
        Get
            Return GetRightArrow()
        End Get
    End Property


    Public Property Exchang() As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Builds the extension line at the BaseLine.Pt1 end. The sign of LeftLineLength, with a dead
    ''' band of 0.00001, picks where it starts. A negative value puts Pt1 at |L| from the base point
    ''' toward the dimension line. A positive value measures L minus DimOffset from the dimension
    ''' line toward the base point, so L = 10 with DimOffset 1 gives 9. Zero leaves a DimOffset gap
    ''' at the base point. Pt2 always uses a negated DimExtend measured from the dimension-line end.
    ''' </summary>
    Public Overridable Function GetLeftLine() As Object
        Dim DimOffset As Double
        Dim NewLine As New Line
        DimOffset = Me.DimSettings.SetDWG.DimOffset
        If Me.LeftLineLength < -0.00001 Then
            NewLine.Pt1 = Maths.Geometry.PointAtLine(Math.Abs(Me.LeftLineLength), Me.BaseLine.Pt1, Me.DimLine.Pt1)
        ElseIf Me.LeftLineLength > 0.00001 Then
            NewLine.Pt1 = Maths.Geometry.PointAtLine(Me.LeftLineLength - DimOffset, Me.DimLine.Pt1, Me.BaseLine.Pt1)
        Else
            NewLine.Pt1 = Maths.Geometry.PointAtLine(DimOffset, Me.BaseLine.Pt1, Me.DimLine.Pt1)
        End If
        NewLine.Pt2 = Maths.Geometry.PointAtLine(-Me.DimSettings.SetDWG.DimExtend, Me.DimLine.Pt1, Me.BaseLine.Pt1)
        Return NewLine
    End Function

    ''' <summary>
    ''' Mirror of GetLeftLine for the Pt2 ends, driven by RightLineLength. In the positive case the
    ''' distance is wrapped in Math.Abs, so a length of 0.5 with a DimOffset of 1 gives 0.5 rather
    ''' than -0.5.
    ''' </summary>
    Public Overridable Function GetRightLine() As Object
        Dim DimOffset As Double
        Dim NewLine As New Line
        DimOffset = Me.DimSettings.SetDWG.DimOffset
        If Me.RightLineLength < -0.00001 Then
            NewLine.Pt1 = Maths.Geometry.PointAtLine(Math.Abs(Me.RightLineLength), Me.BaseLine.Pt2, Me.DimLine.Pt2)
        ElseIf Me.RightLineLength > 0.00001 Then
            NewLine.Pt1 = Maths.Geometry.PointAtLine(Math.Abs(Me.RightLineLength - DimOffset), Me.DimLine.Pt2, Me.BaseLine.Pt2)
        Else
            NewLine.Pt1 = Maths.Geometry.PointAtLine(DimOffset, Me.BaseLine.Pt2, Me.DimLine.Pt2)
        End If
        NewLine.Pt2 = Maths.Geometry.PointAtLine(-Me.DimSettings.SetDWG.DimExtend, Me.DimLine.Pt2, Me.BaseLine.Pt2)
        Return NewLine
    End Function

    ''' <summary>
    ''' Places the text anchor according to TextMoveDir and returns Nothing for any direction not
    ''' listed. Gap, the usual clearance from the dimension line, is half the scaled text height
    ''' plus twice DimTextGap. TextLen approximates the text width as characters times unscaled
    ''' height times width factor times 0.8.
    ''' </summary>
    Public Overridable Function GetTextPosition() As Double()
        Dim Pos() As Double = Nothing
        Dim DLine As Line = Me.DimLine
        Dim MidPt() As Double = DLine.MidPoint
        Dim TextLen As Double = Len(Me.TextString) * Me.DimSettings.SetDWG.DimTextH * Me.DimSettings.SetDWG.TextWidth * 0.8
        Dim Ang As Double = Me.BaseLine.Angle
        Dim Gap As Double = Me.m_DimTextH / 2 + Me.DimSettings.SetDWG.DimTextGap * 2
        ' The ends are cloned so the points handed to PointAtLine in the left-down and right-down
        ' branches are separate arrays from DLine's own.
        Dim StartPt() As Double = CType(DLine.Pt1.Clone(), Double())
        Dim EndPt() As Double = CType(DLine.Pt2.Clone(), Double())

        If Me.TextMoveDir = TextMoveDirection.NoMove Then
            ' 2 * Atan(1) and 6 * Atan(1) are π/2 and 3π/2, so this test is true when the
            ' base-line angle, in radians, lies from just above 90° to just above 270°. Every
            ' branch uses this test to swap LeftPoint and RightPoint, putting the text on the
            ' other side of the line for such directions.
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, MidPt, Gap)
            Else
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, MidPt, Gap)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveLeft Then
            ' Passes minus 0.6 of TextLen, measured from Pt1 toward Pt2, then offsets the result
            ' sideways by Gap, with the side choice reversed compared with NoMove.
            Pos = Maths.Geometry.PointAtLine(-0.6 * TextLen, DLine.Pt1, DLine.Pt2)
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, Pos, Gap)
            Else
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, Pos, Gap)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveRight Then
            ' Same as MoveLeft but measured from Pt2 toward Pt1, with an extra 0.2 added to the
            ' distance.
            Pos = Maths.Geometry.PointAtLine(-0.6 * TextLen - 0.2, DLine.Pt2, DLine.Pt1)
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.RightPoint(DLine.Pt2, Pos, Gap)
            Else
                Pos = Maths.Geometry.LeftPoint(DLine.Pt2, Pos, Gap)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveUp Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                ' Lifts the text further than NoMove does, by a quarter text height plus half of
                ' DimExtend; MoveUpUp below simply doubles Gap.
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, MidPt, Gap + Me.m_DimTextH / 4 + Me.DimSettings.SetDWG.DimExtend / 2)
            Else
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, MidPt, Gap + Me.m_DimTextH / 4 + Me.DimSettings.SetDWG.DimExtend / 2)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveUpUp Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, MidPt, 2 * Gap)
            Else
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, MidPt, 2 * Gap)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveDown Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                ' The down moves use the side opposite to NoMove and ignore DimTextGap. They
                ' offset by half a text height plus DimExtend, or by one and a half heights plus
                ' DimExtend for MoveDownDown.
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, MidPt, Me.m_DimTextH / 2 + Me.DimSettings.SetDWG.DimExtend)
            Else
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, MidPt, Me.m_DimTextH / 2 + Me.DimSettings.SetDWG.DimExtend)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveDownDown Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, MidPt, 1.5 * Me.m_DimTextH + Me.DimSettings.SetDWG.DimExtend)
            Else
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, MidPt, 1.5 * Me.m_DimTextH + Me.DimSettings.SetDWG.DimExtend)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveLeftDown Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                ' Shifts the anchor by minus half the text length less a tenth of a text height
                ' along the line from its start, then sets it beside the line by half a text
                ' height plus a fixed 0.25.
                Pos = Maths.Geometry.PointAtLine(-TextLen / 2 - Me.m_DimTextH / 10, StartPt, EndPt)
                Pos = Maths.Geometry.RightPoint(DLine.Pt1, Pos, Me.m_DimTextH / 2 + 0.25)
            Else
                Pos = Maths.Geometry.PointAtLine(-TextLen / 2 - Me.m_DimTextH / 10, StartPt, EndPt)
                Pos = Maths.Geometry.LeftPoint(DLine.Pt1, Pos, Me.m_DimTextH / 2 + 0.25)
            End If
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveRightDown Then
            If Ang > 2 * Math.Atan(1) + 0.001 And Ang < 6 * Math.Atan(1) + 0.001 Then
                Pos = Maths.Geometry.PointAtLine(-TextLen / 2 - Me.m_DimTextH / 10, EndPt, StartPt)
                Pos = Maths.Geometry.LeftPoint(DLine.Pt2, Pos, Me.m_DimTextH / 2 + 0.25)
            Else
                Pos = Maths.Geometry.PointAtLine(-TextLen / 2 - Me.m_DimTextH / 10, EndPt, StartPt)
                Pos = Maths.Geometry.RightPoint(DLine.Pt2, Pos, Me.m_DimTextH / 2 + 0.25)
            End If
        End If
        Return Pos
    End Function

    ''' <summary>
    ''' Returns three points: the tip at DimLine.Pt1 and two barb points on either side of a back
    ''' point ArrowSize along the line. When the line is shorter than two arrow sizes the distance
    ''' is negated, flipping the back point to the other side of the tip. With ArrowSize 3, a line
    ''' of 5 is flipped and one of 6 is not.
    ''' </summary>
    Public Overridable Function GetLeftArrow() As Point()
        Dim Arrow(2) As Point
        Arrow(0) = New Point
        Arrow(1) = New Point
        Arrow(2) = New Point
        Arrow(0).Pt(0) = Me.DimLine.Pt1(0)
        Arrow(0).Pt(1) = Me.DimLine.Pt1(1)
        Arrow(0).Pt(2) = Me.DimLine.Pt1(2)
        Dim ArrowWidth As Double
        Dim BackPt() As Double
        If Me.DimLine.Length < 2 * Me.DimSettings.SetDWG.ArrowSize Then
            BackPt = Maths.Geometry.PointAtLine(-Me.DimSettings.SetDWG.ArrowSize, Me.DimLine.Pt1, Me.DimLine.Pt2)
        Else
            BackPt = Maths.Geometry.PointAtLine(Me.DimSettings.SetDWG.ArrowSize, Me.DimLine.Pt1, Me.DimLine.Pt2)
        End If
        ' The barb half-width is a sixth of the arrow size, or a quarter when the configured arrow
        ' block equals this particular name.
        ArrowWidth = Me.DimSettings.SetDWG.ArrowSize / 6
        If Me.DimSettings.SetDWG.ArrowBlock = "ARROW_BLOCK_NAME_1" Then
            ArrowWidth = Me.DimSettings.SetDWG.ArrowSize / 4
        End If
        Arrow(1).Pt = Maths.Geometry.LeftPoint(Arrow(0).Pt, BackPt, ArrowWidth)
        Arrow(2).Pt = Maths.Geometry.RightPoint(Arrow(0).Pt, BackPt, ArrowWidth)
        Return Arrow
    End Function

    ''' <summary>
    ''' Same construction as GetLeftArrow, at DimLine.Pt2 and measured toward Pt1. Its wider-barb
    ''' test compares against a different block name.
    ''' </summary>
    Public Overridable Function GetRightArrow() As Point()
        Dim ArrowWidth As Double
        Dim BackPt() As Double
        Dim Arrow(2) As Point
        Arrow(0) = New Point
        Arrow(1) = New Point
        Arrow(2) = New Point
        Arrow(0).Pt(0) = Me.DimLine.Pt2(0)
        Arrow(0).Pt(1) = Me.DimLine.Pt2(1)
        Arrow(0).Pt(2) = Me.DimLine.Pt2(2)
        If Me.DimLine.Length < 2 * Me.DimSettings.SetDWG.ArrowSize Then
            BackPt = Maths.Geometry.PointAtLine(-Me.DimSettings.SetDWG.ArrowSize, Me.DimLine.Pt2, Me.DimLine.Pt1)
        Else
            BackPt = Maths.Geometry.PointAtLine(Me.DimSettings.SetDWG.ArrowSize, Me.DimLine.Pt2, Me.DimLine.Pt1)
        End If
        ArrowWidth = Me.DimSettings.SetDWG.ArrowSize / 6
        If Me.DimSettings.SetDWG.ArrowBlock = "ARROW_BLOCK_NAME_2" Then
            ArrowWidth = Me.DimSettings.SetDWG.ArrowSize / 4
        End If
        Arrow(1).Pt = Maths.Geometry.LeftPoint(Arrow(0).Pt, BackPt, ArrowWidth)
        Arrow(2).Pt = Maths.Geometry.RightPoint(Arrow(0).Pt, BackPt, ArrowWidth)
        Return Arrow
    End Function

    'Instance:
    Public Shared Function GetDimH(ByVal MySys As Datas, ByVal X1 As Double, ByVal X2 As Double, ByVal Y0 As Double, ByVal H As Double, Optional ByVal Exchanged As Boolean = False) As DimHV
        Dim NewDimHV As New DimHV(MySys)
        NewDimHV.Exchang = Exchanged
        Dim BLine As New Line
        'Check the whether the line is horizontal
        If Math.Abs(X1 - X2) < 0.001 Then
            Return Nothing
        Else
            BLine.Pt1(0) = X1
            BLine.Pt1(1) = Y0
        End If

        BLine.Pt2(0) = X2
        BLine.Pt2(1) = Y0
        ' Only a non-exchanged dimension gets its base line mapped through ScaleK and BasePt. With
        ' Exchanged True the base line stays the empty line made by the constructor. H is stored
        ' unscaled as the offset.
        If Exchanged = False Then NewDimHV.BaseLine = Line.ChangeCoordinates(BLine, MySys.ScaleK, MySys.BasePt)
        NewDimHV.TextDistance = H

        Return NewDimHV
    End Function
    ''' <summary>
    ''' Vertical counterpart of GetDimH. The base line runs from (X0, Y1) to (X0, Y2), Nothing is
    ''' returned when Y1 and Y2 are within 0.001 of each other, and the same Exchanged rule applies.
    ''' </summary>
    Public Shared Function GetDimV(MySys As Datas, ByVal Y1 As Double, ByVal Y2 As Double, ByVal X0 As Double, ByVal H As Double, Optional Exchanged As Boolean = False) As DimHV
        Dim NewDimHV As New DimHV(MySys)
        NewDimHV.Exchang = Exchanged
        Dim BLine As New Line
        'Vertical Line Pt1 must as BasePt:
        'Check the whether the line is vertical
        If Math.Abs(Y1 - Y2) < 0.001 Then
            Return Nothing
        Else
            BLine.Pt1(0) = X0
            BLine.Pt1(1) = Y1
        End If

        BLine.Pt2(0) = X0
        BLine.Pt2(1) = Y2
        If Exchanged = False Then NewDimHV.BaseLine = Line.ChangeCoordinates(BLine, MySys.ScaleK, MySys.BasePt)
        NewDimHV.TextDistance = H

        Return NewDimHV
    End Function
    ''' <summary>
    ''' Builds a DimAligned from the same settings object and copies the listed stored values, with
    ''' the base line passed through its own Copy. LeftLineLength, RightLineLength, TextGap and
    ''' DimStyle are not among the values copied.
    ''' </summary>
    Public Function Copy() As DimAligned
        Dim NewDim As New DimAligned(Me.DimSettings)
        With NewDim
            .BaseLine = BaseLine.Copy
            .DimLine1Suppress = DimLine1Suppress
            .DimLine2Suppress = DimLine2Suppress
            .Enabled = Enabled
            .Exchang = Exchang
            .ExtensionOffset = ExtensionOffset
            .TextDistance = TextDistance
            .TextMoveDir = TextMoveDir
            .TextReplace = TextReplace
        End With
        Return NewDim
    End Function

End Class

''' <summary>
''' Where a dimension text goes (DimHV.GetTextPosition, DimCurve.GetTextPosition): NoMove at the
''' middle of the dimension line, MoveLeft/MoveRight past its start/end, MoveUp/MoveDown beside it,
''' MoveLeftDown/MoveRightDown past an end on the far side, MoveUpUp/MoveDownDown one step further
''' out. Left, Right, Up and Down are the names other parts give the same moves; NewPoint means the
''' position is set by the caller (matches no branch).
''' </summary>
Public Enum TextMoveDirection
    NoMove
    MoveLeft
    MoveRight
    MoveUp
    MoveDown
    MoveLeftDown
    MoveRightDown
    MoveUpUp
    MoveDownDown
    NewPoint
    Left = MoveLeft
    Right = MoveRight
    Up = MoveUp
    Down = MoveDown
End Enum
