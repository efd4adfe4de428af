Imports Bar

Public Class XSpaceLowDeckLow
    Public BasePt As BasePt
    ''' <summary>
    ''' The "0" lists hold the spread data built by GetSpreadData before combining; the lists
    ''' without the suffix are filled only by GetDonut, so GetSpaces must run first.
    ''' </summary>
    Public InWebDonutBar As Bar.Data()
    Public InBoxDonutBar As Bar.Data()
    Public InWebSpace0 As List(Of SpreadData)
    Public InBoxSpace0 As List(Of SpreadData)
    Public InWebSpace As List(Of SpreadData)
    Public InBoxSpace As List(Of SpreadData)
    ''' <summary>
    ''' Union of the box and web lists, built after their drawing centres are set so its entries
    ''' already carry positions.
    ''' </summary>
    Public DeckSpace As List(Of SpreadData)
    Public DimXi As Double()
    Public Bars As Bar.Bars

    ''' <summary>
    ''' Supplies ScaleK for spreading and drawing. GetInBoxSpace also writes SetBar.XBarAlign here,
    ''' so calling it changes that setting for all other users of the same system data.
    ''' </summary>
    Friend MySys As SystemData.Datas
    Public Sub New(ByVal BasePt As BasePt, MySys As SystemData.Datas)
        Me.MySys = MySys
        Me.BasePt = BasePt
        Me.Bars = BasePt.Bars
    End Sub
    Public ReadOnly Property X0() As Double
        Get
            ' Every combined spread is stamped with this value. For example, a base X0 of 10.0
            ' with a start-side offset of 0.5 gives 10.5.
            X0 = BasePt.X0 + BasePt.Edge.Datas.BeamStartSideX
        End Get
    End Property
    Public Overridable Sub GetSpaces()
        GetSpreadData()
        ' Dimension positions are taken from the box and web spreads as they were built, before
        ' GetDonut combines them.
        DimXi = SpreadData.GetDimXi(InBoxSpace0, InWebSpace0, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' 获取箱内下排筋的SpreadData
    ''' </summary>
    Friend Sub GetSpreadData()
        Dim I As Integer
        Dim InWebSpace() As BarSpace = GetInWebSpace(BasePt)
        Dim InBoxSpace() As BarSpace = GetInBoxSpace(BasePt)
        ' Each BarSpace computes its own spread in place before being merged. A Nothing array from
        ' either builder is skipped.
        GetSpreadData(InWebSpace)
        GetSpreadData(InBoxSpace)
        ' Merges the per-gap BarSpace results into SpreadData lists. Either list can come back
        ' Nothing, hence the guards below.
        InWebSpace0 = BarSpace.GetCombineSpaces(InWebSpace)
        InBoxSpace0 = BarSpace.GetCombineSpaces(InBoxSpace)
        If InWebSpace0 IsNot Nothing Then
            For I = 0 To InWebSpace0.Count - 1
                InWebSpace0(I).X0 = X0
            Next I
        End If
        If InBoxSpace0 IsNot Nothing Then
            For I = 0 To InBoxSpace0.Count - 1
                InBoxSpace0(I).X0 = X0
            Next I
        End If
    End Sub
    Friend Sub GetSpreadData(ByRef Space() As BarSpace)
        If Space IsNot Nothing Then
            Dim I As Integer
            For I = 0 To UBound(Space)
                ' Each space uses its own MinSpace. The box halves built in GetInBoxSpace set it
                ' to 0.
                Space(I).GetSpreadData(MySys.ScaleK, Space(I).MinSpace)
            Next I
        End If
    End Sub
    Public Overridable Sub GetDonut()
        ' Combines the raw lists from GetSpreadData. Combine returns a new list and leaves
        ' InBoxSpace0 and InWebSpace0 as they are.
        InBoxSpace = SpreadData.Combine(InBoxSpace0)
        InWebSpace = SpreadData.Combine(InWebSpace0)
        Dim BaseLine As Entity.Pline = GetBaseLine()
        ' The tiny Dy puts the centres practically on the base line itself.
        GetDrawingCenters(InWebSpace, BaseLine, 0.000001)
        GetDrawingCenters(InBoxSpace, BaseLine, 0.000001)
        DeckSpace = SpreadData.Combine(InBoxSpace, InWebSpace)

        ' Points are ordered only after the combined deck list exists, so all three lists are
        ' sorted the same way.
        SpreadData.OrderPt(InWebSpace)
        SpreadData.OrderPt(InBoxSpace)
        SpreadData.OrderPt(DeckSpace)
    End Sub
    Overridable Function GetBaseLine() As Entity.Pline
        Dim MyOutDonutLine As New OutDonutLine(BasePt.OutLine, Bars)
        ' The curve is the low outline through its turn points. Dividing it into 16 pieces lets
        ' any rounded corner become several polyline vertices, and duplicate points are then
        ' cleared.
        Dim MyLine As Shape.Curve = MyOutDonutLine.GetOutLowTurnPoint
        MyLine.DivideNum = 16
        GetBaseLine = MyLine.GetPLine(0.1)
        GetBaseLine = GetBaseLine.ClearPt

        With BasePt.OutLine

            ' With a left radius below 0.001 there is no rounded corner. The first vertex is
            ' dropped and the line is extended at that end so it still spans the left side.
            If .OutSec.LeftR2 < 0.001 Then
                GetBaseLine.Pts.Remove(GetBaseLine.Pts(0))
                GetBaseLine = GetBaseLine.Extend(1, 0)
            End If
            ' Same treatment at the last vertex for a sharp right corner.
            If .OutSec.RightR2 < 0.001 Then
                GetBaseLine.Pts.Remove(GetBaseLine.Pts(GetBaseLine.Pts.Count - 1))
                GetBaseLine = GetBaseLine.Extend(0, 1)
            End If
        End With
    End Function
    Default Public Overridable ReadOnly Property DonutDy(LayerDy As Double) As Double
        Get
            ' Only the size of the layer offset counts, so -0.05 and 0.05 both give 0.05.
            DonutDy = Math.Abs(LayerDy)
        End Get
    End Property
    Friend Sub GetDrawingCenters(ByRef Space As List(Of SpreadData), ByVal BaseLine As Entity.Pline, ByVal Dy As Double)
        If Space Is Nothing Then Exit Sub
        Dim I As Integer
        For I = 0 To Space.Count - 1
            ' Entries without SpreadZi have no bars to place and are skipped.
            If Space(I) IsNot Nothing AndAlso Space(I).SpreadZi IsNot Nothing Then
                Space(I).GetDrawingCenter(BaseLine, Dy, MySys.ScaleK)
            End If
        Next I
    End Sub
    Public Overridable ReadOnly Property DeckXBar0() As Data()
        Get
            DeckXBar0 = Data.GetSectionBars(BasePt.Edge.Datas, Bars.XBar.LowLowXBar, BasePt.X0)
        End Get
    End Property
    Public Overridable ReadOnly Property DeckInWebXBar0() As Data()
        Get
            DeckInWebXBar0 = Data.GetSectionBars(BasePt.Edge.Datas, Bars.XBar.LowLowInWebXBar, BasePt.X0)
        End Get
    End Property
    Friend Function GetInWebSpace(ByVal MyBasePt As BasePt) As BarSpace()
        Dim Ls0 As Double
        Dim Ls As Double
        Dim Ds As Double()
        Dim n As Integer
        Dim MyXbars As Data() = DeckInWebXBar0
        ' Holds at most 101 gaps until it is trimmed at the end.
        GetInWebSpace = New BarSpace(100) {}
        Dim Spaces() As BarSpace = GetInWebSpace
        With MyBasePt
            ' For each web index, the gap measured runs from the X of its left maximum point to
            ' the X of its right maximum point. Both points must exist.
            For I As Integer = 0 To .InLine.BoxNum
                If (Not .WebLeftMaxPt(I) Is Nothing AndAlso .WebLeftMaxPt(I).Pt IsNot Nothing) And _
                        (Not .WebRightMaxPt(I) Is Nothing AndAlso .WebRightMaxPt(I).Pt IsNot Nothing) Then
                    Ds = .WebLeftMaxPt(I).Pt
                    Ls0 = Ds(0)
                    Ds = .WebRightMaxPt(I).Pt
                    Ls = Ds(0)
                    Dim L As Double = Ls - Ls0
                    ' A gap gets bars only if it is wider than one spread spacing. For example, a
                    ' width of 0.6 against a spacing of 0.15 qualifies, and 0.1 does not.
                    If L > MyXbars(0).SpreadSpace Then
                        Spaces(n) = New BarSpace(MyXbars)
                        ' Ends are rounded to three decimals, and both ends are included, so bars
                        ' sit on the web faces.
                        Spaces(n).Zi = FormatNumber(Ls0, 3)
                        Spaces(n).Zj = FormatNumber(Ls, 3)
                        Spaces(n).IncludeZi = True
                        Spaces(n).IncludeZj = True
                        Spaces(n).AlignMode = Alignment.AutoAlign
                        Spaces(n).ConstantSpreadSpaceNum = GetSpread.GetAverageSpaceNum(L, MyXbars(0).SpreadSpace)
                        n += 1
                    End If
                End If
            Next

            ' With no qualifying gap the result is Nothing, which GetSpreadData and the Nothing
            ' checks in the calling code accept.
            If n = 0 Then
                GetInWebSpace = Nothing
            Else
                ReDim Preserve GetInWebSpace(n - 1)
            End If
        End With
    End Function
    ''' <summary>
    ''' 获取箱内下排分布筋的K分布
    ''' </summary>
    Friend Function GetInBoxSpace(ByVal MyBasePt As BasePt) As BarSpace()
        Dim MyXBars As Data() = DeckXBar0
        GetInBoxSpace = New BarSpace(100) {}
        Dim Spaces() As BarSpace = GetInBoxSpace
        Dim A As Double, B As Double
        MyBasePt.Edge.Datas.GetInSectionRange(MyBasePt.X0, MyBasePt.Edge.Datas.Webs(0), A, B)
        Dim L0 As Double = BeamData.OutSec.GetLeftWidth(MyBasePt.Edge, A, MyBasePt.Edge.Datas.OutSec)
        Dim L1 As Double = BeamData.OutSec.GetLeftWidth(MyBasePt.Edge, B, MyBasePt.Edge.Datas.OutSec)
        Dim LeftBoxWidth As Double = BeamData.OutSec.GetLeftWidth(MyBasePt.Edge, A, MyBasePt.Edge.Datas.OutSec)
        Dim RightBoxWidth As Double = BeamData.OutSec.GetLeftWidth(MyBasePt.Edge, B, MyBasePt.Edge.Datas.OutSec)
        With MyBasePt
            Dim MyBoxNum As Integer = .InLine.BoxNum

            ' The alignment is forced to Design before the test below, so Design rules decide how
            ' every box is split.
            MySys.SetBar.XBarAlign = SystemData.SpreadAlignment.Design
            Dim M As Integer = 0
            ' Box NI lies between the right face of web NI and the left face of web NI+1.
            For NI As Integer = 0 To MyBoxNum - 1
                If (Not .WebLeftMaxPt(NI + 1) Is Nothing AndAlso .WebLeftMaxPt(NI + 1).Pt IsNot Nothing) And
                        (Not .WebRightMaxPt(NI) Is Nothing AndAlso .WebRightMaxPt(NI).Pt IsNot Nothing) Then

                    Dim P0 As Double = .WebRightMaxPt(NI).Pt(0)
                    Dim P1 As Double = .WebLeftMaxPt(NI + 1).Pt(0)


                    If MySys.SetBar.XBarAlign = SystemData.SpreadAlignment.Design Then
                        ' On the route side, the box is split at its midpoint. For example, faces
                        ' at 2.0 and 5.5 give P = 3.75. The left half is aligned from the right
                        ' and includes 3.75, and the right half is aligned from the left and
                        ' excludes it, so a bar on the midpoint is placed only once.
                        If .Edge.BeamSite.BeamSideFromRouteSide Then
                            Dim P As Double = FormatNumber((P0 + P1) / 2, 3)
                            Spaces(M) = New BarSpace(MyXBars)
                            Spaces(M).Zi = FormatNumber(P0, 3)
                            Spaces(M).Zj = P
                            Spaces(M).AlignMode = Alignment.FromRightToLeft
                            Spaces(M).IncludeZi = False
                            Spaces(M).IncludeZj = True
                            Spaces(M).MinSpace = 0

                            M += 1
                            Spaces(M) = New BarSpace(MyXBars)
                            Spaces(M).Zi = P
                            Spaces(M).Zj = FormatNumber(P1, 3)
                            Spaces(M).AlignMode = Alignment.FromLeftToRight
                            Spaces(M).IncludeZi = False
                            Spaces(M).IncludeZj = False
                            Spaces(M).MinSpace = 0

                            M += 1
                        Else
                            ' Otherwise the whole box is one space with both faces excluded. It is
                            ' marked OppsiteSpace only when both face coordinates are positive.
                            Spaces(M) = New BarSpace(MyXBars)
                            Spaces(M).Zi = FormatNumber(P0, 3)
                            Spaces(M).Zj = FormatNumber(P1, 3)
                            Spaces(M).AlignMode = Alignment.SpreadAndStrandSpace
                            Spaces(M).IncludeZi = False
                            Spaces(M).IncludeZj = False
                            If P0 > 0 And P1 > 0 Then Spaces(M).OppsiteSpace = True
                            M += 1
                        End If
                    Else
                        ' Alternative split in which neither half includes the midpoint, each
                        ' aligned from its outer web face.
                        Spaces(M) = New BarSpace(MyXBars)
                        Spaces(M).Zi = FormatNumber(P0, 3)
                        Spaces(M).Zj = FormatNumber((P0 + P1) / 2, 3)
                        Spaces(M).AlignMode = Alignment.FromLeftToRight
                        Spaces(M).IncludeZi = False
                        Spaces(M).IncludeZj = False
                        M += 1

                        Spaces(M) = New BarSpace(MyXBars)
                        Spaces(M).Zi = FormatNumber((P0 + P1) / 2, 3)
                        Spaces(M).Zj = FormatNumber(P1, 3)
                        Spaces(M).IncludeZi = False
                        Spaces(M).IncludeZj = False
                        Spaces(M).AlignMode = Alignment.FromRightToLeft
                        M += 1
                    End If
                End If
            Next
            ' When no box qualifies, M is 0 and this leaves an empty array rather than Nothing.
            ReDim Preserve GetInBoxSpace(M - 1)

        End With
    End Function
End Class
