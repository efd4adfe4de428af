Imports System.Math
Imports Maths.Math
Imports Entity
Imports Shape
Imports FormSet
Imports SystemData

'路线纵断面，只包含主要属性
Public Class RouteVatical
    Public Num As Integer       '纵坡变坡点个数
    Public Ki() As String       '纵坡分段字符串麦桩号
    ''' <summary>
    ''' Filled only by Input, from Ki through RouteMain.GetMileX, so after GetData it still
    ''' holds the stations of the last file read.
    ''' </summary>
    Public Mile() As Double     '变坡点麦桩号 
    Public H() As Double        '纵坡变坡点高程
    Public R() As Double        '纵坡变坡点半径 = 0 没有竖曲线 = +\- 为竖曲
    Public CurvePts As Curve    '通过变坡点和半径生成的曲线和坐标点串
    Public RouteMain As RouteMain   '路线主体
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    '坚曲线文件名
    Public ReadOnly Property FileName() As String
        Get
            ' The profile file sits in the route's data path, and Input, Write and GetCurve
            ' all go through this name.
            FileName = RouteMain.GetDataPath + Config7032
        End Get
    End Property
    ''' <summary>
    ''' Stored exactly as set and clamped only when DivideX is read, so a value of 0.5 is kept
    ''' here but DivideX returns 1, while 5 returns 5.
    ''' </summary>
    Private mDivideX As Double
    '纵断面小子段分段长度 设置时判断>1否则=1
    '小于1时，线方案用10倍的数量求交点和求最小距离点成线 提高精度
    '大于1时，线方案用1倍的数量求交点和求最小距离点成线 提高效率
    '所以线方案有个DivideX变量需跟这个同步；老线方案没注意这点
    Public Property DivideX() As Double
        Get
            If mDivideX < 1 Then
                DivideX = 1
            Else
                DivideX = mDivideX
            End If
        End Get
        Set(ByVal value As Double)
            mDivideX = value
        End Set
    End Property

    '将纵坡不同属性转换为数组信息
    Public Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Dim i As Integer
        ' All three outputs are reset first, so only ArrayA is ever filled and Array and
        ' ArrayB come back as Nothing; with Num = 0, ArrayA stays Nothing too.
        Array = Nothing
        ArrayA = Nothing
        ArrayB = Nothing
        If Num > 0 Then
            ReDim ArrayA(0 To Num - 1)
            For i = 0 To Num - 1
                ArrayA(i) = New List(Of String)
                ' Each row holds the 1-based sequence number, station string, elevation and
                ' radius as text; GetData reads columns 1 to 3 in this order and ignores
                ' column 0.
                ArrayA(i).Add(i + 1)
                ArrayA(i).Add(Ki(i))
                ArrayA(i).Add(H(i))
                ArrayA(i).Add(R(i))
            Next
        End If

    End Sub

    '从Array获得信息,数据1个组一行
    Public Sub GetData(ByVal Array As List(Of String), _
                       ByVal ArrayA() As List(Of String), _
                       Optional ByVal ArrayB() As List(Of String) = Nothing)
        Dim i As Integer

        ' An empty or missing table leaves Num and the arrays as they were rather than
        ' clearing them.
        If ArrayA IsNot Nothing AndAlso ArrayA.Length > 0 Then
            Num = UBound(ArrayA) + 1
            ReDim Ki(0 To Num - 1), H(0 To Num - 1), R(0 To Num - 1)
            For i = 0 To Num - 1
                Ki(i) = ArrayA(i)(1)
                H(i) = ArrayA(i)(2)
                R(i) = ArrayA(i)(3)
            Next
        End If

    End Sub
    Public Sub Input()
        ' Any read error is skipped and the method carries on, so when the file cannot be read
        ' Num keeps its previous value.
        On Error Resume Next
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)

        Dim i As Integer
        ' The record layout is Num followed by Ki, H and R for each point; Write emits exactly
        ' this order, so the two methods must change together.
        FileGetObject(3, Num)

        If Num > 0 Then
            ReDim R(Num - 1), Ki(Num - 1), H(Num - 1)

            For i = 0 To Num - 1
                FileGetObject(3, Ki(i))
                FileGetObject(3, H(i))
                FileGetObject(3, R(i))
            Next
        End If
        FileClose(3)

        ' Stations are converted after the file is closed, which keeps Mile aligned index by
        ' index with Ki, H and R.
        Mile = RouteMain.GetMileX(Ki)
    End Sub
    Public Sub Write()

        Dim i As Integer
        FileOpen(4, FileName, OpenMode.Binary)
        Try
            ' Writes from the start of the file in the same record order that Input reads back.
            FilePutObject(4, Num)

            If Num > 0 Then
                For i = 0 To Num - 1
                    FilePutObject(4, Ki(i))
                    FilePutObject(4, H(i))
                    FilePutObject(4, R(i))
                Next
            End If
        Finally
            FileClose(4)
        End Try
    End Sub

    '求纵断面曲线
    Public Sub GetCurve()
        Dim i As Integer
        Dim c As CornerPt
        ' Reloads from the file first, so edits made through GetData but not yet saved by
        ' Write are replaced by what is on disk.
        Input()
        CurvePts = New Curve
        '按变坡点和半径求基本曲线
        For i = 0 To Num - 1
            c = New CornerPt
            ' Each grade-change point becomes a corner at (station, elevation) carrying its
            ' radius.
            c.Pt(0) = Me.Mile(i)
            c.Pt(1) = H(i)
            c.Radius = R(i)

            CurvePts.Corner.Add(c)
        Next
        '求过变坡点，且与前后坡相切的近似曲线坐标
        CurvePts.GetArcProrperty(0.1) '0.1为精度
    End Sub
    '求Xi处的坡高
    Public Function GetCornerY(ByVal Xi As Double) As Double
        Dim i As Integer
        ' Interpolates along the straight grade lines and ignores vertical curves: Mile 0 and
        ' 100 with H 10 and 12 give 10 + 25 × 2 / 100 = 10.5 at Xi = 25. Outside the first and
        ' last stations no segment matches and the result is 0.
        For i = 0 To UBound(Mile) - 1
            If Xi >= Mile(i) And Xi <= Mile(i + 1) Then
                GetCornerY = H(i) + (Xi - Mile(i)) * (H(i + 1) - H(i)) / (Mile(i + 1) - Mile(i))
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Both overloads read CurvePts, so GetCurve must have run first.
    ''' </summary>
    Public Function GetH(ByVal Xn() As Double) As Double()
        Dim i As Integer
        Dim hn() As Double = New Double(UBound(Xn)) {}
        For i = 0 To UBound(Xn)
            hn(i) = CurvePts.GetMidY(Xn(i))
        Next
        GetH = hn
    End Function
    Public Function GetH(ByVal Xk As Double) As Double
        GetH = CurvePts.GetMidY(Xk)
    End Function
    Public Function GetLineDivideX(ByVal DivideXi As Integer) As Double()
        Dim i, n, m As Integer
        Dim xn() As Double = New Double(10000000) {}
        ' All corner stations are appended first and the interior points after them, so the
        ' list is out of station order until it reaches MintoMax.
        For i = 0 To CurvePts.Corner.Count - 1
            xn(m) = CurvePts.Corner(i).Pt(0)
            '平面点
            m += 1
        Next
        For i = 0 To CurvePts.Corner.Count - 1
            '每一个曲/直线段，求有几个边线-平面点n
            n = (CurvePts.Corner(i).RightTanPt(0) - CurvePts.Corner(i).LeftTanPt(0)) / DivideX
            If n > 1 Then
                For j As Integer = 0 To n - 1
                    '求出相应桩号
                    xn(m) = CurvePts.Corner(i).LeftTanPt(0) + (j + 1) * DivideX
                    m += 1
                Next
            End If
        Next
        ReDim Preserve xn(0 To m - 1)
        xn = Maths.Array.RejectSame(xn, 0.001)
        Maths.Array.MintoMax(xn)
        GetLineDivideX = xn
    End Function
    '获得纵、横断面的边线桩号
    Public Function GetRangeXi(ByVal StartX As Double, ByVal EndX As Double, ByVal DivideXi As Double) As Double()

        Dim i, j As Integer
        Dim xn() As Double                          '区间平面坐标

        xn = GetLineDivideX(DivideXi)               '获得整标准段的平面数组
        Dim rx() As Double = New Double(UBound(xn) + 2) {}      '生成新的数组
        ' StartX is always placed first and EndX last, with only stations strictly between
        ' them kept. For example, StartX 105, EndX 118 and stations 100, 110 and 120 give 105,
        ' 110 and 118.
        rx(0) = StartX : j += 1             '将路面起点放入起点：双接线情况用，不然差一段
        For i = 0 To UBound(xn)                     '只求出引道相对应的段号区间的数组
            If xn(i) > StartX And xn(i) < EndX Then
                rx(j) = xn(i)
                j += 1
            End If
        Next
        rx(j) = EndX


        j += 1

        ReDim Preserve rx(0 To j - 1)
        GetRangeXi = Maths.Array.RejectSame(rx, 0.001)
    End Function

    '根据输入的根据变坡点 DivideXi数量，求最终图形：
    'ScaleK1,ScaleK2外围输入的x与y的比例尺
    Public Function GetPLine(ByVal DivideXi As Double, ByVal ScaleK1 As Double, ByVal ScaleK2 As Double) As Pline

        Dim i As Integer
        Dim p As Point
        ' If the curve has not been built, the function returns Nothing.
        If CurvePts Is Nothing Then Exit Function
        ' Recomputes the arc data at the same 0.1 precision GetCurve uses before sampling.
        CurvePts.GetArcProrperty(0.1)

        '求DivideXi的平面点组
        Dim xn() As Double = GetLineDivideX(DivideXi)
        If xn Is Nothing Then Exit Function

        '求对应xn的坡高
        Dim y() As Double = GetH(xn)

        GetPLine = New Pline

        '合成PLine
        For i = 0 To UBound(xn)
            p = New Point
            ' Each coordinate is multiplied by 1000 and divided by its own scale. Station 2000
            ' at ScaleK1 2000 plots at x = 1000, and elevation 50 at ScaleK2 500 plots at y =
            ' 100.
            p.Pt(0) = xn(i) * 1000 / ScaleK1
            p.Pt(1) = y(i) * 1000 / ScaleK2
            GetPLine.Pts.Add(p)

        Next

    End Function
    Public Function GetRangePLine(ByVal StartX As Double, ByVal EndX As Double, ByVal DivideXi As Double) As Pline
        Dim ls As Line = Nothing, le As Line = Nothing
        ' Built at scales 1 and 1 so that StartX and EndX share units with the polyline's x
        ' values.
        GetRangePLine = GetPLine(DivideXi, 1, 1)

        ls = New Line
        le = New Line

        ' Two cutting lines at StartX and EndX, spanning -1000 to +1000 in Pt index 1, are
        ' passed to GetTrim, which trims the left side first and then the right.
        ls.Pt1(0) = StartX
        ls.Pt1(1) = -1000
        ls.Pt2(0) = StartX
        ls.Pt2(1) = +1000

        le.Pt1(0) = EndX
        le.Pt1(1) = -1000
        le.Pt2(0) = EndX
        le.Pt2(1) = +1000

        GetRangePLine = GetTrim.TrimLeft(GetRangePLine, ls, False)
        GetRangePLine = GetTrim.TrimRight(GetRangePLine, le, False)


    End Function
    Public Function GetLeadLines(ByVal ScaleX As Double, ByVal ScaleY As Double) As Line()
        Dim i As Integer
        ' With one point or none there is no grade segment, and the function returns Nothing.
        If Num <= 1 Then Exit Function
        Dim ll(0 To Num - 2) As Line
        ' Draws Num - 1 straight lines between consecutive grade-change points, scaled like
        ' GetPLine so that they overlay a curve drawn at the same scales.
        For i = 0 To Num - 2
            ll(i) = New Line
            ll(i).Layer = Config7070
            ll(i).Pt1(0) = Mile(i) * 1000 / ScaleX
            ll(i).Pt1(1) = H(i) * 1000 / ScaleY
            ll(i).Pt2(0) = Mile(i + 1) * 1000 / ScaleX
            ll(i).Pt2(1) = H(i + 1) * 1000 / ScaleY
        Next
        GetLeadLines = ll
    End Function
End Class
