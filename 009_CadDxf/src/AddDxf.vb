Option Strict Off
Option Explicit On
Imports SystemData
Partial Public Class AddDxf

    ''' <summary>
    ''' Five line buffers, one per section of the output; WriteFile joins them in the order header,
    ''' TextStyles, OutputLines, entity lines, object lines, however the filling methods are called.
    ''' </summary>
    Private _headerLines As List(Of String), TextStyles As List(Of String), OutputLines As List(Of String), _entityLines As List(Of String), _objectLines As List(Of String)
    Public DrawingData As Datas

    ''' <summary>
    ''' _handleCounter holds the last handle handed out. AddDimStyleRecord and AddBlockSection add
    ''' one before use, and AddArrowEntities uses the next two. DimCount is only read here, appended
    ''' to one line of the dimension style record.
    ''' </summary>
    Private _handleCounter As Integer, DimCount As Integer

    Private _handleNumber As Integer
    ''' <summary>
    ''' HandleNum only wraps _handleNumber; the record writers below number their records from
    ''' _handleCounter instead.
    ''' </summary>
    Public Property HandleNum As Integer
        Get
            Return _handleNumber
        End Get
        Set(ByVal value As Integer)
            _handleNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Starts the five buffers and fills every section but the entities for the drawing settings
    ''' MySys and the extents MinPt, MaxPt; callers without extents pass Nothing, which counts as
    ''' the origin.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas, ByVal MinPt As Double(), ByVal MaxPt As Double())
        DrawingData = MySys
        _headerLines = New List(Of String)
        TextStyles = New List(Of String)
        OutputLines = New List(Of String)
        _entityLines = New List(Of String)
        _objectLines = New List(Of String)
        If MinPt Is Nothing Then MinPt = New Double(2) {}
        If MaxPt Is Nothing Then MaxPt = New Double(2) {}
        ' DXF numbers take a point as the decimal separator, so the lines are built under the
        ' invariant culture, whatever the regional settings of the machine; AddList does the same.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            Call AddEntitiesBetween(MinPt, MaxPt)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ''' <summary>
    ''' Fills every section except the entities themselves: header from the extents, then line
    ''' types, text and dimension tables, blocks, the opening lines of the entity section, and
    ''' objects. Does nothing when the GetFlag(4) check is True.
    ''' </summary>
    Private Sub AddEntitiesBetween(ByVal minPoint As Double(), ByVal maxPoint As Double())
        If Resources.StringTable.GetFlag(4) = True Then Exit Sub

        ' C is the midpoint of the extents in X and Y, and C(2) stays 0; for minPoint (0,0) and
        ' maxPoint (100,50), C is (50,25,0). Only the line type table receives it.
        Dim C(2) As Double
        C(0) = (minPoint(0) + maxPoint(0)) / 2
        C(1) = (minPoint(1) + maxPoint(1)) / 2
        ' Line types, text and dimension tables all append to TextStyles, so their calling order
        ' is their order in the file.
        Call Headers.GetHeader(Me.DrawingData, _headerLines, minPoint, maxPoint)
        Call TableLineType.GetTableLineType(Me.DrawingData, TextStyles, C)
        Call TableText.GetTableText(Me.DrawingData, TextStyles)
        Call TableDim.GetTableDim(Me.DrawingData, TextStyles)
        ' Block definitions go to OutputLines, which WriteFile places after TextStyles and before
        ' the entities.
        Call Blocks.GetBLOCK(Me.DrawingData, OutputLines)
        '----------------------------------------------------------------------
        Call AddEntitiesHeader(_entityLines)
        '-----------------------------------------------------------------------
        Call ObjectA.GetObjects(Me.DrawingData, _objectLines)
    End Sub

    ''' <summary>
    ''' Appends six fixed table strings in order and writes no handles, so it leaves _handleCounter
    ''' unchanged.
    ''' </summary>
    Private Sub AddEntitiesHeader(ByVal lines As List(Of String))
        lines.Add(Resources.StringTable.GetString(0))
        lines.Add(Resources.StringTable.GetString(6))
        lines.Add(Resources.StringTable.GetString(22))
        lines.Add(Resources.StringTable.GetString(28))
        lines.Add(Resources.StringTable.GetString(46))
        lines.Add(Resources.StringTable.GetString(52))
    End Sub

    ''' <summary>
    ''' Appends every entity of the list to _entityLines by kind: lines, polylines, circles, text,
    ''' donuts, arrows, the three kinds of dimension, hatches and FAIs, in that order, with numbers
    ''' in the invariant culture as in New. Calling it again appends more entities after the earlier
    ''' ones. Does nothing when the GetFlag(8) check is True.
    ''' </summary>
    Public Sub AddList(ByVal List As Entity.List)
        If Resources.StringTable.GetFlag(8) = True Then Exit Sub
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
        Call AddLine(List.Lines, _entityLines)
        Call AddPLine(List.PLines, _entityLines)
        Call AddCircle(List.Circles, _entityLines)
        Call AddText(List.Texts, _entityLines)
        Call AddDonut(List.Donuts, _entityLines)
        Call AddArrow(List.Arrows, _entityLines)
        Dim i As Integer
        ' Dimensions are written one call per item, so each one's records stay together, while the
        ' other kinds are passed as whole collections.
        For i = 0 To List.Adims.Count - 1
            Call AddAlignedDim(List.Adims(i), _entityLines)
        Next i
        For i = 0 To List.Cdims.Count - 1
            Call AddCurveDim(List.Cdims(i), _entityLines)
        Next i
        For i = 0 To List.HVdims.Count - 1
            Call AddDimHV(List.HVdims(i), _entityLines)
        Next

        Call AddHatch(List.Hatchs, _entityLines)

        For i = 0 To List.FAIs.Count - 1
            Call InsertFai(List.FAIs(i), _entityLines)
        Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ''' <summary>
    ''' Writes all buffered lines to the path in FileIndex and replaces any file already there.
    ''' Returns without writing when the GetFlag(12) check is False.
    ''' </summary>
    Public Sub WriteFile(ByVal FileIndex As String)
        If Resources.StringTable.GetFlag(12) = False Then Exit Sub
        Dim a() As String
        ' The upper bound equals the total count, so the array has one slot more than needed; the
        ' trim below removes it.
        ReDim a(_headerLines.Count + TextStyles.Count + OutputLines.Count + _entityLines.Count + _objectLines.Count)

        Dim i, j As Integer
        ' j runs on across all five loops, so each section starts just after the last line of the
        ' one before.
        For i = 0 To _headerLines.Count - 1
            a(j) = _headerLines(i)
            j = j + 1
        Next


        For i = 0 To TextStyles.Count - 1
            a(j) = TextStyles(i)
            j = j + 1
        Next

        For i = 0 To OutputLines.Count - 1
            a(j) = OutputLines(i)
            j = j + 1
        Next

        For i = 0 To _entityLines.Count - 1
            a(j) = _entityLines(i)
            j = j + 1
        Next

        For i = 0 To _objectLines.Count - 1
            a(j) = _objectLines(i)
            j = j + 1
        Next

        ' Cuts the array to the j lines filled; with every list empty, j is 0 and this gives a
        ' zero-length array.
        ReDim Preserve a(j - 1)

        Try
            ' The encoding is fetched by name from the string table, and an unknown name throws
            ' here as well, which also leads to the fallback.
            System.IO.File.WriteAllLines(FileIndex, a, System.Text.Encoding.GetEncoding(Resources.StringTable.GetString(72)))

        Catch exx As Exception
            ' Any failure, such as an IO error, is caught: the user sees the message with the
            ' path, then the same lines are written with the second encoding. A failure in that
            ' retry is not caught and reaches the caller.
            MsgBox(Resources.StringTable.GetString(88) & FileIndex)
            System.IO.File.WriteAllLines(FileIndex, a, System.Text.Encoding.GetEncoding(Resources.StringTable.GetString(142)))
        End Try
    End Sub


    ''' <summary>
    ''' Chooses the block, style and height through the ByRef outputs. A block name matching none of
    ''' the cases keeps its own block and style, but resultHeight keeps the caller's value. Does
    ''' nothing at all when the GetFlag(16) check is True.
    ''' </summary>
    Private Sub ResolveLineStyle(ByVal blockName As String, ByVal styleName As String, ByVal textHeight As Double, ByRef resultBlock As String, ByRef resultStyle As String, ByRef resultHeight As Double)

        If Resources.StringTable.GetFlag(16) = True Then Exit Sub
        resultBlock = blockName

        ' A zero height defaults to ScaleK / 50, so ScaleK 100 gives 2. Only the first two cases
        ' use it.
        If textHeight = 0 Then textHeight = DrawingData.ScaleK / 50

        resultStyle = styleName

        ' String cases compare exactly and case-sensitively under the default Option Compare
        ' Binary, and the first match wins.
        Select Case blockName
            Case Resources.StringTable.GetString(158)
                resultStyle = Resources.StringTable.GetString(182)
                resultHeight = textHeight

            Case Resources.StringTable.GetString(198)
                resultStyle = Resources.StringTable.GetString(222)
                resultHeight = textHeight

            Case ""
                ' An empty block name is replaced by a fixed block and style, and its height is
                ' always 1, whatever textHeight was.
                resultBlock = Resources.StringTable.GetString(238)
                resultStyle = Resources.StringTable.GetString(258)
                resultHeight = 1
        End Select

    End Sub

    'Returns the new handle as a hexadecimal string
    Private Sub GetArrowBlockName(ByVal lines As List(Of String), ByRef handle As String)
        ' Does nothing, and leaves handle and the counter unchanged, when the GetFlag(20) check
        ' is False.
        If Resources.StringTable.GetFlag(20) = False Then Exit Sub
        ' Increments before formatting, so the handle is never one already used; counter 15
        ' becomes 16 and handle "10".
        _handleCounter = _handleCounter + 1
        handle = Hex(_handleCounter)
        lines.Add(Resources.StringTable.GetString(282))
        lines.Add(Resources.StringTable.GetString(288))
        lines.Add(Resources.StringTable.GetString(316))
        lines.Add(handle)
        lines.Add(Resources.StringTable.GetString(322))
        lines.Add(Resources.StringTable.GetString(332))
        lines.Add(Resources.StringTable.GetString(338))
        lines.Add(Resources.StringTable.GetString(348))
        lines.Add(Resources.StringTable.GetString(394))
        lines.Add(Resources.StringTable.GetString(404))
        lines.Add(Resources.StringTable.GetString(448))
        lines.Add(Resources.StringTable.GetString(454) & DimCount)
        lines.Add(Resources.StringTable.GetString(462))
        lines.Add(Resources.StringTable.GetString(472))
    End Sub

    ''' <summary>
    ''' Same handle rule as AddDimStyleRecord, followed by a fixed run of table strings. Exits
    ''' without touching the counter when the GetFlag(24) check is False.
    ''' </summary>
    Private Sub AddBlockSection(ByVal lines As List(Of String), ByRef handle As String)
        If Resources.StringTable.GetFlag(24) = False Then Exit Sub
        _handleCounter = _handleCounter + 1
        handle = Hex(_handleCounter)
        lines.Add(Resources.StringTable.GetString(478))
        lines.Add(Resources.StringTable.GetString(484))
        lines.Add(Resources.StringTable.GetString(512))
        lines.Add(handle)
        lines.Add(Resources.StringTable.GetString(518))
        lines.Add(Resources.StringTable.GetString(528))
        lines.Add(Resources.StringTable.GetString(534))
        lines.Add(Resources.StringTable.GetString(544))
        lines.Add(Resources.StringTable.GetString(590))
        lines.Add(Resources.StringTable.GetString(600))
        lines.Add(Resources.StringTable.GetString(644))
        lines.Add(Resources.StringTable.GetString(650))
        lines.Add(Resources.StringTable.GetString(664))
        lines.Add(Resources.StringTable.GetString(674))
        lines.Add(Resources.StringTable.GetString(680))
        lines.Add(Resources.StringTable.GetString(690))
        lines.Add(Resources.StringTable.GetString(710))
        lines.Add(Resources.StringTable.GetString(720))
        lines.Add(Resources.StringTable.GetString(746))
        lines.Add(Resources.StringTable.GetString(756))
        lines.Add(Resources.StringTable.GetString(782))
        lines.Add(Resources.StringTable.GetString(792))
        lines.Add(Resources.StringTable.GetString(818))
        lines.Add(Resources.StringTable.GetString(828))
        lines.Add(Resources.StringTable.GetString(854))
        lines.Add(Resources.StringTable.GetString(864))
        lines.Add(Resources.StringTable.GetString(890))
        lines.Add(Resources.StringTable.GetString(900))
        lines.Add(Resources.StringTable.GetString(926))
        lines.Add(Resources.StringTable.GetString(936))
        lines.Add(Resources.StringTable.GetString(962))
        lines.Add(Resources.StringTable.GetString(972))
        lines.Add(Resources.StringTable.GetString(998))
        lines.Add(Resources.StringTable.GetString(1008))
        lines.Add(Resources.StringTable.GetString(1034))
        lines.Add(Resources.StringTable.GetString(1044))
        lines.Add(Resources.StringTable.GetString(1070))
        lines.Add(Resources.StringTable.GetString(1080))
        lines.Add(Resources.StringTable.GetString(1106))
        lines.Add(Resources.StringTable.GetString(1116))
        lines.Add(Resources.StringTable.GetString(1142))
        lines.Add(Resources.StringTable.GetString(1152))
        lines.Add(Resources.StringTable.GetString(1178))
        lines.Add(Resources.StringTable.GetString(1188))
        lines.Add(Resources.StringTable.GetString(1214))
        lines.Add(Resources.StringTable.GetString(1224))
        lines.Add(Resources.StringTable.GetString(1250))
        lines.Add(Resources.StringTable.GetString(1260))
        lines.Add(Resources.StringTable.GetString(1286))
        lines.Add(Resources.StringTable.GetString(1296))
    End Sub

    ''' <summary>
    ''' Writes two records with the same layout, one at firstPoint and firstAngle and one at
    ''' secondPoint and secondAngle. Both take ownerHandle as owner, and both use the arrow block
    ''' name and ArrowSize for three values each.
    ''' </summary>
    Private Sub AddArrowEntities(ByVal ownerHandle As String, ByVal firstPoint() As Double, ByVal secondPoint() As Double, ByVal firstAngle As Double, ByVal secondAngle As Double, ByVal lines As List(Of String))
        If Resources.StringTable.GetFlag(28) = False Then Exit Sub
        lines.Add(Resources.StringTable.GetString(1302))
        lines.Add(Resources.StringTable.GetString(1308))
        lines.Add(Resources.StringTable.GetString(1324))
        ' Handles are taken as counter+1 and counter+2 without changing the counter until the end;
        ' with counter 9, the records get "A" and "B".
        lines.Add(Hex(_handleCounter + 1))
        lines.Add(Resources.StringTable.GetString(1330))
        lines.Add(ownerHandle)
        lines.Add(Resources.StringTable.GetString(1340))
        lines.Add(Resources.StringTable.GetString(1350))
        lines.Add(Resources.StringTable.GetString(1374))
        lines.Add(Resources.StringTable.GetString(1380))
        lines.Add(Resources.StringTable.GetString(1402))
        lines.Add(Resources.StringTable.GetString(1410))
        lines.Add(Resources.StringTable.GetString(1416))
        lines.Add(Resources.StringTable.GetString(1426))
        lines.Add(Resources.StringTable.GetString(1434))
        lines.Add(Resources.StringTable.GetString(1444))
        lines.Add(Resources.StringTable.GetString(1484))
        lines.Add(Resources.StringTable.GetString(1490) & DrawingData.SetDWG.ArrowBlock)
        lines.Add(Resources.StringTable.GetString(1496))
        ' Numbers added to the List(Of String) are converted with the invariant culture's number
        ' format, so the decimal separator is always a dot.
        lines.Add(firstPoint(0).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1504))
        lines.Add(firstPoint(1).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1512))
        lines.Add(firstPoint(2).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1520))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1528))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1536))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1544))
        lines.Add(firstAngle.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1552))
        lines.Add(Resources.StringTable.GetString(1558))
        lines.Add(Resources.StringTable.GetString(1574))
        lines.Add(Hex(_handleCounter + 2))
        lines.Add(Resources.StringTable.GetString(1580))
        lines.Add(ownerHandle)
        lines.Add(Resources.StringTable.GetString(1590))
        lines.Add(Resources.StringTable.GetString(1600))
        lines.Add(Resources.StringTable.GetString(1624))
        lines.Add(Resources.StringTable.GetString(1630))
        lines.Add(Resources.StringTable.GetString(1652))
        lines.Add(Resources.StringTable.GetString(1660))
        lines.Add(Resources.StringTable.GetString(1666))
        lines.Add(Resources.StringTable.GetString(1676))
        lines.Add(Resources.StringTable.GetString(1684))
        lines.Add(Resources.StringTable.GetString(1694))
        lines.Add(Resources.StringTable.GetString(1734))
        lines.Add(Resources.StringTable.GetString(1740) & DrawingData.SetDWG.ArrowBlock)
        lines.Add(Resources.StringTable.GetString(1746))
        lines.Add(secondPoint(0).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1754))
        lines.Add(secondPoint(1).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1762))
        lines.Add(secondPoint(2).ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1770))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1778))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1786))
        lines.Add(DrawingData.SetDWG.ArrowSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        lines.Add(Resources.StringTable.GetString(1794))
        lines.Add(secondAngle.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ' Advancing by two afterwards leaves the counter on the last handle written, so the next
        ' record writer starts after "B" in the example above.
        _handleCounter = _handleCounter + 2
    End Sub

End Class
