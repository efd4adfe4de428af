Imports DataIO
Imports BeamData
Imports System.IO
Imports Entity
Imports Maths
Imports Bar
Imports SystemData

''' <summary>
''' 梁内箍筋
''' </summary>
''' <remarks></remarks>
Public Class HoopBar
    Inherits DataMain
    ''' <summary>箍筋组数与箍筋组</summary>
    Public DataNum As Integer
    Public Hoops As List(Of SecHoop)
    ''' <summary>
    ''' The beam size goes to DataMain, and the file path and position lookups below read it
    ''' back through Size.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New(Size)
    End Sub
#Region "属性"

    Public ReadOnly Property DataIndex() As String
        Get
            ' The stirrup file sits in the beam's force input folder, keyed by user,
            ' direction, beam and railway, so each beam keeps one HoopBar.dat.
            Dim Index As String = BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\HoopBar.dat"
            Return Index
        End Get
    End Property
#End Region
#Region "函数"
    ''' <summary>
    ''' 获取二维表格
    ''' </summary>
    ''' <param name="Array">一维数组</param>
    ''' <param name="ArrayA">二维表格</param>
    ''' <remarks></remarks>
    Public Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        ' With no stirrups ArrayA is left as it was, so the caller's table keeps whatever it
        ' held before.
        If Hoops Is Nothing Then Exit Sub
        If Hoops.Count <= 0 Then Exit Sub
        ' One row per stirrup, with six columns in the order xID, Xidi, Xidj, Diameter,
        ' Z_Count, X_Space; GetData reads the columns back by this same position, so the two
        ' orders must change together.
        ReDim ArrayA(Hoops.Count - 1)
        Dim i As Integer
        For i = 0 To Hoops.Count - 1
            ArrayA(i) = New List(Of String)
            With Hoops(i)
                ArrayA(i).Add(.xID)
                ArrayA(i).Add(.Xidi)
                ArrayA(i).Add(.Xidj)
                ArrayA(i).Add(.Diameter)
                ArrayA(i).Add(.Z_Count)
                ArrayA(i).Add(.X_Space)
            End With
        Next
    End Sub
    ''' <summary>
    ''' 数组赋值
    ''' </summary>
    ''' <param name="ArrayA">二维表格</param>
    ''' <remarks></remarks>
    Public Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        ' Hoops is cleared first, so a missing table leaves no stirrups rather than the old
        ' ones.
        Hoops = Nothing : If ArrayA Is Nothing Then Exit Sub
        Hoops = New List(Of SecHoop) : Dim Hoop As SecHoop
        Dim i As Integer
        ' Every row must hold at least six items; the string cells are converted to the
        ' stirrup field types on assignment. Only the six edited values are filled, so Mat, Xi
        ' and Xj stay unset until Input derives them from a saved file.
        For i = 0 To UBound(ArrayA)
            Hoop = New SecHoop
            With ArrayA(i)
                Hoop.xID = .Item(0)
                Hoop.Xidi = .Item(1)
                Hoop.Xidj = .Item(2)
                Hoop.Diameter = .Item(3)
                Hoop.Z_Count = .Item(4)
                Hoop.X_Space = .Item(5)
            End With
            Hoops.Add(Hoop)
        Next
    End Sub
    ''' <summary>
    ''' 输入该元素信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Input()
        ' A missing file leaves Hoops as it was; any other read error closes the file and is
        ' raised to the caller.
        If Not File.Exists(DataIndex) Then Exit Sub
        On Error GoTo ReadFailed
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        FileGetObject(2, DataNum)
        Dim i As Integer
        Dim mMat As SecHoop
        ' When the stored count is zero, Hoops is left as it was.
        If DataNum > 0 Then
            Hoops = New List(Of SecHoop)
            For i = 0 To DataNum - 1
                mMat = New SecHoop
                With mMat
                    ' Fields are read in the order Write stores them, which differs from the
                    ' table column order: xID, Diameter, Xidi, Xidj, Z_Count, X_Space.
                    FileGetObject(2, .xID)
                    FileGetObject(2, .Diameter)
                    FileGetObject(2, .Xidi)
                    FileGetObject(2, .Xidj)
                    FileGetObject(2, .Z_Count)
                    FileGetObject(2, .X_Space)
                    ' The material and the absolute start and end along the beam are derived
                    ' rather than stored; GetRangeCount and GetSecHoop rely on the Xi and Xj
                    ' set here.
                    .Mat = New Reinforce(RailWay, .Diameter)
                    .Xi = Size.GetAbsoluteX(.xID, .Xidi)
                    .Xj = Size.GetAbsoluteX(.xID, .Xidj)
                End With
                Hoops.Add(mMat)
            Next
        End If
        FileClose(2)
        Exit Sub
ReadFailed:
        Dim ReadError As Exception = Err.GetException()
        FileClose(2)
        Throw ReadError
    End Sub
    ''' <summary>
    ''' 写入该元素信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Write()
        ' The count written is taken from the list, so an empty or missing list writes a
        ' single zero and no records.
        If Hoops IsNot Nothing Then DataNum = Hoops.Count Else DataNum = 0
        ' Unlike Input there is no error skipping here, so a failure to open or write is
        ' raised to the caller.
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, DataNum)
        Dim i As Integer
        Dim mMat As SecHoop
        If DataNum > 0 Then
            For i = 0 To DataNum - 1
                mMat = Hoops.Item(i)
                With mMat
                    ' Field order must stay identical to Input, or every later record is read
                    ' shifted.
                    FilePutObject(3, .xID)
                    FilePutObject(3, .Diameter)
                    FilePutObject(3, .Xidi)
                    FilePutObject(3, .Xidj)
                    FilePutObject(3, .Z_Count)
                    FilePutObject(3, .X_Space)
                End With
                mMat = Nothing
            Next
        End If
        FileClose(3)
    End Sub
    ''' <summary>
    ''' 外表面钢筋
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetHoopData(ByVal Edge As PlaneSide, ByVal WebCenterLine() As Pline)
        ' Bar positions are divided and the bars are built. HoopSpread then lays out spacing
        ' segments over the whole length from 0 to SumL, using the outside diameter of the
        ' first outer web bar.
        Dim VXList As New VXLines(Edge.Datas, Nothing)
        VXList.GetDivideBarXi()
        Dim StruBars As New Bars(Edge.Datas, VXList)
        Dim ZSpread As New HoopSpread(StruBars, Edge, WebCenterLine, StruBars.XBar.OutWebXBar(0).OutDiameter, 0, Edge.Datas.SizeData.SumL)
        ZSpread.GetHoopSpread()
        ' Only the first spacing list is used; Spread merges adjoining segments with the same
        ' bar before they are cut by web.
        Dim HoopSpace As List(Of SpreadData) = Spread(ZSpread.OutHoopSpace(0))
        Dim mWebs() As WebGroup = Edge.Datas.WebGroups
        Hoops = GetWebHoops(Edge.Datas.SizeData.SumL, mWebs, HoopSpace)
        If Hoops IsNot Nothing Then
            DataNum = Hoops.Count
            If Hoops.Count > 0 Then
                ' The first range is pinned to start at zero and the last to end at SumL, so
                ' the stored ranges span the full length even when the spread segments stop
                ' short of it.
                Hoops(0).xID = 0 : Hoops(0).Xidi = 0
                Hoops(Hoops.Count - 1).Xidj = Edge.Datas.SizeData.SumL
            End If
        End If
    End Sub
    ''' <summary>
    ''' 按腹板范围生成箍筋
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetWebHoops(ByVal L As Double, ByVal Webs() As WebGroup, ByVal Space As List(Of SpreadData)) As List(Of SecHoop)
        ' This local list shadows the Hoops field; the caller assigns the result.
        Dim Hoops As New List(Of SecHoop)
        Dim Hoop As SecHoop
        Dim i As Integer, Count As Integer
        Dim StartX As Double, EndX As Double
        Dim xID As Integer
        ' Without web groups, the whole length from 0 to L is one range with Count 2, giving 4
        ' legs per stirrup, or 8 when the bar is not single.
        If Webs Is Nothing Then
            StartX = 0 : EndX = L : Count = 2
            For i = 0 To Space.Count - 1
                ' The overlap test is strict, so a segment that only touches a range end adds
                ' nothing. A kept segment is clipped to the overlap: range 10 to 30 and
                ' segment 25 to 40 give a stirrup from 25 to 30.
                If Space.Item(i).Zi < EndX And Space.Item(i).Zj > StartX Then
                    Hoop = New SecHoop
                    Hoop.Diameter = Space(i).Bar.Diameter
                    Hoop.xID = 0
                    Hoop.Xidi = Math.Max(StartX, Space(i).Zi)
                    Hoop.Xidj = Math.Min(EndX, Space(i).Zj)
                    Hoop.X_Space = Space(i).SpreadSpace
                    ' Legs are twice Count, doubled again for any bar type other than single.
                    Hoop.Z_Count = Count * 2
                    If Space(i).Bar.TheDouble <> DoubleBarIndex.无 Then Hoop.Z_Count *= 2
                    Hoops.Add(Hoop)
                End If
            Next
        Else
            For xID = 0 To UBound(Webs)
                ' With web groups, each group is cut separately and Count is BoxNum plus one;
                ' BoxNum 2 gives Count 3, so 6 legs, or 12 for a non-single bar.
                StartX = Webs(xID).StartX : EndX = Webs(xID).EndX : Count = Webs(xID).BoxNum + 1
                For i = 0 To Space.Count - 1
                    If Space.Item(i).Zi < EndX And Space.Item(i).Zj > StartX Then
                        Hoop = New SecHoop
                        Hoop.Diameter = Space(i).Bar.Diameter
                        Hoop.xID = 0
                        Hoop.Xidi = Math.Max(StartX, Space(i).Zi)
                        Hoop.Xidj = Math.Min(EndX, Space(i).Zj)
                        Hoop.X_Space = Space(i).SpreadSpace
                        Hoop.Z_Count = Count * 2
                        If Space(i).Bar.TheDouble <> DoubleBarIndex.无 Then Hoop.Z_Count *= 2
                        Hoops.Add(Hoop)
                    End If
                Next
            Next
        End If
        Return Hoops
    End Function
    ''' <summary>
    ''' 获取该位置箍筋排数
    ''' </summary>
    ''' <param name="Xi"></param>
    ''' <param name="Xj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRangeCount(ByVal Xi As Double, ByVal Xj As Double, Optional ByRef AverageSpace As Double = 0) As Integer
        ' Returns the stirrup total over Xi to Xj, and through AverageSpace the spacing
        ' averaged over the counted stretches; with no stirrups or no overlap, AverageSpace is
        ' left unchanged.
        If Hoops Is Nothing Then Return 0
        If Hoops.Count = 0 Then Return 0
        ' The work arrays hold up to 1001 overlapping ranges.
        Dim Rang(1000), Sn(1000), Space(1000) As Double
        Dim BarCount As Integer
        Dim TotalCount As Double = 0
        Dim xID As Integer
        For xID = 0 To Hoops.Count - 1
            ' This uses the absolute Xi and Xj set by Input, not the local Xidi and Xidj.
            Dim RangeStart As Double = Math.Max(Xi, Hoops(xID).Xi)
            Dim RangeEnd As Double = Math.Min(Xj, Hoops(xID).Xj)
            If RangeEnd > RangeStart Then
                Rang(BarCount) = RangeEnd - RangeStart
                ' Sn is the number of spacings in the overlap, and each spacing adds Z_Count
                ' legs; an overlap of 3 at spacing 0.1 with Z_Count 4 gives Sn 30 and adds 120
                ' to the total.
                Sn(BarCount) = Rang(BarCount) / Hoops(xID).X_Space
                Space(BarCount) = Hoops(xID).X_Space
                TotalCount = TotalCount + Sn(BarCount) * Hoops(xID).Z_Count
                BarCount = BarCount + 1
            End If
        Next
        If BarCount > 0 Then
            ReDim Preserve Rang(BarCount - 1)
            ReDim Preserve Sn(BarCount - 1)
            ReDim Preserve Space(BarCount - 1)
            Dim Lx As Double, Sx As Double
            For xID = 0 To BarCount - 1
                Lx = Lx + Rang(xID)
                Sx = Sx + Sn(xID)
            Next
            ' The average is total overlap length over total spacings, so it is weighted by
            ' count: 0 to 1 at 0.1 and 1 to 3 at 0.2 give 3 over 20, which is 0.15.
            AverageSpace = Lx / Sx
        Else : Rang = Nothing
            Sn = Nothing
        End If
        ' The Double total is converted to the Integer return type, which rounds any
        ' fractional count.
        Return TotalCount
    End Function

    Public Function GetSecHoop(ByVal Xk As Double) As List(Of SecHoop)
        If Hoops Is Nothing Then Return Nothing
        If Hoops.Count = 0 Then Return Nothing
        Dim NewBars As New List(Of SecHoop)
        Dim i As Integer
        Dim Xi As Double, Xj As Double
        For i = 0 To Hoops.Count - 1
            ' A stirrup matches when Xk lies within its absolute range widened by 0.0001 at
            ' each end.
            Xi = Hoops(i).Xi - 0.0001 : Xj = Hoops(i).Xj + 0.0001
            ' Enabled is reset on every stirrup at each call, so flags set by an earlier call
            ' do not carry over.
            Hoops(i).Enabled = True
            If Xk >= Xi And Xk <= Xj Then
                NewBars.Add(Hoops(i))
            End If
        Next
        Dim BBars As New List(Of SecHoop)
        If NewBars.Count > 1 Then
            Dim j As Integer
            For i = 0 To NewBars.Count - 2
                For j = i + 1 To NewBars.Count - 1
                    ' At a boundary, two adjoining ranges both match. The later one in list
                    ' order, whose start equals an earlier one's end within 0.001, is dropped,
                    ' so ranges 0 to 10 and 10 to 20 at Xk 10 return only the first.
                    If Math.Abs(NewBars(j).Xi - NewBars(i).Xj) < 0.001 Then
                        NewBars(j).Enabled = False
                    End If
                Next
            Next
            For i = 0 To NewBars.Count - 1
                If NewBars(i).Enabled = True Then
                    BBars.Add(NewBars(i))
                End If
            Next
        Else
            ' With one match or none, the list is returned as found, possibly empty.
            BBars = NewBars
        End If
        Return BBars
    End Function
    ''' <summary>
    ''' 整理
    ''' </summary>
    ''' <param name="Spreads">无整理数组</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Spread(ByRef Spreads As List(Of SpreadData)) As List(Of SpreadData)
        ' Neighbouring segments whose bars share diameter, spacing and double type are merged:
        ' their positions are appended, the end is extended, and the merged-in entry is set to
        ' Nothing in the caller's list.
        If Spreads Is Nothing Then Return Nothing
        Dim i As Integer, k As Integer
        For i = 0 To Spreads.Count - 2
            ' A segment set to Nothing by the previous step is skipped, so each pass merges
            ' only pairs: three equal segments A, B, C become AB and C, and the next pass
            ' joins them.
            If Spreads(i) Is Nothing Then GoTo NextSpread
            If Spreads(i).SpreadZi Is Nothing Then GoTo NextSpread
            k = i + 1
            If Spreads(k) Is Nothing Then GoTo NextSpread
            If Spreads(k).SpreadZi Is Nothing Then GoTo NextSpread
            If Spreads(i).Bar.Diameter <> Spreads(k).Bar.Diameter Then GoTo NextSpread
            If Spreads(i).Bar.SpreadSpace <> Spreads(k).Bar.SpreadSpace Then GoTo NextSpread
            If Spreads(i).Bar.TheDouble <> Spreads(k).Bar.TheDouble Then GoTo NextSpread
            Spreads(i).SpreadZi = Maths.Array.AddArray(Spreads(i).SpreadZi, Spreads(k).SpreadZi)
            Spreads(i).Zj = Spreads(k).Zj
            Spreads(k) = Nothing
NextSpread:
        Next
        ' Entries that are Nothing or have no positions are dropped.
        Dim TrueSpread As New List(Of SpreadData)
        For i = 0 To Spreads.Count - 1
            If Spreads(i) IsNot Nothing Then
                If Spreads(i).SpreadZi IsNot Nothing Then
                    TrueSpread.Add(Spreads(i))
                End If
            End If
        Next
        ' Recursion repeats until a pass removes nothing, which also ends it for an empty
        ' list.
        If TrueSpread.Count = Spreads.Count Then
            Return TrueSpread
        Else
            Return Spread(TrueSpread)
        End If

    End Function
#End Region
End Class
''' <summary>
''' 包含的读取断面钢筋数据原型
''' </summary>
''' <remarks></remarks>
Public Class DataSecXBar
    Inherits DataMain
    ''' <summary>断面钢筋根数与钢筋</summary>
    Public BarCount As Integer
    Public BarData As List(Of SecXBar)
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New(Size)
    End Sub

    ''' <summary>
    ''' 断面上缘高度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecTopY() As Double
    ''' <summary>
    ''' 断面下缘高度 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecBottomY() As Double
#Region "属性"
    ''' <summary>
    ''' 文件路径
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BarFileIndex() As String
        Get
            ' DataID is part of the file name, so each data set of the beam has its own
            ' longitudinal bar file.
            Dim Index As String = BeamMain.GetForceInputPath(UserID, BeamDir, BeamID, RailWay) & "\SecBarData" & DataID & ".dat"
            Return Index
        End Get
    End Property

#End Region
#Region "函数"
    Public Function GetBaemSecBar(ByVal Xbar As xBar, ByVal Xk As Double) As List(Of SecXBar)
        ' Returns Nothing when there are no bars, but an empty list when bars exist and none
        ' cover Xk.
        If Xbar Is Nothing OrElse Xbar.Bars Is Nothing OrElse Xbar.Bars.Count = 0 Then Return Nothing
        Dim Sections As New List(Of SecXBar)
        Dim i As Integer
        Dim Ai As Double, Aj As Double
        For i = 0 To Xbar.Bars.Count - 1
            Ai = Xbar.Bars.Item(i).Xi : Aj = Xbar.Bars.Item(i).Xj
            ' The range is half open: a bar ending exactly at Xk is not taken, but one
            ' starting there is. A bar with zero count yields Nothing, which is still added.
            If Xk >= Ai And Xk < Aj Then
                Dim bBar As SecXBar = GetSecXBar(Xbar.Bars(i), Xk)
                Sections.Add(bBar)
            End If
        Next
        Return Sections
    End Function
    ''' <summary>
    ''' 绝对高程
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetSecBarYi()
        ' A negative offset is measured down from SecTopY and any other up from SecBottomY;
        ' with top 0 and bottom -2, offsets -0.05 and 0.1 give -0.05 and -1.9. Both edges must
        ' be set before this runs.
        If BarData Is Nothing Then Exit Sub
        If BarData.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To BarData.Count - 1
            If BarData(i).YiToSide < 0 Then
                BarData(i).Yi = SecTopY + BarData(i).YiToSide
            Else : BarData(i).Yi = SecBottomY + BarData(i).YiToSide
            End If
        Next
    End Sub

    Private Function GetSecXBar(ByVal XData As xBarData, ByVal Xk As Double) As SecXBar
        ' Heights are first taken with the top at zero: bottom slab bars sit DY above the
        ' bottom edge, and all others sit DY below the top.
        If XData.Count = 0 Then Return Nothing
        Dim Bar As New SecXBar(RailWay)
        Bar.Num = XData.Count : Bar.Diameter = XData.Diameter
        Bar.Mat = New Reinforce(RailWay, XData.Diameter)
        Dim H As Double = SecTopY - SecBottomY
        Select Case XData.Site
            Case xBarSite.底板钢筋
                Bar.Yi = -Math.Abs(H) + Math.Abs(XData.DY)
            Case Else : Bar.Yi = -Math.Abs(XData.DY)
        End Select
        ' Bars in the upper half keep a negative offset from the top, and the rest get a
        ' positive offset from the bottom, matching the sign rule GetSecBarYi reads. With H 2,
        ' a bottom bar at DY 0.08 has Yi -1.92 and offset 0.08.
        If Bar.Yi > -Math.Abs(H) / 2 Then
            Bar.YiToSide = Bar.Yi
        Else : Bar.YiToSide = Bar.Yi + H
        End If
        ' The offset is rounded to three decimals through FormatNumber's string result.
        Bar.YiToSide = FormatNumber(Bar.YiToSide, 3)
        Return Bar
    End Function
#End Region
    ''' <summary>
    ''' 输入该元素信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Input()
        ' Without a file, BarData is left as it was; otherwise it is replaced, even by an
        ' empty list.
        If Not File.Exists(BarFileIndex) Then Exit Sub
        On Error Resume Next
        FileOpen(2, BarFileIndex, OpenMode.Binary)
        Seek(2, 1)
        FileGetObject(2, BarCount)
        Dim i As Integer
        Dim mMat As SecXBar
        BarData = New List(Of SecXBar)
        If BarCount > 0 Then
            For i = 0 To BarCount - 1
                mMat = New SecXBar(RailWay)
                With mMat
                    ' Only diameter, count and offset are stored; Yi is rebuilt by GetSecBarYi
                    ' and the material from the diameter.
                    FileGetObject(2, .Diameter)
                    FileGetObject(2, .Num)
                    FileGetObject(2, .YiToSide)
                    .Mat = New Reinforce(RailWay, .Diameter)
                    BarData.Add(mMat)
                End With
            Next
        End If
        FileClose(2)
    End Sub
    ''' <summary>
    ''' 写入该元素信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Write()
        ' A failed open or write closes the file and is raised to the caller.
        On Error GoTo WriteFailed
        FileOpen(3, BarFileIndex, OpenMode.Binary)
        ' BarCount is written as it stands and that many entries are read from BarData, so the
        ' two must agree; field order must match Input.
        FilePutObject(3, BarCount)
        Dim i As Integer
        Dim mMat As SecXBar
        If BarCount > 0 Then
            For i = 0 To BarCount - 1
                mMat = BarData(i)
                With mMat
                    FilePutObject(3, .Diameter)
                    FilePutObject(3, .Num)
                    FilePutObject(3, .YiToSide)
                End With
                mMat = Nothing
            Next
        End If
        FileClose(3)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(3)
        Throw WriteError
    End Sub
End Class
