Imports Entity
Imports Block
Imports Maths
Imports DataIO
Imports SystemData
Imports ElementForce

''' <summary>
''' Draws the three internal-force diagrams (shear, bending moment, torsion) of one load stage and
''' load case over the beam outline, using the layout extents inherited from Drawing.
''' </summary>
Public Class DwgForce
    Inherits Drawing
    ''' <summary>
    ''' Vertical origin of the whole drawing. Drawing adds it to every Y coordinate, and
    ''' TitleCenterY places titles relative to it.
    ''' </summary>
    Public Property BaseY0 As Double
    Public Overrides ReadOnly Property DwgHeight As Double
        Get
            ' Height of one diagram band: the beam's Y extent plus a 20-unit margin for titles and
            ' labels.
            Return MaxY - MinY + 20
        End Get
    End Property
    Public Overrides ReadOnly Property TitleCenterY As Double
        Get
            ' Titles sit 15 units above the highest beam point, measured from BaseY0.
            Return BaseY0 + MaxY + 15
        End Get
    End Property
    ''' <summary>
    ''' Multiplier applied to each element's end value Fj, both when plotting it and when comparing
    ''' it with the next element's Fi. Here it is always 1; subclasses can override it to flip end
    ''' values.
    ''' </summary>
    Public Overridable ReadOnly Property SignFj As Short
        Get
            Return 1
        End Get
    End Property
    ''' <summary>
    ''' Passed to DrawingTitle by Drawing only; GetGraph always passes True instead.
    ''' </summary>
    Public Property AddGraph As Boolean
    Public Sub New(ByVal EleData As DataElement, ByVal Eles As List(Of Element2D), ByVal List As List)
        MyBase.New(EleData, Eles, List)
    End Sub
    ''' <summary>
    ''' Lays the three diagrams side by side, each MaxX wide with a 20-unit gap. X0 is 0, then
    ''' MaxX+20, then 2·(MaxX+20); for MaxX = 50 that gives 0, 70 and 140. ForceI 0, 1 and 2 select
    ''' the component, and ForceScale 0 asks DrawMemberForces to auto-scale.
    ''' </summary>
    Public Overridable Sub Drawing(ByVal StageID As String, ByVal ForceID As String, ByVal Force As List(Of Force))
        ' When GetCAD returns False for "Force", nothing is drawn.
        If Not GetCAD("Force") Then Exit Sub
        Dim CenterPt(2) As Double
        Dim Title As String
        Dim X0 As Double
        Dim Y0 As Double = BaseY0
        X0 = 0
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = TitleCenterY
        Title = StageID + "工况" + ForceID + "作用下梁的剪力图"
        DrawingTitle(CenterPt, Title, AddGraph, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 0, True, True, 0)
        X0 = MaxX + 20
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = TitleCenterY
        Title = StageID + "工况" + ForceID + "作用下梁的弯矩图"
        DrawingTitle(CenterPt, Title, AddGraph, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 1, True, True, 0)
        X0 = MaxX + 20 + MaxX + 20
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = TitleCenterY
        Title = StageID + "工况" + ForceID + "作用下梁的扭矩图"
        DrawingTitle(CenterPt, Title, AddGraph, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 2, True, True, 0)
    End Sub
    ''' <summary>
    ''' Stacks the same three diagrams vertically instead, at Y0, Y0-20 and Y0-40. Each title sits 9
    ''' units above its row, and CenterX is the caller's horizontal title offset from X0.
    ''' </summary>
    Public Overridable Sub GetGraph(ByVal StageID As String, ByVal ForceID As String, ByVal Force As List(Of Force), _
            ByVal X0 As Double, ByVal Y0 As Double, ByVal CenterX As Double)
        If Not GetCAD("Force") Then Exit Sub
        Dim CenterPt(2) As Double
        Dim Title As String
        CenterPt(0) = X0 + CenterX
        CenterPt(1) = Y0 + 9
        Title = StageID + "工况" + ForceID + "作用下梁的剪力图"
        DrawingTitle(CenterPt, Title, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 0, True, True, 0)
        CenterPt(0) = X0 + CenterX
        CenterPt(1) = Y0 + 9 - 20
        Title = StageID + "工况" + ForceID + "作用下梁的弯矩图"
        DrawingTitle(CenterPt, Title, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 20)
        DrawMemberForces(X0, Y0 - 20, Force, 1, True, True, 0)
        CenterPt(0) = X0 + CenterX
        CenterPt(1) = Y0 + 9 - 40
        Title = StageID + "工况" + ForceID + "作用下梁的扭矩图"
        DrawingTitle(CenterPt, Title, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 40)
        DrawMemberForces(X0, Y0 - 40, Force, 2, True, True, 0)

    End Sub

    Friend Sub DrawMemberForces(ByVal X0 As Double, ByVal Y0 As Double, ByVal Force As List(Of Force), _
           ByVal ForceI As Integer, ByVal DrawForce As Boolean, ByVal DrawLine As Boolean, _
           ByVal ForceScale As Double)
        If Not GetCAD("Force") Then Exit Sub
        ' Starting at 1e-20 instead of 0 keeps ForceScaleK / MaxF finite when every force is zero
        ' or the list is empty.
        Dim MaxF As Double = 1.0E-20

        For i As Integer = 0 To Force.Count - 1
            MaxF = Math.Max(MaxF, Math.Abs(Force(i).Fi(ForceI)))
            MaxF = Math.Max(MaxF, Math.Abs(Force(i).Fj(ForceI)))
        Next
        If ForceScale = 0 Then
            ForceScale = ForceScaleK / MaxF
        End If

        Dim LinePt1(2), LinePt2(2) As Double
        Dim Layer As String

        For i As Integer = 0 To Force.Count - 1
            ' An element's own Layer overrides the default layer for its closing line only; the
            ' end ordinates always go to fixed layers.
            If Force(i).Layer <> "" Then
                Layer = Force(i).Layer
            Else
                Layer = "剪力"
            End If
            Dim NI(2), NJ(2) As Double
            Dim TerS As Double
            Dim Fi, Fj As Double
            Dim Coef As Double
            ' Node numbers in Force are 1-based, while NodePt is 0-based. Clone keeps the shifts
            ' below from moving the stored node coordinates.
            NI = _nodeData.NodePt(Force(i).NI - 1).Pt.Clone
            NJ = _nodeData.NodePt(Force(i).NJ - 1).Pt.Clone
            NI(0) = NI(0) + X0
            NI(1) = NI(1) + Y0
            NJ(0) = NJ(0) + X0
            NJ(1) = NJ(1) + Y0
            ' Absolute slope of the element. The 1e-20 term avoids division by zero for a vertical
            ' element, which then gets a very large slope.
            TerS = Math.Abs((NJ(1) - NI(1)) / (NJ(0) - NI(0) + 1.0E-20))
            Fi = Force(i).Fi(ForceI) * ForceScale
            ' For steeper elements the I-end ordinate comes from Geometry.LeftPoint or RightPoint,
            ' chosen by the sign of Fi and offset by |Fi|. Flatter elements get a plain vertical
            ' offset of Fi above or below NI.
            If TerS > 0.5 Then
                If Fi > 0 Then
                    LinePt1 = Geometry.LeftPoint(NJ, NI, Fi)
                Else
                    LinePt1 = Geometry.RightPoint(NJ, NI, Math.Abs(Fi))
                End If
            Else
                LinePt1(0) = NI(0)
                LinePt1(1) = NI(1) + Fi
            End If
            Fj = Force(i).Fj(ForceI) * SignFj * ForceScale
            If TerS > 0.5 Then
                If Fj > 0 Then
                    LinePt2 = Geometry.RightPoint(NI, NJ, Fj)
                Else
                    LinePt2 = Geometry.LeftPoint(NI, NJ, Math.Abs(Fj))
                End If
            Else
                LinePt2(0) = NJ(0)
                LinePt2(1) = NJ(1) + Fj
            End If
            ' TerS and Coef are reused here as the drawn lengths of the I-end and J-end ordinates.
            ' Lengths of 1e-4 or less count as zero, so no line is drawn for them.
            TerS = Geometry.Distance(NI, LinePt1)
            Coef = Geometry.Distance(NJ, LinePt2)

            If DrawLine And Math.Abs(TerS) > 1 / 10000 Then
                Dim Line As New Line
                Line.Pt1 = NI.Clone
                Line.Pt2 = LinePt1.Clone
                Line.Layer = "分布力"
                _entityList.Lines.Add(Line)
            End If
            If DrawLine And Math.Abs(Coef) > 1 / 10000 Then
                Dim Line As New Line
                Line.Pt1 = NJ.Clone
                Line.Pt2 = LinePt2.Clone
                Line.Layer = "端部力"
                _entityList.Lines.Add(Line)
            End If

            ' The closing line is drawn when either end is nonzero, even when DrawLine is False.
            If Math.Abs(TerS) > 1 / 10000 Or Math.Abs(Coef) > 1 / 10000 Then
                Dim Line As New Line
                Line.Pt1 = LinePt1.Clone
                Line.Pt2 = LinePt2.Clone
                Line.Layer = Layer
                _entityList.Lines.Add(Line)
            End If

            ' Label de-duplication at a shared node. VB's And binds tighter than Or, so the J
            ' label is suppressed when the next element's Fi equals this Fj within 1e-4, or when
            ' both have the same sign and this |Fj| is smaller. Example: Fj = 5 with next Fi = 5
            ' gives TherFj = 0, so only one value prints at that node.
            Dim TherFj As Double = Force(i).Fj(ForceI)
            If i < Force.Count - 1 Then
                If Force(i).NJ = Force(i + 1).NI Then
                    Dim TherF As Double = Math.Abs(Force(i).Fj(ForceI) - Force(i + 1).Fi(ForceI) * SignFj)
                    If TherF < 0.0001 Or Math.Sign(Force(i).Fj(ForceI)) = Math.Sign(Force(i + 1).Fi(ForceI)) And Math.Abs(Force(i).Fj(ForceI)) < Math.Abs(Force(i + 1).Fi(ForceI)) Then
                        TherFj = 0
                    End If
                End If
            End If
            Dim TherFi As Double = Force(i).Fi(ForceI)
            If i > 0 Then
                If Force(i).NI = Force(i - 1).NJ Then
                    Dim TherF As Double = Math.Abs(Force(i).Fi(ForceI) - Force(i - 1).Fj(ForceI) * SignFj)
                    If TherF < 0.0001 Or Math.Sign(Force(i).Fi(ForceI)) <> Math.Sign(Force(i - 1).Fj(ForceI)) Then
                        TherFi = Force(i).Fi(ForceI)
                    ElseIf Math.Sign(Force(i).Fi(ForceI)) = Math.Sign(Force(i - 1).Fj(ForceI)) And Math.Abs(Force(i).Fi(ForceI)) < Math.Abs(Force(i - 1).Fj(ForceI)) Then
                        TherFi = 0
                    End If
                End If
            End If

            Dim Angle As Double = 0
            Dim Beta As Double = 0.0
            Dim TherS1 As Double = 0.0
            Dim Ther2 As Double = 0.0
            ' Horizontal lengths: TerS for this element, TherS1 for the element before node NI,
            ' and Ther2 for the element after node NJ.
            TerS = _nodeData.NodePt(Force(i).NJ - 1).Pt(0) - _nodeData.NodePt(Force(i).NI - 1).Pt(0)
            If Force(i).NI >= 2 Then
                TherS1 = _nodeData.NodePt(Force(i).NI - 1).Pt(0) - _nodeData.NodePt(Force(i).NI - 2).Pt(0)
            Else
                Angle = -0.2
            End If
            ' NJ is 1-based, so NodePt(NJ) is the following node. It exists only while NJ ≤
            ' NodeNum-1; otherwise J is the last node and its label gets 0.3.
            If Force(i).NJ <= _nodeData.NodeNum - 1 Then
                Ther2 = _nodeData.NodePt(Force(i).NJ).Pt(0) - _nodeData.NodePt(Force(i).NJ - 1).Pt(0)
            Else
                Beta = 0.3
            End If
            ' A short neighbour (under 1.5) that is more than 0.3 shorter than this element sets
            ' the label to ±0.3, and the reverse case sets the opposite sign. Example: TherS1 =
            ' 1.0 and TerS = 2.0 gives Angle = 0.3.
            If TherS1 > 0.01 And Math.Abs(TherFi) > 0.01 Then
                If TherS1 < 1.5 And TerS - TherS1 > 0.3 Then
                    Angle = 0.3
                ElseIf TerS < 1.5 And TherS1 - TerS > 0.3 Then
                    Angle = -0.3
                End If
            End If
            If Ther2 > 0.01 And Math.Abs(TherFj) > 0.01 Then
                If Ther2 < 1.5 And TerS - Ther2 > 0.3 Then
                    Beta = -0.3
                ElseIf TerS < 1.5 And Ther2 - TerS > 0.3 Then
                    Beta = 0.3
                End If
            End If
            If DrawForce Then
                If Math.Abs(TherFi) > 0.01 Then WriteMidText(_entityList, NI, LinePt1, TherFi, TextH, Angle)
                If Math.Abs(TherFj) > 0.01 Then WriteMidText(_entityList, NJ, LinePt2, TherFj, TextH, Beta)
            End If
        Next

    End Sub

End Class


''' <summary>
''' Draws influence lines (displacements, support reactions, section forces) as vertical ordinates
''' with values, joined by a polyline, over the beam outline.
''' </summary>
Public Class DwgInfluence
    Inherits Drawing
    Public Sub New(ByVal EleData As DataElement, ByVal Eles As List(Of Element2D), ByVal List As List)
        MyBase.New(EleData, Eles, List)
    End Sub
    ''' <summary>
    ''' Three panels side by side with 10-unit gaps, for the u, v and θ components. Titles sit 13
    ''' units above MaxY.
    ''' </summary>
    Public Sub DrawingDisINF(ByVal Dinf As NodeDis, ByVal BaseY0 As Double)
        If Not GetCAD("INF") Then Exit Sub
        Dim NodeID As Integer = Dinf.NodeID
        Dim CenterPt(2) As Double
        ' Arrays are reference types, so after these assignments INF(1) and INF(2) hold the same
        ' Xi array object as INF(0). All three curves are then plotted at one set of abscissae.
        Dinf.INF(1).Xi = Dinf.INF(0).Xi
        Dinf.INF(2).Xi = Dinf.INF(0).Xi
        Dim Title As String
        Dim X0 As Double
        Dim Y0 As Double

        Y0 = BaseY0
        X0 = 0
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = NodeID & "位移影响线:u"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, Dinf.INF(0), X0, Y0)

        X0 = MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = NodeID & "位移影响线:v"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, Dinf.INF(1), X0, Y0)


        X0 = MaxX + 10 + MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = NodeID & "位移影响线:θ"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, Dinf.INF(2), X0, Y0)

    End Sub
    ''' <summary>
    ''' A single panel at X0 = 0 for the first reaction curve. Unlike its siblings it has no GetCAD
    ''' check before the title; the check inside GetGraph still guards the curve.
    ''' </summary>
    Public Sub DrawingSupportINF(ByVal Dinf As SupportR, ByVal BaseY0 As Double)
        Dim NodeID As String = Dinf.SupportID
        Dim CenterPt(2) As Double
        Dim Title As String
        Dim X0 As Double
        Dim Y0 As Double
        Y0 = BaseY0
        X0 = 0
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = NodeID + "支座约束反力影响线"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, Dinf.INF(0), X0, Y0)
    End Sub

    ''' <summary>
    ''' Two rows of N, V and M panels: section NI on the top row at BaseY0, and section NJ on a
    ''' second row at BaseY0 + MinY - 30. It exits when either end's curves are missing.
    ''' </summary>
    Public Sub DrawingForceINF(ByVal inf As InfF, ByVal BaseY0 As Double)
        If Not GetCAD("INF") Then Exit Sub

        If inf.INFi Is Nothing Then Exit Sub
        If inf.INFj Is Nothing Then Exit Sub

        Dim EleID As Integer = inf.EleID
        Dim NI As Integer = inf.NI
        Dim NJ As Integer = inf.NJ

        Dim CenterPt(2) As Double
        ' As in DrawingDisINF, the V and M curves of each end are given the N curve's Xi array.
        inf.INFi(1).Xi = inf.INFi(0).Xi
        inf.INFi(2).Xi = inf.INFi(0).Xi
        inf.INFj(1).Xi = inf.INFj(0).Xi
        inf.INFj(2).Xi = inf.INFj(0).Xi
        Dim Title As String
        Dim X0 As Double
        Dim Y0 As Double
        Y0 = BaseY0
        X0 = 0
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NI & "内力影响线:N"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFi(0), X0, Y0)
        Y0 = BaseY0
        X0 = MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NI & "内力影响线:V"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFi(1), X0, Y0)

        Y0 = BaseY0
        X0 = MaxX + 10 + MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NI & "内力影响线:M"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFi(2), X0, Y0)

        Y0 = BaseY0 + MinY - 30
        X0 = 0
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NJ & "内力影响线:N"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFj(0), X0, Y0)

        X0 = MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NJ & "内力影响线:V"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFj(1), X0, Y0)

        X0 = MaxX + 10 + MaxX + 10
        CenterPt(0) = X0 + MaxX / 2
        CenterPt(1) = Y0 + MaxY + 13
        Title = EleID & "单元截面" & NJ & "内力影响线:M"
        DrawingTitle(CenterPt, Title, False, _entityList)
        GetGraph(_entityList, inf.INFj(2), X0, Y0)
    End Sub
    ''' <summary>
    ''' Plots one influence curve, scaled so its largest absolute ordinate is ForceScaleK long. The
    ''' loop indexes Yi by Xi's bounds, so both arrays must have the same length.
    ''' </summary>
    Private Sub GetGraph(ByVal List As List, ByVal fx As Maths.Fx, ByVal X0 As Double, ByVal Y0 As Double)
        If Not GetCAD("INF") Then Exit Sub
        DrawingElement(0.5, False, False, X0, Y0)
        Dim I As Integer
        Dim Line As Line
        Dim Maxf As Double = -100000000000000.0#
        For I = 0 To UBound(fx.Yi)
            Maxf = Math.Max(Maxf, System.Math.Abs(fx.Yi(I)))
        Next
        ' An all-zero curve falls back to Maxf = 1, avoiding division by zero; no ordinates are
        ' then drawn, since each is at most 1e-10.
        If Math.Abs(Maxf) < 10 ^ -10 Then Maxf = 1
        Dim ForceScale As Double
        ForceScale = ForceScaleK / Maxf
        Dim Pline As New Pline
        Dim Point As Point
        For I = 0 To UBound(fx.Xi)
            ' Ordinates within 1e-10 of zero get no line, label or polyline vertex. The polyline
            ' therefore joins only the nonzero stations and is added only when at least two exist.
            If Math.Abs(fx.Yi(I)) > 10 ^ -10 Then
                Line = New Line
                Line.Pt1(0) = X0 + fx.Xi(I)
                Line.Pt1(1) = Y0
                Line.Pt2(0) = X0 + fx.Xi(I)
                Line.Pt2(1) = Y0 + fx.Yi(I) * ForceScale
                WriteMidText(List, Line.Pt1, Line.Pt2, fx.Yi(I), 0.6, 0)
                Line.Layer = "内力"
                List.Lines.Add(Line)
                Point = New Point
                Point.Pt(0) = X0 + fx.Xi(I)
                Point.Pt(1) = Y0 + fx.Yi(I) * ForceScale
                Pline.Pts.Add(Point)
            End If
        Next
        If Pline.PtNum > 1 Then
            Pline.Layer = "内力"
            List.PLines.Add(Pline)
        End If
    End Sub
End Class

''' <summary>
''' Draws a prestress distribution on its own, writing straight into the List it was given rather
''' than deriving from Drawing.
''' </summary>
Public Class DwgPreStress
    Private List As List
    Public Sub New(ByVal List As List)
        Me.List = List
    End Sub
    Public ReadOnly Property MaxY As Double
        Get
            Return 5.0
        End Get
    End Property
    ''' <summary>
    ''' MyScale is per 1300 units of ordinate; the default 2.6 gives 0.002, so an ordinate of 1300
    ''' is drawn 2.6 high. The X offset -Xi(0) shifts the plot to start at x = 0. For Xi from 5 to
    ''' 45 the plot spans 0 to 40, and the title is centred at 20, MaxY above BaseY0.
    ''' </summary>
    Public Sub DrawingPre(ByVal Bind As Maths.Fx, ByVal BaseY0 As Double, Optional ByVal MyScale As Double = 2.6)
        If Not GetCAD("Force") Then Exit Sub
        Dim CenterPt(2) As Double
        Dim Title As String = Bind.Index
        Dim X0 As Double = Bind.Xi(0)
        Dim x1 As Double = Bind.Xi(UBound(Bind.Xi))
        Dim ForceScale As Double = MyScale / 1300.0#
        Dim Y0 As Double = -X0
        CenterPt(0) = Y0 + X0 + (x1 - X0) / 2
        CenterPt(1) = BaseY0 + MaxY
        DrawingTitle(CenterPt, Title)
        DrawPre(Y0, BaseY0, Bind, ForceScale)
    End Sub
    ''' <summary>
    ''' Draws a baseline and a horizontal level at fx.K scaled, both spanning the first to last
    ''' station. Each station then gets a labelled vertical ordinate, and a polyline joins the
    ''' ordinate tips. Unlike DwgInfluence, zero ordinates are still drawn, and the polyline is
    ''' added even with a single point.
    ''' </summary>
    Private Sub DrawPre(ByVal X0 As Double, ByVal Y0 As Double, ByVal fx As Maths.Fx, ByVal MyScale As Double)
        If Not GetCAD("Force") Then Exit Sub
        Dim I As Integer
        Dim Line As Line
        Dim x1 As Double = fx.Xi(0)
        ' Y2 holds the last station's X coordinate despite its name.
        Dim Y2 As Double = fx.Xi(UBound(fx.Xi))
        Line = New Line
        Line.Pt1(0) = X0 + x1
        Line.Pt1(1) = Y0
        Line.Pt2(0) = X0 + Y2
        Line.Pt2(1) = Y0
        Line.Layer = "轮廓"
        List.Lines.Add(Line)
        Line = New Line
        Line.Pt1(0) = X0 + x1
        Line.Pt1(1) = Y0 + fx.K * MyScale
        Line.Pt2(0) = X0 + Y2
        Line.Pt2(1) = Y0 + fx.K * MyScale
        Line.Layer = "预加力"
        List.Lines.Add(Line)
        Dim PLine As New Pline
        Dim Point As Point
        For I = 0 To UBound(fx.Xi)
            Line = New Line
            Line.Pt1(0) = X0 + fx.Xi(I)
            Line.Pt1(1) = Y0
            Line.Pt2(0) = X0 + fx.Xi(I)
            Line.Pt2(1) = Y0 + fx.Yi(I) * MyScale
            Drawing.WriteMidText(List, Line.Pt1, Line.Pt2, fx.Yi(I), TextH, 0)
            Point = New Point()
            Point.Pt = Line.Pt2.Clone()
            PLine.Pts.Add(Point)
            List.Lines.Add(Line)
        Next
        List.PLines.Add(PLine)
    End Sub
    Public Sub DrawingTitle(ByVal Pt() As Double, ByVal Title As String)
        ' GetLine runs before TextA, PLine and Line are read and added to List.
        Dim Stitle As New SectionTitle(Pt, Title, 1 / 2, 0, 1, 1 / 10)
        Stitle.GetLine()
        List.Texts.Add(Stitle.TextA)
        List.PLines.Add(Stitle.PLine)
        List.Lines.Add(Stitle.Line)

    End Sub
    Private moTextH As Double
    Public Property TextH As Double
        Get
            ' A stored value of 0 means unset and yields the 0.4 default, so assigning 0 restores
            ' the default.
            If moTextH = 0 Then
                Return 0.4
            Else
                Return moTextH
            End If
        End Get
        Set(ByVal value As Double)
            Me.moTextH = value
        End Set
    End Property
End Class
