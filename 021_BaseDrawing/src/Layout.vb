Imports Entity
Imports Code
Imports Shape
Imports DataIO
''' <summary>
''' 图框布局
''' </summary>
''' <remarks></remarks>
Public Class Layout
    Private pBorder As Border
    Private pScale As Double
    Public FrontRec As Shape.Rectangle  '正面
    Public LateralREC As Shape.Rectangle   '侧平面，指的是侧边，短边方向
    Public PlaneREC As Shape.Rectangle
    Private pLength As Double
    Private pWidth As Double
    Private pBaseH As Double
    Sub New(ByVal Data As DataBase, ByVal Border As Border, ByVal ScaleK As Double)
        ' All three sizes are multiplied by ScaleK here, so every layout value below is in sheet
        ' units and not in millimetres.
        pLength = Data.BottomLengthX * ScaleK '放大到图上的比例，长度
        pWidth = Data.BottomWidthY * ScaleK '放大到图上的比例，宽度
        pBaseH = Data.BaseHeight * ScaleK '放大到图上的比例，厚度

        pBorder = Border
        pScale = ScaleK
    End Sub
    Friend Sub GetLayout()
        ' RecLateral must run first, because RecFront and RecPlane both place their rectangles
        ' relative to LateralREC.Center.
        Call RecLateral()
        Call RecFront()
        Call RecPlane()
    End Sub
#Region "常量"
    ''' <summary>X方向单边间隔</summary>
    ReadOnly Property GapDX() As Double
        Get
            ' Recomputed on every read from the border and the scaled sizes, never cached.
            GapDX = Me.CalcGapDX()
        End Get
    End Property
    ''' <summary>    Y方向单边间隔    </summary>
    ReadOnly Property TitleGapDY() As Double
        Get
            TitleGapDY = 5
        End Get
    End Property
    ReadOnly Property GapDY() As Double
        Get
            GapDY = Me.CalcGapDY()
        End Get
    End Property
    ''' <summary>      标题高度      </summary>
    ReadOnly Property TitleHeight() As Double
        Get
            TitleHeight = 10
        End Get
    End Property
    ''' <summary>      侧边放大钢筋空白尺寸      </summary>
    ReadOnly Property LeftDimSpace() As Double
        Get
            LeftDimSpace = 13
        End Get
    End Property
    ''' <summary>      侧边放大钢筋空白尺寸      </summary>
    ReadOnly Property RightDimSpace() As Double
        Get
            RightDimSpace = 15
        End Get
    End Property
    ReadOnly Property PlaneTopDimSpace As Double
        Get
            PlaneTopDimSpace = 13
        End Get
    End Property
    ''' <summary>      平面图，底部放大钢筋空白尺寸      </summary>
    ReadOnly Property PlaneLowDimSpace() As Double
        Get
            PlaneLowDimSpace = 5
        End Get
    End Property
    ''' <summary>      正面图，顶部放大钢筋空白尺寸      </summary>
    ReadOnly Property FrontTopDimSpace() As Double
        Get
            FrontTopDimSpace = 13
        End Get
    End Property
    ''' <summary>      正面图，底部放大钢筋空白尺寸      </summary>
    ReadOnly Property FrontLowDimSpace() As Double
        Get
            FrontLowDimSpace = 16
        End Get
    End Property
    ''' <summary>    图形位置示例区域大小    </summary>
    ReadOnly Property SampleHeight() As Double
        Get
            SampleHeight = 40
        End Get
    End Property
#End Region
    Private Function CalcGapDY() As Double
        '这是高度方向，平面+正面
        Dim Space As Double
        ' Subtracts the sample area and two stacked blocks, each made of a title, its gap, a top
        ' dimension space, the view height and a bottom dimension space. One block uses the
        ' thickness and the other the length. For example, with InHeight 300, pBaseH 30 and
        ' pLength 150, the result is 300 − 40 − 63 − 194 = 3.
        Dim Value = Me.pBorder.InHeight - SampleHeight - _
                (TitleHeight + TitleGapDY + PlaneTopDimSpace + Me.pBaseH + PlaneLowDimSpace) - _
                (TitleHeight + TitleGapDY + FrontTopDimSpace + Me.pLength + FrontLowDimSpace)
        Space = Value / 3
        ' Floors the gap at 5, so a crowded sheet still keeps a margin; in the example above, 3 /
        ' 3 = 1 is raised to 5.
        If Space < 5 Then Space = 5
        Return Space
    End Function
    Private Function CalcGapDX() As Double
        '这是宽度方向的布置，顺序为：L1+图形1+L2+图形2+L3
        '按照  L1=L2=L3 的条件进行设置（至少在目前）
        Dim Space As Double
        ' Subtracts two views placed side by side, each padded by LeftDimSpace and RightDimSpace;
        ' for example, InWidth 400, pLength 200 and pWidth 100 give 400 − 228 − 128 = 44, so each
        ' gap is about 14.67.
        Dim Value As Double = pBorder.InWidth - (LeftDimSpace + pLength + RightDimSpace) - (LeftDimSpace + pWidth + RightDimSpace)
        Space = Value / 3
        If Space < 5 Then Space = 5
        Return Space
    End Function
    ''' <summary>
    ''' 绘制侧边图形
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecLateral()
        If TestAreaByCode(60) Then
            LateralREC = New Rectangle
            LateralREC.Width = pWidth '宽度尺寸调整为y轴方向
            LateralREC.Height = pBaseH '厚度尺寸
            ReDim LateralREC.Center(2)
            Dim X0, Y0 As Double
            ' X0 is the inner left edge of the border, and Y0 its inner top edge, measured with Y
            ' increasing upward.
            X0 = pBorder.BaseX0 + pBorder.LeftSide
            Y0 = pBorder.BaseY0 + pBorder.OutHeight - pBorder.TopSide
            ' Moves right past one gap and the left dimension space, then half the width, so the
            ' left edge of the view sits exactly LeftDimSpace inside the gap.
            LateralREC.Center(0) = X0 + GapDX + LeftDimSpace + pWidth / 2
            ' Moves down from the top edge by the gap and the top dimension space, then half the
            ' thickness.
            LateralREC.Center(1) = Y0 - Me.GapDY - Me.FrontTopDimSpace - pBaseH / 2
        End If
    End Sub
    ''' <summary>
    ''' 绘制平面图形
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecPlane()
        If TestAreaByCode(64) Then
        Else
            '开始绘制
            PlaneREC = New Rectangle
            ' Width and height are swapped relative to the front view: this view shows the length
            ' vertically.
            PlaneREC.Width = pWidth
            PlaneREC.Height = pLength '因这是上部平面图，因此，要设置相应尺寸
            ReDim PlaneREC.Center(2)
            Dim X0, Y0 As Double
            X0 = pBorder.BaseX0 + pBorder.LeftSide
            Y0 = pBorder.BaseY0 + pBorder.TopSide
            ' Uses the same X formula as the lateral view, so the plan view sits in the same
            ' column, directly beneath it.
            PlaneREC.Center(0) = X0 + GapDX + LeftDimSpace + pWidth / 2
            ' Walks down from the bottom edge of the lateral view past its lower dimension space,
            ' the title and its gap, one GapDY and the plan's top dimension space, then half the
            ' length.
            PlaneREC.Center(1) = Me.LateralREC.Center(1) - Me.LateralREC.Height / 2 - Me.FrontLowDimSpace - Me.TitleHeight - Me.TitleGapDY - GapDY - Me.PlaneTopDimSpace - pLength / 2
        End If
    End Sub
    ''' <summary>
    ''' 绘制正面
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecFront()
        If TestAreaByCode(68) Then
            Exit Sub
        Else
            '开始正面部分的绘制
            FrontRec = New Rectangle
            FrontRec.Width = pLength '正面，长度方向对应为长度
            FrontRec.Height = pBaseH '正面，高度方向对应于厚度
            ReDim FrontRec.Center(2)
            Dim Y0 As Double
            Y0 = pBorder.BaseY0 + pBorder.OutHeight - pBorder.TopSide
            ' Starts at the right edge of the lateral view and adds RightDimSpace, GapDX,
            ' LeftDimSpace and half the length, which reproduces the horizontal spacing in
            ' CalcGapDX.
            FrontRec.Center(0) = LateralREC.Center(0) + pWidth / 2 + RightDimSpace + GapDX + LeftDimSpace + pLength / 2
            ' Shares the lateral view's centre Y, so both views have the same thickness and line
            ' up on one horizontal row.
            FrontRec.Center(1) = LateralREC.Center(1)
        End If
    End Sub
End Class
