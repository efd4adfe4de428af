Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Maths.Geometry

''' <summary>
''' Holds one link to the CAD application and its drawing, and draws section outlines, the lines
''' joining them and pipe solids swept along 3D paths into that drawing's model space.
''' </summary>
Public Class DrawingPrestress3d

Private MySystemData As SystemData.Datas
Private MyPanel As Windows.Forms.Panel


Public ThisDrawing As AcadDocument
Public AcadApp As AcadApplication

''' <summary>
''' LinkAutoCad(True) adds a new document before ActiveDocument is read, so everything drawn
''' later goes into that document rather than one the user already had open.
''' </summary>
Sub New(ByVal MySys As SystemData.Datas)
    LinkAutoCad(True) '关联CAD
    ThisDrawing = AcadApp.ActiveDocument  '活动图形文件
    Dim setVba As New SetVBA(MySys, ThisDrawing) '设置VBA
End Sub
''' <summary>
''' Works like the other constructor, but also keeps the system data and panel, and lets the
''' caller skip the SetVBA step by passing False.
''' </summary>
Sub New(ByVal MySys As SystemData.Datas, ByVal PanelA As Windows.Forms.Panel, Optional ByVal SetVBA As Boolean = True)
    Me.MySystemData = MySys
    MyPanel = PanelA
    LinkAutoCad(True) '关联CAD
    ThisDrawing = AcadApp.ActiveDocument  '活动图形文件
    If SetVBA Then
        Dim vbaSet As New SetVBA(MySys, ThisDrawing) '设置VBA
    End If
End Sub


''' <summary>
''' SecPLs are section outlines, and Plines3d are pipe centre paths. PipeDiameter is read in
''' step with Plines3d and holds millimetres, so it needs at least as many entries as Plines3d.
''' </summary>
Sub Drawing(ByVal SecPLs() As Pline, ByVal Plines3d() As Pline, ByVal PipeDiameter() As Integer)
    Dim ArcAngle As Double
    Dim arr() As Double
    Dim MyEntities(0) As Common.AcadEntity
    Dim ArcCenter(2) As Double
    Dim i As Integer, k As Integer
    Dim ML As Line
    Dim MyLine As Common.AcadLine, MyPl As Common.Acad3DPolyline
    Dim MaxPtNum As Integer
    Dim Pt1(2) As Double, Pt2(2) As Double, Pt3(2) As Double, Pt4(2) As Double, Pt0(2) As Double
    Dim MyRegion As Object
    Dim Pline2 As Pline
    Dim MySolid As Acad3DSolid
    Dim Elev2 As Double, Elev3 As Double


    For i = 0 To UBound(SecPLs)
        arr = SecPLs(i).Get3dLwPt
        MyPl = ThisDrawing.ModelSpace.Add3DPoly(arr)
        MyPl.Layer = "断面剖面排水管\排水管断面"
    Next i

    ML = New Line
    ' Joins vertex k of each section to vertex k of the next one. k runs up to the larger
    ' vertex count, and any vertex that is Nothing in either section skips that pair through
    ' label 10.
    For i = 0 To UBound(SecPLs) - 1
        MaxPtNum = Math.Max(SecPLs(i).PtNum, SecPLs(i + 1).PtNum)
        For k = 0 To MaxPtNum - 1
            If SecPLs(i).Pts(k) Is Nothing Then GoTo 10
            If SecPLs(i + 1).Pts(k) Is Nothing Then GoTo 10
            ML.Pt1 = SecPLs(i).Pts(k).Pt.Clone
            ML.Pt2 = SecPLs(i + 1).Pts(k).Pt.Clone
            MyLine = ThisDrawing.ModelSpace.AddLine(ML.Pt1, ML.Pt2)
            MyLine.Layer = "断面剖面排水管\排水管断面" '格式化图层GroupBox
10:         Next
    Next i

    For i = 0 To UBound(Plines3d)
        Dim Rsection As Double
        ' Turns a diameter in millimetres into a radius in metres. For example, 400 becomes
        ' 0.2; any diameter under 60 becomes 0.03, so a small or zero diameter still gives a
        ' solid.
        Rsection = PipeDiameter(i) / 2 / 1000 '半径(m)
        If (Rsection < 0.03) Then Rsection = 0.03
        Pline2 = Plines3d(i)
        arr = Pline2.Get3dLwPt
        MyPl = ThisDrawing.ModelSpace.Add3DPoly(arr)
        MyPl.Layer = "管线取出断面\取出断面"
        MyPl.Linetype = "管线取出断面\定位中心线"
        MyPl.LinetypeScale = 2

        ' Only the first two vertices of the path set the start slope, so each path needs at
        ' least two points.
        Elev2 = Pline2.Pts(0).Pt(2)
        Elev3 = Pline2.Pts(1).Pt(2)
        '定位管径断面
        Pt1(0) = Pline2.Pts(0).Pt(0) : Pt1(1) = Pline2.Pts(0).Pt(1) : Pt1(2) = 0
        Pt2(0) = Pline2.Pts(1).Pt(0) : Pt2(1) = Pline2.Pts(1).Pt(1) : Pt2(2) = 0
        Dim L0 As Double
        L0 = Distance(Pt1, Pt2)
        ' Pt3 and Pt4 are lifted to the start elevation and become the axis that Rotate3D
        ' turns the circle about.
        Pt3 = LeftPoint(Pt2, Pt1, 100)
        Pt4 = RightPoint(Pt2, Pt1, 100)
        Pt3(2) = Elev2
        Pt4(2) = Elev2

        ' 2*Atan(1) is pi/2, less the slope angle of the first segment. For a flat segment
        ' this gives about 1.5718 rad; for a rise of 1 over a run of 10 it gives 1.5708 -
        ' 0.0997 + 0.001 = 1.4721.
        ArcAngle = 2 * Math.Atan(1) - Math.Atan((Elev3 - Elev2) / L0) + 0.001 '管偏角
        Pt1(2) = Elev2
        Pt2(2) = Elev2


        ' ArcCenter and Pt0 are never assigned, so both stay at the origin. The circle is
        ' built at the origin, and the Move from Pt0 to Pt1 places its centre on the path's
        ' start point.
        MyEntities(0) = ThisDrawing.ModelSpace.AddCircle(ArcCenter, Rsection) '绘出Circle
        MyEntities(0).Move(Pt0, Pt1) '圆心定位于起始点
        MyEntities(0).Rotate3D(Pt3, Pt4, ArcAngle)
        ' The circle becomes a region and is swept along MyPl, the polyline just added for
        ' this path. The circle itself is deleted only after the sweep.
        MyRegion = ThisDrawing.ModelSpace.AddRegion(MyEntities) '由封闭线环建立Region
        MySolid = ThisDrawing.ModelSpace.AddExtrudedSolidAlongPath(MyRegion(0), MyPl) '拉伸体
        MySolid.Layer = "管线取出断面\取出断面圆"
        MyEntities(0).Delete()

    Next i

End Sub
Sub ZoomWindow(ByVal Pt1 As Double(), ByVal Pt2 As Double())
    AcadApp.ZoomWindow(Pt1, Pt2)
End Sub

''' <summary>
''' Tries to attach to a running instance first, and adds a new document only on that path. If
''' attaching fails, it starts a new instance without adding a document. If that also fails,
''' a message box is shown and the error is passed on to the caller.
''' </summary>
Sub LinkAutoCad(ByVal NewDocument As Boolean)
    Try
        ' Return reference to active AutoCAD application.
        AcadApp = GetObject(, "FormPlotBoreCurve\UnhandledException\CADBeLocked")
        Dim AcadDocs As AcadDocuments = AcadApp.Documents
        If NewDocument Then
            AcadDocs.Add()
        End If
    Catch ex As Exception
        Try
            ' Start AutoCAD if no instance is running.
            AcadApp = CreateObject("CADVersion")
        Catch ex1 As Exception
            ' Display error message if AutoCAD is not 
            ' installed on end user's computer.
            MsgBox("CADNotInstall")
            Throw
        End Try
    End Try
    AcadApp.Visible = True
End Sub


End Class
