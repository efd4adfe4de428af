Option Explicit On

Imports System.Math
Imports Bar
Imports Bar.Data

''' <summary>
''' Turns a string bar table into placed, sized bar objects for a foundation slab. The constructor
''' loads the table, and SetData then builds each bar from its table row and sets its label. SetData
''' runs three steps in a fixed order: SetDYOfBar places each layer from covers and diameters,
''' choosing the outermost top and bottom layers; SetBarDYOfBar caps leg lengths to the slab height
''' and may replace the side XZ bar; SetAllBarLength derives the lengths. All bars are public
''' fields, so each step reads positions written by the step before it.
''' </summary>
Public Class Reinforce
#Region "钢筋数据类"
    Public BaseTopXBar As Bar.Data            '底板顶面X方向钢筋数据
    Public BaseTopYBar As Bar.Data            '底板顶面Y方向钢筋数据
    Public BaseLowXBar As Bar.Data            '底板底面X方向钢筋数据
    Public BaseLowYBar As Bar.Data            '底板底面Y方向钢筋数据
    Public BaseSideXBar As Bar.Data           '底板侧面X方向钢筋数据
    Public BaseSideXZBar As Bar.Data          '底板侧面XZ方向钢筋数据
    Public BaseSideYZBar As Bar.Data          '底板侧面YZ方向钢筋数据
    Public BaseSupportBar As Bar.Data         '底板支撑筋数据

    Public AddTopXBar As Bar.Data	            '底板附面X向钢筋数据
    Public AddTopYBar As Bar.Data	            '底板附面Y向钢筋数据
    Public AddTopZBar As Bar.Data	            '底板附面Z向钢筋数据
    Public AddSideXBar As Bar.Data            '底板附侧面X向钢筋数据
    Public AddSideYBar As Bar.Data            '底板附侧面Y向钢筋数据
    Public AddSideZBar As Bar.Data            '底板附侧面Z向钢筋数据
    Public AddSupportBar As Bar.Data	        '底板侧面支撑筋数据
#End Region

    ''' <summary>
    ''' Rows 0–5 and 10 are read by SetData. Cells are strings and are converted implicitly when
    ''' assigned to numeric bar properties, so non-numeric text fails with a conversion error.
    ''' </summary>
    Public Bar(,) As String                       '钢筋配筋效能表
    Public BarSet As SystemData.SetBar            '钢筋配筋设置
    Public Data As DataIO.DataBase                '板梁体数据
    ''' <summary>
    ''' Must be set before SetData, which creates a new SetBar for this user and replaces whatever
    ''' BarSet the constructor received.
    ''' </summary>
    Public UserID As String
    Public RootDir As String
    Public FileDir As String
    Public FileID As String

    ''' <summary>
    ''' InputBar is called before the table is taken, because Bar then refers to the same array
    ''' object as Data.Bar.
    ''' </summary>
    Public Sub New(ByVal Data As DataIO.DataBase, ByVal BarSet As SystemData.SetBar)
        Me.Data = Data
        Me.BarSet = BarSet
        Data.InputBar()
        Bar = Data.Bar
    End Sub

    ''' <summary>
    ''' Recomputed on every read from the current top bar fields, so it is meaningful only after
    ''' SetData has created BaseTopXBar and BaseTopYBar.
    ''' </summary>
    Public ReadOnly Property TopXBarAtTop() As Boolean
        Get
            TopXBarAtTop = SetTopXBarAtTop()
        End Get
    End Property

    Public ReadOnly Property LowXBarAtLow() As Boolean
        Get
            LowXBarAtLow = SetLowXBarAtLow()
        End Get
    End Property

#Region "板控制"
    ''' <summary>
    ''' Picks the outermost top layer. If both TheDouble values are 0, X is outermost only when its
    ''' diameter is strictly larger: X 25 and Y 20 gives True, but equal diameters give False. X
    ''' with non-zero TheDouble and Y with 0 gives False. Y non-zero and X 0 gives True. Both
    ''' non-zero keeps the initial False.
    ''' </summary>
    Private Function SetTopXBarAtTop() As Boolean
        SetTopXBarAtTop = False
        If BaseTopXBar.Diameter > BaseTopYBar.Diameter And BaseTopXBar.TheDouble = 0 And BaseTopYBar.TheDouble = 0 Then
            SetTopXBarAtTop = True
        ElseIf BaseTopXBar.TheDouble <> 0 And BaseTopYBar.TheDouble = 0 Then
            SetTopXBarAtTop = False
        End If
        If BaseTopYBar.TheDouble <> 0 And BaseTopXBar.TheDouble = 0 Then SetTopXBarAtTop = True
    End Function

    ''' <summary>
    ''' Same rule as SetTopXBarAtTop, applied to the bottom layers: True means the bottom X layer is
    ''' outermost.
    ''' </summary>
    Private Function SetLowXBarAtLow() As Boolean
        SetLowXBarAtLow = False
        If BaseLowXBar.Diameter > BaseLowYBar.Diameter And BaseLowXBar.TheDouble = 0 And BaseLowYBar.TheDouble = 0 Then
            SetLowXBarAtLow = True
        ElseIf BaseLowXBar.TheDouble <> 0 And BaseLowYBar.TheDouble = 0 Then
            SetLowXBarAtLow = False
        End If
        If BaseLowYBar.TheDouble <> 0 And BaseLowXBar.TheDouble = 0 Then SetLowXBarAtLow = True
    End Function
#End Region

#Region "设置"
    ''' <summary>
    ''' Each row sets one bar in the same way. Column 0 is the diameter and column 1 is the
    ''' TheDouble code. Column 2 is used for both max and min spacing, and column 3 for both hook
    ''' heads. Column 4 is the net cover, and column 5 is used for both DY values.
    ''' </summary>
    Friend Sub GetBaseBar()
        BarSet = New SystemData.SetBar(UserID)
        BarSet.Input()
        BaseTopXBar = New Bar.Data(BarSet)
        BaseTopXBar.Diameter = Bar(0, 0)
        BaseTopXBar.TheDouble = Double2Index(Bar(0, 1))
        BaseTopXBar.MaxSpace = Bar(0, 2)
        BaseTopXBar.MinSpace = Bar(0, 2)
        BaseTopXBar.StartHookHead = Bar(0, 3)
        BaseTopXBar.EndHookHead = Bar(0, 3)
        BaseTopXBar.NetCover = Bar(0, 4)
        BaseTopXBar.LeftDY = Bar(0, 5)
        BaseTopXBar.RightDY = Bar(0, 5)
        BaseTopXBar.Align = Alignment.Center

        BaseTopYBar = New Bar.Data(BarSet)
        BaseTopYBar.Diameter = Bar(1, 0)
        BaseTopYBar.TheDouble = Double2Index(Bar(1, 1))
        BaseTopYBar.MaxSpace = Bar(1, 2)
        BaseTopYBar.MinSpace = Bar(1, 2)
        BaseTopYBar.StartHookHead = Bar(1, 3)
        BaseTopYBar.EndHookHead = Bar(1, 3)
        BaseTopYBar.NetCover = Bar(1, 4)
        BaseTopYBar.LeftDY = Bar(1, 5)
        BaseTopYBar.RightDY = Bar(1, 5)
        BaseTopYBar.Align = Alignment.Center

        BaseLowXBar = New Bar.Data(BarSet)
        BaseLowXBar.Diameter = Bar(2, 0)
        BaseLowXBar.TheDouble = Double2Index(Bar(2, 1))
        BaseLowXBar.MaxSpace = Bar(2, 2)
        BaseLowXBar.MinSpace = Bar(2, 2)
        BaseLowXBar.StartHookHead = Bar(2, 3)
        BaseLowXBar.EndHookHead = Bar(2, 3)
        BaseLowXBar.NetCover = Bar(2, 4)
        BaseLowXBar.LeftDY = Bar(2, 5)
        BaseLowXBar.RightDY = Bar(2, 5)
        BaseLowXBar.Align = Alignment.Center

        BaseLowYBar = New Bar.Data(BarSet)
        BaseLowYBar.Diameter = Bar(3, 0)
        BaseLowYBar.TheDouble = Double2Index(Bar(3, 1))
        BaseLowYBar.MaxSpace = Bar(3, 2)
        BaseLowYBar.MinSpace = Bar(3, 2)
        BaseLowYBar.StartHookHead = Bar(3, 3)
        BaseLowYBar.EndHookHead = Bar(3, 3)
        BaseLowYBar.NetCover = Bar(3, 4)
        BaseLowYBar.LeftDY = Bar(3, 5)
        BaseLowYBar.RightDY = Bar(3, 5)
        BaseLowYBar.Align = Alignment.Center

        BaseSideXBar = New Bar.Data(BarSet)
        BaseSideXBar.Diameter = Bar(4, 0)
        BaseSideXBar.TheDouble = Double2Index(Bar(4, 1))
        BaseSideXBar.MaxSpace = Bar(4, 2)
        BaseSideXBar.MinSpace = Bar(4, 2)
        BaseSideXBar.StartHookHead = Bar(4, 3)
        BaseSideXBar.EndHookHead = Bar(4, 3)
        BaseSideXBar.NetCover = Bar(4, 4)
        BaseSideXBar.LeftDY = Bar(4, 5)
        BaseSideXBar.RightDY = Bar(4, 5)
        BaseSideXBar.Align = Alignment.Center

        BaseSideXZBar = New Bar.Data(BarSet)
        BaseSideXZBar.Diameter = Bar(5, 0)
        BaseSideXZBar.TheDouble = Double2Index(Bar(5, 1))
        BaseSideXZBar.MaxSpace = Bar(5, 2)
        BaseSideXZBar.MinSpace = Bar(5, 2)
        BaseSideXZBar.StartHookHead = Bar(5, 3)
        BaseSideXZBar.EndHookHead = Bar(5, 3)
        BaseSideXZBar.NetCover = Bar(5, 4)
        BaseSideXZBar.LeftDY = Bar(5, 5)
        BaseSideXZBar.RightDY = Bar(5, 5)
        BaseSideXZBar.Align = Alignment.Center
        ' Enable is set only when the diameter exceeds 1; otherwise this line leaves it untouched.
        If BaseSideXZBar.Diameter > 1 Then BaseSideXZBar.Enable = True

        Dim JN As String = Nothing
        Dim NG As String = Nothing
        ' The support bar is built as a DataHook and reads row 10 with its own column layout.
        ' Column 1 is used both as hoop width and as MidDX, and columns 3 and 4 give separate max
        ' and min spacing.
        BaseSupportBar = New Bar.DataHook
        BaseSupportBar.BarSet = BarSet
        BaseSupportBar.Diameter = Bar(10, 0)
        BaseSupportBar.HoopWidth = Bar(10, 1)
        BaseSupportBar.HoopIndex = Bar(10, 2)
        BaseSupportBar.MaxSpace = Bar(10, 3)
        BaseSupportBar.MinSpace = Bar(10, 4)
        BaseSupportBar.StartHookHead = Bar(10, 5)
        BaseSupportBar.EndHookHead = Bar(10, 5)
        BaseSupportBar.MidDX = Bar(10, 1)

        If BarSet.IndexStyle = SystemData.BarIndexStyle.JN Then
            BaseLowXBar.Index = "JNDI-X"
            BaseLowYBar.Index = "JNDI-Y"
            BaseTopXBar.Index = "JNDIU-X"
            BaseTopYBar.Index = "JNDIU-Y"
            BaseSideXBar.Index = "JNDIS-X"
            ' A side XZ diameter above 6 gives the XZ bar its own label and the support bar a
            ' plain label. Otherwise the XZ bar gets no label here, and the support bar takes the
            ' combined label instead.
            If BaseSideXZBar.Diameter > 6 Then
                BaseSideXZBar.Index = "JNDIS-XZ"
                BaseSupportBar.Index = "JNDII"
            Else
                BaseSupportBar.Index = "JNDIS-XZJ"
            End If
        Else
            BaseLowXBar.Index = "NG-X"
            BaseLowYBar.Index = "NG-Y"
            BaseTopXBar.Index = "NG-XU"
            BaseTopYBar.Index = "NG-YU"
            BaseSideXBar.Index = "NG-XS"
            If BaseSideXZBar.Diameter > 6 Then
                BaseSideXZBar.Index = "NG-XSZ"
                BaseSupportBar.Index = "NG-NG"
            Else
                BaseSupportBar.Index = "NG-XZJNG"
            End If
        End If

        ' The order matters. SetBarDYOfBar reads the LineCenterToPlane values from SetDYOfBar, and
        ' SetAllBarLength reads the head distances that both earlier steps write.
        SetDYOfBar()
        SetBarDYOfBar()
        SetAllBarLength()
    End Sub

    ''' <summary>
    ''' Diameters are divided by 1000 so they add to covers in the slab's length unit. Example: top
    ''' Y cover 0.05, top Y OutDiameter 22 and top X OutDiameter 20 give a top X
    ''' StartLineCenterToSide of 0.05 + 0.022 + 0.010 = 0.082.
    ''' </summary>
    Private Sub SetDYOfBar()
        '顶板X向筋Z坐标
        BaseTopXBar.StartLineCenterToSide = BaseTopYBar.NetCover + BaseTopYBar.OutDiameter / 1000 + BaseTopXBar.OutDiameter / (2 * 1000)
        BaseTopYBar.StartLineCenterToSide = BaseTopXBar.NetCover + BaseTopXBar.OutDiameter / 1000 + BaseTopYBar.OutDiameter / (2 * 1000)
        BaseLowXBar.StartLineCenterToSide = BaseLowYBar.NetCover + BaseLowYBar.OutDiameter / 1000 + BaseLowXBar.OutDiameter / (2 * 1000)
        BaseLowYBar.StartLineCenterToSide = BaseLowXBar.NetCover + BaseLowXBar.OutDiameter / 1000 + BaseLowYBar.OutDiameter / (2 * 1000)

        BaseTopXBar.EndLineCenterToSide = BaseTopXBar.StartLineCenterToSide
        BaseTopYBar.EndLineCenterToSide = BaseTopYBar.StartLineCenterToSide
        BaseLowXBar.EndLineCenterToSide = BaseLowXBar.StartLineCenterToSide
        BaseLowYBar.EndLineCenterToSide = BaseLowYBar.StartLineCenterToSide

        ' The start head of the side XZ bar is pushed in by Data.PileIn as well as by cover and
        ' half diameter. The end head uses only cover and half diameter.
        BaseSideXZBar.StartHeadToSide = Data.PileIn + BaseSideXZBar.NetCover + BaseSideXZBar.OutDiameter / (2 * 1000)
        BaseSideXZBar.EndHeadToSide = BaseSideXZBar.NetCover + BaseSideXZBar.OutDiameter / (2 * 1000)
        BaseSideXZBar.StartLineCenterToSide = BaseSideXZBar.NetCover + BaseSideXZBar.OutDiameter / (2 * 1000)
        BaseSideXZBar.EndLineCenterToSide = BaseSideXZBar.StartLineCenterToSide
        '基础上面钢筋Y坐标
        If TopXBarAtTop Then
            BaseTopXBar.LineCenterToPlane = BaseTopXBar.NetCover + BaseTopXBar.OutDiameter / (2 * 1000)
            BaseTopYBar.LineCenterToPlane = BaseTopXBar.NetCover + BaseTopXBar.OutDiameter / 1000 + BaseTopYBar.OutDiameter / (2 * 1000)
            BaseSupportBar.EndHeadToSide = BaseTopYBar.LineCenterToPlane - BaseTopYBar.OutDiameter / (2 * 1000) - BaseSupportBar.OutDiameter / (2 * 1000)
        Else
            BaseTopYBar.LineCenterToPlane = BaseTopYBar.NetCover + BaseTopYBar.OutDiameter / (2 * 1000)
            BaseTopXBar.LineCenterToPlane = BaseTopYBar.NetCover + BaseTopYBar.OutDiameter / 1000 + BaseTopXBar.OutDiameter / (2 * 1000)
            BaseSupportBar.EndHeadToSide = BaseTopXBar.LineCenterToPlane - BaseTopXBar.OutDiameter / (2 * 1000) - BaseSupportBar.OutDiameter / (2 * 1000)
        End If
        '基础下面钢筋Y坐标
        If LowXBarAtLow Then
            If Data.PileIn > 0.01 Then
                BaseLowXBar.LineCenterToPlane = Data.PileIn + BaseLowXBar.OutDiameter / (2 * 1000)
            Else
                BaseLowXBar.LineCenterToPlane = BaseLowXBar.NetCover + BaseLowXBar.OutDiameter / (2 * 1000)
            End If
            BaseLowYBar.LineCenterToPlane = BaseLowXBar.LineCenterToPlane + BaseLowXBar.OutDiameter / (2 * 1000) + BaseLowYBar.OutDiameter / (2 * 1000)
            ' The support bar's start head sits touching the inner bottom layer on the side away
            ' from the bottom face.
            BaseSupportBar.StartHeadToSide = BaseLowYBar.LineCenterToPlane - BaseLowYBar.OutDiameter / (2 * 1000) - BaseSupportBar.OutDiameter / (2 * 1000)
        Else
            If Data.PileIn > 0.01 Then
                BaseLowYBar.LineCenterToPlane = Data.PileIn + BaseLowYBar.OutDiameter / (2 * 1000)
            Else
                BaseLowYBar.LineCenterToPlane = BaseLowYBar.NetCover + BaseLowYBar.OutDiameter / (2 * 1000)
            End If
            BaseLowXBar.LineCenterToPlane = BaseLowYBar.LineCenterToPlane + BaseLowYBar.OutDiameter / (2 * 1000) + BaseLowXBar.OutDiameter / (2 * 1000)
            BaseSupportBar.StartHeadToSide = BaseLowXBar.LineCenterToPlane - BaseLowXBar.OutDiameter / (2 * 1000) - BaseSupportBar.OutDiameter / (2 * 1000)
        End If
    End Sub

    ''' <summary>
    ''' The return value is never assigned. The method works only through the bar fields it updates.
    ''' </summary>
    Private Function SetBarDYOfBar() As Double
        Dim TopY As Double
        Dim LowY As Double
        TopY = BaseTopXBar.LineCenterToPlane
        ' LowY is the depth from the bottom face at which the top X leg would meet the bottom Y
        ' bar. Height minus (TopY + LowY) caps the leg length. Example: height 1.0, TopY 0.060 and
        ' LowY 0.081 - (0.011 + 0.010) = 0.060 give 0.880, so a table DY of 1.2 becomes 0.880.
        LowY = BaseLowYBar.LineCenterToPlane - (BaseLowYBar.OutDiameter / (2 * 1000) + BaseTopXBar.OutDiameter / (2 * 1000))
        BaseTopXBar.LeftDY = Min(BaseTopXBar.LeftDY, Data.BaseHeight - (TopY + LowY))
        BaseTopXBar.RightDY = BaseTopXBar.LeftDY
        TopY = BaseTopYBar.LineCenterToPlane
        LowY = BaseLowXBar.LineCenterToPlane - (BaseLowXBar.OutDiameter / (2 * 1000) + BaseTopYBar.OutDiameter / (2 * 1000))
        BaseTopYBar.LeftDY = Min(BaseTopYBar.LeftDY, Data.BaseHeight - (TopY + LowY))
        BaseTopYBar.RightDY = BaseTopYBar.LeftDY
        '因侧力筋与顶板钢筋平行，需判断侧力筋与顶，底板钢筋数据是否一致
        If Abs(BaseTopYBar.LeftDY - (Data.BaseHeight - (TopY + LowY))) < 0.001 Then
            BaseSideXZBar = BaseTopYBar.Copy
            BaseSideXZBar.Enable = False
            If LowXBarAtLow Then
                ' When the bottom X layer is outermost, the copy's start head sits just above that
                ' layer; otherwise it sits just below it.
                BaseSideXZBar.StartHeadToSide = BaseLowXBar.LineCenterToPlane + BaseLowXBar.OutDiameter / (2 * 1000) + BaseSideXZBar.OutDiameter / (2 * 1000)
            Else
                BaseSideXZBar.StartHeadToSide = BaseLowXBar.LineCenterToPlane - BaseLowXBar.OutDiameter / (2 * 1000) - BaseSideXZBar.OutDiameter / (2 * 1000)
            End If
            BaseSideXZBar.EndHeadToSide = BaseTopYBar.LineCenterToPlane
            BaseSideXZBar.StartLineCenterToSide = BaseTopYBar.StartLineCenterToSide
            BaseSideXZBar.EndLineCenterToSide = BaseTopYBar.EndLineCenterToSide
            BaseSideXZBar.LineCenterToPlane = BaseTopYBar.StartHeadToSide
        End If

        ' The bottom bars are capped the same way, measuring from the bottom face up to where the
        ' leg would meet the inner top layer.
        TopY = BaseTopYBar.LineCenterToPlane - (BaseTopYBar.OutDiameter / (2 * 1000) + BaseLowXBar.OutDiameter / (2 * 1000))
        LowY = BaseLowXBar.LineCenterToPlane
        BaseLowXBar.LeftDY = Min(BaseLowXBar.LeftDY, Data.BaseHeight - (TopY + LowY))
        BaseLowXBar.RightDY = BaseLowXBar.LeftDY
        TopY = BaseTopXBar.LineCenterToPlane - (BaseTopXBar.OutDiameter / (2 * 1000) + BaseLowYBar.OutDiameter / (2 * 1000))
        LowY = BaseLowYBar.LineCenterToPlane
        BaseLowYBar.LeftDY = Min(BaseLowYBar.LeftDY, Data.BaseHeight - (TopY + LowY))
        BaseLowYBar.RightDY = BaseLowYBar.LeftDY
        '因侧力筋与顶，底板钢筋平行，需判断侧力筋与底板钢筋数据是否一致
        If Abs(BaseLowYBar.LeftDY - (Data.BaseHeight - (TopY + LowY))) < 0.001 Then
            BaseSideXZBar = BaseLowYBar.Copy
            BaseSideXZBar.Enable = False
            BaseSideXZBar.StartHeadToSide = BaseLowYBar.LineCenterToPlane
            If TopXBarAtTop Then
                BaseSideXZBar.EndHeadToSide = BaseTopXBar.LineCenterToPlane + BaseTopXBar.OutDiameter / (2 * 1000) + BaseSideXZBar.OutDiameter / (2 * 1000)
            Else
                BaseSideXZBar.EndHeadToSide = BaseTopXBar.LineCenterToPlane - BaseTopXBar.OutDiameter / (2 * 1000) - BaseSideXZBar.OutDiameter / (2 * 1000)
            End If
            BaseSideXZBar.StartLineCenterToSide = BaseLowYBar.StartLineCenterToSide
            BaseSideXZBar.EndLineCenterToSide = BaseLowYBar.EndLineCenterToSide
            BaseSideXZBar.LineCenterToPlane = BaseLowYBar.StartHeadToSide
        End If

    End Function

    ''' <summary>
    ''' Each straight length is the overall slab dimension minus the head distances at both ends.
    ''' The side XZ bar uses Data.HeightZ1 instead of a plan dimension.
    ''' </summary>
    Private Sub SetAllBarLength()
        BaseTopXBar.MidLength = Data.BottomLengthX - BaseTopXBar.StartHeadToSide - BaseTopXBar.EndHeadToSide
        BaseLowXBar.MidLength = Data.BottomLengthX - BaseLowXBar.StartHeadToSide - BaseLowXBar.EndHeadToSide
        BaseTopYBar.MidLength = Data.BottomWidthY - BaseTopYBar.StartHeadToSide - BaseTopYBar.EndHeadToSide
        BaseLowYBar.MidLength = Data.BottomWidthY - BaseLowYBar.StartHeadToSide - BaseLowYBar.EndHeadToSide
        BaseSideXZBar.MidLength = Data.HeightZ1 - BaseSideXZBar.StartHeadToSide - BaseSideXZBar.EndHeadToSide
        '------------ X向较长
        If Data.BottomLengthX > Data.BottomWidthY Then
            BaseSideXBar.MidLength = Data.BottomLengthX - 2 * (BaseSideXZBar.LineCenterToPlane + BaseSideXZBar.OutDiameter / (2 * 1000) + BaseSideXBar.OutDiameter / (2 * 1000))
            BaseSideXBar.LeftDY = Data.BottomWidthY - 2 * (BaseSideXZBar.LineCenterToPlane + BaseSideXZBar.OutDiameter / (2 * 1000) + BaseSideXBar.OutDiameter / (2 * 1000))
            ' RightDY is forty diameters converted to length, for example 40 × 16 / 1000 = 0.64.
            BaseSideXBar.RightDY = 40 * BaseSideXBar.Diameter / 1000
        Else
            BaseSideXBar.MidLength = Data.BottomWidthY - 2 * (BaseSideXZBar.LineCenterToPlane + BaseSideXZBar.OutDiameter / (2 * 1000) + BaseSideXBar.OutDiameter / (2 * 1000))
            BaseSideXBar.LeftDY = Data.BottomLengthX - 2 * (BaseSideXZBar.LineCenterToPlane + BaseSideXZBar.OutDiameter / (2 * 1000) + BaseSideXBar.OutDiameter / (2 * 1000))
            BaseSideXBar.RightDY = 40 * BaseSideXBar.Diameter / 1000
        End If

        '------------ Support
        BaseSupportBar.MidLength = BaseSupportBar.HoopWidth
        ' The support legs fill the slab height between the heads set against the inner bottom and
        ' top layers. Example: height 1.0 with both heads at 0.064 gives 0.872.
        BaseSupportBar.LeftDY = Data.BaseHeight - BaseSupportBar.StartHeadToSide - BaseSupportBar.EndHeadToSide
        BaseSupportBar.RightDY = BaseSupportBar.LeftDY
        BaseSupportBar.TopDX = BaseSupportBar.HoopWidth
    End Sub

    ''' <summary>
    ''' A value of 2 maps to Double and -2 to Lap. Every other value, including 0, stays Single.
    ''' </summary>
    Private Function Double2Index(ByVal Value As Short) As Bar.DoubleBarIndex
        Double2Index = DoubleBarIndex.Single
        If Value = 2 Then Double2Index = DoubleBarIndex.Double
        If Value = -2 Then Double2Index = DoubleBarIndex.Lap
    End Function
#End Region
End Class
