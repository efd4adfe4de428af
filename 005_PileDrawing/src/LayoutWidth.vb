''' <summary>
''' Places every part of a pile reinforcement drawing inside the sheet frame, working in frame units
''' from the pile's dimensions multiplied by the drawing scale. Horizontal placement is a chain:
''' each part's width is fixed from the pile data, the inner width left over is split into equal
''' gaps, and each centre X is the previous centre plus half widths and one gap. Vertical placement
''' is built from the frame's outer height and top side. The rectangles are built from those widths,
''' centres and heights. Nothing is cached, so every property is recomputed from the current pile,
''' frame and system data on each read. The second-bar parts appear only when SecondBarCount is
''' above zero.
''' </summary>
Public Class LayoutWidth
    Private mPile As DataIO.DataPile
    ''' <summary>
    ''' Holds MainBarHeadAngle converted to radians so it can be passed straight to Math.Tan.
    ''' </summary>
    Private mHeadAngle As Double    '主筋弯头角度，转化为弧度
    '图纸选择
    Private mDrawingStyle As String
    '图框
    Private mBorder As Entity.Border
    ''' <summary>
    ''' Supplies the scale and SetBar.PileNetCover, the cover subtracted in the spiral-bar width.
    ''' </summary>
    Private mSys As SystemData.Datas
    ''' <summary>
    ''' Copied once from MySys.ScaleK in the constructor, so later changes to ScaleK do not reach
    ''' this layout.
    ''' </summary>
    Private mScale As Double '缩放比例

#Region "初始化"
    Sub New(ByVal Border As Entity.Border, ByVal Data As DataIO.DataPile, ByVal DrawingStyle As String, ByVal MySys As SystemData.Datas)
        mBorder = Border
        mPile = Data
        mDrawingStyle = DrawingStyle
        mScale = MySys.ScaleK
        mSys = MySys
        ' 4 * Atan(1) is pi, so 30 degrees becomes 30 * pi / 180 ≈ 0.5236 rad; Data and MySys are
        ' dereferenced here, so both must be set.
        mHeadAngle = Data.MainBarHeadAngle * 4 * Math.Atan(1) / 180   '度化为弧度
    End Sub
#End Region
#Region "初始化每个部件的宽度"
    ''' <summary>
    ''' 前护单片钢筋宽度
    ''' </summary>
    Public ReadOnly Property FrontSectionWidth() As Double
        Get
            ' Scaled pile diameter with a fixed 30 margin each side, e.g. diameter 800 at scale
            ' 0.1 gives 30 + 80 + 30 = 140.
            Dim w As Double = 30 + mPile.Diameter * mScale + 30
            Return w
        End Get
    End Property
    ''' <summary>
    ''' 螺旋筋宽度
    ''' </summary>
    Public ReadOnly Property ScrewBarDetailWidth() As Double
        Get
            Dim w As Double
            ' Twice the cage radius at the top, that is pile radius minus cover plus the flare
            ' MainBarToPileTop * tan(head angle), scaled, plus 20. E.g. radius 400, cover 50,
            ' flare 0 at scale 0.1 gives 20 + 70 = 90.
            w = 20 + 2 * (mPile.Diameter / 2 - mSys.SetBar.PileNetCover + mPile.MainBarToPileTop * Math.Tan(mHeadAngle)) * mScale
            Return w
        End Get
    End Property
    Public ReadOnly Property MainBarDetailWidth() As Double
        Get
            Dim w As Double = 30
            Return w
        End Get
    End Property
    Public ReadOnly Property ShortMainBarDetailWidth() As Double
        Get
            ' A zero second-bar count means no short main bars, and the width of 0
            ' then drops this detail from the gap and table sums.
            If mPile.SecondBarCount = 0 Then
                Return 0
            Else
                Return 30
            End If
        End Get
    End Property
    ''' <summary>
    ''' 第一个剖面的宽度
    ''' </summary>
    Public ReadOnly Property Section1Width() As Double
        Get
            Dim w As Double = 10 + mPile.Diameter * mScale + 10
            Return w
        End Get

    End Property
    ''' <summary>
    ''' 第二个剖面的宽度
    ''' </summary>
    Public ReadOnly Property Section2Width() As Double
        Get
            ' Without second bars the margins shrink from 10 to 5 each side.
            If mPile.SecondBarCount = 0 Or mPile.SecondBarDiameter = 0 Then
                Return 5 + mPile.Diameter * mScale + 5
            Else
                Return 10 + mPile.Diameter * mScale + 10
            End If
        End Get
    End Property
    Public ReadOnly Property HoopDetailWidth() As Double
        Get
            Dim w As Double = 10 + mPile.Diameter * mScale + 10
            Return w
        End Get
    End Property
    Public ReadOnly Property TableWidth() As Double
        Get
            Dim w As Double = TableWidthF()
            Return w
        End Get
    End Property
    Private Function TableWidthF() As Double
        Dim TW As Double
        ' Adds up the widths of the parts in the row, with fixed 10 spacings, to find what is left
        ' for the table.
        TW = 10 + FrontSectionWidth + 10 + ScrewBarDetailWidth + 10 + MainBarDetailWidth + 10 + 10
        If ShortMainBarDetailWidth > 0 Then TW = TW + ShortMainBarDetailWidth + 10
        Dim w As Double = mBorder.InWidth - TW
        ' The remaining width is clamped to 80..120. E.g. inner width 400 with front 140, spiral
        ' 90 and main 30 leaves 400 - 310 = 90.
        If w < 80 Then w = 80
        If w > 120 Then w = 120
        Return w
    End Function
    ''' <summary>
    ''' 每个零件之间的空隙宽度
    ''' </summary>
    Public ReadOnly Property GapDX() As Double
        Get
            Dim x As Double = GapDXF()
            ' GapDX is never below 5, even when the parts overflow the frame and the raw gap is
            ' negative.
            If x < 5 Then x = 5
            Return x
        End Get
    End Property
    Private Function GapDXF() As Double
        Dim gapX As Double
        Dim n As Integer = 6
        If ShortMainBarDetailWidth > 0 Then n = 7
        ' Inner width minus every part width, split into 6 gaps, or 7 when the short-bar detail is
        ' present. E.g. 500 - (140 + 90 + 30 + 0 + 100 + 95) = 45, and 45 / 6 = 7.5.
        gapX = (mBorder.InWidth - FrontSectionWidth - ScrewBarDetailWidth - MainBarDetailWidth - ShortMainBarDetailWidth - Section1Width - Section2Width) / n
        Return gapX

    End Function
#End Region
#Region "图形中心横向位置坐标"
    ''' <summary>
    ''' 第一个钢筋图形的中心
    ''' </summary>
    Public ReadOnly Property FrontSectionCenterX() As Double
        Get
            Dim X As Double
            ' The leftmost part starts one gap in from the frame's left side.
            X = mBorder.LeftSide + GapDX + FrontSectionWidth / 2
            Return X
        End Get
    End Property
    Public ReadOnly Property ScrewBarDetailCenterX() As Double
        Get
            Dim X As Double
            ' Each centre is the previous centre plus half the previous width, one gap, and half
            ' its own width, so changing one width shifts every part to its right.
            X = FrontSectionCenterX + FrontSectionWidth / 2 + GapDX + ScrewBarDetailWidth / 2
            Return X
        End Get
    End Property
    '主筋大样
    Public ReadOnly Property MainBarDetailCenterX() As Double
        Get
            Dim X As Double
            X = ScrewBarDetailCenterX + ScrewBarDetailWidth / 2 + GapDX + MainBarDetailWidth / 2
            Return X
        End Get
    End Property
    Public ReadOnly Property AltMainBarDetailCenterX() As Double
        Get
            Dim X As Double
            ' The alternate main-bar detail reuses MainBarDetailWidth and sits one gap to the
            ' right of the main detail.
            X = MainBarDetailCenterX + MainBarDetailWidth / 2 + GapDX + MainBarDetailWidth / 2
            Return X
        End Get
    End Property
    ''' <summary>
    ''' 第一个剖面的中心
    ''' </summary>
    Public ReadOnly Property Section1CenterX() As Double
        Get
            ' The choice is made on SecondBarCount alone: with second bars the section follows the
            ' alternate detail, otherwise the main detail.
            If mPile.SecondBarCount = 0 Then
                Section1CenterX = MainBarDetailCenterX + MainBarDetailWidth / 2 + GapDX + Section1Width / 2
            Else
                Section1CenterX = AltMainBarDetailCenterX + MainBarDetailWidth / 2 + GapDX + Section1Width / 2
            End If
        End Get
    End Property
    Public ReadOnly Property Section2CenterX() As Double
        Get
            If mPile.SecondBarCount = 0 Then
                ' A value of 0 here means there is no second section.
                Section2CenterX = 0
            Else
                Section2CenterX = Section1CenterX + Section1Width / 2 + GapDX + Section2Width / 2
            End If
        End Get
    End Property
    Public ReadOnly Property HoopDetailCenterX() As Double
        Get
            If mPile.SecondBarCount = 0 Then
                HoopDetailCenterX = Section1CenterX + Section1Width / 2 + GapDX + HoopDetailWidth / 2
            Else
                ' With second bars the hoop detail shares the spiral-bar column instead of taking
                ' its own slot.
                HoopDetailCenterX = ScrewBarDetailCenterX

            End If
        End Get
    End Property
    Public ReadOnly Property MainBarDrawingLenght() As Double
        Get
            If mPile.SecondBarCount > 0 Then
                MainBarDrawingLenght = 150
            Else
                ' 180 is used only when NetCoverSet equals the exact string "设置"; any other value
                ' gives 120.
                If mPile.NetCoverSet = "设置" Then
                    MainBarDrawingLenght = 180
                Else
                    MainBarDrawingLenght = 120
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AltMainBarDrawingLenght() As Double
        Get
            ' Always 50 shorter than the main length, so 100 or 70 without second bars and 100
            ' with them.
            Return MainBarDrawingLenght - 50
        End Get
    End Property
#End Region
#Region "图形竖向坐标"
    '表格高度
    Public ReadOnly Property TableHeight() As Double
        Get
            Dim h As Double = 90
            Return h
        End Get
    End Property
    ''' <summary>
    ''' 桩身基线
    ''' </summary>
    Public ReadOnly Property BaseBottomY() As Double
        Get
            Dim y As Double
            ' Lies 20 plus BaseOutLineH below the frame's top band, measured from OutHeight.
            y = mBorder.OutHeight - mBorder.TopSide - 20 - BaseOutLineH
            Return y
        End Get
    End Property
    Public ReadOnly Property BaseOutLineH() As Double
        Get
            Dim x As Double
            ' Head-in plus bar-to-top length, scaled, plus 10. This is 10 more than
            ' ScrewBarDetailTopH.
            x = (mPile.HeadIn + mPile.MainBarToPileTop) * mScale + 10
            Return x
        End Get
    End Property
    ''' <summary>
    ''' 桩身的上边缘与桩顶基线的距离
    ''' </summary>
    Public ReadOnly Property PileOutLineH() As Double
        Get
            Dim y As Double
            y = mBorder.OutHeight - 2 * mBorder.TopSide - 30 - BaseOutLineH - 20
            ' The available height is capped at the scaled longest pile length.
            If y > mPile.MaxPileL * mScale Then y = mPile.MaxPileL * mScale
            Return y
        End Get
    End Property

    Public ReadOnly Property PileBottomY() As Double
        Get
            Dim y As Double
            y = BaseBottomY - mPile.MinPileL * mScale
            ' Never lower than 20 past the frame top side, so short frames do not push the pile
            ' outside them.
            If y < mBorder.TopSide + 20 Then y = mBorder.TopSide + 20
            PileBottomY = y
        End Get
    End Property

    Public ReadOnly Property ScrewBarDetailTopH() As Double
        Get
            ScrewBarDetailTopH = (mPile.HeadIn + mPile.MainBarToPileTop) * mScale
        End Get

    End Property
    ''' <summary>
    ''' 螺旋筋的上缘
    ''' </summary>
    Public ReadOnly Property ScrewBarDetailTopY() As Double
        Get
            Dim y As Double
            y = mBorder.OutHeight - mBorder.TopSide - 20
            ScrewBarDetailTopY = y
        End Get
    End Property
    ''' <summary>
    ''' 螺旋筋的下缘
    ''' </summary>
    Public ReadOnly Property ScrewBarDetailLowH() As Double
        Get
            Dim y As Double
            ' A dense range of 0.01 or less counts as none. Then ten spacings are drawn, e.g.
            ' spacing 100 at scale 0.1 gives 100. Otherwise the range plus five spacings is drawn.
            If mPile.ScrewBarDenseRange > 0.01 Then
                y = (mPile.ScrewBarDenseRange + mPile.ScrewBarSpace * 5) * mScale
            Else
                y = mPile.ScrewBarSpace * 10 * mScale
            End If
            Return y
        End Get
    End Property
#End Region
#Region "图形的Rectangles"
    '前护片钢筋矩形
    Public ReadOnly Property FrontSectionRectangle() As System.Drawing.Rectangle
        Get
            Dim rec As System.Drawing.Rectangle = FrontSectionRectangleF()
            Return rec
        End Get
    End Property
    '螺旋筋矩形
    Public ReadOnly Property ScrewDetailRectangle() As System.Drawing.Rectangle
        Get
            Dim rec As System.Drawing.Rectangle = ScrewBarDetailRectangleF()
            Return rec
        End Get
    End Property
    Public ReadOnly Property Section1Rectangle() As System.Drawing.Rectangle
        Get
            Return Section1RectangleF()
        End Get
    End Property
    Public ReadOnly Property Section2Rectangle() As System.Drawing.Rectangle
        Get
            ' With no second bars the getter has no Return, so it yields a default all-zero
            ' Rectangle.
            If mPile.SecondBarCount > 0 Then
                Return Section2RectangleF()
            End If
        End Get
    End Property
    Public ReadOnly Property MainBarDetailRectangle() As System.Drawing.Rectangle
        Get
            Return MainBarDetailRectangleF()
        End Get
    End Property
    Public ReadOnly Property AltMainBarDetailRectangle() As System.Drawing.Rectangle
        Get
            ' Like Section2Rectangle, this gives a zero Rectangle when there are no second bars.
            If mPile.SecondBarCount > 0 Then
                Return AltMainBarDetailRectangleF()
            End If
        End Get
    End Property
    Public ReadOnly Property DrawingTopSpace() As Double
        Get
            ' Only an outer height of exactly 297 gets the smaller top space.
            If mBorder.OutHeight = 297 Then
                Return 10
            Else
                Return 20
            End If
        End Get
    End Property
    Public ReadOnly Property HoopDetailRectangle() As System.Drawing.Rectangle
        Get
            Return HoopDetailRectangleF()
        End Get
    End Property
    Public ReadOnly Property CoverSetBarRectangle() As System.Drawing.Rectangle
        Get
            Return CoverSetBarRectangleF()
        End Get
    End Property
    Public ReadOnly Property TableRectangle() As System.Drawing.Rectangle
        Get
            Dim rec As System.Drawing.Rectangle = TableRectangleF()
            Return rec
        End Get
    End Property
    Public ReadOnly Property TextRectangle() As System.Drawing.Rectangle
        Get
            Return TextRectangleF()
        End Get
    End Property
#End Region

#Region "所有边框的矩形"
    Private Function FrontSectionRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle()
        rec.Width = FrontSectionWidth
        ' Double values assigned to the Integer Rectangle fields are rounded to whole units.
        rec.Height = mBorder.OutHeight - 30 - 20
        rec.X = FrontSectionCenterX - FrontSectionWidth / 2
        rec.Y = mBorder.TopSide + 20
        Return rec
    End Function
    Private Function ScrewBarDetailRectangleF() As System.Drawing.Rectangle
        Dim rec As System.Drawing.Rectangle
        rec = New System.Drawing.Rectangle
        ' Repeats the ScrewBarDetailWidth formula, so the two must be changed together.
        rec.Width = 20 + 2 * (mPile.Diameter / 2 - mSys.SetBar.PileNetCover + mPile.MainBarToPileTop * Math.Tan(mHeadAngle)) * mScale
        rec.Height = 100
        rec.X = ScrewBarDetailCenterX - ScrewBarDetailWidth / 2
        ' Stacks the spiral detail 10 below Section 1, which lies below the optional Section 2,
        ' which lies below the hoop detail. All of these share the spiral column's X.
        rec.Y = Section1Rectangle.Y + Section1Rectangle.Height + 10
        Return rec
    End Function
    '第一剖面
    Private Function Section1RectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        ' The rectangle has a 5 margin each side, not the 10 used in Section1Width.
        rec.Width = mPile.Diameter * mScale + 10
        rec.Height = mPile.Diameter * mScale + 10
        rec.X = ScrewBarDetailCenterX - (mPile.Diameter * mScale + 10) / 2
        If mPile.SecondBarCount > 0 Then
            rec.Y = Section2RectangleF.Y + Section2RectangleF.Height + 10
        Else
            ' Without Section 2, Section 1 sits directly under the hoop detail with no spacing.
            rec.Y = HoopDetailRectangleF.Y + HoopDetailRectangleF.Height
        End If
        Return rec
    End Function
    '第二剖面
    Private Function Section2RectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = mPile.Diameter * mScale + 10
        rec.Height = mPile.Diameter * mScale + 10
        rec.X = ScrewBarDetailCenterX - (mPile.Diameter * mScale + 10) / 2
        rec.Y = HoopDetailRectangleF.Y + HoopDetailRectangleF.Height
        Return rec
    End Function
    Private Function MainBarDetailRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = MainBarDetailWidth
        ' The height is ScrewBarDetailTopH plus the drawing length while Y is BaseBottomY minus
        ' that length. The far edge therefore always lands at BaseBottomY + ScrewBarDetailTopH =
        ' OutHeight - TopSide - 30, whatever the length.
        rec.Height = ScrewBarDetailTopH + MainBarDrawingLenght
        rec.X = MainBarDetailCenterX - MainBarDetailWidth / 2
        rec.Y = BaseBottomY - MainBarDrawingLenght
        Return rec
    End Function
    Private Function AltMainBarDetailRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = MainBarDetailWidth
        rec.Height = ScrewBarDetailTopH + AltMainBarDrawingLenght
        rec.X = AltMainBarDetailCenterX - MainBarDetailWidth / 2
        rec.Y = BaseBottomY - AltMainBarDrawingLenght
        Return rec
    End Function
    '箍筋大样

    Private Function HoopDetailRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = mPile.Diameter * mScale + 10
        rec.Height = mPile.Diameter * mScale + 10
        rec.X = ScrewBarDetailCenterX - (mPile.Diameter * mScale + 10) / 2
        ' Top of the vertical stack that Section 2, Section 1 and the spiral detail hang from.
        rec.Y = DrawingTopSpace + mBorder.TopSide
        Return rec
    End Function
    '套筒的标注点
    Private Function CoverSetBarRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = 20
        rec.Height = 30
        If mPile.SecondBarCount > 0 Then
            ' Centres the 20-wide marker box on the last main-bar detail column.
            rec.X = AltMainBarDetailRectangle.X + AltMainBarDetailRectangle.Width / 2 - 10
        Else
            rec.X = MainBarDetailRectangle.X + MainBarDetailRectangle.Width / 2 - 10
        End If
        If mPile.SecondBarCount > 0 Then
            ' The marker is offset 40 from that detail's Y.
            rec.Y = AltMainBarDetailRectangle.Y - 40
        Else
            rec.Y = MainBarDetailRectangle.Y - 40
        End If
        Return rec
    End Function
    '数据表的矩形
    Private Function TableRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        rec.Width = TableWidth
        rec.Height = TableHeight
        If mPile.SecondBarCount > 0 Then
            ' The table starts one gap after the right edge of the last main-bar detail.
            rec.X = AltMainBarDetailCenterX + MainBarDetailWidth / 2 + GapDX
        Else
            rec.X = MainBarDetailCenterX + MainBarDetailWidth / 2 + GapDX
        End If
        ' Placed from the frame's top band, minus the scaled diameter and a further 40.
        rec.Y = mBorder.OutHeight - mBorder.TopSide - 20 - mPile.Diameter * mScale - 40
        Return rec
    End Function
    Private Function TextRectangleF() As System.Drawing.Rectangle
        Dim rec As New System.Drawing.Rectangle
        ' Uses the same clamped width as the table.
        rec.Width = TableWidthF()
        rec.Height = 30
        rec.X = TableRectangle.X
        ' The 30-high caption box is offset 10 from the table's Y.
        rec.Y = TableRectangle.Y - 10
        Return rec
    End Function
#End Region

End Class
