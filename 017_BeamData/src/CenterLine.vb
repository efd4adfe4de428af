Public Class CenterLine
    ''' <summary>
    ''' Filled by GetCenterLine; they are Nothing until it runs.
    ''' </summary>
    Public CenterCurve As DataIO.Datas, CenterHLine As Entity.Pline

    Private cKind As String, ItemID As String

    Private cDatas As Datas

    Public CenterOffset As List(Of DataIO.OffsetData)

    Private cBeamSite As DataIO.BeamSite

    Private cStartSideAngle As Double, cEndSideAngle As Double, _
            cStartSideBeamWidth As Double, cEndSideBeamWidth As Double, _
            cMileI As Double, cMileJ As Double

    ''' <summary>
    ''' Captures the site's route and direction, but the four side properties must be set before
    ''' GetCenterLine is called, because they widen the center-line range.
    ''' </summary>
    Public Sub New(Datas As Datas, BeamSite As DataIO.BeamSite)
        cDatas = Datas : cBeamSite = BeamSite : cKind = BeamSite.ItemDir : ItemID = BeamSite.RouteID
    End Sub

    Public Property StartSideAngle As Double
        Get
            Return cStartSideAngle
        End Get
        Set(value As Double)
            cStartSideAngle = value
        End Set
    End Property

    Public Property EndSideAngle As Double
        Get
            Return cEndSideAngle
        End Get
        Set(value As Double)
            cEndSideAngle = value
        End Set
    End Property

    Public Property StartSideBeamWidth As Double
        Get
            Return cStartSideBeamWidth
        End Get
        Set(value As Double)
            cStartSideBeamWidth = value
        End Set
    End Property

    Public Property EndSideBeamWidth As Double
        Get
            Return cEndSideBeamWidth
        End Get
        Set(value As Double)
            cEndSideBeamWidth = value
        End Set
    End Property

    Public Property MileI As Double
        Get
            Return cMileI
        End Get
        Set(value As Double)
            cMileI = value
        End Set
    End Property

    Public Property MileJ As Double
        Get
            Return cMileJ
        End Get
        Set(value As Double)
            cMileJ = value
        End Set
    End Property


    ''' <summary>
    ''' Returns False when the clipped range is shorter than the beam or no polyline could be built;
    ''' it still runs to the end and fills CenterOffset, CenterCurve and CenterHLine. It also
    ''' overwrites SEG on the site's shared route data.
    ''' </summary>
    Public Function GetCenterLine()

        Dim RouteData As DataIO.Datas = cBeamSite.RouteData, IsOK As Boolean = True

        ' Angles are in radians (Math.Tan). Each end is widened by the skew run of the beam width
        ' plus 1: a width of 2 at pi/4 gives Si = 3.
        Dim Si = StartSideBeamWidth * Math.Abs(Math.Tan(StartSideAngle)) + 1, Ei = EndSideBeamWidth * Math.Abs(Math.Tan(EndSideAngle)) + 1


        ' The range is clipped to the route. StartX 100, SumL 30 and Si = Ei = 3 give 97 to 133; a
        ' LastMile of 125 gives 97 to 125, a span of 28, which is less than 30 and triggers the
        ' warning below.
        MileI = Math.Max(RouteData.StartMile, cDatas.BeamStartSideX - Si)
        MileJ = Math.Min(RouteData.LastMile, cDatas.BeamStartSideX + cDatas.SizeData.SumL + Ei)

        If MileJ - MileI < cDatas.SizeData.SumL Then
            MsgBox("相邻梁的间隔太近，不能构成有效的梁单元！", 0) : IsOK = False
        End If

        CenterOffset = GetOffset(cBeamSite, MileI, MileJ)
        RouteData.SEG = DataIO.OffsetData.GetRangeSegment(RouteData, MileI, MileJ)
        CenterCurve = New DataIO.Datas
        CenterCurve.RouteMain = cBeamSite.RouteData.RouteMain
        With CenterCurve
            .SEG = RouteData.SEG : .OffData = CenterOffset
        End With

        CenterHLine = Nothing
        If Not RouteData.SEG Is Nothing Then
            ' SegNum is the segment count, one more than the upper bound of the array.
            CenterCurve.SegNum = UBound(CenterCurve.SEG) + 1
            CenterHLine = RouteData.GetPLine(CenterOffset, Nothing)
        End If
        If Not CenterHLine Is Nothing AndAlso Not CenterHLine.Pts Is Nothing Then
            CenterHLine.Layer = "中敦示意線"
            ' This check only warns and leaves IsOK unchanged: with SumL 30, a line shorter than
            ' 27 triggers it.
            If CenterHLine.Length < cDatas.SizeData.SumL * 0.9 Then
                MsgBox("相邻梁的间隔过小，可能不能构成有效的梁单元！", 0)
            End If
        Else
            MsgBox("相邻梁之间的中敦线不能创建！", 0) : IsOK = False
        End If

        Return IsOK
    End Function

    Private Function GetOffset(Site As DataIO.BeamSite, MileI As Double, MileJ As Double) As List(Of DataIO.OffsetData)
        Dim OffsetData As DataIO.OffsetData

        ' When the site has its own offset list and its offsets are not marked equal, that list
        ' object itself is returned, so callers share it with the site.
        If Not Site.CenterOffsetEqual And Not Site.CenterOffset Is Nothing Then GetOffset = Site.CenterOffset : Exit Function

        ' Otherwise builds a two-point offset with the same CenterOffsetD at MileI and at MileJ.
        ' The line type is GB_Circle when LineBeam is set and GB_Line when it is not.
        GetOffset = New List(Of DataIO.OffsetData)
        OffsetData = New DataIO.OffsetData
        OffsetData.MileX = MileI : OffsetData.Ki = MileI
        OffsetData.OffsetD = Site.CenterOffsetD
        If Site.LineBeam Then OffsetData.LineType = DataIO.CurveTypeID.Line Else OffsetData.LineType = DataIO.CurveTypeID.Curve
        GetOffset.Add(OffsetData)

        OffsetData = New DataIO.OffsetData
        OffsetData.MileX = MileJ : OffsetData.Ki = MileJ
        OffsetData.OffsetD = Site.CenterOffsetD
        If Site.LineBeam Then OffsetData.LineType = DataIO.CurveTypeID.Line Else OffsetData.LineType = DataIO.CurveTypeID.Curve
        GetOffset.Add(OffsetData)

    End Function

End Class
