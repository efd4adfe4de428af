Imports System.Windows.Forms
Imports Shape
Imports Entity
Imports Block
Imports DrawingBlock
Imports DataIO
Imports SystemData

''' <summary>
''' Draws the pile cap's front (cross-section) view inside the rectangle Layout assigned.
''' GetDrawing adds the top break line and the outline. It then draws the side bar lines with
''' their outline dimensions, and finally the support bars with the dots of the top, bottom and
''' side bars. All steps share one Reinforce object and write the side-bar and support-bar
''' counts back into it for the later bar schedule.
''' </summary>
Public Class DrawingFront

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
        ' The derived factor (1000 / the user scale), not the user value.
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
        BaseSideXBar(MyList)
        '绘制支撑筋
        BaseSupportBar(MyList)
    End Sub

    ''' <summary>
    ''' Break polylines come from BaseFront in model units, widened by AddLength. They are
    ''' scaled about the origin and moved so the origin lands on the centre of the rectangle's
    ''' top edge.
    ''' </summary>
    Private Sub TopBreakLine(ByVal MyList As Entity.List)
        '顶部断开线
        Dim Mypier As New DataIO.BaseFront(m_DataIO)
        ' Converts the dimension room back to model units and adds 0.3 of a pile diameter:
        ' DimSpace 5, factor 10 and diameter 1.2 give 12 / 10 + 0.36 = 1.56, so 3.12 is
        ' passed.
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

    Private Sub BaseSideXBar(ByVal MyList As Entity.List)
        '绘制承台正面侧面底筋
        Dim DimSpace As Double = 3 + m_DrawingBar.DimSpace
        Dim LeftSpace As Double = 3 + m_DrawingBar.DimSpace
        Dim PlaneBar As New DrawingBlock.Plane(m_DrawingBar, m_REC, m_Bar.BaseSideXBar, m_Bar.BaseSideXZBar, m_Bar.BaseTopXBar, m_Bar.BaseLowXBar, Nothing, Nothing)
        PlaneBar.ScaleK = m_ScaleK
        Dim Col1 As Integer, Col2 As Integer
        ' DrawingBarLine returns Col1 and Col2: Col1 replaces the side-bar count, and Col2 is
        ' added to the XZ count already held.
        PlaneBar.DrawingBarLine(True, False, LeftSpace, DimSpace, MyList, Col1, Col2)
        m_Bar.BaseSideXBar.Count = Col1
        m_Bar.BaseSideXZBar.Count = m_Bar.BaseSideXZBar.Count + Col2
        '加入标注
        Dim DimTopLeft As Double = 3 + 2 * m_DrawingBar.DimSpace
        PlaneBar.GetLeftOutLineDim(m_REC, -DimTopLeft, MyList)
        PlaneBar.GetTopOutLineDim(m_REC, -DimTopLeft, True, False, MyList)
        PlaneBar.GetLowOutLineDim(m_REC, DimSpace + 2, True, False, MyList)
    End Sub

    ''' <summary>
    ''' Draws the support bars and the dots of the bars they cross. The dot positions are worked
    ''' out first, and the guide line is drawn last.
    ''' </summary>
    Private Sub BaseSupportBar(ByVal MyList As Entity.List)
        '绘制承台高度方向支撑筋
        Dim DimSpace As Double = 3 + m_DimleSpace
        Dim DrawingBar As New DrawingBlock.SupportBar(m_REC, m_Bar.BaseSupportBar, False, True)
        DrawingBar.TopLine = m_REC.GetTopSideLine.ToPline
        DrawingBar.LowLine = m_REC.GetLowSideLine.ToPline
        DrawingBar.HookWideth = 0
        ' A hook width is set only for Hook-type support bars; otherwise it stays 0.
        If m_Bar.BaseSupportBar.HoopIndex = Bar.Data.HoopBarIndex.Hook Then
            DrawingBar.HookWideth = m_Bar.BaseSupportBar.MidLength
        End If
        ' The front view spaces support bars by MaxSpace.
        DrawingBar.SpaceX = m_Bar.BaseSupportBar.MaxSpace
        DrawingBar.ScaleK = m_ScaleK

        ' The support bars' X positions are reused for the top and bottom dots so these line
        ' up with the support bar lines.
        Dim DonutX() As Double = DrawingBar.GetBarLineSpreadXi()
        Dim YTopBar As New DrawingBlock.DonutH(m_DrawingBar, m_Bar.BaseTopYBar, m_Bar.BaseTopXBar, Nothing, Nothing)
        YTopBar.ScaleK = m_ScaleK
        YTopBar.DonutAtSideLeft = False
        ' The top and bottom rows always take opposite DonutAtLineOut values, and TopXBarAtTop
        ' swaps the pair.
        If m_Bar.TopXBarAtTop = True Then
            YTopBar.DonutAtLineOut = False
        Else
            YTopBar.DonutAtLineOut = True
        End If
        Dim MyLine As Entity.Line = m_REC.GetTopSideLine()
        YTopBar.GetDrawing(MyLine, MyList, -DimSpace, DonutX, False, True, False)

        Dim YLowBar As New DrawingBlock.DonutH(m_DrawingBar, m_Bar.BaseLowYBar, m_Bar.BaseLowXBar, Nothing, Nothing)
        YLowBar.ScaleK = m_ScaleK
        YLowBar.DonutAtSideLeft = True
        If m_Bar.TopXBarAtTop = True Then
            YLowBar.DonutAtLineOut = True
        Else
            YLowBar.DonutAtLineOut = False
        End If
        MyLine = m_REC.GetLowSideLine()
        YLowBar.GetDrawing(MyLine, MyList, DimSpace + 2, DonutX, False, True, False)

        Dim MyDonut As New DrawingBlock.DonutV(m_DrawingBar, m_Bar.BaseSideXBar, m_Bar.BaseTopXBar, m_Bar.BaseTopYBar, m_Bar.BaseLowYBar)
        MyLine = m_REC.GetRightSideLine()
        MyDonut.ScaleK = m_ScaleK
        MyDonut.DonutAtLineLeft = False
        MyDonut.DonutAtSideLeft = True
        MyDonut.GetDrawing(MyLine, MyList, DimSpace + 2)
        Dim DimTopRight As Double = 3 + 2 * m_DimleSpace
        ' The right dimension sits at 3 + 2·DimSpace + 2 and the top one at the same base
        ' offset, negated; a DimSpace of 5 gives 15 and -13.
        MyDonut.GetRightOutLineDim(m_REC, DimTopRight + 2, MyList)
        MyDonut.GetTopOutLineDim(m_REC, -DimTopRight, False, True, MyList)

        '绘制支撑筋定位线
        DrawingBar.GuidCrossLineY = m_REC.Center(1) + m_REC.Height / 2 - 0.2 * m_DrawingBar.ScaleK - 2 * m_DrawingBar.SetDWG.DimTextH
        ' Must follow MyDonut.GetDrawing, which fills DonutYi with the side dots' Y positions.
        DrawingBar.GetDrawing(MyList, MyDonut.DonutYi)
        ' Here the support-bar total is stored as Count.
        m_Bar.BaseSupportBar.Count = DrawingBar.BarNum
    End Sub

End Class
