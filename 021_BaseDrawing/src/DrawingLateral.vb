Imports System.Windows.Forms
Imports Shape
Imports Entity
Imports Block
Imports DrawingBlock
Imports DataIO
Imports SystemData

''' <summary>
''' Draws the pile cap's side view inside the rectangle Layout assigned, following the front
''' view's steps with the X and Y bar roles swapped. GetDrawing adds the top break line and the
''' outline, then the side bar lines with their dimensions, then the support bars with the top,
''' bottom and side dots. It writes the side-bar counts and the support-bar row count into the
''' shared Reinforce, which the bar schedule reads after all views are drawn.
''' </summary>
Public Class DrawingLateral

    Private m_REC As Shape.Rectangle
    Private m_DataIO As DataIO.DataBase
    Private m_Bar As Reinforce
    Private m_DrawingBar As SystemData.Datas
    Private m_ScaleK As Double
    Private m_DimleSpace As Double
    Private m_Panel As System.Windows.Forms.GroupBox

    Public Sub New(ByVal REC As Shape.Rectangle, ByRef Bars As Reinforce, ByVal MySys As SystemData.Datas)
        m_REC = REC
        m_DataIO = Bars.Data
        m_Bar = Bars
        m_DrawingBar = MySys
        ' The derived factor (1000 / the user scale) shared by every step here.
        m_ScaleK = MySys.ScaleK
        m_DimleSpace = MySys.DimSpace
        m_Panel = m_Panel
    End Sub

    Friend Sub GetDrawing(ByVal MyList As Entity.List)
        '绘制立面图
        '顶部断开线
        TopBreakLine(MyList)
        '绘制边框线
        MyList.PLines.Add(m_REC.GetOutLine())
        '绘制侧面底筋
        BaseSideYBar(MyList)
        '绘制支撑筋
        BaseSupportBar(MyList)
    End Sub

    ''' <summary>
    ''' Break polylines come from BaseLateral in model units; they are scaled about the origin
    ''' and then moved to the centre of the rectangle's top edge.
    ''' </summary>
    Private Sub TopBreakLine(ByVal MyList As Entity.List)
        '顶部断开线
        Dim Mypier As New DataIO.BaseLateral(m_DataIO)
        ' Dimension room in model units plus 0.3 of a pile diameter: DimSpace 5, factor 10 and
        ' diameter 1.0 give 1.2 + 0.3 = 1.5, so 3.0 is passed.
        Dim AddLength As Double = (2 + 2 * m_DimleSpace) / m_ScaleK + 0.3 * m_DataIO.PileDiameter
        Dim PlineList As List(Of Entity.Pline) = Mypier.GetTopBreakPLine(2 * AddLength, False, 0)
        Dim MovePT(2) As Double, i As Integer
        MovePT(0) = m_REC.Center(0)
        MovePT(1) = m_REC.Center(1) + m_REC.Height / 2
        Dim BasePTIndex(2) As Double
        For i = 0 To PlineList.Count - 1
            ' Empty entries in the returned list are skipped.
            If Not (PlineList(i) Is Nothing) Then
                PlineList(i) = PlineList(i).Scale(BasePTIndex, m_ScaleK)
                PlineList(i) = PlineList(i).Move(BasePTIndex, MovePT)
                MyList.PLines.Add(PlineList(i))
            End If
        Next
    End Sub

    Private Sub BaseSideYBar(ByVal MyList As Entity.List)
        '绘制承台正面侧面底筋
        Dim DimSpace As Double = 3 + m_DimleSpace
        Dim LeftSpace As Double = 3 + m_DimleSpace

        ' Here the side bar lines are bounded by the Y bars, not the X bars as in the front
        ' view.
        Dim PlaneBar As New DrawingBlock.Plane(m_DrawingBar, m_REC, m_Bar.BaseSideXBar, m_Bar.BaseSideXZBar, m_Bar.BaseTopYBar, m_Bar.BaseLowYBar, Nothing, Nothing)
        PlaneBar.ScaleK = m_ScaleK
        Dim SpaceCheck As Double = m_Bar.BaseTopYBar.LineCenterToPlane + m_Bar.BaseTopYBar.OutDiameter / 2000
        Dim SpaceCheck2 As Double = m_Bar.BaseLowYBar.LineCenterToPlane + m_Bar.BaseLowYBar.OutDiameter / 2000
        Dim Col1 As Integer, Col2 As Integer
        ' Col1 overwrites the side-bar count and Col2 adds to the XZ count, so whichever view
        ' runs last sets Col1's value.
        PlaneBar.DrawingBarLine(True, False, LeftSpace, DimSpace, MyList, Col1, Col2)
        m_Bar.BaseSideXBar.Count = Col1
        m_Bar.BaseSideXZBar.Count = m_Bar.BaseSideXZBar.Count + Col2

        '加入标注
        Dim DimTopLeft As Double = 3 + 2 * m_DimleSpace
        PlaneBar.GetLeftOutLineDim(m_REC, -DimTopLeft, MyList)
        PlaneBar.GetTopOutLineDim(m_REC, -DimTopLeft, True, False, MyList)
        PlaneBar.GetLowOutLineDim(m_REC, DimSpace + 2, True, False, MyList)
    End Sub

    ''' <summary>
    ''' Draws the support bars with the dots of the bars they cross. The dot positions are
    ''' produced first, and the guide line is drawn last.
    ''' </summary>
    Private Sub BaseSupportBar(ByVal MyList As Entity.List)
        '绘制承台高度方向支撑筋
        Dim DimSpace As Double = 3 + m_DimleSpace
        Dim DrawingBar As New DrawingBlock.SupportBar(m_REC, m_Bar.BaseSupportBar, False, True)
        DrawingBar.TopLine = m_REC.GetTopSideLine.ToPline
        DrawingBar.LowLine = m_REC.GetLowSideLine.ToPline
        DrawingBar.HookWideth = 0
        ' A hook width is set only for Straight-type support bars; otherwise it stays 0.
        If m_Bar.BaseSupportBar.HoopIndex = Bar.Data.HoopBarIndex.Straight Then
            DrawingBar.HookWideth = m_Bar.BaseSupportBar.MidLength
        End If
        ' The side view spaces support bars by MinSpace.
        DrawingBar.SpaceX = m_Bar.BaseSupportBar.MinSpace
        DrawingBar.ScaleK = m_ScaleK

        ' The support-bar X positions align the top and bottom dots with the support bar
        ' lines.
        Dim DonutX() As Double = DrawingBar.GetBarLineSpreadXi()
        ' The top row draws BaseTopXBar dots against BaseTopYBar, the reverse of the front
        ' view's pairing.
        Dim XTopBar As New DrawingBlock.DonutH(m_DrawingBar, m_Bar.BaseTopXBar, m_Bar.BaseTopYBar, Nothing, Nothing)
        XTopBar.ScaleK = m_ScaleK
        XTopBar.DonutAtSideLeft = False
        If m_Bar.TopXBarAtTop = True Then
            XTopBar.DonutAtLineOut = False
        Else
            XTopBar.DonutAtLineOut = True
        End If
        Dim MyLine As Entity.Line = m_REC.GetTopSideLine()
        XTopBar.GetDrawing(MyLine, MyList, -DimSpace, DonutX, False, True, False)


        Dim XLabBar As New DrawingBlock.DonutH(m_DrawingBar, m_Bar.BaseLowXBar, m_Bar.BaseLowYBar, Nothing, Nothing)
        XLabBar.ScaleK = m_ScaleK
        XLabBar.DonutAtSideLeft = True
        ' The top and bottom rows always take opposite DonutAtLineOut values, and TopXBarAtTop
        ' swaps the pair.
        If m_Bar.TopXBarAtTop = True Then
            XLabBar.DonutAtLineOut = True
        Else
            XLabBar.DonutAtLineOut = False
        End If
        MyLine = m_REC.GetLowSideLine()
        XLabBar.GetDrawing(MyLine, MyList, DimSpace + 2, DonutX, False, True, False)

        Dim MyDonut As New DrawingBlock.DonutV(m_DrawingBar, m_Bar.BaseSideXBar, m_Bar.BaseTopYBar, m_Bar.BaseTopXBar, m_Bar.BaseLowXBar)
        MyLine = m_REC.GetRightSideLine()

        MyDonut.ScaleK = m_ScaleK
        MyDonut.DonutAtLineLeft = False
        MyDonut.DonutAtSideLeft = True
        MyDonut.GetDrawing(MyLine, MyList, DimSpace + 2)

        Dim DimTopRight As Double = 3 + 2 * m_DimleSpace
        ' The right dimension sits at 3 + 2·DimSpace + 2, and the top one at the negated base
        ' offset.
        MyDonut.GetRightOutLineDim(m_REC, DimTopRight + 2, MyList)
        MyDonut.GetTopOutLineDim(m_REC, -DimTopRight, False, True, MyList)

        ' Read only after MyDonut.GetDrawing has filled the side dots' Y positions.
        Dim AngleDonutY() As Double = MyDonut.DonutYi
        '绘制支撑筋定位线
        DrawingBar.GuidCrossLineY = m_REC.Center(1) + m_REC.Height / 2 - 0.2 * m_DrawingBar.ScaleK - 2 * m_DrawingBar.SetDWG.DimTextH
        DrawingBar.GetDrawing(MyList, AngleDonutY)
        ' Here the support-bar total is stored as RowCount, while the front view writes Count.
        m_Bar.BaseSupportBar.RowCount = DrawingBar.BarNum
    End Sub

End Class
