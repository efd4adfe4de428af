Public Class SectionTitle
    Dim Center() As Double
    Dim TextString As String
    Dim TitleH As Double
    Dim ScaleTextH As Double
    ''' <summary>
    ''' Int truncates the scale, so 50.7 becomes 50. A scale below 1 becomes 0, which suppresses the
    ''' scale text.
    ''' </summary>
    Dim ScaleK As Integer
    Dim PLWidth As Double
    Public Sub New(ByVal Center() As Double, ByVal TextString As String, ByVal TitleH As Double, ByVal ScaleTextH As Double, ByVal ScaleK As Double, Optional ByVal PLWidth As Double = 0.6)
        Me.Center = Center
        Me.TextString = TextString
        Me.TitleH = TitleH
        Me.ScaleTextH = ScaleTextH
        Me.ScaleK = Int(ScaleK)
        Me.PLWidth = PLWidth
    End Sub
    Public Property TextType As TitleTextType
    ''' <summary>
    ''' Estimated title width is characters × TitleH × 0.8 × a factor: 0.7 for 全西文, 1.1 for 全中文, and
    ''' 0.9 otherwise. Example: 4 characters, TitleH 5, 全中文 gives 17.6.
    ''' </summary>
    Private Function CalcLenText() As Double
        If TextType = TitleTextType.全西文 Then
            CalcLenText = Len(TextString) * TitleH * 0.8 * 0.7
        ElseIf TextType = TitleTextType.全中文 Then
            CalcLenText = Len(TextString) * TitleH * 0.8 * 1.1
        Else
            CalcLenText = Len(TextString) * TitleH * 0.8 * 0.9
        End If
    End Function
    ''' <summary>
    ''' Each of these properties recomputes on every read and returns a new entity.
    ''' </summary>
    Public ReadOnly Property Pline As Entity.Pline
        Get
            Return GetPline()
        End Get
    End Property
    Public ReadOnly Property Line As Entity.Line
        Get
            Return GetLine()
        End Get
    End Property
    Public ReadOnly Property TextA As Entity.Text
        Get
            Return GetTextA()
        End Get
    End Property
    Public ReadOnly Property TextB As Entity.Text
        Get
            Return GetTextB()
        End Get
    End Property
    ''' <summary>
    ''' The title is fitted between two points spanning the estimated width, centred on Center's X
    ''' and 0.7·TitleH above Center.
    ''' </summary>
    Public Function GetTextA() As Entity.Text
        Dim Text As New Entity.Text
        Dim L As Double
        L = CalcLenText()
        Text.TextString = TextString
        Text.InsertPt(0) = Center(0) - L / 2
        Text.InsertPt(1) = Center(1) + 0.7 * TitleH

        Text.SecondPt(0) = Center(0) + L / 2

        Text.SecondPt(1) = Center(1) + 0.7 * TitleH
        Text.TextStyle = "HZ-0021-标注"
        Text.Height = TitleH
        Text.Width = 0.75
        Text.Alignment = Entity.Text.acAlignment.MiddleCenter
        Return Text
    End Function
    Public Function GetTextB() As Entity.Text
        Dim Text As Entity.Text = Nothing
        ' A zero scale returns Nothing, which AddList checks before adding.
        If ScaleK = 0 Then Return Text
        Text = New Entity.Text
        ' The scale text starts at Center's X, one TitleH below Center, left-aligned.
        Text.InsertPt(0) = Center(0)
        Text.InsertPt(1) = Center(1) - TitleH
        Text.TextString = "1:" & ScaleK & "比例"
        Text.TextStyle = "HZ-0021-标注"
        Text.Height = ScaleTextH
        Text.Width = 0.75
        Text.Alignment = Entity.Text.acAlignment.Left
        Return Text
    End Function
    ''' <summary>
    ''' A thin line TitleH/16 below Center runs 0.5 past the title width on each side.
    ''' </summary>
    Public Function GetLine() As Entity.Line
        Dim Line As New Entity.Line
        Dim L As Double
        L = CalcLenText()
        Line.Pt1(0) = Center(0) - L / 2 - 0.5
        Line.Pt1(1) = Center(1) - TitleH / 16

        Line.Pt2(0) = Center(0) + L / 2 + 0.5
        Line.Pt2(1) = Center(1) - TitleH / 16
        Line.Layer = "HZ-0026-定位"
        Return Line
    End Function
    ''' <summary>
    ''' A wide polyline of constant width PLWidth sits PLWidth above Center, with the same span as
    ''' the thin line. Example: L 17.6 and Center X 100 give X from 90.7 to 109.3.
    ''' </summary>
    Public Function GetPline() As Entity.Pline
        Dim L As Double
        L = CalcLenText()

        Dim Pline As New Entity.Pline
        Dim Pt As New Entity.Point
        Pt.Pt(0) = Center(0) - L / 2 - 0.5
        Pt.Pt(1) = Center(1) + PLWidth
        Pline.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = Center(0) + L / 2 + 0.5
        Pt.Pt(1) = Center(1) + PLWidth
        Pline.Pts.Add(Pt)
        Pline.Layer = "HZ-0032-图名线"
        Pline.ConstantWidth = PLWidth
        Return Pline
    End Function
    ''' <summary>
    ''' Adds the wide line, the thin line and the title, then the scale text only when it exists.
    ''' </summary>
    Public Sub AddList(ByVal List As Entity.List)
        Dim P As Entity.Pline = GetPline()
        List.PLines.Add(P)
        Dim Line As Entity.Line = GetLine()
        List.Lines.Add(Line)

        Dim T As Entity.Text
        T = GetTextA()
        List.Texts.Add(T)
        T = GetTextB()
        If T IsNot Nothing Then List.Texts.Add(T)
    End Sub

End Class
