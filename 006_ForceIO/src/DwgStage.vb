Imports ElementForce
Imports Maths
Imports Maths.Geometry

''' <summary>
''' Collects the drawing entities for each construction stage of a structure into one shared
''' Entity.List. DrawingStages walks the stages in order and passes each one, with the stage before
''' it, to DrawingStage. After each stage it moves OriginY down, so the sheets stack vertically.
''' DrawingStage draws, in order: the title, element outlines with element and node labels, tendon
''' polylines, support positions and symbols, and then each kind of load. Every helper adds OriginX
''' and OriginY into the point array it is given and so changes that array, which is why callers
''' hand over clones. AddSupportHight must run before DrawingSupports, because it writes the support
''' positions the symbols are placed at.
''' </summary>
Public Class DwgStage
    ''' <summary>
    ''' Target of all output: every helper appends entities to its Lines, PLines, Circles, Arrows or
    ''' Texts collections.
    ''' </summary>
    Private nw As Entity.List
    ''' <summary>
    ''' Offset added to every model coordinate before drawing; DrawingStages lowers OriginY after
    ''' each stage so stages do not overlap.
    ''' </summary>
    Public Property OriginX As Double
    Public Property OriginY As Double


#Region " Utitility "

    ''' <summary>
    ''' Fixed drawing sizes in drawing units follow; TextHeight is the height of every load label.
    ''' </summary>
    Public ReadOnly Property TextHeight As Double
        Get
            TextHeight = 0.5
        End Get
    End Property

    ''' <summary>
    ''' Radius of the small circles in support symbols; it also trims link lines so they end at the
    ''' circle edges.
    ''' </summary>
    Public ReadOnly Property SupportRadius As Double
        Get
            SupportRadius = 0.1
        End Get
    End Property
    'Lc dc khng ai cui cng
    Public ReadOnly Property SupportDL As Double
        Get
            ' Spacing between the circles of a support, and the basis for the width and stroke
            ' sizes of the ground hatch drawn by DrawingSelf.
            SupportDL = 0.6
        End Get
    End Property
    ''' <summary>
    ''' Width of the ground polyline; DrawingSelf also uses it to drop the line and the hatch below
    ''' the given point.
    ''' </summary>
    Public ReadOnly Property LineWidth As Double
        Get
            LineWidth = 0.06
        End Get
    End Property
    ''' <summary>
    ''' Head size for the moment arrow and the horizontal force arrow.
    ''' </summary>
    Public ReadOnly Property ArrowSizeP As Double
        Get
            ArrowSizeP = 0.3
        End Get
    End Property
    ''' <summary>
    ''' Shaft length for point force and moment arrows, and the leg length of the diagonal leader
    ''' for horizontal forces.
    ''' </summary>
    Public ReadOnly Property ArrowLineLengthP As Double
        Get
            ArrowLineLengthP = 2.5
        End Get
    End Property


    ''' <summary>
    ''' Target spacing between the arrows of a distributed load; DrawingQ rounds length /
    ''' SegmentLength to get the arrow count.
    ''' </summary>
    Public ReadOnly Property SegmentLength As Double
        Get
            SegmentLength = 1
        End Get
    End Property
    ''' <summary>
    ''' Distance of a distributed-load diagram's base line from the member, and the base ordinate of
    ''' its arrows.
    ''' </summary>
    Public ReadOnly Property OffsetDistance As Double
        Get
            OffsetDistance = 1.5
        End Get
    End Property
    ''' <summary>
    ''' When True, DrawingQ draws each arrow with DrawingLine at the load ordinate; when False it
    ''' adds Entity.Arrow objects. The flag is also passed to Drawing.DrawingTitle.
    ''' </summary>
    Public Property AddGraph As Boolean
#End Region

    ''' <summary>
    ''' Keeps the given list as the destination for all later drawing calls.
    ''' </summary>
    Public Sub New(ByVal List As Entity.List)
        nw = List
    End Sub


#Region "Drawing Stage"
    ''' <summary>
    ''' Each stage is drawn with the previous stage, so its tendons can be shown as carried over.
    ''' Example: MaxBeamH = 1.2 puts each sheet 8.7 units below the one before.
    ''' </summary>
    Public Sub DrawingStages(ByVal ELE As DataElement, Stages() As DataStage, CenterX As Double, MaxBeamH As Double)
        Dim [iS] As Integer
        Dim LastStage As DataStage = Nothing
        ' The first stage gets LastStage = Nothing, so it shows only its own new tendons; an empty
        ' array (UBound = -1) draws nothing.
        For [iS] = 0 To UBound(Stages)
            If [iS] > 0 Then LastStage = Stages([iS] - 1)
            DrawingStage(ELE, Stages([iS]), LastStage, CenterX)
            OriginY -= (MaxBeamH + 7.5)
        Next
    End Sub

    ''' <summary>
    ''' Draws a titled sheet of the whole model's elements from ELE.Eles with the supports of the
    ''' given stage, without tendons or loads.
    ''' </summary>
    Public Sub DrawingLastStage(ByVal ELE As DataElement, LastStage As DataStage, CenterX As Double)
        Dim Eles As List(Of Element2D) = ELE.Eles
        Dim NewBind As List(Of PreBind)
        Dim St As Block.SectionTitle
        ' The title sits 3 units above the sheet origin and is centred at OriginX + CenterX.
        St = New Block.SectionTitle(New Double() {OriginX + CenterX, OriginY + 3, 0}, GetString("u2XxuNDcj"), 1, 0, 0, 0.3)
        St.TextType = Block.TitleTextType.GiaiPhong
        St.AddList(nw)
        ' LastStage must not be Nothing, because its SupportDatas is read here directly.
        Dim Supports As List(Of SupportData) = LastStage.SupportDatas
        ' Elements are drawn before AddSupportHight, so node labels are placed against the support
        ' positions as they stand at call time.
        DrawingElement(Eles, ELE.Nodes.NodePt, Supports)
        NewBind = Nothing
        If LastStage IsNot Nothing Then NewBind = LastStage.StageBinds
        '----------------------------------------------------
        AddSupportHight(Eles, Supports)

        'V gi Hnh 3
        DrawingSupports(Supports)
    End Sub

    ''' <summary>
    ''' Builds one stage sheet. The order matters: the outlines come first, then AddSupportHight
    ''' sets the support positions, and only then are the symbols drawn at those positions.
    ''' </summary>
    Public Sub DrawingStage(ByVal ELE As DataElement, Stage As DataStage, LastStage As DataStage, CenterX As Double)
        Dim Eles As List(Of Element2D)
        Dim LastBinds, NewBinds As List(Of PreBind)

        ' The title is the stage ID between two fixed text pieces.
        Dim S As String = GetString("1aJHNdJOp") & Stage.StageID & GetString("2o3IJCgqp")
        ' Unlike DrawingLastStage, the title's x here is CenterX alone; its y is 3 above OriginY.
        Drawing.DrawingTitle(New Double() {CenterX, OriginY + 3, 0}, S, AddGraph, nw)

        Eles = Stage.StageEles
        Dim Supports As List(Of SupportData) = Stage.SupportDatas
        DrawingElement(Eles, ELE.Nodes.NodePt, Supports)

        LastBinds = Nothing
        ' Tendons kept from the previous stage and tendons added in this stage go to different
        ' layers, so the sheet tells them apart.
        If LastStage IsNot Nothing Then LastBinds = LastStage.StageBinds
        NewBinds = Stage.NewBinds
        DrawingPrebinds(LastBinds, NewBinds)
        '----------------------------------------------
        AddSupportHight(Stage.StageEles, Supports)

        'V gi Hnh 3
        DrawingSupports(Supports)


        'Load on Beam
        DrawingLoad(Stage.EleForce, Eles)
        ' Each call binds at compile time to the DrawingLoad overload that matches the declared
        ' type of the property passed in.
        DrawingLoad(Stage.NodeForce, Eles)
        DrawingLoad(Stage.EleQ, Eles)
        DrawingLoad(Stage.BeamQ, Eles)

    End Sub


    ''' <summary>
    ''' Draws beam-wide distributed loads. Each load's Xi..Xj range is clamped to the horizontal
    ''' extent of the DamCot elements and drawn on the line y = 0. Example: elements spanning 0..30
    ''' and a load from -5 to 12 give a diagram from 0 to 12.
    ''' </summary>
    Private Sub DrawingLoad(ByVal n As ForceBeamQ, Eles As List(Of Element2D))
        If Eles Is Nothing Then Exit Sub
        If n Is Nothing Then Exit Sub
        If n.Forces Is Nothing Then Exit Sub

        Dim i As Integer
        Dim XiE As Double, XjE As Double
        Dim Qi As Double
        Dim PtI(2) As Double, PtJ(2) As Double

        ' Sentinel starting values; the first DamCot element's end x values replace them.
        XiE = 1000000 : XjE = -100000
        For i = 0 To Eles.Count - 1
            If Eles(i).Type = ElementType.桥面单元 Then
                XiE = Math.Min(XiE, Eles(i).PtI(0))
                XiE = Math.Min(XiE, Eles(i).PtJ(0))
                XjE = Math.Max(XjE, Eles(i).PtI(0))
                XjE = Math.Max(XjE, Eles(i).PtJ(0))
            End If
        Next
        Dim Xi As Double, Xj As Double
        For i = 0 To n.Forces.Count - 1
            Xi = Math.Max(n.Forces(i).Xi, XiE)
            Xj = Math.Min(n.Forces(i).Xj, XjE)
            Qi = n.Forces(i).Qi
            ' Both coordinates are reset on every pass, because DrawingQ adds the origin into
            ' these same arrays.
            PtI(0) = Xi : PtI(1) = 0
            PtJ(0) = Xj : PtJ(1) = 0
            ' Qi is passed for both ends, so these diagrams are always uniform.
            DrawingQ(Qi, Qi, PtI, PtJ)
        Next

    End Sub
    ''' <summary>
    ''' For element loads, finds the element with the load's EleID and turns the distances li and lj
    ''' along it into points with PointAtLine before drawing.
    ''' </summary>
    Private Sub DrawingLoad(ByVal n As ForceElementQ, Eles As List(Of Element2D))
        If Eles Is Nothing Then Exit Sub
        If n Is Nothing Then Exit Sub
        If n.ForceI Is Nothing Then Exit Sub

        Dim i As Integer, j As Integer
        Dim li As Double, lj As Double
        Dim PtI(2) As Double, PtJ(2) As Double
        ' Loads come from GetForce; the ForceI check above only guards against a missing source.
        Dim Forces As List(Of ForceElementQ.DataQ) = n.GetForce
        For i = 0 To Forces.Count - 1
            li = 0.0 : lj = 0
            Dim Qi As Double = Forces(i).Qi
            Dim Qj As Double = Forces(i).Qj
            For j = 0 To Eles.Count - 1
                If Eles(j).ID = Forces(i).EleID Then
                    lj = Distance(Eles(j).PtI, Eles(j).PtJ)
                    PtI = PointAtLine(li, Eles(j).PtI, Eles(j).PtJ)
                    PtJ = PointAtLine(lj, Eles(j).PtI, Eles(j).PtJ)
                End If
            Next
            DrawingQ(Qi, Qj, PtI, PtJ)
        Next
    End Sub



    '****************************************************************************************************
    'V m 
    '
    '****************************************************************************************************

#Region "DrawingQ"
    ''' <summary>
    ''' Draws one distributed load between two points. It places cm + 1 equally spaced stations,
    ''' draws an axis line offset from the member, draws an arrow at each station, and adds a value
    ''' label at the midpoint. The origin is added into the caller's PtI and PtJ.
    ''' </summary>
    Private Sub DrawingQ(Qi As Double, Qj As Double, PtI() As Double, PtJ() As Double)
        'i pha im di
        PtI(0) += OriginX : PtI(1) += OriginY
        PtJ(0) += OriginX : PtJ(1) += OriginY

        ' Example: T = 7.4 gives cm = 7 and DistXi ≈ 1.057. CInt rounds halves to even, so T = 2.5
        ' gives cm = 2.
        Dim T As Double = Distance(PtI, PtJ)
        Dim i As Integer
        Dim Xi As Double
        Dim cm As Integer = CInt(T / SegmentLength)
        Dim DistXi As Double = T / cm
        ' Both arrays have cm + 1 entries (indices 0 to cm): one station at each end plus the ones
        ' in between.
        Dim PtI2(cm) As Entity.Point, PtJ2(cm) As Entity.Point
        '------------------------------------------
        Dim Axis As Entity.Line, Pi As Double()

        PtI2(0) = New Entity.Point
        PtI2(0).Pt = PtI.Clone
        PtJ2(0) = New Entity.Point
        PtJ2(0).Pt = RightPoint(PtJ, PtI, OffsetDistance)
        For i = 1 To cm
            PtI2(i) = New Entity.Point : PtJ2(i) = New Entity.Point
            PtI2(i).Pt = PointAtLine(i * DistXi, PtI, PtJ)
            ' The offset grows linearly with the load difference. Example: Qi = 10, Qj = 20, T =
            ' 5, station at 2.5 gives Xi = 1.5 + 2.5 × 10 / 5 = 6.5; with Qi = Qj it stays at
            ' OffsetDistance.
            Xi = OffsetDistance + ((i * DistXi) * (Qj - Qi)) / T
            PtJ2(i).Pt = LeftPoint(PtI, PtI2(i).Pt, Xi)
        Next

        'Duong truc
        Axis = New Entity.Line
        ' The axis joins the offset points of the first and last stations, forming the base line
        ' of the diagram.
        Axis.Pt1 = PtJ2(0).Pt.Clone : Axis.Pt2 = PtJ2(UBound(PtJ2)).Pt.Clone
        Axis.Layer = GetString("36naFhrdVY6shFvFmhrd")
        nw.Lines.Add(Axis)

        Dim qi2(2) As Double, qj2(2) As Double
        '--------------------------------    
        For i = 0 To cm
            ' The ordinate Xi is recomputed here because the loop above only kept points, not
            ' lengths.
            If AddGraph Then
                Xi = OffsetDistance + ((i * DistXi) * (Qj - Qi)) / T
                DrawingLine(PtI2(i).Pt, Xi, Qi)
            Else
                '--------------------------------
                'V bng mi tn khi cho v biu
                Dim Arrow As New Entity.Arrow
                ' The sign of Qi swaps which end of the arrow lies on the member and which on the
                ' offset line, reversing the arrow's direction.
                If Qi > 0 Then
                    Arrow.VertexPt = PtJ2(i).Pt
                    Arrow.EndPt = PtI2(i).Pt
                Else
                    Arrow.VertexPt = PtI2(i).Pt
                    Arrow.EndPt = PtJ2(i).Pt
                End If
                ' The arrow head spans the 0.4 nearest VertexPt along the arrow.
                Arrow.ArrowEndPt = Geometry.PointAtLine(0.4, Arrow.VertexPt, Arrow.EndPt)
                Arrow.AddLine = True
                Arrow.ArrowEndWidth = 0.15
                nw.Arrows.Add(Arrow)
            End If
        Next
        '-------------------------------------------------------------
        'V gi tr
        Dim TextPt() As Double
        Pi = New Double(2) {}
        ' The label goes at the chord midpoint, pushed sideways 0.4 beyond the diagram's offset so
        ' it clears the arrows.
        Pi(0) = (PtI(0) + PtJ(0)) / 2 : Pi(1) = (PtI(1) + PtJ(1)) / 2
        TextPt = LeftPoint(PtI, Pi, OffsetDistance + 0.4)

        Dim S As String
        ' End values within 0.1 of each other are shown as one value; otherwise the label shows Qi
        ' and Qj. Example: 10 and 10.05 gives a single value.
        If Math.Abs(Qi - Qj) < 0.1 Then
            S = Qi & GetString("1ar0W7pbou4")
        Else
            S = Qi & GetString("1arIx0xaE") & Qj
        End If
        Dim Txt As New Entity.Text
        Txt.InsertPt = TextPt
        Txt.TextString = S
        Txt.Alignment = Entity.Text.acAlignment.MiddleCenter
        Txt.Alignment = CInt(Geometry.Angle(PtI, PtJ))
        Txt.Height = TextHeight
        Txt.Alignment = Entity.Text.acAlignment.MiddleCenter
        nw.Texts.Add(Txt)

    End Sub

    ''' <summary>
    ''' V Lc lin tm ((lin trn Cotx'
    ''' </summary>
    Private Sub DrawingLoad(ByVal n As ForceElementP, Eles As List(Of Element2D))
        If Eles Is Nothing Then Exit Sub
        If n Is Nothing Then Exit Sub
        If n.ForceI Is Nothing Then Exit Sub

        Dim i As Integer, j As Integer
        Dim lamda As Double
        Dim PtElement(2) As Double, PtElementC(2) As Double
        ' Each point load sits at distance U1 along its element. Forces use the PtI-PtJ edge
        ' (PtElement); moments use the centre line (PtElementC).
        Dim Forces As List(Of ForceElementP.DataF) = n.GetForce
        If Forces Is Nothing Then Exit Sub
        For i = 0 To Forces.Count - 1
            For j = 0 To Eles.Count - 1
                If Forces(i).EleID = Eles(j).ID Then
                    lamda = Forces(i).U1
                    PtElement = PointAtLine(lamda, Eles(j).PtI, Eles(j).PtJ)
                    PtElementC = PointAtLine(lamda, Eles(j).CenterI, Eles(j).CenterJ)
                    ' Only the first element with a matching ID is used.
                    Exit For
                End If
            Next
            ' Loads with |F| of 0.01 or less are skipped. Dir picks the symbol: Moment draws a
            ' horizontal arrow at the centre line, Dung a vertical arrow, Ngang a diagonal leader
            ' with an arrow.
            If Math.Abs(Forces(i).F) > 0.01 And Forces(i).Dir = EquivalentForce.ForceDir.MZ方向 Then
                DrawingMoment(PtElementC, Forces(i).F)
            ElseIf Math.Abs(Forces(i).F) > 0.01 And Forces(i).Dir = EquivalentForce.ForceDir.Y方向 Then
                DrawingForceP(PtElement, ArrowLineLengthP, Forces(i).F, True)
            ElseIf Math.Abs(Forces(i).F) > 0.01 And Forces(i).Dir = EquivalentForce.ForceDir.X方向 Then
                DrawingForceX(PtElement, Forces(i).F)
            End If
        Next
    End Sub
    ''' <summary>
    ''' V lc ti nt
    ''' </summary>
    Private Sub DrawingLoad(ByVal n As ForceNodeP, Eles As List(Of Element2D))
        If Eles Is Nothing Then Exit Sub
        If n Is Nothing Then Exit Sub
        If n.ForceI Is Nothing Then Exit Sub

        ' Node loads are placed at the end point (and centre point) of the first DamCot element
        ' whose NI or NJ is the load's node.
        Dim Forces As List(Of ForceNodeP.DataF) = n.GetForce
        If Forces Is Nothing Then Exit Sub
        Dim i As Integer, j As Integer
        Dim PtI(2) As Double, PtIC(2) As Double
        For i = 0 To Forces.Count - 1
            For j = 0 To Eles.Count - 1
                If Eles(j).Type = ElementType.桥面单元 Then
                    If Forces(i).NodeID = Eles(j).NI Then
                        ' Cloning matters: the drawing helpers add the origin into the array they
                        ' receive, so without the copy the element's own coordinates would shift.
                        PtI = Eles(j).PtI.Clone
                        PtIC = Eles(j).CenterI.Clone
                        Exit For
                    ElseIf Forces(i).NodeID = Eles(j).NJ Then
                        PtI = Eles(j).PtJ.Clone
                        PtIC = Eles(j).CenterJ.Clone
                        Exit For
                    End If
                End If
            Next

            ' Unlike element loads there is no magnitude threshold here, and any Dir other than
            ' Moment or Dung draws a horizontal force.
            If Forces(i).Dir = EquivalentForce.ForceDir.MZ方向 Then
                DrawingMoment(PtIC, Forces(i).F)
            ElseIf Forces(i).Dir = EquivalentForce.ForceDir.Y方向 Then
                DrawingForceP(PtI, ArrowLineLengthP, Forces(i).F, True)
            Else
                DrawingForceX(PtI, Forces(i).F)
            End If

        Next

    End Sub
#End Region
    '****************************************************************************************************
    'Ve load tac dung vao Node
    '(LoadNodeF ; ForceNode)
    '****************************************************************************************************

#Region "Forces on beam"
    ''' <summary>
    ''' V chuyn v tr tm truyn vo Node
    ''' </summary>
    Private Sub DrawingMoment(ByVal Pt As Double(), ByVal value As Double)
        ' Shifts the caller's array in place, so callers pass a copy.
        Pt(0) += OriginX : Pt(1) += OriginY

        Dim Arrow As Entity.Pline
        Dim Text As New Entity.Text
        Dim Pt1 As Double(), Pt2 As Double()
        Pt1 = New Double(2) {} : Pt2 = New Double(2) {}
        Dim Pt3 As Double()
        Pt3 = New Double(2) {}
        Pt1 = Pt.Clone
        ' A positive value points the arrow right and puts a left-aligned label 0.1 past its end;
        ' a negative value mirrors this. Example: Pt = (2, 0) with zero origin and value 5 gives
        ' an arrow to (4.5, 0) and text at (4.6, 0).
        If value > 0 Then
            Pt2(0) = Pt(0) + ArrowLineLengthP : Pt2(1) = Pt(1)

            Pt3(0) = Pt2(0) + 0.1 : Pt3(1) = Pt2(1)
            Text.Alignment = Entity.Text.acAlignment.MiddleLeft
        Else
            Pt2(0) = Pt(0) - ArrowLineLengthP : Pt2(1) = Pt(1)
            Pt3(0) = Pt2(0) - 0.1 : Pt3(1) = Pt2(1)
            Text.Alignment = Entity.Text.acAlignment.MiddleRight
        End If

        Arrow = Entity.Arrow.GetArrowPLine(Pt1, Pt2, ArrowSizeP)
        Arrow.Layer = GetString("19uecAwFgjko")
        nw.PLines.Add(Arrow)

        Text.InsertPt = Pt3.Clone
        Text.TextString = value & GetString("1aidmc1d")
        Text.Height = TextHeight
        Text.Angle = 0
        nw.Texts.Add(Text)

    End Sub
    ''' <summary>
    ''' Draws a vertical point force: DrawingLine adds an arrow of length LL at the shifted point,
    ''' then a rotated value label.
    ''' </summary>
    Private Sub DrawingForceP(ByVal Pt() As Double, ByVal LL As Double, ByVal value As Double, ByVal VeTruc As Boolean)
        Pt(0) += OriginX : Pt(1) += OriginY
        DrawingLine(Pt, LL, value)

        Dim Text As New Entity.Text
        Dim PtText As Double()
        PtText = New Double(2) {}
        ' The label starts half a text height left of the point and 0.2 above it.
        PtText(0) = Pt(0) - TextHeight / 2
        PtText(1) = Pt(1) + 0.2

        Text.InsertPt = PtText
        Text.TextString = value & GetString("1aidme")
        Text.Height = TextHeight
        ' Atan(1) × 2 is π/2 radians, so the label runs vertically.
        Text.Angle = Math.Atan(1) * 2
        Text.Alignment = Entity.Text.acAlignment.Left
        nw.Texts.Add(Text)
    End Sub
    ''' <summary>
    ''' Adds a vertical arrow polyline of length LL at Pt without adding the origin; callers pass
    ''' points that are already shifted.
    ''' </summary>
    Private Sub DrawingLine(Pt() As Double, LL As Double, value As Double)
        Dim Line As Entity.Arrow
        Dim Arrow As Entity.Pline
        Dim Pt2 As Double(), Pt3 As Double()
        Pt2 = New Double(2) {} : Pt3 = New Double(2) {}
        Dim Pt1 As Double()
        Pt1 = New Double(2) {}
        Line = New Entity.Arrow

        ' The sign of value picks which end of the segment is passed first to GetArrowPLine.
        ' Example: Pt = (3, 1), LL = 2.5, value > 0 gives Pt1 = (3, 1) and Pt2 = (3, 3.5); value <
        ' 0 gives the same segment the other way round.
        If value > 0 Then
            Pt2(0) = Pt(0) : Pt2(1) = Pt(1) + LL
            Pt1 = Pt.Clone
            Pt3(0) = Pt2(0) : Pt3(1) = Pt2(1) - 0.5
        Else
            Pt2 = Pt.Clone
            Pt1(0) = Pt(0) : Pt1(1) = Pt(1) + LL
            Pt3(0) = Pt2(0) : Pt3(1) = Pt2(1) + 0.5
        End If

        Arrow = Entity.Arrow.GetArrowPLine(Pt1, Pt2, 0.5)
        nw.PLines.Add(Arrow)
    End Sub

    ''' <summary>
    ''' Draws a horizontal force as a 45° leader going up and right from the point, with an arrow at
    ''' the leader's far end whose side depends on the sign, plus a label.
    ''' </summary>
    Private Sub DrawingForceX(ByVal Pt() As Double, ByVal value As Double)
        Pt(0) += OriginX : Pt(1) += OriginY

        Dim Line As New Entity.Line
        Line.Pt1 = Pt.Clone
        ' Example: Pt = (0, 0) gives a leader end at (2.5, 2.5), about 3.54 long.
        Line.Pt2(0) = Pt(0) + ArrowLineLengthP : Line.Pt2(1) = Pt(1) + ArrowLineLengthP
        Line.Layer = GetString("6jCDwrEfG33fncJh36naFh")
        nw.Lines.Add(Line)

        Dim Arrow As Entity.Pline
        Dim Text As New Entity.Text
        Dim Pt1 As Double(), Pt2 As Double(), Pt3 As Double()
        Pt1 = New Double(2) {} : Pt2 = New Double(2) {} : Pt3 = New Double(2) {}
        Pt1 = Line.Pt2.Clone
        If value > 0 Then
            ' The arrow is ArrowLineLengthP long and perpendicular to the leader; the sign of
            ' value picks the side, and the text alignment is mirrored to match.
            Pt2 = LeftPoint(Line.Pt1, Line.Pt2, ArrowLineLengthP)
            Text.Alignment = Entity.Text.acAlignment.MiddleRight
        Else
            Pt2 = RightPoint(Line.Pt1, Line.Pt2, ArrowLineLengthP)
            Text.Alignment = Entity.Text.acAlignment.MiddleLeft
        End If
        ' A negative distance puts the label 0.1 beyond the arrow's far end, on the side away from
        ' the leader.
        Pt3 = PointAtLine(-0.1, Pt2, Line.Pt2)
        Arrow = Entity.Arrow.GetArrowPLine(Line.Pt2, Pt2, ArrowSizeP)
        Arrow.Layer = GetString("4dwZ1exBCd")
        nw.PLines.Add(Arrow)

        Text.InsertPt = Pt3.Clone
        Text.TextString = value & GetString("1aiUeJ1aU5g")
        Text.Height = TextHeight
        ' -Atan(1) is -π/4 radians, so the label lies at -45°.
        Text.Angle = -Math.Atan(1)
        nw.Texts.Add(Text)
    End Sub
#End Region

#End Region

#Region "Drawing Supports"
    ''' <summary>
    ''' Merges support records per node and draws one symbol per node ID that is left after
    ''' RejectSame.
    ''' </summary>
    Private Sub DrawingSupports(ByVal Supports As List(Of SupportData))
        If Supports Is Nothing Then Exit Sub

        Dim i As Integer, j As Integer
        Dim NodeIDs(Supports.Count - 1) As Integer
        For i = 0 To Supports.Count - 1
            NodeIDs(i) = Supports(i).NodeID
        Next
        ' A node's flags are the OR of all its records; the position comes from the last record
        ' with a point.
        NodeIDs = Maths.Array.RejectSame(NodeIDs)
        Dim Sup As Boolean, Hor As Boolean, Rot As Boolean
        Dim Position As Double() = New Double(2) {}
        For i = 0 To UBound(NodeIDs)
            Sup = False : Hor = False : Rot = False
            For j = 0 To Supports.Count - 1
                ' Records without a Pt are ignored. A Ki component above 0.1 counts as restrained.
                If Supports(j).NodeID = NodeIDs(i) And Supports(j).Pt IsNot Nothing Then
                    If Supports(j).Ki(0) > 0.1 Then Sup = True
                    If Supports(j).Ki(1) > 0.1 Then Hor = True
                    If Supports(j).Ki(2) > 0.1 Then Rot = True
                    Position = Supports(j).Pt.Clone
                End If
            Next

            ' Only Ki(0) gives DrawingSupports1, Ki(0) and Ki(1) give DrawingSupports3, and only
            ' Ki(1) gives DrawingSupports2. Any other mix, including a rotation restraint, draws
            ' just the ground hatch, which takes the origin as arguments because it does not add
            ' it itself here.
            If Sup And Not Hor And Not Rot Then
                DrawingSupports1(Position)
            ElseIf Sup And Hor And Not Rot Then
                DrawingSupports3(Position)
            ElseIf Not Sup And Hor And Not Rot Then
                DrawingSupports2(Position)
            Else
                DrawingSelf(Position, OriginX, OriginY)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts each support at the x of the matching end of the first DamCot element touching its
    ''' node, with y = -BeamH of that end's section: the underside of an outline whose top lies at y
    ''' = 0.
    ''' </summary>
    Private Sub AddSupportHight(ByVal Eles As List(Of Element2D), ByRef Supports As List(Of SupportData))
        If Eles Is Nothing Or Supports Is Nothing Then Exit Sub
        Dim i As Integer, j As Integer
        For i = 0 To Supports.Count - 1
            For j = 0 To Eles.Count - 1
                If Eles(j).Type = ElementType.桥面单元 Then
                    If Supports(i).NodeID = Eles(j).NI Then
                        Supports(i).Pt(0) = Eles(j).PtI(0)
                        ' Example: a node at the NI end of an element with PtI = (12, 0) and
                        ' SectionI.BeamH = 1.8 gives Pt = (12, -1.8). Supports(i).Pt must already
                        ' be allocated, and nodes touching no DamCot element keep their old Pt.
                        Supports(i).Pt(1) = -Eles(j).SectionI.BeamH
                        Exit For
                    ElseIf Supports(i).NodeID = Eles(j).NJ Then
                        Supports(i).Pt(0) = Eles(j).PtJ(0)
                        Supports(i).Pt(1) = -Eles(j).SectionJ.BeamH
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub
#Region "Draw Supports"
    ''' <summary>
    ''' Draws two circles side by side below the point, SupportDL apart, a link between their edges,
    ''' and ground under the second circle.
    ''' </summary>
    Private Sub DrawingSupports1(ByVal Pt() As Double)
        Pt(0) += OriginX : Pt(1) += OriginY

        Dim PtC As Double()
        Dim UtO As New Entity.Circle
        Dim LajO As Entity.Line
        Dim Pt1 As Double() = New Double(2) {}
        Dim Pt2 As Double() = New Double(2) {}

        ' Example: Pt = (10, -1.8) with zero origin gives circles at (10, -1.9) and (10.6, -1.9),
        ' a link from x = 10.1 to 10.5, and ground at (10.6, -2.0).
        Pt1(0) = Pt(0) : Pt1(1) = Pt(1) - SupportRadius
        UtO.Center = Pt1 : UtO.Radius = SupportRadius
        UtO.Layer = GetString("19B1aAE6HLQyAjMWaU33a")
        nw.Circles.Add(UtO)

        UtO = New Entity.Circle
        Pt2(0) = Pt(0) + SupportDL : Pt2(1) = Pt(1) - SupportRadius
        UtO.Center = Pt2 : UtO.Radius = SupportRadius
        UtO.Layer = GetString("68srCwncj6TfGw6jIN")
        nw.Circles.Add(UtO)

        LajO = New Entity.Line
        LajO.Pt1(0) = Pt1(0) + SupportRadius : LajO.Pt1(1) = Pt1(1)
        LajO.Pt2(0) = Pt2(0) - SupportRadius : LajO.Pt2(1) = Pt1(1)
        LajO.Layer = GetString("69uu5g5HFdg36cgA2i42HC1ei6idBnM68s8AR0")
        nw.Lines.Add(LajO)

        '-------------------------
        PtC = New Double(2) {}
        PtC(0) = Pt2(0)
        PtC(1) = Pt2(1) - SupportRadius
        DrawingSelf(PtC, 0, 0)
    End Sub
    ''' <summary>
    ''' Draws two circles stacked vertically below the point, a link between their edges, and ground
    ''' under the lower circle.
    ''' </summary>
    Private Sub DrawingSupports2(ByVal Pt() As Double)
        Pt(0) += OriginX : Pt(1) += OriginY
        Dim PtC As Double()
        Dim UtO As Entity.Circle

        Dim Lajo As New Entity.Line
        Dim Pt1 As Double() = New Double(2) {}
        Dim Pt2 As Double() = New Double(2) {}

        UtO = New Entity.Circle
        ' Example: Pt y = 0 gives circle centres at -0.1 and -0.6, a link from -0.2 to -0.5, and
        ' ground at -0.7.
        Pt1(0) = Pt(0) : Pt1(1) = Pt(1) - SupportRadius
        UtO.Center = Pt1.Clone : UtO.Radius = SupportRadius
        UtO.Layer = GetString("19B1aAE6HLQyAjMWaU33a")
        nw.Circles.Add(UtO)

        UtO = New Entity.Circle
        Pt2(0) = Pt(0) : Pt2(1) = Pt(1) - SupportDL
        UtO.Center = Pt2.Clone : UtO.Radius = SupportRadius
        UtO.Layer = GetString("68srCwncj6TfGw6jIN")
        nw.Circles.Add(UtO)

        Lajo = New Entity.Line
        Lajo.Pt1(0) = Pt1(0) : Lajo.Pt1(1) = Pt1(1) - SupportRadius
        Lajo.Pt2(0) = Pt2(0) : Lajo.Pt2(1) = Pt2(1) + SupportRadius
        Lajo.Layer = GetString("4dcja6GjxfE2ZmjlgB0")
        nw.Lines.Add(Lajo)

        PtC = New Double(2) {}
        PtC(0) = Pt2(0)
        PtC(1) = Pt2(1) - SupportRadius
        DrawingSelf(PtC, 0, 0)
    End Sub
    ''' <summary>
    ''' Draws one circle under the point and two lower circles SupportDL below and half of SupportDL
    ''' to each side, linked by two slanted lines, with ground under them.
    ''' </summary>
    Private Sub DrawingSupports3(ByVal Pt() As Double)
        Pt(0) += OriginX : Pt(1) += OriginY
        Dim PtC As Double()
        Dim UtO As Entity.Circle
        Dim Lajo As New Entity.Line
        Dim LaJo2 As New Entity.Line
        Dim PtI1 As Double() = New Double(2) {}
        Dim PtI2 As Double() = New Double(2) {}
        Dim PtI3 As Double() = New Double(2) {}

        PtI1(0) = Pt(0) : PtI1(1) = Pt(1) - SupportRadius
        UtO = New Entity.Circle
        UtO.Center = PtI1.Clone : UtO.Radius = SupportRadius
        UtO.Layer = GetString("3aFNwcGd5cJh36naFh")
        nw.Circles.Add(UtO)

        ' The lower circles sit at x ± 0.3 and 0.6 below the point for the current sizes.
        PtI2(0) = Pt(0) - SupportDL / 2 : PtI2(1) = Pt(1) - SupportDL
        UtO = New Entity.Circle
        UtO.Center = PtI2.Clone : UtO.Radius = SupportRadius
        UtO.Layer = GetString("68srCwncj6TfGw6jIN")
        nw.Circles.Add(UtO)

        PtI3(0) = Pt(0) + SupportDL / 2 : PtI3(1) = Pt(1) - SupportDL
        UtO = New Entity.Circle
        UtO.Center = PtI3.Clone : UtO.Radius = SupportRadius
        UtO.Layer = GetString("6jedEKG8jmAaAaMWaU33a")
        nw.Circles.Add(UtO)

        Lajo = New Entity.Line
        Lajo.Pt1 = PtI1.Clone : Lajo.Pt2 = PtI2.Clone
        ' Both ends are moved inward by SupportRadius along the link, so the lines stop at the
        ' circle edges.
        Lajo.Pt1 = PointAtLine(SupportRadius, Lajo.Pt1, Lajo.Pt2)
        Lajo.Pt2 = PointAtLine(SupportRadius, Lajo.Pt2, Lajo.Pt1)
        Lajo.Layer = GetString("6aASmmjlg5G83ajKQB")
        nw.Lines.Add(Lajo)

        Lajo = New Entity.Line
        Lajo.Pt1 = PtI1.Clone : Lajo.Pt2 = PtI3.Clone
        Lajo.Pt1 = PointAtLine(SupportRadius, Lajo.Pt1, Lajo.Pt2)
        Lajo.Pt2 = PointAtLine(SupportRadius, Lajo.Pt2, Lajo.Pt1)
        Lajo.Layer = GetString("6aASmmjlg5G83ctAB")
        nw.Lines.Add(Lajo)

        '----------------
        PtC = New Double(2) {}
        PtC(0) = Pt(0)
        PtC(1) = PtI2(1) - SupportRadius
        DrawingSelf(PtC, 0, 0)
    End Sub
    ''' <summary>
    ''' Draws the ground symbol: a thick horizontal polyline plus four slanted hatch strokes. X0 and
    ''' Y0 are added into Pt in place, so callers that have already shifted pass zeros.
    ''' </summary>
    Private Sub DrawingSelf(ByVal Pt As Double(), ByVal X0 As Double, Y0 As Double)
        Pt(0) += X0 : Pt(1) += Y0
        Dim i As Integer
        Dim Lajo As Entity.Line
        Dim Pline As New Entity.Pline, Pti As Entity.Point
        Pti = New Entity.Point
        ' With SupportDL = 0.6 the line runs from x - 0.4 to x + 0.4, lowered by half its width so
        ' its top edge meets the point.
        Pti.Pt(0) = Pt(0) - SupportDL / 2 - 0.1 : Pti.Pt(1) = Pt(1) - LineWidth / 2
        Pline.Pts.Add(Pti)
        Pti = New Entity.Point
        Pti.Pt(0) = Pt(0) + SupportDL / 2 + 0.1 : Pti.Pt(1) = Pt(1) - LineWidth / 2
        Pline.Pts.Add(Pti)
        Pline.ConstantWidth = LineWidth
        Pline.Layer = GetString("PADgxcJh36naFh")
        nw.PLines.Add(Pline)

        Dim Li As Double
        Li = Pt(0) - 0.5 * (SupportDL)
        ' The strokes start at x - 0.3, -0.075, +0.15 and +0.375, each going 0.15 left and 0.24
        ' down from just below the line.
        For i = 0 To 3
            Lajo = New Entity.Line
            Lajo.Pt1(0) = Li : Lajo.Pt1(1) = Pt(1) - LineWidth
            Lajo.Pt2(0) = Li - 0.25 * SupportDL : Lajo.Pt2(1) = Lajo.Pt1(1) - 0.4 * SupportDL
            Lajo.Layer = GetString("HCgR7x5aWdIcFRbj0hdTnRKDgAme")
            nw.Lines.Add(Lajo)
            Li += 0.375 * SupportDL
        Next
    End Sub
#End Region

#End Region

#Region "Draw Chuyen vi"
    ''' <summary>
    ''' Adds stored tendon polylines: previous-stage ones and this stage's new ones each go to their
    ''' own layer; Nothing entries and entries without vPline are skipped.
    ''' </summary>
    Private Sub DrawingPrebinds(ByVal LastBinds As List(Of PreBind), NewBinds As List(Of PreBind))
        Dim i As Integer
        Dim nPline As Entity.Pline
        Dim Pt1(2) As Double, Pt2(2) As Double
        ' Pt1 is the sheet origin; Pt2 is left at (0, 0, 0). Each polyline is passed to Move with
        ' these two points, and the polyline it returns is what gets added.
        Pt1(0) = OriginX : Pt1(1) = OriginY
        If LastBinds IsNot Nothing Then
            For i = 0 To LastBinds.Count - 1
                If LastBinds(i) IsNot Nothing Then
                    If LastBinds(i).vPline IsNot Nothing Then
                        nPline = LastBinds(i).vPline.Move(Pt2, Pt1)
                        nPline.Layer = GetString("5cihs5kCWNgH576j0HcbRU7rBh")
                        nw.PLines.Add(nPline)
                    End If
                End If
            Next
        End If
        If NewBinds IsNot Nothing Then
            For i = 0 To NewBinds.Count - 1
                If NewBinds(i) IsNot Nothing Then
                    If NewBinds(i).vPline IsNot Nothing Then
                        nPline = NewBinds(i).vPline.Move(Pt2, Pt1)
                        nPline.Layer = GetString("5cihs5kCWNgH576j0HcbRU7rBh2")
                        nw.PLines.Add(nPline)
                    End If
                End If
            Next
        End If

    End Sub

#End Region

#Region "Upload Eles "
    ''' <summary>
    ''' Draws each element's outline with its number in a circle, then one label per node. HighNode
    ''' puts DamCot node labels below the outline and lets labels drop further at supports.
    ''' </summary>
    Private Sub DrawingElement(ByVal Eles As List(Of Element2D), ByVal NodePt As List(Of Entity.Point), ByVal Supports As List(Of SupportData), Optional ByVal HighNode As Boolean = True)
        If Eles Is Nothing Then Exit Sub
        Dim i As Integer, j As Integer
        Dim BHi As Double, BHj As Double

        Dim ET As ElementType, BH As Double
        Dim PtMin() As Double = Nothing, PtMax() As Double = Nothing
        Dim Pt As Double() = New Double(2) {}

        For i = 0 To Eles.Count - 1
            Dim Pline As New Entity.Pline
            BH = Eles(i).SectionI.BeamH : BHj = Eles(i).SectionJ.BeamH
            Dim PtI As Double() = Eles(i).PtI.Clone
            Dim PtJ As Double() = Eles(i).PtJ.Clone
            PtI(0) += OriginX : PtI(1) += OriginY
            PtJ(0) += OriginX : PtJ(1) += OriginY
            ' A DamCot element becomes a closed four-sided outline hanging down from PtI-PtJ by
            ' each end's section height. Example: PtI = (0, 0), PtJ = (6, 0), BH = 1.2, BHj = 0.8
            ' gives (0, 0), (6, 0), (6, -0.8), (0, -1.2), (0, 0).
            If Eles(i).Type = ElementType.桥面单元 Then
                Dim Pt0 As Entity.Point
                Pt0 = New Entity.Point : Pt0.Pt = PtI.Clone : Pline.Pts.Add(Pt0)
                Pt0 = New Entity.Point : Pt0.Pt = PtJ.Clone : Pline.Pts.Add(Pt0)
                Pt0 = New Entity.Point : Pt0.Pt(0) = PtJ(0) : Pt0.Pt(1) = PtJ(1) - BHj : Pline.Pts.Add(Pt0)
                Pt0 = New Entity.Point : Pt0.Pt(0) = PtI(0) : Pt0.Pt(1) = PtI(1) - BH : Pline.Pts.Add(Pt0)
                Pline.Pts.Add(Pline.Pts(0))
            Else
                ' Other elements are drawn as a band around their centre line: the corners are
                ' offset sideways by half the section height at each end.
                PtI = Eles(i).CenterI.Clone : PtJ = Eles(i).CenterJ.Clone
                PtI(0) += OriginX : PtI(1) += OriginY
                PtJ(0) += OriginX : PtJ(1) += OriginY
                Dim P0 As Entity.Point
                P0 = New Entity.Point : P0.Pt = RightPoint(PtJ, PtI, BH / 2) : Pline.Pts.Add(P0)
                P0 = New Entity.Point : P0.Pt = LeftPoint(PtI, PtJ, BHj / 2) : Pline.Pts.Add(P0)
                P0 = New Entity.Point : P0.Pt = RightPoint(PtI, PtJ, BHj / 2) : Pline.Pts.Add(P0)
                P0 = New Entity.Point : P0.Pt = LeftPoint(PtJ, PtI, BH / 2) : Pline.Pts.Add(P0)
                Pline.Pts.Add(Pline.Pts(0))
            End If
            Pline.Layer = GetString("5cihs5kCWNgH576j0HcbRU7r4k34s2p0Tm")
            nw.PLines.Add(Pline)
            ' The element number goes at the centre of the outline's bounding box, in a circle of
            ' radius 0.4.
            Pline.GetBoundingBox(PtMin, PtMax)

            'V s hiu phn t
            Pt(0) = (PtMin(0) + PtMax(0)) / 2
            Pt(1) = (PtMin(1) + PtMax(1)) / 2
            Dim TextCircle As New Entity.TextInCircle
            TextCircle.Center = Pt.Clone
            TextCircle.Radius = 0.4
            TextCircle.TextString = Eles(i).ID
            TextCircle.GetList(nw)

        Next

        Dim NodePtI As Double(), NodeTag As Double, Kc As Double

        Dim AddLajo As Double
        ' NodePt is zero-based while node IDs start at 1, hence the j + 1 comparisons; the first
        ' element that touches the node supplies its type and section height.
        For j = 0 To NodePt.Count - 1
            NodePtI = Nothing
            For i = 0 To Eles.Count - 1
                If Eles(i).NI = j + 1 Then
                    NodePtI = New Double(2) {}
                    NodePtI(0) = NodePt(j).Pt(0) + OriginX : NodePtI(1) = NodePt(j).Pt(1) + OriginY
                    BHi = Eles(i).SectionI.BeamH
                    ET = Eles(i).Type
                    Exit For
                ElseIf Eles(i).NJ = j + 1 Then
                    NodePtI = New Double(2) {}
                    NodePtI(0) = NodePt(j).Pt(0) + OriginX : NodePtI(1) = NodePt(j).Pt(1) + OriginY
                    BHi = Eles(i).SectionJ.BeamH
                    ET = Eles(i).Type
                    Exit For
                End If
            Next
            ' AddLajo nudges DamCot labels sideways. The first node moves -0.2 and the last +0.3.
            ' An interior node moves toward the longer side when the span on the other side is
            ' under 1.5 and at least 0.3 shorter.
            AddLajo = 0 : Kc = 0 : NodeTag = 0
            If ET = ElementType.桥面单元 Then
                If j > 0 Then
                    Kc = NodePt(j).Pt(0) - NodePt(j - 1).Pt(0)
                Else
                    AddLajo = -0.2
                End If
                If j < NodePt.Count - 1 Then
                    NodeTag = NodePt(j + 1).Pt(0) - NodePt(j).Pt(0)
                Else
                    AddLajo = 0.3
                End If
                ' Example: Kc = 1.0 to the previous node and NodeTag = 5.0 to the next gives
                ' AddLajo = +0.3, moving the label right, away from the crowded short span.
                If j > 0 And j < NodePt.Count - 1 Then
                    If Kc > 0.01 And NodeTag > 0.01 Then
                        If Kc < 1.5 And (NodeTag - Kc) > 0.3 Then AddLajo = 0.3
                        If NodeTag < 1.5 And (Kc - NodeTag) > 0.3 Then AddLajo = -(0.3)
                    End If
                End If
            End If
            'NodePtI =nill nghiua l phan tu khong chay vao Nut nay thi ko ve
            'Truong hop nhung Node khong xuat hien chac co luc :D:D:D:D
            'Ve nhu the nay thi khong bi du
            If Not NodePtI Is Nothing Then
                ' At a node where a support lies (x within 0.01), the label drops 1 more and loses
                ' its sideways nudge, so it clears the support symbol; NodeTag is reused here as a
                ' scratch distance.
                If HighNode And Supports IsNot Nothing Then
                    For i = 0 To Supports.Count - 1
                        If Supports(i).Pt IsNot Nothing Then
                            NodeTag = NodePtI(0) - (Supports(i).Pt(0) + OriginX)
                            If Math.Abs(NodeTag) < 0.01 Then NodePtI(1) -= 1 : AddLajo = 0 : Exit For
                        End If
                    Next

                End If


                Dim Txt As New Entity.Text


                ' DamCot labels are centred below the outline (section height plus 0.5 down), or
                ' 0.5 above the node when HighNode is False. Other elements get left-aligned
                ' labels to the right of the band.
                If ET = ElementType.桥面单元 Then
                    NodePtI(0) += AddLajo
                    If HighNode Then
                        NodePtI(1) -= (BHi + 0.5)
                    Else
                        NodePtI(1) += (0.5)
                    End If

                    Txt.Alignment = Entity.Text.acAlignment.Middle
                Else
                    NodePtI(0) += (BHi / 2 + 0.2) : NodePtI(1) -= 0.2
                    Txt.Alignment = Entity.Text.acAlignment.Left
                End If
                Txt.TextString = j + 1
                Txt.Height = 0.8
                Txt.InsertPt = NodePtI.Clone

                nw.Texts.Add(Txt)
            End If
        Next


    End Sub
#End Region

End Class
