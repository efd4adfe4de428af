Imports Entity
Imports Shape
Imports System.Windows.Forms

''' <summary>
''' Holds the spread of one bar group along a section line: the range Zi to Zj, the bar
''' positions worked out from it, and the points derived from them for drawing and dimensioning.
''' GetSpreadZi must run first, because GetDrawingCenter and GetDrawingZi read SpreadZi. The
''' shared Combine, CombineSame, GetDimXi and OrderPt methods then work on lists of these
''' objects.
''' </summary>
Public Class SpreadData
    Public StartX As Double
    ''' <summary>
    ''' Right end of the section range. GetSpreadZi pulls the last bar inward when Zj plus
    ''' OutDiameter/1000 lies within 0.5 of this value.
    ''' </summary>
    Public EndX As Double
    ''' <summary>
    ''' Full spread before any thinning, sorted ascending. For a group with a 水平居中 child it
    ''' keeps every half-spaced position. Otherwise it is a copy of SpreadZi.
    ''' </summary>
    Public BaseSpreadZi As Double()
    ''' <summary>
    ''' Final bar positions along the section, sorted ascending. It stays Nothing until
    ''' GetSpreadZi produces a spread.
    ''' </summary>
    Public SpreadZi As Double()
    ''' <summary>
    ''' Filled by GetDrawingZi with one entry per drawn bar, so paired bars give twice as many
    ''' entries as SpreadZi.
    ''' </summary>
    Public CenterZi As Double()
    Public DrawingZi As Double()
    ''' <summary>
    ''' Points where bar symbols are drawn, built by GetDrawingCenter. Paired bars give two
    ''' points per position.
    ''' </summary>
    Public DrawingCenter As List(Of Point)
    ''' <summary>
    ''' Points used for dimensioning. For side-by-side pairs there is one point per position, at
    ''' the pair's centre. In every other case these are the same Point objects as in
    ''' DrawingCenter.
    ''' </summary>
    Public DimCenter As List(Of Point)
    Public IncludeZi As Boolean
    Public IncludeZj As Boolean
    Public LayerY As Double
    ''' <summary>
    ''' Recomputed from the children on each call of GetSpreadZi, GetDrawingCenter or
    ''' GetDrawingZi. It is True when any child has layer BarLayer.水平居中.
    ''' </summary>
    Private _IsMiddleLayer As Boolean
    ''' <summary>
    ''' True when any child has layer BarLayer.水平并列. It triggers the end inset in GetSpreadZi
    ''' and the left shift in both drawing methods.
    ''' </summary>
    Private _HaveHLayer As Boolean
    Public Bar As Data
    Sub New(ByVal Bar As Data)
        Me.Bar = Bar
    End Sub
    Sub New()
    End Sub
    Property X0() As Double
    Property Enabled As Boolean
    Property AlignMode As Alignment
    Property OppsiteSpace As Boolean

    Property Zi As Double
    Property Zj As Double
    ReadOnly Property Dz As Double
        Get
            Return Zj - Zi
        End Get
    End Property
    ReadOnly Property BarDiameter As Integer
        Get
            Return Bar.Diameter
        End Get
    End Property
    ReadOnly Property BarIndex As String
        Get
            Return Bar.Index
        End Get
    End Property
    Property MinSpace As Double
    ReadOnly Property TheDouble As DoubleBarIndex
        Get
            Return Bar.TheDouble
        End Get
    End Property
    ReadOnly Property Layer As BarLayer
        Get
            Return Bar.Layer
        End Get
    End Property

    ReadOnly Property SpreadSpace As Double
        Get
            Return Bar.SpreadSpace
        End Get
    End Property
    ''' <summary>
    ''' Parent and Child return Nothing when no Bar is set. GetHCenter and GetULayerBar treat
    ''' that the same as having no children.
    ''' </summary>
    ReadOnly Property Parent() As Data
        Get
            If Me.Bar IsNot Nothing Then
                Return Me.Bar.Parent
            Else
                Return Nothing
            End If
        End Get
    End Property
    ReadOnly Property Child() As List(Of Data)
        Get
            If Me.Bar IsNot Nothing Then
                Return Me.Bar.Child
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' For a group with a 水平居中 child, GetSpreadZi doubles this value in place. A second call of
    ''' GetSpreadZi therefore doubles it again.
    ''' </summary>
    Property ConstantSpreadSpaceNum As Integer
    ''' <summary>
    ''' Positions of the parent's spread. When this and a parent are both present, GetSpreadZi
    ''' takes this group's positions from them instead of spreading afresh.
    ''' </summary>
    Property ParentSpreadXi As Double()

    ''' <summary>
    ''' Works out SpreadZi in one of three ways. A group with a 水平居中 child spreads at half
    ''' spacing and keeps part of the result. A child with ParentSpreadXi picks from the
    ''' parent's positions. Any other group spreads on its own at Bar.SpreadSpace. Zi, Zj, EndX,
    ''' AlignMode and the include flags must be set before the call. If no spread results,
    ''' SpreadZi keeps whatever it held before.
    ''' </summary>
    Public Sub GetSpreadZi(ByVal MinSpace As Double, Optional ByVal GetDoubleSide As Boolean = True)

        '计算钢筋的中心坐标
        If Dz = 0 Then Exit Sub
        '1.获取基本参数布筋中心坐标
        Dim BaseZi, BaseZj As Double
        Dim Spreader As GetSpread
        BaseZi = Zi
        BaseZj = Zj
        _IsMiddleLayer = GetHCenter()
        _HaveHLayer = GetULayerBar()

        ' When this bar or a child is a side-by-side pair, an end that lies within 0.5 of
        ' StartX or EndX (after allowing OutDiameter/1000) is moved inward by
        ' OutDiameter/1000. Example:
        ' OutDiameter 25 gives BaseZi = Zi + 0.025. With EndX 10 and Zj 9.8, 10 - 9.825 =
        ' 0.175 < 0.5, so BaseZj = 9.775.
        If (Bar.TheDouble = DoubleBarIndex.水平并列 Or _HaveHLayer) And GetDoubleSide Then
            If Zi - Bar.OutDiameter / 1000 - StartX < 0.5 Then
                BaseZi = Zi + Bar.OutDiameter / 1000
            End If
            If EndX - (Zj + Bar.OutDiameter / 1000) < 0.5 Then
                BaseZj = Zj - Bar.OutDiameter / 1000
            End If
        End If

        Spreader = New GetSpread(BaseZi, BaseZj, AlignMode)
        Spreader.MinSpreadSpace = Bar.MinSpreadSpace
        Spreader.OppsiteSpace = OppsiteSpace

        Dim CSpreadZi As Double() = Nothing
        ' Either the fixed bar count is doubled or the spacing is halved; for example,
        ' SpreadSpace 0.2 spreads at 0.1. BaseSpreadZi keeps the full half-spaced set.
        ' GetOddSpreadZi keeps the first and last entries plus the indices that
        ' Maths.Algebra.EvenNumber accepts.
        If _IsMiddleLayer Then
            If ConstantSpreadSpaceNum > 0 Then
                ConstantSpreadSpaceNum *= 2
            Else
                Spreader.SpreadSpace = Bar.SpreadSpace / 2
            End If
            CSpreadZi = Spreader.GetSpreadXi(IncludeZi, IncludeZj, ConstantSpreadSpaceNum, MinSpace)
            If CSpreadZi IsNot Nothing Then
                BaseSpreadZi = CSpreadZi
                CSpreadZi = GetOddSpreadZi(BaseSpreadZi)
            End If
        ElseIf ParentSpreadXi IsNot Nothing And Parent IsNot Nothing Then
            If Bar.Layer = BarLayer.水平居中 Then
                CSpreadZi = GetEvenSpreadZi(ParentSpreadXi)
            Else
                CSpreadZi = GetRelevantSpreadZi(ParentSpreadXi)
            End If
            If CSpreadZi IsNot Nothing Then BaseSpreadZi = DirectCast(CSpreadZi.Clone, Double())
        Else
            Spreader.SpreadSpace = Bar.SpreadSpace
            CSpreadZi = Spreader.GetSpreadXi(IncludeZi, IncludeZj, ConstantSpreadSpaceNum, MinSpace)
            If CSpreadZi IsNot Nothing Then BaseSpreadZi = DirectCast(CSpreadZi.Clone, Double())
        End If
        If CSpreadZi Is Nothing Then Exit Sub

        ' Both arrays are sorted ascending. SpreadZi gets its own copy rather than sharing
        ' storage with the local result.
        Maths.Array.MintoMax(CSpreadZi)
        Maths.Array.MintoMax(BaseSpreadZi)
        SpreadZi = DirectCast(CSpreadZi.Clone, Double())
    End Sub

    ''' <summary>
    ''' Linear scan of Child. A Nothing or empty Child gives False.
    ''' </summary>
    Private Function GetHCenter() As Boolean
        Dim Result As Boolean = False
        If Child IsNot Nothing AndAlso Child.Count > 0 Then
            For I As Integer = 0 To Child.Count - 1
                If Child.Item(I).Layer = BarLayer.水平居中 Then
                    Result = True
                    Exit For
                End If
            Next
        End If
        Return Result
    End Function
    Private Function GetULayerBar() As Boolean
        Dim Result As Boolean = False
        If Child IsNot Nothing AndAlso Child.Count > 0 Then
            For I As Integer = 0 To Child.Count - 1
                If Child.Item(I).Layer = BarLayer.水平并列 Then
                    Result = True
                    Exit For
                End If
            Next
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Keeps index 0, the last index and every index where Maths.Algebra.EvenNumber is True,
    ''' packs them at the front and trims the array. An empty input gives Nothing. A two-element
    ''' input keeps both ends.
    ''' </summary>
    Private Function GetOddSpreadZi(ByVal Zi As Double()) As Double()
        Dim N As Integer = 0
        Dim Cpt(UBound(Zi)) As Double
        For I As Integer = 0 To UBound(Zi)
            If I = 0 Or I = UBound(Zi) Or Maths.Algebra.EvenNumber(I) = True Then
                Cpt(N) = Zi(I)
                N += 1
            End If
        Next
        If N > 0 Then
            ReDim Preserve Cpt(N - 1)
        Else
            Cpt = Nothing
        End If
        Return Cpt
    End Function
    ''' <summary>
    ''' Scans only the interior indices 1 to UBound-1 and keeps those where EvenNumber is False,
    ''' so the two end positions are never taken. Inputs with fewer than three entries give
    ''' Nothing.
    ''' </summary>
    Private Function GetEvenSpreadZi(ByVal Zi As Double()) As Double()
        Dim N As Integer = 0
        Dim Cpt(UBound(Zi)) As Double
        For I As Integer = 1 To UBound(Zi) - 1
            If Maths.Algebra.EvenNumber(I) = False Then
                Cpt(N) = Zi(I)
                N += 1
            End If
        Next
        If N > 0 Then
            ReDim Preserve Cpt(N - 1)
        Else
            Cpt = Nothing
        End If
        Return Cpt
    End Function
    ''' <summary>
    ''' When this bar uses the parent's spacing, it returns an unchanged copy of the parent
    ''' positions. Otherwise the range is trimmed by 0.75 of the parent spacing at the end
    ''' opposite the alignment, or at both ends for other modes. The trimmed range, this bar's
    ''' SpreadSpace and the parent positions then go to HookSpread.RemoveSpreadXi. Example:
    ''' parent positions 0 to 2 at spacing 0.2 with Left alignment give the range 0 to 1.85.
    ''' </summary>
    Private Function GetRelevantSpreadZi(ByVal Xi As Double()) As Double()

        If Bar.SpreadSpace = Bar.Parent.SpreadSpace Then Return DirectCast(Xi.Clone, Double())
        Dim IndexNewZi, IndexNewZj As Double
        If AlignMode = Alignment.Left Then
            IndexNewZi = Xi(0)
            IndexNewZj = Xi(UBound(Xi)) - Bar.Parent.SpreadSpace * 0.75
        ElseIf AlignMode = Alignment.Right Then
            IndexNewZi = Xi(0) + Bar.Parent.SpreadSpace * 0.75
            IndexNewZj = Xi(UBound(Xi))
        Else
            IndexNewZi = Xi(0) + Bar.Parent.SpreadSpace * 0.75
            IndexNewZj = Xi(UBound(Xi)) - Bar.Parent.SpreadSpace * 0.75
        End If
        Return HookSpread.RemoveSpreadXi(SpreadSpace, Xi, IndexNewZi, IndexNewZj)

    End Function

    ''' <summary>
    ''' The symbol radius grows with the scale. ScaleK 20 gives 0.15 + 0.2 = 0.35, and the
    ''' drawing code divides this by ScaleK, so bars are offset by 0.0175.
    ''' </summary>
    Default ReadOnly Property DonutRadius(ByVal ScaleK As Double) As Double
        Get
            Return 0.15 + 0.01 * ScaleK
        End Get
    End Property
    ''' <summary>
    ''' Turns SpreadZi into points: each Y comes from BaseLine.GetMidYFromX at the position and
    ''' is then shifted by DY. TheDouble is tested before Layer, so a bar that is itself a pair
    ''' is drawn as a pair whatever its layer. Both lists are rebuilt on each call, except when
    ''' SpreadZi is Nothing or empty, in which case they are left as they were.
    ''' </summary>
    Public Sub GetDrawingCenter(ByVal BaseLine As Pline, ByVal DY As Double, ByVal ScaleK As Double)
        '计算钢筋的中心坐标
        If SpreadZi Is Nothing Then Exit Sub
        If SpreadZi.Length = 0 Then Exit Sub
        DrawingCenter = New List(Of Point)
        DimCenter = New List(Of Point)
        ' A ScaleK below 0.01, including zero or a negative value, is replaced by 20. This
        ' keeps every division by ScaleK finite.
        If ScaleK < 0.01 Then
            ScaleK = 20
        End If
        _IsMiddleLayer = GetHCenter()
        _HaveHLayer = GetULayerBar()

        Dim II As Integer
        Dim Pt As Point
        Dim Y As Double
        ' Side-by-side pair: two drawing points sit r/ScaleK either side of the position, and
        ' a single dimension point sits on the position. Example: at ScaleK 20, position 5.0
        ' is drawn at 4.9825 and 5.0175.
        If TheDouble = DoubleBarIndex.水平并列 Then
            '水平并列
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II) - DonutRadius(ScaleK) / ScaleK
                Pt.Pt(1) = Y + DY
                DrawingCenter.Add(Pt)
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II) + DonutRadius(ScaleK) / ScaleK
                Pt.Pt(1) = Y + DY
                DrawingCenter.Add(Pt)
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = Y + DY
                DimCenter.Add(Pt)
            Next
        ElseIf TheDouble = DoubleBarIndex.上下叠置 Then
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = Y + DY
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)

                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = Y + DY + Math.Sign(DY) * DonutRadius(ScaleK) / ScaleK * 2
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)
            Next
        ElseIf Layer = BarLayer.独立无父系 And _HaveHLayer Then
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II) - DonutRadius(ScaleK) / ScaleK
                Pt.Pt(1) = Y + DY
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)

            Next
        ElseIf Bar.Parent IsNot Nothing And Layer = BarLayer.水平并列 Then
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II) + DonutRadius(ScaleK) / ScaleK
                Pt.Pt(1) = Y + DY
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)
            Next
        ElseIf Layer = BarLayer.之上 Then
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = Y + DY + DonutRadius(ScaleK) / ScaleK * 2
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)
            Next
        ElseIf Layer = BarLayer.之下 Then
            For II = 0 To UBound(SpreadZi)
                Y = BaseLine.GetMidYFromX(SpreadZi(II))

                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = Y + DY - DonutRadius(ScaleK) / ScaleK * 2
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)
            Next
        Else
            For II = 0 To UBound(SpreadZi)
                Pt = New Point
                Pt.Pt(0) = SpreadZi(II)
                Pt.Pt(1) = BaseLine.GetMidYFromX(SpreadZi(II)) + DY
                DrawingCenter.Add(Pt)
                DimCenter.Add(Pt)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gives only the horizontal positions of drawn bars. It uses its own radius, 0.1 +
    ''' 0.01*ScaleK, so ScaleK 20 gives 0.3 and an offset of 0.015. It has no 之上 or 之下 case;
    ''' those layers fall into the last branch.
    ''' </summary>
    Public Sub GetDrawingZi(ByVal ScaleK As Double)
        If SpreadZi Is Nothing Then Exit Sub
        If SpreadZi.Length = 0 Then Exit Sub

        If ScaleK < 0.01 Then
            ScaleK = 20
        End If
        Dim DonutRadius As Double = 0.1 + 0.01 * ScaleK

        _IsMiddleLayer = GetHCenter()
        _HaveHLayer = GetULayerBar()
        Dim II As Integer
        ' Side-by-side: CenterZi holds two entries per position, left then right, and
        ' DrawingZi refers to the same array. Example: SpreadZi {1, 2} at ScaleK 20 gives
        ' {0.985, 1.015, 1.985, 2.015}.
        If TheDouble = DoubleBarIndex.水平并列 Then
            ReDim CenterZi(UBound(SpreadZi) * 2 + 1)
            For II = 0 To UBound(SpreadZi)
                CenterZi(2 * II) = SpreadZi(II) - DonutRadius / ScaleK
                CenterZi(2 * II + 1) = SpreadZi(II) + DonutRadius / ScaleK
            Next
            DrawingZi = CenterZi
        ElseIf TheDouble = DoubleBarIndex.上下叠置 Then
            ReDim DrawingZi(UBound(SpreadZi) * 2 + 1)
            ReDim CenterZi(UBound(SpreadZi) * 2 + 1)
            For II = 0 To UBound(SpreadZi)
                CenterZi(2 * II) = SpreadZi(II)
                CenterZi(2 * II + 1) = SpreadZi(II)
                DrawingZi(2 * II) = SpreadZi(II) - DonutRadius / ScaleK
                DrawingZi(2 * II + 1) = SpreadZi(II) + DonutRadius / ScaleK
            Next
        ElseIf Layer = BarLayer.独立无父系 And _HaveHLayer Then
            ReDim CenterZi(UBound(SpreadZi))
            For II = 0 To UBound(SpreadZi)
                CenterZi(II) = SpreadZi(II) - DonutRadius / ScaleK
            Next
            DrawingZi = CenterZi
        ElseIf Bar.Parent IsNot Nothing And Layer = BarLayer.水平并列 Then
            ReDim CenterZi(UBound(SpreadZi))
            For II = 0 To UBound(SpreadZi)
                CenterZi(II) = SpreadZi(II) + DonutRadius / ScaleK
            Next
            DrawingZi = CenterZi
        Else
            CenterZi = SpreadZi
            DrawingZi = CenterZi
        End If
    End Sub

    ''' <summary>
    ''' Copies the range, X0, alignment, include flags and Bar reference, and clones SpreadZi
    ''' and CenterZi. DimCenter and DrawingCenter stay the same lists as in the source.
    ''' BaseSpreadZi, DrawingZi, MinSpace, Enabled, OppsiteSpace, ConstantSpreadSpaceNum and
    ''' ParentSpreadXi are not carried over.
    ''' </summary>
    Public Function Copy() As SpreadData
        Dim NewZi As New SpreadData()
        NewZi.Zi = Zi
        NewZi.Zj = Zj
        NewZi.StartX = StartX
        NewZi.EndX = EndX
        NewZi.AlignMode = AlignMode
        NewZi.Bar = Bar

        NewZi.X0 = X0
        NewZi.IncludeZi = IncludeZi
        NewZi.IncludeZj = IncludeZj
        If SpreadZi IsNot Nothing Then NewZi.SpreadZi = DirectCast(SpreadZi.Clone, Double())
        If CenterZi IsNot Nothing Then NewZi.CenterZi = DirectCast(CenterZi.Clone, Double())
        If DimCenter IsNot Nothing Then NewZi.DimCenter = DimCenter
        If DrawingCenter IsNot Nothing Then NewZi.DrawingCenter = DrawingCenter
        Return NewZi
    End Function
    ''' <summary>
    ''' Merges groups that share a BarIndex into one SpreadData each. The first item of a group
    ''' is copied and the rest are folded in with the pairwise Combine. Grouping uses BarIndex
    ''' only, not diameter. A Nothing or empty list gives Nothing. Example: indexes A, B, A give
    ''' two results, one of which holds both A spreads.
    ''' </summary>
    Public Overloads Shared Function Combine(ByVal Spaces As List(Of SpreadData)) As List(Of SpreadData)
        If Spaces Is Nothing Then Return Nothing
        If Spaces.Count = 0 Then Return Nothing
        ' Indexes are gathered, trimmed to the count, then passed through
        ' Maths.Array.RejectSame to get the list used for grouping.
        Dim Indexs(1000) As String
        Dim I As Integer, J As Integer, M As Integer = 0
        Dim Z As SpreadData, Z1 As SpreadData
        For I = 0 To Spaces.Count - 1
            Indexs(M) = Spaces(I).BarIndex
            M += 1
        Next
        ReDim Preserve Indexs(M - 1)
        Indexs = Maths.Array.RejectSame(Indexs)
        Dim SameDiam(UBound(Indexs)) As List(Of SpreadData)
        For J = 0 To UBound(Indexs)
            SameDiam(J) = New List(Of SpreadData)
            For I = 0 To Spaces.Count - 1
                If Spaces(I).BarIndex = Indexs(J) Then
                    SameDiam(J).Add(Spaces(I))
                End If
            Next
        Next
        Dim Zi As New List(Of SpreadData)
        For J = 0 To UBound(SameDiam)
            Z = Nothing
            For I = 0 To SameDiam(J).Count - 1
                If I = 0 Then
                    Z = SameDiam(J)(I).Copy
                Else
                    Z1 = SameDiam(J)(I)
                    Z = Combine(Z, Z1)
                End If
            Next
            Zi.Add(Z)
        Next
        Return Zi
    End Function
    ''' <summary>
    ''' Joins the two lists, either of which may be Nothing, and merges the result by BarIndex.
    ''' If both are empty the result is Nothing.
    ''' </summary>
    Public Overloads Shared Function Combine(ByVal SpaceA As List(Of SpreadData), ByVal SpaceB As List(Of SpreadData)) As List(Of SpreadData)
        Dim I As Integer
        Dim cpSpace As New List(Of SpreadData)
        If SpaceA IsNot Nothing Then
            For I = 0 To SpaceA.Count - 1
                cpSpace.Add(SpaceA.Item(I))
            Next
        End If
        If SpaceB IsNot Nothing Then
            For I = 0 To SpaceB.Count - 1
                cpSpace.Add(SpaceB.Item(I))
            Next
        End If
        Return Combine(cpSpace)
    End Function
    ''' <summary>
    ''' Moves from SpaceB every group whose BarIndex and diameter match a group in SpaceA,
    ''' merges them into SpaceA by BarIndex, and leaves only unmatched groups in SpaceB. Both
    ''' lists are replaced through ByRef. Example: SpaceA {1/25} and SpaceB {1/25, 2/20} end as
    ''' one merged group 1 in SpaceA and {2/20} in SpaceB.
    ''' </summary>
    Public Overloads Shared Sub CombineSame(ByRef SpaceA As List(Of SpreadData), ByRef SpaceB As List(Of SpreadData))
        Dim cList As New List(Of SpreadData)
        '1.GetEnabled
        Dim I As Integer
        ' Enabled is set on every SpaceB item first, so a flag left over from an earlier call
        ' cannot hide a group. After that it marks which items have not yet been taken.
        If SpaceB IsNot Nothing Then
            For I = 0 To SpaceB.Count - 1
                If SpaceB(I) IsNot Nothing Then
                    SpaceB(I).Enabled = True
                End If
            Next
        End If
        '2.GetCombine
        If SpaceA IsNot Nothing AndAlso SpaceB IsNot Nothing Then
            Dim J As Integer, D1 As String, BarIndex As String, BarD As Integer
            For J = 0 To SpaceA.Count - 1
                If SpaceA(J) IsNot Nothing Then
                    BarIndex = SpaceA(J).BarIndex
                    BarD = SpaceA(J).Bar.Diameter
                    For I = 0 To SpaceB.Count - 1
                        If SpaceB(I) IsNot Nothing AndAlso SpaceB(I).Enabled Then
                            D1 = SpaceB(I).BarIndex
                            Dim Diam As Integer = SpaceB(I).Bar.Diameter
                            If _
                                BarIndex = D1 And BarD = Diam Then
                                cList.Add(SpaceB(I))
                                ' Clearing Enabled means a SpaceB item is taken only once,
                                ' even when several SpaceA groups match it.
                                SpaceB(I).Enabled = False
                            End If
                        End If
                    Next
                End If
            Next
        End If
        '3.Combine and get new SpaceB 
        If cList IsNot Nothing AndAlso cList.Count > 0 Then
            ' SpaceA is re-merged only when something was moved; otherwise it is left as it
            ' was, including when it is Nothing.
            If SpaceA Is Nothing Then SpaceA = New List(Of SpreadData)
            For I = 0 To cList.Count - 1
                SpaceA.Add(cList(I))
            Next
            SpaceA = Combine(SpaceA)
        End If
        Dim CpSpace As New List(Of SpreadData)
        If SpaceB IsNot Nothing Then
            For I = 0 To SpaceB.Count - 1
                If SpaceB(I) IsNot Nothing AndAlso SpaceB(I).Enabled Then
                    CpSpace.Add(SpaceB(I))
                End If
            Next
        End If
        ' SpaceB ends as a new list of the unmatched items, or Nothing when none remain.
        SpaceB = Nothing
        If CpSpace IsNot Nothing AndAlso CpSpace.Count > 0 Then SpaceB = CpSpace

    End Sub
    ''' <summary>
    ''' The result starts as a copy of SpaceA. The position and centre arrays of both inputs are
    ''' joined with Maths.Array.AddArray. New point lists receive SpaceA's points and then
    ''' SpaceB's, so neither input's lists are modified. The joined arrays are not re-sorted.
    ''' </summary>
    Public Overloads Shared Function Combine(ByVal SpaceA As SpreadData, ByVal SpaceB As SpreadData) As SpreadData
        Dim N As New SpreadData
        If SpaceA IsNot Nothing Then N = SpaceA.Copy
        N.SpreadZi = Maths.Array.AddArray(SpaceA.SpreadZi, SpaceB.SpreadZi)
        N.CenterZi = Maths.Array.AddArray(SpaceA.CenterZi, SpaceB.CenterZi)
        N.DrawingCenter = New List(Of Point)
        N.DimCenter = New List(Of Point)

        Dim I As Integer
        If SpaceA.DrawingCenter IsNot Nothing Then
            For I = 0 To SpaceA.DrawingCenter.Count - 1
                N.DrawingCenter.Add(SpaceA.DrawingCenter(I))
            Next

        End If

        If SpaceB.DrawingCenter IsNot Nothing Then
            For I = 0 To SpaceB.DrawingCenter.Count - 1
                N.DrawingCenter.Add(SpaceB.DrawingCenter(I))
            Next
        End If
        If SpaceA.DimCenter IsNot Nothing Then
            For I = 0 To SpaceA.DimCenter.Count - 1
                N.DimCenter.Add(SpaceA.DimCenter(I))
            Next

        End If
        If SpaceB.DimCenter IsNot Nothing Then
            For I = 0 To SpaceB.DimCenter.Count - 1
                N.DimCenter.Add(SpaceB.DimCenter(I))
            Next
        End If
        Return N
    End Function

    ''' <summary>
    ''' 获取所有钢筋的标注序列坐标
    ''' </summary>
    ''' <param name="SpacesA">钢筋1的布筋信息</param>
    ''' <param name="SpacesB">钢筋2的布筋信息</param>
    ''' <param name="SpacesC">钢筋3的布筋信息</param>
    ''' <param name="SpacesD">钢筋4的布筋信息</param>
    ''' <returns>返回数组</returns>
    Public Shared Function GetDimXi(ByVal SpacesA As List(Of SpreadData), ByVal SpacesB As List(Of SpreadData),
                                    Optional ByVal SpacesC As List(Of SpreadData) = Nothing, Optional ByVal SpacesD As List(Of SpreadData) = Nothing) As Double()
        ' Positions from up to four lists are joined, passed through Maths.Array.RejectSame
        ' with tolerance 0.001, and sorted ascending for dimensioning.
        Dim Xi As Double() = GetSpreadZi(SpacesA)
        Dim cpZi As Double() = GetSpreadZi(SpacesB)
        Xi = Maths.Array.AddArray(Xi, cpZi)

        cpZi = GetSpreadZi(SpacesC)
        Xi = Maths.Array.AddArray(Xi, cpZi)
        cpZi = GetSpreadZi(SpacesD)
        Xi = Maths.Array.AddArray(Xi, cpZi)

        Xi = Maths.Array.RejectSame(Xi, 0.001)
        Maths.Array.MintoMax(Xi)
        Return Xi
    End Function

    ''' <summary>
    ''' Gathers a clone of SpreadZi from every item, skipping Nothing items and Nothing arrays.
    ''' It then applies RejectSame with tolerance 0.001 and sorts ascending. A Nothing list
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function GetSpreadZi(ByVal SpacesA As List(Of SpreadData)) As Double()
        If SpacesA Is Nothing Then Return Nothing
        Dim Xi1 As Double() = Nothing, Xi2 As Double(), I As Integer
        For I = 0 To SpacesA.Count - 1
            Xi2 = Nothing
            If SpacesA(I) IsNot Nothing Then
                If SpacesA(I).SpreadZi IsNot Nothing Then
                    Xi2 = DirectCast(SpacesA(I).SpreadZi.Clone, Double())
                End If
            End If
            Xi1 = Maths.Array.AddArray(Xi1, Xi2)
        Next
        Xi1 = Maths.Array.RejectSame(Xi1, 0.001)
        Maths.Array.MintoMax(Xi1)
        Return Xi1
    End Function

    ''' <summary>
    ''' Sorts each group's DrawingCenter by X. The field is passed ByRef, so each group's list
    ''' is replaced by the sorted one.
    ''' </summary>
    Public Overloads Shared Sub OrderPt(ByRef SprA As List(Of SpreadData))
        If SprA Is Nothing Then Exit Sub
        Dim I As Integer
        For I = 0 To SprA.Count - 1
            If SprA.Item(I) IsNot Nothing Then
                Call OrderPt(SprA.Item(I).DrawingCenter)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies the same sort to every list in an array of point lists.
    ''' </summary>
    Public Overloads Shared Sub OrderPt(ByRef PtA As List(Of Point)())
        If PtA Is Nothing Then Exit Sub
        Dim I As Integer
        Dim Pt As New Point
        For I = 0 To UBound(PtA)
            If PtA(I) IsNot Nothing Then
                Call OrderPt(PtA(I))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Exchange sort by X ascending over a new list that drops Nothing points and points
    ''' without coordinates; PtA is then replaced by that list. On each swap, the earlier item
    ''' is re-created as a new Point holding a clone of its Pt array, so the sorted list may
    ''' hold objects other than the caller's originals. Example: X values 3, 1, 2 end as 1, 2,
    ''' 3.
    ''' </summary>
    Public Overloads Shared Sub OrderPt(ByRef PtA As List(Of Point))
        If PtA Is Nothing Then Exit Sub
        Dim I As Integer, J As Integer
        Dim Pt As Point
        Dim cList As New List(Of Point)
        For I = 0 To PtA.Count - 1
            If PtA.Item(I) IsNot Nothing AndAlso PtA.Item(I).Pt IsNot Nothing Then
                cList.Add(PtA.Item(I))
            End If
        Next
        For I = 0 To cList.Count - 2
            For J = I + 1 To cList.Count - 1
                If cList.Item(J).Pt(0) < cList.Item(I).Pt(0) Then
                    Pt = New Point
                    Pt.Pt = DirectCast(cList.Item(I).Pt.Clone, Double())
                    cList.Item(I) = cList.Item(J)
                    cList.Item(J) = Pt
                End If
            Next
        Next
        PtA = cList
    End Sub
End Class
