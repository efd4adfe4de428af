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
    ''' MaxSpace are not set here, so they keep their defaults in the result.
    ''' </summary>
    Public Shadows Function Copy() As DataHook
        Copy = New DataHook
        Copy.BeamLength = BeamLength
        Copy.Diameter = Diameter
        Copy.Index = Index
        Copy.AntiKnock = AntiKnock
        Copy.TheDouble = TheDouble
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
    ''' numbers from WebSideXbarDivideTypeNum.
    ''' </summary>
    Public Overloads Shared Function GetWebZbarDivideBars(ByVal VXLine As VXLines, ByVal Datas() As DataHook) As DataHook()
        GetWebZbarDivideBars = GetDivideXBar(Datas, VXLine.WebHoopBarDivideX, VXLine.WebSideXbarDivideTypeNum)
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
    ''' spacing of the first stirrup in XBar. It also names every kept piece after that first
    ''' stirrup.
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
                    ' The Index comes from XBar(0) and not from XBar(i), so all stirrup pieces
                    ' share the first stirrup's base name plus the span letter.
                    Bars(k).Index = XBar(0).Index & NewBarName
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
                Bars(k).StartXi = 0
                ' The full-length record's extent is always fixed at 0 to 1000, whatever the
                ' source bar's StartXi and EndXi were.
                Bars(k).EndXi = 1000
                k = k + 1
            End If
        Next
        ' Trims to the records produced, which are the lettered pieces plus one unsplit record
        ' per bar when IncludeLongBar is set.
        ReDim Preserve Bars(k - 1)
        GetDivideWebSideXBar = Bars
    End Function
End Class
