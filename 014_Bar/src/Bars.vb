''' <summary>
''' Holds the longitudinal, Z, web and hook bar groups and sets their line positions from the cover
''' settings.
''' </summary>
Public Class Bars
    Public XBar As BarX
    Public Zbar As BarZ
    Public WebBar As BarHoop
    Public HooKBar As BarHook
    Public BarSet As SystemData.SetBar

    Public Property NoBar As Boolean
    ''' <summary>
    ''' Reads the bar settings and the beam's bar tables, builds the longitudinal, Z, web and hook
    ''' groups, sets their line positions and divides them at the VXLine stations.
    ''' </summary>
    Public Sub New(ByVal Beam As BeamData.Datas, ByVal VXLine As BeamData.VXLines)
        BarSet = New SystemData.SetBar(Beam.UserID)
        BarSet.Input()
        Dim BarData As New DataIO.DataBar(Beam.UserID, Beam.BeamDir, Beam.BeamID, Beam.RailWay)
        BarData.InputData()
        Dim L As Double = Beam.SizeData.SumL
        Dim Concrete As String = Beam.SizeData.Concrete.ToString
        XBar = New BarX(BarSet, Beam.SizeData)
        XBar.GetXBar(BarData, L, Concrete)
        Zbar = New BarZ(BarSet, Beam.SizeData)
        Zbar.GetZBar(BarData, L, Concrete, BarSet.LeftArmCornerType = BarSet.RightArmCornerType)
        WebBar = New BarHoop(BarSet, Beam.SizeData)
        WebBar.GetWebBar(BarData, L, Concrete)
        HooKBar = New BarHook(BarSet)
        HooKBar.GetBar(BarData, L, Concrete)
        XBar.GetOutDiameter(Zbar, WebBar)
        FilterSpaceLine()
        Dim Divide As New BarDivide(Beam, VXLine, BarSet)
        Divide.GetDivideXBar(XBar, WebBar, HooKBar)
    End Sub
    Private Sub FilterSpaceLine()
        Dim i As Integer
        Dim StartY As Double
        With XBar
            ' Each X-bar group sits inside the Z-bar layer of the same face, so it takes that
            ' layer's outer diameter.
            Call SetZbarLine(.TopTopXBar, Zbar.TopTopZbarOutDiameter)
            Call SetZbarLine(.LArmTopXBar, Zbar.TopTopZbarOutDiameter)
            Call SetZbarLine(.RArmTopXBar, Zbar.TopTopZbarOutDiameter)
            Call SetZbarLine(.TopLowXBars, Zbar.TopLowZbarOutDiameter)
            Call SetZbarLine(.LArmLowXBar, Zbar.TopLowZbarOutDiameter)
            Call SetZbarLine(.RArmLowXBar, Zbar.TopLowZbarOutDiameter)
            Call SetZbarLine(.LowLowXBar, Zbar.LowLowZbarOutDiameter)
            Call SetZbarLine(.LowTopXBars, Zbar.LowTopZbarOutDiameter)
        End With
        For i = 0 To UBound(WebBar.HoopBar)
            ' Diameters are divided by 1000, so a cover of 0.025 with a Z diameter of 10 and a
            ' stirrup diameter of 20 gives 0.025 + 0.010 + 0.010 = 0.045.
            StartY = Me.BarSet.BeamNetCover + (Me.Zbar.TopTopZbarOutDiameter / 1000) + _
            WebBar.HoopBar(i).OutDiameter / 2000
            ' Rounding to three decimals keeps all three line fields at the same rounded value.
            StartY = FormatNumber(StartY, 3)
            WebBar.HoopBar(i).StartLineCenterToSide = StartY
            WebBar.HoopBar(i).EndLineCenterToSide = StartY
            WebBar.HoopBar(i).LineCenterToPlane = StartY
        Next
        For i = 0 To UBound(WebBar.HoopBars)
            StartY = Me.BarSet.BeamNetCover + (Me.Zbar.TopTopZbarOutDiameter / 1000) + _
            WebBar.HoopBars(i).OutDiameter / 2000
            StartY = FormatNumber(StartY, 3)
            WebBar.HoopBars(i).StartLineCenterToSide = StartY
            WebBar.HoopBars(i).EndLineCenterToSide = StartY
            WebBar.HoopBars(i).LineCenterToPlane = StartY
        Next
    End Sub
    ''' <summary>
    ''' Points before the first range take the first stirrup and points at or past the last end take
    ''' the last. Otherwise the first range holding Xk, ends included, is used. A point in a gap
    ''' between ranges leaves Bar as Nothing, and Copy then raises a NullReferenceException.
    ''' </summary>
    Public Function GetHoopBar(ByVal Xk As Double) As DataHoop
        Dim i As Integer

        Dim Bar As DataHoop = Nothing
        If Xk < WebBar.HoopBars(0).StartXi Then Bar = WebBar.HoopBars(0) : GoTo 10
        If Xk >= WebBar.HoopBars(UBound(WebBar.HoopBars)).EndXi Then _
            Bar = WebBar.HoopBars(UBound(WebBar.HoopBars)) : GoTo 10
        For i = 0 To UBound(WebBar.HoopBars)
            If Xk >= WebBar.HoopBars(i).StartXi And Xk <= WebBar.HoopBars(i).EndXi Then Bar = WebBar.HoopBars(i) : Exit For
        Next
10:     Return Bar.Copy
    End Function
    Public Function GetMidHoopBar(ByVal Xk As Double) As DataHoop
        Dim i As Integer

        Dim Bar As DataHoop = Nothing
        If Xk < WebBar.HoopBar(0).StartXi Then Bar = WebBar.HoopBar(0) : GoTo 10
        If Xk >= WebBar.HoopBar(UBound(WebBar.HoopBar)).EndXi Then _
            Bar = WebBar.HoopBar(UBound(WebBar.HoopBar)) : GoTo 10
        For i = 0 To UBound(WebBar.HoopBar)
            If Xk >= WebBar.HoopBar(i).StartXi And Xk <= WebBar.HoopBar(i).EndXi Then Bar = WebBar.HoopBar(i) : Exit For
        Next
10:     Return Bar.Copy
    End Function
    Private Sub SetZbarLine(ByRef Dx As Data() _
                            , ByVal OutDiameter As Double)
        Dim i As Integer
        Dim StartY As Double
        For i = 0 To UBound(Dx)
            ' Empty slots are skipped, so sparse arrays pass through.
            If Dx(i) Is Nothing Then Continue For
            StartY = Me.BarSet.BeamNetCover + (OutDiameter / 1000) + _
            Dx(i).OutDiameter / 2000
            StartY = FormatNumber(StartY, 3)
            Dx(i).StartLineCenterToSide = StartY
            Dx(i).EndLineCenterToSide = StartY
            Dx(i).LineCenterToPlane = StartY
        Next
    End Sub
    Public Shared Function GetXi(ByVal StrX As String,
                                 ByVal Size As DataIO.BeamSize) As Double
        Dim StrXi As String = ""
        Dim StrArray As String = ""
        ' With a second part, the position is resolved through BeamSize; otherwise the first part
        ' must be numeric, or CType throws.
        Call Maths.Array.SeparateTwoString(StrX, StrXi, StrArray)
        If StrArray <> "" Then
            GetXi = Size.GetAbsoluteX(StrXi, StrArray)
        Else
            GetXi = CType(StrXi, Double)
        End If
    End Function
    Private Sub FilterBars(ByRef Temp() As DataHoop)
        Dim i As Integer, j As Integer
        For i = 0 To UBound(Temp) - 1
            For j = i + 1 To UBound(Temp)
                ' Swaps so that the ranges end up ascending by midpoint; a range of 3 to 5
                ' (midpoint 4) moves after one of 0 to 2 (midpoint 1).
                If (Temp(j).StartXi + Temp(j).EndXi) / 2 < (Temp(i).StartXi + Temp(i).EndXi) / 2 Then
                    Dim f As DataHoop = Temp(j)
                    Temp(j) = Temp(i)
                    Temp(i) = f
                End If
            Next
        Next
    End Sub
End Class
