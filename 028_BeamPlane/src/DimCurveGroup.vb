Imports System.Math
Imports BeamData
Imports Maths
Imports Entity

''' <summary>
''' Builds a chain of curved dimensions, one for each interval between consecutive stations in
''' DimXi. Each dimension is trimmed between the beam's cross lines at the two ends of its interval,
''' and the text of each is then placed. BaseLine and CenterCurve must be set before GetDim is
''' called; otherwise GetDim returns without output.
''' </summary>
Public Class DimCurveGroup : Inherits Entity.DimAlignedGroup

    ''' <summary>
    ''' Set from the drawing's arrow size. It is used, divided by ScaleK, as the offset of tline1
    ''' and tline2 on the text side.
    ''' </summary>
    Private halfW As Double
    ''' <summary>
    ''' Filled by GetDim with one entry per interval whose dimension line could be trimmed, already
    ''' scaled and shifted to the drawing base point.
    ''' </summary>
    Public AllDimCurve() As Entity.DimCurve
    Private CtrLineK As Double
    Private TotalNUM As Integer
    Private K As Integer
    Private k2 As Double

    Private SControl As SystemData.Datas

    Private pBaseLine As Entity.Pline
    Private pCenterCurve As DataIO.Datas

    Private tmpLine As Entity.Pline
    Private tline1 As Entity.Pline, tline2 As Entity.Pline

    Sub New(ByVal Control As SystemData.Datas, ByVal DimTextReplace() As String, ByVal AllDimKi() As Double, ByVal TextDistance As Double)
        MyBase.New(Control, DimTextReplace, AllDimKi, TextDistance, Nothing)
        SControl = Control

        halfW = SControl.SetDWG.ArrowSize

        If AllDimKi Is Nothing Then Return

    End Sub

    Public Property BaseLine() As Entity.Pline
        Get
            Return pBaseLine
        End Get
        Set(ByVal value As Entity.Pline)
            pBaseLine = value
        End Set
    End Property

    Public Property CenterCurve() As DataIO.Datas
        Get
            Return pCenterCurve
        End Get
        Set(ByVal value As DataIO.Datas)
            pCenterCurve = value
        End Set
    End Property

    Public Sub GetDim(ByVal Edge As PlaneSide, ByVal Exchange As PlaneExchange, ByVal AlignGrid As Boolean)
        If (BaseLine Is Nothing) Or (CenterCurve Is Nothing) Or DimXi Is Nothing Then Return

        ' The dimension line is the base line offset by TextDistance, with the sign choosing the
        ' side. It is extended 100 at both ends so the cross lines still cut it when it is
        ' trimmed.
        Dim tmpLine0 As Entity.Pline = Entity.OffSet.Offset(Me.BaseLine, Math.Abs(TextDistance) * Math.Sign(TextDistance))
        tmpLine0 = tmpLine0.Extend(100, 100)
        Dim tmpLine As Entity.Pline = CenterCurve.GetPLine(CType(Nothing, List(Of DataIO.OffsetData)), Nothing)

        tline1 = Entity.OffSet.Offset(BaseLine, halfW * Math.Sign(TextDistance) / Me.ScaleK) '';矩形文字远近辅助线
        tline2 = Entity.OffSet.Offset(tmpLine0, halfW * Math.Sign(TextDistance) / Me.ScaleK) '';矩形文字远近辅助线

        ' DimNum counts intervals and K counts stations. For example, DimXi = {0, 1500, 3000}
        ' gives DimNum 2 and K 3, so there are two dimensions, 0–1500 and 1500–3000.
        DimNum = UBound(DimXi)

        K = UBound(DimXi) + 1

        Dim tmpLine1(K - 1) As Entity.Pline '中间过渡变量
        For i As Integer = 0 To UBound(DimXi)
            ' Stations are converted to positions measured from the beam's start side. For
            ' example, DimXi(i) = 2500 with BeamStartSideX = 500 gives 2000.
            Dim CtrLineK As Double = DimXi(i) - Edge.Datas.BeamStartSideX
            If AlignGrid = True Then
                tmpLine1(i) = Edge.GetCrossLineAlignGrid(CtrLineK, 0) '' 断开的pline在startx 封口,在endx不封口
            Else
                tmpLine1(i) = Edge.GetCrossLine(CtrLineK, False) '' 断开的pline在startx 封口,在endx不封口
            End If

            ' The cross line is exchanged into plane coordinates before it is extended, so the 100
            ' overreach applies in the same coordinates as the lines it trims.
            tmpLine1(i) = Exchange.CoodinatesExchange(tmpLine1(i))
            tmpLine1(i) = tmpLine1(i).Extend(100, 100)
        Next

        ReDim AllDimCurve(DimNum - 1) '多边形标注个数数组

        ' Gives one override per interval. Preserve keeps the overrides the caller passed, and new
        ' slots stay empty, so those intervals get computed text.
        ReDim Preserve TextReplace(0 To DimNum - 1)
        Dim IndexN As Integer = 0 ''每个dimcurve的标号

        For i As Integer = 0 To (DimNum - 1)

            Dim Dimk As New Entity.DimCurve(SControl)

            Dim PtLeft As Entity.Pline = tmpLine1(i)
            Dim PtRight As Entity.Pline = tmpLine1(i + 1)

            ' All three lines are cut between the cross lines at station i and station i + 1.
            Dimk.DimLine = Entity.GetTrim.Trim(tmpLine0, PtLeft, PtRight)
            Dimk.BaseLine = Entity.GetTrim.Trim(BaseLine.Extend(100, 100), PtLeft, PtRight)
            Dimk.CenterLine = Entity.GetTrim.Trim(tmpLine, PtLeft, PtRight)
            ' An empty override falls back to SControl.DimTextReplace of the interval length. For
            ' example, stations 0 and 1500 give the text for 1500.
            If TextReplace(i) = "" Then
                Dimk.TextReplace = SControl.DimTextReplace(DimXi(i + 1) - DimXi(i))
            Else
                Dimk.TextReplace = TextReplace(i)
            End If

            ' An interval whose dimension line cannot be trimmed is dropped. IndexN counts only
            ' the kept intervals, so after a drop the AllDimCurve index is behind the interval
            ' index i.
            If (Dimk IsNot Nothing) AndAlso (Dimk.DimLine IsNot Nothing) Then
                AllDimCurve(IndexN) = New Entity.DimCurve(SControl)
                ' Converts plane coordinates to drawing coordinates with ScaleK and BasePt. This
                ' is why BaseLineChanged is then set.
                AllDimCurve(IndexN).DimLine = Entity.Pline.ChangeCoordinates(Dimk.DimLine, SControl.ScaleK, SControl.BasePt)
                AllDimCurve(IndexN).BaseLine = Entity.Pline.ChangeCoordinates(Dimk.BaseLine, SControl.ScaleK, SControl.BasePt)
                AllDimCurve(IndexN).CenterLine = Entity.Pline.ChangeCoordinates(Dimk.CenterLine, SControl.ScaleK, SControl.BasePt)

                AllDimCurve(IndexN).BaseLineChanged = True
                AllDimCurve(IndexN).TextReplace = Dimk.TextReplace
                AllDimCurve(IndexN).DimLine1Suppress = Dimk.DimLine1Suppress
                AllDimCurve(IndexN).DimLine2Suppress = Dimk.DimLine2Suppress

                IndexN += 1
            End If
        Next
        ' ChangeLayout walks indices 0 to DimNum - 1, so DimNum must match the shrunk array.
        DimNum = IndexN
        ReDim Preserve AllDimCurve(IndexN - 1)
        ChangeLayout(AllDimCurve)

    End Sub

    ''' <summary>
    ''' Estimates each text's width as characters × DimTextH × TextWidth × 0.7 and compares it with
    ''' its dimension line length in drawing units. For example, "1500" with height 3.5 and width
    ''' factor 0.8 gives 4 × 3.5 × 0.8 × 0.7 = 7.84, so a line shorter than 7.84 gets its text
    ''' moved.
    ''' </summary>
    Private Sub ChangeLayout(ByVal Allk() As Entity.DimCurve)
        Dim tmpLineLength As Double()
        ReDim tmpLineLength(0 To DimNum - 1)
        Dim tmpTextLength As Double()
        ReDim tmpTextLength(0 To DimNum - 1)
        Dim tmpLineLength1 As Double()
        ReDim tmpLineLength1(0 To DimNum - 1)

        For i As Integer = 0 To DimNum - 1
            tmpLineLength(i) = Allk(i).DimLine.Length
        Next

        ' First pass: every text that does not fit moves Left when TextDistance is negative, else
        ' Right. The second pass may override this.
        For i As Integer = 0 To DimNum - 1
            tmpTextLength(i) = Len(Allk(i).TextString) * SControl.SetDWG.DimTextH * SControl.SetDWG.TextWidth * 0.7
            If tmpLineLength(i) < tmpTextLength(i) Then
                If TextDistance < 0 Then
                    Allk(i).TextMoveDir = Entity.TextMoveDirection.Left '尺寸值放到尺寸线的左边(尺寸线基线之内)
                Else
                    Allk(i).TextMoveDir = Entity.TextMoveDirection.Right '尺寸值放到尺寸线的右边(尺寸线基线之外)
                End If
            End If
        Next

        ' Second pass over texts that don't fit. The first one moves Up and the last one Down; a
        ' lone dimension counts as first. A middle text moves Up when the previous line has spare
        ' room and the next text also doesn't fit, Down in the mirrored case, and otherwise takes
        ' the opposite side of the previous one.
        For i As Integer = 0 To DimNum - 1
            If tmpLineLength(i) < tmpTextLength(i) Then
                If i = 0 Then
                    Allk(i).TextMoveDir = Entity.TextMoveDirection.Up
                ElseIf i = (DimNum - 1) Then
                    Allk(i).TextMoveDir = Entity.TextMoveDirection.Down
                Else
                    If (i > 0) Then
                        Dim cond1 As Boolean = ((tmpLineLength(i - 1)) / 2 - tmpTextLength(i - 1) / 2 - tmpTextLength(i)) > 2
                        Dim cond2 As Boolean = ((i < DimNum - 1) AndAlso (tmpLineLength(i + 1) < tmpTextLength(i + 1)))
                        If cond1 And cond2 Then
                            Allk(i).TextMoveDir = Entity.TextMoveDirection.Up
                            Continue For
                        End If
                    End If
                    If (i < DimNum - 1) Then
                        Dim cond1 As Boolean = (tmpLineLength(i + 1) / 2 - tmpTextLength(i + 1) / 2 - tmpTextLength(i)) > 2
                        Dim cond2 As Boolean = ((i > 0) AndAlso (tmpLineLength(i - 1) < tmpTextLength(i - 1)))
                        If cond1 And cond2 Then
                            Allk(i).TextMoveDir = Entity.TextMoveDirection.Down
                            Continue For
                        End If
                    End If
                    ' Only one of these two tests can fire, because both read the previous entry,
                    ' which neither changes. If the previous text moved Up or Down, this text
                    ' keeps its first-pass side.
                    If (i > 0) AndAlso (Allk(i - 1).TextMoveDir = Entity.TextMoveDirection.Left) Then
                        Allk(i).TextMoveDir = Entity.TextMoveDirection.Right
                    End If
                    If (i > 0) AndAlso (Allk(i - 1).TextMoveDir = Entity.TextMoveDirection.Right) Then
                        Allk(i).TextMoveDir = Entity.TextMoveDirection.Left
                    End If
                End If
            End If
        Next
    End Sub
End Class
