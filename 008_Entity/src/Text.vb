Imports System.Math
Imports Maths

''' <summary>
''' Holds a text label's string, points, style, font files, size, alignment and angle. Several
''' getters supply a default when the stored value is empty or zero, and Copy, Move and Scale read
''' through them, so a copied label stores the default as a fixed value. Move and Scale return new
''' labels, and GetTextInCircle and the ByRef GetTextCenterInsertPt change a label in place.
''' AutoTextLine and the other GetTextCenterInsertPt only compute a line or point.
''' </summary>
Public Class Text
    Public InsertPt() As Double = New Double(2) {}
    Public SecondPt() As Double = New Double(2) {}

    Private _textStyle As String
    Public ReadOnly Property FontStyleName() As String
        Get
            FontStyleName = TextStyle
        End Get
    End Property
    Public Property TextStyle As String
        Get
            TextStyle = _textStyle
            ' Nothing equals "" in Visual Basic, so an unset style also reads as the default, and
            ' FontStyleName shares it.
            If TextStyle = "" Then TextStyle = "_Arial_"
        End Get
        Set(ByVal value As String)
            _textStyle = value
        End Set
    End Property
    Private _underLine As Boolean
    Public Property UnderLine() As Boolean
        Get
            UnderLine = _underLine
        End Get
        Set(ByVal value As Boolean)
            _underLine = value
        End Set
    End Property
    Private _fontFile As String
    Public Property FontFile As String
        Get
            FontFile = _fontFile

        End Get
        Set(ByVal Value As String)
            _fontFile = Value
        End Set
    End Property

    Private _bigFontFile As String
    Public Property BigFontFile As String
        Get
            BigFontFile = _bigFontFile
        End Get
        Set(ByVal Value As String)
            _bigFontFile = Value
        End Set
    End Property

    Private _minPt As Double()
    Public Property Minpt As Double()
        Get
            Minpt = _minPt
        End Get
        Set(ByVal value As Double())
            _minPt = value
        End Set
    End Property
    Private _maxPt As Double()
    Public Property MaxPt As Double()
        Get
            MaxPt = _maxPt
        End Get
        Set(ByVal value As Double())
            _maxPt = value
        End Set
    End Property
    Private _centerPt As Double() = New Double(2) {}
    Public Property CenterPt As Double()
        Get
            CenterPt = _centerPt
        End Get
        Set(ByVal Value As Double())
            _centerPt = Value
        End Set
    End Property
    Private _textString As String
    Public Property TextString As String
        Get
            TextString = _textString
        End Get
        Set(ByVal Value As String)
            _textString = Value
        End Set
    End Property

    Private _angle As Double
    Public Property Angle As Double
        Get
            Angle = _angle
        End Get
        Set(ByVal Value As Double)
            _angle = Value
        End Set
    End Property
    Private _height As Double
    Public Overridable Property Height As Double
        Get
            Height = _height
            ' A stored 0 reads as 2.
            If Height = 0.0# Then Height = 2.0#
        End Get
        Set(ByVal Value As Double)
            _height = Value
        End Set
    End Property

    Private _alignment As acAlignment
    Public Overridable Property Alignment As acAlignment
        Get
            Alignment = _alignment
        End Get
        Set(ByVal Value As acAlignment)
            _alignment = Value
        End Set
    End Property
    Private _width As Double
    Public Overridable Property Width As Double
        Get
            Width = _width
            ' A zero width factor reads as 0.75.
            If Width = 0.0# Then Width = 3.0# / 4.0#
        End Get
        Set(ByVal Value As Double)
            _width = Value
        End Set
    End Property
    Private _length As Double
    Public Property Length As Double
        Get
            Length = _length
            ' Estimated on each read from the current text and height: "ABCD" at height 2.5 gives
            ' 0.6 * 4 * 2.5 = 6.
            If Length = 0.0# Then Length = 0.6 * Len(TextString) * Height
        End Get
        Set(ByVal Value As Double)
            _length = Value
        End Set
    End Property

    Public Enum acAlignment
        Left
        Center
        Right
        Aligned
        Middle
        Fit
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
        ' The AutoCAD names (AcAlignment) that callers also use for the same values.
        acAlignmentLeft = Left
        acAlignmentCenter = Center
        acAlignmentRight = Right
        acAlignmentMiddle = Middle
        acAlignmentFit = Fit
        acAlignmentMiddleLeft = MiddleLeft
        acAlignmentMiddleCenter = MiddleCenter
    End Enum

    ''' <summary>
    ''' Point arrays are cloned but Minpt and MaxPt are assigned, so both labels share those arrays;
    ''' UnderLine is not carried over.
    ''' </summary>
    Public Function Copy() As Text
        Copy = New Text
        Copy.TextString = TextString
        Copy.TextStyle = TextStyle
        Copy.FontFile = FontFile
        Copy.BigFontFile = BigFontFile
        Copy.Height = Height
        Copy.InsertPt = InsertPt.Clone
        Copy.Width = Width
        ' Fixes an estimated length, so later height changes on the copy leave its Length alone.
        Copy.Length = Length
        Copy.Alignment = Alignment
        Copy.Angle = Angle

        Copy.Minpt = Minpt
        Copy.MaxPt = MaxPt

        Copy.CenterPt = CenterPt.Clone
        Copy.SecondPt = SecondPt.Clone
    End Function

    ''' <summary>
    ''' 0.65 of the height per character, padded for one or two characters: at height 2, "A" gives
    ''' 1.7, "AB" 2.8 and "ABC" 3.9.
    ''' </summary>
    Public Function GetDrawingWidth(ByVal Height As Double) As Double
        Dim StrLen As Integer = Len(TextString)
        If StrLen = 1 Then
            GetDrawingWidth = 0.65 * StrLen * Height + 0.2 * Height
        ElseIf StrLen = 2 Then
            GetDrawingWidth = 0.65 * StrLen * Height + 0.1 * Height
        Else
            GetDrawingWidth = 0.65 * StrLen * Height
        End If
    End Function

    ''' <summary>
    ''' Moves X and Y only, by Pt1 minus Pt0; Z stays 0, and CenterPt, Minpt and MaxPt are not
    ''' carried.
    ''' </summary>
    Public Function Move(ByVal Pt0() As Double, ByVal Pt1() As Double) As Text
        Move = New Text
        Move.TextString = TextString
        Move.TextStyle = TextStyle
        Move.FontFile = FontFile
        Move.BigFontFile = BigFontFile
        Move.Height = Height
        Move.Width = Width
        Move.Length = Length
        Move.Alignment = Alignment
        Move.Angle = Angle
        Move.InsertPt(0) = InsertPt(0) + Pt1(0) - Pt0(0)
        Move.InsertPt(1) = InsertPt(1) + Pt1(1) - Pt0(1)
        Move.SecondPt(0) = SecondPt(0) + Pt1(0) - Pt0(0)
        Move.SecondPt(1) = SecondPt(1) + Pt1(1) - Pt0(1)
    End Function

    ''' <summary>
    ''' Scales about BasePt, and Width is a factor that stays unchanged. Example: BasePt (0, 0),
    ''' InsertPt (10, 5) and ScaleK 2 give (20, 10).
    ''' </summary>
    Public Function Scale(ByVal BasePt() As Double, ByVal ScaleK As Double) As Text
        Scale = New Text
        Scale.TextString = TextString
        Scale.TextStyle = TextStyle
        Scale.FontFile = FontFile
        Scale.BigFontFile = BigFontFile
        Scale.Height = Height * ScaleK
        Scale.Width = Width
        Scale.Length = Length * ScaleK
        Scale.Alignment = Alignment
        Scale.Angle = Angle
        Scale.InsertPt(0) = BasePt(0) + (InsertPt(0) - BasePt(0)) * ScaleK
        Scale.InsertPt(1) = BasePt(1) + (InsertPt(1) - BasePt(1)) * ScaleK
        Scale.SecondPt(0) = BasePt(0) + (SecondPt(0) - BasePt(0)) * ScaleK
        Scale.SecondPt(1) = BasePt(1) + (SecondPt(1) - BasePt(1)) * ScaleK
    End Function

    Public Sub GetTextInCircle(ByVal Circle As Circle)
        ' Width factor shrinks with length and is clamped: one character gives 1.2, cut to 0.8;
        ' two give 0.6; ten give 0.12, raised to 0.2. An empty string divides to infinity and also
        ' ends at 0.8.
        Dim W As Double = 1.2 / Len(TextString)
        If W > 0.9 Then W = 0.8
        If W < 0.2 Then W = 0.2
        Width = W
        InsertPt = Circle.Center
        Alignment = acAlignment.Middle
    End Sub

    Public Shared Function AutoTextLine(ByVal TextLine As Line) As Line
        Dim Angle As Double = TextLine.Angle
        AutoTextLine = New Line
        ' Angles from just above 90 to just above 270 degrees get a new line with swapped
        ' endpoints, with only Pt1 and Pt2 set; any other line is returned as the same instance.
        If Angle > PI / 2 + 0.001 And Angle < 3 * PI / 2 + 0.001 Then
            AutoTextLine.Pt1 = TextLine.Pt2.Clone
            AutoTextLine.Pt2 = TextLine.Pt1.Clone
        Else
            AutoTextLine = TextLine
        End If
    End Function

    Public Shared Sub GetTextCenterInsertPt(ByRef TextObj As Text, ByVal Line As Line, ByVal AddFai As Boolean)
        ' Works on a copy so the caller's line is left unchanged.
        Dim Line2 As Line = Line.Copy
        Dim Angle As Double = Line2.Angle
        Dim Pt0() As Double = Line2.Pt1.Clone
        Dim Pt1() As Double = Line2.Pt2.Clone
        Dim Pi1 As Double = -PI / 2 - 0.0001
        Dim Pi2 As Double = PI / 2 + 0.0001
        Dim Pi3 As Double = 3 * PI / 2 + 0.0001
        Dim Pi4 As Double = 4 * PI / 2 - 0.0001
        TextObj.Angle = Angle + PI
        ' In the right-pointing half, with a small tolerance and slightly negative angles allowed,
        ' the endpoints are swapped and the line's own angle replaces the angle plus PI set above.
        If Angle > Pi1 And Angle < Pi2 Or Angle > Pi3 And Angle < Pi4 Then
            Line2.Pt1 = Pt1.Clone
            Line2.Pt2 = Pt0.Clone
            TextObj.Angle = Angle
        End If
        Dim MidPt() As Double
        MidPt = Line2.MidPoint
        Dim Len1 As Double
        ' At height 2.5 the offset is 2.7 with right alignment when AddFai, otherwise 1.875 with
        ' middle alignment.
        If AddFai Then
            TextObj.Alignment = Text.acAlignment.Right
            Len1 = TextObj.Height + 0.2
        Else
            TextObj.Alignment = Text.acAlignment.Middle
            Len1 = TextObj.Height * 0.75
        End If
        TextObj.InsertPt = Geometry.RightPoint(Line2.Pt1, MidPt, Len1)
    End Sub

    Public Shared Function GetTextCenterInsertPt(ByVal TextHeight As Double, ByVal Line As Line, Optional ByVal AtLeft As Boolean = True) As Double()

        Dim MidPt() As Double = Line.MidPoint
        Dim Angle As Double = Line.Angle
        If Angle > PI / 2 + 0.001 And Angle < 3 * PI / 2 + 0.001 Then Angle += PI
        ' A quarter of the height to the left, or three quarters to the right, of the midpoint: at
        ' height 4 that is 1 or 3.
        If AtLeft Then
            GetTextCenterInsertPt = Geometry.LeftPoint(Line.Pt1, MidPt, TextHeight / 4)
        Else
            GetTextCenterInsertPt = Geometry.RightPoint(Line.Pt1, MidPt, TextHeight / 2 + TextHeight / 4)
        End If
    End Function

End Class
