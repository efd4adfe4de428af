Imports System.Math
Imports DataIO.Method
Imports Entity.Method
Imports ShapeDxf
Imports ShapeLine
Imports CadDxf.Method
Imports Enumerable = System.Linq.Enumerable
Public Class Drawing
        Dim DwgName As String
        Dim DwgIndex As Integer
        Dim Y0() As Double
        Dim LineCount As Integer
        Dim PointCount As Integer
        Dim LastX() As Double, LastY() As Double
        Dim LastIndex As Integer
        Dim PileData As DataIO.DataPile
        Dim LayoutW As LayoutWidth
        Dim LayoutH As LayoutHeight
        Dim FileName As String
        Dim BDrawingFile As String
        Dim XmlDataFileName As String
        Dim Bdata As SystemData.Datas
        Dim m_Panel As Panel
        Dim DimScale As Double
        Dim Cborder As Entity.Border
        Dim Y0_Cap As Double
        Dim Y0_Pile As Double
        Dim PileLenth As Double
        ''' <summary>
        ''' Stores the pile data and the display panel, then loads the system settings for the
        ''' pier's user ID, so Bdata is filled before GetDrawing overwrites its scale and type
        ''' fields.
        ''' </summary>
        Public Sub New(ByVal pData As DataIO.DataPile, ByVal MyPanel As Panel)
            PileData = pData
            m_Panel = MyPanel
            Bdata = New SystemData.Datas(pData.PierMain.UserID)
            Bdata.GetData()
        End Sub
        ''' <summary>
        ''' Returns BDrawingFile with one fixed character appended.
        ''' </summary>
        Public ReadOnly Property NoteFileIndex() As String
            Get
                Return BDrawingFile & LayoutStr(390)
            End Get
        End Property
        ''' <summary>
        ''' Drawing scale denominator. GetDrawing turns it into 1000 / ScaleK, so it must be set to
        ''' a non-zero value first; with ScaleK = 50 the factor is 20, and a length of 1.5 becomes
        ''' 30 drawing units.
        ''' </summary>
        Public Property ScaleK() As Double
            Get
                Return DimScale
            End Get
            Set(ByVal value As Double)
                DimScale = value
            End Set
        End Property

        ''' <summary>
        ''' Converts the head angle from degrees to radians, since 4 * Atan(1) is π; 90 degrees
        ''' gives π/2, about 1.5708.
        ''' </summary>
        Public ReadOnly Property MainBarHeadAngle() As Double
            Get
                Return PileData.MainBarHeadAngle * 4.0# * Atan(1.0#) / 180.0#
            End Get
        End Property

        '*************************************************************************************
        '****************************   DETAL OF PILE******************************************
        '*************************************************************************************
        Public Sub GetDrawing(ByVal PileLength As Double)
            ' All views, the table and the border collect their entities in this one list, which
            ' is written to DXF only at the end.
            Dim MyList As New Entity.List
            ' Maximum and minimum pile length are set to the same value, so the drawing covers
            ' exactly one pile length.
            PileData.MaxPileL = PileLength
            PileData.MinPileL = PileLength
            ' The scale fields are written into Bdata before the border, layouts and views are
            ' built, because those read their factors from Bdata.
            Bdata.LongScale = 1000 / ScaleK
            Bdata.PlaneScale = 1000 / ScaleK
            Bdata.SectionScale = 1000 / ScaleK
            Bdata.DrawingType = SystemData.DrawingTypeID.Pile
            Bdata.DimStyle = LayoutStr(420)
            Bdata.ScaleK = 1000 / ScaleK
            ' The border is read and anchored at the origin, and its unit is copied into Bdata
            ' before any layout is computed from it.
            Cborder = New Entity.Border(BDrawingFile, Bdata.BlockFileID)
            Cborder.Input()
            Cborder.BaseX0 = 0 : Cborder.BaseY0 = 0
            Cborder.GetEntity(MyList, 1)
            Bdata.Unit = Cborder.Unit
            LayoutW = New LayoutWidth(Cborder, PileData, CType(Bdata.SetBar.IndexStyle, String), Bdata)
            ' LayoutW must exist before LayoutH, because the height layout takes the front view's
            ' center X from it.
            Dim CenterX As Double = LayoutW.FrontSectionCenterX
            LayoutH = New LayoutHeight(Cborder, PileData, CType(Bdata.SetBar.IndexStyle, String), Bdata.ScaleK, CenterX)
            ' GetY0 fixes the reference heights (pile top, base bottom, main bar bottom) that
            ' every drawing step after it reads.
            LayoutH.GetY0()
            DrawingDetail(MyList)
            Dim A2 As New BarTable(PileData, Bdata)
            A2.DrawingTable(LayoutW, MyList)


            ' Only after all entities are collected is the list written to a DXF file named after
            ' the user ID, and that file is then loaded into the panel.
            Dim aDxf As New CadDxf.AddDxf(Bdata, Nothing, Nothing)
            aDxf.AddList(MyList)
            Dim DxfFile As String = GetDxfFileName(PileData.PierMain.UserID)
            aDxf.WriteFile(DxfFile)
            Dim MyShowDrawing As New Entity.Drawing(m_Panel, Nothing, False, True)
            MyShowDrawing.OpenDxfFile(DxfFile)

        End Sub


        Private Sub DrawingDetail(ByVal List As Entity.List)
            ' Y0_Pile takes the base bottom, Y0_Cap takes the pile bottom, and PileLenth is their
            ' difference in drawing units.
            Y0_Pile = LayoutH.BaseBottomY
            Y0_Cap = LayoutH.PileBottomY
            Me.PileLenth = Y0_Pile - Y0_Cap
            'Front
            Call DrawingFront(List)

            'for Screw bar S
            Call DrawingScrewBarDetaile(List)

            'sectin 
            Call DrawingSectin(List)

            '隐藏钢筋
            Call DrawingFilodDetali(List)
            Call MainBarDetail(List)
            Call PileNetCoverSector(List)

            ' The first section arrow sits above the base bottom by HeadIn minus HoopToPileTop,
            ' scaled.
            Dim dy As Double = LayoutH.BaseBottomY + (PileData.HeadIn - PileData.HoopToPileTop) * Bdata.ScaleK
            Call SectionArrow(LayoutW.FrontSectionCenterX, dy, LayoutStr(428), List)
            ' A second section and arrow exist only when there are secondary bars. The arrow sits
            ' four spiral spacings above the main bar bottom; with a spacing of 0.1 and a factor
            ' of 20, that is 8 units.
            If PileData.SecondBarCount > 0 Then
                dy = LayoutH.MainBarBottomY + PileData.ScrewBarSpace * 4 * Bdata.ScaleK
                Call SectionArrow(LayoutW.FrontSectionCenterX, dy, LayoutStr(434), List)
            End If
        End Sub
        Private Sub DrawingFront(ByVal n As Entity.List)
            ' The outline is added to the list before the front view's reinforcement.
            Call FrontOutLine.OutLinedrawing(LayoutW.FrontSectionCenterX, LayoutW.FrontSectionWidth, LayoutH, Bdata, n)

            Dim A0 As New DrawingFront(PileData, n, LayoutW, LayoutH, Bdata)

            A0.Drawing()
        End Sub
        Public Sub DrawingScrewBarDetaile(ByVal List As Entity.List)
            ' A title for the spiral detail is added only in the IndexWriteToCircle index style,
            ' 20 units above the main bar top level.
            If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                Dim dy As Double = LayoutH.PileTopY + PileData.MainBarToPileTop * Bdata.ScaleK + 20.0#
                Dim tt As New Block.SectionTitle({LayoutW.ScrewBarDetailCenterX, dy, 0.0#}, LayoutStr(440), Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
                tt.TextType = Block.TitleTextType.DrawingTitle
                tt.AddList(List)
            End If


            Dim CenterX As Double = LayoutW.ScrewBarDetailCenterX
            Dim tScrewBar As New ScrewBarLine(PileData, Bdata)
            Dim tMaxY = Max(Cborder.TopSide + PileData.Diameter * Bdata.ScaleK + 20.0#, LayoutH.MainBarBottomY)
            tScrewBar.DrawingCenterX = CenterX
            ' The spiral is drawn from the pile top down to the main bar bottom, and its spacing
            ' is dimensioned down to the base bottom.
            tScrewBar.DrawingScrewBarbar(LayoutH.PileTopY, 0, LayoutH.MainBarBottomY, False, List, LayoutH)
            tScrewBar.DimScrewSpace(LayoutH.PileTopY, LayoutH.BaseBottomY, List, LayoutH)
            Dim BarData As New Bar.Data(Bdata.SetBar)
            BarData.Diameter = PileData.HoopDiameter
            BarData.Index = PileData.ScrewBarIndex
            ' Leader for the bar label: p0 sits 5 units left of center at the main bar top, p1
            ' rises 1.5 text heights right and 2 text heights up, and p2 runs horizontally from
            ' p1.
            Dim p0(2), p1(2), p2(2) As Double
            p0(0) = CenterX - 5.0# : p0(1) = LayoutH.PileTopY + PileData.MainBarToPileTop * Bdata.ScaleK
            p1(0) = p0(0) + 1.5 * Bdata.SetDWG.DimTextH : p1(1) = p0(1) + 2.0# * Bdata.SetDWG.DimTextH
            p2(0) = p1(0) + 4.0# : p2(1) = p1(1)
            Dim txt As Block.IndexAtLine
            ' The in-circle style uses a tail three text heights long. Other styles use a 4-unit
            ' tail that stretches to fit the text.
            If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                p2(0) = p1(0) + 3 * Bdata.SetDWG.DimTextH
                txt = New Block.IndexInCircle(p0, p1, p2)
            Else
                txt = New Block.IndexAtLine(p0, p1, p2)
                txt.AutoTextLength = True
            End If
            txt.BarDiameter = BarData.Diameter
            txt.TopTextString = BarData.Index
            txt.AddTextLine = True
            txt.TextHeight = Bdata.SetDWG.DimTextH
            txt.FaiHeight = Bdata.SetDWG.FaiHeight

            txt.AddList(List)
            Dim Dim0 As New Entity.DimAligned(Bdata)
            Dim Line0 As New Entity.Line
            ' Dimension across the spiral's top diameter Diam1 at the main bar top level. Its text
            ' is replaced by an empty string and placed 10 units on the opposite side.
            Line0.Pt1(0) = CenterX - tScrewBar.Diam1 / 2 * Bdata.ScaleK
            Line0.Pt1(1) = LayoutH.PileTopY + PileData.MainBarToPileTop * Bdata.ScaleK
            Line0.Pt2(0) = CenterX + tScrewBar.Diam1 / 2 * Bdata.ScaleK
            Line0.Pt2(1) = Line0.Pt1(1)
            Dim Dimend As New Entity.DimAligned(Bdata)
            Dimend.BaseLine = Line0.Copy
            Dimend.TextReplace = ""
            Dimend.TextDistance = -10.0#
            List.Adims.Add(Dimend)

            ' Dimension across Diam2 near the bottom, at least 0.2 above the main bar bottom; with
            ' MainBarLowDY = 0.1 and a factor of 20 it sits 4 units up.
            Line0.Pt1(0) = CenterX - tScrewBar.Diam2 / 2 * Bdata.ScaleK
            Line0.Pt1(1) = LayoutH.MainBarBottomY + Max(PileData.MainBarLowDY, 0.2) * Bdata.ScaleK
            Line0.Pt2(0) = CenterX + tScrewBar.Diam2 / 2 * Bdata.ScaleK
            Line0.Pt2(1) = Line0.Pt1(1)
            Dimend = New Entity.DimAligned(Bdata)
            Dimend.BaseLine = Line0.Copy
            Dimend.TextReplace = ""
            Dimend.TextDistance = 8.0#
            List.Adims.Add(Dimend)
        End Sub

        Private Sub DrawingSectin(ByVal n As Entity.List)
            Dim p(2) As Double

            p(0) = LayoutW.Section1CenterX
            ' The section title is placed above the base bottom by half the scaled
            ' MainBarToPileTop plus 20 units, while the section itself is drawn at the base
            ' bottom.
            p(1) = LayoutH.BaseBottomY + PileData.MainBarToPileTop * Bdata.ScaleK / 2.0# + 20.0#
            Dim aa As New Block.SectionTitle(p, LayoutStr(452), Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
            aa.TextType = Block.TitleTextType.SectionTitle
            aa.AddList(n)
            p(0) = LayoutW.Section1CenterX
            p(1) = LayoutH.BaseBottomY
            Dim PileSec As New DrawingSec(PileData, n, Bdata)
            PileSec.DrawPileSec(p, False)
            ' The same DrawingSec object draws the second section, passing True for the variant
            ' with secondary bars.
            If PileData.SecondBarCount > 0 Then

                p(0) = LayoutW.Section2CenterX
                p(1) = LayoutH.BaseBottomY + PileData.MainBarToPileTop * Bdata.ScaleK / 2.0# + 20.0#
                aa = New Block.SectionTitle(p, LayoutStr(464), Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
                aa.TextType = Block.TitleTextType.SectionTitle
                aa.AddList(n)
                p(0) = LayoutW.Section2CenterX
                p(1) = LayoutH.BaseBottomY
                PileSec.DrawPileSec(p, True)
            End If

        End Sub

        Private Sub DrawingFilodDetali(ByVal n As Entity.List)
            Dim p(2) As Double
            p(0) = LayoutW.ScrewBarDetailCenterX
            ' The hoop detail starts 20 units below the main bar bottom, under the spiral detail's
            ' column.
            p(1) = LayoutH.MainBarBottomY - 20.0#

            If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                Dim aa As New Block.SectionTitle(p, PileData.HoopBarIndex, Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
                aa.AddList(n)
            End If

            ' The detail's center is lowered by half the scaled pile diameter plus 10 units below
            ' the title point.
            p(1) = p(1) - PileData.Diameter * Bdata.ScaleK / 2.0# - 10.0#
            Call HoopBar.DrawingHoopDetail(PileData, p, n, Bdata)

        End Sub

        Private Sub MainBarDetail(ByVal n As Entity.List)
            '主筋详图
            Dim p(2) As Double
            If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                ' The title is centered above the detail rectangle, 15 units over its top edge.
                p(0) = LayoutW.MainBarDetailRectangle.X + LayoutW.MainBarDetailRectangle.Width / 2.0#
                p(1) = LayoutW.MainBarDetailRectangle.Y + LayoutW.MainBarDetailRectangle.Height + 15
                Dim aa As New Block.SectionTitle(p, PileData.MainBarIndex, Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
                aa.AddList(n)
            End If


            p(0) = LayoutW.MainBarDetailRectangle.X + LayoutW.MainBarDetailRectangle.Width / 2.0#
            p(1) = LayoutW.MainBarDetailRectangle.Y

            ' One MainBar object draws both bar details, each starting from the bottom center of
            ' its own rectangle.
            Dim botBar As New MainBar(PileData, LayoutH, p(0), Bdata)

            botBar.MainBarDetail(LayoutW.MainBarDetailRectangle.Height, p, n)

            If PileData.SecondBarCount > 0 Then
                If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                    p(0) = LayoutW.AltMainBarDetailRectangle.X + LayoutW.AltMainBarDetailRectangle.Width / 2.0#
                    ' The secondary title takes its height from the main detail rectangle, so both
                    ' titles line up even though X comes from the alternate rectangle.
                    p(1) = LayoutW.MainBarDetailRectangle.Y + LayoutW.MainBarDetailRectangle.Height + 15
                    Dim aa As New Block.SectionTitle(p, PileData.SecondBarIndex, Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, ScaleK, 0.6)
                    aa.AddList(n)
                End If

                p(0) = LayoutW.AltMainBarDetailRectangle.X + LayoutW.AltMainBarDetailRectangle.Width / 2.0#
                p(1) = LayoutW.AltMainBarDetailRectangle.Y

                botBar.AltMainBarDetail(LayoutW.AltMainBarDetailRectangle.Height, p, n)
            End If


        End Sub

        Private Sub PileNetCoverSector(ByVal n As Entity.List)
            ' When NetCoverSet equals this literal, no spacer detail or title is drawn.
            If PileData.NetCoverSet = "無" Then Return

            Dim p(2) As Double
            If Bdata.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                p(0) = LayoutW.CoverSetBarRectangle.X + LayoutW.CoverSetBarRectangle.Width / 2.0#
                p(1) = LayoutW.CoverSetBarRectangle.Y + 15
                ' This title is built with a fixed scale of 20 rather than ScaleK.
                Dim aa As New Block.SectionTitle(p, PileData.CoverBarIndex, Bdata.SetDWG.TitleHeight, Bdata.SetDWG.DimTextH, 20.0#, 0.6)
                aa.AddList(n)
            End If

            p(0) = LayoutW.CoverSetBarRectangle.X + LayoutW.CoverSetBarRectangle.Width / 2.0#
            p(1) = LayoutW.CoverSetBarRectangle.Y - 5

            ' Spacer shape settings: the thickness comes from the pile net cover in the bar
            ' settings, and MidY, HoypotenuseY and EndY are fixed fractions.
            Dim gcoverBar As New ProtectionLayer
            gcoverBar.Center = p
            gcoverBar.Diameter = PileData.CoverBarDiameter
            gcoverBar.Thickness = Bdata.SetBar.PileNetCover
            gcoverBar.MidY = 0.1
            gcoverBar.HoypotenuseY = 0.06
            gcoverBar.EndY = 0.08

            ' The polyline and its dimensions are built with the same argument of 50, so they stay
            ' in step.
            Dim bb As Entity.Pline = gcoverBar.GetPline(50)
            n.PLines.Add(bb)
            gcoverBar.GetDim(Bdata, 50, PileData, n)

        End Sub

        Private Sub SectionArrow(ByVal CenterX As Double, ByVal dy As Double, ByVal txt As String, ByVal n As Entity.List)
            Dim Ln As New Entity.Line

            ' The cut line reaches 14 units past each side of the scaled pile diameter; a diameter
            ' of 1.5 at a factor of 20 gives 29 units each side, 58 in all.
            Ln.Pt1(0) = CenterX - PileData.Diameter / 2 * Bdata.ScaleK - 14.0#
            Ln.Pt1(1) = dy

            Ln.Pt2(0) = CenterX + PileData.Diameter / 2 * Bdata.ScaleK + 14.0#
            Ln.Pt2(1) = dy

            Dim tt As New Block.SectionArrow(Ln, txt, Block.ArrowDir.UpperLeft)
            tt.AddList(n)

        End Sub

    End Class
