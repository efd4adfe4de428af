''' <summary>
''' Detail of the cover spacer bar welded to a main bar: the bar runs straight for EndY, slopes
''' out by Thickness over HoypotenuseY, runs straight for MidY, slopes back and ends with EndY
''' again, like the joint bracket of the front view. Lengths are in metres; K turns them into
''' drawing units, and Center is the middle of the detail.
''' </summary>
Public Class ProtectionLayer
    Public Center() As Double
    Public Diameter As Double
    Public Thickness As Double
    Public MidY As Double
    Public HoypotenuseY As Double
    Public EndY As Double

    ''' <summary>
    ''' Heights of the six bend points from the top end down, relative to Center.
    ''' </summary>
    Private Function GetYi() As Double()
        Dim H As Double = MidY / 2 + HoypotenuseY + EndY
        Return New Double() {H, MidY / 2 + HoypotenuseY, MidY / 2, -MidY / 2, -MidY / 2 - HoypotenuseY, -H}
    End Function

    Public Function GetPline(ByVal K As Double) As Entity.Pline
        Dim Yi() As Double = GetYi()
        Dim Xi() As Double = {0, 0, Thickness, Thickness, 0, 0}
        Dim PL As New Entity.Pline
        Dim Pt As Entity.Point
        For i As Integer = 0 To UBound(Yi)
            Pt = New Entity.Point
            Pt.Pt(0) = Center(0) + Xi(i) * K
            Pt.Pt(1) = Center(1) + Yi(i) * K
            PL.Pts.Add(Pt)
        Next
        PL.Layer = BeamDataBase.MainBar
        Return PL
    End Function

    ''' <summary>
    ''' One vertical chain right of the bend, one dimension per stretch, and the offset Thickness
    ''' below the detail.
    ''' </summary>
    Public Sub GetDim(ByVal MySys As SystemData.Datas, ByVal K As Double, ByVal pData As DataIO.DataPile, ByVal List As Entity.List)
        Dim Yi() As Double = GetYi()
        Dim DimX As Double = Center(0) + Thickness * K + 2
        Dim BaseLine As New Entity.Line
        Dim Dim1 As Entity.DimAligned
        For i As Integer = UBound(Yi) To 1 Step -1
            BaseLine.Pt1(0) = DimX : BaseLine.Pt1(1) = Center(1) + Yi(i) * K
            BaseLine.Pt2(0) = DimX : BaseLine.Pt2(1) = Center(1) + Yi(i - 1) * K
            Dim1 = New Entity.DimAligned(MySys)
            Dim1.BaseLine = BaseLine.Copy
            Dim1.TextReplace = MySys.DimTextReplace(Yi(i - 1) - Yi(i))
            Dim1.TextDistance = 5
            List.Adims.Add(Dim1)
        Next
        BaseLine.Pt1(0) = Center(0) : BaseLine.Pt1(1) = Center(1) + Yi(UBound(Yi)) * K
        BaseLine.Pt2(0) = Center(0) + Thickness * K : BaseLine.Pt2(1) = BaseLine.Pt1(1)
        Dim1 = New Entity.DimAligned(MySys)
        Dim1.BaseLine = BaseLine.Copy
        Dim1.TextReplace = MySys.DimTextReplace(Thickness)
        Dim1.TextDistance = -5
        List.Adims.Add(Dim1)
    End Sub
End Class
