Imports System.Math
Imports BeamData, Entity

''' <summary>
''' Hooked-bar record: to the shared Data fields it adds SpaceX and SpaceY, and it can split an
''' array of hooked bars into lettered pieces at division points.
''' </summary>
Public Class DataHook
    Inherits Data
    ''' <summary>
    ''' SpaceX and SpaceY are carried over only by the instance Copy; the shared Copy overloads
    ''' leave both at their default of zero.
    ''' </summary>
    Public Property SpaceX As Double
    Public Property SpaceY As Double
    ''' <summary>
    ''' Builds a new DataHook field by field. It is declared Shadows, not Overrides, so a call
    ''' through a Data-typed reference runs the base Copy instead of this one. MinSpace and
    ''' MaxSpace are copied as well.
    ''' </summary>
    Public Shadows Function Copy() As DataHook
        Copy = New DataHook
        Copy.BeamLength = BeamLength
        Copy.Diameter = Diameter
        Copy.Index = Index
        Copy.AntiKnock = AntiKnock
        Copy.TheDouble = TheDouble
        Copy.MinSpace = MinSpace
        Copy.MaxSpace = MaxSpace
        Copy.SpaceX = SpaceX
        Copy.SpaceY = SpaceY
        Copy.StartXi = StartXi
        Copy.EndXi = EndXi
        Copy.StartAnchorLength = StartAnchorLength
        Copy.EndAnchorLength = EndAnchorLength
        Copy.StartHookHead = StartHookHead
        Copy.EndHookHead = EndHookHead
        Copy.StartHookAngle = StartHookAngle
        Copy.EndHookAngle = EndHookAngle

        Copy.Concrete = Concrete
        Copy.BarSet = BarSet
    End Function
    ''' <summary>
    ''' Turns an array of base Data records into DataHook records of the same length, one
    ''' element at a time, through the single-record overload below. A Nothing array gives
    ''' Nothing back.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data() As Data) As DataHook()
        Dim i As Integer
        Dim Copies() As DataHook
        If Data Is Nothing Then
            Copy = Nothing
            Exit Function
        End If
        ' The result keeps the input's upper bound, so element i of the copy always matches
        ' element i of the input.
        ReDim Copies(UBound(Data))
        For i = 0 To UBound(Data)
            Copies(i) = DataHook.Copy(Data(i))
        Next
        Copy = Copies
    End Function
    ''' <summary>
    ''' Promotes any Data record to a DataHook by copying only the members declared on Data.
    ''' AntiKnock, SpaceX and SpaceY are not copied, so they keep their defaults.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data As Data) As DataHook
        Copy = New DataHook
        Copy.BeamLength = Data.BeamLength
        Copy.Diameter = Data.Diameter
        Copy.Index = Data.Index
        Copy.TheDouble = Data.TheDouble
        Copy.MinSpace = Data.MinSpace
        Copy.MaxSpace = Data.MaxSpace
        Copy.StartXi = Data.StartXi
        Copy.EndXi = Data.EndXi
        Copy.StartAnchorLength = Data.StartAnchorLength
        Copy.EndAnchorLength = Data.EndAnchorLength
        Copy.StartHookHead = Data.StartHookHead
        Copy.EndHookHead = Data.EndHookHead
        Copy.StartHookAngle = Data.StartHookAngle
        Copy.EndHookAngle = Data.EndHookAngle
        Copy.Concrete = Data.Concrete
        Copy.BarSet = Data.BarSet
    End Function
    ''' <summary>
    ''' Splits bottom-layer hooked bars using the bottom hooked-bar division points and suffix
    ''' numbers held on VXLine.
    ''' </summary>
    Public Overloads Shared Function GetLowDeckZBarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataHook) As DataHook()
        GetLowDeckZBarDivideBars = GetDivideXBar(Datas, VXLine.LowHookBarDivideX, VXLine.LowHookBarDivideTypeNum)
    End Function
    Public Overloads Shared Function GetTopDeckZbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataHook) As DataHook()
        GetTopDeckZbarDivideBars = GetDivideXBar(Datas, VXLine.TopHookBarDivideX, VXLine.TopHookBarDivideTypeNum)
    End Function
    ''' <summary>
    ''' The web hooked-bar split takes its positions from WebHoopBarDivideX and its suffix
    ''' numbers from WebHoopBarDivideTypeNum.
    ''' </summary>
    Public Overloads Shared Function GetWebZbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataHook) As DataHook()
        GetWebZbarDivideBars = GetDivideXBar(Datas, VXLine.WebHoopBarDivideX, VXLine.WebHoopBarDivideTypeNum)
    End Function
    ''' <summary>
    ''' Cuts each bar at consecutive division points DivideXi(ii) to DivideXi(ii+1). It emits
    ''' one renamed copy for every span the bar overlaps, and DivideNum(ii) picks the letter for
    ''' that span. Example: DivideXi {0, 3000, 6000}, DivideNum {1, 2}, and a bar "K1" from 1000
    ''' to 5000 give "K1a" from 1000 to 3000 and "K1b" from 3000 to 5000.
    ''' </summary>
    Public Overloads Shared Function GetDivideXBar(ByRef XBar() As DataHook, ByVal DivideXi() As Double, ByVal DivideNum() As Integer) As DataHook()
        ' With On Error Resume Next, a failing statement is skipped and the loop keeps going
        ' rather than raising an error to the caller.
        On Error Resume Next
        Dim i As Integer, ii As Integer, k As Integer
        Dim NewBarName As Char
        Dim Bars() As DataHook
        ' When XBar is Nothing the function returns Nothing.
        If XBar Is Nothing Then Exit Function
        ' The working buffer holds indices 0 to 1000. The ReDim Preserve after the loops trims
        ' it to the pieces actually produced.
        ReDim Bars(1000)
        k = 0
        For i = 0 To UBound(XBar)
            ' DivideXi must be in ascending order. N points make N-1 spans, so DivideNum needs
            ' at least N-1 entries.
            For ii = 0 To UBound(DivideXi) - 1
                ' This is a strict overlap test, so a bar that only touches a division point
                ' at one end gets no piece for that span.
                If XBar(i).StartXi < DivideXi(ii + 1) And XBar(i).EndXi > DivideXi(ii) Then
                    ' The letter comes from the character code DivideNum + 96, so 1 gives "a",
                    ' 2 gives "b" and so on.
                    NewBarName = Chr(DivideNum(ii) + 96)
                    ' Each piece is a fresh copy, so changing its Index or extent leaves the
                    ' source bar untouched.
                    Bars(k) = XBar(i).Copy
                    Bars(k).Index = XBar(i).Index & NewBarName
                    ' The piece is clipped to the intersection of the bar and the span, and
                    ' always lies inside both.
                    Bars(k).StartXi = Math.Max(DivideXi(ii), XBar(i).StartXi)
                    Bars(k).EndXi = Math.Min(DivideXi(ii + 1), XBar(i).EndXi)
                    k = k + 1
                End If
            Next
        Next
        ' If no bar overlaps any span, k is 0 and the result is a zero-length array rather
        ' than Nothing.
        ReDim Preserve Bars(k - 1)
        GetDivideXBar = Bars
    End Function
End Class
''' <summary>
''' Stirrup record: adds a maximum and a minimum stirrup width to the shared Data fields and
''' splits stirrup zones at division points.
''' </summary>
Public Class DataHoop
    Inherits Data
    ''' <summary>
    ''' HoopMaxWidth, HoopMinWidth and WebSite pass through the instance Copy only; the shared
    ''' Copy overloads leave them at their defaults.
    ''' </summary>
    Public Property HoopMaxWidth As Double
    Public Property HoopMinWidth As Double
    ''' <summary>
    ''' Shadows base Copy, so the declared type of the reference decides which Copy runs. The
    ''' result carries HoopIndex and WebSite together with the common Data fields.
    ''' </summary>
    Public Shadows Function Copy() As DataHoop
        Copy = New DataHoop
        Copy.BeamLength = BeamLength
        Copy.Diameter = Diameter
        Copy.Index = Index
        Copy.AntiKnock = AntiKnock
        Copy.TheDouble = TheDouble
        Copy.MinSpace = MinSpace
        Copy.MaxSpace = MaxSpace
        Copy.StartXi = StartXi
        Copy.EndXi = EndXi
        Copy.StartAnchorLength = StartAnchorLength
        Copy.EndAnchorLength = EndAnchorLength
        Copy.StartHookHead = StartHookHead
        Copy.EndHookHead = EndHookHead
        Copy.StartHookAngle = StartHookAngle
        Copy.EndHookAngle = EndHookAngle
        Copy.Concrete = Concrete
        Copy.HoopMaxWidth = HoopMaxWidth
        Copy.HoopMinWidth = HoopMinWidth
        Copy.WebSite = WebSite
        Copy.HoopIndex = HoopIndex
        Copy.BarSet = BarSet
    End Function
    ''' <summary>
    ''' Array form: Nothing gives Nothing. Otherwise each element is promoted with the
    ''' single-record overload.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data() As Data) As DataHoop()
        Dim i As Integer
        Dim Copies() As DataHoop
        If Data Is Nothing Then
            Copy = Nothing
            Exit Function
        End If
        ReDim Copies(UBound(Data))
        For i = 0 To UBound(Data)
            Copies(i) = DataHoop.Copy(Data(i))
        Next
        Copy = Copies
    End Function
    ''' <summary>
    ''' Copies the Data members plus HoopIndex into a new DataHoop. AntiKnock is not copied.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data As Data) As DataHoop
        Copy = New DataHoop
        Copy.BeamLength = Data.BeamLength
        Copy.Diameter = Data.Diameter
        Copy.Index = Data.Index
        Copy.TheDouble = Data.TheDouble
        Copy.MinSpace = Data.MinSpace
        Copy.MaxSpace = Data.MaxSpace
        Copy.StartXi = Data.StartXi
        Copy.EndXi = Data.EndXi
        Copy.StartAnchorLength = Data.StartAnchorLength
        Copy.EndAnchorLength = Data.EndAnchorLength
        Copy.StartHookHead = Data.StartHookHead
        Copy.EndHookHead = Data.EndHookHead
        Copy.StartHookAngle = Data.StartHookAngle
        Copy.EndHookAngle = Data.EndHookAngle
        Copy.Concrete = Data.Concrete
        Copy.HoopIndex = Data.HoopIndex
        Copy.BarSet = Data.BarSet
    End Function
    ''' <summary>
    ''' The web stirrup split uses the web hoop division points and the web hoop suffix numbers.
    ''' </summary>
    Public Overloads Shared Function GetWebZbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataHoop) As DataHoop()
        GetWebZbarDivideBars = GetDivideXBar(Datas, VXLine.WebHoopBarDivideX, VXLine.WebHoopBarDivideTypeNum)
    End Function
    ''' <summary>
    ''' Works like the longitudinal split, but drops a piece unless it is longer than the spread
    ''' spacing of the first stirrup in XBar.
    ''' </summary>
    Public Overloads Shared Function GetDivideXBar(ByRef XBar() As DataHoop, ByVal DivideXi() As Double, ByVal DivideNum() As Integer) As DataHoop()
        On Error Resume Next
        Dim i As Integer, ii As Integer, k As Integer
        Dim x As Double, X1 As Double, XBarSpace As Double
        Dim NewBarName As Char
        Dim Bars() As DataHoop
        If XBar Is Nothing Then Exit Function
        ' One spacing, taken from element 0, is the threshold for every stirrup in the array.
        XBarSpace = XBar(0).SpreadSpace
        ReDim Bars(1000)
        k = 0
        For i = 0 To UBound(XBar)
            For ii = 0 To UBound(DivideXi) - 1
                If XBar(i).StartXi < DivideXi(ii + 1) And XBar(i).EndXi > DivideXi(ii) Then
                    NewBarName = Chr(DivideNum(ii) + 96)
                    Bars(k) = XBar(i).Copy
                    ' Each piece keeps its own stirrup's base name plus the span letter.
                    Bars(k).Index = XBar(i).Index & NewBarName
                    x = Math.Max(DivideXi(ii), XBar(i).StartXi)
                    X1 = Math.Min(DivideXi(ii + 1), XBar(i).EndXi)
                    ' Example: with SpreadSpace 200, a clipped span from 2900 to 3000 (length
                    ' 100) is dropped. The copy already written at Bars(k) is then overwritten
                    ' by the next piece or cut off by the final ReDim Preserve, because k does
                    ' not advance.
                    If X1 - x > XBarSpace Then
                        Bars(k).StartXi = x
                        Bars(k).EndXi = X1
                        k = k + 1
                    End If
                End If
            Next
        Next
        ' Trims the buffer to the kept pieces; when none are kept the result is empty.
        ReDim Preserve Bars(k - 1)
        GetDivideXBar = Bars
    End Function
End Class
''' <summary>
''' Straight longitudinal bar record. It adds no fields of its own and splits top, bottom and
''' web side bars at division points.
''' </summary>
Public Class DataX
    Inherits Data
    ''' <summary>
    ''' The instance Copy carries WebSite and ParentID along with the shared Data fields.
    ''' </summary>
    Public Shadows Function Copy() As DataX
        Copy = New DataX
        Copy.BeamLength = BeamLength
        Copy.Diameter = Diameter
        Copy.Index = Index
        Copy.AntiKnock = AntiKnock
        Copy.TheDouble = TheDouble
        Copy.MinSpace = MinSpace
        Copy.MaxSpace = MaxSpace
        Copy.StartXi = StartXi
        Copy.EndXi = EndXi
        Copy.StartAnchorLength = StartAnchorLength
        Copy.EndAnchorLength = EndAnchorLength
        Copy.StartHookHead = StartHookHead
        Copy.EndHookHead = EndHookHead
        Copy.StartHookAngle = StartHookAngle
        Copy.EndHookAngle = EndHookAngle
        Copy.Concrete = Concrete
        Copy.WebSite = WebSite
        Copy.ParentID = ParentID
        Copy.BarSet = BarSet
    End Function
    ''' <summary>
    ''' Array promotion of Data records to DataX. Nothing in gives Nothing out, and otherwise
    ''' the result has the same bounds as the input.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data() As Data) As DataX()
        Dim i As Integer
        Dim Copies() As DataX
        If Data Is Nothing Then
            Copy = Nothing
            Exit Function
        End If
        ReDim Copies(UBound(Data))
        For i = 0 To UBound(Data)
            Copies(i) = DataX.Copy(Data(i))
        Next
        Copy = Copies
    End Function
    ''' <summary>
    ''' Copies the Data members plus ParentID. AntiKnock and WebSite are not set.
    ''' </summary>
    Public Shared Shadows Function Copy(ByVal Data As Data) As DataX
        Copy = New DataX
        Copy.BeamLength = Data.BeamLength
        Copy.Diameter = Data.Diameter
        Copy.Index = Data.Index
        Copy.TheDouble = Data.TheDouble
        Copy.MinSpace = Data.MinSpace
        Copy.MaxSpace = Data.MaxSpace
        Copy.StartXi = Data.StartXi
        Copy.EndXi = Data.EndXi
        Copy.StartAnchorLength = Data.StartAnchorLength
        Copy.EndAnchorLength = Data.EndAnchorLength
        Copy.StartHookHead = Data.StartHookHead
        Copy.EndHookHead = Data.EndHookHead
        Copy.StartHookAngle = Data.StartHookAngle
        Copy.EndHookAngle = Data.EndHookAngle
        Copy.Concrete = Data.Concrete
        Copy.ParentID = Data.ParentID
        Copy.BarSet = Data.BarSet
    End Function
    ''' <summary>
    ''' Top-layer bars are split with the top division points and top suffix numbers from
    ''' VXLine.
    ''' </summary>
    Public Overloads Shared Function GetTopDeckXbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataX) As DataX()
        GetTopDeckXbarDivideBars = GetDivideXBar(Datas, VXLine.TopXbarDivideX, VXLine.TopXbarDivideTypeNum)
    End Function
    Public Overloads Shared Function GetLowDeckXbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataX) As DataX()
        GetLowDeckXbarDivideBars = GetDivideXBar(Datas, VXLine.LowXBarDivideX, VXLine.LowXBarDivideTypeNum)
    End Function
    ''' <summary>
    ''' Web side bars are split with the web side points and suffix numbers.
    ''' </summary>
    Public Overloads Shared Function GetWebXbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataX) As DataX()
        GetWebXbarDivideBars = GetDivideXBar(Datas, VXLine.WebSideXbarDivideX, VXLine.WebSideXbarDivideTypeNum)
    End Function
    ''' <summary>
    ''' Same span-by-span split and lettering as the hooked-bar version. Each piece keeps its
    ''' own bar's Index with a letter added, and pieces are clipped to the overlap of bar and
    ''' span.
    ''' </summary>
    Public Overloads Shared Function GetDivideXBar(ByRef XBar() As DataX, ByVal DivideXi() As Double, ByVal DivideNum() As Integer) As DataX()
        On Error Resume Next
        Dim i As Integer, ii As Integer, k As Integer
        Dim NewBarName As Char
        Dim Bars() As DataX
        If XBar Is Nothing Then Exit Function
        ReDim Bars(1000)
        k = 0
        For i = 0 To UBound(XBar)
            For ii = 0 To UBound(DivideXi) - 1
                If XBar(i).StartXi < DivideXi(ii + 1) And XBar(i).EndXi > DivideXi(ii) Then
                    NewBarName = Chr(DivideNum(ii) + 96)
                    Bars(k) = XBar(i).Copy
                    Bars(k).Index = XBar(i).Index & NewBarName
                    Bars(k).StartXi = Math.Max(DivideXi(ii), XBar(i).StartXi)
                    Bars(k).EndXi = Math.Min(DivideXi(ii + 1), XBar(i).EndXi)
                    k = k + 1
                End If
            Next
        Next
        ReDim Preserve Bars(k - 1)
        GetDivideXBar = Bars
    End Function
    ''' <summary>
    ''' Splits web side bars into explicitly paired ranges: DivideXi(ii) is a range's start and
    ''' DivideXj(ii) its end. Ranges may therefore overlap or leave gaps. When IncludeLongBar is
    ''' set, each bar is also emitted once unsplit.
    ''' </summary>
    Public Overloads Shared Function GetDivideWebSideXBar(ByRef XBar() As DataX, ByVal DivideXi() As Double, ByVal DivideXj() As Double, ByVal DivideNum() As Integer, ByVal IncludeLongBar As Boolean) As DataX()
        On Error Resume Next
        Dim i As Integer, ii As Integer, k As Integer
        Dim NewBarName As Char
        Dim Bars() As DataX
        If XBar Is Nothing Then Exit Function
        ReDim Bars(1000)
        k = 0
        For i = 0 To UBound(XBar)
            ' This loop runs over every index of DivideXi, not over the gaps between
            ' neighbours. DivideXj and DivideNum need at least as many entries as DivideXi.
            For ii = 0 To UBound(DivideXi)
                ' A piece is produced only when the bar overlaps the open range between
                ' DivideXi(ii) and DivideXj(ii).
                If XBar(i).StartXi < DivideXj(ii) And XBar(i).EndXi > DivideXi(ii) Then
                    NewBarName = Chr(DivideNum(ii) + 96)
                    Bars(k) = XBar(i).Copy
                    Bars(k).Index = XBar(i).Index & NewBarName
                    Bars(k).StartXi = Math.Max(DivideXi(ii), XBar(i).StartXi)
                    Bars(k).EndXi = Math.Min(DivideXj(ii), XBar(i).EndXi)
                    k = k + 1
                End If
            Next
            ' The extra full-length record follows that bar's lettered pieces and keeps the
            ' original Index with no letter.
            If IncludeLongBar Then
                Bars(k) = XBar(i).Copy
                Bars(k).Index = XBar(i).Index
                Bars(k).StartXi = XBar(i).StartXi
                ' The full-length record keeps the source bar's own StartXi and EndXi.
                Bars(k).EndXi = XBar(i).EndXi
                k = k + 1
            End If
        Next
        ' Trims to the records produced, which are the lettered pieces plus one unsplit record
        ' per bar when IncludeLongBar is set.
        ReDim Preserve Bars(k - 1)
        GetDivideWebSideXBar = Bars
    End Function
End Class


''' <summary>
''' 横断面/立面 箍筋布置 上腋角 或 上腋角
''' </summary>
Public Class SpreadLowLow
    ''' <summary>
    ''' 截面上左右分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInWebXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        ' BoxNum comes from the first base point only, so every entry of BasePt is taken to
        ' have the same number of boxes, and an empty BasePt list throws here.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInWebXBar = New List(Of BarGroup)
        ' The loop runs 0 To BoxNum inclusive, which gives one group per web and BoxNum + 1
        ' groups in all. For example, BoxNum = 2 makes groups for webs 0, 1 and 2, so each web
        ' point list must hold at least BoxNum + 1 entries.
        For i = 0 To BoxNum
            ' PL1 collects the left point of web i and PL2 the right point, one each per base
            ' point along the span. Both lists keep BasePt's order, so index j pairs the two
            ' sides at the same station.
            Dim PL1, PL2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1
                Dim pt1 As New Point, pt2 As New Point

                ' The 水平并列 setting of TheDouble switches both sides to the ...Pt2 lists. Left
                ' and right then always come from the same family of points.
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt(j).WebLeftMaxPt2(i).Pt
                Else
                    pt1.Pt = BasePt(j).WebLeftMaxPt(i).Pt
                End If

                ' Mile is set from X0 so that each cross-section point carries its position
                ' along the span.
                pt1.Mile = BasePt(j).X0
                PL1.Add(pt1)

                pt2 = New Point
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt2.Pt = BasePt(j).WebRightMaxPt2(i).Pt
                Else
                    pt2.Pt = BasePt(j).WebRightMaxPt(i).Pt
                End If

                pt2.Mile = BasePt(j).X0
                PL2.Add(pt2)
            Next

            ' A fresh SpreadXBar is made for every web, so the settings and results of one web
            ' never carry into the next.
            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both end lines are included and the bars are averaged between them. No boundary
            ' lists are passed to GetPLines.
            GX.IncludeZi = True : GX.IncludeZj = True
            GX.AlignMode = Alignment.Average

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(PL1, PL2, Nothing, Nothing)
            ' CenterZ0 is read only after GetPLines has run, since AlignCenterBaseLineDZ is
            ' queried from the same spreader that produced Pline0.
            BarGroup.CenterZ0 = GX.AlignCenterBaseLineDZ
            GetInWebXBar.Add(BarGroup)
        Next
    End Function

    ''' <summary>
    ''' 左右倒角中间分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInBoxXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInBoxXBar = New List(Of BarGroup)
        ' One group is made per cell. Cell i spans from the right point of web i to the left
        ' point of web i + 1. For example, BoxNum = 2 gives cells 0 and 1, bounded by webs
        ' (0,1) and (1,2).
        For i = 0 To BoxNum - 1
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1
                Dim pt1 As New Point, pt2 As New Point
                If DataBar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt(j).WebLeftMaxPt(i + 1).Pt
                End If
                pt1.Mile = BasePt(j).X0
                pt2.Mile = BasePt(j).X0
                Pl1.Add(pt1)
                Pl2.Add(pt2)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both end lines are excluded, the bars are centred between them and MinSpace is
            ' set to 0.04. Pl1 and Pl2 are passed again as the two boundary lists.
            GX.IncludeZi = False : GX.IncludeZj = False
            GX.AlignMode = Alignment.Middle
            GX.MinSpace = 0.04

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Pl1, Pl2)
            BarGroup.CenterZ0 = GX.AlignCenterBaseLineDZ
            GetInBoxXBar.Add(BarGroup)
        Next
    End Function
End Class

Public Class SpreadLowTop
    ''' <summary>
    ''' 左右倒角(上腋角)中间分布指定的箍筋组
    ''' </summary>
    Public Shared Function GetInBoxXBar(ByVal BaseSpread As List(Of BarGroup), ByVal BasePt0 As List(Of BasePtXbar), ByVal BasePt As List(Of BasePtXbar), ByVal DataBar As Data, ByVal Cross As List(Of Line),
                                ByVal Edge As PlaneSide) As List(Of BarGroup)

        Dim BoxNum As Integer = BasePt(0).BoxNum

        GetInBoxXBar = New List(Of BarGroup)
        ' The choice of point family follows BaseSpread(0).Bar rather than DataBar, so the
        ' split lines match the group passed in as BaseSpread.
        Dim Bar As Data = BaseSpread(0).Bar
        ' The first loop builds, for each cell, a group running from the left chamfer to the
        ' cell's mid line. The second loop builds the mid line to right chamfer groups. The
        ' result therefore holds 2 × BoxNum groups: all left halves first, then all right
        ' halves.
        For i = 0 To BoxNum - 1 'i表箱室
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1 'j表节点
                Dim pt1 As New Point, pt2 As New Point
                If Bar.TheDouble = DoubleBarIndex.水平并列 Then
                    ' BasePt0 supplies the web points while BasePt supplies the mileage and
                    ' chamfer points. Both are indexed by the same j, so BasePt0 needs at
                    ' least as many entries as BasePt.
                    pt1.Pt = BasePt0(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt0(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt(i + 1).Pt
                End If
                Dim pt As New Point
                pt.Mile = BasePt(j).X0
                ' The mid line is the average of the two web points, then shifted in x by
                ' BaseSpread(i).CenterZ0. For example, x values 1.0 and 3.0 give 2.0, and with
                ' CenterZ0 = 0.05 the result is 2.05. BaseSpread must hold at least BoxNum
                ' groups.
                pt.Pt(0) = (pt1.Pt(0) + pt2.Pt(0)) / 2
                pt.Pt(1) = (pt1.Pt(1) + pt2.Pt(1)) / 2
                pt.Pt(0) = pt.Pt(0) + BaseSpread(i).CenterZ0

                Dim pt3 As New Point
                pt3.Mile = BasePt(j).X0
                ' The start line of the left half is the cell's LeftCharmferPt1 point at each
                ' station.
                pt3.Pt = BasePt(j).LeftCharmferPt1(i).Pt
                Pl1.Add(pt3)
                Pl2.Add(pt)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Zi at the chamfer is excluded and Zj at the shifted mid line is included. Bars
            ' align Right, with Pl1 as the only boundary. CenterZ0 is never set on these
            ' groups.
            GX.IncludeZi = False : GX.IncludeZj = True
            GX.MinSpace = 0.04
            GX.AlignMode = Alignment.Right

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Pl1, Nothing)
            GetInBoxXBar.Add(BarGroup)
        Next
        ' This loop mirrors the first one. The same shifted mid line now becomes the start
        ' list, and the end list is the cell's RightCharmferPt1.
        For i = 0 To BoxNum - 1 'i表箱室
            Dim Pl1, Pl2 As New List(Of Point)
            For j = 0 To BasePt.Count - 1 'j表节点
                Dim pt1 As New Point, pt2 As New Point
                If Bar.TheDouble = DoubleBarIndex.水平并列 Then
                    pt1.Pt = BasePt0(j).WebRightMaxPt2(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt2(i + 1).Pt
                Else
                    pt1.Pt = BasePt0(j).WebRightMaxPt(i).Pt
                    pt2.Pt = BasePt0(j).WebLeftMaxPt(i + 1).Pt
                End If
                Dim pt As New Point
                pt.Mile = BasePt(j).X0
                pt.Pt(0) = (pt1.Pt(0) + pt2.Pt(0)) / 2
                pt.Pt(1) = (pt1.Pt(1) + pt2.Pt(1)) / 2
                pt.Pt(0) = pt.Pt(0) + BaseSpread(i).CenterZ0

                Dim pt3 As New Point
                pt3.Mile = BasePt(j).X0
                pt3.Pt = BasePt(j).RightCharmferPt1(i).Pt
                Pl1.Add(pt)
                Pl2.Add(pt3)
            Next

            Dim GX As New SpreadXBar(DataBar, Edge, Cross)
            ' Both ends are excluded here. The mid line is Zi of this group, while it was the
            ' included Zj of the matching left-half group. Bars align Left, with Pl2 as the
            ' only boundary.
            GX.IncludeZi = False : GX.IncludeZj = False
            GX.AlignMode = Alignment.Left
            GX.MinSpace = 0.04

            Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
            BarGroup.Pline0 = GX.GetPLines(Pl1, Pl2, Nothing, Pl2)
            GetInBoxXBar.Add(BarGroup)
        Next
    End Function
End Class

Public Class SpreadTopLow
    ''' <summary>
    ''' 布置左右悬臂部分钢筋
    ''' </summary>
    Public Shared Function GetArmXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide) As List(Of BarGroup)
        ' BoxNum is used only to pick the last web for the right cantilever, because webs are
        ' numbered 0 To BoxNum.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        '左侧布置
        GetArmXBar = New List(Of BarGroup)

        ' The left arm runs from LeftArmSidePt at the outer edge to WebLeftPt1(0) on the first
        ' web, one pair per station.
        Dim PL1, PL2 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt1 As New Point, pt2 As New Point
            pt1.Pt = BasePt(j).LeftArmSidePt
            pt1.Mile = BasePt(j).X0
            PL1.Add(pt1)

            pt2.Pt = BasePt(j).WebLeftPt1(0).Pt
            pt2.Mile = BasePt(j).X0
            PL2.Add(pt2)
        Next

        Dim GX As New SpreadXBar(DataBar, Edge, Cross)
        GX.IncludeZi = False
        GX.IncludeZj = False
        GX.AlignMode = Alignment.Right

        Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
        ' After GetPLines, an extra pline built from GX.LeftBasePoints is appended. The group
        ' therefore holds one more pline than GetPLines returned, and LeftBasePoints must be
        ' read after GetPLines has run.
        BarGroup.Pline0 = GX.GetPLines(PL1, PL2, PL1, Nothing)
        Dim pline3 As Pline = GX.BuildPline(GX.LeftBasePoints)
        BarGroup.Pline0.Add(pline3)
        GetArmXBar.Add(BarGroup)

        '右侧布置
        Dim PL3, PL4 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt3 As New Point
            ' WebRightPt1(BoxNum) is the last web's point, so the right arm starts there and
            ' ends at RightArmSidePt.
            pt3.Pt = BasePt(j).WebRightPt1(BoxNum).Pt
            pt3.Mile = BasePt(j).X0
            PL3.Add(pt3)

            Dim pt4 As New Point
            pt4.Pt = BasePt(j).RightArmSidePt
            pt4.Mile = BasePt(j).X0
            PL4.Add(pt4)
        Next

        Dim GX1 As New SpreadXBar(DataBar, Edge, Cross)
        GX1.IncludeZi = False
        GX1.IncludeZj = False
        GX1.AlignMode = Alignment.Left
        Dim BarGroup1 As New BarGroup(DataBar, Edge.Datas.MySys)
        ' This mirrors the left arm: Left alignment, PL4 as the only boundary, and the extra
        ' pline taken from RightBasePoints.
        BarGroup1.Pline0 = GX1.GetPLines(PL3, PL4, Nothing, PL4)
        Dim pline4 As Pline = GX1.BuildPline(GX1.RightBasePoints)
        BarGroup1.Pline0.Add(pline4)
        GetArmXBar.Add(BarGroup1)
    End Function
End Class

Public Class SpreadTopTop
    ''' <summary>
    ''' 布置左右悬臂部分钢筋
    ''' </summary>
    Public Shared Function GetArmXBar(ByVal BasePt As List(Of BasePtXbar), ByVal Cross As List(Of Line), ByVal DataBar As Data,
                                ByVal Edge As PlaneSide, ByVal InWebBarDouble As Boolean) As List(Of BarGroup)
        ' Unlike SpreadTopLow, the inner end of each arm comes from the web Max points rather
        ' than WebLeftPt1 or WebRightPt1.
        Dim BoxNum As Integer = BasePt(0).BoxNum

        '左侧布置
        GetArmXBar = New List(Of BarGroup)

        Dim PL1, PL2 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt1 As New Point, pt2 As New Point
            pt1.Pt = BasePt(j).LeftArmSidePt
            pt1.Mile = BasePt(j).X0
            PL1.Add(pt1)

            ' The caller's InWebBarDouble flag, not DataBar.TheDouble, picks between
            ' WebLeftMaxPt2 and WebLeftMaxPt.
            If InWebBarDouble Then
                pt2.Pt = BasePt(j).WebLeftMaxPt2(0).Pt
            Else
                pt2.Pt = BasePt(j).WebLeftMaxPt(0).Pt
            End If
            pt2.Mile = BasePt(j).X0
            PL2.Add(pt2)
        Next

        Dim GX As New SpreadXBar(DataBar, Edge, Cross)
        GX.IncludeZi = False
        GX.IncludeZj = False
        GX.AlignMode = Alignment.Right

        Dim BarGroup As New BarGroup(DataBar, Edge.Datas.MySys)
        ' As with the left arm in SpreadTopLow, PL1 is the only boundary. The LeftBasePoints
        ' pline is appended only after GetPLines has filled those points.
        BarGroup.Pline0 = GX.GetPLines(PL1, PL2, PL1, Nothing)
        Dim pline3 As Pline = GX.BuildPline(GX.LeftBasePoints)
        BarGroup.Pline0.Add(pline3)
        GetArmXBar.Add(BarGroup)

        '右侧布置
        Dim PL3, PL4 As New List(Of Point)
        For j = 0 To BasePt.Count - 1
            Dim pt3 As New Point

            ' The same flag chooses the right-side point of the last web, index BoxNum.
            If InWebBarDouble Then
                pt3.Pt = BasePt(j).WebRightMaxPt2(BoxNum).Pt
            Else
                pt3.Pt = BasePt(j).WebRightMaxPt(BoxNum).Pt
            End If

            pt3.Mile = BasePt(j).X0
            PL3.Add(pt3)

            Dim pt4 As New Point
            pt4.Pt = BasePt(j).RightArmSidePt
            pt4.Mile = BasePt(j).X0
            PL4.Add(pt4)
        Next

        Dim GX1 As New SpreadXBar(DataBar, Edge, Cross)
        GX1.IncludeZi = False
        GX1.IncludeZj = False
        GX1.AlignMode = Alignment.Left
        Dim BarGroup1 As New BarGroup(DataBar, Edge.Datas.MySys)
        BarGroup1.Pline0 = GX1.GetPLines(PL3, PL4, Nothing, PL4)

        ' The pline from RightBasePoints is added after GetPLines, so this group also holds
        ' one extra pline.
        Dim pline4 As Pline = GX1.BuildPline(GX1.RightBasePoints)
        BarGroup1.Pline0.Add(pline4)
        GetArmXBar.Add(BarGroup1)
    End Function
End Class
