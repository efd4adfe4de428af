Public Class MathsTests

    ''' <summary>Fx interpolates straight between knots and counts zero outside its ends.</summary>
    <Fact>
    Public Sub FxInterpolatesBetweenKnotsAndIsZeroOutside()
        Dim F As New Fx
        F.Xi = {0.0, 10.0, 20.0}
        F.Yi = {0.0, 5.0, 1.0}
        Assert.Equal(2.5, F.GetMidY(5), 9)
        Assert.Equal(3.0, F.GetMidY(15), 9)
        Assert.Equal(0.0, F.GetMidY(25), 9)
    End Sub

    ''' <summary>Areas over 12..18 of a line with knots at 0, 10, 20, 30 count only that range: 6 up, and -6 once the line is flipped below zero.</summary>
    <Fact>
    Public Sub RangeAreasSkipSegmentsOutsideRange()
        Dim F As New Fx With {.Xi = {0.0, 10.0, 20.0, 30.0}, .Yi = {1.0, 1.0, 1.0, 1.0}}
        Assert.Equal(6.0, F.GetMaxArea(Nothing, Nothing, Nothing, 12, 18)(0), 9)
        F.Yi = {-1.0, -1.0, -1.0, -1.0}
        Assert.Equal(-6.0, F.GetMinArea(Nothing, Nothing, Nothing, 12, 18)(0), 9)
    End Sub

    ''' <summary>OrderXi sorts by X and keeps each Y with its X.</summary>
    <Fact>
    Public Sub OrderXiKeepsPairs()
        Dim F As New Fx
        F.Xi = {20.0, 0.0, 10.0}
        F.Yi = {1.0, 0.0, 5.0}
        F.OrderXi()
        Assert.Equal({0.0, 10.0, 20.0}, F.Xi)
        Assert.Equal({0.0, 5.0, 1.0}, F.Yi)
    End Sub

    ''' <summary>ResultEquation solves a system whose first diagonal entry is zero.</summary>
    <Fact>
    Public Sub ResultEquationSolvesZeroOnDiagonal()
        Dim K(,) As Double = {{0.0, 1.0}, {1.0, 1.0}}
        Dim X() As Double = Maths.Algebra.ResultEquation(K, {2.0, 5.0})
        Assert.Equal(3.0, X(0), 9)
        Assert.Equal(2.0, X(1), 9)
    End Sub

End Class
