Imports System.Math
Imports DatabaseService
Imports Bar.BarInterferenceCheck
Imports Bar.BarLapSplice
Imports Bar.BarExt
Imports Bar.BarAnchor
Imports BarText = Bar.GetMsg
Imports Maths
Imports Entity
Imports Bar.BarFunc

''' <summary>
''' Shared geometry helpers for bar positions in a section, with no state kept between calls. GetPts
''' flattens bar spread data into points tagged with the bar index, and the GetMidPoint functions
''' find the midpoint of the neighbouring pair of positions around a given coordinate. GetSectionBar
''' and GetSectionBars pick the bars whose length, widened by the net cover, spans a cut position,
''' and return copies. The offset helpers shift polylines or intersect them with horizontal or
''' vertical lines. GetAtPlineDonut stores cumulative lengths on a polyline's vertices and returns
''' the points at given lengths.
''' </summary>
Public Class Method
    ''' <summary>
    ''' Points come out in Space order, then DimCenter order, each with a cloned coordinate array
    ''' and ID set to its bar's Index.
    ''' </summary>
    Public Shared Function GetPts(ByVal Space As List(Of Bar.SpreadData)) As List(Of Entity.Point)
        Dim Pt As Entity.Point
        Dim PtList As List(Of Entity.Point)
        '---------------------------
        PtList = New List(Of Entity.Point)
        For i As Integer = 0 To Space.Count - 1
            For j As Integer = 0 To Space(i).DimCenter.Count - 1
                Pt = New Entity.Point
                Pt.Pt = Space(i).DimCenter(j).Pt.Clone
                '-----------------------
                Pt.ID = Space(i).Bar.Index
                PtList.Add(Pt)
            Next
        Next
        '----------------------------
        Return PtList
    End Function
    ''' <summary>
    ''' Sums each consecutive pair's distances to MidPt and takes the midpoint of the pair with the
    ''' smallest sum. Example: points (0,0), (10,0), (20,0) with MidPt (12,0) give sums 14 and 10,
    ''' so the result is (15,0). An empty or Nothing list returns a copy of MidPt.
    ''' </summary>
    Public Shared Function GetMidPoint(ByVal Pt As List(Of Entity.Point), ByVal MidPt() As Double) As Double()
        Dim Mini, XValue As Double, Index As Integer
        Dim Pt0() As Double
        Pt0 = MidPt.Clone
        If Pt Is Nothing Then Return Pt0
        '------------------------
        Mini = 10000
        If Pt IsNot Nothing AndAlso Pt.Count > 1 Then
            For i As Integer = 0 To Pt.Count - 2
                XValue = Maths.Geometry.Distance(Pt(i).Pt, MidPt) + Maths.Geometry.Distance(Pt(i + 1).Pt, MidPt)
                If Mini > XValue Then Mini = XValue : Index = i
            Next
            '3-)只求出最接近的點
            ReDim Pt0(2) : Pt0(0) = (Pt(Index).Pt(0) + Pt(Index + 1).Pt(0)) / 2.0
            Pt0(1) = (Pt(Index).Pt(1) + Pt(Index + 1).Pt(1)) / 2.0
        End If
        Return Pt0
    End Function
    ''' <summary>
    ''' The Y values go through Maths.Array.MintoMax, and then the first i with Y(i) &lt;= Yk &lt;
    ''' Y(i+1) gives the midpoint. Example: Y = 0, 10, 20 with Yk = 12 gives 15. If Yk lies in no
    ''' gap, including Yk equal to the last value, Yk itself is returned.
    ''' </summary>
    Public Shared Function GetMidPointY(ByVal Pt As List(Of Entity.Point), ByVal Yk As Double) As Double
        Dim Y() As Double, M As Double = Yk
        Dim i As Integer
        '----------------------
        If Pt Is Nothing Then Return M
        ReDim Y(Pt.Count - 1)
        For i = 0 To Pt.Count - 1
            Y(i) = Pt(i).Pt(1)
        Next
        '--------------------------
        Call Maths.Array.MintoMax(Y)
        For i = 0 To UBound(Y) - 1
            If Yk >= Y(i) And Yk < Y(i + 1) Then
                M = (Y(i) + Y(i + 1)) / 2.0 : Exit For
            End If
        Next
        Return M
    End Function
    ''' <summary>
    ''' Same as GetMidPointY but uses the points' x values and Xk.
    ''' </summary>
    Public Shared Function GetMidPointX(ByVal Pt As List(Of Entity.Point), ByVal Xk As Double) As Double
        Dim X() As Double, M As Double = Xk
        Dim i As Integer
        '------------------------
        If Pt Is Nothing Then Return M
        ReDim X(Pt.Count - 1)
        For i = 0 To Pt.Count - 1
            X(i) = Pt(i).Pt(0)
        Next
        '-------------------------
        Call Maths.Array.MintoMax(X)
        For i = 0 To UBound(X) - 1
            If Xk >= X(i) And Xk < X(i + 1) Then
                M = (X(i) + X(i + 1)) / 2.0 : Exit For
            End If
        Next
        Return M
    End Function
    ''' <summary>
    ''' DimXi is not reordered here; the scan takes the first i with DimXi(i) &lt;= Xk &lt;
    ''' DimXi(i+1) in the given order, and returns Xk if no gap matches.
    ''' </summary>
    Public Shared Function GetMidPointX(ByVal DimXi() As Double, ByVal Xk As Double) As Double
        Dim M As Double = Xk
        Dim i As Integer
        '----------------------------
        If DimXi Is Nothing Then Return M
        '---------------------
        For i = 0 To UBound(DimXi) - 1
            If Xk >= DimXi(i) And Xk < DimXi(i + 1) Then
                M = (DimXi(i) + DimXi(i + 1)) / 2.0 : Exit For
            End If
        Next
        Return M
    End Function
    ''' <summary>
    ''' X0 is clamped to the range 0.1 to BeamL - 0.1. Each bar's span is widened at both ends by
    ''' BeamNetCover plus 0.001 and tested with strict comparisons. Example: StartXi 100, EndXi 300
    ''' and cover 4 give the open interval 95.999 to 304.001, so X0 = 96 matches. The result is a
    ''' copy of the first match, or Nothing.
    ''' </summary>
    Public Shared Function GetSectionBar(ByVal Bar() As Bar.Data, ByVal X0 As Double, ByVal BeamL As Double) As Bar.Data
        Dim Bar1 As Bar.Data = Nothing
        If X0 < 0.1 Then X0 = 0.1
        If X0 > BeamL - 0.1 Then X0 = BeamL - 0.1
        If Bar Is Nothing Then Return Bar1
        '------------------------------------
        For i As Integer = 0 To UBound(Bar)
            Dim StartX0, EndX0 As Double
            StartX0 = Bar(i).StartXi - Bar(i).BarSet.BeamNetCover - 0.001
            EndX0 = Bar(i).EndXi + Bar(i).BarSet.BeamNetCover + 0.001
            If X0 > StartX0 And X0 < EndX0 Then
                Bar1 = Bar(i).Copy
                Exit For
            End If
        Next
        Return Bar1
    End Function
    ''' <summary>
    ''' Uses the same span test as GetSectionBar but collects a copy of every match, growing the
    ''' array by one per hit; it returns Nothing when no bar matches.
    ''' </summary>
    Public Shared Function GetSectionBars(ByVal Bar() As Bar.Data, ByVal X0 As Double, ByVal BeamL As Double) As Bar.Data()
        Dim CountValue As Integer
        Dim Bar1() As Bar.Data = Nothing, Start, Fin As Double
        If X0 < 0.1 Then X0 = 0.1
        If X0 > BeamL - 0.1 Then X0 = BeamL - 0.1
        CountValue = 0
        If Bar Is Nothing Then Return Bar1
        '---------------------------------
        For i As Integer = 0 To UBound(Bar)
            Start = Bar(i).StartXi - Bar(i).BarSet.BeamNetCover - 0.001
            Fin = Bar(i).EndXi + Bar(i).BarSet.BeamNetCover + 0.001
            If X0 > Start And X0 < Fin Then ReDim Preserve Bar1(CountValue) : Bar1(CountValue) = Bar(i).Copy : CountValue += 1
        Next
        If CountValue > 0 Then
            ReDim Preserve Bar1(CountValue - 1)
        Else
            Bar1 = Nothing
        End If
        Return Bar1
    End Function
    ''' <summary>
    ''' Builds a new polyline with x copied and y shifted by DY; only the first two coordinates are
    ''' set and Pline1 is not changed.
    ''' </summary>
    Public Shared Function VOffset(ByVal Pline1 As Entity.Pline, ByVal DY As Double) As Entity.Pline
        Dim Pts1 As Entity.Pline
        '-----------------------------
        Pts1 = New Entity.Pline
        For i As Integer = 0 To Pline1.PtNum - 1
            Dim Pt As New Entity.Point
            Pt.Pt(0) = Pline1.Pts(i).Pt(0)
            Pt.Pt(1) = Pline1.Pts(i).Pt(1) + DY
            Pts1.Pts.Add(Pt)
        Next
        Return Pts1
    End Function
    ''' <summary>
    ''' Returns whatever Entity.Cross.GetIntersection gives for Line1 and the horizontal line from
    ''' Entity.Line.GetHLine at Yk.
    ''' </summary>
    Public Shared Function VOffsetPt(ByVal Line1 As Entity.Pline, ByVal Yk As Double) As Double()
        Dim Line2 As Entity.Line
        Dim Pt() As Double
        '----------------------------------
        Line2 = Entity.Line.GetHLine(Yk)
        Pt = Entity.Cross.GetIntersection(Line1, Line2)
        Return Pt
    End Function
    Public Shared Function VOffsetPt(ByVal Line1 As Entity.Line, ByVal Yk As Double) As Double()
        Dim Line2 As Entity.Line
        Dim Pt() As Double
        Line2 = Entity.Line.GetHLine(Yk)
        Pt = Entity.Cross.GetIntersection(Line1, Line2)
        Return Pt
    End Function
    Public Shared Function HOffset(ByVal Pline1 As Entity.Pline, ByVal DX As Double) As Entity.Pline
        Dim Pts1 As Entity.Pline
        '-----------------------------
        Pts1 = New Entity.Pline
        For i As Integer = 0 To Pline1.PtNum - 1
            Dim Pt As New Entity.Point
            Pt.Pt(0) = Pline1.Pts(i).Pt(0) + DX
            Pt.Pt(1) = Pline1.Pts(i).Pt(1)
            Pts1.Pts.Add(Pt)
        Next
        Return Pts1
    End Function
    ''' <summary>
    ''' Intersects Line1 with a vertical segment at xk that runs from y = -1000 to y = 1000.
    ''' </summary>
    Public Shared Function HOffsetPt(ByVal Line1 As Entity.Pline, ByVal xk As Double) As Double()
        Dim Line2 As New Entity.Line
        Dim Pt() As Double
        Line2.Pt1(0) = xk
        Line2.Pt1(1) = -1000
        Line2.Pt2(0) = xk
        Line2.Pt2(1) = 1000
        Pt = Entity.Cross.GetIntersection(Line1, Line2)
        Return Pt
    End Function
    Public Shared Function HOffsetPt(ByVal Line1 As Entity.Line, ByVal xk As Double) As Double()
        Dim Line2 As New Entity.Line
        Dim Pt() As Double
        Line2.Pt1(0) = xk
        Line2.Pt1(1) = -1000
        Line2.Pt2(0) = xk
        Line2.Pt2(1) = 1000
        Pt = Entity.Cross.GetIntersection(Line1, Line2)
        Return Pt
    End Function
    ''' <summary>
    ''' Writes each vertex's cumulative length into its Mile, so PL itself is changed. Example:
    ''' vertices (0,0), (3,4), (3,10) get Mile values 0, 5 and 11. Each Li entry is then passed to
    ''' PL.GetMidPoint, giving one point per entry in Li order.
    ''' </summary>
    Public Shared Function GetAtPlineDonut(ByVal PL As Entity.Pline, ByVal Li() As Double) As List(Of Entity.Point)
        Dim L000, SumL As Double, Pt As Entity.Point, PtList As List(Of Entity.Point)
        '----------------------------------
        PL.Pts(0).Mile = 0.0
        For i As Integer = 1 To PL.Pts.Count - 1
            L000 = Maths.Geometry.Distance(PL.Pts(i - 1).Pt, PL.Pts(i).Pt) : SumL += L000
            PL.Pts(i).Mile = SumL
        Next
        '--------------------------
        PtList = New List(Of Entity.Point)
        For i As Integer = 0 To UBound(Li)
            Pt = New Entity.Point
            Pt.Pt = PL.GetMidPoint(Li(i))
            PtList.Add(Pt)
        Next
        Return PtList
    End Function
    '2014/04/03 
    Public Sub New()

    End Sub
End Class
