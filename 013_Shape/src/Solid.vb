Imports System.Math
Imports Maths
Imports Entity
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common


Public Class Solid
    ''' <summary>
    ''' Segments of the structure, in order. GetSolid, GetFrontLine and GetLateralLine all read
    ''' Units(0) unguarded, so they need at least one unit; GetVolume returns 0 when the list is
    ''' empty.
    ''' </summary>
    Public Units As List(Of SolidUnit)
    Public SlicePt() As SlicePoint
    ''' <summary>
    ''' Filled by GetFrontLine with two lines per unit: the I-end line, then the J-end line.
    ''' </summary>
    Public FrontXLine() As Line
    Public FrontVLine() As Pline
    ''' <summary>
    ''' Filled by GetLateralLine in the same I-then-J pairs per unit as FrontXLine.
    ''' </summary>
    Public LateralXLine() As Line
    Public LateralVLine() As Pline

    ''' <summary>
    ''' Set by LinkAutoCAD. Every box and slice that GetCurveSolid builds is added to this
    ''' document's model space, so it must be set first.
    ''' </summary>
    Public ThisDrawing As AcadDocument
    Public AcadApp As AcadApplication
    Sub New(ByVal Units As List(Of SolidUnit))
        Me.Units = Units
    End Sub

    Function GetVolume() As Double
        Dim i As Integer
        Dim R As Double = 0
        ' Plain sum of each unit's own volume, so overlaps between units are not removed.
        For i = 0 To Units.Count - 1
            R += Units(i).GetVolume
        Next
        GetVolume = R
    End Function
    Sub GetFrontLine()
        Dim i, j As Integer
        Dim FrontTempVLine() As Pline = Nothing, FrontArcVLine() As Pline = Nothing
        ' Oversized scratch buffer of 10001 slots, trimmed to 2 × Units.Count entries once the
        ' loop ends.
        ReDim FrontXLine(10000)
        For i = 0 To Units.Count - 1
            FrontXLine(j) = Units(i).GetFrontXLineI()
            j += 1
            FrontXLine(j) = Units(i).GetFrontXLineJ()
            j += 1
        Next
        ' j now counts the lines written; for 3 units j = 6, so the array keeps indices 0 to 5.
        ReDim Preserve FrontXLine(j - 1)
        FrontVLine = Units(0).FrontVLine
        ' Folds each later unit's front outline into the running result in unit order, starting
        ' from unit 0's.
        For i = 1 To Units.Count - 1
            FrontVLine = Pline.LinkPlines(FrontVLine, Units(i).FrontVLine)
        Next

    End Sub
    Sub GetLateralLine(ByVal Posivive As Boolean)
        Dim i, j As Integer
        Dim LTempVLine() As Pline = Nothing, LArcVLine() As Pline = Nothing
        ReDim LateralXLine(10000)
        For i = 0 To Units.Count - 1
            LateralXLine(j) = Units(i).GetLateralXLineI()
            j += 1
            LateralXLine(j) = Units(i).GetLateralXLineJ()
            j += 1
        Next
        ReDim Preserve LateralXLine(j - 1)

        ' Posivive picks which side's lateral outline is chained; both branches fold the units in
        ' the same order.
        If Posivive Then
            LateralVLine = Units(0).PositiveLateralVLine
            For i = 1 To Units.Count - 1
                LateralVLine = Pline.LinkPlines(LateralVLine, Units(i).PositiveLateralVLine)
            Next
        Else
            LateralVLine = Units(0).NegativeLateralVLine
            For i = 1 To Units.Count - 1
                LateralVLine = Pline.LinkPlines(LateralVLine, Units(i).NegativeLateralVLine)
            Next
        End If

    End Sub

    Public Function GetSolid() As Acad3DSolid
        Dim ArrySolid() As Acad3DSolid
        Dim i As Integer, j As Integer
        Dim SelSolid As Acad3DSolid
        Dim IndArr() As Integer
        Dim FinalIndArr() As Integer
        Dim SX() As Double, SY() As Double, SZ() As Double
        ' Attaches to AutoCAD before any geometry is made, because GetCurveSolid adds its boxes
        ' through ThisDrawing.
        LinkAutoCAD()
        AcadApp.Visible = True

        ReDim ArrySolid(Units.Count - 1)
        ReDim IndArr(Units.Count - 1)
        For i = 0 To Units.Count - 1
            ' UnionIndex groups the units: solids sharing an index are combined together, and the
            ' sign decides union or subtraction.
            IndArr(i) = Units(i).UnionIndex
            ArrySolid(i) = Me.GetCurveSolid(Units(i))
        Next
        FinalIndArr = Maths.Array.RejectSame(IndArr)
        SelSolid = Nothing
        ' Without a result from RejectSame, no solid is built and the function returns Nothing.
        If FinalIndArr Is Nothing Then Exit Function
        For i = 0 To UBound(FinalIndArr)
            For j = 0 To UBound(ArrySolid)
                ' Units whose GetCurveSolid returned Nothing are passed over, so a failed unit
                ' drops out instead of stopping the merge.
                If Not ArrySolid(j) Is Nothing And FinalIndArr(i) = IndArr(j) Then
                    ' The first usable solid in FinalIndArr order becomes the base, whatever its
                    ' index's sign. With IndArr {0, 0, -1} and FinalIndArr {0, -1}, unit 0 is the
                    ' base, unit 1 is unioned and unit 2 is subtracted.
                    If SelSolid Is Nothing Then
                        SelSolid = ArrySolid(j)
                    Else
                        ' Non-negative indexes add material; negative ones cut it out. A
                        ' subtraction only affects what was merged before it, so the order of
                        ' FinalIndArr matters.
                        If FinalIndArr(i) >= 0 Then
                            SelSolid.Boolean(AcBooleanType.acUnion, ArrySolid(j))
                        Else
                            SelSolid.Boolean(AcBooleanType.acSubtraction, ArrySolid(j))
                        End If
                    End If
                End If
            Next
        Next
        If Abs(Units(0).SlopeYi) > 0.001 Then
            SX = Nothing
            SY = Nothing
            SZ = Nothing
        End If
        GetSolid = SelSolid
    End Function

    Private Function GetCurveSolid(ByVal Unit As SolidUnit) As Acad3DSolid
        ' If any COM call fails, the function stops and returns Nothing, so the unit drops out of
        ' the merge.
        On Error GoTo BuildFailed
        Dim BoxCenter(2) As Double
        Dim iBoxCenter(), jBoxCenter() As Double
        Dim SolidData As List(Of SolidData)
        Dim iLength As Double
        Dim iLoop As Integer
        Dim CI As Point
        Dim CJ As Point
        Dim EnvPtI As Point
        Dim EnvPtJ As Point
        Dim iWidth As Double, iHeight As Double
        Dim Sld As Acad3DSolid
        Dim SLCB As Boolean
        Dim HelpCIJ(2) As Double
        Dim HelpCJI(2) As Double
        Dim HelpCenter(2) As Double
        Dim HelpSolid As Acad3DSolid = Nothing
        Dim iPl(5) As Point
        Dim Hr1() As Double, hr2() As Double, End1() As Double, End2() As Double
        Dim iUpBottSolidI As Acad3DSolid
        Dim iUpBottSolidJ As Acad3DSolid

        ' 设置一个基准块. 
        CI = Unit.PLineI.GetMaxPt()
        EnvPtI = Unit.PLineI.GetMinPt
        CJ = Unit.PLineJ.GetMaxPt()
        EnvPtJ = Unit.PLineJ.GetMinPt
        iLength = 400
        iWidth = 400
        iHeight = 400
        ' Each axis uses the midpoint of the combined extent of both end outlines. With max x 10
        ' and 30 and min x 0 and -4, the centre x is (30 + -4) / 2 = 13.
        BoxCenter(0) = (Max(CI.Pt(0), CJ.Pt(0)) + Min(EnvPtI.Pt(0), EnvPtJ.Pt(0))) / 2
        BoxCenter(1) = (Max(CI.Pt(1), CJ.Pt(1)) + Min(EnvPtI.Pt(1), EnvPtJ.Pt(1))) / 2
        BoxCenter(2) = (Max(CI.Pt(2), CJ.Pt(2)) + Min(EnvPtI.Pt(2), EnvPtJ.Pt(2))) / 2
        SolidData = Unit.GetSolidData()
        iBoxCenter = CType(BoxCenter.Clone, Double())
        iBoxCenter(2) = BoxCenter(2) + 100
        iUpBottSolidI = AddSlicedBox(iBoxCenter, Unit.SlopePtI, iLength, iWidth, iHeight)

        jBoxCenter = CType(BoxCenter.Clone, Double())
        ' The bottom cutter mirrors the top one, 100 below the centre and sliced by the J slope
        ' plane.
        jBoxCenter(2) = BoxCenter(2) - 100
        iUpBottSolidJ = AddSlicedBox(jBoxCenter, Unit.SlopePtJ, iLength, iWidth, iHeight)

        Sld = ThisDrawing.ModelSpace.AddBox(BoxCenter, iLength, iWidth, iHeight)
        Sld.Boolean(AcBooleanType.acSubtraction, iUpBottSolidI)
        Sld.Boolean(AcBooleanType.acSubtraction, iUpBottSolidJ)

        ' Cutter centres shifted ±100 along Y serve the two section cuts, and centres shifted ±100
        ' along X serve the boundary cuts.
        Hr1 = CType(BoxCenter.Clone, Double())
        hr2 = CType(BoxCenter.Clone, Double())
        Hr1(1) = BoxCenter(1) + 100
        hr2(1) = BoxCenter(1) - 100
        End1 = CType(BoxCenter.Clone, Double())
        End2 = CType(BoxCenter.Clone, Double())
        End1(0) = BoxCenter(0) + 100
        End2(0) = BoxCenter(0) - 100
        Dim iUpBottSolidI1 As Acad3DSolid
        Dim iUpBottSolidJ1 As Acad3DSolid
        Dim iHelpSolid As Acad3DSolid
        Dim iHelpSolidList As New List(Of Acad3DSolid)
        Dim iHelpSolidLN As New List(Of Acad3DSolid)
        For iLoop = 0 To SolidData.Count - 1
            ' Each SolidData entry works on its own copy of the trimmed box, so Sld must stay
            ' alive until the loop ends.
            iHelpSolid = CType(Sld.Copy(), Acad3DSolid)
            iUpBottSolidI1 = AddSlicedBox(Hr1, SolidData(iLoop).SectionPointsI, iLength, iWidth, iHeight)
            iUpBottSolidJ1 = AddSlicedBox(hr2, SolidData(iLoop).SectionPointsJ, iLength, iWidth, iHeight)
            iHelpSolid.Boolean(AcBooleanType.acSubtraction, iUpBottSolidI1)
            iHelpSolid.Boolean(AcBooleanType.acSubtraction, iUpBottSolidJ1)
            ' Non-negative entries are cut on the +X side and collected as one group; negative
            ' entries use the −X cutter and form the other group.
            If Not SolidData(iLoop).Negative Then
                iUpBottSolidI = AddSlicedBox(End1, SolidData(iLoop).BoundaryPointsI, iLength, iWidth, iHeight)
                iHelpSolid.Boolean(AcBooleanType.acSubtraction, iUpBottSolidI)
                ' The solid is sliced by the plane through BoundaryPointsJ. The larger part
                ' replaces iHelpSolid, and the smaller part comes back in HelpSolid and is
                ' deleted.
                Call SliceByPlane(SLCB, iHelpSolid, HelpSolid, SolidData(iLoop).BoundaryPointsJ(0).Pt, SolidData(iLoop).BoundaryPointsJ(1).Pt, SolidData(iLoop).BoundaryPointsJ(2).Pt)
                If Not HelpSolid Is Nothing Then HelpSolid.Delete()
                iHelpSolid.Layer = Color.Yellow
                iHelpSolidList.Add(iHelpSolid)
            Else
                iUpBottSolidJ = AddSlicedBox(End2, SolidData(iLoop).BoundaryPointsI, iLength, iWidth, iHeight)
                iHelpSolid.Boolean(AcBooleanType.acSubtraction, iUpBottSolidJ)
                Call SliceByPlane(SLCB, iHelpSolid, HelpSolid, SolidData(iLoop).BoundaryPointsJ(0).Pt, SolidData(iLoop).BoundaryPointsJ(1).Pt, SolidData(iLoop).BoundaryPointsJ(2).Pt)
                If Not HelpSolid Is Nothing Then HelpSolid.Delete()
                iHelpSolid.Layer = Color.Magenta
                iHelpSolidLN.Add(iHelpSolid)
            End If
        Next
        ' Only the copies are used from here on, so the base box is removed from the drawing.
        Call Sld.Delete()


        Dim iHelpSolidLength As Acad3DSolid
        GetCurveSolid = LinkSolids(iHelpSolidList)
        iHelpSolidLength = LinkSolids(iHelpSolidLN)

        ' The result is the union of the positive pieces clipped to the union of the negative
        ' ones. If either list is empty, LinkSolids yields Nothing for it.
        If Not iHelpSolidLength Is Nothing Then GetCurveSolid.Boolean(AcBooleanType.acIntersection, iHelpSolidLength)
        Exit Function
BuildFailed:
        GetCurveSolid = Nothing


    End Function


    Private Function AddSlicedBox(ByVal BotCenter() As Double, ByVal PT() As Point, ByVal iLength As Double, ByVal iWidth As Double, ByVal iHeight As Double) As Acad3DSolid
        Dim SLCB2 As Boolean
        ' The box is centred on BotCenter and then cut by the plane through PT(0..2). Only the
        ' larger part is returned, and the smaller one is erased.
        AddSlicedBox = ThisDrawing.ModelSpace.AddBox(BotCenter, iLength, iWidth, iHeight)
        Dim HelpSld As Acad3DSolid = Nothing
        Call SliceByPlane(SLCB2, AddSlicedBox, HelpSld, PT(0).Pt, PT(1).Pt, PT(2).Pt)
        If Not HelpSld Is Nothing Then HelpSld.Delete()
    End Function

    Private Function GetXPlanePoints() As Point()
        ' All three points have x = 100, so they span the plane x = 100.
        Dim Pts(2) As Point
        Pts(0) = New Point()
        Pts(0).Pt(0) = 100
        Pts(0).Pt(1) = -10
        Pts(0).Pt(2) = 0
        Pts(1) = New Point()
        Pts(1).Pt(0) = 100
        Pts(1).Pt(1) = 10
        Pts(1).Pt(2) = 0
        Pts(2) = New Point()
        Pts(2).Pt(0) = 100
        Pts(2).Pt(1) = 0
        Pts(2).Pt(2) = 10
        Return Pts
    End Function
    Private Function GetYPlanePoints() As Point()
        ' All three points have y = −100, so they span the plane y = −100.
        Dim Pts(2) As Point
        Pts(0) = New Point()
        Pts(0).Pt(0) = 10
        Pts(0).Pt(1) = -100
        Pts(0).Pt(2) = 0
        Pts(1) = New Point()
        Pts(1).Pt(0) = -10
        Pts(1).Pt(1) = -100
        Pts(1).Pt(2) = 0
        Pts(2) = New Point()
        Pts(2).Pt(0) = 0
        Pts(2).Pt(1) = -100
        Pts(2).Pt(2) = 10
        Return Pts
    End Function

    Private Function LinkSolids(ByVal Solids As List(Of Acad3DSolid)) As Acad3DSolid
        ' Returns Nothing for a missing or empty list.
        If Solids Is Nothing OrElse Solids.Count = 0 Then Exit Function
        Dim result As Acad3DSolid = Solids(0)
        For i As Integer = 1 To Solids.Count - 1
            If Not Solids(i) Is Nothing Then
                ' A failed union removes the pieces from the drawing and is passed on to the
                ' caller.
                Try
                    result.Boolean(AcBooleanType.acUnion, Solids(i))
                Catch ex As Exception
                    For Each s As Acad3DSolid In Solids
                        Try
                            If Not s Is Nothing Then s.Delete()
                        Catch
                        End Try
                    Next
                    Throw
                End Try
            End If
        Next
        Return result
    End Function

    Private Sub SliceByPlane(ByRef SLCB As Boolean, ByRef HelpSolid As Acad3DSolid, ByRef RSolid As Acad3DSolid, ByVal PointA() As Double, ByVal PointB() As Double, ByVal PointC() As Double)

        Dim SliceSld As Acad3DSolid
        Dim GSolid As Acad3DSolid = HelpSolid
        Dim LastR As Double
        Dim SliceR As Double
        Try
            ' If the solid's volume can't be read, both ByRef outputs are cleared and SLCB is
            ' False, so AddSlicedBox then returns Nothing.
            LastR = HelpSolid.Volume
            SLCB = True
        Catch ex As Exception
            SLCB = False
            HelpSolid = Nothing
            RSolid = Nothing
            Exit Sub
        End Try
        ' SliceSolid splits GSolid in place and returns the other part of the cut as a separate
        ' solid.
        SliceSld = GSolid.SliceSolid(PointA, PointB, PointC, True)
        SLCB = True
        If Not SliceSld Is Nothing Then
            Try
                SliceR = SliceSld.Volume
            Catch ex As Exception
                SliceR = 0
            End Try
        Else
            SliceR = 0
            SLCB = False
        End If
        ' Afterwards HelpSolid always holds the larger part and RSolid the smaller. For a
        ' 64,000,000 box, a 40,000,000 slice is more than 32,000,000, so the slice becomes
        ' HelpSolid. When the slice is Nothing, RSolid is Nothing and GSolid stays in HelpSolid.
        If SliceR > LastR / 2 Then
            RSolid = GSolid
            HelpSolid = SliceSld
        Else
            RSolid = SliceSld
            HelpSolid = GSolid
        End If
    End Sub

    Public Sub LinkAutoCAD()
        Try
            ' Reuses a running AutoCAD if GetObject finds one; otherwise it throws and a new
            ' instance is started.
            AcadApp = CType(GetObject(, "AutoCAD.Application"), AcadApplication)
        Catch ex As Exception
            AcadApp = CType(CreateObject("AutoCAD.Application"), AcadApplication)
        End Try
        AcadApp.Visible = True
        ThisDrawing = AcadApp.ActiveDocument
    End Sub

End Class
