Public Class TextAtLine
    Dim Line As Entity.Line
    Dim BasePt() As Double
    Dim TextHeight As Double
    Dim TextString As String
    Dim TwoTextString As String
    ''' <summary>
    ''' TextString2 is an optional smaller second text, and an empty string means none. Line is
    ''' replaced by its trimmed copy in AddList.
    ''' </summary>
    Public Sub New(ByVal Line As Entity.Line, ByVal BasePt() As Double, ByVal TextHeight As Double, ByVal TextString As String, ByVal TextString2 As String)
        Me.Line = Line
        Me.BasePt = BasePt
        Me.TextHeight = TextHeight
        Me.TextString = TextString
        Me.TwoTextString = TextString2
    End Sub

    ''' <summary>
    ''' Trims the line to the text width, then builds the main text on it. The second text goes on
    ''' the opposite side of the line from the main text.
    ''' </summary>
    Public Sub AddList(ByVal List As Entity.List)
        Line = GetLine(Line)
        Dim Text As Entity.Text = GetText(Line)
        If AddLine Then List.Lines.Add(Line)
        List.Texts.Add(Text)
        If TwoTextString <> "" Then
            Dim Pt() As Double = Line.MidPoint()
            If Entity.PointDir.AtLeft(Text.InsertPt, Line) Then
                ' The second text sits one TextHeight off the line's midpoint, on the side away
                ' from the main text's insert point. It is 0.8 times the height and left-aligned.
                Pt = Maths.Geometry.RightPoint(Line.Pt1, Pt, TextHeight)
            Else
                Pt = Maths.Geometry.LeftPoint(Line.Pt1, Pt, TextHeight)
            End If
            Text = New Entity.Text
            Text.TextString = TwoTextString
            Text.Height = TextHeight * 0.8
            Text.InsertPt = Pt.Clone
            Text.Alignment = Entity.Text.acAlignment.Left
            List.Texts.Add(Text)
        End If
    End Sub
    Public Property AddLine As Boolean
    Public Property HanZi As Boolean
    ''' <summary>
    ''' Estimates text width from the character count. HanZi uses 0.7·h per character plus one h;
    ''' otherwise it is 0.6·h per character plus 0.5·h. Example: "ABC" at height 3, not HanZi, gives
    ''' 0.6·3·3+1.5 = 6.9.
    ''' </summary>
    Public Shared Function GetTextLength(ByVal HanZi As Boolean, ByVal TextString As String, ByVal TextHeight As Double) As Double
        If HanZi Then
            Return 0.7 * Len(TextString) * TextHeight + TextHeight
        Else
            Return 0.6 * Len(TextString) * TextHeight + TextHeight * 0.5
        End If
    End Function
    ''' <summary>
    ''' Keeps the end nearer BasePt fixed and moves the other end so the line's length equals the
    ''' wider of the two texts. The result then goes through OrderLineDirecton.
    ''' </summary>
    Public Function GetLine(ByVal Line As Entity.Line) As Entity.Line
        Dim DisPt1 As Double
        Dim DisPt2 As Double
        Dim TextMaxLength As Double
        Dim TextLength As Double = GetTextLength(HanZi, TextString, TextHeight)
        ' Len returns 0 for Nothing or an empty string, so an absent second text still counts as
        ' 0.4·TextHeight wide.
        Dim TwoTextLength As Double = GetTextLength(False, TwoTextString, TextHeight * 0.8)
        TextMaxLength = Math.Max(TextLength, TwoTextLength)
        DisPt1 = Maths.Geometry.Distance(Line.Pt1, BasePt)
        DisPt2 = Maths.Geometry.Distance(Line.Pt2, BasePt)
        If DisPt1 < DisPt2 Then
            Line.Pt2 = Maths.Geometry.PointAtLine(TextMaxLength, Line.Pt1, Line.Pt2)
        Else
            Line.Pt1 = Maths.Geometry.PointAtLine(TextMaxLength, Line.Pt2, Line.Pt1)
        End If
        Line = Line.OrderLineDirecton()
        Return Line
    End Function
    ''' <summary>
    ''' The main text is fitted between two points. Each is inset from a line end by L +
    ''' TextHeight/6 and pushed TextHeight/4 sideways. Pt2 uses RightPoint on the reversed
    ''' direction, which puts both points on the same side of the line.
    ''' </summary>
    Public Function GetText(ByVal Line As Entity.Line) As Entity.Text
        Dim TextLength As Double = GetTextLength(HanZi, TextString, TextHeight)
        Dim TwoTextLength As Double = GetTextLength(False, TwoTextString, TextHeight * 0.8)
        Dim MaxLength As Double = Math.Max(TextLength, TwoTextLength)
        ' L is half the extra width of the second text, which centres a shorter main text within
        ' the span sized for the longer one.
        Dim L As Double = (MaxLength - TextLength) / 2
        Dim Pt1() As Double = Maths.Geometry.PointAtLine(L + TextHeight / 6, Line.Pt1, Line.Pt2)
        Pt1 = Maths.Geometry.LeftPoint(Line.Pt1, Pt1, TextHeight / 4)
        Dim Pt2() As Double = Maths.Geometry.PointAtLine(L + TextHeight / 6, Line.Pt2, Line.Pt1)
        Pt2 = Maths.Geometry.RightPoint(Line.Pt2, Pt2, TextHeight / 4)
        Dim Text As New Entity.Text
        Text.TextString = TextString
        Text.Height = TextHeight
        Text.InsertPt = Pt1.Clone
        Text.SecondPt = Pt2.Clone
        Text.Alignment = Entity.Text.acAlignment.MiddleCenter
        Return Text
    End Function

End Class
