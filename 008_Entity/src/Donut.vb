Public Class Donut
    Public Property Points As Point()
    Public Property Radius As Double

    Public Property Layer As String            '图层

    Public Sub New()

    End Sub


    ''' <summary>
    ''' The array is stored as given, without a copy. Layer defaults to "ThinLine" when none is
    ''' passed.
    ''' </summary>
    Public Sub New(ByVal CenterPts As Point(), ByVal R As Double, Optional ByVal SetLayer As String = "ThinLine")
        Points = CenterPts
        Radius = R
        Layer = SetLayer
    End Sub
    ReadOnly Property PointNum As Integer
        Get
            ' UBound is the last index, so adding 1 gives the count. For example, three points
            ' give 2 + 1 = 3. When no array is set, the count is 0.
            If Points IsNot Nothing Then
                PointNum = UBound(Points) + 1
            Else
                PointNum = 0
            End If
        End Get
    End Property

    Public Function Copy() As Donut
        Copy = New Donut
        If Points IsNot Nothing Then Copy.Points = Points.Clone
        Copy.Radius = Radius
        Copy.Layer = Layer
    End Function

End Class
