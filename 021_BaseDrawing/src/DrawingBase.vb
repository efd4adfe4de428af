Imports System.Windows.Forms
Imports Shape
Imports Entity
Imports Block
Imports CadDxf
Imports Table
Imports DrawingBlock
Imports DataIO
Imports SystemData

''' <summary>
''' Builds the complete pile-cap reinforcement drawing in one shared Entity.List, then writes it
''' out and displays it. GetDrawing loads the bar data and derives the drawing scales from
''' ScaleK. It draws the border and lets Layout place the plan, side and front rectangles.
''' AddPlan, AddLateral and AddFront each draw their view, then add titles and direction arrows
''' through AddTitle and AddArrow. The view classes write bar counts back into the shared
''' Reinforce, so the bar schedule is built only after all three views, and the finished list
''' goes to a DXF file that is reopened in the panel.
''' </summary>
Public Class DrawingBase

    ''' <summary>
    ''' Per-user settings loaded in the constructor; GetDrawing overwrites their scale, type,
    ''' style and unit fields before any view is drawn, and every view class reads them.
    ''' </summary>
    Dim pSettings As SystemData.Datas
    Dim pBasedata As DataIO.DataBase
    ''' <summary>
    ''' Bar data shared with every view, the sample and the table; the views write counts into
    ''' it, so GetDrawing recreates it at the start of each run.
    ''' </summary>
    Dim pBars As Reinforce
    Dim pPanel As System.Windows.Forms.Panel

    Sub New(ByVal Data As DataIO.DataBase, ByVal MyPanel As Panel)
        pBasedata = Data
        pPanel = MyPanel
        ' Settings are keyed by the pier's user ID and must be loaded here before GetDrawing
        ' reads SetBar and SetDWG.
        pSettings = New SystemData.Datas(Data.PierMain.UserID)
        pSettings.GetData()
    End Sub

    ReadOnly Property NoteFileIndex As String
        Get
            Return "设计图纸说明"
        End Get
    End Property

    ''' <summary>
    ''' Denominator of the drawing scale: GetDrawing turns it into 1000 / ScaleK, so a ScaleK of
    ''' 100 gives a factor of 10; it must be set before GetDrawing, and AddTitle passes this raw
    ''' value rather than the derived one.
    ''' </summary>
    Property ScaleK As Double

    Sub GetDrawing()
        pBars = New Reinforce(pBasedata, pSettings.SetBar)
        ' Bars are computed before any view so the views can read and update them.
        pBars.GetBaseBar()
        Dim MyList As New Entity.List
        ' All three view scales and ScaleK in the settings get the same factor; a ScaleK of 50
        ' gives 20 for each.
        pSettings.LongScale = 1000 / ScaleK
        pSettings.PlaneScale = 1000 / ScaleK
        pSettings.SectionScale = 1000 / ScaleK
        pSettings.DrawingType = DrawingTypeID.Base
        pSettings.DimStyle = "Base"
        pSettings.ScaleK = 1000 / ScaleK
        Dim MyBorder As New Entity.Border(pBasedata.PierMain.UserID, pSettings.BlockFileID)
        MyBorder.Input()
        MyBorder.BaseX0 = 0.0#
        MyBorder.BaseY0 = 0.0#
        MyBorder.GetEntity(MyList, 1.0#)
        ' The unit is copied from the border only after Input has loaded it, so Layout and the
        ' views use the border's unit.
        pSettings.Unit = MyBorder.Unit
        Dim MyLayout As New Layout(pBasedata, MyBorder, pSettings.ScaleK)
        ' Layout places the view rectangles from the border and the derived factor; the Add
        ' methods below read only those rectangles.
        MyLayout.GetLayout()
        ' Lateral runs before Front: both overwrite BaseSideXBar.Count and add to
        ' BaseSideXZBar.Count, so the first keeps the front value and the second sums both
        ' views.
        AddPlan(MyLayout, MyList)
        AddLateral(MyLayout, MyList)
        AddFront(MyLayout, MyList)
        '加入配筋表
        Dim TablePT(2) As Double
        Dim MySample As New Sample(pBars, pSettings)
        ' The sample is built only after all views so it sees the counts they wrote into
        ' pBars.
        MySample.GetSample(MyLayout, MyList)
        ' The table sits 50 left of the front view's centre and 20 above the plan's top edge;
        ' a front centre X of 300 and a plan top of 180 put it at (250, 200).
        TablePT(0) = MyLayout.FrontRec.Center(0) - 50.0#
        TablePT(1) = MyLayout.PlaneREC.Center(1) + MyLayout.PlaneREC.Height / 2 + 20.0#
        Dim MyBarTable As New BarAmout(pSettings)
        MyBarTable.StructureID = "桥墩"
        MyBarTable.ConcreteID = pBasedata.BaseConcrete.ToString
        MyBarTable.MainValume = pBasedata.GetValume()
        MyBarTable.AddList(MyList, TablePT, MySample.Samples)

        '写入文件
        Dim myDxf As New AddDxf(pSettings, Nothing, Nothing)
        myDxf.AddList(MyList)
        Dim FileName As String = DataIO.Method.GetDxfFileName(pBasedata.PierMain.UserID)
        myDxf.WriteFile(FileName)
        '显示DXF图形文件
        Dim MyDrawing As New Entity.Drawing(pPanel, Nothing, False, True)
        ' The panel reopens the written file rather than using MyList, so WriteFile must
        ' finish first.
        MyDrawing.OpenDxfFile(FileName)
    End Sub

    ''' <summary>
    ''' Draws the plan view, two titles and four section arrows: horizontal lines through the
    ''' centre and along the bottom edge, each running 18 past both sides, and vertical lines at
    ''' the left edge and the centre, running from 13 below to 18 above the view.
    ''' </summary>
    Private Sub AddPlan(ByVal MyLayout As Layout, ByVal MyList As Entity.List)
        '加入承台平面内容
        Dim pFront As New DrawingPlane(MyLayout.PlaneREC, pBars, pSettings)
        pFront.GetDrawing(MyList)
        '标注
        Dim dW As Double = Math.Max(10.0#, MyLayout.PlaneREC.Width / 4)
        Dim TitlePT(2) As Double

        TitlePT(0) = MyLayout.PlaneREC.Center(0) - dW
        ' Y is the top edge plus the top dimension space, the title gap and half a title
        ' height, so the titles clear the dimensions.
        TitlePT(1) = MyLayout.PlaneREC.Center(1) + MyLayout.PlaneREC.Height / 2 + MyLayout.PlaneTopDimSpace + MyLayout.TitleGapDY + MyLayout.TitleHeight / 2
        AddTitle(TitlePT, "桩承台布置图", MyList)

        TitlePT(0) = MyLayout.PlaneREC.Center(0) + dW
        TitlePT(1) = MyLayout.PlaneREC.Center(1) + MyLayout.PlaneREC.Height / 2 + MyLayout.PlaneTopDimSpace + MyLayout.TitleGapDY + MyLayout.TitleHeight / 2
        AddTitle(TitlePT, "承台平面图", MyList)
        Dim MyLine As New Entity.Line
        MyLine.Pt1(0) = MyLayout.PlaneREC.Center(0) - MyLayout.PlaneREC.Width / 2 - 18.0#
        MyLine.Pt1(1) = MyLayout.PlaneREC.Center(1)
        MyLine.Pt2(0) = MyLayout.PlaneREC.Center(0) + MyLayout.PlaneREC.Width / 2 + 18.0#
        MyLine.Pt2(1) = MyLayout.PlaneREC.Center(1)
        AddArrow(MyLine, "桥纵向", Block.ArrowDir.UP, MyList, False)

        MyLine = New Entity.Line
        MyLine.Pt1(0) = MyLayout.PlaneREC.Center(0) - MyLayout.PlaneREC.Width / 2 - 18.0#
        MyLine.Pt1(1) = MyLayout.PlaneREC.Center(1) - MyLayout.PlaneREC.Height / 2
        MyLine.Pt2(0) = MyLayout.PlaneREC.Center(0) + MyLayout.PlaneREC.Width / 2 + 18.0#
        MyLine.Pt2(1) = MyLayout.PlaneREC.Center(1) - MyLayout.PlaneREC.Height / 2
        AddArrow(MyLine, "桥横向", Block.ArrowDir.UP, MyList, False)

        MyLine = New Entity.Line
        MyLine.Pt1(0) = MyLayout.PlaneREC.Center(0) - MyLayout.PlaneREC.Width / 2
        MyLine.Pt1(1) = MyLayout.PlaneREC.Center(1) - MyLayout.PlaneREC.Height / 2 - 13.0#
        MyLine.Pt2(0) = MyLine.Pt1(0)
        MyLine.Pt2(1) = MyLayout.PlaneREC.Center(1) + MyLayout.PlaneREC.Height / 2 + 18.0#
        ' The vertical arrows pass True so their labels stay horizontal.
        AddArrow(MyLine, "台前", Block.ArrowDir.LORIGHT, MyList, True)

        '原点标注
        MyLine = New Entity.Line
        MyLine.Pt1(0) = MyLayout.PlaneREC.Center(0)
        MyLine.Pt1(1) = MyLayout.PlaneREC.Center(1) - MyLayout.PlaneREC.Height / 2 - 13.0#
        MyLine.Pt2(0) = MyLine.Pt1(0)
        MyLine.Pt2(1) = MyLayout.PlaneREC.Center(1) + MyLayout.PlaneREC.Height / 2 + 18.0#
        AddArrow(MyLine, "原点", Block.ArrowDir.LORIGHT, MyList, True)
    End Sub

    ''' <summary>
    ''' Side view following the AddPlan pattern; titles sit half a title height plus 2 above the
    ''' top dimension space, without TitleGapDY, and the two arrows run along the top and bottom
    ''' edges, 18 past each side.
    ''' </summary>
    Private Sub AddLateral(ByVal MyLayout As Layout, ByVal MyList As Entity.List)
        '加入承台侧面内容
        Dim pFront As New DrawingLateral(MyLayout.LateralREC, pBars, pSettings)
        pFront.GetDrawing(MyList)
        '标注
        Dim dW As Double = Math.Max(10.0#, MyLayout.LateralREC.Width / 4)
        Dim TitlePT(2) As Double
        TitlePT(0) = MyLayout.LateralREC.Center(0) - dW
        TitlePT(1) = MyLayout.LateralREC.Center(1) + MyLayout.LateralREC.Height / 2 + MyLayout.FrontTopDimSpace + MyLayout.TitleHeight / 2 + 2.0#
        AddTitle(TitlePT, "A", MyList)
        TitlePT(0) = MyLayout.LateralREC.Center(0) + dW
        TitlePT(1) = MyLayout.LateralREC.Center(1) + MyLayout.LateralREC.Height / 2 + MyLayout.FrontTopDimSpace + MyLayout.TitleHeight / 2 + 2.0#
        AddTitle(TitlePT, "B", MyList)

        Dim MyLine As New Entity.Line
        MyLine.Pt1(0) = MyLayout.LateralREC.Center(0) - MyLayout.LateralREC.Width / 2 - 18.0#
        MyLine.Pt1(1) = MyLayout.LateralREC.Center(1) + MyLayout.LateralREC.Height / 2
        MyLine.Pt2(0) = MyLayout.LateralREC.Center(0) + MyLayout.LateralREC.Width / 2 + 18.0#
        MyLine.Pt2(1) = MyLayout.LateralREC.Center(1) + MyLayout.LateralREC.Height / 2
        AddArrow(MyLine, "台", Block.ArrowDir.LORIGHT, MyList, False)

        MyLine = New Entity.Line
        MyLine.Pt1(0) = MyLayout.LateralREC.Center(0) - MyLayout.LateralREC.Width / 2 - 18.0#
        MyLine.Pt1(1) = MyLayout.LateralREC.Center(1) - MyLayout.LateralREC.Height / 2
        MyLine.Pt2(0) = MyLayout.LateralREC.Center(0) + MyLayout.LateralREC.Width / 2 + 18.0#
        MyLine.Pt2(1) = MyLayout.LateralREC.Center(1) - MyLayout.LateralREC.Height / 2
        AddArrow(MyLine, "后", Block.ArrowDir.UP, MyList, False)
    End Sub

    ''' <summary>
    ''' Front view with the same title placement as the plan, using FrontTopDimSpace; it adds no
    ''' arrows.
    ''' </summary>
    Private Sub AddFront(ByVal MyLayout As Layout, ByVal MyList As Entity.List)
        '加入承台正面内容
        Dim pFront As New DrawingFront(MyLayout.FrontRec, pBars, pSettings)
        pFront.GetDrawing(MyList)
        '标注
        Dim dW As Double = Math.Max(10.0#, MyLayout.FrontRec.Width / 4)
        Dim TitlePT(2) As Double

        TitlePT(0) = MyLayout.FrontRec.Center(0) - dW
        TitlePT(1) = MyLayout.FrontRec.Center(1) + MyLayout.FrontRec.Height / 2 + MyLayout.FrontTopDimSpace + MyLayout.TitleGapDY + MyLayout.TitleHeight / 2
        AddTitle(TitlePT, "", MyList)
        TitlePT(0) = MyLayout.FrontRec.Center(0) + dW
        TitlePT(1) = MyLayout.FrontRec.Center(1) + MyLayout.FrontRec.Height / 2 + MyLayout.FrontTopDimSpace + MyLayout.TitleGapDY + MyLayout.TitleHeight / 2
        AddTitle(TitlePT, "横断面图", MyList)
    End Sub

    Private Sub AddTitle(ByVal TitlePT As Double(), ByVal TitleValue As String, ByVal MyList As Entity.List)
        ' SectionTitle gets the user ScaleK property and the dimension text height from the
        ' settings.
        Dim MyAddition As New Block.SectionTitle(TitlePT, TitleValue, 4, pSettings.SetDWG.DimTextH, ScaleK, 0.6)
        MyAddition.AddList(MyList)
    End Sub

    Private Sub AddArrow(ByVal MyLine As Entity.Line, ByVal [String] As String, ByVal Dir As Block.ArrowDir, ByVal MyList As Entity.List, ByVal TextHorizontal As Boolean)
        Dim MyArrow As New Block.SectionArrow(MyLine, [String], Dir)
        ' TextHorizontal must be set before AddList emits the arrow's entities.
        MyArrow.TextHorizontal = TextHorizontal
        MyArrow.AddList(MyList)
    End Sub

End Class
