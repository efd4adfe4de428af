Imports Geometry = Maths.Geometry
Imports Entity
Imports System.Math

 
''' <summary>
''' Turns per-node displacement results into CAD line and text entities, one panel per load case or
''' direction, each placed at an X/Y offset from the model coordinates; each panel scales its own
''' largest value to ForceScaleK.
''' </summary>
Public Class DisplacementDrawer : Inherits Drawing

    Public Sub New(ByVal EleData As ElementForce.DataElement, ByVal Eles As List(Of ElementForce.Element2D), ByVal List As Entity.List)
        MyBase.New(EleData, Eles, List)
    End Sub
    '-------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TitleCenterY() As Double
        Get
            ' The title sits 25 units above the highest model point and does not depend on BaseY0.
            Return MaxY + 25
        End Get
    End Property
    '-------------------------------------------------------------------------------------------
    Public Property BaseY0() As Double
    '-------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property DwgHeight() As Double
        Get
            ' The height is the model's vertical extent plus 20 units, e.g. MaxY 8 and MinY -2
            ' give 30.
            Return MaxY - MinY + 20
        End Get
    End Property
    '-------------------------------------------------------------------------------------------
    Public Sub DrawingSumDis(ByVal ForceID As String, ByVal DisG() As List(Of ElementForce.NodeDis), ByVal BaseY0 As Double)
        ' Six panels sit side by side, each MaxX + 20 wide, so panel k starts at X0 = k*(MaxX +
        ' 20); MaxX 10 gives 0, 30, 60, 90, 120 and 150. DisG holds three result groups, and each
        ' gives two panels, the maximum envelope first and then the minimum. The Idir passed with
        ' each panel equals its group index.
        Dim Dis As List(Of ElementForce.NodeDis)
        Dim TitleOrigin(2) As Double
        Dim TitleTEXT As String
        Dim X0 As Double
        ' The parameter BaseY0 hides the property of the same name, so the property is not read
        ' here; every title goes 15 units above MaxY at this base.
        Dim Y0 As Double = BaseY0
        'Du lan 1
        X0 = 0
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Lực đẩy tĩnh"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMaxDis(0, DisG)
        DrawingDis(X0, Y0, Dis, 0)
        'Du lan 2
        X0 = MaxX + 20
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Áp lực đất chủ động"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMinDis(0, DisG)
        DrawingDis(X0, Y0, Dis, 0)
        'Du lan 3
        X0 = (MaxX + 20) * 2
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Lực đẩy động đất"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMaxDis(1, DisG)
        DrawingDis(X0, Y0, Dis, 1)
        'Du lan 4
        X0 = (MaxX + 20) * 3
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Áp lực đất động đất"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMinDis(1, DisG)
        DrawingDis(X0, Y0, Dis, 1)
        'Du lan 5
        X0 = (MaxX + 20) * 4
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Lực đẩy tính toán"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMaxDis(2, DisG)
        DrawingDis(X0, Y0, Dis, 2)
        'Du lan 6'
        X0 = (MaxX + 20) * 5
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = ForceID & " Áp lực đất tính toán"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        Dis = GetMinDis(2, DisG)
        DrawingDis(X0, Y0, Dis, 2)
    End Sub
    '-------------------------------------------------------------------------------------------
    Public Sub GraphSumDis(ByVal ForceID As String, ByVal DisG() As List(Of ElementForce.NodeDis), ByVal X0 As Double, ByVal Y0 As Double, ByVal CenterX As Double)
        ' Builds the same six envelope panels as DrawingSumDis, but stacked downward: panel k has
        ' base Y0 - 20k and its title 9 units above that base, centred at X0 + CenterX, so Y0 0
        ' gives bases 0, -20 and so on down to -100.
        Dim Dis As List(Of ElementForce.NodeDis)
        Dim TitleOrigin(2) As Double
        Dim TitleTEXT As String
        'Du lan 1
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9
        TitleTEXT = ForceID & " Lực đẩy tĩnh"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMaxDis(0, DisG)
        DrawingDis(X0, Y0, Dis, 0)
        'Du lan 2
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 20
        TitleTEXT = ForceID & " Áp lực đất chủ động"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMinDis(0, DisG)
        DrawingDis(X0, Y0 - 20, Dis, 0)
        'Du lan 3
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 40
        TitleTEXT = ForceID & " Lực đẩy động đất"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMaxDis(1, DisG)
        DrawingDis(X0, Y0 - 40, Dis, 1)
        'Du lan 4
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 60
        TitleTEXT = ForceID & " Áp lực đất động đất"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMinDis(1, DisG)
        DrawingDis(X0, Y0 - 60, Dis, 1)
        'Du lan 5
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 80
        TitleTEXT = ForceID & " Lực đẩy tính toán"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMaxDis(2, DisG)
        DrawingDis(X0, Y0 - 80, Dis, 2)
        'Du lan 6'
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 100
        TitleTEXT = ForceID & " Áp lực đất tính toán"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        Dis = GetMinDis(2, DisG)
        DrawingDis(X0, Y0 - 100, Dis, 2)
    End Sub
    '-------------------------------------------------------------------------------------------
    Private Function GetMaxDis(ByVal n As Integer, ByVal DisG() As List(Of ElementForce.NodeDis)) As List(Of ElementForce.NodeDis)
        ' Copies group n into new NodeDis objects that carry only the node ID, a clone of MaxDis
        ' as Dis, and MaxK, so DrawingDis can read one uniform Dis array. The loop count comes
        ' from DisG(0), so group n must hold at least that many entries.
        Dim Dis As List(Of ElementForce.NodeDis)
        Dim D As ElementForce.NodeDis
        Dim i As Integer

        Dis = New List(Of ElementForce.NodeDis)
        For i = 0 To DisG(0).Count - 1
            D = New ElementForce.NodeDis
            D.NodeID = DisG(n)(i).NodeID
            D.Dis = DisG(n)(i).MaxDis.Clone
            D.MaxK = DisG(n)(i).MaxK
            Dis.Add(D)
        Next
        Return Dis
    End Function
    '-------------------------------------------------------------------------------------------
    Private Function GetMinDis(ByVal n As Integer, ByVal DisG() As List(Of ElementForce.NodeDis)) As List(Of ElementForce.NodeDis)
        ' Mirrors GetMaxDis for the minimum envelope: Dis is cloned from MinDis and only MinK is
        ' carried.
        Dim Dis As List(Of ElementForce.NodeDis)
        Dim D As ElementForce.NodeDis
        Dim i As Integer

        Dis = New List(Of ElementForce.NodeDis)
        For i = 0 To DisG(0).Count - 1
            D = New ElementForce.NodeDis
            D.NodeID = DisG(n)(i).NodeID
            D.Dis = DisG(n)(i).MinDis.Clone
            D.MinK = DisG(n)(i).MinK
            Dis.Add(D)
        Next
        Return Dis
    End Function
    '-------------------------------------------------------------------------------------------
    Public Sub GetGraph(ByVal StageID As String, ByVal ForceID As String, ByVal Dis As List(Of ElementForce.NodeDis), _
                        ByVal X0 As Double, ByVal Y0 As Double, ByVal CenterX As Double)
        ' Draws one result list three times, stacked 20 units apart: direction 0 at Y0, 1 at Y0 -
        ' 20 and 2 at Y0 - 40, each title 9 units above its base.
        Dim TitleOrigin(2) As Double
        Dim TitleTEXT As String
        'Du lan 1
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị ngang Ux"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        DrawingDis(X0, Y0, Dis, 0)
        'Du lan 2
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 20
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị thẳng đứng Uy"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        DrawingDis(X0, Y0 - 20, Dis, 1)
        'Du lan 3
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 40
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị góc xoay Uz"
        DrawingTitle(TitleOrigin, TitleTEXT, True, _entityList)
        DrawingDis(X0, Y0 - 40, Dis, 2)
    End Sub
    '-------------------------------------------------------------------------------------------
    Public Sub Drawing(ByVal StageID As String, ByVal ForceID As String, ByVal Dis As List(Of ElementForce.NodeDis))
        ' Uses the same three directions as GetGraph, but places them side by side at X0 = 0, MaxX
        ' + 20 and 2*(MaxX + 20) on the BaseY0 property, with each title 15 units above MaxY.
        Dim TitleOrigin(2) As Double
        Dim TitleTEXT As String
        Dim X0, Y0 As Double
        'Du lan 1
        X0 = 0
        Y0 = BaseY0
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị ngang"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingDis(X0, Y0, Dis, 0)
        'Du lan 2
        X0 = MaxX + 20
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị thẳng đứng"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingDis(X0, Y0, Dis, 1)
        'Du lan 3
        X0 = MaxX + 20 + MaxX + 20
        TitleOrigin(0) = X0 + MaxX / 2
        TitleOrigin(1) = MaxY + Y0 + 15
        TitleTEXT = StageID & " - " & ForceID & " - Chuyển vị góc xoay"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingDis(X0, Y0, Dis, 2)
    End Sub
    '-------------------------------------------------------------------------------------------
    Private Sub DrawingDis(ByVal X0 As Double, ByVal Y0 As Double, ByVal Dis As List(Of ElementForce.NodeDis), ByVal Idir As Integer)
        ' For each node that starts an element, builds an outline from the node, its offset point,
        ' the far node's offset point and the far node, then labels the node's value. A node that
        ' only ends an element gets a label and no lines. Dis is indexed by NodeID - 1, so it must
        ' list nodes in ID order from 1.
        Dim Sect2 As Double
        Dim Pt1, Pt2 As Double()
        Dim SectPt1, SectPt2 As Double()
        Dim D1, D2 As Double
        Dim fx2 As Double
        Dim L As Line
        Dim i, j As Integer
        ' Starting at 1e-8 keeps the scale division finite when every value is zero or missing.
        Dim Fmax As Double = 1.0E-08
        DrawingElement(0.5, False, False, X0, Y0)
        On Error Resume Next
        For i = 0 To Dis.Count - 1
            If Not Dis(i).Dis Is Nothing Then Fmax = Max(Fmax, Abs(Dis(i).Dis(Idir)))
        Next
        ' The largest magnitude maps to length ForceScaleK; e.g. ForceScaleK 2 and Fmax 0.004 give
        ' Scale 500, so a value of 0.001 is drawn 0.5 units from the member.
        Dim Scale As Double = ForceScaleK / Fmax
        Pt1 = Nothing
        'Ve bieu do--------
        For i = 0 To Dis.Count - 1
            If Dis(i).Dis Is Nothing Then Continue For
            ' These are reset for each node, so a node found in no element draws nothing instead
            ' of reusing the previous node's points.
            Pt2 = Nothing : SectPt2 = Nothing
            Sect2 = 0
            fx2 = 0
            ' The point is cloned before the X0/Y0 shift below, so the shared node data keeps
            ' model coordinates.
            Pt1 = _elementData.Nodes.NodePt(Dis(i).NodeID - 1).Pt.Clone
            ' If several elements match, the last one wins. Where the node is NI, the far end's
            ' point and displacement are kept; where it is NJ, that element's start point is kept.
            For j = 0 To _elements.Count - 1
                If _elements(j).NI = Dis(i).NodeID Then
                    SectPt2 = _elements(j).PtJ.Clone
                    fx2 = Dis(_elements(j).NJ - 1).Dis(Idir)
                End If
                If _elements(j).NJ = Dis(i).NodeID Then
                    Pt2 = _elements(j).PtI.Clone
                    Sect2 = Dis(_elements(j).NI - 1).Dis(Idir)
                End If
            Next j
            'Ve Cho element 2D.
            If Not SectPt2 Is Nothing Then
                ' This branch takes priority, so a node that ends one element and starts the next
                ' is drawn with the element it starts.
                Pt1(0) = Pt1(0) + X0 : Pt1(1) = Pt1(1) + Y0
                SectPt2(0) = SectPt2(0) + X0 : SectPt2(1) = SectPt2(1) + Y0
                ' FormatNumber gives a six-decimal string that converts back to Double, so both
                ' plotted and printed values are rounded; tiny values become 0 and take the Else
                ' branch with a zero offset.
                D1 = FormatNumber(Dis(i).Dis(Idir), 6)
                D2 = FormatNumber(fx2, 6)
                ' The far-end offset below swaps both the point order and Left/Right relative to
                ' this call, so equal signs at the two ends follow the same placement rule.
                If D1 > 0 Then
                    Pt2 = Geometry.RightPoint(SectPt2, Pt1, D1 * Scale)
                Else
                    Pt2 = Geometry.LeftPoint(SectPt2, Pt1, Abs(D1) * Scale)
                End If
                If D2 > 0 Then
                    SectPt1 = Geometry.LeftPoint(Pt1, SectPt2, D2 * Scale)
                Else
                    SectPt1 = Geometry.RightPoint(Pt1, SectPt2, Abs(D2) * Scale)
                End If
                ' Three lines are added: node to its offset, far node to its offset, and the two
                ' offsets joined.
                L = New Line
                L.Pt1 = Pt1.Clone : L.Pt2 = Pt2.Clone
                L.Layer = "CHUYENVI"
                _entityList.Lines.Add(L)
                L = New Line
                L.Pt1 = SectPt2.Clone : L.Pt2 = SectPt1.Clone
                L.Layer = "CHUYENVI"
                _entityList.Lines.Add(L)
                L = New Line
                L.Pt1 = Pt2.Clone : L.Pt2 = SectPt1.Clone
                L.Layer = "CHUYENVI"
                _entityList.Lines.Add(L)
                'Ghi so hieu bieu do
                WriteMidText(_entityList, Pt1, Pt2, D1, TextH, 0)
            ElseIf Not Pt2 Is Nothing Then
                Pt1(0) = Pt1(0) + X0 : Pt1(1) = Pt1(1) + Y0
                Pt2(0) = Pt2(0) + X0 : Pt2(1) = Pt2(1) + Y0
                ' Only this end-node label keeps six decimals for direction 2; directions 0 and 1
                ' are rounded to four.
                If Idir = 2 Then
                    D1 = FormatNumber(Dis(i).Dis(Idir), 6)
                Else
                    D1 = FormatNumber(Dis(i).Dis(Idir), 4)
                End If
                ' SectPt1 is computed only to place the label. The offset at this last node was
                ' already drawn by the element ending here.
                If D1 > 0 Then
                    SectPt1 = Geometry.LeftPoint(Pt2, Pt1, D1 * Scale)
                Else
                    SectPt1 = Geometry.RightPoint(Pt2, Pt1, Abs(D1) * Scale)
                End If
                WriteMidText(_entityList, Pt1, SectPt1, D1, TextH, 0)
                '---------------
            End If
        Next
    End Sub
    '-------------------------------------------------------------------------------------------
End Class
Public Class DwgElementSection : Inherits Drawing

    Public Sub New(ByVal EleData As ElementForce.DataElement, ByVal Eles As List(Of ElementForce.Element2D), ByVal List As Entity.List)
        MyBase.New(EleData, Eles, List)
    End Sub
    ''' <summary>
    ''' The first diagram sits at this base, and the next two are drawn 20 and 40 units below it.
    ''' </summary>
    Public Property BaseY0() As Double
    Public Overrides ReadOnly Property DwgHeight() As Double
        Get
            Return MaxY - MinY + 20
        End Get
    End Property
    Public Overrides ReadOnly Property TitleCenterY() As Double
        Get
            ' The title centre follows BaseY0, 15 units above MaxY, unlike DisplacementDrawing,
            ' whose title ignores its base.
            Return BaseY0 + MaxY + 15
        End Get
    End Property
    Public Overridable Sub Drawing(ByVal StageID As String, ByVal Force As List(Of ElementForce.Force))
        ' Draws three stacked diagrams sharing one X origin, each with its own element outline and
        ' automatic scale: force index 0 at BaseY0, 1 at BaseY0 - 20 and 2 at BaseY0 - 40.
        Dim X0, Y0 As Double
        Dim CenterX As Double
        Dim TitleOrigin(2) As Double
        Dim TitleTEXT As String
        X0 = 0
        Y0 = BaseY0
        CenterX = MaxX / 2
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9
        TitleTEXT = StageID & " - Mô men uốn M22 (kN.m)"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        ' The integer 0 passed as LayerGraph converts implicitly to the string "0", so closing
        ' lines go to layer "0".
        DrawForceDiagram(X0, Y0, Force, 0, True, True, 0)
        '
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 20
        TitleTEXT = StageID & " - Mô men uốn M33 (kN.m)"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 20)
        DrawForceDiagram(X0, Y0 - 20, Force, 1, True, True, 0)
        '
        TitleOrigin(0) = X0 + CenterX
        TitleOrigin(1) = Y0 + 9 - 40
        TitleTEXT = StageID & " - Lực cắt (kN)"
        DrawingTitle(TitleOrigin, TitleTEXT, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 40)
        DrawForceDiagram(X0, Y0 - 40, Force, 2, True, True, 0)
    End Sub
    ''' <summary>
    ''' This value multiplies J-end values when plotting and in the shared-node comparisons; here it
    ''' is 1, and a derived class can return -1 to flip J-end values.
    ''' </summary>
    Overridable ReadOnly Property SignFj As Short
        Get
            Return 1
        End Get
    End Property
    Friend Sub DrawForceDiagram(ByVal X0 As Double, ByVal Y0 As Double, ByVal Force As List(Of ElementForce.Force), ByVal nFor As Integer, ByVal DrawNumber As Boolean, ByVal DrawGraph As Boolean, ByVal LayerGraph As String, Optional ByVal Scale As Double = 0)
        ' For each member, places an offset point at each end from its end force, draws the
        ' ordinates and the closing line, then prints end values. Where consecutive members meet,
        ' duplicate labels are dropped, so Force must be in member order, because entries are
        ' compared only with their list neighbours.
        Dim A, B As Double, Tgoc As Double
        Dim i As Integer
        Dim L As Line
        ' Starting at 1e-20 avoids division by zero when every force is zero.
        Dim FMax As Double = 1.0E-20
        Dim Gocxoay As Double, Gocxoay2 As Double
        Dim FI As Double, FJ As Double
        Dim Pt1, Pt2 As Double()
        Dim PtI, PtJ As Double()
        For i = 0 To Force.Count - 1
            FMax = Max(FMax, Abs(Force(i).Fi(nFor)))
            FMax = Max(FMax, Abs(Force(i).Fj(nFor)))
        Next
        ' A Scale of 0 means automatic: the largest |Fi| or |Fj| maps to ForceScaleK. Passing a
        ' Scale lets several diagrams share one scale.
        If Scale = 0 Then Scale = ForceScaleK / FMax 'Tinh ty le cua bieu do.
        ' These arrays are reused across members and overwritten in place in the flat-member
        ' branches; lines store clones, so earlier lines are unaffected.
        PtI = New Double() {0, 0, 0}
        PtJ = New Double() {0, 0, 0}
        'Ve bieu do Momen cac thanh------------------------------------------
        For i = 0 To Force.Count - 1
            Pt1 = _nodeData.NodePt(Force(i).NI - 1).Pt.Clone
            Pt2 = _nodeData.NodePt(Force(i).NJ - 1).Pt.Clone
            Pt1(0) = Pt1(0) + X0 : Pt1(1) = Pt1(1) + Y0
            Pt2(0) = Pt2(0) + X0 : Pt2(1) = Pt2(1) + Y0
            ' Tgoc is the absolute slope. The 1e-20 stops a vertical member from dividing by zero,
            ' so (0,0)-(0,5) gives about 5e20.
            Tgoc = Abs((Pt2(1) - Pt1(1)) / (Pt2(0) - Pt1(0) + 1.0E-20))
            'Ve bieu do o dau Nut I
            FI = Force(i).Fi(nFor) * Scale
            ' At end I, members steeper than slope 0.5 are offset perpendicular to the member;
            ' flatter ones are offset vertically by FI, positive upward.
            If Tgoc > 0.5 Then
                If FI > 0 Then
                    PtI = Geometry.LeftPoint(Pt2, Pt1, FI)
                Else
                    PtI = Geometry.RightPoint(Pt2, Pt1, Abs(FI))
                End If
            Else
                PtI(0) = Pt1(0)
                PtI(1) = Pt1(1) + FI
            End If
            'Ve bieu do o dau nut J
            FJ = Force(i).Fj(nFor) * SignFj * Scale
            If Tgoc > 1 Then
                If FJ > 0 Then
                    PtJ = Geometry.RightPoint(Pt1, Pt2, FJ)
                Else
                    PtJ = Geometry.LeftPoint(Pt1, Pt2, Abs(FJ))
                End If
            Else
                PtJ(0) = Pt2(0)
                PtJ(1) = Pt2(1) + FJ
            End If
            Gocxoay = Geometry.Distance(Pt1, PtI)
            Gocxoay2 = Geometry.Distance(Pt2, PtJ)
            If DrawGraph And Abs(Gocxoay) > 0.0001 Then
                L = New Line
                L.Pt1 = Pt1.Clone : L.Pt2 = PtI.Clone
                ' Ordinates go to layer HEPHU2 and only when DrawGraph is set; the closing line
                ' always goes to LayerGraph.
                L.Layer = "HEPHU2"
                _entityList.Lines.Add(L)
            End If
            If DrawGraph And Abs(Gocxoay2) > 0.0001 Then
                L = New Line
                L.Pt1 = Pt2.Clone : L.Pt2 = PtJ.Clone
                L.Layer = "HEPHU2"
                _entityList.Lines.Add(L)
            End If
            If Abs(Gocxoay) > 0.0001 Or Abs(Gocxoay2) > 0.0001 Then
                L = New Line
                L.Pt1 = PtI.Clone : L.Pt2 = PtJ.Clone
                L.Layer = LayerGraph
                _entityList.Lines.Add(L)
            End If
            'Ghi so hieu bieu do
            Dim FJClone As Double = Force(i).Fj(nFor)
            If i < Force.Count - 1 Then
                If Force(i).NJ = Force(i + 1).NI Then
                    A = Abs(Force(i).Fj(nFor) - Force(i + 1).Fi(nFor) * SignFj)
                    If A < 0.0001 Or (Sign(Force(i).Fj(nFor)) = Sign(Force(i + 1).Fi(nFor)) And Abs(Force(i).Fj(nFor)) < Abs(Force(i + 1).Fi(nFor))) Then
                        FJClone = 0
                    End If
                End If
            End If
            ' The I-end rule mirrors this: the label stays when the values are equal or the signs
            ' differ, and is dropped when the signs match and it is smaller. So previous Fj 8 with
            ' Fi 5 prints only 8, and -3 with 4 prints both.
            Dim FIClone As Double = Force(i).Fi(nFor)
            If i > 0 Then
                If Force(i).NI = Force(i - 1).NJ Then
                    A = Abs(Force(i).Fi(nFor) - Force(i - 1).Fj(nFor) * SignFj)
                    If A < 0.0001 Or Sign(Force(i).Fi(nFor)) <> Sign(Force(i - 1).Fj(nFor)) Then
                        FIClone = Force(i).Fi(nFor)
                    ElseIf Sign(Force(i).Fi(nFor)) = Sign(Force(i - 1).Fj(nFor)) And Abs(Force(i).Fi(nFor)) < Abs(Force(i - 1).Fj(nFor)) Then
                        FIClone = 0
                    End If
                End If
            End If
            Dim D1, D2, DNI, DNJ As Double
            D1 = 0 : D2 = 0 : DNI = 0 : DNJ = 0
            ' B is the member's horizontal span; DNI and DNJ are the spans to the nodes numbered
            ' NI - 1 and NJ + 1.
            B = _nodeData.NodePt(Force(i).NJ - 1).Pt(0) - _nodeData.NodePt(Force(i).NI - 1).Pt(0)
            If Force(i).NI >= 2 Then
                DNI = _nodeData.NodePt(Force(i).NI - 1).Pt(0) - _nodeData.NodePt(Force(i).NI - 2).Pt(0)
            Else
                D1 = -0.2
            End If
            If Force(i).NJ <= _nodeData.NodeNum - 1 Then
                DNJ = _nodeData.NodePt(Force(i).NJ).Pt(0) - _nodeData.NodePt(Force(i).NJ - 1).Pt(0)
            Else
                D2 = 0.3
            End If
            ' When the label is visible and the neighbour span is positive, a short neighbour
            ' beside a longer member gives 0.3, and a short member beside a longer neighbour gives
            ' -0.3. For example, B 3 with DNI 1 gives 0.3, and B 1 with DNI 2 gives -0.3; spans
            ' within 0.3 of each other, or both at least 1.5, keep the earlier value.
            If DNI > 0.01 And Abs(FIClone) > 0.01 Then
                If DNI < 1.5 And B - DNI > 0.3 Then
                    D1 = 0.3
                ElseIf B < 1.5 And DNI - B > 0.3 Then
                    D1 = -0.3
                End If
            End If
            ' The J end uses opposite signs: a short neighbour gives -0.3 and a short member 0.3.
            If DNJ > 0.01 And Abs(FJClone) > 0.01 Then
                If DNJ < 1.5 And B - DNJ > 0.3 Then
                    D2 = -0.3
                ElseIf B < 1.5 And DNJ - B > 0.3 Then
                    D2 = 0.3
                End If
            End If
            ' Labels are written between each node and its offset point, only for values above
            ' 0.01 after suppression, with the offset chosen above as the last argument.
            If DrawNumber Then
                If Abs(FIClone) > 0.01 Then WriteMidText(_entityList, Pt1, PtI, FIClone, TextH, D1)
                If Abs(FJClone) > 0.01 Then WriteMidText(_entityList, Pt2, PtJ, FJClone, TextH, D2)
            End If
        Next
    End Sub
 End Class
