Imports DataIO

''' <summary>
''' 平面线路输入
''' </summary>
Public Class WeiDiCross
    Dim RouteMain As RouteMain
    Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    Public Sub New()
    End Sub

    ''' <summary>
    ''' 平面输出线路读入
    ''' </summary>
    Friend Function ReadRoute(ByVal RouteFileName As String) As List(Of String)()
        ' Or evaluates both tests, but an empty name also fails IO.File.Exists, so an empty or
        ' missing path returns Nothing before any file channel is opened.
        If RouteFileName = "" Or Not IO.File.Exists(RouteFileName) Then Return Nothing
        ' While the section data loads, a statement that raises an error is skipped and execution
        ' carries on.
        On Error Resume Next

        ' The section data must be loaded with Input before the loop, because every data line
        ' queries its separator width by radius.
        Dim RouteSection As New RouteSection(RouteMain)
        RouteSection.Input()
        On Error GoTo ReadFailed

        Dim Share() As String
        Dim Ri, Ls1, Ls2 As Double
        ' Starts with room for 10001 records (indices 0 to 10000), grows when full and is trimmed
        ' to the real count after the loop.
        Dim RouteAll(10000) As List(Of String)
        Dim i As Integer = 0
        Dim m_StrLine As String = ""

        ' File number 1 is fixed, and the readers in this document close it before returning.
        Microsoft.VisualBasic.FileOpen(1, RouteFileName, OpenMode.Input)
        Do Until EOF(1)
            m_StrLine = LineInput(1)
            Share = Maths.Array.ApartString(m_StrLine, False)
            ' Lines with fewer than five fields, such as headers or blank lines, produce no
            ' record.
            If (Share Is Nothing OrElse Share.Length < 5) Then Continue Do
            Ri = Share(3)
            ' The same separator width is used with both signs, giving offsets that are symmetric
            ' about the centreline; a width of 2 yields -2 and 2.
            Ls1 = -RouteSection.GetLeftCenterSeparatorWidth(Ri)
            Ls2 = RouteSection.GetLeftCenterSeparatorWidth(Ri)

            ' Each record holds seven strings: radius, left offset, right offset, X from field 2,
            ' Y from field 4, then the constants "180" and "1".
            If i > UBound(RouteAll) Then ReDim Preserve RouteAll(UBound(RouteAll) * 2 + 1)
            RouteAll(i) = New List(Of String)
            RouteAll(i).Add(Ri)
            RouteAll(i).Add(Ls1)
            RouteAll(i).Add(Ls2)
            RouteAll(i).Add(Share(2)) '坐标X
            RouteAll(i).Add(Share(4)) '坐标Y
            RouteAll(i).Add("180") '常数
            RouteAll(i).Add("1") '运行方向
            i += 1
        Loop

        ' With no accepted lines the result is Nothing, so callers cannot tell an empty file from
        ' a missing one.
        If i > 0 Then
            ReDim Preserve RouteAll(i - 1)
        Else
            RouteAll = Nothing
        End If

        FileClose(1)
        Return RouteAll
ReadFailed:
        FileClose(1)
        Return Nothing
    End Function

End Class

''' <summary>
''' DMX路线输入
''' </summary>
Public Class WeiDiDMX
    ''' <summary>
    ''' DMX文件输入
    ''' </summary>
    Friend Shared Function ReadRoute(ByVal RouteFileName As String) As List(Of String)()
        ' Unlike the cross-section reader, this one is shared and needs no route context, because
        ' it reads only coordinates.
        If RouteFileName = "" Or Not IO.File.Exists(RouteFileName) Then Return Nothing 'DMX
        On Error Resume Next
        Dim Share() As String
        Dim RouteAll(10000) As List(Of String)
        Dim i As Integer = 0
        Dim m_StrLine As String = ""
        Microsoft.VisualBasic.FileOpen(1, RouteFileName, OpenMode.Input)
        Do Until EOF(1)
            m_StrLine = LineInput(1)
            Share = Maths.Array.ApartString(m_StrLine, False)
            ' A line needs at least two fields, and the first two must both be non-empty.
            If (Share.Length <= 1 OrElse Not (Share(0) <> "" And Share(1) <> "")) Then Continue Do
            If i > UBound(RouteAll) Then ReDim Preserve RouteAll(UBound(RouteAll) * 2 + 1)
            RouteAll(i) = New List(Of String)
            ' Each record is a 1-based sequence number followed by X (field 0) and Y (field 1).
            RouteAll(i).Add(i + 1)
            RouteAll(i).Add(Share(0)) '坐标X
            RouteAll(i).Add(Share(1)) '坐标Y
            i += 1
        Loop
        If i > 0 Then
            ReDim Preserve RouteAll(i - 1)
        Else
            RouteAll = Nothing
        End If

        FileClose(1)
        Return RouteAll
    End Function

End Class

''' <summary>
''' PlaneA格式
''' </summary>
Public Class WeiDiPlaneA
    ''' <summary>
    ''' PlaneA格式平面数据输入
    ''' </summary>
    Friend Shared Sub Random(ByVal ROdFileName As String, ByRef AllData As List(Of String), ByRef RouteAll() As List(Of String))
        ' Both outputs are cleared first, so a missing file leaves the caller with Nothing in
        ' each.
        AllData = Nothing
        RouteAll = Nothing
        If ROdFileName = "" Or Not IO.File.Exists(ROdFileName) Then Return
        On Error GoTo ReadFailed
        AllData = New List(Of String)
        Dim Share() As String
        Dim aData As DataCenterTypeA
        Dim i As Integer
        Dim MetasequoiaPoint() As String
        Dim m_StrLine As String = ""
        Dim GdNum As Integer 'JD的个数

        Microsoft.VisualBasic.FileOpen(1, ROdFileName, OpenMode.Input)

        ' The first line is skipped; the second carries the JD count in field 0 and the start
        ' chainage in field 1.
        m_StrLine = LineInput(1)
        m_StrLine = LineInput(1)

        Share = Maths.Array.ApartString(m_StrLine, False)
        GdNum = Share(0)

        ' The start chainage, rounded to three decimals, is the only value returned in AllData.
        Dim LcZh01 As Double = FormatNumber(Share(1), 3)
        AllData.Add(LcZh01)

        ' With zero JDs the caller gets the chainage in AllData and Nothing in RouteAll.
        If GdNum = 0 Then
            FileClose(1)
            Return
        End If
        ReDim RouteAll(GdNum - 1)

        '收取
        aData = New DataCenterTypeA
        aData.JdNum = GdNum
        ReDim aData.JDPt(GdNum - 1)
        ReDim aData.LsI(GdNum - 1)
        ReDim aData.LsJ(GdNum - 1)
        ReDim aData.Ri(GdNum - 1)
        ReDim aData.StartR(GdNum - 1)
        ReDim aData.EndR(GdNum - 1)

        ' The third line gives the first JD's coordinates, with field 4 stored in Pt(0) and field
        ' 3 in Pt(1).
        m_StrLine = LineInput(1)
        Share = Maths.Array.ApartString(m_StrLine, False)
        aData.JDPt(0) = New Entity.Point
        aData.JDPt(0).Pt(0) = Share(4) '坐标:Y
        aData.JDPt(0).Pt(1) = Share(3) '坐标:X

        m_StrLine = LineInput(1)
        m_StrLine = LineInput(1)
        m_StrLine = LineInput(1)

        ReDim MetasequoiaPoint(15)
        ' Each JD takes a nine-line block, and every JD but the last adds six more lines, two of
        ' which describe the next JD; for three JDs that is 15 + 15 + 9 = 39 lines.
        For i = 0 To GdNum - 1
            MetasequoiaPoint(0) = LineInput(1)
            MetasequoiaPoint(1) = LineInput(1)
            MetasequoiaPoint(2) = LineInput(1)
            MetasequoiaPoint(3) = LineInput(1)
            MetasequoiaPoint(4) = LineInput(1)
            MetasequoiaPoint(5) = LineInput(1)
            MetasequoiaPoint(6) = LineInput(1)
            MetasequoiaPoint(7) = LineInput(1)
            MetasequoiaPoint(8) = LineInput(1)
            If i < GdNum - 1 Then
                MetasequoiaPoint(9) = LineInput(1)
                MetasequoiaPoint(10) = LineInput(1)
                MetasequoiaPoint(11) = LineInput(1)
                MetasequoiaPoint(12) = LineInput(1)
                MetasequoiaPoint(13) = LineInput(1)
                MetasequoiaPoint(14) = LineInput(1)

                Share = Maths.Array.ApartString(MetasequoiaPoint(11), False)
                aData.JDPt(i + 1) = New Entity.Point
                aData.JDPt(i + 1).Pt(0) = FormatNumber(Share(4), 4)
                aData.JDPt(i + 1).Pt(1) = FormatNumber(Share(3), 4)
                Share = Maths.Array.ApartString(MetasequoiaPoint(12), False)
                aData.LsI(i + 1) = FormatNumber(Share(1), 4)
                aData.StartR(i + 1) = FormatNumber(Share(2), 4)
                aData.Ri(i + 1) = FormatNumber(Share(4), 5)

                aData.LsJ(i + 1) = FormatNumber(Share(8), 4)
                aData.EndR(i + 1) = FormatNumber(Share(9), 4)

                ' A radius of 9999 is replaced by 999999 on both ends.
                If aData.StartR(i + 1) = 9999 Then aData.StartR(i + 1) = 999999
                If aData.EndR(i + 1) = 9999 Then aData.EndR(i + 1) = 999999
            End If
        Next

        ' Curve values are written only from index 1, so the first record's radius and transition
        ' entries keep whatever the freshly sized arrays hold.
        For i = 0 To GdNum - 1
            RouteAll(i) = New List(Of String)
            RouteAll(i).Add(i + 1)
            ' Each record holds eight values: number, Pt(0), Pt(1), start radius, start
            ' transition, radius, end transition and end radius.
            RouteAll(i).Add(aData.JDPt(i).Pt(0)) '坐标X
            RouteAll(i).Add(aData.JDPt(i).Pt(1)) '坐标Y
            RouteAll(i).Add(aData.StartR(i)) '起点半径
            RouteAll(i).Add(aData.LsI(i)) '起点缓长
            RouteAll(i).Add(aData.Ri(i)) '值
            RouteAll(i).Add(aData.LsJ(i)) '终点缓长
            RouteAll(i).Add(aData.EndR(i)) '半径
        Next

        FileClose(1)
        Exit Sub
ReadFailed:
        If Not TypeOf Err.GetException() Is IO.EndOfStreamException Then Resume Next
        FileClose(1)
        AllData = Nothing
        RouteAll = Nothing
    End Sub
End Class

''' <summary>
''' PlaneB格式
''' </summary>
Public Class WeiDiPlaneB
    Friend Shared Sub Random(ByVal ROdFileName As String, ByRef AllData As List(Of String), ByRef RouteAll() As List(Of String))
        AllData = Nothing
        RouteAll = Nothing


        If ROdFileName = "" Or Not IO.File.Exists(ROdFileName) Then Return
        On Error GoTo ReadFailed

        AllData = New List(Of String)

        Dim m_StrLine As String = ""
        Dim i, GdNum As Integer '切线、弯道数量
        Dim MetasequoiaPoint1 As String 'r Right,d in
        Dim MetasequoiaPoint2 As String 'c xy
        Dim MetasequoiaPoint3 As String 'l Left,d in
        Dim bData As DataCenterTypeB
        Dim Dim02 As Double
        Dim Dim03() As Double
        Dim Dim04() As Double
        Dim sglCalculateProcess As Double
        Dim sglRouteLength As Double


        Microsoft.VisualBasic.FileOpen(1, ROdFileName, OpenMode.Input)
        bData = New DataCenterTypeB

        ' As in the PlaneA layout, only the second line's field 0, the curve count, is used from
        ' the header.
        m_StrLine = LineInput(1)
        m_StrLine = LineInput(1)

        Dim strs() As String = Maths.Array.ApartString(m_StrLine, False)
        GdNum = strs(0)
        If GdNum = 0 Then
            FileClose(1)
            Return
        End If

        ReDim RouteAll(GdNum - 1)

        bData = New DataCenterTypeB

        bData.CurveNum = GdNum '线路曲线个数
        ReDim bData.Ri(GdNum - 1) '上半径
        ReDim bData.Rj(GdNum - 1) '下半径
        ReDim bData.TurnLeft(GdNum - 1) '转向
        ReDim bData.Length(GdNum - 1) '曲线长
        ReDim bData.EndK(GdNum - 1) '曲线终点里程
        ReDim bData.StartPt(2) '起点坐标
        ReDim Dim03(2)
        ReDim Dim04(2)
        ' A third header line is skipped; after it, each curve takes exactly three lines.
        m_StrLine = LineInput(1)
        For i = 0 To GdNum - 1
            MetasequoiaPoint1 = LineInput(1)
            MetasequoiaPoint2 = LineInput(1)
            MetasequoiaPoint3 = LineInput(1)

            '曲线必要信息采集
            strs = Maths.Array.ApartString(MetasequoiaPoint1, False)
            ' The sign of field 0 gives the turn direction, and a negative value marks a left
            ' turn.
            Dim02 = strs(0)
            bData.Ri(i) = strs(4)
            bData.Rj(i) = strs(5)
            ' As in PlaneA, a radius of 9999 is replaced by 999999.
            If bData.Ri(i) = 9999 Then bData.Ri(i) = 999999
            If bData.Rj(i) = 9999 Then bData.Rj(i) = 999999
            bData.TurnLeft(i) = False
            If Dim02 < 0 Then bData.TurnLeft(i) = True '判断转向

            '起点坐标
            If i = 0 Then
                strs = Maths.Array.ApartString(MetasequoiaPoint2, False)
                Dim03(0) = strs(1) 'Y
                Dim03(1) = strs(0) 'x
                Dim04(0) = strs(3) '弯道终点坐标Y
                Dim04(1) = strs(2) '弯道终点坐标X
                sglCalculateProcess = Maths.Geometry.Angle(Dim03, Dim04)
                ' Dividing by Atan(1) and then by 4 divides by π, so this converts radians to
                ' degrees; for example, 0.5 becomes 28.64788976 after rounding to eight decimals.
                sglCalculateProcess = sglCalculateProcess * 180 / Math.Atan(1) / 4
                sglCalculateProcess = FormatNumber(sglCalculateProcess, 8)
                bData.StartPt = [Dim03].Clone
                bData.StartAngle = sglCalculateProcess
            End If

            strs = Maths.Array.ApartString(MetasequoiaPoint3, False)

            If i = 0 Then
                sglRouteLength = FormatNumber(strs(0), 3)
            End If
            ' The curve length is the end chainage minus the start chainage; for example, 1250.5 −
            ' 1000 gives 250.5.
            bData.Length(i) = FormatNumber(strs(1) - strs(0), 4) '曲线长度
            bData.EndK(i) = FormatNumber(strs(1), 3) '当前曲线终点里程
        Next

        ' AllData receives the two start-point components in stored order, followed by the start
        ' angle in degrees.
        AllData.Add(bData.StartPt(0))
        AllData.Add(bData.StartPt(1))
        AllData.Add(bData.StartAngle)

        ReDim RouteAll(bData.CurveNum - 1)
        ' Each record holds the curve number, start radius, end radius and length, then 1 for a
        ' left turn or 0 otherwise.
        For i = 0 To bData.CurveNum - 1
            RouteAll(i) = New List(Of String)
            RouteAll(i).Add(i + 1)
            RouteAll(i).Add(bData.Ri(i)) '起点半径
            RouteAll(i).Add(bData.Rj(i)) '终点半径
            RouteAll(i).Add(bData.Length(i)) '长度
            If bData.TurnLeft(i) = True Then
                RouteAll(i).Add(1) '转向
            Else
                RouteAll(i).Add(0)
            End If
        Next

        FileClose(1)
        Exit Sub
ReadFailed:
        If Not TypeOf Err.GetException() Is IO.EndOfStreamException Then Resume Next
        FileClose(1)
        AllData = Nothing
        RouteAll = Nothing
    End Sub

End Class
