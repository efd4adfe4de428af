Imports DataIO

''' <summary>
''' Holds a beam's drawing settings and derives drawing ranges and section positions from them.
''' InputDWG and WriteDWG must keep the same field order in the file, or saved data will load into
''' the wrong fields.
''' </summary>
Public Class BeamDwgSet

    ''' <summary>
    ''' The three scale factors are stored in the file in a different order from their declaration:
    ''' vertical first, then plane, then section.
    ''' </summary>
    Public PlaneScaleK As Double
    Public VerticalScaleK As Double
    Public SectionScaleK As Double
    Public DwgVRange As DrawingVerticalRange
    Public DwgPRange As DrawingPlanePart
    Public DwgSecRange As DrawingSecPart
    Public AutoLayout As Boolean
    ''' <summary>
    ''' Used only in 分段绘 mode. GetDrawingRange splits it into items, and each item is either one
    ''' unit number ("3") or a range ("2-5").
    ''' </summary>
    Public SegmentString As String
    ''' <summary>
    ''' Each letter A to L found anywhere in this string turns on the matching DrawingA…DrawingL
    ''' property. Order and repeats make no difference.
    ''' </summary>
    Public DrawingBlockString As String
    Public DwgLeftSection As Boolean
    Public DwgRightSection As Boolean
    ''' <summary>
    ''' Pairs of pier index and offset. It is saved after the scalar settings, and InputDWG falls
    ''' back to AutoSecLocation when nothing is loaded.
    ''' </summary>
    Public SecLocation As List(Of SecSite)

    ''' <summary>
    ''' Filled by GetSecX. SecIndex holds matching one-based labels stored as strings.
    ''' </summary>
    Public SecX() As Double
    Public SecIndex() As String

    Public RectangleSize As Double

    Private _UserID As String
    Private _Dir As String
    Private _BeamID As String
    Private _RailWay As Boolean
    Private _BeamSize As BeamSize

    ''' <summary>
    ''' The identifiers copied here fix every file path built later, so changing BeamSize afterwards
    ''' does not move the files.
    ''' </summary>
    Sub New(ByVal BeamSize As BeamSize)

        _BeamSize = BeamSize
        _UserID = BeamSize.UserID
        _Dir = BeamSize.BeamDir
        _BeamID = BeamSize.BeamID
        _RailWay = BeamSize.RailWay

    End Sub

    ReadOnly Property BeamFileName() As String
        Get
            ' The beam and bar settings share one folder and differ only by suffix. The property
            ' chosen decides which set InputDWG and WriteDWG use.
            Return BeamMain.GetDataPath(_UserID, _Dir, _BeamID, _RailWay) + "DWG.SMBD"
        End Get
    End Property

    '20000627 ADD:主梁BAR文件读取
    ReadOnly Property BarFileName() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _Dir, _BeamID, _RailWay) + "DWG.SMBZ"
        End Get
    End Property

    ReadOnly Property BeamSecLocationFileName() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _Dir, _BeamID, _RailWay) + "DWG.SLBD"
        End Get
    End Property

    '20000627 ADD:主梁BAR文件读取
    ReadOnly Property BarSecLocationFileName() As String
        Get
            Return BeamMain.GetDataPath(_UserID, _Dir, _BeamID, _RailWay) + "DWG.SLBZ"
        End Get
    End Property

    ReadOnly Property DrawingA() As Boolean
        Get
            Return DrawingAt("A")
        End Get
    End Property

    ReadOnly Property DrawingB() As Boolean
        Get
            Return DrawingAt("B")
        End Get
    End Property
    ReadOnly Property DrawingC() As Boolean
        Get
            Return DrawingAt("C")
        End Get
    End Property

    ReadOnly Property DrawingD() As Boolean
        Get
            Return DrawingAt("D")
        End Get
    End Property
    ReadOnly Property DrawingE() As Boolean
        Get
            Return DrawingAt("E")
        End Get
    End Property
    ReadOnly Property DrawingF() As Boolean
        Get
            Return DrawingAt("F")
        End Get
    End Property

    ReadOnly Property DrawingG() As Boolean
        Get
            Return DrawingAt("G")
        End Get
    End Property
    ReadOnly Property DrawingH() As Boolean
        Get
            Return DrawingAt("H")
        End Get
    End Property
    ReadOnly Property DrawingI() As Boolean
        Get
            Return DrawingAt("I")
        End Get
    End Property
    ReadOnly Property DrawingJ() As Boolean
        Get
            Return DrawingAt("J")
        End Get
    End Property
    ReadOnly Property DrawingK() As Boolean
        Get
            Return DrawingAt("K")
        End Get
    End Property
    ReadOnly Property DrawingL() As Boolean
        Get
            Return DrawingAt("L")
        End Get
    End Property
    '20030624 ADD 

    '以下函数确定了CAD的出图范围
    Private Function DrawingAt(ByVal n As String)
        Dim Cun As Integer
        Dim bDrawing As Boolean = False
        ' Scans every character instead of stopping at the first match. For example, "ACF" makes
        ' A, C and F true and B false.
        For Cun = 1 To Len(DrawingBlockString)
            If n = Mid(DrawingBlockString, Cun, 1) Then
                bDrawing = True
            End If
        Next
        DrawingAt = bDrawing
    End Function

    Sub InputBeamDWG()
        InputDWG(BeamFileName, BeamSecLocationFileName)
    End Sub

    '20000627 ADD:主梁BAR文件读取
    Sub InputBeamBarDWG()
        InputDWG(BarFileName, BarSecLocationFileName)
    End Sub

    Sub WriteBeamDWG()
        WriteDWG(BeamFileName, BeamSecLocationFileName)
    End Sub

    '20000627 ADD:主梁BAR文件读取
    Sub WriteBeamBarDWG()
        WriteDWG(BarFileName, BarSecLocationFileName)
    End Sub

    ''' <summary>
    ''' Reads fields in exactly the order WriteDWG writes them. Because of On Error Resume Next, a
    ''' failed read leaves that field at its previous value instead of raising an error.
    ''' </summary>
    Private Sub InputDWG(ByVal Filename As String, ByVal SecSuffix As String)

        On Error Resume Next
        Dim i As Integer
        Dim iSecLocationNum As Integer
        Dim sSec As SecSite
        '20000627 MOD:主梁BAR文件读取,文件名改由函数参数取得
        If IO.File.Exists(Filename) Then
            FileOpen(22, Filename, OpenMode.Binary)

            ' VB file positions are 1-based, so this rewinds to the first byte.
            Seek(22, 1)
            FileGetObject(22, VerticalScaleK)
            FileGetObject(22, PlaneScaleK)
            FileGetObject(22, SectionScaleK)
            FileGetObject(22, DrawingBlockString)
            FileGetObject(22, DwgVRange)
            FileGetObject(22, DwgPRange)
            FileGetObject(22, DwgSecRange)
            FileGetObject(22, AutoLayout)
            '20000714 ADD:逐格读取
            FileGetObject(22, SegmentString)
            FileGetObject(22, RectangleSize)
        End If

        '20010102 MOD:梁特殊处理截面使用指定截面读入
        'Sec储存的是BeamSize中的断面ID
        FileGetObject(22, iSecLocationNum)
        ' A count of zero leaves SecLocation unchanged, so it stays Nothing on a fresh object and
        ' the fallback below applies.
        If iSecLocationNum > 0 Then
            SecLocation = New List(Of SecSite)
            For i = 0 To iSecLocationNum - 1
                sSec = New SecSite
                FileGetObject(22, sSec.PierID)
                FileGetObject(22, sSec.LocationX)
                SecLocation.Add(sSec)
            Next
        End If
        FileClose(22)

        If SecLocation Is Nothing Then SecLocation = BeamDwgSet.AutoSecLocation(_BeamSize)

    End Sub

    ''' <summary>
    ''' Builds the default section list: one fixed first entry, then one entry at mid-span for each
    ''' span. For example, SpansL = {30, 40} gives (0,1), (0,15) and (1,20).
    ''' </summary>
    Shared Function AutoSecLocation(ByVal Size As BeamSize) As List(Of SecSite)

        Dim i As Integer
        Dim cSectionLocation As SecSite
        Dim cSectionLocations As List(Of SecSite)

        cSectionLocations = New List(Of SecSite)

        cSectionLocation = New SecSite
        cSectionLocation.PierID = 0
        cSectionLocation.LocationX = 1

        cSectionLocations.Add(cSectionLocation)

        For i = 0 To Size.SpanNum - 1
            cSectionLocation = New SecSite
            cSectionLocation.PierID = i
            cSectionLocation.LocationX = Size.SpansL(i) / 2

            cSectionLocations.Add(cSectionLocation)
        Next

        Return cSectionLocations

    End Function

    Private Sub WriteDWG(ByVal Filename As String, ByVal SecSuffix As String)

        On Error Resume Next
        '20000627 MOD:主梁BAR文件读取,文件名改由函数参数取得
        FileOpen(12, Filename, OpenMode.Binary)

        FilePutObject(12, VerticalScaleK)
        FilePutObject(12, PlaneScaleK)
        FilePutObject(12, SectionScaleK)
        FilePutObject(12, DrawingBlockString)
        FilePutObject(12, DwgVRange)
        FilePutObject(12, DwgPRange)
        FilePutObject(12, DwgSecRange)
        FilePutObject(12, AutoLayout)
        '20000714 ADD:逐格读取
        FilePutObject(12, SegmentString)

        FilePutObject(12, RectangleSize)

        Dim i As Integer
        Dim iSecLocationNum As Integer

        ' Writes zero when the list is Nothing or empty. On the next load, a fresh object then
        ' falls back to AutoSecLocation.
        iSecLocationNum = 0
        If SecLocation IsNot Nothing Then
            If SecLocation.Count > 0 Then iSecLocationNum = SecLocation.Count
        End If

        FilePutObject(12, iSecLocationNum)
        Dim sSec As SecSite
        If iSecLocationNum > 0 Then
            For i = 0 To iSecLocationNum - 1
                sSec = SecLocation(i)
                FilePutObject(12, sSec.PierID)
                FilePutObject(12, sSec.LocationX)
            Next
        End If

        FileClose(12)

    End Sub

    ''' <summary>
    ''' Returns parallel arrays: Xi(k) and Xj(k) are the start and end of drawing range k, and
    ''' RangeString(k) is its label. Outside the per-span and per-segment modes, RangeString keeps
    ''' one unassigned element.
    ''' </summary>
    Public Sub GetDrawingRange(ByVal Datas As Datas, ByRef RangeString() As String, ByRef Xi() As Double, ByRef Xj() As Double)

        ReDim RangeString(0)
        Dim n As BeamSize = Datas.SizeData

        Dim i As Integer
        If DwgVRange = DrawingVerticalRange.全绘 Then
            ReDim Xi(0)
            ReDim Xj(0)
            Xi(0) = 0
            ' Whole length runs from 0 to SumL; for example, SumL = 100 gives 0 to 100, and the
            ' half mode below gives 0 to 50.
            Xj(0) = n.SumL

        ElseIf DwgVRange = DrawingVerticalRange.绘纵向一半 Then
            ReDim Xi(0)
            ReDim Xj(0)
            Xi(0) = 0
            Xj(0) = n.SumL / 2

        ElseIf DwgVRange = DrawingVerticalRange.分跨绘 Then
            ' One range per span, taken from the span's own start and end X.
            ReDim Xi(n.SpanNum - 1)
            ReDim Xj(n.SpanNum - 1)
            For i = 0 To n.SpanNum - 1
                Xi(i) = n.SpanXI(i)
                Xj(i) = n.SpanXJ(i)
            Next
            ReDim RangeString(n.SpanNum - 1)
            For i = 0 To n.SpanNum - 1
                ' Labels are zero-based span indices converted to text, so "0", "1", and so on.
                RangeString(i) = i
            Next

            '20000720 ADD:逐格绘
        ElseIf DwgVRange = DrawingVerticalRange.分段绘 Then

            Dim Seg As Segment = Datas.Segment
            ' ConUnits is read only after GetUnit has been called.
            Seg.GetUnit()
            ' Each item of SegmentString becomes one drawing range, and its text is kept as the
            ' range label.
            RangeString = Maths.Array.ApartString(SegmentString, True)

            Dim sa As Integer
            Dim sb As Integer

            ReDim Xi(UBound(RangeString))
            ReDim Xj(UBound(RangeString))

            For i = 0 To UBound(RangeString)
                GetXiXj(RangeString(i), sa, sb)
                ' Limits unit numbers to 1 through the unit count before indexing from zero. With
                ' 5 units, "3-9" becomes 3 and 5, so the range runs from ConUnits(2).LeftX to
                ' ConUnits(4).RightX.
                If sa > UBound(Seg.ConUnits) + 1 Then sa = UBound(Seg.ConUnits) + 1
                If sb > UBound(Seg.ConUnits) + 1 Then sb = UBound(Seg.ConUnits) + 1
                If sa <= 0 Then sa = 1
                If sb <= 0 Then sb = 1
                Xi(i) = Seg.ConUnits(sa - 1).LeftX
                Xj(i) = Seg.ConUnits(sb - 1).RightX

            Next

        End If

    End Sub

    ''' <summary>
    ''' Uses this object's SecLocation and stores the results in SecX and SecIndex.
    ''' </summary>
    Public Sub GetSecX(ByVal Size As BeamSize)

        GetSecX(Size, SecLocation, DwgLeftSection, DwgRightSection, SecX, SecIndex)

    End Sub

    Public Shared Sub GetSecX(ByVal Size As BeamSize, ByVal SecLocation As List(Of SecSite), _
                              ByVal LeftDwg As Boolean, ByVal RightDwg As Boolean, _
                              ByRef SecX() As Double, ByRef SecID() As String)

        ' Clears the outputs first so that results from an earlier call never remain.
        SecX = Nothing
        SecID = Nothing

        Dim i As Integer
        Dim tempX() As Double

        ' With no section list, both outputs stay Nothing.
        If SecLocation Is Nothing Then Exit Sub

        For i = 0 To SecLocation.Count - 1
            ' A single site may give several X values, and these are appended in list order.
            tempX = SecSite.GetXi(Size, SecLocation(i).PierID, SecLocation(i).LocationX)
            SecX = Maths.Array.AddArray(SecX, tempX)
        Next

        If SecX IsNot Nothing Then

            ' Labels count from 1 across all collected values. For example, sites giving 1 and 2
            ' positions produce labels "1", "2" and "3".
            ReDim SecID(UBound(SecX))
            For i = 0 To UBound(SecX)
                SecID(i) = i + 1
            Next

        End If

    End Sub

    ''' <summary>
    ''' Splits at the first hyphen. "4" gives 4 and 4, and "2-5" gives 2 and 5, with the text
    ''' converted by implicit VB conversion.
    ''' </summary>
    Private Sub GetXiXj(ByVal s As String, ByRef i As Integer, ByRef j As Integer)
        Dim iHy As Char
        Dim a As Integer
        Dim iPos As Integer = 0
        For a = 1 To Len(s)
            iHy = Mid(s, a, 1)
            If iHy = "-" Then
                iPos = a
                Exit For
            End If
        Next
        If iPos = 0 Then
            i = s
            j = s
        Else
            i = Left(s, iPos - 1)
            j = Right(s, Len(s) - iPos)
        End If
        ' Zero is raised to 1. Negative values pass through here and are raised to 1 by the
        ' caller's check.
        If i = 0 Then i = 1
        If j = 0 Then j = 1
    End Sub

End Class
