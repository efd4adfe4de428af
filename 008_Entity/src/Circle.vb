Public Class Circle
    Public Property Radius As Double            '半径
    Public Property Center As Double() = New Double(2) {}     '中心点

    Public Property Layer As String            '图层
    Public Property LineType As String         '线型
    Public Property LineTypeScale As Double    '线型比例

    ''' <summary>
    ''' Center.Clone gives the new circle its own array, so moving or scaling the copy leaves this
    ''' circle's center untouched.
    ''' </summary>
    Public Function copy() As Circle
        Dim NewCircle As New Circle
        NewCircle.Radius = Radius
        NewCircle.Center = Center.Clone
        NewCircle.Layer = Layer
        NewCircle.LineType = LineType
        NewCircle.LineTypeScale = LineTypeScale

        copy = NewCircle
    End Function

    ''' <summary>
    ''' 4*Atan(1) is π, so alfa steps by 10 degrees in radians. m runs from 0 to 36, giving 37
    ''' points; the last one, at 360 degrees, repeats the first and closes the outline. Only X and Y
    ''' are set on each point.
    ''' </summary>
    Public Function GetPline() As Pline
        Dim Pline1 As Pline
        Dim Pt1 As Point

        Dim m As Integer
        Dim alfa As Double

        Pline1 = New Pline
        For m = 0 To 36
            alfa = m * 10 * 4 * Math.Atan(1) / 180
            Pt1 = New Point
            Pt1.Pt(0) = Center(0) + Radius * Math.Cos(alfa)
            Pt1.Pt(1) = Center(1) + Radius * Math.Sin(alfa)
            Pline1.Pts.Add(Pt1)
        Next
        GetPline = Pline1
    End Function

    '--------------------------------------------------------------------------------------
    '从Pt0移动至Pt1，位置，Pt0,Pt1可以是数组，至少要有二个元素
    '--------------------------------------------------------------------------------------
    Public Function Move(ByVal Pt0() As Double, ByVal Pt1() As Double) As Circle
        Dim NewC As Circle
        If Me Is Nothing Then
            Move = Nothing
            Exit Function
        End If
        ' With no base point, the origin is used, so Pt1 then acts as a plain offset. Z is moved
        ' only when both points have a third element.
        If Pt0 Is Nothing Then
            ReDim Pt0(2)
            Pt0(0) = 0
            Pt0(1) = 0
            Pt0(2) = 0
        End If
        ' The New Circle is replaced at once by copy(), so NewC owns a separate Center array and
        ' this circle is not changed.
        NewC = New Circle
        NewC = copy()

        NewC.Center(0) = Center(0) + Pt1(0) - Pt0(0)
        NewC.Center(1) = Center(1) + Pt1(1) - Pt0(1)
        If Pt1.Length > 2 AndAlso Pt0.Length > 2 Then NewC.Center(2) = Center(2) + Pt1(2) - Pt0(2)
        NewC.Layer = Layer
        NewC.Radius = Radius
        NewC.LineType = LineType
        NewC.LineTypeScale = LineTypeScale

        Move = NewC
    End Function

    '--------------------------------------------------------------------------------------
    '按照ScaleK进行以Point0为参照点进行放大或者缩小
    '--------------------------------------------------------------------------------------
    Public Function Scale(ByVal Pt0() As Double, ByVal ScaleK As Double) As Circle
        Dim NewCircle As Circle
        If Me Is Nothing Then
            Scale = Nothing
            Exit Function
        End If

        NewCircle = New Circle
        NewCircle = copy()
        ' Each coordinate's distance from Pt0 is multiplied by ScaleK. For example, center (10,0),
        ' Pt0 (0,0) and ScaleK 2 give center (20,0) and double the radius. Z is kept as copied.
        NewCircle.Center(0) = Pt0(0) + (Center(0) - Pt0(0)) * ScaleK
        NewCircle.Center(1) = Pt0(1) + (Center(1) - Pt0(1)) * ScaleK
        NewCircle.Radius = Radius * ScaleK

        Scale = NewCircle
    End Function

    '--------------------------------------------------------------------------------------
    '按照Alf进行以pt0为参照点进行旋转
    '--------------------------------------------------------------------------------------
    Public Function Rotate(ByVal pt0() As Double, ByVal Alf As Double) As Circle
        Dim NewC As Circle
        NewC = New Circle
        NewC = copy()
        ' This is the standard 2D rotation about pt0, with Alf in radians. For example, center
        ' (1,0) about the origin with Alf = π/2 ends at (0,1). Z is kept as copied.
        NewC.Center(0) = pt0(0) + (Center(0) - pt0(0)) * Math.Cos(Alf) - (Center(1) - pt0(1)) * Math.Sin(Alf)
        NewC.Center(1) = pt0(1) + (Center(0) - pt0(0)) * Math.Sin(Alf) + (Center(1) - pt0(1)) * Math.Cos(Alf)
        NewC.Layer = Layer
        NewC.Radius = Radius
        NewC.LineType = LineType
        NewC.LineTypeScale = LineTypeScale

        Rotate = NewC
    End Function

    '--------------------------------------------------------------------------------------
    '镜像，以Line为轴线
    '--------------------------------------------------------------------------------------
    Public Function Mirror(ByVal Axis As Line) As Circle
        Dim Pt1 As Point
        Dim NewCirc As Circle

        If Axis Is Nothing Then
            Axis = New Line
            Axis.Pt1(0) = 0
            Axis.Pt1(1) = -10000
            Axis.Pt2(0) = 0
            Axis.Pt1(1) = 10000
        End If
        NewCirc = New Circle
        Pt1 = New Point
        ' Center is assigned by reference, not copied, before Point.Mirror computes the reflected
        ' center. The new circle is built field by field rather than through copy().
        Pt1.Pt = Center
        NewCirc.Center = Pt1.Mirror(Axis)
        NewCirc.Layer = Layer
        NewCirc.Radius = Radius
        NewCirc.LineType = LineType
        NewCirc.LineTypeScale = LineTypeScale

        Mirror = NewCirc
    End Function
End Class
