''' <summary>
''' Turns the radius, centre, angle and string set through its properties into a Circle and a Text
''' at the same point. GetList runs GetEntity, then appends both to the list's Circles and Texts;
''' each call builds new objects, so shapes already added keep their earlier values.
''' </summary>
Public Class TextInCircle
    Public Text As Text
    Public Circle As Circle
    Private _Radius As Double
    Private _TextString As String
    Private _Center As Double()
    Private _Angle As Double
#Region "Property"

    Public Property Radius() As Double
        Get
            Return _Radius
        End Get
        Set(value As Double)
            _Radius = value
        End Set
    End Property
    Public Property TextString() As String
        Get
            Return _TextString
        End Get
        Set(value As String)
            _TextString = value
        End Set
    End Property
    Public Property Center() As Double()
        Get
            Return _Center
        End Get
        Set(value As Double())
            _Center = value
        End Set
    End Property
    Public Property Angle() As Double
        Get
            Return _Angle
        End Get
        Set(value As Double)
            _Angle = value
        End Set
    End Property
#End Region

    Public Sub GetEntity()

        Text = New Text
        Circle = New Circle
        ' Copying the array keeps later changes to Center from moving the circle.
        Circle.Center = DirectCast(Me.Center.Clone(), Double())
        Circle.Radius = Me.Radius

        Text.TextString = Me.TextString
        Text.TextStyle = "JMH2"
        Text.Height = 1.4 * Circle.Radius
        ' The width factor shrinks with length: 3 characters give 0.4, 7 give 0.17, raised to 0.2;
        ' an empty string divides by zero, giving infinity, which is clamped to 1.0.
        Dim w As Double = 1.2 / Len(Text.TextString)

        If w > 1.0 Then w = 1.0
        If w < 0.2 Then w = 0.2
        Text.Width = w

        ' A separate copy, so the text and circle do not share one array.
        Text.InsertPt = DirectCast(Circle.Center.Clone(), Double())

        Text.Angle = Me.Angle
        Text.Alignment = Entity.Text.acAlignment.Middle

        Circle.Layer = "I3 标注符号"
    End Sub
    Public Sub GetList(List As Entity.List)
        GetEntity()
        List.Circles.Add(Circle)
        List.Texts.Add(Text)
    End Sub
End Class
