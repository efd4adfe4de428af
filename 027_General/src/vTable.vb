Imports DataIO
Imports Shape
Imports Table
''' <summary>
''' 桥型图表格
''' </summary>
''' <remarks></remarks>
Public Class vTable
    Private MyGround As DataGround
    Private LongSec As RouteVatical
    Private MyLoop As RouteMain
    Private MySys As SystemData.Datas
    '桥台桩号数组
    Private Site() As PierAltitude
    ''' <summary>
    ''' Scale factor equal to 1 / MySys.ScaleK. Every fixed size written as "n * S" is multiplied by
    ''' it, so with ScaleK = 0.5 the factor is 2 and a default row height of 10 * S becomes 20
    ''' drawing units.
    ''' </summary>
    Private S As Double 'SysDWG.Dwg.DimScale
    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="MySys">系统数据</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal MyGround As DataGround, ByVal LongSec As RouteVatical, ByVal Site() As PierAltitude, ByVal MySys As SystemData.Datas)
        Me.MyGround = MyGround
        Me.LongSec = LongSec
        ' MyLoop is read from LongSec, so SetTable formats chainage text with the same route
        ' object that the profile belongs to.
        Me.MyLoop = LongSec.RouteMain
        Me.Site = Site
        Me.MySys = MySys
        ' ScaleK must be non-zero here, because all default row heights and text offsets are
        ' derived from S.
        Me.S = 1 / MySys.ScaleK
    End Sub
    '-------------------------------------------------------------------------------------
    Private m_StartX As Double
    ''' <summary>
    ''' StartX and EndX bound the table horizontally in drawing X, which is also chainage. The
    ''' frame's right edge is drawn at EndX, and Site2Mile only places stations inside this range.
    ''' </summary>
    Public Property StartX() As Double
        Get
            Return m_StartX
        End Get
        Set(ByVal value As Double)
            m_StartX = value
        End Set
    End Property
    Private m_EndX As Double
    Public Property EndX() As Double
        Get
            Return m_EndX
        End Get
        Set(ByVal value As Double)
            m_EndX = value
        End Set
    End Property
    Private m_MileStep As Integer
    ''' <summary>
    ''' 桩号步长
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MileStep() As Integer
        Get
            ' A stored value of 0 means unset, so the getter falls back to a 20-unit station
            ' spacing. That fallback is used when Site2Mile steps along the table.
            Dim Temp As Integer = m_MileStep
            If Temp = 0 Then Temp = 20
            Return Temp
        End Get
        Set(ByVal value As Integer)
            m_MileStep = value
        End Set
    End Property
    Private m_BaseY0 As Double
    ''' <summary>
    ''' Y of the top edge of the table. Every row boundary is found by subtracting row heights from
    ''' it, downward.
    ''' </summary>
    Public Property BaseY0() As Double
        Get
            Return m_BaseY0
        End Get
        Set(ByVal value As Double)
            m_BaseY0 = value
        End Set
    End Property
    Private m_MaxTopH As Double
    Public Property MaxTopH() As Double
        Get
            Return m_MaxTopH
        End Get
        Set(ByVal value As Double)
            m_MaxTopH = value
        End Set
    End Property
    Private m_AtitudeRowHeight As Double
    ''' <summary>
    ''' 地面线高程行高
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AtitudeRowHeight() As Double
        Get
            ' Zero again means unset. The default is 10 * S and it grows with the drawing scale.
            ' This height is shared by two rows, the second and third.
            Dim Temp As Double = m_AtitudeRowHeight
            If Temp = 0 Then Temp = 10 * S
            Return Temp
        End Get
        Set(ByVal value As Double)
            m_AtitudeRowHeight = value
        End Set
    End Property
    Private m_HeightRowHeight As Double
    Public Property HeightRowHeight() As Double
        Get
            Dim Temp As Double = m_HeightRowHeight
            If Temp = 0 Then Temp = 10 * S
            Return Temp
        End Get
        Set(ByVal value As Double)
            m_HeightRowHeight = value
        End Set
    End Property
    Private m_PlaneRowHeight As Double
    Public Property PlaneRowHeight() As Double
        Get
            Return m_PlaneRowHeight
        End Get
        Set(ByVal value As Double)
            m_PlaneRowHeight = value
        End Set
    End Property
    Private m_MileRowHeight As Double
    Public Property MileRowHeight() As Double
        Get
            Dim Temp As Double = m_MileRowHeight
            ' The chainage row defaults to 13 * S, taller than the other rows, because it holds
            ' rotated chainage strings.
            If Temp = 0 Then Temp = 13 * S
            Return Temp
        End Get
        Set(ByVal value As Double)
            m_MileRowHeight = value
        End Set
    End Property
    ''' <summary>
    '''  表格绘制
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingTable(ByVal List As Entity.List, ByVal CurveData As DataIO.Datas)
        ' SetCommon must run first because it draws the frame, the row lines and the left-hand
        ' header labels. SetTable then adds the per-station columns and the grade line inside that
        ' frame.
        Call SetCommon(List)
        Call SetTable(List, CurveData)
    End Sub
    Private Sub SetCommon(ByVal List As Entity.List)
        'b.文字注释
        Dim hText(6) As Double
        ' Row heights from top to bottom: chainage, two elevation rows, the fill/cut row, and a
        ' bottom row used for the grade line. SetTable rebuilds the same array, so both methods
        ' compute identical row boundaries.
        hText(0) = MileRowHeight
        hText(1) = AtitudeRowHeight
        hText(2) = AtitudeRowHeight
        hText(3) = HeightRowHeight
        hText(4) = HeightRowHeight
        Dim MyPL As Entity.Pline
        Dim MyPt As Entity.Point
        Dim MyL As Entity.Line
        Dim TH4 As Double
        Dim MyTable As Entity.Text

        ' The header column is 20 * S wide and ends at XB, 5 * S left of StartX. For example, with
        ' S = 1 and StartX = 100 it spans X 75 to 95.
        Dim dx As Double = 20 * S
        Dim XB As Double = StartX - 5 * S
        'a.横向表格线
        MyPL = New Entity.Pline
        '左侧边线
        MyPt = New Entity.Point
        MyPt.Pt(0) = XB - dx : MyPt.Pt(1) = BaseY0
        MyPL.Pts.Add(MyPt)
        MyPt = New Entity.Point
        ' The frame's bottom edge sits at the total of all five row heights below BaseY0. The
        ' bottom row therefore needs no separate line of its own.
        MyPt.Pt(0) = XB - dx : MyPt.Pt(1) = BaseY0 - hText(0) - hText(1) - hText(2) - hText(3) - hText(4)
        MyPL.Pts.Add(MyPt)
        '底部边线
        MyPt = New Entity.Point
        MyPt.Pt(0) = EndX : MyPt.Pt(1) = MyPL.Pts(1).Pt(1)
        MyPL.Pts.Add(MyPt)
        '右侧边线
        MyPt = New Entity.Point
        MyPt.Pt(0) = EndX : MyPt.Pt(1) = MyPL.Pts(0).Pt(1)
        MyPL.Pts.Add(MyPt)
        ' Re-adding the first point closes the polyline, so the frame becomes a rectangle from the
        ' header column's left edge to EndX.
        MyPL.Pts.Add(MyPL.Pts(0))
        MyPL.Layer = ResourceStrings.ResourceLookup.GetString(990)
        List.PLines.Add(MyPL)
        '-------------------------------------------------------------------------------
        TH4 = MySys.SetDWG.DimTextH + 1 * S
        '1.桩号
        Dim LR As Double = BaseY0 - hText(0)
        MyL = New Entity.Line
        MyL.Pt1(0) = XB - dx : MyL.Pt1(1) = LR
        MyL.Pt2(0) = EndX : MyL.Pt2(1) = MyL.Pt1(1)
        List.Lines.Add(MyL)
        MyTable = New Entity.Text
        MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1010)
        MyTable.Height = TH4
        ' Each header label is centred in the header column (X = XB - dx / 2) and vertically in
        ' the middle of its row: the row's lower line plus half the row height.
        MyTable.InsertPt(0) = XB - dx / 2 : MyTable.InsertPt(1) = LR + MileRowHeight / 2
        MyTable.Angle = 0
        MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1026)
        MyTable.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(MyTable)
        '2.地面线高程
        LR = BaseY0 - hText(0) - hText(1)
        MyL = New Entity.Line
        MyL.Pt1(0) = XB - dx : MyL.Pt1(1) = LR
        MyL.Pt2(0) = EndX : MyL.Pt2(1) = MyL.Pt1(1)
        List.Lines.Add(MyL)
        MyTable = New Entity.Text
        MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1034)
        MyTable.Height = TH4
        MyTable.InsertPt(0) = XB - dx / 2 : MyTable.InsertPt(1) = LR + AtitudeRowHeight / 2
        MyTable.Angle = 0
        MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1046)
        MyTable.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(MyTable)
        '3.设计高程
        LR = BaseY0 - hText(0) - hText(1) - hText(2)
        MyL = New Entity.Line
        MyL.Pt1(0) = XB - dx : MyL.Pt1(1) = LR
        MyL.Pt2(0) = EndX : MyL.Pt2(1) = MyL.Pt1(1)
        List.Lines.Add(MyL)
        MyTable = New Entity.Text
        MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1054)
        MyTable.Height = TH4
        MyTable.InsertPt(0) = XB - dx / 2 : MyTable.InsertPt(1) = LR + AtitudeRowHeight / 2
        MyTable.Angle = 0
        MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1066)
        MyTable.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(MyTable)
        '4.填挖高度
        LR = BaseY0 - hText(0) - hText(1) - hText(2) - hText(3)
        MyL = New Entity.Line
        MyL.Pt1(0) = XB - dx : MyL.Pt1(1) = LR
        MyL.Pt2(0) = EndX : MyL.Pt2(1) = MyL.Pt1(1)
        List.Lines.Add(MyL)
        MyTable = New Entity.Text
        MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1074)
        MyTable.Height = TH4
        MyTable.InsertPt(0) = XB - dx / 2 : MyTable.InsertPt(1) = LR + HeightRowHeight / 2
        MyTable.Angle = 0
        MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1086)
        MyTable.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(MyTable)
        '5.桥梁名称
        LR = BaseY0 - hText(0) - hText(1) - hText(2) - hText(3) - hText(4)
        MyTable = New Entity.Text
        MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1094)
        MyTable.Height = TH4
        MyTable.InsertPt(0) = XB - dx / 2 : MyTable.InsertPt(1) = LR + HeightRowHeight / 2
        MyTable.Angle = 0
        MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1106)
        MyTable.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        List.Texts.Add(MyTable)
        '桩号辅助线
        MyL = New Entity.Line
        ' This vertical line at XB runs through all five rows and separates the header column from
        ' the data cells.
        MyL.Pt1(0) = XB : MyL.Pt1(1) = BaseY0
        MyL.Pt2(0) = XB : MyL.Pt2(1) = LR
        List.Lines.Add(MyL)
    End Sub
    Private Sub SetTable(ByVal List As Entity.List, ByVal CurveData As DataIO.Datas)
        '桩号,地面高程,设计高程,填挖高度
        Dim i As Integer
        Dim Delt, H, TH As Double
        Dim MyL As Entity.Line
        Dim SH As Double
        Dim MyTable As Entity.Text
        Dim X1 As Double
        Dim X2 As Double
        Dim hText(6) As Double
        hText(0) = MileRowHeight
        hText(1) = AtitudeRowHeight
        hText(2) = AtitudeRowHeight
        hText(3) = HeightRowHeight
        hText(4) = HeightRowHeight

        ' This XB is computed but not used for any placement in this method.
        Dim XB As Double = StartX - 30 - 12

        ' LRb to LRb4 are the lower edges of rows one to five, the same boundaries SetCommon drew.
        ' Values in each row are placed relative to these edges.
        Dim LRb As Double = BaseY0 - hText(0)
        Dim LRb1 As Double = BaseY0 - hText(0) - hText(1)
        Dim LRb2 As Double = BaseY0 - hText(0) - hText(1) - hText(2)
        Dim LRb3 As Double = BaseY0 - hText(0) - hText(1) - hText(2) - hText(3)
        Dim LRb4 As Double = BaseY0 - hText(0) - hText(1) - hText(2) - hText(3) - hText(4)
        ' Station positions combine the regular step, the MyGround change points and the abutment
        ' centres, as built by Site2Mile.
        Dim AryDs() As Double = Site2Mile(Site) '桩号数组
        For i = 0 To UBound(AryDs)
            ' The station is rounded to 3 decimals in place. Every later lookup, and the
            ' multiple-of-10 search below, therefore uses the rounded value.
            AryDs(i) = FormatNumber(AryDs(i), 3)
            MyL = New Entity.Line
            MyL.Pt1(0) = AryDs(i) : MyL.Pt1(1) = BaseY0
            ' Station lines stop at LRb3, the top of the bottom row, and leave that row free for
            ' the grade line drawn by SetMainLines.
            MyL.Pt2(0) = AryDs(i) : MyL.Pt2(1) = LRb3
            List.Lines.Add(MyL)
            '桩号
            MyTable = New Entity.Text
            MyTable.TextString = MyLoop.GetMileK(AryDs(i))
            MyTable.Height = MySys.SetDWG.DimTextH
            ' The angle 2 * Atan(1) equals π/2, so the text is vertical. It starts 1 * S above the
            ' row's lower line and is left-aligned, so it reads upward. The X shift of a third of
            ' the text height moves it off the station line.
            MyTable.InsertPt(0) = AryDs(i) - MyTable.Height / 3 : MyTable.InsertPt(1) = LRb + 1 * S
            MyTable.Angle = 2 * System.Math.Atan(1)
            MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1114)
            MyTable.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            List.Texts.Add(MyTable)
            '地面高程
            MyTable = New Entity.Text
            ' The second row prints LongSec.CurvePts.GetMidY at the station, rounded to 3 decimals
            ' and held in SH for the difference below.
            SH = FormatNumber(LongSec.CurvePts.GetMidY(AryDs(i)), 3)
            MyTable.TextString = SH
            MyTable.Height = MySys.SetDWG.DimTextH
            MyTable.InsertPt(0) = AryDs(i) - MyTable.Height / 3 : MyTable.InsertPt(1) = LRb1 + 1 * S
            MyTable.Angle = 2 * System.Math.Atan(1)
            MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1124)
            MyTable.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            List.Texts.Add(MyTable)
            If Not MyGround Is Nothing Then
            '设计高程
            MyTable = New Entity.Text
            ' The third row prints MyGround.GetH at the station, held in TH.
            TH = FormatNumber(MyGround.GetH(AryDs(i)), 3)
            MyTable.TextString = TH
            MyTable.Height = MySys.SetDWG.DimTextH
            MyTable.InsertPt(0) = AryDs(i) - MyTable.Height / 3 : MyTable.InsertPt(1) = LRb2 + 1 * S
            MyTable.Angle = 2 * System.Math.Atan(1)
            MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1134)
            MyTable.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            List.Texts.Add(MyTable)
            '填挖高度
            MyTable = New Entity.Text
            ' The fill/cut value is SH - TH. For example, 105.250 and 103.000 give 2.25, and a
            ' negative result appears when TH exceeds SH.
            H = FormatNumber(SH - TH, 3)
            MyTable.TextString = H
            MyTable.Height = MySys.SetDWG.DimTextH
            MyTable.InsertPt(0) = AryDs(i) - MyTable.Height / 3 : MyTable.InsertPt(1) = LRb3 + 1 * S
            MyTable.Angle = 2 * System.Math.Atan(1)
            MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1144)
            MyTable.Alignment = Entity.Text.acAlignment.acAlignmentLeft
            List.Texts.Add(MyTable)
            End If
        Next

        '左边界
        For i = 0 To UBound(AryDs)
            ' Delt is zero only when the station is an exact multiple of 10: 140 gives 0, while
            ' 143.5 gives 140 - 143.5 = -3.5. The forward scan stops at the first such station. If
            ' no station qualifies, X1 keeps its initial 0.
            Delt = 10 * Int(AryDs(i) / 10) - AryDs(i)
            If Delt = 0 Then
                X1 = AryDs(i)
                Exit For
            End If
        Next
        '右边界
        For i = UBound(AryDs) To 0 Step -1
            Delt = 10 * Int(AryDs(i) / 10) - AryDs(i)
            If Delt = 0 Then
                X2 = AryDs(i)
                Exit For
            End If
        Next
        ' The grade line spans X1 to X2 and is drawn inside the bottom row, between its top edge
        ' LRb3 and the bottom edge LRb4.
        Call SetMainLines(X1, X2, LRb3, LRb4, List)
    End Sub
#Region "   桥梁中心线->"
    ''' <summary>
    ''' Xa and Xb are the horizontal limits. YA is the upper and YB the lower Y of the row the grade
    ''' line fills.
    ''' </summary>
    Private Sub SetMainLines(ByVal Xa As Double, ByVal Xb As Double, ByVal YA As Double, ByVal YB As Double, ByVal List As Entity.List)
        Dim MyL As Entity.Line
        Dim TH As Double
        ' This local S shadows the scale field. Inside this method it holds the elevation from
        ' LongSec.GetCornerY at the current change point.
        Dim S As Double
        Dim Mile() As Double = GetGradeMiles(Xa, Xb)
        Dim MyTable As Entity.Text
        Dim dX, dY As Double
        Dim P(2) As Double
        For i As Integer = 0 To UBound(Mile)
            MyL = New Entity.Line
            ' Each change point gets a vertical separator across the bottom row, with its
            ' elevation written vertically at the row's mid-height.
            MyL.Pt1(0) = Mile(i) : MyL.Pt1(1) = YA
            MyL.Pt2(0) = Mile(i) : MyL.Pt2(1) = YB
            MyL.Layer = ResourceStrings.ResourceLookup.GetString(1154)
            List.Lines.Add(MyL)
            S = LongSec.GetCornerY(Mile(i))
            '高程
            MyTable = New Entity.Text
            MyTable.TextString = FormatNumber(S, 3)
            MyTable.Height = MySys.SetDWG.DimTextH
            MyTable.InsertPt(0) = Mile(i) - MyTable.Height / 3 : MyTable.InsertPt(1) = (YA + YB) / 2
            MyTable.Angle = 2 * System.Math.Atan(1)
            MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1174)
            MyTable.Alignment = Entity.Text.acAlignment.acAlignmentCenter
            List.Texts.Add(MyTable)
            ' Segments are drawn only from the second point on, each joining Mile(i - 1) to
            ' Mile(i). TH here is the previous point's elevation.
            If i > 0 Then
                TH = LongSec.GetCornerY(Mile(i - 1))
                '斜线
                MyL = New Entity.Line
                MyL.Pt1(0) = Mile(i - 1) : MyL.Pt2(0) = Mile(i)
                ' The diagonal shows the direction of grade. Differences of 0.001 or less count as
                ' level and are drawn flat at mid-height. A rise goes from the bottom-left corner
                ' up to the top-right, and a fall goes from top-left down to bottom-right.
                If System.Math.Abs(S - TH) <= 0.001 Then
                    MyL.Pt1(1) = (YA + YB) / 2 : MyL.Pt2(1) = (YA + YB) / 2
                ElseIf S > TH Then
                    MyL.Pt1(1) = YB : MyL.Pt2(1) = YA
                Else
                    MyL.Pt1(1) = YA : MyL.Pt2(1) = YB
                End If
                MyL.Layer = ResourceStrings.ResourceLookup.GetString(1184)
                List.Lines.Add(MyL)
                ' Despite its name, dY is the horizontal length of the segment and dX is the
                ' gradient, rise over run. It stays 0 when the length is 0.001 or less, so the
                ' division is skipped.
                dY = Mile(i) - Mile(i - 1)
                dX = 0
                ' Worked example: points at 100 and 150 with elevations 10 and 11 give a length of
                ' 50 and a gradient of 0.02. The label then shows 2 between the resource prefix
                ' and suffix.
                If System.Math.Abs(dY) > 0.001 Then dX = (S - TH) / dY
                dY = FormatNumber(dY, 3)
                dX = FormatNumber(dX, 3)
                P(0) = (Mile(i - 1) + Mile(i)) / 2 : P(1) = (YA + YB) / 2
                '斜率
                MyTable = New Entity.Text
                MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1204) & dX * 100 & ResourceStrings.ResourceLookup.GetString(1212)
                MyTable.Height = MySys.SetDWG.DimTextH
                ' Both labels are placed relative to the segment start and its midpoint P, with
                ' offsets of half and one-and-a-half text heights so they do not overlap. They are
                ' rotated to MyL.Angle so they follow the diagonal.
                MyTable.InsertPt = Maths.Geometry.LeftPoint(MyL.Pt1, P, MySys.SetDWG.DimTextH / 2)
                MyTable.Angle = MyL.Angle
                MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1218)
                MyTable.Alignment = Entity.Text.acAlignment.acAlignmentCenter
                List.Texts.Add(MyTable)
                '水平距离
                MyTable = New Entity.Text
                MyTable.TextString = ResourceStrings.ResourceLookup.GetString(1228) & dY
                MyTable.Height = MySys.SetDWG.DimTextH
                MyTable.InsertPt = Maths.Geometry.RightPoint(MyL.Pt1, P, 1.5 * MySys.SetDWG.DimTextH)
                MyTable.Angle = MyL.Angle
                MyTable.TextStyle = ResourceStrings.ResourceLookup.GetString(1236)
                MyTable.Alignment = Entity.Text.acAlignment.acAlignmentCenter
                List.Texts.Add(MyTable)
            End If
        Next
    End Sub
    Private Function Site2Mile(ByVal Site() As PierAltitude) As Double()
        ' Fixed capacity of 10001 entries. The regular steps, in-range change points and abutment
        ' centres together must fit, or the indexed writes fail.
        Const StepbP1 As Integer = 10000
        Dim AryD(StepbP1) As Double


        'a.桩号步长
        Dim D As Double = 10 * Int(StartX / 10)
        Dim i As Integer = 0
        ' The loop body runs at least once, so one stepped station is always written even when the
        ' range is shorter than one step.
        Do
            D = D + MileStep
            AryD(i) = D
            i = i + 1
        Loop Until D + MileStep > EndX
        'b.增加填挖改变点
        If Not MyGround Is Nothing Then
            For k As Integer = 0 To UBound(MyGround.Xi)
                D = MyGround.Xi(k)
                ' Only change points strictly inside StartX to EndX are kept. The whole block is
                ' skipped when no MyGround is supplied.
                If D > StartX And D < EndX Then AryD(i) = D : i = i + 1
            Next
        End If
        'c.桥台桩号
        For k As Integer = 0 To UBound(Site)
            ' Abutment centres are added without a range check, so every entry of Site becomes a
            ' station.
            AryD(i) = Site(k).CenterX : i = i + 1
        Next
        ' The array is trimmed to the i entries actually written. Maths.Array.RejectSame and
        ' Maths.Array.MintoMax are then applied before it is returned.
        ReDim Preserve AryD(i - 1)
        AryD = Maths.Array.RejectSame(AryD, 1)
        Maths.Array.MintoMax(AryD)
        Return AryD
    End Function
    Private Function GetGradeMiles(ByVal XA As Double, ByVal XB As Double) As Double()
        Const StepbP1 As Integer = 1000
        ' Capacity is 1001 entries: both ends plus the LongSec.Mile values lying between them.
        Dim AryD(StepbP1) As Double
        Dim i As Integer = 0, k As Integer
        ' XA and XB are always included as the first and last entries. Interior LongSec.Mile
        ' values are kept only when strictly between them, so the grade line starts and ends
        ' exactly at the table limits found by SetTable.
        AryD(i) = XA : i = i + 1
        For k = 0 To UBound(LongSec.Mile)
            If LongSec.Mile(k) > XA And LongSec.Mile(k) < XB Then
                AryD(i) = LongSec.Mile(k) : i = i + 1
            End If
        Next
        AryD(i) = XB : i = i + 1
        ' As in Site2Mile, the array is trimmed to the written count and passed through RejectSame
        ' and MintoMax. SetMainLines relies on its order when it pairs neighbouring entries into
        ' segments.
        ReDim Preserve AryD(i - 1)
        AryD = Maths.Array.RejectSame(AryD, 1)
        Maths.Array.MintoMax(AryD)
        Return AryD
    End Function
#End Region
End Class
