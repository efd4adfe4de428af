Imports System.Math
Imports System.Windows.Forms
Imports Maths.Geometry
Imports CadDxf
Imports DataIO
Imports SystemData
Imports BeamData
Imports Table
Imports Entity

'对外主程序
Public Class Main
    ''' <summary>
    ''' Route geometry data loaded by DealData; the pier-bottom plan uses it to place piers,
    ''' while the pile plan and support drawing load their own copy.
    ''' </summary>
    Private RouteVatical As RouteVatical
    Private MySys As SystemData.Datas
    Private GroundDatas As DataGround
    Private DrawingSetting As SetDwg
    ''' <summary>
    ''' Shared entity collector: DealData replaces it with an empty list, the border and
    ''' drawings add entities to it, and OutDxf writes everything it holds.
    ''' </summary>
    Private sList As List
    Private Boder As Border
    Private RouteMain As RouteMain
    Private FatherPanel As Panel
    ''' <summary>
    ''' Zero until ScaleK is assigned, which the ScaleK getter reads as a 1:1000 scale.
    ''' </summary>
    Private MyScaleK As Double
    Private Datas As DataIO.Datas


    Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    '比例尺分母
    Public Property ScaleK As Double
        Get
            ' An unset scale falls back to 1000, so every ScaleK/1000 factor below is 1 unless
            ' a caller sets another scale.
            If MyScaleK = 0 Then
                Return 1000
            Else
                Return MyScaleK
            End If
        End Get
        Set(ByVal value As Double)
            MyScaleK = value
        End Set
    End Property

    '整理数据
    Private Sub DealData()
        MySys = New SystemData.Datas(RouteMain.UserID)
        MySys.GetData()
        MySys.DimStyle = GetSysSet.DimStyle
        DrawingSetting = New SetDwg(RouteMain)
        DrawingSetting.Input()
        sList = New List()
        MySys.LongScale = 1
        MySys.PlaneScale = 1
        MySys.SectionScale = 1
        MySys.DrawingType = DrawingTypeID.TYd
        MySys.DimStyle = DimStyleID.TYdScale
        ' Stored as a ratio to the 1:1000 base, e.g. ScaleK 500 gives MySys.ScaleK = 2 and
        ' ScaleK 2000 gives 0.5.
        MySys.ScaleK = 1000 / ScaleK

        ' Created after MySys.GetData because the border block file comes from the loaded
        ' system data.
        Boder = New Border(RouteMain.UserID, MySys.BlockFileID)
        Boder.Input()

        ' The drawing unit follows the border's unit.
        MySys.Unit = Boder.Unit

        Datas = New DataIO.Datas(RouteMain)
        Datas.GetDatas()

    End Sub

    '出总体立面图 
    Public Function DrawingVertical() As String
        Dim Drawing0 As DrawVertical
        Dim Index As Integer
        Dim StartMileK, EndMileK As Double
        Dim OutScale As Double
        Dim Max, Min As Double
        Dim MinPt, MaxPt As Double()
        Dim Sp As SelectedCompose
        Dim PierSites() As PierAltitude

        DealData()
        ' 1 / MySys.ScaleK equals ScaleK/1000, the same factor the plan drawings pass through
        ' K.
        MySys.SetDWG.ScaleDatas(1 / MySys.ScaleK)
        Sp = New SelectedCompose(RouteMain)
        PierSites = Sp.GetPierAltitude(False)
        ' The start is the later of the setting's start minus 10 and the first pier minus 30,
        ' e.g. setting 100 and first pier at 150 give max(90, 120) = 120; PierSites must hold
        ' at least one pier.
        StartMileK = System.Math.Max(CDbl(DrawingSetting.StartMileK) - 10, CDbl(PierSites(0).CenterX) - 30)
        EndMileK = System.Math.Min(CDbl(DrawingSetting.EndMileK) + 10, CDbl(PierSites(UBound(PierSites)).CenterX) + 30)
        Min = 1000000
        Max = -1000000
        ' Max becomes the highest design level over all piers and Min the lowest pile bottom;
        ' these set the vertical extent.
        For Index = 0 To UBound(PierSites)
            Max = System.Math.Max(Max, PierSites(Index).CenterDesignY)
            Min = System.Math.Min(Min, PierSites(Index).PileBottomY)
        Next
        ' The border origin sits left of the start mileage by the margin plus LeftSide at
        ' drawing scale, e.g. LeftSide 25 at ScaleK 1000 gives BaseX0 = StartMileK - 55.
        Boder.BaseX0 = StartMileK - (30 + Boder.LeftSide) * ScaleK / 1000
        Boder.BaseY0 = Max - (Boder.InHeight + Boder.TopSide - 50) * ScaleK / 1000
        OutScale = EndMileK - StartMileK + 80 + Boder.LeftSide + Boder.TopSide
        ' The border length only grows to fit the drawn mileage range and is never reduced.
        If Boder.OutLength < OutScale Then
            Boder.OutLength = OutScale
        End If
        ' Border entities are added before the elevation, so they come first in sList.
        Boder.GetEntity(sList, ScaleK / 1000)

        Drawing0 = New DrawVertical(PierSites, MySys, DrawingSetting)
        Drawing0.Drawing(sList)

        ReDim MinPt(2)
        ReDim MaxPt(2)

        ' The DXF extents span the chosen mileage range horizontally and run from the lowest
        ' pile bottom to the highest design level vertically.
        MinPt(0) = StartMileK
        MinPt(1) = Min
        MaxPt(0) = EndMileK
        MaxPt(1) = Max
        Return OutDxf(MinPt, MaxPt)

    End Function

    '底平面图
    Public Function DrawingPierBottomPlane() As String
        Dim Plane As MainPlane
        Dim K As Double
        Dim Sp As SelectedCompose
        Dim PierSites() As PierAltitude
        '以下为含承台的底平面图
        DealData()
        ' Plan geometry is drawn at 1:1, so MainPlane's K is 1 and its standard text height is
        ' 2, while the display settings are scaled by ScaleK/1000.
        MySys.ScaleK = 1
        K = 1000 / ScaleK
        MySys.SetDWG.ScaleDatas(1 / K)
        '获取所有的墩台位置对象  不含全桥线上的
        Sp = New SelectedCompose(RouteMain)
        PierSites = Sp.GetPierAltitude(False)
        Plane = New MainPlane(MySys, DrawingSetting)
        Plane.DrawingPierBottom(Datas, PierSites, sList)
        Return OutDxf(Plane.MinPt, Plane.MaxPt)
    End Function

    '桩位平面图
    Public Function DrawingBasePilePlane() As String
        Dim CurveData As DataIO.Datas
        Dim Plane As MainPlane
        Dim K As Double
        Dim Sp As SelectedCompose
        Dim PierSites() As PierAltitude
        DealData()
        MySys.ScaleK = 1
        K = 1000 / ScaleK
        MySys.SetDWG.ScaleDatas(1 / K)
        '获取所有的墩台位置对象  不含全桥线上的
        Sp = New SelectedCompose(RouteMain)
        PierSites = Sp.GetPierAltitude(False)

        CurveData = New DataIO.Datas(RouteMain)
        CurveData.GetDatas()

        Plane = New MainPlane(MySys, DrawingSetting)
        Plane.DrawingPile(CurveData, PierSites, sList)
        Return OutDxf(Plane.MinPt, Plane.MaxPt)
    End Function
    '出墩台具体尺寸图  6.8 墩台尺寸图  
    Public Function DrawingSupport() As String
        Dim PierSites() As PierAltitude
        Dim Sp As SelectedCompose
        Dim SphereX As Double
        Dim Plane As SupportPlane
        Dim CurveData As DataIO.Datas


        DealData()
        Sp = New SelectedCompose(RouteMain)
        PierSites = Sp.GetPierAltitude(False)

        CurveData = New DataIO.Datas(RouteMain)
        CurveData.GetDatas()

        ' Horizontal start position for the support drawing, 20 units right of the border's
        ' left side.
        SphereX = Boder.LeftSide + 20

        Plane = New SupportPlane(MySys, RouteMain)
        Plane.Drawing(SphereX, CurveData, PierSites, sList)

        ' No extents are passed for this drawing, so AddDxf receives Nothing for both points.
        Return OutDxf(Nothing, Nothing)
    End Function


    ''' <summary>
    ''' Writes every entity collected in sList to a DXF file named from the user ID and returns
    ''' that file name to the caller.
    ''' </summary>
    Private Function OutDxf(ByVal MinPt As Double(), ByVal MaxPt As Double()) As String
        Dim Dxf As AddDxf
        Dim FileName As String
        Dxf = New AddDxf(MySys, MinPt, MaxPt)
        Dxf.AddList(sList)
        FileName = DataIO.Method.GetDxfFileName(MySys.UserID)
        Dxf.WriteFile(FileName)
        Return FileName
    End Function


End Class
