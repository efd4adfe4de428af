Imports DataIO
Imports BeamData
Imports BeamSectionBar
Imports Entity
Imports DataIO.xSectionShape

''' <summary>
'''     直钢筋，顶板和底板
''' </summary>
''' <remarks>
'''     注意：不包括支撑钢筋
''' </remarks>
Public Class xBar
    Inherits DataMain
    ''' <summary>钢筋组数与直钢筋</summary>
    Public DataNum As Integer
    Public Bars As List(Of xBarData)

#Region "属性"

    ''' <summary>
    ''' Works out the straight rebars of a box girder's top and bottom decks for one beam, stores
    ''' them in a binary file, and converts them to and from two six-column string tables. The file
    ''' path is the beam's force input path joined with the FileShape.xBar name. GetXbars(Edge)
    ''' takes each group of straight bars, cuts the deck section at the bar's mid X with GetSpaceT
    ''' or GetSpaceD, and turns the matching spread entries into xBarData. It then concatenates the
    ''' results with Joint and merges duplicates in GetCombXBars. Bars and DataNum are shared state:
    ''' Write stores DataNum and then seven fields per bar in the same order that Input reads them
    ''' back.
    ''' </summary>
    ReadOnly Property DataIndex As String
        Get
            Return BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & FileShape.xBar
        End Get
    End Property

#End Region

#Region "新建"

    ''' <summary>
    ''' Only forwards the beam size to the base class; no bars are computed here, so Bars stays
    ''' empty until Input, GetData or GetXbars fills it.
    ''' </summary>
    Sub New(Size As BeamSize)
        MyBase.new(Size)
    End Sub

#End Region

#Region "实现基类函数"

    ''' <summary>
    ''' 读取
    ''' </summary>
    Public Overrides Sub Input()
        ' Without a file nothing is read. Any other runtime error, such as a truncated file,
        ' reaches the caller after the file is closed. In both cases Bars is left as it was.
        If Not IO.File.Exists(DataIndex) Then Exit Sub
        FileOpen(2, DataIndex, OpenMode.Binary)
        Try
        ' Position 1 is the first byte of a binary file, so the count is read from the very start,
        ' where Write put it.
        Seek(2, 1)
        ' DataNum is the record count header; exactly that many seven-field records follow it.
        FileGetObject(2, DataNum)

        ' With a zero count Bars is not replaced, so whatever list was already there stays.
        If DataNum > 0 Then
            Dim ReadBars As New System.Collections.Generic.List(Of xBarData)
            '读取数据！
            Dim i As Int32
            Dim Bar As xBarData
            For i = 0 To DataNum - 1
                Bar = New xBarData
                ' Field order must match Write exactly: xID, Diameter, Xidi, Xidj, Count, DY,
                ' Site; changing one side without the other misreads every later field.
                FileGetObject(2, Bar.xID)
                FileGetObject(2, Bar.Diameter)
                FileGetObject(2, Bar.Xidi)
                FileGetObject(2, Bar.Xidj)
                FileGetObject(2, Bar.Count)
                FileGetObject(2, Bar.DY)
                FileGetObject(2, Bar.Site)

                '添加钢筋材料
                Bar.Mat = New SystemData.Reinforce(Me.RailWay, Bar.Diameter)

                '添加绝对X坐标
                Bar.Xi = Me.Size.GetAbsoluteX(Bar.xID, Bar.Xidi)
                ' Xi, Xj and the material are not stored in the file; they are rebuilt from the
                ' span index, the relative end positions, the rail type and the diameter, so they
                ' follow the current size data.
                Bar.Xj = Me.Size.GetAbsoluteX(Bar.xID, Bar.Xidj)

                ReadBars.Add(Bar)
            Next
            Bars = ReadBars
        End If

        ' This close still runs after a failed read.
        Finally
            FileClose(2)
        End Try
    End Sub

    ''' <summary>
    ''' 保存
    ''' </summary>
    Public Overrides Sub Write()
        ' DataNum is recomputed from the list so that the header always equals the number of
        ' records written.
        If Bars IsNot Nothing Then
            DataNum = Bars.Count
        Else
            DataNum = 0
        End If

        FileOpen(3, DataIndex, OpenMode.Binary)
        ' The count goes first so that Input can size its loop before reading any record.
        FilePutObject(3, DataNum)

        If DataNum > 0 Then
            Dim i As Int32
            For i = 0 To DataNum - 1
                With Bars(i)
                    ' Same seven fields in the same order as Input reads them.
                    FilePutObject(3, .xID)
                    FilePutObject(3, .Diameter)
                    FilePutObject(3, .Xidi)
                    FilePutObject(3, .Xidj)
                    FilePutObject(3, .Count)
                    FilePutObject(3, .DY)
                    FilePutObject(3, .Site)
                End With
            Next
        End If

        FileClose(3)
    End Sub

    ''' <summary>
    '''  把数据写入到二位数组里面！、
    ''' </summary>
    ''' <param name="Array">一维数据，其它的数据</param>
    ''' <param name="ArrayA">二维数据，6列，顶板钢筋；</param>
    ''' <param name="ArrayB">二维数据，6列，底板钢筋；</param>
    Public Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA As List(Of String)(), Optional ByRef ArrayB As List(Of String)() = Nothing)
        Dim I As Int32

        '第一栏
        Dim TopBar As List(Of xBarData) = Me.GetTopDeckBars()
        ' The table is reset to Nothing first, so when there are no top bars the caller gets
        ' Nothing rather than an empty array. For example, three top bars give ArrayA(0..2), each
        ' row being [xID, Xidi, Xidj, Diameter, Count, DY].
        ArrayA = Nothing
        If Not TopBar Is Nothing AndAlso TopBar.Count > 0 Then
            ReDim ArrayA(TopBar.Count - 1)
            For I = 0 To TopBar.Count - 1
                ArrayA(I) = New List(Of String)
                With TopBar(I)
                    ' Values are converted to strings. The column order here is the index order
                    ' that GetData reads back, 0 to 5.
                    ArrayA(I).Add(.xID)              '跨
                    ArrayA(I).Add(.Xidi)             '左端的位置
                    ArrayA(I).Add(.Xidj)             '右端的位置
                    ArrayA(I).Add(.Diameter)         '直径
                    ArrayA(I).Add(.Count)            '根数
                    ArrayA(I).Add(.DY)               '切面位置
                End With
            Next
        End If

        '第二栏
        Dim LowBar As List(Of xBarData) = Me.GetLowDeckBars()
        ' Bottom bars use the same six columns; the Site is implied by which table a row is in,
        ' not stored as a column.
        ArrayB = Nothing
        If Not LowBar Is Nothing AndAlso LowBar.Count > 0 Then
            ReDim ArrayB(LowBar.Count - 1)
            For I = 0 To LowBar.Count - 1
                ArrayB(I) = New List(Of String)
                With LowBar(I)
                    ArrayB(I).Add(.xID)              '跨
                    ArrayB(I).Add(.Xidi)             '左端的位置
                    ArrayB(I).Add(.Xidj)             '右端的位置
                    ArrayB(I).Add(.Diameter)         '直径
                    ArrayB(I).Add(.Count)            '根数
                    ArrayB(I).Add(.DY)               '切面位置
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' 把二位数组的数据写入到，工程里面
    ''' </summary>
    Public Overrides Sub GetData(Array As List(Of String), ArrayA As List(Of String)(), Optional ArrayB As List(Of String)() = Nothing)
        Dim I As Int32

        ' All existing bars are replaced by the table contents. DataNum is not updated here; Write
        ' recomputes it from Bars.
        Bars = New List(Of xBarData)

        Dim Bar As xBarData
        If Not ArrayA Is Nothing Then
            ' Every row must hold at least six items, read by position in GetArray's column order;
            ' rows from this table are all marked as top deck bars.
            For I = 0 To UBound(ArrayA)
                Bar = New xBarData
                With ArrayA(I)
                    ' Non-numeric text in the span column throws on conversion.
                    Bar.xID = CType(.Item(0), Int32)
                    Bar.Xidi = .Item(1)
                    Bar.Xidj = .Item(2)
                    Bar.Diameter = .Item(3)
                    Bar.Count = .Item(4)
                    Bar.DY = .Item(5)
                    Bar.Site = xBarSite.顶板钢筋
                End With
                Bars.Add(Bar)
            Next
        End If

        If Not ArrayB Is Nothing Then
            ' Bottom rows are appended after top rows, so Bars keeps the top deck bars first.
            For I = 0 To UBound(ArrayB)
                Bar = New xBarData
                With ArrayB(I)
                    Bar.xID = CType(.Item(0), Int32)
                    Bar.Xidi = .Item(1)
                    Bar.Xidj = .Item(2)
                    Bar.Diameter = .Item(3)
                    Bar.Count = .Item(4)
                    Bar.DY = .Item(5)
                    Bar.Site = xBarSite.底板钢筋

                End With
                Bars.Add(Bar)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when there are no bars at all, but returns an empty list when bars exist and
    ''' none are on the top deck; GetArray handles both cases.
    ''' </summary>
    Public Function GetTopDeckBars() As List(Of xBarData)
        If Bars Is Nothing OrElse Bars.Count = 0 Then Return Nothing

        Dim I As Int32
        Dim YA As New List(Of xBarData)
        For I = 0 To Bars.Count - 1
            If Bars(I).Site = xBarSite.顶板钢筋 Then
                YA.Add(Bars(I))
            End If
        Next
        Return YA
    End Function

    ''' <summary>
    ''' Same filter as GetTopDeckBars, keeping only bottom deck bars.
    ''' </summary>
    Public Function GetLowDeckBars() As List(Of xBarData)
        If Bars Is Nothing OrElse Bars.Count = 0 Then Return Nothing

        Dim I As Int32
        Dim YB As New List(Of xBarData)
        For I = 0 To Bars.Count - 1
            If Bars(I).Site = xBarSite.底板钢筋 Then
                YB.Add(Bars(I))
            End If
        Next
        Return YB
    End Function

#End Region

#Region "统计钢筋"

    ''' <summary>
    ''' This is the public entry point: it builds the cutting lines and the bar set from the edge
    ''' data, replaces Bars, and keeps DataNum equal to the bar count so that Write stores the right
    ''' header.
    ''' </summary>
    Public Sub GetXbars(Edge As PlaneSide)
        Dim Xlines As New VXLines(Edge.Datas, Nothing)
        Dim Xbars As New Bar.Bars(Edge.Datas, Xlines)

        Me.Bars = Me.GetXbars(Xbars, Edge)
        If Me.Bars Is Nothing Then
            Me.DataNum = 0
        Else
            Me.DataNum = Me.Bars.Count
        End If
    End Sub

    ''' <summary>
    ''' Six bar groups are processed in turn: top in web, top in box, left arm, right arm, bottom in
    ''' web and bottom in box. Each adds its bars to ConnB, and the merge runs once at the end.
    ''' </summary>
    Private Function GetXbars(XBars As Bar.Bars, Edge As PlaneSide) As List(Of xBarData)
        '顶板已经统计的直钢筋-腹板
        Dim BasicBars() As Bar.Data
        Dim Bars As List(Of xBarData)
        Dim XbarX, ConnB As List(Of xBarData)

        Dim I As Int32
        Dim X, Thkj As Double

        Dim SpaceX As BeamSectionBar.XSpaceTopDeckTop
        Dim SpaceXD As BeamSectionBar.XSpaceLowDeckLow

        '统计钢筋
        BasicBars = Nothing

        ' ConnB starts empty and accumulates the bars from every group.
        ConnB = New List(Of xBarData) '最上面的水平钢筋

        '顶板-腹板-K钢筋
        '======================================================
        '顶板钢筋在腹板上，顶-下；
        XbarX = GetXbars_Top(XBars.XBar.TopTopInWebXBar, Edge.Datas.SizeData)
        ' The section is cut at each bar's midpoint; for example, a bar from Xi=2 to Xj=10 is cut
        ' at X=6.
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                '顶板钢筋在腹板上，顶-下
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                ' A full section cut is rebuilt for every bar, so the work grows with the number
                ' of bars.
                SpaceX = GetSpaceT(X, XBars, Edge)

                ' Thkj is 0 and IsTopTop keeps its default True, so DY is the absolute centre Y
                ' measured from the cut's Y origin.
                Bars = GetXbars_Web(SpaceX.InWebSpace0, XbarX(I).BarIndex, 0)
                ConnB = Joint(ConnB, Bars)
            Next
        End If

        '腹板上的斜钢筋
        XbarX = GetXbars_Top(XBars.XBar.TopTopXBar, Edge.Datas.SizeData)
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                '腹板上的斜钢筋
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                SpaceX = GetSpaceT(X, XBars, Edge)

                ' Same as the in-web group, but it takes the spread entries from the box space.
                Bars = GetXbars_Web(SpaceX.InBoxSpace0, XbarX(I).BarIndex, 0)
                ConnB = Joint(ConnB, Bars)
            Next
        End If


        '左翼缘板
        XbarX = GetXbars_Top(XBars.XBar.LArmTopXBar, Edge.Datas.SizeData)
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                SpaceX = GetSpaceT(X, XBars, Edge)

                ' Left arm bars take their spread entries from the left arm space of the top cut.
                Bars = GetXbars_Web(SpaceX.LeftArmSpace0, XbarX(I).BarIndex, 0)
                ConnB = Joint(ConnB, Bars)
            Next
        End If

        '右翼缘板
        XbarX = GetXbars_Top(XBars.XBar.RArmTopXBar, Edge.Datas.SizeData)
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                SpaceX = GetSpaceT(X, XBars, Edge)

                ' Right arm bars take their spread entries from the right arm space.
                Bars = GetXbars_Web(SpaceX.RightArmSpace0, XbarX(I).BarIndex, 0)
                ConnB = Joint(ConnB, Bars)
            Next
        End If

        '底板-腹板-K钢筋
        '======================================================
        '腹板上的斜钢筋，下-顶
        XbarX = GetXbars_Top(XBars.XBar.LowLowInWebXBar, Edge.Datas.SizeData)
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                ' For bottom bars DY is measured up from the bottom: with a height of 2.5 and a
                ' centre Y of -2.38, DY = 2.5 - 2.38 = 0.12.
                Thkj = Edge.Datas.vSection.GetBeamHeight(X)
                SpaceXD = GetSpaceD(X, XBars, Edge)

                ' False selects the bottom formula and marks these bars as bottom deck bars.
                Bars = GetXbars_Web(SpaceXD.InWebSpace, XbarX(I).BarIndex, Thkj, False)
                ConnB = Joint(ConnB, Bars)
            Next
        End If

        XbarX = GetXbars_Top(XBars.XBar.LowLowXBar, Edge.Datas.SizeData)
        If Not XbarX Is Nothing AndAlso XbarX.Count > 0 Then
            For I = 0 To XbarX.Count - 1
                '在腹板上面的直钢筋，顶-下
                X = (XbarX(I).Xi + XbarX(I).Xj) / 2
                Thkj = Edge.Datas.vSection.GetBeamHeight(X)
                SpaceXD = GetSpaceD(X, XBars, Edge)

                Bars = GetXbars_Web(SpaceXD.InBoxSpace, XbarX(I).BarIndex, Thkj, False)
                ConnB = Joint(ConnB, Bars)
            Next
        End If

        '缩并，直钢筋
        ConnB = GetCombXBars(ConnB)

        ' Nothing is returned when no group produced any bar.
        Return ConnB
    End Function

    ''' <summary>
    ''' Builds a new list holding the XBA items followed by the XBB items; a Nothing argument counts
    ''' as empty and the argument lists themselves are left unchanged.
    ''' </summary>
    Private Function Joint(XBA As List(Of xBarData), XBB As List(Of xBarData)) As List(Of xBarData)
        Dim I As Int32

        '组装钢筋
        Dim XBar As New List(Of xBarData)
        If Not XBA Is Nothing AndAlso XBA.Count > 0 Then
            For I = 0 To XBA.Count - 1
                XBar.Add(XBA(I))
            Next
        End If
        If Not XBB Is Nothing AndAlso XBB.Count > 0 Then
            For I = 0 To XBB.Count - 1
                XBar.Add(XBB(I))
            Next
        End If

        Return XBar
    End Function

    ''' <summary>
    ''' 获取顶板在腹板上面的
    ''' </summary>
    ''' <param name="XSpace"></param>
    ''' <param name="BarID"></param>
    ''' <param name="Thkj">钢筋层所在的高度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetXbars_Web(XSpace As List(Of Bar.SpreadData), _
                                  BarID As String, _
                                  Thkj As Double, _
                                  Optional ByVal IsTopTop As Boolean = True) As List(Of xBarData)
        ' Nothing here is treated as empty by Joint.
        If XSpace Is Nothing OrElse XSpace.Count = 0 Then Return Nothing

        Dim I As Int32
        Dim Bar As xBarData
        Dim XBar As New List(Of xBarData)

        For I = 0 To XSpace.Count - 1
            If XSpace(I) Is Nothing Then Continue For
            ' Only spread entries whose bar index equals BarID are used; BarID comes from the
            ' BarIndex set in GetXbars_Top.
            If XSpace(I).Bar.Index = BarID Then
                '顶板钢筋在腹板上，顶-下
                Bar = New xBarData
                If XSpace(I).SpreadZi Is Nothing = False Then
                    ' The count is the number of spread positions: SpreadZi(0..11) gives 12, and
                    ' TheDouble doubles it to 24.
                    Bar.Count = UBound(XSpace(I).SpreadZi) + 1
                Else
                    Bar.Count = 0
                End If
                If XSpace(I).Bar.TheDouble Then
                    Bar.Count *= 2
                End If

                ' The centre Y is averaged over the drawing points of this spread.
                Dim YC As Double = GetCenterY(XSpace(I))
                If IsTopTop = True Then
                    Bar.DY = Math.Abs(YC)
                    Bar.Site = xBarSite.顶板钢筋
                Else
                    Bar.DY = Thkj - Math.Abs(YC)
                    Bar.Site = xBarSite.底板钢筋
                End If
                ' Rounding to 3 decimals keeps DY values comparable within the 0.001 merge
                ' tolerance.
                Bar.DY = FormatNumber(Bar.DY, 3)
                ' Computed bars always get span 0, and their relative ends Xidi/Xidj equal the
                ' absolute Xi/Xj.
                Bar.xID = 0
                Bar.Diameter = XSpace(I).Bar.Diameter

                Bar.Xidi = XSpace(I).Bar.StartXi
                Bar.Xidj = XSpace(I).Bar.EndXi
                Bar.Xi = XSpace(I).Bar.StartXi
                Bar.Xj = XSpace(I).Bar.EndXi
                XBar.Add(Bar)
            End If
        Next
        Return XBar
    End Function

    ''' <summary>
    ''' 合并相同位置的直钢筋
    ''' </summary>
    ''' <param name="Xbar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCombXBars(Xbar As List(Of xBarData)) As List(Of xBarData)
        '检查是否需要合并
        If Xbar Is Nothing OrElse Xbar.Count = 0 Then Return Nothing
        Dim i, j As Int32

        ' Every pair is compared, i before j. Bars with the same diameter and Site, and with Xi,
        ' Xj and DY within 0.001, are summed into the earlier bar. For example, counts 12 and 12
        ' become 24 and 0.
        For i = 0 To Xbar.Count - 2
            If Xbar.Count = 0 Then Continue For

            For j = i + 1 To Xbar.Count - 1
                If Xbar(i).Diameter = Xbar(j).Diameter And _
                        Math.Abs(Xbar(i).Xi - Xbar(j).Xi) < 0.001 And _
                        Math.Abs(Xbar(i).Xj - Xbar(j).Xj) < 0.001 And _
                        Math.Abs(Xbar(i).DY - Xbar(j).DY) < 0.001 And _
                        Xbar(i).Site = Xbar(j).Site Then
                    ' A bar already zeroed can still match later bars, but it then only adds 0, so
                    ' totals are not counted twice.
                    Xbar(i).Count += Xbar(j).Count
                    Xbar(j).Count = 0
                End If
            Next
        Next

        '重新添加钢筋
        Dim xBars As New List(Of xBarData)
        For i = 0 To Xbar.Count - 1
            ' Bars with a count of 0, both merged ones and ones that had no spread points, are
            ' dropped.
            If Xbar(i).Count > 0 Then
                xBars.Add(Xbar(i))
            End If
        Next

        Return xBars
    End Function

    ''' <summary>
    ''' Averages Pt(1), the second coordinate, of all drawing centre points: -0.10, -0.12 and -0.14
    ''' give -0.12. It returns 0 when there are no points.
    ''' </summary>
    Private Function GetCenterY(Space As Bar.SpreadData) As Double
        If Space Is Nothing OrElse Space.DrawingCenter Is Nothing OrElse Space.DrawingCenter.Count = 0 Then Return 0

        Dim PY(Space.DrawingCenter.Count - 1) As Double
        Dim AY As Double = 0
        Dim I As Int32

        For I = 0 To Space.DrawingCenter.Count - 1
            AY += Space.DrawingCenter(I).Pt(1)
        Next

        Dim CY As Double = 0
        If Space.DrawingCenter.Count > 0 Then
            CY = AY / Space.DrawingCenter.Count
        End If

        CY = FormatNumber(CY, 3)

        Return CY
    End Function

    ''' <summary>
    ''' Only the ends, diameter and index are copied; these give the cut position and the BarID
    ''' filter used later.
    ''' </summary>
    Private Function GetXbars_Top(XBar() As Bar.Data, Size As BeamSize) As List(Of xBarData)
        If XBar Is Nothing OrElse XBar.Length = 0 Then Return Nothing

        Dim J As Int32
        Dim Bar As xBarData
        Dim Xb As New List(Of xBarData)
        If Not XBar Is Nothing Then
            For J = 0 To UBound(XBar)
                Bar = New xBarData
                Bar.Xi = XBar(J).StartXi
                Bar.Xj = XBar(J).EndXi
                Bar.Diameter = XBar(J).Diameter
                Bar.BarIndex = XBar(J).Index
                Xb.Add(Bar)
            Next
        End If

        Return Xb
    End Function

    ''' <summary>
    ''' 获取上翼缘板切面
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="XBars"></param>
    ''' <param name="Edge"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSpaceT(X As Double, _
                               XBars As Bar.Bars, _
                               Edge As PlaneSide) As XSpaceTopDeckTop
        ' Each step uses the previous one: the height at X gives the outer line, the outer line
        ' gives the inner lines, and both feed the base points.
        Dim Thkj As Double = Edge.Datas.vSection.GetBeamHeight(X)
        Dim VOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(X, Edge.Datas.OutSec)
        Dim VOutLine As New BeamData.OutLine(VOutSec, Thkj)
        VOutLine.GetOutPLine()

        Dim VInLine As New BeamData.InLine(VOutLine, Edge, X)
        VInLine.GetInPLines()

        ' Base points, inner hoop points and arm side points are filled in that order before the
        ' spaces are built from BasePt.
        Dim XOutPt1 As New Bar.BasePtTopDeckTop(X, XBars, Edge, VOutLine, VInLine)
        XOutPt1.GetBasePt()
        XOutPt1.GetInHoopPt()
        XOutPt1.GetArmSidePt()

        '得到钢筋切割面
        Dim XSpace As New XSpaceTopDeckTop(XOutPt1, Edge.Datas.MySys)
        ' GetSpaces and then GetDonut fill the spread lists that GetXbars_Web filters by bar
        ' index.
        XSpace.GetSpaces()
        Call XSpace.GetDonut()

        Return XSpace
    End Function

    ''' <summary>
    ''' 获取底板的切面
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="XBars"></param>
    ''' <param name="Edge"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSpaceD(X As Double, _
                               XBars As Bar.Bars, _
                               Edge As PlaneSide) As XSpaceLowDeckLow
        ' Bottom deck version of GetSpaceT; it computes no arm side points.
        Dim Thkj As Double = Edge.Datas.vSection.GetBeamHeight(X)
        Dim DOutSec As DataOutSec = BeamData.OutSec.GetMidOutSecData(X, Edge.Datas.OutSec)
        Dim DOutLine As New BeamData.OutLine(DOutSec, Thkj)
        DOutLine.GetOutPLine()

        Dim DeckData As DeckSecData = Edge.Datas.LowDeck.GetMidDeck(X)

        Dim DInline As New BeamData.InLine(DOutLine, Edge, X)
        DInline.GetInPLines()

        Dim XOutPt1 As New Bar.BasePtLowDeckLow(X, XBars, Edge, DOutLine, DInline)
        XOutPt1.GetBasePt()
        XOutPt1.GetInHoopPt()

        '得到钢筋切割面
        Dim XSpace As New XSpaceLowDeckLow(XOutPt1, Edge.Datas.MySys)
        ' Fills InWebSpace and InBoxSpace, which are read for the two bottom groups.
        XSpace.GetSpaces()
        Call XSpace.GetDonut()

        Return XSpace
    End Function

#End Region
End Class
