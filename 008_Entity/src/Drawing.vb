Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Public Class Drawing
    ''' <summary>
    ''' Document that every drawing method writes into; set by GetAcadApp or taken from the passed
    ''' application's ActiveDocument, so it must be set before any drawing call.
    ''' </summary>
    Public ThisDrawing As AcadDocument
    Dim AcadApp As AcadApplication
    ''' <summary>
    ''' Drawing settings that supply ScaleK, Unit, TextScale and the SetDWG arrow values used by the
    ''' circle, dimension, section-title and TextMove code.
    ''' </summary>
    Dim MySys As SystemData.Datas
    Dim m_PanelA As Windows.Forms.Panel

    Sub New()
    End Sub

    ''' <summary>
    ''' Asks the user for a DXF file, connects to AutoCAD, optionally builds SetVBA, then opens the
    ''' chosen file. On Error Resume Next skips every failing step, so a cancelled dialog leaves an
    ''' empty file name and the final Open fails without notice.
    ''' </summary>
    Sub Open(ByVal PanelA As Windows.Forms.Panel, MySys As SystemData.Datas, Optional ByVal SetVBA As Boolean = True, Optional ByVal NewDocument As Boolean = True)
        Dim FileName As String
        Dim opf As New Windows.Forms.OpenFileDialog
        On Error Resume Next
        opf.Filter = "DXF Files (*.DXF)|*.dxf"
        opf.ShowDialog()
        FileName = opf.FileName
        ' The panel is stored before connecting, in the same way as the constructors do.
        m_PanelA = PanelA
        GetAcadApp(NewDocument)
        If SetVBA Then
            ' SetVBA is built only after GetAcadApp, because it needs ThisDrawing to be set.
            Dim VBA_Macro As New Entity.SetVBA(MySys, ThisDrawing)
        End If
        ThisDrawing.Application.Documents.Open(FileName)
    End Sub
    ''' <summary>
    ''' Connects to AutoCAD with settings the caller has already loaded; NewDocument decides whether
    ''' a fresh document is added to a running instance.
    ''' </summary>
    Sub New(ByVal PanelA As Windows.Forms.Panel, MySys As SystemData.Datas, Optional ByVal SetVBA As Boolean = True, Optional ByVal NewDocument As Boolean = True)
        Me.MySys = MySys
        m_PanelA = PanelA
        GetAcadApp(NewDocument)
        If SetVBA Then
            Dim VBA_Macro As New Entity.SetVBA(MySys, ThisDrawing)
        End If
    End Sub
    ''' <summary>
    ''' Same as the previous constructor, but the settings are loaded here from UserID, and only
    ''' when SetVBA is True; with SetVBA False, MySys stays Nothing and any method that reads it
    ''' will throw.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal PanelA As Windows.Forms.Panel, Optional ByVal SetVBA As Boolean = True, Optional ByVal NewDocument As Boolean = True)
        m_PanelA = PanelA
        GetAcadApp(NewDocument)
        If SetVBA Then
            MySys = New SystemData.Datas(UserID)
            MySys.GetData()
            Dim VBA_Macro As New Entity.SetVBA(MySys, ThisDrawing)
        End If
    End Sub
    ''' <summary>
    ''' Uses an AutoCAD instance the caller already holds, so no process is killed or created; the
    ''' drawing target is that instance's active document.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal AcadApp As AcadApplication)
        Me.MySys = MySys
        Me.AcadApp = AcadApp
        Me.ThisDrawing = AcadApp.ActiveDocument
        Dim VBA_Macro As New Entity.SetVBA(MySys, ThisDrawing)
    End Sub
    ''' <summary>
    ''' Like the previous constructor, but it loads the settings from UserID through GetData before
    ''' building SetVBA.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal AcadApp As AcadApplication)
        Me.AcadApp = AcadApp
        MySys = New SystemData.Datas(UserID)
        MySys.GetData()
        Me.ThisDrawing = AcadApp.ActiveDocument
        Dim VBA_Macro As New Entity.SetVBA(MySys, ThisDrawing)
    End Sub

    ''' <summary>
    ''' Attaches to a running AutoCAD or starts one, then takes its active document. Any failure
    ''' first kills every Acad process through KillACAD, so unsaved work in other running sessions
    ''' is lost. The version-specific ProgIDs are tried in turn only when reading ActiveDocument
    ''' fails.
    ''' </summary>
    Private Sub GetAcadApp(ByVal n As Boolean)
        Dim adDocs As AcadDocuments

        Try
            ' GetObject with no path returns the running instance and raises an error when none is
            ' running; that error leads to the Catch.
            AcadApp = GetObject(, "AutoCad.Application")
            adDocs = AcadApp.Documents
            ' With n True a new empty document is added, and it becomes the active document read
            ' below.
            If n Then adDocs.Add()
        Catch ex As Exception
            KillACAD()
            ' A freshly created instance gets no extra document here; its own start-up document is
            ' the one taken as ActiveDocument.
            AcadApp = CreateObject("AutoCAD.Application", "")
        End Try

        Try
            ThisDrawing = AcadApp.ActiveDocument
        Catch ex As Exception
            KillACAD()
            Try
                AcadApp = CreateObject("AutoCAD.Application.17.2", "")
                ThisDrawing = AcadApp.ActiveDocument
            Catch ex3 As Exception
                KillACAD()
                AcadApp = CreateObject("AutoCAD.Application.18.2", "")
                ThisDrawing = AcadApp.ActiveDocument
            End Try
        End Try
        ' The application is made visible only at the end, after a document has been found.
        AcadApp.Visible = True
    End Sub
    Public Sub OpenDxfFile(ByVal FileName As String)
        ThisDrawing.Application.Documents.Open(FileName)
    End Sub

    ''' <summary>
    ''' Draws every collection of the List in a fixed order: lines, polylines, texts, circles,
    ''' aligned dimensions, HV dimensions, then PHI blocks. Texts go through WriteCHText, so they
    ''' take the ISOCPEUR style and the SYM layer whatever style they carry.
    ''' </summary>
    Public Sub DrawingEntity(ByVal List As List)
        For Each line1 As Line In List.Lines
            DrawingLine(line1)
        Next
        For Each Pline1 As Pline In List.PLines
            DrawingPLine(Pline1)
        Next
        For Each Text1 As Text In List.Texts
            WriteCHText(Text1)
        Next
        For Each Circle1 As Circle In List.Circles
            DrawingCircle(Circle1)
        Next
        For Each Adim As DimAligned In List.Adims
            AddDimAligned(Adim)
        Next
        For Each HV As DimHV In List.HVdims
            AddDimHV(HV)
        Next
        For Each Fai1 As GreekF In List.FAIs
            WriteFai(Fai1)
        Next
    End Sub

    ''' <summary>
    ''' Builds a Line from two coordinate arrays and a layer. Both arrays must hold at least three
    ''' items, since X, Y and Z are copied.
    ''' </summary>
    Sub DrawingLine(ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal Layer As String)
        If Pt1 Is Nothing Then Exit Sub
        If Pt2 Is Nothing Then Exit Sub
        Dim line1 As New Line
        line1.Pt1(0) = Pt1(0)
        line1.Pt1(1) = Pt1(1)
        line1.Pt1(2) = Pt1(2)
        line1.Pt2(0) = Pt2(0)
        line1.Pt2(1) = Pt2(1)
        line1.Pt2(2) = Pt2(2)
        line1.Layer = Layer
        DrawingLine(line1)
    End Sub
    ''' <summary>
    ''' Adds one line to model space. The coordinates are copied into a new Line, so the arrays
    ''' handed to AddLine are not the caller's arrays. Any COM error, such as an unknown layer or
    ''' line type, is caught and ignored, and the line may then be left on the current layer.
    ''' </summary>
    Sub DrawingLine(ByVal line1 As Line)
        If line1 Is Nothing Then Exit Sub
        If line1.Pt1 Is Nothing Then Exit Sub
        If line1.Pt2 Is Nothing Then Exit Sub
        Dim LineTemp As New Line
        LineTemp.Pt1(0) = line1.Pt1(0)
        LineTemp.Pt1(1) = line1.Pt1(1)
        LineTemp.Pt1(2) = line1.Pt1(2)
        LineTemp.Pt2(0) = line1.Pt2(0)
        LineTemp.Pt2(1) = line1.Pt2(1)
        LineTemp.Pt2(2) = line1.Pt2(2)

        Dim lLayer As String
        lLayer = line1.Layer
        Try
            Dim NewLine As AcadLine = ThisDrawing.ModelSpace.AddLine(LineTemp.Pt1, LineTemp.Pt2)
            ' In VB a String compared with Nothing is also equal to an empty string, so both a
            ' missing and an empty layer fall back to SYM.
            If lLayer = Nothing Then lLayer = "SYM"
            NewLine.Layer = lLayer
            ' Only the layers VYSTUP_A and VYSTUP_B get their own line type; their scale comes
            ' from the Line object, and every other layer keeps its defaults.
            If lLayer = "VYSTUP_A" Then
                NewLine.Linetype = "Center"
                NewLine.LinetypeScale = line1.LineTypeScale
            End If
            If lLayer = "VYSTUP_B" Then
                NewLine.Linetype = "Dashed"
                NewLine.LinetypeScale = line1.LineTypeScale
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the one layer on every element before drawing it, so the caller's Line objects are
    ''' changed too. A Nothing array makes UBound throw, because this overload has no guard.
    ''' </summary>
    Sub DrawingLine(ByVal lineA() As Line, ByVal Layer As String)
        For n As Integer = 0 To UBound(lineA)
            lineA(n).Layer = Layer
            DrawingLine(lineA(n))
        Next
    End Sub

    ''' <summary>
    ''' Adds a 3D polyline from the points returned by Get3dLwPt. The Exchange, TrimV and TrimH
    ''' parameters are not read.
    ''' </summary>
    Sub Drawing3DPline(ByVal PLine1 As Pline, Optional ByVal Exchange As Boolean = False, Optional TrimV As Boolean = False, Optional TrimH As Boolean = False)
        Dim PtA() As Double = PLine1.Get3dLwPt()
        Dim PlineNew As Acad3DPolyline = ThisDrawing.ModelSpace.Add3DPoly(PtA)
        If PLine1.Layer = Nothing Then
            PlineNew.Layer = "VYSTRIH"
        Else
            PlineNew.Layer = PLine1.Layer
        End If
    End Sub
    ''' <summary>
    ''' Adds a lightweight polyline. Points whose Pt is Nothing are skipped, and fewer than two
    ''' points draw nothing. Errors inside the Try are ignored, which can leave a polyline that is
    ''' only partly set up.
    ''' </summary>
    Sub DrawingPLine(ByVal PLine1 As Pline)
        If PLine1 Is Nothing Then Exit Sub
        If PLine1.PtNum < 2 Then Exit Sub
        Dim PLineA As New Pline
        For n As Integer = 0 To PLine1.PtNum - 1
            If Not (PLine1.Pts(n).Pt Is Nothing) Then PLineA.Pts.Add(PLine1.Pts(n))
        Next
        Dim LayerTmp As String = PLine1.Layer
        ' The coordinates come from the filtered copy. Closed, widths and linetype scale are still
        ' read from the original PLine1.
        Dim PtA() As Double = PLineA.GetLwPt
        Try
            Dim PLineNew As AcadLWPolyline = ThisDrawing.ModelSpace.AddLightWeightPolyline(PtA)
            PLineNew.Closed = PLine1.Closed
            If LayerTmp = "VYSTUP_A" Then
                PLineNew.Linetype = "Center"
                PLineNew.LinetypeScale = PLine1.LineTypeScale
            ElseIf LayerTmp = "VYSTUP_B" Then
                PLineNew.Linetype = "Dashed"
                PLineNew.LinetypeScale = PLine1.LineTypeScale
            End If
            ' Widths given per segment win over ConstantWidth. Each entry n sets segment
            ' WidthSegmentNum(n) to StartWidth(n) through EndWidth(n).
            If PLine1.WidthCount > 0 Then
                For n As Integer = 0 To PLine1.WidthCount - 1
                    PLineNew.SetWidth(PLine1.WidthSegmentNum(n), PLine1.StartWidth(n), PLine1.EndWidth(n))
                Next
            Else
                PLineNew.ConstantWidth = PLine1.ConstantWidth
            End If

            ' LinetypeGeneration makes the dash pattern run on through the vertices instead of
            ' restarting at each one.
            PLineNew.LinetypeGeneration = True
            If LayerTmp = Nothing Or LayerTmp = "" Then
                LayerTmp = "VYSTRIH"
            End If

            ' The layer is set last, after the line type and widths, with VYSTRIH as the default
            ' for an empty layer name.
            PLineNew.Layer = LayerTmp
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Draws each polyline in turn. A Nothing array is skipped, while a Nothing element is skipped
    ''' inside DrawingPLine.
    ''' </summary>
    Sub DrawingPLine(ByVal PLineA() As Pline)
        If PLineA Is Nothing Then Exit Sub
        For n As Integer = 0 To UBound(PLineA)
            DrawingPLine(PLineA(n))
        Next
    End Sub
    ''' <summary>
    ''' Adds a circle whose default layer is VYSTRIH; the default is written back into the caller's
    ''' Circle. Errors are skipped by On Error Resume Next.
    ''' </summary>
    Sub DrawingCircle(ByVal MyCircle As Circle)
        On Error Resume Next
        Dim NewCircle As AcadCircle = ThisDrawing.ModelSpace.AddCircle(MyCircle.Center, MyCircle.Radius)
        If MyCircle.Layer = "" Then MyCircle.Layer = "VYSTRIH"
        NewCircle.Layer = MyCircle.Layer
        If MyCircle.Layer = "VYSTUP_A" Then
            NewCircle.Linetype = "Center"
            ' The linetype scale comes from the drawing scale and not from the Circle: ScaleK 50
            ' gives 2*50/5 = 20.
            NewCircle.LinetypeScale = 2 * MySys.ScaleK / 5
        ElseIf MyCircle.Layer = "VYSTUP_B" Then
            NewCircle.Linetype = "Dashed"
            NewCircle.LinetypeScale = 2 * MySys.ScaleK / 5
        Else
            NewCircle.Linetype = "ByLayer"
        End If
    End Sub
    ''' <summary>
    ''' Same as the Circle overload, but the default layer is SYM, no error handling is present, and
    ''' the caller's value is not changed.
    ''' </summary>
    Sub DrawingCircle(ByVal Center() As Double, ByVal Radius As Double, ByVal Layer As String)
        Dim NewCircle As AcadCircle = ThisDrawing.ModelSpace.AddCircle(Center, Radius)
        If Layer = "" Then Layer = "SYM"
        NewCircle.Layer = Layer
        If Layer = "VYSTUP_A" Then
            NewCircle.Linetype = "Center"
            NewCircle.LinetypeScale = 2 * MySys.ScaleK / 5
        ElseIf Layer = "VYSTUP_B" Then
            NewCircle.Linetype = "Dashed"
            NewCircle.LinetypeScale = 2 * MySys.ScaleK / 5
        Else
            NewCircle.Linetype = "ByLayer"
        End If
    End Sub
    ''' <summary>
    ''' Adds each arc with its center, radius and start and end angles. A Nothing layer becomes SYM
    ''' and is written back into that Arc; VYSTUP_A and VYSTUP_B take their line type and the arc's
    ''' own linetype scale.
    ''' </summary>
    Sub DrawingArc(ByVal MyARC() As Arc)
        If MyARC Is Nothing Then Exit Sub
        For Each Arc1 As Arc In MyARC
            Dim NewArc As AcadArc = ThisDrawing.ModelSpace.AddArc(Arc1.Center, Arc1.Radius, Arc1.StartAngle, Arc1.EndAngle)
            If Arc1.Layer = Nothing Then Arc1.Layer = "SYM"
            NewArc.Layer = Arc1.Layer
            If Arc1.Layer = "VYSTUP_A" Then
                NewArc.Linetype = "Center"
                NewArc.LinetypeScale = Arc1.LineTypeScale
            ElseIf Arc1.Layer = "VYSTUP_B" Then
                NewArc.Linetype = "Dashed"
                NewArc.LinetypeScale = Arc1.LineTypeScale
            Else
                NewArc.Linetype = "ByLayer"
            End If

        Next
    End Sub
    ''' <summary>
    ''' Single-arc form of the loop above. Unlike that overload, a Nothing argument is not guarded
    ''' here.
    ''' </summary>
    Sub DrawingArc(ByVal MyARC As Arc)
        With MyARC
            Dim NewArc As AcadArc = ThisDrawing.ModelSpace.AddArc(.Center, .Radius, .StartAngle, .EndAngle)
            If .Layer = Nothing Then .Layer = "SYM"
            NewArc.Layer = .Layer
            If .Layer = "VYSTUP_A" Then
                NewArc.Linetype = "Center"
                NewArc.LinetypeScale = .LineTypeScale
            ElseIf .Layer = "VYSTUP_B" Then
                NewArc.Linetype = "Dashed"
                NewArc.LinetypeScale = .LineTypeScale
            Else
                NewArc.Linetype = "ByLayer"
            End If
        End With
    End Sub
    ''' <summary>
    ''' Adds an aligned dimension along BaseLine, styled for the KOTA_DELENI layer. Arrow size,
    ''' extension and text gap grow with TextScale, arrows are oblique, a dot is the decimal
    ''' separator and trailing zeros are kept.
    ''' </summary>
    Sub AddDimHV(ByVal Dimension As DimHV)
        If Dimension Is Nothing Then Exit Sub
        Dim TextCenter As Double() = Dimension.TextPt
        Dim NewDim As AcadDimAligned = ThisDrawing.ModelSpace.AddDimAligned(Dimension.BaseLine.Pt1, Dimension.BaseLine.Pt2, TextCenter)
        ' Turns drawing units into the shown value. With ScaleK 50 the factor is 100/50 = 2, or
        ' 1000/50 = 20 for millimetres, or 1/50 = 0.02 for metres.
        NewDim.LinearScaleFactor = 100 / MySys.ScaleK
        If MySys.Unit = SystemData.DrawingUnit.mm Then NewDim.LinearScaleFactor = 1000 / MySys.ScaleK
        If MySys.Unit = SystemData.DrawingUnit.m Then NewDim.LinearScaleFactor = 1 / MySys.ScaleK
        NewDim.TextMovement = AcDimTextMovement.acMoveTextNoLeader
        NewDim.DimensionLineExtend = 0
        NewDim.DimLineInside = False
        NewDim.ArrowheadSize = MySys.SetDWG.ArrowSize * MySys.TextScale
        NewDim.Arrowhead1Type = AcDimArrowheadType.acArrowOblique
        NewDim.Arrowhead2Type = AcDimArrowheadType.acArrowOblique
        NewDim.DimLine1Suppress = False
        NewDim.DimLine2Suppress = False
        Dim V1() As Double = Dimension.TextPosition
        ' TextPosition is set after creation, so it overrides the text point passed to
        ' AddDimAligned; with acMoveTextNoLeader, moving the text never adds a leader.
        NewDim.TextPosition = V1
        NewDim.ExtensionLineExtend = MySys.SetDWG.ArrowSize * MySys.TextScale
        NewDim.ExtensionLineOffset = Dimension.ExtensionOffset * MySys.TextScale
        NewDim.SuppressTrailingZeros = False
        NewDim.TextGap = 0.1 * MySys.TextScale
        NewDim.TextInside = False
        NewDim.UnitsFormat = AcDimLUnits.acDimLDecimal
        NewDim.DecimalSeparator = "."
        ' The precision follows the unit: one decimal by default, none for millimetres and three
        ' for metres. For example 2.345 m is shown as 2.345, while 12 mm is shown as 12.
        NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionOne
        NewDim.VerticalTextPosition = AcDimVerticalJustification.acAbove
        NewDim.HorizontalTextPosition = AcDimHorizontalJustification.acHorzCentered
        If MySys.Unit = SystemData.DrawingUnit.mm Then NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionZero
        If MySys.Unit = SystemData.DrawingUnit.m Then NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionThree
        ' TextOverride replaces the measured value only when a replacement text is given.
        If Not (Dimension.TextReplace Is Nothing) Then NewDim.TextOverride = Dimension.TextReplace
        NewDim.Layer = "KOTA_DELENI"
        NewDim.TextStyle = "KOT_MER"
        ' Update is called last so the dimension is rebuilt with all the properties above.
        NewDim.Update()
    End Sub
    ''' <summary>
    ''' Aligned dimension for the KOTA_SROVNANI layer. It uses the same scale and precision rules as
    ''' AddDimHV, but arrow size and type come unscaled from SetDWG, the separator is a comma and
    ''' trailing zeros are suppressed.
    ''' </summary>
    Sub AddDimAligned(ByVal Dimension As DimAligned)
        If Dimension Is Nothing Then Exit Sub
        Dim NewDim As AcadDimAligned = ThisDrawing.ModelSpace.AddDimAligned(Dimension.BaseLine.Pt1, Dimension.BaseLine.Pt2, Dimension.TextPt)
        NewDim.LinearScaleFactor = 100 / MySys.ScaleK
        If MySys.Unit = SystemData.DrawingUnit.mm Then NewDim.LinearScaleFactor = 1000 / MySys.ScaleK
        If MySys.Unit = SystemData.DrawingUnit.m Then NewDim.LinearScaleFactor = 1 / MySys.ScaleK
        NewDim.TextMovement = AcDimTextMovement.acMoveTextNoLeader
        NewDim.DimensionLineExtend = 0
        NewDim.DimLineInside = False
        NewDim.ArrowheadSize = MySys.SetDWG.ArrowSize
        NewDim.Arrowhead1Type = MySys.SetDWG.ArrowHeadType
        NewDim.Arrowhead2Type = MySys.SetDWG.ArrowHeadType
        NewDim.DimLine1Suppress = False
        NewDim.DimLine2Suppress = False
        NewDim.TextPosition = Dimension.TextPosition
        NewDim.ExtensionLineExtend = MySys.SetDWG.ArrowSize
        NewDim.ExtensionLineOffset = Dimension.ExtensionOffset
        NewDim.SuppressTrailingZeros = True
        NewDim.TextGap = 0.2
        NewDim.TextInside = False
        NewDim.UnitsFormat = AcDimLUnits.acDimLDecimal
        NewDim.DecimalSeparator = ","
        NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionOne
        If MySys.Unit = SystemData.DrawingUnit.mm Then NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionZero
        If MySys.Unit = SystemData.DrawingUnit.m Then NewDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionThree
        If Not (Dimension.TextReplace Is Nothing) Then NewDim.TextOverride = Dimension.TextReplace
        NewDim.Layer = "KOTA_SROVNANI"
        NewDim.TextStyle = "KOT_NEPR"
        NewDim.Update()
    End Sub
    ''' <summary>
    ''' Adds an ordinate dimension from pt1 to pt2 on KOTA_ZAPICHU. The active text style is changed
    ''' first, so its font, height 2 and width 0.65 also apply to any later text that uses that
    ''' style.
    ''' </summary>
    Sub DimOrdinate(ByVal FontName As String, ByVal textH As Double, ByVal pt1() As Double, ByVal pt2() As Double)
        Dim ThisDim As AcadDimOrdinate
        Dim Type1 As Integer = 0
        Dim ThisStyle As AcadTextStyle
        ThisStyle = ThisDrawing.ActiveTextStyle
        ThisStyle.fontFile = FontName
        ThisStyle.Height = textH
        ThisStyle.Width = 0.65
        ThisDrawing.ActiveTextStyle = ThisStyle

        ' Type1 is 0, which counts as False for the UseXAxis argument, so the dimension measures
        ' the Y coordinate.
        ThisDim = ThisDrawing.ModelSpace.AddDimOrdinate(pt1, pt2, Type1)
        ThisDim.DimensionLineExtend = 0
        ThisDim.UnitsFormat = AcDimLUnits.acDimLDecimal
        ThisDim.DecimalSeparator = ","
        ThisDim.PrimaryUnitsPrecision = AcDimPrecision.acDimPrecisionThree
        ThisDim.TextMovement = AcDimTextMovement.acMoveTextNoLeader
        ThisDim.TextHeight = 1
        ' The prefix is added only when the defining point lies below Y 0.
        If pt1(1) < 0 Then
            ThisDim.TextPrefix = "Z "
        End If
        ThisDim.Layer = "KOTA_ZAPICHU"
        ThisDim.TextStyle = "KOT_NEPR"
    End Sub
    ''' <summary>
    ''' Writes a text in a style named by the Text, or ISOCPEUR when none is given, with its font
    ''' files. It can rescale the width so the text fills exactly Length, then moves it to CenterPt,
    ''' rotates it there and puts it on SYM. Errors are skipped.
    ''' </summary>
    Sub WriteText(ByVal MyText As Text, Optional ByVal TextAlignCenter As Boolean = False)
        On Error Resume Next
        Dim InsertPoint() As Double = MyText.InsertPt
        Dim TXTPt() As Double
        If MyText Is Nothing Then Exit Sub
        Dim TextH As Double = MyText.Height
        ' A height of 0 gives 2, but only for AddText; the Height assignment below uses the raw
        ' value again.
        If TextH = 0 Or TextH = Nothing Then TextH = 2
        Dim TextStyleTemp As String
        If MyText.TextStyle = "" Then TextStyleTemp = "ISOCPEUR" Else TextStyleTemp = MyText.TextStyle
        Dim TXTStyle As AcadTextStyle = ThisDrawing.TextStyles.Add(TextStyleTemp)
        TXTStyle.fontFile = MyText.FontFile
        If Not MyText.BigFontFile Is Nothing Then TXTStyle.BigFontFile = MyText.BigFontFile
        Dim TXT As AcadText = ThisDrawing.ModelSpace.AddText(MyText.TextString, MyText.InsertPt, TextH)
        TXT.Alignment = MyText.Alignment
        TXT.StyleName = TextStyleTemp
        TXT.Height = MyText.Height


        ' Repeats until the measured width is within 0.001 of the wanted Length. Each pass scales
        ' the style width by wanted over measured, then recreates the text and measures it again.
        ' Example: width 1, measured 20, wanted 10 gives width 0.5. Without a positive Length,
        ' nothing is rescaled.
        If TextAlignCenter = True Then
            Dim MinPt(2) As Double
            Dim MaxPt(2) As Double
            Dim TextLen As Double = MyText.Length
            Dim GridCenter(2) As Double
            If TextLen > 0 Then
                Err.Clear()
                TXT.GetBoundingBox(MinPt, MaxPt)
                Dim erro As Double
                Do
                    Dim delta As Double = MaxPt(0) - MinPt(0)
                    If Err.Number <> 0 Or delta <= 0 Then Exit Do
                    erro = Math.Abs(delta - TextLen)
                    Dim w_factor = TXTStyle.Width * TextLen / delta
                    ' Update width by factor and redraw text
                    TXTStyle.Width = w_factor
                    ThisDrawing.ActiveTextStyle = TXTStyle
                    ' The text is deleted and added again so it picks up the changed style width
                    ' before the next bounding box is read.
                    TXT.Delete()
                    TXT = ThisDrawing.ModelSpace.AddText(MyText.TextString, MyText.InsertPt, TextH)
                    TXT.StyleName = TextStyleTemp
                    TXT.Alignment = MyText.Alignment
                    TXT.Height = MyText.Height
                    TXT.GetBoundingBox(MinPt, MaxPt)
                    GridCenter(0) = (MinPt(0) + MaxPt(0)) / 2
                    GridCenter(1) = (MinPt(1) + MaxPt(1)) / 2
                Loop Until erro < 0.001
            End If

        End If
        TXTPt = TXT.InsertionPoint

        ' Moves the text from its actual insertion point to CenterPt. The rotation below turns it
        ' about CenterPt as well.
        If Not MyText.CenterPt Is Nothing Then TXT.Move(TXTPt, MyText.CenterPt)
        If Not (MyText.Angle = 0) Then TXT.Rotate(MyText.CenterPt, MyText.Angle)
        TXT.Layer = "SYM"
    End Sub

    ''' <summary>
    ''' Writes a text with height 3 when none is given, anchors the alignment point at InsertPt and
    ''' rotates about it, then sets the ISOCPEUR style and the SYM layer. Before that, it sets the
    ''' width of the active text style to 0.7.
    ''' </summary>
    Sub WriteCHText(ByVal ChText As Text)
        On Error Resume Next
        Dim InsertPoint() As Double = ChText.InsertPt
        Dim ThisStyle As AcadTextStyle
        ThisStyle = ThisDrawing.ActiveTextStyle
        ThisStyle.Width = 0.7
        ThisDrawing.ActiveTextStyle = ThisStyle
        Dim NewText As AcadText
        Dim H As Double = ChText.Height
        If H = 0 Or H = Nothing Then H = 3
        NewText = ThisDrawing.ModelSpace.AddText(ChText.TextString, ChText.InsertPt, H)
        NewText.Alignment = ChText.Alignment
        ' Setting TextAlignmentPoint keeps the text at the given point once its alignment is not
        ' left.
        NewText.TextAlignmentPoint = InsertPoint
        If Not (ChText.Angle = 0) Then NewText.Rotate(ChText.InsertPt, ChText.Angle)
        NewText.StyleName = "ISOCPEUR"
        NewText.Layer = "SYM"

        NewText.Update()
    End Sub

    ''' <summary>
    ''' Inserts a block named PHI followed by the diameter, so Diameter 12 means the block PHI12.
    ''' The block must already exist, and a failed insert is skipped without notice.
    ''' </summary>
    Sub WriteFai(ByVal Fai As GreekF)
        On Error Resume Next
        Dim BlockName As String = "PHI" & Fai.Diameter
        ThisDrawing.ModelSpace.InsertBlock(Fai.InsertPt, BlockName, Fai.ScaleK, Fai.ScaleK, Fai.ScaleK, Fai.Angle)

    End Sub

    ''' <summary>
    ''' Adds an angular dimension at vertex angVert between pt1 and pt2. Radius and text point are
    ''' derived from the given points, then it is styled in degrees, minutes and seconds on the SYM
    ''' layer.
    ''' </summary>
    Sub AddDimAngular(ByVal angVert() As Double, ByVal pt1() As Double, ByVal pt2() As Double)
        '***********************************************
        ' Pomocí metody AddDimAngular vytvoøíme úhlový 
        ' rozmìr
        '***********************************************

        ' Deklarace promměnných
        Dim ThisDim As AcadDimAngular
        Dim angRadius As Double
        Dim aRadius1 As Double
        Dim aRadius2 As Double
        Dim StextPt(2) As Double
        Dim jpt(2) As Double

        ' Urèení polomìru oblouku
        aRadius1 = Math.Sqrt(Math.Pow((angVert(0) - pt1(0)), 2) + Math.Pow((angVert(1) - pt1(1)), 2))
        aRadius2 = Math.Sqrt(Math.Pow((angVert(0) - pt2(0)), 2) + Math.Pow((angVert(1) - pt2(1)), 2))
        angRadius = (aRadius1 + aRadius2) / 2

        ' Vypoèítání umístìní koty
        jpt(0) = (pt1(0) + pt2(0)) / 2
        jpt(1) = (pt1(1) + pt2(1)) / 2
        jpt(2) = 0
        ' Použijeme funkci PointAtLine k vypoèítání umístìní textu
        StextPt = Maths.Geometry.PointAtLine(angRadius, angVert, jpt)

        ' Pomocí metody AddDimAngular vytvoøíme úhlový rozmìr
        ThisDim = ThisDrawing.ModelSpace.AddDimAngular(angVert, pt1, pt2, StextPt)
        ThisDim.TextPrecision = AcDimPrecision.acDimPrecisionThree
        ThisDim.AngleFormat = AcAngleUnits.acDegreeMinuteSeconds
        ThisDim.TextMovement = AcDimTextMovement.acMoveTextAddLeader
        ThisDim.DimLineInside = False
        ThisDim.ArrowheadSize = MySys.SetDWG.ArrowSize
        ThisDim.Arrowhead1Type = MySys.SetDWG.ArrowHeadType
        ThisDim.Arrowhead2Type = MySys.SetDWG.ArrowHeadType
        ThisDim.ExtensionLineExtend = 0.5
        ThisDim.ToleranceSuppressTrailingZeros = True
        ThisDim.TextGap = 0.3
        ThisDim.TextStyle = "KOT_NEPR"
        ThisDim.TextHeight = 0.7
        ThisDim.TextInside = True
        ThisDim.Layer = "SYM"
        ThisDim.Update()
    End Sub

    ''' <summary>
    ''' Adds and returns an ISOCPEUR text, height 3 when 0 is passed, rotated about InsertPoint when
    ''' an angle is given; its layer is left as the current one.
    ''' </summary>
    Function getCHText(ByVal textString As String, ByVal InsertPoint() As Double, ByVal H As Double, Optional ByVal rotateAngle As Double = 0) As AcadText
        ' set the default height if the passed in Height equals 0
        If H = 0 Then
            H = 3
        End If

        ' Create a TEXT object
        Dim ACADTEXT As AcadText
        ACADTEXT = ThisDrawing.ModelSpace.AddText(textString, InsertPoint, H)
        If Not (rotateAngle = 0) Then ACADTEXT.Rotate(InsertPoint, rotateAngle)
        ACADTEXT.StyleName = "ISOCPEUR"
        ACADTEXT.Update()
        getCHText = ACADTEXT
    End Function

    ''' <summary>
    ''' Draws a section title: the text centred 2 above BaseCenter, two horizontal lines under it on
    ''' 60_VYSTRIH and VYSTRIH, and a scale label at the right end. The line length is estimated
    ''' from the character count: "A-A" at height 3 gives 3*3/2 = 4.5, so the lines run from X-3.25
    ''' to X+3.25.
    ''' </summary>
    Sub DrawingSectionTitle(ByVal TXT As Text, ByVal BaseCenter() As Double)
        Dim Center() As Double = BaseCenter
        ' These assignments change the caller's Text, whose InsertPt and Alignment keep the new
        ' values afterwards.
        TXT.InsertPt(0) = Center(0)
        TXT.InsertPt(1) = Center(1) + 2
        Dim TextLen As Double = Len(TXT.TextString) * TXT.Height / 2
        Dim MyText As New Text
        Dim MaxPt() As Double = Nothing
        Dim MinPt() As Double = Nothing
        Dim GridCenter(2) As Double
        Dim InsertPt(2) As Double
        TXT.Alignment = Text.acAlignment.Center
        WriteCHText(TXT)

        ' An AddLightWeightPolyline array holds only X,Y pairs, so four values make a single
        ' segment.
        Dim pts1(3) As Double

        pts1(0) = Center(0) - TextLen / 2 - 1
        pts1(1) = Center(1)
        pts1(2) = Center(0) + TextLen / 2 + 1
        pts1(3) = Center(1)

        Dim NewPline As AcadLWPolyline = ThisDrawing.ModelSpace.AddLightWeightPolyline(pts1)
        NewPline.Layer = "60_VYSTRIH"

        pts1(0) = Center(0) - TextLen / 2 - 1
        pts1(1) = Center(1) + 1
        pts1(2) = Center(0) + TextLen / 2 + 1
        pts1(3) = Center(1) + 1

        NewPline = ThisDrawing.ModelSpace.AddLightWeightPolyline(pts1)
        NewPline.Layer = "VYSTRIH"
        ' The upper line is drawn 1 above the lower one and gets a constant width of 0.6.
        NewPline.ConstantWidth = 0.6
        InsertPt(0) = Center(0) + TextLen / 2 + 1
        InsertPt(1) = Center(1) + 1.5
        ' The label is built as 1000/ScaleK, so ScaleK 10 writes M1:100. It stands 1.5 above the
        ' base, at the right end of the lines.
        Dim NewText = getCHText("M1:" & 1000 / MySys.ScaleK, InsertPt, 2, 0)

    End Sub
    Sub ZoomWindow(ByVal Pt1() As Double, ByVal Pt2() As Double)
        AcadApp.ZoomWindow(Pt1, Pt2)
    End Sub
    ''' <summary>
    ''' Inserts a drawing file as a block at scale 1 and angle 0, only when the file exists;
    ''' insertion errors are ignored.
    ''' </summary>
    Sub InsertBlock(ByVal BlockFile, ByVal InsertPt)
        If IO.File.Exists(BlockFile) = True Then
            Try
                Dim B1 As AcadBlockReference = ThisDrawing.ModelSpace.InsertBlock(InsertPt, BlockFile, 1, 1, 1, 0)

            Catch x As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Kills every process named Acad without saving. It is Shared, so it needs no instance, and
    ''' errors are skipped by On Error Resume Next.
    ''' </summary>
    Shared Sub KillACAD()
        On Error Resume Next
        Dim n As Integer = Nothing
        Dim pProcess() As System.Diagnostics.Process
        If System.Diagnostics.Process.GetProcessesByName("Acad").Length > 0 Then

            pProcess = System.Diagnostics.Process.GetProcessesByName("Acad")
            For n = 0 To pProcess.Length - 1
                pProcess(n).Kill()
            Next
        End If
        pProcess = Nothing
    End Sub
    ''' <summary>
    ''' Returns how far a dimension text must be shifted when the dimension value does not fit
    ''' between A1 and A2, or 0 when it fits. The value is formatted with the same unit rules as the
    ''' dimensions, then its character count is compared with the gap.
    ''' </summary>
    Public Overloads Function TextMove(ByVal A1 As Double, ByVal A2 As Double, ByVal ScaleK As Double) As Double
        Dim L1 As Double
        Dim Ren As String
        Dim Delka As Double

        ' FormatNumber returns a rounded string that is put back into a Double, so Ren below holds
        ' the rounded value without trailing zeros: 1.0 becomes "1".
        L1 = FormatNumber(100 * Math.Abs(A1 - A2) / ScaleK, 1)

        If MySys.Unit = SystemData.DrawingUnit.mm Then
            L1 = FormatNumber(1000 * Math.Abs(A1 - A2) / ScaleK, 0)
        End If
        If MySys.Unit = SystemData.DrawingUnit.m Then
            L1 = FormatNumber(Math.Abs(A1 - A2) / ScaleK, 3)
        End If


        Ren = L1
        Delka = 0

        ' Each character is taken as 1 unit wide. For A1 1, A2 0 and ScaleK 100, Ren is "1", 0.9
        ' <= 1 holds, and the result is 0.5 + 0.5 + 0.3 = 1.3. With a gap of 6 the value is "6",
        ' 5.9 > 1, and the result is 0.
        If (Math.Abs(A1 - A2) - 0.1) <= (Len(Ren) * 2) / 2 Then

            Delka = Math.Abs(A1 - A2) / 2 + (Len(Ren) * 2) / 4 + 0.3
        End If
        Return Delka

    End Function
End Class
