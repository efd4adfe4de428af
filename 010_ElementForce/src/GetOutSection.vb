Imports Entity
Imports Maths
Imports Shape
Imports System.Collections.Generic

Public Class GetOutSection

    ''' <summary>
    ''' Vertex Y values are sorted and deduplicated, and each adjacent pair bounds one strip. Strips
    ''' thinner than 0.0001 are skipped, and bands with no crossing edge add nothing. For a
    ''' rectangle with corners at y 0 and 10, this returns a single strip of height 10.
    ''' </summary>
    Public Shared Function GetTrapzoid(PLines As List(Of Pline)) As List(Of Trapezoid)
        Dim yList As Double() = getYList(PLines)
        If yList Is Nothing OrElse yList.Length = 0 Then Return Nothing
        Dim lines = getLineSet(PLines)
        Dim res As New List(Of Trapezoid)()
        For i As Integer = 0 To UBound(yList) - 1
            If yList(i + 1) - yList(i) > 0.0001 Then
                Dim M As Trapezoid = GetTrapzoid(lines, yList(i), yList(i + 1))
                If M IsNot Nothing Then res.Add(M)
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' An edge is kept only if it spans the whole band, within a 0.0001 tolerance. Every vertex Y
    ''' is a band boundary, so no edge ends inside a band: each edge either spans it or misses it.
    ''' </summary>
    Private Shared Function GetTrapzoid(Lines As List(Of Line), YMin As Double, YMax As Double) As Trapezoid
        Dim CutLines As New List(Of Line)()
        For i As Integer = 0 To Lines.Count - 1
            Dim lowLineY As Double = Lines(i).Pt1(1)
            Dim TopLineY As Double = Lines(i).Pt2(1)

            If YMin + 0.0001 > lowLineY And YMax - 0.0001 < TopLineY Then
                Dim newLine As New Line()
                ' X is sampled just inside the band ends, but the cut edge is stored at the exact
                ' YMin and YMax.
                newLine.Pt1(0) = Lines(i).GetMidXFromY(YMin + 0.0001)
                newLine.Pt1(1) = YMin
                newLine.Pt2(0) = Lines(i).GetMidXFromY(YMax - 0.0001)
                newLine.Pt2(1) = YMax
                CutLines.Add(newLine)
            End If
        Next
        Dim M As Trapezoid = Nothing
        If CutLines.Count > 0 Then
            ' After sorting by bottom X, consecutive pairs are the left and right sides of each
            ' solid part cut by the band.
            SortListX(CutLines)
            M = GetTrapzoid(CutLines)
        End If
        Return M
    End Function


    ''' <summary>
    ''' Sums all the left/right pairs into one trapezoid centred on X = 0. For example, two webs 0.2
    ''' wide give WidthLow 0.4. If WidthLow is 1.0 and WidthTop is 0.6, then TopSideDX is 0.2.
    ''' </summary>
    Private Shared Function GetTrapzoid(Lines As List(Of Line)) As Trapezoid
        '混合简化成一个梯形，原线数必然是偶数
        If Not Algebra.EvenNumber(Lines.Count) Then Lines.Add(Lines(Lines.Count - 1))
        Dim M2 As Trapezoid
        Dim list As New List(Of Trapezoid)()
        For i As Integer = 0 To Lines.Count - 2 Step 2
            M2 = GetTrapzoid(Lines(i), Lines(i + 1))
            list.Add(M2)
        Next

        Dim M As Trapezoid
        If list Is Nothing OrElse list.Count <= 0 Then Return Nothing Else M = New Trapezoid()

        M.LowY0 = list(0).LowY0
        M.Height = list(0).Height
        M.LowCenterX = 0
        For i As Integer = 0 To list.Count - 1
            M.WidthLow += list(i).WidthLow
            M.WidthTop += list(i).WidthTop
        Next
        M.TopSideDX = (M.WidthLow - M.WidthTop) / 2
        Return M
    End Function
    ''' <summary>
    ''' Height and base come from the left edge. TopSideDX is how far the left side shifts in X from
    ''' bottom to top.
    ''' </summary>
    Public Shared Function GetTrapzoid(LeftL As Line, RightL As Line) As Trapezoid
        Dim M As Trapezoid
        M = New Trapezoid()
        M.Height = LeftL.Pt2(1) - LeftL.Pt1(1)
        M.LowY0 = LeftL.Pt1(1)
        M.WidthLow = RightL.Pt1(0) - LeftL.Pt1(0)
        M.WidthTop = RightL.Pt2(0) - LeftL.Pt2(0)
        M.LowCenterX = (LeftL.Pt1(0) + RightL.Pt1(0)) / 2
        M.TopSideDX = LeftL.Pt2(0) - LeftL.Pt1(0)
        Return M
    End Function
    Private Shared Function getYList(PLines As List(Of Pline)) As Double()
        ' Starts with room for 1001 vertex Y values across all outlines, grows as needed, and is
        ' trimmed to the count actually filled.
        Dim yList As Double() = New Double(1000) {}
        Dim index As Integer = 0
        For i As Integer = 0 To PLines.Count - 1
            For n As Integer = 0 To PLines(i).PtNum - 1
                If index > UBound(yList) Then ReDim Preserve yList(index * 2)
                yList(index) = PLines(i).Pts(n).Pt(1)
                index += 1
            Next
        Next
        ReDim Preserve yList(index - 1)
        ' Values closer than 2/10000 are merged, then sorted ascending for the band loop.
        yList = Maths.Array.RejectSame(yList, 2 / 10000)
        Maths.Array.MintoMax(yList)
        Return yList
    End Function

    Private Shared Function getLineSet(PLines As List(Of Pline)) As List(Of Line)
        Dim result As New List(Of Line)()
        For i As Integer = 0 To PLines.Count - 1
            Dim lines As Pline = PLines(i).ClearPt()
            For n As Integer = 0 To lines.Pts.Count - 2
                Dim p1 As Double() = DirectCast(lines.Pts(n).Pt.Clone(), Double())
                Dim p2 As Double() = DirectCast(lines.Pts(n + 1).Pt.Clone(), Double())
                ' Near-horizontal edges are dropped because they have no Y extent and cannot form
                ' a strip's side.
                If Math.Abs(p1(1) - p2(1)) > 0.0002 Then
                    Dim newL As New Line()
                    newL.Pt1 = DirectCast(p1.Clone(), Double())
                    newL.Pt2 = DirectCast(p2.Clone(), Double())
                    ' Orients every edge upward, so Pt1 is its lowest point for the band test.
                    newL = getUpLine(newL)
                    result.Add(newL)
                End If
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Swaps the ends when needed, so Pt1(1) and Pt2(1) are always the low and top Y.
    ''' </summary>
    Private Shared Function getUpLine(line As Line) As Line
        If line.Pt2(1) > line.Pt1(1) Then
            Return line
        Else
            Dim lineTmpe As New Line()
            lineTmpe.Pt1 = DirectCast(line.Pt2.Clone(), Double())
            lineTmpe.Pt2 = DirectCast(line.Pt1.Clone(), Double())
            Return lineTmpe
        End If
    End Function


    ''' <summary>
    ''' Exchange sort by bottom-end X, ascending, done in place.
    ''' </summary>
    Private Shared Sub SortListX(ByRef Lines As List(Of Line))
        For i As Integer = 0 To Lines.Count - 2
            For n As Integer = i + 1 To Lines.Count - 1
                Dim Lower As Double() = Lines(i).Pt1
                Dim higher As Double() = Lines(n).Pt1
                If higher(0) < Lower(0) Then
                    'Lower左边的大于上边的就对调
                    Dim tmp As Line = Lines(i)
                    Lines(i) = Lines(n)
                    Lines(n) = tmp
                End If
            Next
        Next
    End Sub

End Class
