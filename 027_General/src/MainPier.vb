Imports DataIO
Imports BeamData
Imports Entity
Imports SystemData
Imports CadDxf

''' <summary>
''' Builds one DXF drawing sheet for a set of piers or an abutment. The constructor loads the
''' system data and runs GetInfomations, which reads the cross-section, beam, ground and
''' vertical-curve data and fills myPierSites with computed altitudes and default drawing
''' heights. GetDrawing then sets the scales, reads the border, and places the lateral, section,
''' plan and front views of the first site plus a data table of all sites into one entity list
''' before writing the DXF file. Each view helper draws into that shared list, and the lower Y
''' edge returned by one view positions the next, so the views must be drawn in the order
''' GetDrawing calls them.
''' </summary>
Public Class MainPier
    Private myDrawingFileID As String
    Private myDrawingUserID As String

    Private myDingTable As String
    Private myUserID As String

    Private myPierNumID As String()
    Private mySys As SystemData.Datas
    Private myRoute As RouteMain
    Private myScaleK As Double

    Private myDrawingHalf As Boolean
    Private myRealPierHeight As Double 'from groundline
    Private myDwgPierHeight As Double
    Private myRealPileLength As Double 'from tip
    Private myDwgPileLength As Double

    Private myList As List
    Private myBorder As Border

    Private myPierSites() As PierAltitude

    ''' <summary>
    ''' The heights and pile lengths are derived here during construction, so any values set
    ''' through the properties later are used only by GetDrawing.
    ''' </summary>
    Sub New(ByVal RouteMain As RouteMain, ByVal PierNumID() As String)
        myRoute = RouteMain
        myPierNumID = PierNumID


        mySys = New SystemData.Datas(RouteMain.UserID)
        mySys.GetData()

        Call GetInfomations()

    End Sub

    Public Property ScaleK() As Double
        Get
            Return myScaleK
        End Get
        Set(ByVal value As Double)
            myScaleK = value
        End Set
    End Property
    Public Property DrawingHalf() As Boolean
        Get
            Return myDrawingHalf
        End Get
        Set(ByVal value As Boolean)
            myDrawingHalf = value
        End Set
    End Property
    Public Property RealPierHeight() As Double
        Get
            Return myRealPierHeight
        End Get
        Set(ByVal value As Double)
            myRealPierHeight = value
        End Set
    End Property
    Public Property DwgPierHeight() As Double
        Get
            Return myDwgPierHeight
        End Get
        Set(ByVal value As Double)
            myDwgPierHeight = value
        End Set
    End Property
    Public Property RealPileLength() As Double
        Get
            Return myRealPileLength
        End Get
        Set(ByVal value As Double)
            myRealPileLength = value
        End Set
    End Property
    Public Property DwgPileLength() As Double
        Get
            Return myDwgPileLength
        End Get
        Set(ByVal value As Double)
            myDwgPileLength = value
        End Set
    End Property

    ''' <summary>
    ''' An empty or missing ID array shows a message and leaves myPierSites as Nothing, and
    ''' GetDrawing then returns Nothing for the same check.
    ''' </summary>
    Private Sub GetInfomations()
        If myPierNumID Is Nothing OrElse myPierNumID.Length = 0 Then
            MsgBox("ؾ")
            Exit Sub
        End If


        Dim i As Integer
        Dim k As Integer

        Dim PierBottomMinZ As Double

        Dim myCross As New DataCross(myRoute)
        myCross.Input()

        Dim myBeams As New BeamsSite(myRoute)
        myBeams.Input()
        myBeams.GetPlusData()

        Dim myDataGround As DataGround
        Dim myRouteVertical As New RouteVatical(myRoute)
        myRouteVertical.GetCurve()

        Dim myPierSiteX As PiersSite
        myDataGround = New DataGround(myRoute)
        myDataGround.Input()

        ' Every requested ID gets one PierAltitude, in the same order as myPierNumID.
        ReDim myPierSites(UBound(myPierNumID))
        For i = 0 To UBound(myPierNumID)
            myPierSiteX = New PiersSite(myRoute, myPierNumID(i))
            myPierSiteX.Input()
            myPierSiteX.GetProperty(myCross)

            myPierSites(i) = New PierAltitude(myPierSiteX)
            myPierSites(i).GetSolid()

            ' Only the first beam whose LeftPierID matches is used; a site with no matching
            ' beam keeps no top or pier altitude.
            For k = 0 To UBound(myBeams.Datas)
                If myBeams.Datas(k).LeftPierID = myPierNumID(i) Then
                    myPierSites(i).GetTopAltitude(myRouteVertical, myDataGround, myCross, myBeams.Datas(k))
                    myPierSites(i).GetPierAltitude(myRouteVertical, myCross, myBeams.Datas(k), False)
                    Exit For
                End If
            Next
        Next

        ' A zero real height means no height was given, so the drawn height is derived from
        ' the geometry of the first site.
        If RealPierHeight = 0 Then
            Dim myLine As Pline
            Dim myLine1 As Pline
            ' An abutment has no separate lateral outline, so its front left side line is used
            ' twice.
            If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
                myLine = myPierSites(0).AbutmentSolid.Front.LeftSideLine
                myLine1 = myLine
            Else
                myLine = myPierSites(0).PierSolid.Front.LeftSideLine
                myLine1 = CType(myPierSites(0).PierSolid.Lateral, PierFront).LeftSideLine
            End If
            ' The second-to-last point's Y value of each left side line is compared, and the
            ' lower one becomes the pier bottom. For example, -12.5 and -11.8 give -12.5, so
            ' with a top beam the drawn height is 12.5 + 4.0 = 16.5.
            PierBottomMinZ = Math.Min(myLine.Pts(myLine.Pts.Count - 2).Pt(1), myLine1.Pts(myLine1.Pts.Count - 2).Pt(1))

            If Not myPierSites(0).TopBeamSolid Is Nothing Then
                DwgPierHeight = Math.Abs(PierBottomMinZ) + 4.0

            Else

                DwgPierHeight = Math.Abs(PierBottomMinZ) + 2.0

            End If
        End If


        ' A single abutment always uses the site's own pier height for both the real and drawn
        ' height, replacing the value derived above.
        If UBound(myPierSites) = 0 And myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            RealPierHeight = myPierSites(0).Site.PierHeight
            DwgPierHeight = myPierSites(0).Site.PierHeight
        End If

        ' Without a given pile length, the drawn pile is four diameters long: a 1.2 diameter
        ' gives 4.8.
        If RealPileLength = 0 Then
            DwgPileLength = myPierSites(0).BaseSolid.Size.PileDiameter * 4
        End If
    End Sub

    ''' <summary>
    ''' Returns the DXF file name, or Nothing when there are no pier IDs. ScaleK must be set to
    ''' a non-zero value first, because every scale is 1000 / ScaleK; ScaleK = 100 gives a
    ''' factor of 10.
    ''' </summary>
    Public Function GetDrawing() As String
        If myPierNumID Is Nothing OrElse myPierNumID.Length = 0 Then
            Return Nothing
        End If

        myList = New List


        mySys.LongScale = 1000 / ScaleK
        mySys.PlaneScale = 1000 / ScaleK
        mySys.SectionScale = 1000 / ScaleK
        mySys.DrawingType = DrawingTypeID.PierSize
        mySys.DimStyle = "JTPier"
        mySys.ScaleK = 1000 / ScaleK

        ' The border must be read before mySys.Unit is taken from it, and it goes into myList
        ' first so that it lies under the views.
        myBorder = New Border(myDrawingFileID, mySys.BlockFileID)
        myBorder.Input()
        myBorder.BaseX0 = 0
        myBorder.BaseY0 = 0
        myBorder.GetEntity(myList, 1)

        mySys.Unit = myBorder.Unit

        Dim MaxPt(2) As Double
        Dim MinPt(2) As Double
        Dim MaxPt1(2) As Double
        Dim MinPt1(2) As Double
        ' The top and base bounding boxes of the first site are merged, and index 1 is also
        ' widened to include the site's CenterZ, so that the views and their dimensions fit
        ' the whole pier.
        myPierSites(0).GetTopBoundingBox(MinPt, MaxPt)

        myPierSites(0).BaseSolid.GetBaseBoundBox(MinPt1, MaxPt1)
        MinPt(0) = Math.Min(MinPt(0), MinPt1(0))
        MinPt(2) = Math.Min(MinPt(2), MinPt1(2))
        MaxPt(0) = Math.Max(MaxPt(0), MaxPt1(0))
        MaxPt(2) = Math.Max(MaxPt(2), MaxPt1(2))
        MinPt(1) = Math.Min(MinPt(1), MinPt1(1))
        MinPt(1) = Math.Min(MinPt(1), myPierSites(0).Site.CenterZ)
        MaxPt(1) = Math.Max(MaxPt(1), MaxPt1(1))
        MaxPt(1) = Math.Max(MaxPt(1), myPierSites(0).Site.CenterZ)

        Dim dxLeft As Double
        Dim dxRight As Double

        Dim XRight As Double
        Dim YBottom As Double


        ' The lateral view starts past the left border, two dimension spaces and the scaled
        ' positive extent. For example, LeftSide 25, DimSpace 8, MaxPt(1) 3 and ScaleK 10 give
        ' 25 + 10 + 16 + 2 + 30 = 83.
        dxLeft = myBorder.BaseX0 + myBorder.LeftSide + 10 + 2 * mySys.DimSpace + 2 + Math.Abs(MaxPt(1)) * mySys.ScaleK
        YBottom = myBorder.BaseY0 + myBorder.OutHeight - myBorder.TopSide - 30
        If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            ' For an abutment the start point is lowered by its scaled height along index 2.
            YBottom = YBottom - MaxPt(2) * mySys.ScaleK
        End If
        dxRight = dxLeft + Math.Abs(MinPt(1)) * mySys.ScaleK + 2 * mySys.DimSpace + 2

        ' The front view starts right of the lateral view's extent with room for its
        ' dimensions, and the table column starts past the front view.
        XRight = dxRight + 20 + 2 * mySys.DimSpace + 2 + Math.Abs(MinPt(0)) * mySys.ScaleK
        Dim XRight1 As Double = XRight + MaxPt(0) * mySys.ScaleK + 2 * mySys.DimSpace + 2 + 20


        Dim BasePt(2) As Double
        Dim BottomZ As Double


        BasePt(0) = dxLeft
        BasePt(1) = YBottom

        ' BottomZ returns the lowest Y reached by the lateral view, and the section is placed
        ' below it.
        LBaseLateral(BasePt, MaxPt(1), MinPt(1), myList, BottomZ)

        BasePt(0) = dxLeft
        BasePt(1) = BottomZ - MaxPt(1) - 50
        LSection(BasePt, myList, BottomZ)

        ' In a full drawing the plan moves below the section by half the base X length plus
        ' BaseEx, scaled, plus a 50-unit gap; a half drawing reuses the section's base point.
        If Not DrawingHalf Then
            BasePt(1) = BottomZ - (myPierSites(0).BaseSize.BottomLengthX / 2 + myPierSites(0).BaseEx) * mySys.ScaleK - 50
        End If
        LBasePlan(BasePt, myList)

        BasePt(0) = XRight
        BasePt(1) = YBottom
        LFrontPier(BasePt, MaxPt(0), MinPt(0), myList)

        BasePt(0) = XRight1 + 10
        BasePt(1) = myBorder.BaseY0 + myBorder.OutHeight - myBorder.TopSide - 20

        ' The table lists every site, while the views draw only the first.
        Dim myPierDwgTable As New DwgTable(mySys, myPierSites)
        myPierDwgTable.AddList(myList, BasePt)

        Dim myDXF As New AddDxf(mySys, Nothing, Nothing)

        myDXF.AddList(myList)
        Dim FileName As String

        FileName = Method.GetDxfFileName(myRoute.UserID)

        myDXF.WriteFile(FileName)

        Return FileName

    End Function

    ''' <summary>
    ''' Draws the plan of the pier bottom and its piles, then dimensions and titles it, all
    ''' rotated by π/2 (2·atan 1).
    ''' </summary>
    Private Sub LBasePlan(ByVal BasePt() As Double, ByVal TotalList As List)
        Dim myPierPlan As BasePlanePier

        If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            myPierPlan = New BasePlaneAbutment(mySys, DwgPierHeight, myPierSites(0), TotalList)
        Else
            myPierPlan = New BasePlanePier(mySys, DwgPierHeight, myPierSites(0), TotalList)
        End If

        myPierPlan.ScaleK = mySys.ScaleK
        myPierPlan.DrawingPierSec = True
        myPierPlan.DrawingPilePLine = True

        myPierPlan.DrawingHalf = DrawingHalf

        myPierPlan.PierLayer = "0"
        ' The second dimension row sits one DimSpace further out than the first.
        myPierPlan.DimOffset0 = mySys.DimSpace + 2
        myPierPlan.DimOffset1 = myPierPlan.DimOffset0 + mySys.DimSpace

        myPierPlan.DrawingPierBottom(Nothing, BasePt, 2 * Math.Atan(1.0))
        myPierPlan.DimPierBottom(Nothing, BasePt, 2 * Math.Atan(1.0))
        myPierPlan.GetSectionTitle(BasePt)

    End Sub

    ''' <summary>
    ''' Draws the section view with its pads, section marks and dimensions, then returns its
    ''' lowest Y through BottomZ so the plan can be placed under it.
    ''' </summary>
    Private Sub LSection(ByVal BasePt() As Double, ByVal objList As List, ByRef BottomZ As Double)
        Dim mySecView As PlanePier

        If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            mySecView = New PlaneAbutment(mySys, myPierSites(0), objList)
        Else
            mySecView = New PlanePier(mySys, myPierSites(0), objList)
        End If
        mySecView.ScaleK = mySys.ScaleK

        mySecView.DrawingHalf = DrawingHalf
        ' Section outlines and pads go to their own layers, while the plan and front views use
        ' layer "0".
        mySecView.PierLayer = "PierSection"
        mySecView.PadLayer = "PierPad"


        mySecView.DimOffsetX0 = mySys.DimSpace + 3.5
        mySecView.DimOffsetX1 = mySecView.DimOffsetX0 + mySys.DimSpace
        mySecView.DimOffsetY0 = mySys.DimSpace + 3.5
        mySecView.DimOffsetY1 = mySecView.DimOffsetX0 + mySys.DimSpace

        mySecView.Drawing(Nothing, BasePt, 2 * Math.Atan(1.0))
        mySecView.GetPadIndex(Nothing, BasePt, 2 * Math.Atan(1.0))
        mySecView.GetSection(BasePt)
        mySecView.GetDim(Nothing, BasePt, 2 * Math.Atan(1.0), True)
        BottomZ = mySecView.LastMinY

    End Sub


    ''' <summary>
    ''' Passes the real and drawn heights and pile lengths from GetInfomations, and the index-0
    ''' extents of the bounding box, to the front view.
    ''' </summary>
    Private Sub LFrontPier(ByVal BasePt() As Double, ByVal MaxSideX As Double, ByVal MinSideX As Double, ByVal TotalList As List)

        Dim myFrontView As FrontPier

        If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            myFrontView = New FrontAbutment(mySys, myPierSites(0), TotalList)
        Else
            myFrontView = New FrontPier(mySys, myPierSites(0), TotalList)
        End If
        myFrontView.ScaleK = mySys.ScaleK

        myFrontView.RealPierHeight = RealPierHeight
        myFrontView.DwgPierHeight = DwgPierHeight
        myFrontView.RealPileLength = RealPileLength
        myFrontView.DwgPileLength = DwgPileLength
        myFrontView.MaxSideX = MaxSideX
        myFrontView.MinSideX = MinSideX


        myFrontView.PierLayer = "0"
        myFrontView.DimOffset0 = mySys.DimSpace + 3
        myFrontView.DimOffset1 = myFrontView.DimOffset0 + mySys.DimSpace

        myFrontView.Drawing(Nothing, BasePt)
    End Sub

    ''' <summary>
    ''' Draws the lateral view first. Its index-1 extents and the lowest Y it returns through
    ''' BottomZ drive where the section and plan are placed.
    ''' </summary>
    Private Sub LBaseLateral(ByVal BasePt() As Double, ByVal MaxSideX As Double, ByVal MinSideX As Double, ByVal TotalList As List, ByRef BottomZ As Double)

        Dim myLateralView As LaterialPier

        If myPierSites(0).PierSupportType = PierSupportIndex.Abutment Then
            ' The lateral views take the entity list only in their Drawing call, not in their
            ' constructor.
            myLateralView = New LateralAbutment(mySys, myPierSites(0))
        Else
            myLateralView = New LaterialPier(mySys, myPierSites(0))
        End If


        myLateralView.RealPierHeight = RealPierHeight
        myLateralView.DwgPierHeight = DwgPierHeight
        myLateralView.RealPileLength = RealPileLength
        myLateralView.DwgPileLength = DwgPileLength
        myLateralView.MaxSideX = MaxSideX
        myLateralView.MinSideX = MinSideX
        myLateralView.PierLayer = "PierSection"
        myLateralView.DimOffset0 = mySys.DimSpace + 3
        myLateralView.DimOffset1 = myLateralView.DimOffset0 + mySys.DimSpace

        myLateralView.Drawing(TotalList, mySys.ScaleK, Nothing, BasePt)
        BottomZ = myLateralView.LastMinY

    End Sub
End Class
