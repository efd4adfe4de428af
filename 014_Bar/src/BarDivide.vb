Imports BeamData
Imports SystemData
Imports Maths

''' <summary>
''' Holds the beam's VXLines, beam data and bar settings, and splits the bar groups held by a BarX
''' and a BarHoop into segments through DataX and DataHoop.
''' </summary>
Public Class BarDivide
    Private BeamX As VXLines
    Private Datas As BeamData.Datas
    Private BarSet As SetBar

    ''' <summary>
    ''' Only stores the three references; no division happens until GetDivideXBar is called.
    ''' </summary>
    Sub New(ByVal Beam As BeamData.Datas, ByVal VXLine As VXLines, ByVal BarSet As SetBar)
        Datas = Beam
        Me.BarSet = BarSet
        BeamX = VXLine
    End Sub

    ''' <summary>
    ''' Writes its results into members of XBar and WebBar rather than returning them; when feature
    ''' flag 0 is enabled it returns before touching either object.
    ''' </summary>
    Sub GetDivideXBar(ByRef XBar As BarX, ByRef WebBar As BarHoop, ByRef HookBar As BarHook)
        If FeatureFlags.FeatureFlags.Enable(0) Then Exit Sub
        XBar.TopLowXBars = DataX.GetTopDeckXbarDivideBars(BeamX, XBar.TopLowX)
        XBar.LowTopXBars = DataX.GetLowDeckXbarDivideBars(BeamX, XBar.LowTopX)
        Dim YPinHead As Double()
        Dim PinHeadLap As Double()
        Dim YPinTypeNum As Integer()

        ' In Short style the web side bars are divided by DataX.GetWebXbarDivideBars, there is no
        ' long bar, and InWebSideXbars refers to the same array as InWebSideShortXbars.
        If BarSet.InWebXBarDivide = InWebBarDivideStyle.分段加通长 Then
            XBar.InWebSideShortXbars = DataX.GetWebXbarDivideBars(BeamX, XBar.WebLoopXBar)
            XBar.InWebSideLongXbar = Nothing
            XBar.InWebSideXbars = XBar.InWebSideShortXbars
        Else
            ' Otherwise the web loop bars are cut at the lap positions stored on BeamX: start
            ' points, end points and type numbers, passed with False as the last argument.
            YPinHead = BeamX.WebSideXbarLapDivideXi
            PinHeadLap = BeamX.WebSideXbarLapDivideXj
            YPinTypeNum = BeamX.WebSideXbarLapDivideTypeNum
            XBar.InWebSideShortXbars = DataX.GetDivideWebSideXBar(XBar.WebLoopXBar, YPinHead, PinHeadLap, YPinTypeNum, False)
            ' Needs WebLoopXBar to hold at least one bar, since element 0 is copied here and again
            ' below.
            XBar.InWebSideLongXbar = XBar.WebLoopXBar(0).Copy
            XBar.InWebSideXbars = XBar.InWebSideShortXbars
            ' ReDim Preserve allocates a new, longer array, so InWebSideShortXbars keeps its own
            ' length; with 3 short segments, InWebSideXbars ends with 4 entries, index 3 being the
            ' copied full bar.
            ReDim Preserve XBar.InWebSideXbars(UBound(XBar.InWebSideXbars) + 1)
            XBar.InWebSideXbars(UBound(XBar.InWebSideXbars)) = XBar.WebLoopXBar(0).Copy
        End If

        ' The lap arrays are reread here because the Short branch never loads them; this result is
        ' built in both styles, with True as the last argument.
        YPinHead = BeamX.WebSideXbarLapDivideXi
        PinHeadLap = BeamX.WebSideXbarLapDivideXj
        YPinTypeNum = BeamX.WebSideXbarLapDivideTypeNum
        XBar.InWebSideLopXbars = DataX.GetDivideWebSideXBar(XBar.WebLoopXBar, YPinHead, PinHeadLap, YPinTypeNum, True)

        WebBar.HoopBars = DataHoop.GetWebZbarDivideBars(BeamX, WebBar.HoopBar)
    End Sub
End Class

''' <summary>
''' Gathers hooked bars from bar table rows into five position arrays; an array is left as Nothing
''' when no row is assigned to it.
''' </summary>
Public Class BarHook
    Public TopHookBar() As DataHook
    Public LowHookBar() As DataHook
    Public WebHookBar() As DataHook
    Public LeftArmHookBar() As DataHook
    Public RightArmHookBar() As DataHook

    Private BarSet As SetBar

    Sub New(ByVal BarSet As SetBar)
        Me.BarSet = BarSet
    End Sub

    ''' <summary>
    ''' Columns 0 to 3 of row i give the index, diameter and X and Y spacing, and column 4 is parsed
    ''' into two hook head lengths and one angle that is used for both ends. The ends are set
    ''' StartHeadToSide in from each beam end: with BeamLength 6000 and StartHeadToSide 50, StartXi
    ''' is 50 and EndXi is 5950.
    ''' </summary>
    Private Function GetBarHook(ByVal Bars As List(Of String)(), ByVal i As Integer, ByVal BeamLength As Double, ByVal Concrete As String) As DataHook
        Dim HeadHook1, HeadHook2 As Double
        Dim HookAngle As Double
        If Not FeatureFlags.FeatureFlags.Enable(4) Then
            RebarLayout.BarSectionTools.ParseBarValues(Bars(i)(4), HeadHook1, HeadHook2, HookAngle)
            GetBarHook = New DataHook
            With GetBarHook
                .BarSet = BarSet
                .Index = Bars(i)(0)
                .Diameter = Bars(i)(1)
                .SpaceX = Bars(i)(2)
                .SpaceY = Bars(i)(3)
                .StartHookHead = HeadHook1
                .EndHookHead = HeadHook2
                .StartHookAngle = HookAngle
            End With
        End If
        GetBarHook.EndHookAngle = HookAngle
        GetBarHook.Concrete = Concrete
        Dim HeadToSide As Double
        HeadToSide = GetBarHook.StartHeadToSide
        GetBarHook.StartXi = HeadToSide
        GetBarHook.EndXi = BeamLength - HeadToSide
        ' Only an index whose first character is a digit gets the prefix, and only in Index123
        ' style.
        Dim LeftStr As Char = Left(GetBarHook.Index, 1)
        If (BarSet.IndexStyle = BarIndexStyle.N字头 And Asc(LeftStr) >= Asc("0") And Asc(LeftStr) <= Asc("9")) Then
            GetBarHook.Index = FeatureFlags.FeatureFlags.GetText(0) & GetBarHook.Index
        End If
    End Function

    ''' <summary>
    ''' Set to True by GetBar when no bar index was collected; GetBar never sets it back to False.
    ''' </summary>
    Private mNoBar As Boolean
    Public Property NoBar() As Boolean
        Get
            Return mNoBar
        End Get
        Set(ByVal value As Boolean)
            mNoBar = value
        End Set
    End Property

    ''' <summary>
    ''' Column 5 of each row is scanned one character at a time, and every character that matches
    ''' one of five marker texts adds a hook built from that row to the matching array. A row can
    ''' therefore land in several arrays, or several times in one array.
    ''' </summary>
    Sub GetBar(ByVal BarData As DataIO.DataBar, ByVal BeamLength As Double, ByVal Concrete As String)
        If FeatureFlags.FeatureFlags.Enable(8) Then Exit Sub
        Dim i, j, k As Integer
        Dim ThrStr As String
        Dim BarSetNum As Integer = 0
        Dim BarSetNum1 As Integer = 0
        Dim BarSetNum11 As Integer = 0
        Dim BarSetNum2 As Integer = 0
        Dim BarSetNum3 As Integer = 0
        ' Each array starts with 101 slots, and each counter points at the next free slot of its
        ' array.
        ReDim TopHookBar(100)
        ReDim LowHookBar(100)
        ReDim WebHookBar(100)
        ReDim LeftArmHookBar(100)
        ReDim RightArmHookBar(100)
        For i = 0 To BarData.N4 - 1
            ThrStr = BarData.Data4(i)(5)
            For j = 1 To Len(ThrStr)
                If Mid(ThrStr, j, 1) = FeatureFlags.FeatureFlags.GetText(6) Then
                    TopHookBar(BarSetNum) = GetBarHook(BarData.Data4, i, BeamLength, Concrete)
                    BarSetNum = BarSetNum + 1
                ElseIf Mid(ThrStr, j, 1) = FeatureFlags.FeatureFlags.GetText(12) Then
                    LowHookBar(BarSetNum1) = GetBarHook(BarData.Data4, i, BeamLength, Concrete)
                    BarSetNum1 = BarSetNum1 + 1
                ElseIf Mid(ThrStr, j, 1) = FeatureFlags.FeatureFlags.GetText(18) Then
                    WebHookBar(BarSetNum11) = GetBarHook(BarData.Data4, i, BeamLength, Concrete)
                    BarSetNum11 = BarSetNum11 + 1
                ElseIf Mid(ThrStr, j, 1) = FeatureFlags.FeatureFlags.GetText(24) Then
                    LeftArmHookBar(BarSetNum2) = GetBarHook(BarData.Data4, i, BeamLength, Concrete)
                    BarSetNum2 = BarSetNum2 + 1
                ElseIf Mid(ThrStr, j, 1) = FeatureFlags.FeatureFlags.GetText(30) Then
                    RightArmHookBar(BarSetNum3) = GetBarHook(BarData.Data4, i, BeamLength, Concrete)
                    BarSetNum3 = BarSetNum3 + 1
                End If
            Next
        Next

        ' Each array is trimmed to its count, or set to Nothing when its count is zero.
        If BarSetNum > 0 Then
            ReDim Preserve TopHookBar(BarSetNum - 1)
        Else
            TopHookBar = Nothing
        End If
        If BarSetNum1 > 0 Then
            ReDim Preserve LowHookBar(BarSetNum1 - 1)
        Else
            LowHookBar = Nothing
        End If
        If BarSetNum11 > 0 Then
            ReDim Preserve WebHookBar(BarSetNum11 - 1)
        Else
            WebHookBar = Nothing
        End If
        If BarSetNum2 > 0 Then
            ReDim Preserve LeftArmHookBar(BarSetNum2 - 1)
        Else
            LeftArmHookBar = Nothing
        End If
        If BarSetNum3 > 0 Then
            ReDim Preserve RightArmHookBar(BarSetNum3 - 1)
        Else
            RightArmHookBar = Nothing
        End If

        ' Collects the index entries of every non-empty array into a buffer of 1001 slots, with
        ' BarStrNum passed along to each call.
        Dim BarStr(1000) As String
        Dim BarStrNum As Integer
        BarStrNum = 0
        If BarSetNum > 0 Then Data.GetBarIndex_Diameter(BarStrNum, BarStr, TopHookBar, Nothing)
        If BarSetNum1 > 0 Then Data.GetBarIndex_Diameter(BarStrNum, BarStr, LowHookBar, Nothing)
        If BarSetNum11 > 0 Then Data.GetBarIndex_Diameter(BarStrNum, BarStr, WebHookBar, Nothing)
        If BarSetNum2 > 0 Then Data.GetBarIndex_Diameter(BarStrNum, BarStr, LeftArmHookBar, Nothing)
        If BarSetNum3 > 0 Then Data.GetBarIndex_Diameter(BarStrNum, BarStr, RightArmHookBar, Nothing)
        ' When nothing was collected, NoBar is raised and the method returns before the counting
        ' loop.
        If BarStrNum > 0 Then
            ReDim Preserve BarStr(BarStrNum - 1)
        Else
            NoBar = True
            Exit Sub
        End If
        BarStr = Maths.Array.RejectSame(BarStr)

        Dim BarNum As Integer

        BarNum = 0
        ' BarNum is reset for each entry and then passed through the five arrays in turn, so the
        ' count can build up across them.
        For k = 0 To UBound(BarStr)
            BarNum = 0
            RebarLayout.BarSectionTools.CopyBar_Index(BarStr(k), TopHookBar, BarNum)
            RebarLayout.BarSectionTools.CopyBar_Index(BarStr(k), LowHookBar, BarNum)
            RebarLayout.BarSectionTools.CopyBar_Index(BarStr(k), WebHookBar, BarNum)
            RebarLayout.BarSectionTools.CopyBar_Index(BarStr(k), LeftArmHookBar, BarNum)
            RebarLayout.BarSectionTools.CopyBar_Index(BarStr(k), RightArmHookBar, BarNum)
        Next
    End Sub
End Class
