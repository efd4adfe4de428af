Imports Entity
Imports Shape
Imports Maths
''' <summary>
'''桥台
''' </summary>
Public Class AbutmentSec
    ''' <summary>
    ''' Holds the size stations and their segments; after construction its Datas list holds the
    ''' segments that GetMidWallSection and GetWallSolid search.
    ''' </summary>
    Dim DataPlane As AbutmentPlane
    ''' <summary>
    ''' Source of the two front profiles that GetEdge turns into UpLine and DnLine.
    ''' </summary>
    Dim DataFront As PierFront
    ''' <summary>
    ''' Source of the four side profiles that GetEdge turns into LeftLine, RightLine, LeftLineBack
    ''' and RightLineBack.
    ''' </summary>
    Dim DataLateral As AbutmentLateral
    Public Solids As List(Of SolidUnit)
    Public DataMain As PierMain

    ''' <summary>
    ''' Builds every profile and segment up front, so the section and solid methods can be called
    ''' right after construction.
    ''' </summary>
    Public Sub New(ByVal DataMain As PierMain)
        Me.DataMain = DataMain

        DataFront = New PierFront(DataMain)
        DataFront.GetGeometry()
        DataLateral = New AbutmentLateral(DataMain)
        DataLateral.GetGeometry()
        DataPlane = New AbutmentPlane(DataMain)
        ' InputSize fills Datas with raw stations from the size file. GetDatas then pairs
        ' consecutive stations into segments, and the result replaces the station list, so every
        ' later lookup works on segments with Zi above Zj. With no file, Datas stays Nothing and
        ' so does the result.
        DataPlane.InputSize()
        DataPlane.Datas = DataPlane.GetDatas()
        ' GetEdge comes last because it reads the LeftData/RightData profiles that both
        ' GetGeometry calls prepare.
        GetEdge()
    End Sub
  

#Region "绘图 实体"

    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim UpLine As Pline
    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim DnLine As Pline
    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim LeftLine As Pline
    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim RightLine As Pline
    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim LeftLineBack As Pline
    ''' <summary>
    ''' 轮廓线
    ''' </summary>
    Dim RightLineBack As Pline
    ''' <summary>
    ''' Samples each front and side profile with the same 0.1 argument and stores the reversed
    ''' polyline. A profile that yields Nothing leaves its field Nothing. GetDnLine and
    ''' GetColumnSolid check for that, while GetMidWall expects UpLine, LeftLine and RightLine to be
    ''' set.
    ''' </summary>
    Private Sub GetEdge()
        Dim pLine As Pline

        pLine = Me.DataFront.LeftData.GetPLine(0.1)
        If Not pLine Is Nothing Then UpLine = pLine.Opposite()
        pLine = Me.DataFront.RightData.GetPLine(0.1)
        If Not pLine Is Nothing Then DnLine = pLine.Opposite()
        pLine = Me.DataLateral.LeftData.GetPLine(0.1)
        If Not pLine Is Nothing Then LeftLine = pLine.Opposite()
        pLine = Me.DataLateral.RightData.GetPLine(0.1)
        If Not pLine Is Nothing Then RightLine = pLine.Opposite()
        pLine = Me.DataLateral.LeftDataA.GetPLine(0.1)
        If Not pLine Is Nothing Then LeftLineBack = pLine.Opposite()
        pLine = Me.DataLateral.RightDataA.GetPLine(0.1)
        If Not pLine Is Nothing Then RightLineBack = pLine.Opposite()
    End Sub
  
    ''' <summary>
    ''' 获取截面轮廓
    ''' </summary>
    ''' <returns>轮廓线</returns>
    Public Function GetMidSection(ByVal Yi As Double) As List(Of Pline)
        Dim UpWall As Curve = Nothing
        Dim DnWall As Pline
        Dim UpSlabColumn As Pline
        Dim RtnValue As List(Of Pline)

        ' The section at Yi is the outer rectangle from GetDnLine joined with the wall outline of
        ' the segment containing Yi. When no segment contains Yi, the wall part is Nothing and
        ' Wind returns just the closed rectangle.
        DnWall = GetDnLine(Yi)
        UpSlabColumn = GetMidWallSection(Yi)

        RtnValue = New List(Of Pline)
        RtnValue.Add(Wind(UpSlabColumn, DnWall))
        Return RtnValue
    End Function


    ''' <summary>
    ''' Joins two closed outlines into one ring: DnLine's points without its closing point, then
    ''' UpLine's points without its first, then the first point again. Example: a 5-point closed
    ''' rectangle and a 9-point wall outline give 4 + 8 + 1 = 13 points.
    ''' </summary>
    Private Function Wind(ByVal UpLine As Pline, ByVal DnLine As Pline) As Pline
        Dim RtnValue As Pline
        Dim Cnt As Integer

        RtnValue = New Pline
        If Not DnLine Is Nothing Then
            For Cnt = 0 To DnLine.Pts.Count - 2
                RtnValue.Pts.Add(DnLine.Pts(Cnt))
            Next
        End If


        ' A wall outline whose PtNum is zero adds nothing.
        If Not UpLine Is Nothing AndAlso UpLine.PtNum > 0 Then
            For Cnt = 1 To UpLine.Pts.Count - 1
                RtnValue.Pts.Add(UpLine.Pts(Cnt))
            Next
        End If
        RtnValue.Pts.Add(RtnValue.Pts(0))

        Return RtnValue
    End Function

    ''' <summary>
    ''' 获取墩柱横截面边界
    ''' </summary>
    Public Function GetMidWallSection(ByVal Yi As Double) As Pline
        Dim RtnValue As Pline
        Dim Cnt As Integer

        RtnValue = Nothing
        If Me.DataPlane Is Nothing OrElse DataPlane.Datas Is Nothing Then
            Return Nothing
        End If

        ' Linear search for the first segment with Zj <= Yi <= Zi. A Yi on a shared boundary goes
        ' to the earlier segment, and a Yi outside every segment leaves the result Nothing.
        For Cnt = 0 To Me.DataPlane.Datas.Count - 1
            If Yi >= DataPlane.Datas(Cnt).Zj And Yi <= DataPlane.Datas(Cnt).Zi Then
                RtnValue = GetMidWall(Yi, DataPlane.Datas(Cnt))
                Exit For
            End If
        Next
        Return RtnValue
    End Function

    ''' <summary>
    ''' 获取桥墩Y向截面边界
    ''' </summary>
    ''' <returns>实体组，加入相邻两个截面后组成实体</returns>
    Public Function GetWallSolid() As List(Of SolidUnit)()
        ' Returns one solid list per segment, indexed like DataPlane.Datas, or Nothing when there
        ' are no segments.
        Dim Cnt As Integer
        Dim RtnValue As List(Of SolidUnit)()

        If DataPlane.Datas Is Nothing OrElse DataPlane.Datas.Count = 0 Then Return Nothing
        ReDim RtnValue(DataPlane.Datas.Count - 1)
        For Cnt = 0 To DataPlane.Datas.Count - 1
            RtnValue(Cnt) = GetWallSolid(DataPlane.Datas(Cnt))
        Next
        Return RtnValue
    End Function

    ''' <summary>
    ''' Stacks solids for the GetDnLine rectangle between levels from GetDivideZi. The range runs
    ''' from the lower of the back profiles' Pt2 second coordinates to the lower of their Pt1 second
    ''' coordinates.
    ''' </summary>
    Public Function GetColumnSolid() As List(Of SolidUnit)
        Dim Zs() As Double
        Dim Cnt As Integer
        Dim PL1, PL2 As Pline
        Dim SolidID As SolidUnit
        Dim RtnValue As List(Of SolidUnit)
        Dim Zi, Zj As Double

        If LeftLineBack Is Nothing Or RightLineBack Is Nothing Then Return Nothing

        Zj = Math.Min(LeftLineBack.Pt2(1), RightLineBack.Pt2(1))
        Zi = Math.Min(LeftLineBack.Pt1(1), RightLineBack.Pt1(1))
        Zs = PierSolid.GetDivideZi(Nothing, DnLine, LeftLineBack, RightLineBack, Nothing, Nothing, Nothing, 0.00005, Zj, Zi)
        RtnValue = New List(Of SolidUnit)
        ' n division levels give n - 1 solids. Each solid is lofted between two outlines sampled
        ' 0.0001 off its two levels, in opposite directions. A single level gives an empty list.
        For Cnt = 0 To UBound(Zs) - 1
            PL1 = GetDnLine(Zs(Cnt) - 0.0001)
            PL2 = GetDnLine(Zs(Cnt + 1) + 0.0001)
            SolidID = New SolidUnit(PL1, PL2, Zs(Cnt), Zs(Cnt + 1), 0, 0)
            RtnValue.Add(SolidID)
        Next
        Return RtnValue
    End Function

    ''' <summary>
    ''' Same stacking as GetColumnSolid, but for one segment's wall outline. The division levels
    ''' come from the UpLine front profile and the LeftLine/RightLine side profiles over the
    ''' segment's Zi..Zj range.
    ''' </summary>
    Private Function GetWallSolid(ByVal Data As RegionU) As List(Of SolidUnit)
        Dim Zs() As Double
        Dim Cnt As Integer
        Dim PL1, PL2 As Pline
        Dim SolidID As SolidUnit
        Dim RtnValue As List(Of SolidUnit)

        Zs = PierSolid.GetDivideZi(UpLine, Nothing, LeftLine, RightLine, Nothing, Nothing, Nothing, 0.00005, Data.Zi, Data.Zj)
        RtnValue = New List(Of SolidUnit)
        For Cnt = 0 To UBound(Zs) - 1
            PL1 = GetMidWall(Zs(Cnt) - 0.0001, Data)
            PL2 = GetMidWall(Zs(Cnt + 1) + 0.0001, Data)
            SolidID = New SolidUnit(PL1, PL2, Zs(Cnt), Zs(Cnt + 1), 0, 0)
            RtnValue.Add(SolidID)
        Next
        Return RtnValue
    End Function


    ''' <summary>
    ''' 给定Y坐标,获取墩柱下轮廓(不考虑出口坡度)
    ''' </summary>
    Friend Function GetDnLine(ByVal Yi As Double) As Pline
        Dim X As Double
        Dim Y As Double
        Dim RtnValue As Pline
        Dim Pt As Point
        Dim XRight As Double
        Dim XLeft As Double

        X = 0
        If Not (DnLine Is Nothing) Then XRight = DnLine.GetMidXFromY(Yi)
        If Not (LeftLineBack Is Nothing) Then XLeft = LeftLineBack.GetMidXFromY(Yi)
        If Not (RightLineBack Is Nothing) Then Y = RightLineBack.GetMidXFromY(Yi)

        RtnValue = New Pline
        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = XLeft
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = XLeft
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        ' Repeating the first point closes the ring; Wind relies on this when it drops that last
        ' point.
        RtnValue.Pts.Add(RtnValue.Pts(0))
        Return RtnValue
    End Function

    ''' <summary>
    ''' Eight-point closed wall outline at height Yi within one segment. XRight comes from UpLine,
    ''' and the outer edges come from LeftLine and RightLine. The interpolated wall widths move the
    ''' inner edges in from these, and MidWidth sets the inner edge's negative X.
    ''' </summary>
    Friend Function GetMidWall(ByVal Yi As Double, ByVal Data As RegionU) As Pline
        Dim RightTopWidth As Double
        Dim LeftBottomWidth As Double
        Dim LeftTopWidth As Double
        Dim RightBottomWidth As Double
        Dim LParam As Double
        Dim MidWidth As Double
        Dim RtnValue As Pline
        Dim Pt As Point
        Dim X As Double
        Dim Y As Double
        Dim XRight As Double
        Dim YDn As Double

        LParam = (Yi - Data.Zi) / (Data.Zj - Data.Zi)
        MidWidth = Data.MidWidthI + (Data.MidWidthJ - Data.MidWidthI) * LParam
        LeftBottomWidth = Data.LeftWallWidthI0 + (Data.LeftWallWidthJ0 - Data.LeftWallWidthI0) * LParam
        LeftTopWidth = Data.LeftWallWidthI1 + (Data.LeftWallWidthJ1 - Data.LeftWallWidthI1) * LParam
        RightBottomWidth = Data.RightWallWidthI0 + (Data.RightWallWidthJ0 - Data.RightWallWidthI0) * LParam
        RightTopWidth = Data.RightWallWidthI1 + (Data.RightWallWidthJ1 - Data.RightWallWidthI1) * LParam

        ' These lookups need UpLine, LeftLine and RightLine set by GetEdge.
        XRight = UpLine.GetMidXFromY(Yi)
        X = 0
        YDn = LeftLine.GetMidXFromY(Yi)
        Y = RightLine.GetMidXFromY(Yi)

        RtnValue = New Pline
        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = YDn
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        ' On the right side, the bottom width applies at X = XRight and the top width at X =
        ' -|MidWidth|, and the left side does the same.
        Pt.Pt(1) = Y - RightBottomWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        ' Math.Abs keeps the inner edge at negative X whatever the sign of the stored mid widths.
        Pt.Pt(0) = -Math.Abs(MidWidth)
        Pt.Pt(1) = Y - RightTopWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = -Math.Abs(MidWidth)
        Pt.Pt(1) = YDn + LeftTopWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = YDn + LeftBottomWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = YDn
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        RtnValue.Pts.Add(RtnValue.Pts(0))
        Return RtnValue
    End Function

    ''' <summary>
    ''' Builds the same outline as GetMidWall from the same inputs.
    ''' </summary>
    Friend Function GetMidWallLeft(ByVal Yi As Double, ByVal Data As RegionU) As Pline
        Dim RightTopWidth As Double
        Dim LeftBottomWidth As Double
        Dim LeftTopWidth As Double
        Dim RightBottomWidth As Double
        Dim LParam As Double
        Dim MidWidth As Double
        Dim RtnValue As Pline
        Dim Pt As Point
        Dim X As Double
        Dim Y As Double
        Dim XRight As Double
        Dim YDn As Double

        LParam = (Yi - Data.Zi) / (Data.Zj - Data.Zi)
        MidWidth = Data.MidWidthI + (Data.MidWidthJ - Data.MidWidthI) * LParam
        LeftBottomWidth = Data.LeftWallWidthI0 + (Data.LeftWallWidthJ0 - Data.LeftWallWidthI0) * LParam
        LeftTopWidth = Data.LeftWallWidthI1 + (Data.LeftWallWidthJ1 - Data.LeftWallWidthI1) * LParam
        RightBottomWidth = Data.RightWallWidthI0 + (Data.RightWallWidthJ0 - Data.RightWallWidthI0) * LParam
        RightTopWidth = Data.RightWallWidthI1 + (Data.RightWallWidthJ1 - Data.RightWallWidthI1) * LParam

        XRight = UpLine.GetMidXFromY(Yi)
        X = 0
        YDn = LeftLine.GetMidXFromY(Yi)
        Y = RightLine.GetMidXFromY(Yi)

        RtnValue = New Pline
        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = YDn
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = X
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = Y
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = Y - RightBottomWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = -Math.Abs(MidWidth)
        Pt.Pt(1) = Y - RightTopWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = -Math.Abs(MidWidth)
        Pt.Pt(1) = YDn + LeftTopWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = YDn + LeftBottomWidth
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = XRight
        Pt.Pt(1) = YDn
        Pt.Pt(2) = Yi
        RtnValue.Pts.Add(Pt)

        RtnValue.Pts.Add(RtnValue.Pts(0))
        Return RtnValue
    End Function


#End Region

End Class
