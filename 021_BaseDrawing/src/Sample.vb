''' <summary>
''' Draws one sample shape per cap bar group in columns below the plan rectangle, moving a
''' cursor after each shape, and records each group's count and length in Samples.
''' </summary>
Public Class Sample
    Private Text1 As String
    Private Text2 As String
    Private myData As DataIO.DataBase
    Private myBars As Reinforce
    ''' <summary>
    ''' Each Add* call sets CurrentY to the drawn shape's lowest point and CurrentX to its
    ''' rightmost point, so the next shape is placed relative to the last one.
    ''' </summary>
    Private CurrentY As Double
    Private CurrentX As Double
    Private sysData As SystemData.Datas
    ''' <summary>
    ''' A new list is created on every GetSample call, so entries from earlier calls are
    ''' dropped.
    ''' </summary>
    Public Samples As System.Collections.Generic.List(Of Bar.BarSample)

    Public Sub New(ByRef Bars As Reinforce, ByVal MySys As SystemData.Datas)
        myBars = Bars
        sysData = MySys
    End Sub

    Public Sub GetSample(ByVal Layout As Layout, ByVal List As Entity.List)
        ' Center(1) minus half the height is the rectangle's bottom edge, so drawing starts 35
        ' below it; for example, center y 100 and height 80 give 100-40-35=25.
        CurrentY = Layout.PlaneREC.Center(1) - Layout.PlaneREC.Height / 2 - 35
        Samples = New System.Collections.Generic.List(Of Bar.BarSample)
        Dim BarS As Bar.BarSample
        Dim X As Double = 40

        ' AverageLength goes to a ByRef parameter, so if the property is writable VB writes
        ' the drawn TruePLine length back into it, and SumLength below then reads that value.
        AddSample(X, List, myBars.BaseTopXBar, Layout, False, True, myBars.BaseTopXBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseTopXBar
        BarS.Count = myBars.BaseTopXBar.Count
        BarS.SumLength = myBars.BaseTopXBar.AverageLength
        Samples.Add(BarS)

        X = 40
        ' The top Y bar goes 20 below the lowest point of the top X bar, in the same column at
        ' X=40.
        CurrentY -= 20
        AddSample(X, List, myBars.BaseTopYBar, Layout, False, True, myBars.BaseTopYBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseTopYBar
        BarS.Count = myBars.BaseTopYBar.Count
        BarS.SumLength = myBars.BaseTopYBar.AverageLength
        Samples.Add(BarS)

        ' The second column starts 15 right of the top Y bar's right edge, and its Y is reset
        ' to 33 below the plan bottom.
        X = CurrentX + 15
        CurrentY = Layout.PlaneREC.Center(1) - Layout.PlaneREC.Height / 2 - 33
        AddSample(X, List, myBars.BaseLowXBar, Layout, False, False, myBars.BaseLowXBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseLowXBar
        BarS.Count = myBars.BaseLowXBar.Count
        BarS.SumLength = myBars.BaseLowXBar.AverageLength
        Samples.Add(BarS)

        CurrentY -= 20
        AddSample(X, List, myBars.BaseLowYBar, Layout, False, False, myBars.BaseLowYBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseLowYBar
        BarS.Count = myBars.BaseLowYBar.Count
        BarS.SumLength = myBars.BaseLowYBar.AverageLength
        Samples.Add(BarS)

        ' The third column starts 15 right of the low Y bar, only 3 below that bar's lowest
        ' point.
        X = CurrentX + 15
        CurrentY -= 3
        AddSample(X, List, myBars.BaseSideXBar, Layout, False, False, myBars.BaseSideXBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseSideXBar
        BarS.Count = myBars.BaseSideXBar.Count
        BarS.SumLength = myBars.BaseSideXBar.AverageLength
        Samples.Add(BarS)

        X = CurrentX + 15
        AddSampleSupport(X, List, myBars.BaseSupportBar, Layout, True, True, myBars.BaseSupportBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseSupportBar
        ' Support bars are counted per row, so for example 10 bars in 3 rows give 30.
        BarS.Count = myBars.BaseSupportBar.Count * myBars.BaseSupportBar.RowCount
        BarS.SumLength = myBars.BaseSupportBar.AverageLength
        Samples.Add(BarS)

        ' OrderInex runs on the six entries present at this point; the side Z sample added
        ' after it is not part of that call.
        Bar.BarSample.OrderInex(Samples)

        X = CurrentX + 15
        AddSampleSideZ(X, List, myBars.BaseSideXZBar, Layout, True, True, myBars.BaseSideXZBar.AverageLength)
        BarS = New Bar.BarSample
        BarS.Data = myBars.BaseSideXZBar
        ' For example, a Count of 24 records 20.
        BarS.Count = myBars.BaseSideXZBar.Count - 4
        BarS.SumLength = myBars.BaseSideXZBar.AverageLength
        Samples.Add(BarS)
    End Sub

    Private Sub AddSample(ByVal X As Double, ByVal List As Entity.List, ByVal Data As Bar.Data, ByVal Layout As Layout, ByVal UpSidedown As Boolean, ByVal HookDirPositive As Boolean, ByRef TrueLength As Double)
        Dim U As New Bar.SampleU(Data, sysData)
        U.Length = Data.MidLength
        ' The drawn length is capped by the smaller side of the plan rectangle and by
        ' SampleMaxLength; for example, a 300x200 plan with a maximum of 150 gives 150.
        Dim W As Double = Math.Min(Layout.PlaneREC.Height, Layout.PlaneREC.Width)
        U.MaxDrawingLength = Math.Min(W, sysData.SetBar.SampleMaxLength)
        U.LeftDX2 = Data.TopDX
        U.LeftDX1 = 0
        U.LeftDY1 = Data.LeftDY
        U.RightDX1 = 0
        U.RightDY1 = Data.RightDY
        U.UpSidedown = UpSidedown
        U.HookDirPositive = HookDirPositive
        ' Pt(2) holds three coordinates; Z is left at 0.
        Dim Pt(2) As Double
        Pt(0) = X
        Pt(1) = CurrentY
        U.AddList(List, Pt)
        ' The true length comes from TruePLine, while the cursor below moves by the bounds of
        ' DwgPLine, which is the drawn and possibly capped shape.
        TrueLength = U.TruePLine.Length
        Dim MinPt As Entity.Point = Nothing
        Dim MaxPt As Entity.Point = Nothing
        U.GetBoundingPt(U.DwgPLine, MinPt, MaxPt)
        CurrentY = MinPt.Pt(1)
        CurrentX = MaxPt.Pt(0)
    End Sub

    ''' <summary>
    ''' Draws the side Z bar as a single leg: the middle length is 0, the leg height is
    ''' MidLength, and the drawing cap is at most 30.
    ''' </summary>
    Private Sub AddSampleSideZ(ByVal X As Double, ByVal List As Entity.List, ByVal Data As Bar.Data, ByVal Layout As Layout, ByVal UpSidedown As Boolean, ByVal HookDirPositive As Boolean, ByRef TrueLength As Double)
        Dim U As New Bar.SampleU(Data, sysData)
        U.Length = 0
        U.MaxDrawingLength = Math.Min(sysData.SetBar.SampleMaxLength, 30)
        U.LeftDX1 = 0
        U.LeftDY1 = Data.MidLength
        U.UpSidedown = UpSidedown
        U.HookDirPositive = HookDirPositive
        Dim Pt(2) As Double
        Pt(0) = X
        Pt(1) = CurrentY
        U.AddList(List, Pt)
        TrueLength = U.TruePLine.Length
        Dim MinPt As Entity.Point = Nothing
        Dim MaxPt As Entity.Point = Nothing
        U.GetBoundingPt(U.DwgPLine, MinPt, MaxPt)
        CurrentY = MinPt.Pt(1)
        CurrentX = MaxPt.Pt(0)
    End Sub

    Private Sub AddSampleSupport(ByVal X As Double, ByVal List As Entity.List, ByVal Data As Bar.Data, ByVal Layout As Layout, ByVal UpSidedown As Boolean, ByVal HookDirPositive As Boolean, ByRef TrueLength As Double)
        Dim U As New Bar.SampleU(Data, sysData)
        U.Length = Data.MidLength
        U.MaxDrawingLength = Math.Min(sysData.SetBar.SampleMaxLength, 30)
        U.LeftDY1 = Data.LeftDY
        U.RightDY1 = Data.RightDY
        ' Setting RightDX2 to minus MidLength offsets the right end back by the full middle
        ' length.
        U.RightDX2 = -Data.MidLength
        U.UpSidedown = UpSidedown
        U.HookDirPositive = HookDirPositive
        Dim Pt(2) As Double
        Pt(0) = X
        Pt(1) = CurrentY
        U.AddList(List, Pt)
        TrueLength = U.TruePLine.Length
        Dim MinPt As Entity.Point = Nothing
        Dim MaxPt As Entity.Point = Nothing
        U.GetBoundingPt(U.DwgPLine, MinPt, MaxPt)
        CurrentY = MinPt.Pt(1)
        CurrentX = MaxPt.Pt(0)
    End Sub
End Class
