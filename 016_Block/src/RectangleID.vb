Imports System.Math
Imports Maths.Geometry
Imports Entity.OffSet


''' <summary>
''' Turns hole points into labelled square boxes and lays them out per web. Holes are split between
''' webs by X, grouped into rows by their height above the base line, stacked downward from a given
''' Y, and spread sideways so boxes in a row don't overlap. GetRectangle drives the whole path:
''' NeiBuJiSui makes the boxes, GetCol builds the rows, and AlignX sorts each row. AlignX then
''' spreads the longest row around the web centre with MoveCol and shifts the other rows after it
''' with NongZhong. RectangleSize and MaxHoleDiameter must be set before GetRectangle is called.
''' </summary>
Public Class RectangleID

    ''' <summary>
    ''' One X per web; index i here matches index i of the per-web lists returned by NeiBuJiSui.
    ''' </summary>
    Dim m_WebCenterX() As Double
    Dim m_Holes As List(Of Entity.Point)
    Dim m_BaseLine As Entity.Pline
    ''' <summary>
    ''' Side length of each box, also the row pitch in GetCol and the minimum X spacing enforced by
    ''' MoveCol.
    ''' </summary>
    Public Property RectangleSize As Double
    ''' <summary>
    ''' Tolerance band for grouping heights into rows: a box joins a row when its height lies within
    ''' half of this of the row level.
    ''' </summary>
    Public Property MaxHoleDiameter As Double

    Public Sub New(ByVal WebCenterX() As Double, ByVal Holes As List(Of Entity.Point), ByVal BaseLine As Entity.Pline)
        m_WebCenterX = WebCenterX
        m_Holes = Holes
        m_BaseLine = BaseLine
    End Sub

    ''' <summary>
    ''' Y0 is the Y of the first row, and each later row sits one RectangleSize lower. Boxes of all
    ''' webs come back in one flat list.
    ''' </summary>
    Public Function GetRectangle(ByVal Y0 As Double) As List(Of Shape.Rectangle)
        Dim GotRect As New List(Of Shape.Rectangle)
        Dim MyRect() As List(Of Shape.Rectangle)
        MyRect = NeiBuJiSui()
        For i As Integer = 0 To MyRect.Length - 1
            ' A web with no holes in its X band gets no rows.
            If MyRect(i).Count <= 0 Then Continue For
            Dim Rect() As List(Of Shape.Rectangle) = GetCol(MyRect(i), MaxHoleDiameter, Y0)
            AlignX(Rect, m_WebCenterX(i))
            For m As Integer = 0 To Rect.Length - 1
                For n As Integer = 0 To Rect(m).Count - 1
                    GotRect.Add(Rect(m)(n))
                Next
            Next
        Next
        Return GotRect
    End Function

    Private Sub AlignX(ByRef Rect() As List(Of Shape.Rectangle), ByVal X0 As Double)
        Dim MaxCount As Integer = 0
        Dim MaxLength As Double = 0
        Dim TmpI As Integer
        'Order
        For i As Integer = 0 To Rect.Length - 1
            OrderREC(Rect(i))
            TmpI = Rect(i).Count
            ' Strict comparison keeps the first row with the highest box count when counts tie.
            If MaxLength < TmpI Then
                MaxLength = TmpI
                MaxCount = i
            End If
            For j As Integer = 0 To Rect(i).Count - 1
                ' BasePt keeps each box's X from before spreading, so NongZhong can match rows on
                ' original positions while Center moves; cloning stops later Center changes from
                ' reaching BasePt.
                Rect(i)(j).BasePt = Rect(i)(j).Center.Clone
            Next
        Next
        ' Only the longest row is spread around the web centre; the other rows copy its
        ' displacements so boxes stay lined up in columns.
        MoveCol(Rect(MaxCount), X0)
        For i As Integer = 0 To Rect.Length - 1
            If i = MaxCount Then Continue For
            NongZhong(Rect(MaxCount), Rect(i))
        Next
    End Sub

    ''' <summary>
    ''' Each box in GetREC takes the displacement of the RefCol box whose original X is nearest.
    ''' Example: a reference box moved from 50 to 45, so a box originally at 52 goes to 45 + 52 − 50
    ''' = 47. On a tie the lower index wins.
    ''' </summary>
    Private Sub NongZhong(ByRef RefCol As List(Of Shape.Rectangle), ByVal GetREC As List(Of Shape.Rectangle))
        Dim L As Double
        Dim Lmin As Double
        Dim Nmin As Integer
        For i As Integer = 0 To GetREC.Count - 1
            ' Large start value so the first reference box is always accepted as nearest.
            Lmin = 100000000
            Nmin = 0
            For n As Integer = 0 To RefCol.Count - 1
                L = Abs(RefCol(n).BasePt(0) - GetREC(i).BasePt(0))
                If Lmin > L Then
                    Lmin = L
                    Nmin = n
                End If
            Next
            GetREC(i).Center(0) = RefCol(Nmin).Center(0) + GetREC(i).BasePt(0) - RefCol(Nmin).BasePt(0)
        Next
    End Sub

    ''' <summary>
    ''' Expects C sorted by X ascending, as OrderREC leaves it. The box nearest X0 stays fixed, and
    ''' its neighbours are pushed outward until every pair is at least RectangleSize apart.
    ''' </summary>
    Private Sub MoveCol(ByRef C As List(Of Shape.Rectangle), ByVal X0 As Double)
        If C Is Nothing Then Exit Sub
        If C.Count = 0 Then Exit Sub
        Dim L() As Double
        ReDim L(C.Count - 1)
        ' Only a box within 100 of X0 can become the anchor; if none is, Nmin stays 0 and the
        ' leftmost box is the anchor.
        Dim Lmin As Double = 100
        Dim DX As Double
        Dim Lx As Double
        Dim Nmin As Integer
        For i As Integer = 0 To L.Length - 1
            L(i) = C(i).Center(0)
            DX = Abs(L(i) - X0)
            If DX < Lmin Then
                Lmin = DX
                Lx = L(i)
                Nmin = i
            End If
        Next
        Dim LL As Double
        ' Example: size 10, X values 0, 5, 8 and X0 = 5 give anchor index 1. The left pass moves 0
        ' to −5 and the right pass moves 8 to 15, giving −5, 5, 15. Boxes already far enough apart
        ' keep their X.
        For i As Integer = Nmin - 1 To 0 Step -1
            LL = L(i + 1) - Me.RectangleSize
            If L(i) > LL Then
                C(i).Center(0) = LL
                L(i) = LL
            End If
        Next
        For i As Integer = Nmin + 1 To L.Length - 1
            LL = L(i - 1) + RectangleSize
            If L(i) < LL Then
                C(i).Center(0) = LL
                L(i) = LL
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns one list per height level, each a row of copies, so the boxes passed in are not
    ''' changed.
    ''' </summary>
    Private Function GetCol(ByVal REC As List(Of Shape.Rectangle), ByVal DX As Double, ByVal Y0 As Double) As List(Of Shape.Rectangle)()
        Dim L() As Double
        ReDim L(REC.Count - 1)
        For i As Integer = 0 To REC.Count - 1
            L(i) = REC(i).Center(1)
        Next
        ' The heights are reduced by RejectSame with DX and reordered by MaxtoMin; the index of
        ' each remaining level sets that row's Y.
        L = Maths.Array.RejectSame(L, DX)
        Maths.Array.MaxtoMin(L)
        Dim Col() As List(Of Shape.Rectangle)
        ReDim Col(L.Length - 1)
        Dim NewR As Shape.Rectangle
        Dim TmpY As Double
        For i As Integer = 0 To L.Length - 1
            Col(i) = New List(Of Shape.Rectangle)
            For j As Integer = 0 To REC.Count - 1
                TmpY = REC(j).Center(1)
                ' Membership is strict on both sides. With DX = 20 and level 50, heights 41 to 59
                ' join the row while 40 and 60 do not.
                If TmpY - DX / 2 < L(i) And TmpY + DX / 2 > L(i) Then
                    NewR = New Shape.Rectangle
                    NewR = REC(j).Copy
                    ' Row i is placed at Y0 − i·RectangleSize; with Y0 = 100 and size 10 the rows
                    ' sit at 100, 90 and 80.
                    NewR.Center(1) = Y0 - RectangleSize * i
                    Col(i).Add(NewR)
                End If
            Next
        Next
        GetCol = Col
    End Function

    ''' <summary>
    ''' Sorts by centre X ascending in place by pairwise swaps, O(n²). Swapped entries are replaced
    ''' by copies, so the list holds new instances afterward.
    ''' </summary>
    Private Sub OrderREC(ByVal REC As List(Of Shape.Rectangle))
        If REC Is Nothing Then Exit Sub
        If REC.Count = 0 Then Exit Sub
        Dim D0 As Double
        Dim D1 As Double
        Dim R As Shape.Rectangle
        For i As Integer = 0 To REC.Count - 2
            For j As Integer = i + 1 To REC.Count - 1
                D0 = REC(i).Center(0)
                D1 = REC(j).Center(0)
                If D1 < D0 Then
                    R = REC(i).Copy
                    REC(i) = REC(j).Copy
                    REC(j) = R.Copy
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each web claims holes whose X lies strictly between the midpoints to its neighbouring webs.
    ''' The outer webs reach without limit outward, and a single web takes every hole. A hole exactly
    ''' on a midpoint goes to no web. Example: webs at 0 and 200 give web 0 the range (−∞, 100)
    ''' and web 1 the range (100, ∞).
    ''' </summary>
    Private Function NeiBuJiSui() As List(Of Shape.Rectangle)()
        Dim MyHolesI(m_WebCenterX.Length - 1) As List(Of Shape.Rectangle)
        Dim Minx As Double
        Dim Maxx As Double
        For i As Integer = 0 To m_WebCenterX.Length - 1
            If m_WebCenterX.Length = 1 Then
                Minx = Double.NegativeInfinity
                Maxx = Double.PositiveInfinity
            ElseIf i = 0 Then
                Minx = Double.NegativeInfinity
                Maxx = (m_WebCenterX(i) + m_WebCenterX(i + 1)) / 2
            ElseIf i = m_WebCenterX.Length - 1 Then
                Minx = (m_WebCenterX(i - 1) + m_WebCenterX(i)) / 2
                Maxx = Double.PositiveInfinity
            Else
                Minx = (m_WebCenterX(i - 1) + m_WebCenterX(i)) / 2
                Maxx = (m_WebCenterX(i) + m_WebCenterX(i + 1)) / 2
            End If
            MyHolesI(i) = New List(Of Shape.Rectangle)
            For j As Integer = 0 To m_Holes.Count - 1
                Dim X As Double = m_Holes(j).Pt(0)
                If X > Minx And X < Maxx Then
                    Dim NewR As New Shape.Rectangle
                    NewR.Center(0) = m_Holes(j).Pt(0)
                    ' Height is measured from the base line at the hole's X, so rows group holes
                    ' by their height above the base line, not by absolute Y.
                    NewR.Center(1) = m_Holes(j).Pt(1) - m_BaseLine.GetMidYFromX(m_Holes(j).Pt(0))
                    NewR.Width = RectangleSize
                    NewR.Height = RectangleSize
                    NewR.TextStringInSide = m_Holes(j).ID
                    MyHolesI(i).Add(NewR)
                End If
            Next
        Next
        NeiBuJiSui = MyHolesI
    End Function

End Class
