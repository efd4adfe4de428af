Imports Entity
Imports Code
Imports Shape
Imports DataIO
Imports DrawingBlock
Imports SystemData
''' <summary>
''' 图框类，里面含有别的各种图形对象
''' </summary>
''' <remarks></remarks>
Public Class DrawingPlane
    '平面钢筋图
    Private pREC As Shape.Rectangle   '生成的矩形
    ''' <summary>
    ''' Set from Bars.Data and used to build the BasePlane in Draw.
    ''' </summary>
    Private pData As DataBase
    ''' <summary>
    ''' Holds the bar objects whose Count fields Draw_TopBar and Draw_LowBar fill with the counts
    ''' the drawing helper returns.
    ''' </summary>
    Private pBar As Reinforce
    Private pSys As SystemData.Datas   '设置
    ''' <summary>
    ''' Taken from MySys.ScaleK and handed to every drawing helper, because the rectangle and bar
    ''' data are in millimetres and not yet scaled.
    ''' </summary>
    Private pScale As Double    '比例
    Private pDimSpace As Double    '留白间隔，用于标注
    '传入的是长度(mm)单位，并非是比例放大后的值
    Sub New(ByVal REC As Shape.Rectangle, ByRef Bars As Reinforce, ByVal MySys As SystemData.Datas)
        Me.pREC = REC
        Me.pData = Bars.Data
        Me.pBar = Bars
        Me.pSys = MySys
        Me.pScale = MySys.ScaleK
        Me.pDimSpace = MySys.DimSpace '标注之间的尺寸预留量
    End Sub
    ''' <summary>
    ''' 用于生成图块中的图形，在完成基本的数据计算后，调用此函数产生图形
    ''' 除图框之外的主要图形都由此产生
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GetDrawing(ByVal pList As List)
        ' One BasePlane is built from the foundation data and shared by both bar methods. The
        ' outline is added first and the dimension line last, so the dimensions go into pList
        ' after every bar entity.
        Dim Plan As New BasePlane(Me.pData)
        '1,绘制外边线
        pList.PLines.Add(Me.pREC.GetOutLine)
        '绘制上部钢筋
        Me.Draw_TopBar(pList, Plan)
        '绘制下部钢筋，主筋
        Me.Draw_LowBar(pList, Plan)

        '6，）绘制标注，先完成常规标注，采用默认的标注参数
        Call DimBaseHV(pList)
    End Sub
    ''' <summary>
    ''' 绘制钢筋部分
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Draw_TopBar(ByVal pList As List, ByVal Plan As BasePlane)
        If TestAreaByCode(48) Then
            '上部的钢筋直接依照原点坐标及钢筋数进行计算即可
            '绘制主筋
            Dim TopBar = Plan.GetPileOutLine()
            ' Places the pile outline circles about the rectangle centre with a rotation of
            ' Math.Atan(1) * 2, which is π/2 (90°), and adds them straight to pList.
            Call ChangeCoord.GetCircles(TopBar, Nothing, Me.pREC.Center, Math.Atan(1) * 2, Me.pScale, "", Nothing, pList, False)
            '绘制箍筋
            Dim DY = 3 + Me.pDimSpace '总长方向
            Dim DX = 3 + Me.pDimSpace '宽方向
            Dim j0, j1 As Integer
            ' The Y bar is passed before the X bar; after the call, j0 is stored on the X bar and
            ' j1 on the Y bar.
            Dim plns As New DrawingBlock.Plane(Me.pSys, Me.pREC, Me.pBar.BaseTopYBar, Me.pBar.BaseTopXBar, Nothing, Nothing, Nothing, Nothing)
            plns.ScaleK = Me.pScale
            plns.DrawingBarLine(True, False, DX, DY, pList, j0, j1)
            '填写数量
            Me.pBar.BaseTopXBar.Count = j0
            Me.pBar.BaseTopYBar.Count = j1

            '绘制标注
            plns.GetTopOutLineDim(Me.pREC, -(3 + 2 * pDimSpace), True, False, pList)
            plns.GetLeftOutLineDim(Me.pREC, -(3 + 2 * pDimSpace), pList)

        End If
    End Sub
    ''' <summary>
    ''' 绘制底筋
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Draw_LowBar(ByVal pList As List, ByVal Plan As BasePlane)
        If TestAreaByCode(52) Then
            '依据钢筋尺寸及数量等进行计算，然后绘制钢筋线
            Dim DY = 3 + Me.pDimSpace
            Dim DX = 3 + Me.pDimSpace
            Dim j0, j1 As Integer
            Dim plns As New DrawingBlock.Plane(Me.pSys, Me.pREC, Me.pBar.BaseLowYBar, Me.pBar.BaseLowXBar, Nothing, Nothing, Nothing, Nothing)
            plns.ScaleK = Me.pScale
            ' The flags are swapped relative to the top bars, so this call draws the bottom bar
            ' set with the same insets.
            plns.DrawingBarLine(False, True, DX, DY, pList, j0, j1)
            '绘制放大钢筋及其标注
            Me.pBar.BaseLowXBar.Count = j0
            Me.pBar.BaseLowYBar.Count = j1
            plns.GetTopOutLineDim(Me.pREC, -(3 + 2 * pDimSpace), False, True, pList) '仅做单面
            ' Only the bottom bars take a right-side dimension, and its offset is positive where
            ' the top and left offsets are negative.
            plns.GetRightOutLineDim(Me.pREC, (3 + 2 * pDimSpace), pList)
        End If
    End Sub
    ''' <summary>
    ''' Builds one dimension along the bottom edge of the plan outline, from its bottom-left corner
    ''' to its bottom-right corner; for example, with a centre of (100, 50), a width of 40 and a
    ''' height of 60, the line runs from (80, 20) to (120, 20).
    ''' </summary>
    Private Sub DimBaseHV(ByVal pList As List)
        '计算标注的Dxf
        If TestAreaByCode(56) Then
            Dim Sp = 3 + Me.pDimSpace
            Dim DimHV As New DimHV(pSys)
            Dim PtsLine As New Line
            PtsLine.Pt1(0) = Me.pREC.Center(0) - Me.pREC.Width / 2  '长度方向
            PtsLine.Pt1(1) = Me.pREC.Center(1) - Me.pREC.Height / 2

            PtsLine.Pt2(0) = Me.pREC.Center(0) + Me.pREC.Width / 2 '宽度方向
            PtsLine.Pt2(1) = Me.pREC.Center(1) - Me.pREC.Height / 2
            '输入底部标注
            Dim s As String = ""
            DimHV.BaseLine = PtsLine
            DimHV.BaseLineChanged = True
            DimHV.TextReplace = s
            DimHV.TextDistance = Sp
            pList.HVdims.Add(DimHV)
        End If
    End Sub

End Class
