Public Class SectionIndex
    Dim mRectangleSize As Double
    ''' <summary>
    ''' An unset (zero) size reads as 2.
    ''' </summary>
    Public Property RectangleSize As Double
        Get
            Dim Size As Double = mRectangleSize
            If Size = 0 Then Size = 2
            Return Size
        End Get
        Set(ByVal value As Double)
            mRectangleSize = value
        End Set
    End Property
    ''' <summary>
    ''' With Holes Nothing, nothing is drawn. The offset is the drawing distance divided by ScaleK
    ''' to put it in section units. Example: offset 10, DimTextH 3, size 2, ScaleK 50 gives
    ''' (10+12+4)/50 = 0.52.
    ''' </summary>
    Public Sub DrawingTopIndex(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal TopLine As Entity.Pline, ByVal Holes As List(Of Entity.Point), ByVal TopDimLineOffset As Double)
        If Holes Is Nothing Then Exit Sub
        Dim PowerA(0) As Double
        Dim Offset As Double = (TopDimLineOffset + 4 * MySys.SetDWG.DimTextH + 2 * RectangleSize) / MySys.ScaleK
        Dim RectangleID As New RectangleID(PowerA, Holes, TopLine)
        ' Sizes are divided by ScaleK here and multiplied back in AddRectangle after the centre is
        ' mapped, so RectangleID works entirely in section units.
        RectangleID.RectangleSize = RectangleSize / MySys.ScaleK
        RectangleID.MaxHoleDiameter = MaxHoleDiameter
        Dim RecList As List(Of Shape.Rectangle) = RectangleID.GetRectangle(Offset)
        Me.AddRectangle(List, MySys, RecList)
    End Sub
    ''' <summary>
    ''' Dimensions sit at the bounding box's top Y. Left and Right are the gaps from the polyline's
    ''' ends to the first and last dimension points, and the negative offset places the chain above.
    ''' </summary>
    Public Sub DimTopIndex(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal TopLine As Entity.Pline, ByVal DimXi() As Double, ByVal TopDimLineOffset As Double)
        Dim Xi() As Double = Nothing
        Dim Yi() As Double = Nothing
        TopLine.GetBoundingBox(Xi, Yi)
        Dim Y As Double = Yi(1)
        Dim NewDimXi() As Double = If(DimXi IsNot Nothing, DimXi.Clone, Nothing)

        If NewDimXi IsNot Nothing Then
            Dim Left As Double = NewDimXi(0) - TopLine.Pt1(0)
            Dim Right As Double = TopLine.Pt2(0) - NewDimXi(UBound(NewDimXi))
            Me.AddDimH(List, MySys, Y, NewDimXi, Left, Right, -TopDimLineOffset)
        End If

    End Sub

    Public Sub DrawingBottomIndex(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal BottomLine As Entity.Pline, ByVal Holes As List(Of Entity.Point), ByVal LowDimLineOffset As Double)
        If Holes Is Nothing Then Exit Sub
        Dim Power(0) As Double
        ' Unlike the top case, this offset is an absolute Y: the mean Y of the line's ends, minus
        ' the scaled distance.
        Dim Offset As Double = (BottomLine.Pt1(1) + BottomLine.Pt2(1)) / 2 - (LowDimLineOffset + 4 * MySys.SetDWG.DimTextH + 2 * RectangleSize) / MySys.ScaleK
        Dim RectangleID As New RectangleID(Power, Holes, BottomLine)
        RectangleID.RectangleSize = RectangleSize / MySys.ScaleK
        RectangleID.MaxHoleDiameter = MaxHoleDiameter
        Dim RecList As List(Of Shape.Rectangle) = RectangleID.GetRectangle(Offset)
        Me.AddRectangle(List, MySys, RecList)
    End Sub
    Public Sub DimBottomIndex(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal BottomLine As Entity.Pline, ByVal DimXi() As Double, ByVal LowDimLineOffset As Double)
        ' Appends the line's right end and then drops values within 0.001 of each other, so an end
        ' already in DimXi is not dimensioned twice. Y is the lower end, and the positive offset
        ' places the chain below.
        Dim TopXi() As Double = DimXi.Clone
        ReDim Preserve TopXi(UBound(TopXi) + 1)
        TopXi(UBound(TopXi)) = BottomLine.Pt2(0)
        Dim Y As Double = Math.Min(BottomLine.Pt1(1), BottomLine.Pt2(1))
        TopXi = Maths.Array.RejectSame(TopXi, 0.001)
        Dim Left As Double = TopXi(0) - BottomLine.Pt1(0)
        Dim Right As Double = BottomLine.Pt2(0) - TopXi(UBound(TopXi))
        Me.AddDimH(List, MySys, Y, TopXi, Left, Right, LowDimLineOffset)
    End Sub
    ''' <summary>
    ''' Collects the points' X values, drops those within 0.005 of each other, and passes the array
    ''' through MintoMax.
    ''' </summary>
    Private Function GetDimXi(ByVal TopPts As List(Of Entity.Point)) As Double()
        Dim DimXi() As Double
        ReDim DimXi(TopPts.Count - 1)
        For i = 0 To TopPts.Count - 1
            DimXi(i) = TopPts(i).Pt(0)
        Next
        DimXi = Maths.Array.RejectSame(DimXi, 0.005)
        Maths.Array.MintoMax(DimXi)
        Return DimXi
    End Function
    ''' <summary>
    ''' A Nothing array adds nothing. Every DimHV that GetDimH returns is appended to the list in
    ''' order.
    ''' </summary>
    Private Sub AddDimH(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal Y As Double, ByVal DimXi() As Double, ByVal Left As Double, ByVal Right As Double, ByVal Offset As Double)
        If DimXi Is Nothing Then Exit Sub
        Dim DimH() As Entity.DimHV
        DimH = Entity.DimHVGroup.GetDimH(DimXi, Left, Right, Y, Offset, MySys, False)
        If DimH IsNot Nothing Then
            For i = 0 To UBound(DimH)
                List.HVdims.Add(DimH(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Changes each rectangle in place: its centre is mapped with ScaleK and BasePt and its size
    ''' scaled back up. Its outline and middle-aligned label are then added.
    ''' </summary>
    Private Sub AddRectangle(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal Recs As List(Of Shape.Rectangle))
        For i = 0 To Recs.Count - 1
            Recs(i).Center = Entity.Point.ChangeCoordinates(Recs(i).Center, MySys.ScaleK, MySys.BasePt)
            Recs(i).Width = Recs(i).Width * MySys.ScaleK
            Recs(i).Height = Recs(i).Height * MySys.ScaleK
            Dim Pline As Entity.Pline = Recs(i).GetOutLine()
            List.PLines.Add(Pline)
            Dim Text As Entity.Text = Recs(i).GetTextEntity()
            Text.Alignment = Entity.Text.acAlignment.Middle
            Text.TextStyle = "HZ-0021-标注"
            List.Texts.Add(Text)
        Next
    End Sub

    ''' <summary>
    ''' Passed unchanged to RectangleID by both Drawing methods.
    ''' </summary>
    Public Property MaxHoleDiameter As Double
End Class
