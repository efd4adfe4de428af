Imports Entity

Partial Public Class AddDxf

    Public Sub AddCircle(ByVal Circles As List(Of Circle), ByVal F As List(Of String))
        Dim C As Circle
        Dim i As Integer
        Dim LayerName As String = ""
        Dim LineType As String = ""
        Dim LineTypeScale As Double

        For i = 0 To Circles.Count - 1
            C = Circles.Item(i)
            ' Circles that are Nothing, have no centre, or have a radius of 0.0001 or less are
            ' skipped, so they write no lines and use no handle.
            If C Is Nothing OrElse C.Center Is Nothing OrElse C.Radius <= 0.0001 Then Continue For

            ' ResolveLineStyle gets the circle's own layer, line type and scale, and the last
            ' three arguments are the layer, line type and scale values written below.
            Call ResolveLineStyle(C.Layer, C.LineType, C.LineTypeScale, LineType, LayerName, LineTypeScale)
            ' Handles are shared by every entity this class writes: the counter is bumped first
            ' and then written as hexadecimal, so 26 becomes "1A" and no two entities get the same
            ' handle.
            _handleCounter += 1
            '圆
            F.Add("0")
            ' Group code 0 starts the entity, 5 carries its handle and 100 marks the subclass,
            ' following the DXF standard.
            F.Add("CIRCLE")
            F.Add("5")
            F.Add(Hex(_handleCounter))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("8") '图层
            F.Add(LayerName)
            F.Add("6") '线型
            F.Add(LineType)
            F.Add("48")
            F.Add(LineTypeScale.ToString(System.Globalization.CultureInfo.InvariantCulture))
            F.Add("100")
            F.Add("AcDbCircle")
            F.Add("10") '圆心,X
            F.Add(C.Center(0).ToString(System.Globalization.CultureInfo.InvariantCulture))
            F.Add("20") '圆心,Y
            F.Add(C.Center(1).ToString(System.Globalization.CultureInfo.InvariantCulture))
            F.Add("30") '圆心,Z
            F.Add(C.Center(2).ToString(System.Globalization.CultureInfo.InvariantCulture))
            F.Add("40")
            F.Add(C.Radius.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
    End Sub



    ''' <summary>
    ''' A horizontal or vertical dimension is written only when its base line has both points and is
    ''' at least 0.001 long; if there is no base line, nothing is written at all.
    ''' </summary>
    Public Sub AddDimHV(ByVal MyDim As DimHV, ByVal F As List(Of String))
        If (MyDim Is Nothing) Then Exit Sub
        Dim BaseLine As Line = MyDim.BaseLine

        If (BaseLine IsNot Nothing) Then
            If (BaseLine.Pt1 Is Nothing) Then Exit Sub
            If (BaseLine.Pt2 Is Nothing) Then Exit Sub
            If (BaseLine.Length < 0.0010) Then Exit Sub
            With MyDim
                ' True marks the dimension as horizontal/vertical for AddLine2, which writes the
                ' dimension record to F, while the lines, arrows and text go to OutputLines.
                Call DrawDimension(BaseLine, .DimLine, .LeftLine, .RightLine, .TextReplace, .TextString, .LeftArrow, .RightArrow, .TextPosition, .DimStyle, True, F)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Aligned dimensions pass the same checks as AddDimHV and differ only in passing False as the
    ''' IsHV flag to DrawDimension.
    ''' </summary>
    Public Sub AddAlignedDim(ByVal MyDim As DimAligned, ByVal F As List(Of String))
        If (MyDim Is Nothing) Then Exit Sub

        Dim BaseLine As Line = MyDim.BaseLine
        If (BaseLine IsNot Nothing) Then
            If (BaseLine.Pt1 Is Nothing) Then Exit Sub
            If (BaseLine.Pt2 Is Nothing) Then Exit Sub
            If (BaseLine.Length < 0.0010) Then Exit Sub
            With MyDim
                Call DrawDimension(BaseLine, .DimLine, .LeftLine, .RightLine, .TextReplace, .TextString, .LeftArrow, .RightArrow, .TextPosition, .DimStyle, False, F)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Writes one dimension in a fixed order: extension and dimension lines, then arrows, then
    ''' text, then the dimension record. After each helper call the handle counter moves ahead by a
    ''' fixed step.
    ''' </summary>
    Private Sub DrawDimension(ByVal BaseLine As Line, ByVal DimLine As Line, ByVal LeftLine As Line, ByVal RightLine As Line, ByVal TextReplace As String, ByVal TextString As String, ByVal LeftArrow() As Point, ByVal RightArrow() As Point, ByVal TextPosition() As Double, ByVal DimStyle As String, ByVal IsHV As Boolean, ByVal F As List(Of String))

        Dim ProjLine As Line
        Dim ArrowBlockName As String
        ' DimEx refers to the same array as TextPosition, not a copy.
        Dim DimEx As Double() = TextPosition
        Dim Dg As Double
        Dim Angle1 As Double
        Dim Angle2 As Double
        Dim RotateAngle As Double
        Dim Pt2 As Double()



        ' Pt2 is a copy of the dimension line's end point, so helpers that get it do not share the
        ' DimLine array.
        Pt2 = CType(DimLine.Pt2.Clone, Double())
        ' Atan(Tan(a)) folds the base line angle into the range -90° to 90° (in radians), so lines
        ' drawn in opposite directions get the same text angle. The next line converts to degrees,
        ' since 180/4/Atan(1) is 180/π. For example, 135° becomes -45°.
        Dg = Math.Atan(Math.Tan(BaseLine.Angle))
        Dg = Dg * 180 / 4 / Math.Atan(1)
        RotateAngle = Dg
        ' For Dg = -45 this branch gives Angle1 = -225 and Angle2 = -45, which are the angles used
        ' for the block arrows at the dimension line's start and end.
        If (Dg > -89.99 And Dg < 90.01) Or (Dg > 269.99 And Dg < 360.01) Then
            Angle1 = Dg - 180
            Angle2 = Dg
            RotateAngle = Dg
        Else
            Angle1 = Dg
            Angle2 = Dg - 180
            RotateAngle = Dg - 180
        End If

        ' DimCount numbers the dimensions; each call bumps it once and passes it to the helpers.
        DimCount += 1
        ArrowBlockName = ""
        Call GetArrowBlockName(TextStyles, ArrowBlockName)

        ' The dimension line is lengthened at both ends by DimLineOutExtend from the drawing
        ' settings before it is written.
        ProjLine = DimLine.Extend(DrawingData.SetDWG.DimLineOutExtend, DrawingData.SetDWG.DimLineOutExtend)
        Call AppendLineGroup(_handleCounter, DimCount, ArrowBlockName, LeftLine, RightLine, ProjLine, Nothing, OutputLines)
        ' After the line group the counter moves ahead by four, so the next handle starts past
        ' that group.
        _handleCounter = _handleCounter + 4
        '写箭头
        If (DrawingData.SetDWG.ArrowBlock = "") Then
            Call WriteSolidEntity(ArrowBlockName, LeftArrow, RightArrow, OutputLines)
        ElseIf (DrawingData.SetDWG.ArrowBlock = "_ARCHTICK") Then
            Call AppendSolid(ArrowBlockName, LeftArrow, RightArrow, OutputLines)
        Else
            Call AddArrowEntities(ArrowBlockName, DimLine.Pt1, DimLine.Pt2, Angle1, Angle2, OutputLines)
        End If
        'DimLine文字
        Call WriteDimensionEntity(ArrowBlockName, TextString, RotateAngle, TextPosition, BaseLine.Pt1, BaseLine.Pt2, Pt2, OutputLines)
        _handleCounter = _handleCounter + 5
        '辅助参数
        Dim Flag As Integer = 0
        ' Flag becomes 90 when the dimension line's two X values differ by less than 0.01, which
        ' means the line is vertical.
        If (Math.Abs(DimLine.Pt1(0) - DimLine.Pt2(0)) < 0.01) Then Flag = 90
        Call AddLine2(IsHV, _handleCounter, DimCount, TextReplace, DimStyle, Flag, Pt2, DimEx, BaseLine, F)
        _handleCounter = _handleCounter + 1
    End Sub

    ''' <summary>
    ''' Curved dimensions are skipped when their dimension polyline is missing or shorter than
    ''' 0.0001.
    ''' </summary>
    Public Sub AddCurveDim(ByVal MyDim As DimCurve, ByVal F As List(Of String))
        If MyDim Is Nothing Then Exit Sub
        If MyDim.DimLine Is Nothing Then Exit Sub
        If MyDim.DimLine.Length < 0.0001 Then Exit Sub

        Dim BaseLine As Pline = MyDim.BaseLine
        Dim LineA As Double()
        Dim LineB As Double()
        Dim LineBC As Double()
        Dim RotateAngle As Double
        Dim Angle As Double
        Dim Angle2 As Double
        Dim DimLine As Pline = MyDim.DimLine
        Dim MidAngle As Double
        Dim LeftLine As Line = MyDim.LeftLine
        Dim ArrowPt1 As Double()
        Dim ArrowPt2 As Double()
        Dim RightLine As Line = MyDim.RightLine
        Dim DimEx As Double() = MyDim.TextPosition
        Dim TextPos As Double() = MyDim.TextPosition
        Dim TempDouble As Double
        ' The end points are copied before any extension, so arrows and text keep the polyline's
        ' true ends even if DimLine is lengthened below.
        LineBC = CType(DimLine.Pt2.Clone, Double())
        ArrowPt1 = CType(DimLine.Pt1.Clone, Double())
        ArrowPt2 = CType(DimLine.Pt2.Clone, Double())
        ' A dimension too short to hold two arrows is lengthened at each end. Take ArrowSize 2.5
        ' and a length of 4: for the default or tick style it grows by 5 per end, and for block
        ' arrows by 1.5625 per end.
        If DimLine.Length < 2 * DrawingData.SetDWG.ArrowSize Then
            If DrawingData.SetDWG.ArrowBlock = "" Or DrawingData.SetDWG.ArrowBlock = "_ARCHTICK" Then
                DimLine = DimLine.Extend(2 * DrawingData.SetDWG.ArrowSize, 2 * DrawingData.SetDWG.ArrowSize)
            Else
                DimLine = DimLine.Extend(0.625 * DrawingData.SetDWG.ArrowSize, 0.625 * DrawingData.SetDWG.ArrowSize)
            End If
        End If
        LineA = BaseLine.Pt1
        LineB = BaseLine.Pt2
        ' The mid, start and end angles are folded into -90° to 90° and turned into degrees in the
        ' same way as in DrawDimension. The mid angle rotates the text.
        MidAngle = DimLine.MidAngle
        MidAngle = Math.Atan(Math.Tan(MidAngle))
        MidAngle = MidAngle * 180 / 4 / Math.Atan(1)
        RotateAngle = DimLine.StartAngle
        RotateAngle = Math.Atan(Math.Tan(RotateAngle))
        RotateAngle = RotateAngle * 180 / 4 / Math.Atan(1)
        TempDouble = DimLine.EndAngle
        TempDouble = Math.Atan(Math.Tan(TempDouble))
        TempDouble = TempDouble * 180 / 4 / Math.Atan(1)
        ' The start arrow faces opposite the start angle, hence the added 180. The end arrow uses
        ' the end angle as it is.
        Angle = RotateAngle + 180
        Angle2 = TempDouble
        DimCount += 1
        Dim ArrowBlockName As String = ""
        Dim TempString As String = MyDim.TextString
        Call GetArrowBlockName(TextStyles, ArrowBlockName)
        ' Unlike straight dimensions, the extended polyline goes in the last slot and there is no
        ' projected straight line.
        Call AppendLineGroup(_handleCounter, DimCount, ArrowBlockName, LeftLine, RightLine, Nothing, DimLine, OutputLines)
        _handleCounter = _handleCounter + 4
        '注意箭头的角度
        If DrawingData.SetDWG.ArrowBlock = "" Then
            Call WriteSolidEntity(ArrowBlockName, MyDim.LeftArrow, MyDim.RightArrow, OutputLines)
        ElseIf DrawingData.SetDWG.ArrowBlock = "_ARCHTICK" Then
            Call AppendSolid(ArrowBlockName, MyDim.LeftArrow, MyDim.RightArrow, OutputLines)
        Else
            Call AddArrowEntities(ArrowBlockName, ArrowPt1, ArrowPt2, Angle, Angle2, OutputLines)
        End If
        Call WriteDimensionEntity(ArrowBlockName, TempString, MidAngle, TextPos, LineA, LineB, LineBC, OutputLines)
        _handleCounter = _handleCounter + 5
        ' AddDimension writes the dimension record to F using the base line end, the text position
        ' and the extension lines. Handle steps of 4, 5 and 1 match those in DrawDimension.
        Call AddDimension(DimCount, TempString, LineB, DimEx, LeftLine, RightLine, MyDim.DimStyle, F)
        _handleCounter = _handleCounter + 1
    End Sub

    ''' <summary>
    ''' Each point of each donut becomes its own entity on layer "0" with a fresh handle.
    ''' </summary>
    Public Sub AddDonut(ByVal Donuts As List(Of Donut), ByVal F As List(Of String))
        If Donuts Is Nothing Then Exit Sub
        Dim i As Integer, j As Integer
        Dim LayerName As String = "0"
        Dim DonutPts() As Point
        Dim Radius As Double
        Dim Pt() As Double
        For i = 0 To Donuts.Count - 1
            DonutPts = Donuts(i).Points
            If DonutPts Is Nothing Then Continue For

            Radius = Donuts(i).Radius
            ' A zero radius falls back to 0.5 × ScaleK / 20, so ScaleK 100 gives 2.5.
            If Radius = 0 Then
                Radius = 0.5 * DrawingData.ScaleK / 20
            End If

            For j = 0 To UBound(DonutPts)
                Pt = DonutPts(j).Pt
                ' Points with no coordinates are skipped and use no handle.
                If Pt Is Nothing Then Continue For
                _handleCounter += 1

                F.Add("0")
                F.Add(Resources.StringTable.GetString(6640))
                F.Add("5")
                F.Add(Hex(_handleCounter))
                F.Add(Resources.StringTable.GetString(6670))
                F.Add(Resources.StringTable.GetString(6680))
                F.Add("100")
                F.Add("AcDbEntity")
                F.Add("8")
                F.Add(LayerName)

                F.Add("100")
                F.Add(Resources.StringTable.GetString(6738))
                F.Add(Resources.StringTable.GetString(6766))
                F.Add(Resources.StringTable.GetString(6774))
                F.Add(Resources.StringTable.GetString(6780))
                F.Add(Resources.StringTable.GetString(6788))
                F.Add(Resources.StringTable.GetString(6794))
                ' The radius value is written after the string-table group codes and before the
                ' first vertex.
                F.Add(Radius)
                F.Add("10")
                ' The two vertices sit half the radius either side of the point on the same Y. A
                ' point at (10, 5) with radius 2 gives vertices at X 9 and X 11.
                F.Add(Pt(0) - Radius / 2.0#)
                F.Add("20")
                F.Add(Pt(1))
                F.Add(Resources.StringTable.GetString(6818))
                F.Add(Resources.StringTable.GetString(6826))

                F.Add("10")
                F.Add(Pt(0) + Radius / 2.0#)
                F.Add("20")
                F.Add(Pt(1))
                F.Add(Resources.StringTable.GetString(6848))
                F.Add(Resources.StringTable.GetString(6856))
            Next
        Next


    End Sub

    ''' <summary>
    ''' Writes one block reference on layer "0" whose block name is "Φ" followed by the whole-number
    ''' diameter, e.g. "Φ12".
    ''' </summary>
    Public Sub InsertFai(ByVal FAI As GreekF, ByVal F As List(Of String))
        Dim InsertPt As Double() = FAI.InsertPt
        Dim D As Integer = FAI.Diameter
        Dim H As Double = FAI.Height
        Dim Name As String
        Dim ScaleK As Double = 1
        Dim RotateAngle As Double = 0
        Dim flag As Short = 0
        Dim TextHK As Double

        ' Without an insertion point nothing is written and no handle is used.
        If InsertPt Is Nothing Then Exit Sub

        If flag = 0 Then
            If D <= 10 Then
                flag = 1
            Else
                flag = 2
            End If
        End If
        Name = "Φ" & D

        ' The X, Y and Z scale factors all come from the symbol height over the FaiHeight setting.
        ' Height 5 with FaiHeight 2.5 gives a uniform scale of 2.
        TextHK = FAI.Height / DrawingData.SetDWG.FaiHeight

        _handleCounter += 1
        F.Add("0")
        F.Add("INSERT")
        F.Add("5")
        F.Add(Hex(_handleCounter))
        F.Add(Resources.StringTable.GetString(6896))
        F.Add(Resources.StringTable.GetString(6906))
        F.Add("100")
        F.Add("AcDbEntity")

        F.Add("8")
        F.Add("0")

        F.Add("100")
        F.Add("AcDbBlockReference")
        F.Add("2")
        F.Add(Name)

        F.Add("10")
        F.Add(InsertPt(0))
        F.Add("20")
        F.Add(InsertPt(1))
        F.Add("30")
        ' The insertion Z is always written as 0 and the rotation as 0, whatever the symbol's data
        ' holds.
        F.Add("0.0")
        F.Add("50")
        F.Add(RotateAngle)
        F.Add("41")
        F.Add(TextHK)
        F.Add("42")
        F.Add(TextHK)
        F.Add("43")
        F.Add(TextHK)

    End Sub

    Public Sub AddLine(ByVal Lines As List(Of Line), ByVal F As List(Of String))
        ' A missing or empty list writes nothing.
        If Lines Is Nothing OrElse Lines.Count = 0 Then Exit Sub
        Dim i As Integer
        Dim L As Line
        Dim LayerName As String = ""
        Dim LineType As String = ""
        Dim TempString As String
        Dim LineTypeScale As Double
        For i = 0 To Lines.Count - 1
            L = Lines.Item(i)
            ' Lines lacking either end point are skipped and use no handle.
            If L Is Nothing OrElse L.Pt1 Is Nothing OrElse L.Pt2 Is Nothing Then
                Continue For
            End If

            Call ResolveLineStyle(L.Layer, L.LineType, L.LineTypeScale, LineType, LayerName, LineTypeScale)
            _handleCounter = _handleCounter + 1

            TempString = Hex(_handleCounter)
            F.Add("0")
            F.Add("LINE")
            F.Add("5")
            F.Add(TempString)
            F.Add(Resources.StringTable.GetString(7108))
            F.Add(Resources.StringTable.GetString(7118))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("8") '图层
            F.Add(LayerName)
            F.Add("6") '线型
            F.Add(LineType)
            F.Add("48")
            F.Add(LineTypeScale)
            F.Add("100")
            F.Add("AcDbLine")
            ' Codes 10/20/30 hold the start point and 11/21/31 the end point, each with X, Y and
            ' Z.
            F.Add("10")
            F.Add(L.Pt1(0))
            F.Add("20")
            F.Add(L.Pt1(1))
            F.Add("30")
            F.Add(L.Pt1(2))
            F.Add("11")
            F.Add(L.Pt2(0))
            F.Add("21")
            F.Add(L.Pt2(1))
            F.Add("31")
            F.Add(L.Pt2(2))
        Next
    End Sub

    ''' <summary>
    ''' Writes each polyline as an LWPOLYLINE holding only X and Y for each vertex.
    ''' </summary>
    Sub AddPLine(ByVal PLines As List(Of Pline), ByVal F As List(Of String))
        If PLines Is Nothing Then Exit Sub
        Dim flag As Integer = 128
        Dim LayerName As String = ""
        Dim LineTypeScal As Double
        Dim LineType As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim PPLine As Pline
        Dim PNum As Integer
        For i = 0 To PLines.Count - 1
            PPLine = PLines(i)
            If PPLine Is Nothing Then Continue For
            If PPLine.Pt1 Is Nothing OrElse PPLine.Pt2 Is Nothing Then Continue For
            PNum = PPLine.PtNum
            ' Polylines with fewer than two points are skipped, since they write no entity.
            If PNum < 2 Then Continue For
            ' Flag is reset for every polyline so a closed one does not leak into the next. DXF
            ' code 70 is 1 for closed, and 128 (linetype generation) otherwise; a closed polyline
            ' gets 1 alone, not 129.
            flag = 128
            If PPLine.Closed = True Then
                flag = 1
            End If

            Call ResolveLineStyle(PPLine.Layer, PPLine.LineType, PPLine.LineTypeScale, LineType, LayerName, LineTypeScal)
            _handleCounter += 1

            Dim s As String = Hex(_handleCounter)
            F.Add("0")
            F.Add("LWPOLYLINE")
            F.Add("5")
            F.Add(s)
            F.Add(Resources.StringTable.GetString(7294))
            F.Add(Resources.StringTable.GetString(7304))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("8")
            F.Add(LayerName)
            F.Add("6") '线型
            F.Add(LineType)
            F.Add("48")
            F.Add(LineTypeScal)
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            ' Code 90 is the vertex count. It must match the PNum pairs of 10/20 written below,
            ' and the loop reads Pts up to PNum - 1.
            F.Add(PNum)
            F.Add("70")
            F.Add(flag)
            F.Add("43")
            ' Code 43 gives one constant width for the whole polyline, so no per-vertex widths are
            ' written.
            F.Add(PPLine.ConstantWidth)

            For j = 0 To PNum - 1
                F.Add("10")
                F.Add(PPLine.Pts(j).Pt(0))
                F.Add("20")
                F.Add(PPLine.Pts(j).Pt(1))
            Next


        Next
    End Sub

End Class
