Imports Entity
Imports SystemData
''' <summary>
''' Holds one group of reinforcing-bar polylines with its bar data and X range. The shared
''' routines below merge such groups, draw them, and switch Enabled flags so that only some
''' lines in a long row of hidden lines are shown.
''' </summary>
Public Class BarGroup
    ''' <summary>
    ''' Left, middle or right position, stored through the WebSite and LongitudinalSite
    ''' properties.
    ''' </summary>
    Public Enum SiteIndex
        LeftSide
        MiddleSide
        RightSide
    End Enum
    Public L0() As Double
    Public Pline0 As List(Of Pline)
    Public Sample() As SampleU
    Public SpreadXi() As Double
    Public DrawingXi() As Double
    ''' <summary>
    ''' Main polylines of the group. A group whose Plines is Nothing counts as empty and is
    ''' skipped by the add, compare, order and draw routines.
    ''' </summary>
    Public Plines() As Pline
    Public BaseLine() As Pline
    Public MidPLine As Pline
    ''' <summary>
    ''' PlinesA and PlinesB are drawn together with Plines by DrawingBarLine, but Copy does not
    ''' carry them over.
    ''' </summary>
    Public PlinesA() As Pline
    Public PlinesB() As Pline
    Public DimLine As Pline
    ''' <summary>
    ''' Bar data whose Diameter, Index, StartXi and EndXi decide whether two groups are merged.
    ''' Any group that has Plines must also have a Bar, because the compare and order routines
    ''' read it without a Nothing check.
    ''' </summary>
    Public Bar As Data
    Public Width() As Double
    Public Height() As Double
    Public Slope() As Double
    ''' <summary>
    ''' Marker points; SetEnabledDonut thins their Enabled flags by the same rule as the
    ''' polylines.
    ''' </summary>
    Public Donut() As Entity.Point
    Public WebID As Short
    Private MySys As Datas
    ''' <summary> Z中心 </summary>
    Public Property CenterZ0 As Double
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Keeps the bar data and system settings by reference. The parameterless constructor
    ''' leaves Bar Nothing, so Index then depends on a value being set directly.
    ''' </summary>
    Public Sub New(ByVal MyBar As Data, ByVal MySys As Datas)
        Me.Bar = MyBar
        Me.MySys = MySys
    End Sub

    Public Property WebSite As SiteIndex
    Public Property DrawingALL As Boolean

    ''' <summary>
    ''' Copies Bar, DimLine, DrawingALL and the X range. Plines.Clone is an array clone, so the
    ''' new array holds the same Pline objects as the source. PlinesA, PlinesB, Donut, Index,
    ''' the site properties and the other arrays stay at their defaults in the copy, and MySys
    ''' is not carried over because the parameterless constructor is used.
    ''' </summary>
    Public Function Copy() As BarGroup
        Dim R As New BarGroup
        If Bar IsNot Nothing Then R.Bar = Bar.Copy
        If Plines IsNot Nothing Then R.Plines = Plines.Clone
        If DimLine IsNot Nothing Then R.DimLine = DimLine.Copy(False)
        R.DrawingALL = DrawingALL
        R.StartX = StartX
        R.EndX = EndX
        Return R
    End Function
    Public Shared Function AddBarGroup(ByVal GroupA() As BarGroup, ByVal GroupB() As BarGroup) As BarGroup()
        ' The buffer has slots 0 to 100, so the two inputs together may supply at most 101
        ' non-empty groups. J counts the filled slots across both loops.
        Dim R(100) As BarGroup, I As Integer, J As Integer

        If GroupA IsNot Nothing Then
            For I = 0 To UBound(GroupA)
                If GroupA(I) IsNot Nothing Then
                    ' Groups without polylines are dropped; each kept group is copied, so the
                    ' result can be changed without touching the input groups' own fields.
                    If GroupA(I).Plines IsNot Nothing Then
                        R(J) = GroupA(I).Copy
                        J += 1
                    End If
                End If
            Next
        End If
        ' With no GroupB, go straight to trimming what GroupA supplied.
        If GroupB Is Nothing Then GoTo 100
        For I = 0 To UBound(GroupB)
            If GroupB(I) IsNot Nothing Then
                If GroupB(I).Plines IsNot Nothing Then
                    R(J) = GroupB(I).Copy
                    J += 1
                End If
            End If
        Next
100:
        ' Trims the buffer to its filled part. If neither input had a group with Plines, the
        ' result is Nothing rather than an empty array.
        If J > 0 Then
            ReDim Preserve R(J - 1)
        Else
            R = Nothing
        End If
        Return R
    End Function
    ''' <summary>
    ''' Unlike the array form, the list form adds the same group objects rather than copies. It
    ''' returns an empty list instead of Nothing when no group qualifies.
    ''' </summary>
    Public Shared Function AddBarGroup(ByVal GroupA As List(Of BarGroup), ByVal GroupB As List(Of BarGroup)) As List(Of BarGroup)
        Dim R As New List(Of BarGroup), I As Integer

        If GroupA IsNot Nothing Then
            For I = 0 To GroupA.Count - 1
                If GroupA(I) IsNot Nothing Then
                    If GroupA(I).Plines IsNot Nothing Then
                        R.Add(GroupA(I))
                    End If
                End If
            Next
        End If
        If GroupB Is Nothing Then Return R
        For I = 0 To GroupB.Count - 1
            If GroupB(I) IsNot Nothing Then
                If GroupB(I).Plines IsNot Nothing Then
                    R.Add(GroupB(I))
                End If
            End If
        Next
        Return R
    End Function
    ''' <summary>
    ''' Merges each group of BarB into a matching group of BarA. A match needs the same diameter
    ''' and bar index, and StartX, EndX, Bar.StartXi and Bar.EndXi each within 0.01. A matched
    ''' BarB slot is set to Nothing, so each BarB group is merged only once, while one BarA
    ''' group may absorb several. The caller sees the cleared slots and the longer BarA.Plines.
    ''' </summary>
    Public Shared Sub CompareBarGroup(ByRef BarA() As BarGroup, ByRef BarB() As BarGroup)
        Dim I As Integer, J As Integer

        ' Nothing on either side leaves both arrays untouched.
        If BarA Is Nothing Or BarB Is Nothing Then Exit Sub
        For I = 0 To UBound(BarA)
            If BarA(I) Is Nothing = False AndAlso BarA(I).Plines Is Nothing = False Then
                For J = 0 To UBound(BarB)
                    If BarB(J) Is Nothing = False _
                    AndAlso BarB(J).Plines Is Nothing = False _
                    AndAlso BarA(I).Bar.Diameter = BarB(J).Bar.Diameter _
                    AndAlso BarA(I).Bar.Index = BarB(J).Bar.Index _
                    AndAlso Math.Abs(BarA(I).StartX - BarB(J).StartX) < 0.01 _
                    AndAlso Math.Abs(BarA(I).EndX - BarB(J).EndX) < 0.01 _
                    AndAlso Math.Abs(BarA(I).Bar.StartXi - BarB(J).Bar.StartXi) < 0.01 _
                    AndAlso Math.Abs(BarA(I).Bar.EndXi - BarB(J).Bar.EndXi) < 0.01 Then
                        ' Appends BarB's polylines to BarA's through Pline.AddArray. BarA's X
                        ' range is kept, since both ranges already agree within 0.01.
                        BarA(I).Plines = Pline.AddArray(BarA(I).Plines, BarB(J).Plines)
                        ' Clearing the slot stops a later BarA group with the same key from
                        ' taking the same polylines again.
                        BarB(J) = Nothing
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same merge over lists. Matched BarB entries become Nothing in place, so the list keeps
    ''' its count and callers must skip Nothing items.
    ''' </summary>
    Public Shared Sub CompareBarGroup(ByRef BarA As List(Of BarGroup), ByRef BarB As List(Of BarGroup))
        Dim I As Integer, J As Integer

        If BarA Is Nothing Or BarB Is Nothing Then Exit Sub
        For I = 0 To BarA.Count - 1
            If BarA(I) Is Nothing = False AndAlso BarA(I).Plines Is Nothing = False Then
                For J = 0 To BarB.Count - 1
                    If BarB(J) Is Nothing = False _
                    AndAlso BarB(J).Plines Is Nothing = False _
                    AndAlso BarA(I).Bar.Diameter = BarB(J).Bar.Diameter _
                    AndAlso BarA(I).Bar.Index = BarB(J).Bar.Index _
                    AndAlso Math.Abs(BarA(I).StartX - BarB(J).StartX) < 0.01 _
                    AndAlso Math.Abs(BarA(I).EndX - BarB(J).EndX) < 0.01 _
                    AndAlso Math.Abs(BarA(I).Bar.StartXi - BarB(J).Bar.StartXi) < 0.01 _
                    AndAlso Math.Abs(BarA(I).Bar.EndXi - BarB(J).Bar.EndXi) < 0.01 Then
                        BarA(I).Plines = Pline.AddArray(BarA(I).Plines, BarB(J).Plines)
                        BarB(J) = Nothing
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Value that, once set, overrides the bar's own index.
    ''' </summary>
    Private MyIndex As String
    Public Property Index As String
        Get
            ' An unset or empty override (Nothing compares equal to "" in VB) falls back to
            ' Bar.Index, which then needs Bar to be present.
            Dim R As String = MyIndex
            If R = "" Then R = Bar.Index
            Return R
        End Get
        Set(ByVal value As String)
            MyIndex = value
        End Set
    End Property

    Private MyLongitudinalSite As SiteIndex
    Public Property LongitudinalSite As SiteIndex
        Get
            Return MyLongitudinalSite
        End Get
        Set(ByVal value As SiteIndex)
            MyLongitudinalSite = value
        End Set
    End Property
    ''' <summary>
    ''' StartX and EndX bound the group along X. CompareBarGroup matches them within 0.01, and
    ''' OrderBarGroup extends EndX when it joins a neighbour.
    ''' </summary>
    Private MyStartX As Double
    Public Property StartX As Double
        Get
            Return MyStartX
        End Get
        Set(ByVal value As Double)
            MyStartX = value
        End Set
    End Property
    Private MyEndX As Double
    Public Property EndX As Double
        Get
            Return MyEndX
        End Get
        Set(ByVal value As Double)
            MyEndX = value
        End Set
    End Property

    ''' <summary> 获取绕圈的路线长度 </summary>
    Public Shared Function GetPlinesL0(ByVal Plines() As Pline) As Double()
        ' Returns the length of each polyline. The result is compacted: Nothing entries are
        ' skipped, so with input {p0, Nothing, p2} it holds two lengths, and index 1 belongs
        ' to p2. If every entry is Nothing, the result is Nothing.
        Dim I As Integer, J As Integer, R() As Double

        If Plines Is Nothing Then Return Nothing
        ReDim R(UBound(Plines))
        For I = 0 To UBound(Plines)
            If Plines(I) Is Nothing Then Continue For
            R(J) = Plines(I).Length
            J += 1
        Next
        If J > 0 Then
            ReDim Preserve R(J - 1)
        Else
            R = Nothing
        End If
        Return R
    End Function
    ''' <summary> 水平基线绕圈 </summary>
    Public Shared Function HBaseLineDonut(ByVal BaseLine As Pline, ByVal Xi() As Double, ByVal Dy As Double) As Entity.Point()
        ' Offsets the base polyline by Dy to one side, then intersects it with a vertical line
        ' at x = Xi, running from y = -10000 to 10000, for each Xi. It returns one point per
        ' Xi, in the same order. A positive Dy offsets to the right; zero or negative offsets
        ' to the left by |Dy|.
        Dim R() As Entity.Point, I As Integer, L As Entity.Line, RL As Entity.Line, Tmp As Entity.Pline

        ' No X positions means no points.
        If Xi Is Nothing Then Return Nothing
        ReDim R(UBound(Xi))
        L = New Entity.Line
        If Dy > 0 Then
            Tmp = Entity.OffSet.OffsetAtRight(BaseLine, Dy)
        Else
            Tmp = Entity.OffSet.OffsetAtLeft(BaseLine, Math.Abs(Dy))
        End If
        For I = 0 To UBound(Xi)
            ' The same Line object is reused for every X and only its ends are rewritten,
            ' while each result goes into a new Point.
            L.Pt1(0) = Xi(I)
            L.Pt1(1) = -10000
            L.Pt2(0) = Xi(I)
            L.Pt2(1) = 10000
            R(I) = New Entity.Point
            R(I).Pt = Cross.GetIntersection(Tmp, L)
        Next
        Return R
    End Function
    ''' <summary>
    ''' Same as the polyline form, but for a single straight base line. Xi must not be Nothing
    ''' here, because there is no early return before UBound.
    ''' </summary>
    Public Shared Function HBaseLineDonut(ByVal BaseLine As Entity.Line, ByVal Xi() As Double, ByVal Dy As Double) As Entity.Point()
        Dim R() As Entity.Point, I As Integer, L As Entity.Line, RL As Entity.Line, Tmp As Entity.Line

        ReDim R(UBound(Xi))
        L = New Entity.Line
        If Dy > 0 Then
            Tmp = Entity.OffSet.OffsetAtRight(BaseLine, Dy)
        Else
            Tmp = Entity.OffSet.OffsetAtLeft(BaseLine, Math.Abs(Dy))
        End If
        For I = 0 To UBound(Xi)
            L.Pt1(0) = Xi(I)
            L.Pt1(1) = -10000
            L.Pt2(0) = Xi(I)
            L.Pt2(1) = 10000
            R(I) = New Entity.Point
            R(I).Pt = Cross.GetIntersection(Tmp, L)
        Next
        Return R
    End Function
    ''' <summary> 垂直基线绕圈 </summary>
    Public Shared Function VBaseLineDonut(ByVal BaseLine As Pline, ByVal Yi() As Double, ByVal Dx As Double) As Entity.Point()
        ' Vertical counterpart: the base polyline is offset by Dx (right if positive, left by
        ' |Dx| otherwise), then cut by a horizontal line at each Yi spanning x = -10000 to
        ' 10000. Yi must not be Nothing.
        Dim R() As Entity.Point, I As Integer, L As Entity.Line, RL As Entity.Line, Tmp As Entity.Pline

        ReDim R(UBound(Yi))
        L = New Entity.Line
        If Dx > 0 Then
            Tmp = Entity.OffSet.OffsetAtRight(BaseLine, Dx)
        Else
            Tmp = Entity.OffSet.OffsetAtLeft(BaseLine, Math.Abs(Dx))
        End If
        For I = 0 To UBound(Yi)
            L.Pt1(0) = -10000
            L.Pt1(1) = Yi(I)
            L.Pt2(0) = 10000
            L.Pt2(1) = Yi(I)
            R(I) = New Entity.Point
            R(I).Pt = Cross.GetIntersection(Tmp, L)
        Next
        Return R
    End Function
    ''' <summary>
    ''' Straight-line form of the vertical case, with the same offset rule and one point per Yi.
    ''' </summary>
    Public Shared Function VBaseLineDonut(ByVal BaseLine As Entity.Line, ByVal Yi() As Double, ByVal Dx As Double) As Entity.Point()
        Dim R() As Entity.Point, I As Integer, L As Entity.Line, RL As Entity.Line, Tmp As Entity.Line

        ReDim R(UBound(Yi))
        L = New Entity.Line
        If Dx > 0 Then
            Tmp = Entity.OffSet.OffsetAtRight(BaseLine, Dx)
        Else
            Tmp = Entity.OffSet.OffsetAtLeft(BaseLine, Math.Abs(Dx))
        End If
        For I = 0 To UBound(Yi)
            L.Pt1(0) = -10000
            L.Pt1(1) = Yi(I)
            L.Pt2(0) = 10000
            L.Pt2(1) = Yi(I)
            R(I) = New Entity.Point
            R(I).Pt = Cross.GetIntersection(Tmp, L)
        Next
        Return R
    End Function

#Region "图层处理"
    ''' <summary> 绘制钢筋 </summary>
    Public Shared Sub DrawingBarLine(ByRef BarLines As BarGroup, ByVal MySys As Datas, ByVal List As Entity.List)
        ' Draws the three polyline sets of one group. DrawingPLines ignores a Nothing set
        ' itself, so no checks are needed here.
        If BarLines Is Nothing Then Exit Sub
        DrawingPLines(BarLines.Plines, MySys, List)
        DrawingPLines(BarLines.PlinesA, MySys, List)
        DrawingPLines(BarLines.PlinesB, MySys, List)
    End Sub
    Public Shared Sub DrawingBarLine(ByRef BarLines() As BarGroup, ByVal MySys As Datas, ByVal List As Entity.List)
        Dim I As Integer

        ' Nothing entries and empty sets are skipped, so arrays partly cleared by
        ' CompareBarGroup can be passed in as they are.
        If BarLines Is Nothing Then Exit Sub
        For I = 0 To UBound(BarLines)
            If BarLines(I) Is Nothing = False Then
                If BarLines(I).Plines Is Nothing = False Then DrawingPLines(BarLines(I).Plines, MySys, List)
                If BarLines(I).PlinesA Is Nothing = False Then DrawingPLines(BarLines(I).PlinesA, MySys, List)
                If BarLines(I).PlinesB Is Nothing = False Then DrawingPLines(BarLines(I).PlinesB, MySys, List)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds each non-Nothing polyline to the output list on its own layer. A polyline with an
    ''' empty layer name goes to the system's bar drawing layer.
    ''' </summary>
    Public Shared Sub DrawingPLines(ByVal PLines() As Pline, ByVal MySys As Datas, ByVal List As Entity.List)
        If PLines Is Nothing = True OrElse PLines.Length = 0 Then Exit Sub
        Dim I As Integer
        Dim MyLayer As String

        For I = 0 To UBound(PLines)
            If PLines(I) Is Nothing Then Continue For
            MyLayer = PLines(I).Layer
            If MyLayer = "" Then MyLayer = MySys.SetBar.MainReinLyr
            List.Add(PLines(I), MySys, MyLayer)
        Next
    End Sub
#End Region

#Region "整理图形并排序"
    ''' <summary> 把同一块的钢筋排序 </summary>
    Public Shared Function OrderBarGroup(ByRef BarA() As BarGroup) As BarGroup()
        ' Joins neighbouring groups that share a diameter and bar index. The later group's
        ' polylines are appended to the earlier one, the earlier EndX takes the later EndX,
        ' and the later slot is cleared. The array is then compacted, and the routine calls
        ' itself until a pass clears nothing. BarA is changed in place.
        If BarA Is Nothing Then Return Nothing
        Dim I1 As Integer, I2 As Integer
        Dim R() As BarGroup, I As Integer, J As Integer

        ' Each pass joins disjoint neighbour pairs: once I2 is cleared, the next step starts
        ' from a Nothing slot and skips it. With A, B and C all matching, pass one gives [AB,
        ' Nothing, C], compaction gives [AB, C], pass two gives [ABC], and pass three finds
        ' nothing to join and returns.
        For I1 = 0 To UBound(BarA) - 1
            If BarA(I1) Is Nothing OrElse BarA(I1).Plines Is Nothing Then Continue For
            I2 = I1 + 1
            If BarA(I2) Is Nothing OrElse BarA(I2).Plines Is Nothing Then Continue For
            ' Only diameter and bar index are compared here, not the X ranges, so array order
            ' alone decides which groups are neighbours.
            If BarA(I1).Bar.Diameter = BarA(I2).Bar.Diameter AndAlso BarA(I1).Bar.Index = BarA(I2).Bar.Index Then
                BarA(I1).Plines = Pline.AddArray(BarA(I1).Plines, BarA(I2).Plines)
                BarA(I1).EndX = BarA(I2).EndX
                BarA(I2) = Nothing
            End If
        Next
        ReDim R(UBound(BarA))
        J = 0
        For I = 0 To UBound(BarA)
            If BarA(I) IsNot Nothing AndAlso BarA(I).Plines IsNot Nothing Then
                R(J) = BarA(I)
                J += 1
            End If
        Next
        ReDim Preserve R(J - 1)
        ' An unchanged upper bound means no slot was cleared in this pass, so the recursion
        ' stops.
        If UBound(R) = UBound(BarA) Then
            Return R
        Else
            Return OrderBarGroup(R)
        End If
    End Function
    ''' <summary>
    ''' Thins each group's polylines independently. Every entry of BarG must be non-Nothing.
    ''' </summary>
    Public Shared Sub SetZbarEnablePLines(ByRef BarG() As BarGroup)
        If BarG Is Nothing Then Exit Sub
        If BarG.Length = 0 Then Exit Sub
        Dim I As Integer
        Dim L As New List(Of Pline)

        For I = 0 To UBound(BarG)
            SetEnabledPLine(BarG(I).Plines)
        Next
    End Sub

    ''' <summary>
    ''' Copies the points' Enabled flags out, thins them with SetEnabledEntity, and writes them
    ''' back. Every entry must be non-Nothing.
    ''' </summary>
    Public Shared Sub SetEnabledDonut(ByRef Donut() As Entity.Point)
        If Donut Is Nothing Then Exit Sub
        If Donut.Length = 0 Then Exit Sub
        Dim Enabled(UBound(Donut)) As Boolean, I As Integer

        For I = 0 To UBound(Donut)
            Enabled(I) = Donut(I).Enabled
        Next
        SetEnabledEntity(Enabled)
        For I = 0 To UBound(Donut)
            Donut(I).Enabled = Enabled(I)
        Next
    End Sub
    ''' <summary> 只保留一半的Donut </summary>
    Public Shared Sub SetEnabledPLine(ByRef Plines() As Pline)
        ' Same round trip for polylines. SetEnabledEntity only switches flags to True, so
        ' lines already shown stay shown.
        If Plines Is Nothing Then Exit Sub
        If Plines.Length = 0 Then Exit Sub
        Dim Enabled(UBound(Plines)) As Boolean, I As Integer

        For I = 0 To UBound(Plines)
            Enabled(I) = Plines(I).Enabled
        Next
        SetEnabledEntity(Enabled)
        For I = 0 To UBound(Plines)
            Plines(I).Enabled = Enabled(I)
        Next
    End Sub
    ''' <summary>
    ''' Works on index positions only. It finds each run of False flags, records the run's start
    ''' in TrueL and its end in FalseL, and then turns some entries of the run back to True
    ''' according to the run's span SL = end - start. Short runs get a few entries at each end;
    ''' longer runs get blocks at both ends plus evenly spaced inner blocks, with more blocks
    ''' the longer the run.
    ''' </summary>
    Public Shared Sub SetEnabledEntity(ByRef Enabled() As Boolean)
        Dim Di As Integer, DT As Double
        Dim DX As Integer, DY As Integer, DZ As Integer
        Dim TrueL As New List(Of Integer)
        Dim FalseL As New List(Of Integer)
        Dim I As Integer, TI As Integer, FI As Integer
        Dim SL As Integer, SL2 As Integer
        Dim L As Integer
        Dim X2 As Integer, T2 As Integer

        For I = 0 To UBound(Enabled)
            ' A run starts at a False entry whose left neighbour is True, or at index 0 when
            ' that entry is False.
            If (I = 0 And Enabled(I) = False) OrElse (I > 0 AndAlso (Enabled(I - 1) And Not Enabled(I))) Then
                TrueL.Add(I)
            End If
            ' A run ends at a False entry whose right neighbour is True, or at the last index
            ' when that entry is False. A single False entry is both a start and an end.
            If (I = UBound(Enabled) And Enabled(I) = False) OrElse (I < UBound(Enabled) AndAlso (Not Enabled(I) And Enabled(I + 1))) Then
                FalseL.Add(I)
            End If
        Next
        ' With no False entry, both lists are empty and the flags are left as they are.
        If (TrueL.Count = 0 Or FalseL.Count = 0) Then Exit Sub

        ' If the end list is shorter, it is padded from the start list, so the pairing loop
        ' below always has an end for each start.
        If FalseL.Count < TrueL.Count Then
            For I = FalseL.Count To TrueL.Count - 1
                FalseL.Add(TrueL(I))
            Next
        End If
        ' Runs are found left to right, so the k-th start and the k-th end belong to the same
        ' run.
        For X2 = 0 To TrueL.Count - 1
            FI = TrueL(X2)
            T2 = FalseL(X2)
            SL = T2 - FI
            SL2 = (FI + T2) / 2


            ' Spans up to 10 show the first three and last three entries, limited to the run.
            ' For a run from 0 to 10, entries 0-2 and 8-10 are shown and 3-7 stay hidden.
            If SL <= 10 Then
                For I = FI To FI + 2
                    If I <= T2 Then Enabled(I) = True
                Next
                For I = T2 - 2 To T2
                    If I >= FI Then Enabled(I) = True
                Next
            ElseIf SL > 10 And SL <= 15 Then
                For I = FI To FI + 3
                    If I <= T2 Then Enabled(I) = True
                Next
                For I = T2 - 3 To T2
                    If I >= FI Then Enabled(I) = True
                Next
            ElseIf SL > 15 And SL <= 35 Then
                For I = FI To FI + 3
                    Enabled(I) = True
                Next
                For I = T2 - 3 To T2
                    Enabled(I) = True
                Next
                L = T2 - 1 - (FI + 1) + 1
                DT = L / 3
                SL = FI + 1 + Int(DT)
                For I = SL - 1 To SL + 1
                    Enabled(I) = True
                Next
                SL = FI + 1 + Int(2 * DT)
                For I = SL - 1 To SL + 1
                    Enabled(I) = True
                Next
            ElseIf SL > 35 And SL <= 70 Then
                Set5Enable(Enabled, FI + 2)
                Set5Enable(Enabled, T2 - 2)
                L = T2 - 2 - (FI + 2) + 1
                DT = L / 3
                SL = FI + 2 + Int(1 * DT)
                Set5Enable(Enabled, SL)
                SL = FI + 2 + Int(2 * DT)
                Set5Enable(Enabled, SL)
            ElseIf SL > 70 And SL <= 120 Then
                Set5Enable(Enabled, FI + 2)
                Set5Enable(Enabled, T2 - 2)
                L = T2 - 2 - (FI + 2) + 1
                DT = L / 5
                For I = 1 To 4
                    SL = FI + 2 + Int(I * DT)
                    Set5Enable(Enabled, SL)
                Next
            ElseIf SL > 120 And SL <= 200 Then
                Set5Enable(Enabled, FI + 2)
                Set5Enable(Enabled, T2 - 2)
                L = T2 - 2 - (FI + 2) + 1
                DT = L / 7
                For I = 1 To 6
                    SL = FI + 2 + Int(I * DT)
                    Set5Enable(Enabled, SL)
                Next
            ElseIf SL > 200 And SL <= 300 Then
                Set5Enable(Enabled, FI + 2)
                Set5Enable(Enabled, T2 - 2)
                L = T2 - 2 - (FI + 2) + 1
                DT = L / 9
                For I = 1 To 8
                    SL = FI + 2 + Int(I * DT)
                    Set5Enable(Enabled, SL)
                Next
            Else
                Set5Enable(Enabled, FI + 2)
                Set5Enable(Enabled, T2 - 2)
                L = T2 - 2 - (FI + 2) + 1
                DT = L / 11
                For I = 1 To 10
                    SL = FI + 2 + Int(I * DT)
                    Set5Enable(Enabled, SL)
                Next
            End If
        Next
    End Sub
    ''' <summary> 只获取一半的Donut </summary>
    Public Shared Function GetEnabledPLine(ByRef Plines() As Pline) As Pline()
        ' Returns copies (Copy(False)) of the enabled polylines only, in their original order.
        ' An empty input, or one with no enabled line, gives Nothing. Entries must be
        ' non-Nothing.
        Dim R() As Pline, I As Integer, J As Integer
        If Plines Is Nothing OrElse Plines.Length = 0 Then Return Nothing
        ReDim R(UBound(Plines))
        For I = 0 To UBound(Plines)
            If Plines(I).Enabled Then
                R(J) = Plines(I).Copy(False)
                J += 1
            End If
        Next
        If J > 0 Then
            ReDim Preserve R(J - 1)
        Else
            R = Nothing
        End If
        Return R
    End Function
#End Region

#Region "查找碰到当中钢筋左侧空洞的中心"
    ''' <summary>
    ''' Finds the run of hidden (Enabled = False) polylines whose midpoint lies nearest to the
    ''' point a quarter of the way from the first to the last polyline. It returns a line
    ''' through the centre of that run, using the Pt1 ends when StartSide is True and the Pt2
    ''' ends otherwise.
    ''' </summary>
    Public Shared Function GetLeftBlankCenter(ByVal Plines() As Pline, ByVal StartSide As Boolean) As Line
        Dim SI As New List(Of Integer), FI As New List(Of Integer), I As Integer
        Dim J As Integer, A() As Double, T1 As Integer, T2 As Integer
        Dim E() As Boolean, B As Integer, R As Integer, TP As Line
        Dim SB As Pline, SE As Pline, BL As Integer, Dist As Double, MinBL As Double, BP() As Double

        SI = New List(Of Integer)
        FI = New List(Of Integer)
        ' The Enabled flags are read into E once. Plines must be non-empty, with no Nothing
        ' entries.
        ReDim E(UBound(Plines))
        BL = UBound(Plines)
        B = 0
        For R = 0 To UBound(Plines)
            E(R) = Plines(R).Enabled
        Next
        For I = 0 To UBound(Plines)
            ' SI and FI collect the start and end indices of each False run, by the same rule
            ' as SetEnabledEntity.
            If (I = 0 And Not E(I)) OrElse (I > 0 AndAlso (E(I - 1) And Not E(I))) Then
                SI.Add(I)
            End If
            If (I = UBound(Plines) And Not E(I)) OrElse (I < UBound(Plines) AndAlso (Not E(I) And E(I + 1))) Then
                FI.Add(I)
            End If
        Next
        ' A is the anchor point. Its third element stays 0, as does BP's, so both points have
        ' a zero third coordinate.
        ReDim A(2)
        If StartSide Then
            A(0) = Plines(0).Pt1(0) + (Plines(UBound(Plines)).Pt1(0) - Plines(0).Pt1(0)) / 4
            A(1) = Plines(0).Pt1(1) + (Plines(UBound(Plines)).Pt1(1) - Plines(0).Pt1(1)) / 4
        Else
            A(0) = Plines(0).Pt2(0) + (Plines(UBound(Plines)).Pt2(0) - Plines(0).Pt2(0)) / 4
            A(1) = Plines(0).Pt2(1) + (Plines(UBound(Plines)).Pt2(1) - Plines(0).Pt2(1)) / 4
        End If
        ' With no hidden polylines, the gap defaults to the pair at a quarter of the list. The
        ' Integer conversion rounds half to even: UBound 10 gives 2.5, so T1 = 2 and T2 = 3.
        If SI.Count = 0 Or FI.Count = 0 Then
            T1 = UBound(Plines) / 4
            T2 = T1 + 1
            GoTo 100
        ElseIf FI.Count >= SI.Count Then
        Else
            For I = FI.Count To SI.Count - 1
                FI.Add(SI(I))
            Next
        End If
        ' MinBL starts at 100000, so only a run whose midpoint lies nearer than that can be
        ' chosen.
        MinBL = 100000
        ReDim BP(2)
        For I = 0 To SI.Count - 1
            If StartSide Then
                ' The midpoint of the run's outer polylines, at the chosen end, stands for the
                ' whole run.
                BP(0) = (Plines(SI(I)).Pt1(0) + Plines(FI(I)).Pt1(0)) / 2
                BP(1) = (Plines(SI(I)).Pt1(1) + Plines(FI(I)).Pt1(1)) / 2
            Else
                BP(0) = (Plines(SI(I)).Pt2(0) + Plines(FI(I)).Pt2(0)) / 2
                BP(1) = (Plines(SI(I)).Pt2(1) + Plines(FI(I)).Pt2(1)) / 2
            End If
            ' The strict less-than keeps the earlier run when two are equally near the anchor.
            Dist = Maths.Geometry.Distance(A, BP)
            If Dist < MinBL Then
                MinBL = Dist
                T1 = SI(I)
                T2 = FI(I)
            End If
        Next
100:
        ' The result's ends are the midpoints between the run's first and last polylines, one
        ' at each end, so the line runs along the middle of the gap.
        SB = Plines(T1)
        SE = Plines(T2)
        TP = New Line
        TP.Pt1(0) = (SB.Pt1(0) + SE.Pt1(0)) / 2
        TP.Pt1(1) = (SB.Pt1(1) + SE.Pt1(1)) / 2
        TP.Pt2(0) = (SB.Pt2(0) + SE.Pt2(0)) / 2
        TP.Pt2(1) = (SB.Pt2(1) + SE.Pt2(1)) / 2
        Return TP
    End Function
    ''' <summary>
    ''' Mirror of GetLeftBlankCenter, with the anchor three quarters of the way from the first
    ''' to the last polyline.
    ''' </summary>
    Public Shared Function GetRightBlankCenter(ByVal Plines() As Pline, ByVal StartSide As Boolean) As Line
        Dim SI As New List(Of Integer), FI As New List(Of Integer), I As Integer
        Dim J As Integer, A() As Double, T1 As Integer, T2 As Integer
        Dim E() As Boolean, B As Integer, R As Integer, TP As Line
        Dim SB As Pline, SE As Pline, BL As Integer, Dist As Double, MinBL As Double, BP() As Double

        SI = New List(Of Integer)
        FI = New List(Of Integer)
        ReDim E(UBound(Plines))
        BL = UBound(Plines)
        B = 0
        For R = 0 To UBound(Plines)
            E(R) = Plines(R).Enabled
        Next
        For I = 0 To UBound(Plines)
            If (I = 0 And Not E(I)) OrElse (I > 0 AndAlso (E(I - 1) And Not E(I))) Then
                SI.Add(I)
            End If
            If (I = UBound(Plines) And Not E(I)) OrElse (I < UBound(Plines) AndAlso (Not E(I) And E(I + 1))) Then
                FI.Add(I)
            End If
        Next
        ReDim A(2)
        If StartSide Then
            A(0) = Plines(0).Pt1(0) + 3 * (Plines(UBound(Plines)).Pt1(0) - Plines(0).Pt1(0)) / 4
            A(1) = Plines(0).Pt1(1) + 3 * (Plines(UBound(Plines)).Pt1(1) - Plines(0).Pt1(1)) / 4
        Else
            A(0) = Plines(0).Pt2(0) + 3 * (Plines(UBound(Plines)).Pt2(0) - Plines(0).Pt2(0)) / 4
            A(1) = Plines(0).Pt2(1) + 3 * (Plines(UBound(Plines)).Pt2(1) - Plines(0).Pt2(1)) / 4
        End If
        If SI.Count = 0 Or FI.Count = 0 Then
            ' Default pair near three quarters: UBound 10 gives 7.5, which rounds to 8, so the
            ' pair is 8 and 9.
            T1 = 3 * UBound(Plines) / 4
            If T1 >= UBound(Plines) Then T1 = UBound(Plines) - 1
            T2 = T1 + 1
            GoTo 100
        ElseIf FI.Count >= SI.Count Then
        Else
            For I = FI.Count To SI.Count - 1
                FI.Add(SI(I))
            Next
        End If
        MinBL = 100000
        ReDim BP(2)
        For I = 0 To SI.Count - 1
            If StartSide Then
                BP(0) = (Plines(SI(I)).Pt1(0) + Plines(FI(I)).Pt1(0)) / 2
                BP(1) = (Plines(SI(I)).Pt1(1) + Plines(FI(I)).Pt1(1)) / 2
            Else
                BP(0) = (Plines(SI(I)).Pt2(0) + Plines(FI(I)).Pt2(0)) / 2
                BP(1) = (Plines(SI(I)).Pt2(1) + Plines(FI(I)).Pt2(1)) / 2
            End If
            Dist = Maths.Geometry.Distance(A, BP)
            If Dist < MinBL Then
                MinBL = Dist
                T1 = SI(I)
                T2 = FI(I)
            End If
        Next
100:
        SB = Plines(T1)
        SE = Plines(T2)
        TP = New Line
        TP.Pt1(0) = (SB.Pt1(0) + SE.Pt1(0)) / 2
        TP.Pt1(1) = (SB.Pt1(1) + SE.Pt1(1)) / 2
        TP.Pt2(0) = (SB.Pt2(0) + SE.Pt2(0)) / 2
        TP.Pt2(1) = (SB.Pt2(1) + SE.Pt2(1)) / 2
        Return TP
    End Function
    ''' <summary>
    ''' Same search, with the anchor halfway between the first and last polyline.
    ''' </summary>
    Public Shared Function GetMidBlankCenter(ByVal Plines() As Pline, ByVal StartSide As Boolean) As Line
        Dim SI As New List(Of Integer), FI As New List(Of Integer), I As Integer
        Dim J As Integer, A() As Double, T1 As Integer, T2 As Integer
        Dim E() As Boolean, B As Integer, R As Integer, TP As Line
        Dim SB As Pline, SE As Pline, BL As Integer, Dist As Double, MinBL As Double, BP() As Double

        SI = New List(Of Integer)
        FI = New List(Of Integer)
        ReDim E(UBound(Plines))
        For R = 0 To UBound(Plines)
            E(R) = Plines(R).Enabled
        Next
        BL = UBound(Plines)
        B = 0
        For I = 0 To UBound(Plines)
            If (I = 0 And Not E(I)) OrElse (I > 0 AndAlso (E(I - 1) And Not E(I))) Then
                SI.Add(I)
            End If
            If (I = UBound(Plines) And Not E(I)) OrElse (I < UBound(Plines) AndAlso (Not E(I) And E(I + 1))) Then
                FI.Add(I)
            End If
        Next
        ReDim A(2)
        If StartSide Then
            A(0) = (Plines(0).Pt1(0) + Plines(UBound(Plines)).Pt1(0)) / 2
            A(1) = (Plines(0).Pt1(1) + Plines(UBound(Plines)).Pt1(1)) / 2
        Else
            A(0) = (Plines(0).Pt2(0) + Plines(UBound(Plines)).Pt2(0)) / 2
            A(1) = (Plines(0).Pt2(1) + Plines(UBound(Plines)).Pt2(1)) / 2
        End If

        If SI.Count = 0 Or FI.Count = 0 Then
            ' Default pair at the middle: UBound 9 gives 4.5, which rounds to even 4, so T2 =
            ' 5.
            T1 = UBound(Plines) / 2
            T2 = T1 + 1
            GoTo 100
        ElseIf FI.Count >= SI.Count Then
        Else
            For I = FI.Count To SI.Count - 1
                FI.Add(SI(I))
            Next
        End If
        MinBL = 100000
        ReDim BP(2)
        For I = 0 To SI.Count - 1
            If StartSide Then
                BP(0) = (Plines(SI(I)).Pt1(0) + Plines(FI(I)).Pt1(0)) / 2
                BP(1) = (Plines(SI(I)).Pt1(1) + Plines(FI(I)).Pt1(1)) / 2
            Else
                BP(0) = (Plines(SI(I)).Pt2(0) + Plines(FI(I)).Pt2(0)) / 2
                BP(1) = (Plines(SI(I)).Pt2(1) + Plines(FI(I)).Pt2(1)) / 2
            End If
            Dist = Maths.Geometry.Distance(A, BP)
            If Dist < MinBL Then
                MinBL = Dist
                T1 = SI(I)
                T2 = FI(I)
            End If
        Next
100:
        SB = Plines(T1)
        SE = Plines(T2)
        TP = New Line
        TP.Pt1(0) = (SB.Pt1(0) + SE.Pt1(0)) / 2
        TP.Pt1(1) = (SB.Pt1(1) + SE.Pt1(1)) / 2
        TP.Pt2(0) = (SB.Pt2(0) + SE.Pt2(0)) / 2
        TP.Pt2(1) = (SB.Pt2(1) + SE.Pt2(1)) / 2
        Return TP
    End Function
    ''' <summary>
    ''' Turns on five flags centred on MidID. The caller must keep MidID - 2 and MidID + 2
    ''' inside the array; SetEnabledEntity does this by centring its end blocks two in from each
    ''' run end.
    ''' </summary>
    Public Shared Sub Set5Enable(ByRef Enabled() As Boolean, ByVal MidID As Integer)
        Dim I As Integer

        For I = MidID - 2 To MidID + 2
            Enabled(I) = True
        Next
    End Sub
#End Region

End Class
