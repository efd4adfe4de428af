''' <summary>
''' Keeps the stirrup rows read by GetWebBar and the lookups that group them by stirrup kind.
''' </summary>
Public Class BarHoop
    ''' <summary>
    ''' Filled by GetWebBar with one entry per input row, trimmed to the rows read; Nothing when
    ''' there are none.
    ''' </summary>
    Public HoopBar() As Bar.DataHoop
    ''' <summary>
    ''' Read by the GetHoopBars overloads and by Bars.GetHoopBar.
    ''' </summary>
    Public HoopBars() As Bar.DataHoop
    Friend BarSettings As SystemData.SetBar
    Friend BeamSize As DataIO.BeamSize
    Public Sub New(ByVal BarSet As SystemData.SetBar,
                   ByVal Size As DataIO.BeamSize)
        Me.BarSettings = BarSet
        Me.BeamSize = Size
    End Sub
    ''' <summary>
    ''' Builds one stirrup from row i of the table: column 0 is the index, 1 the diameter, 2 the
    ''' double flag, 3 and 4 the spacing and width pairs, 5 the hook values, 6 and 7 the start and
    ''' end positions.
    ''' </summary>
    Public Function SetWebBar(ByVal Data As List(Of String)(),
                              ByVal i As Integer,
                              ByVal BeamLength As Double,
                              ByVal Concrete As String) As Bar.DataHoop
        Dim Bar As DataHoop
        Dim StartHookHead As Double, EndHookHead As Double, HookAngle As Double
        Dim MaxSpace As Double, MinSpace As Double, MaxWidth As Double, MinWidth As Double
        Dim Value1 As Double, Value2 As Double

        Dim _DoubleBar As Int16 = CInt(Data(i)(2))
        Dim _space1 As String = Data(i)(3)
        ' Each pair can be given in either order because the larger and smaller are taken after
        ' the split; for example, a split into 100 and 200 gives MaxSpace 200 and MinSpace 100.
        ' Value1 and Value2 are then reused for the width pair.
        Call RebarLayout.BarSectionTools.SplitAtDelimiter(_space1, Value1, Value2)
        MaxSpace = Math.Max(Value1, Value2)
        MinSpace = Math.Min(Value1, Value2)
        Dim _space2 As String = Data(i)(4)
        Call RebarLayout.BarSectionTools.SplitAtDelimiter(_space2, Value1, Value2)
        MaxWidth = Math.Max(Value1, Value2)
        MinWidth = Math.Min(Value1, Value2)
        Call RebarLayout.BarSectionTools.ParseBarValues(Data(i)(5), StartHookHead, EndHookHead, HookAngle)
        '钢筋类型
        Bar = New DataHoop
        Bar.BarSet = Me.BarSettings
        Bar.Index = Data(i)(0)
        Bar.Diameter = CDbl(Data(i)(1))
        ' Only a flag of exactly 1 gives 无; any other value, including 0, gives 水平并列.
        If _DoubleBar = 1 Then
            Bar.TheDouble = DoubleBarIndex.无
        Else
            Bar.TheDouble = DoubleBarIndex.水平并列
        End If
        Bar.HoopMaxWidth = MaxWidth
        Bar.HoopMinWidth = MinWidth
        Bar.MaxSpace = MaxSpace
        Bar.MinSpace = MinSpace
        Bar.StartXi = Bars.GetXi(Data(i)(6), Me.BeamSize)
        Bar.EndXi = Bars.GetXi(Data(i)(7), Me.BeamSize)
        Bar.StartHookHead = StartHookHead
        Bar.EndHookHead = EndHookHead
        ' One angle is parsed, so both ends get the same hook angle.
        Bar.StartHookAngle = HookAngle
        Bar.EndHookAngle = HookAngle
        Bar.Concrete = Concrete
        Dim c As Char = Left(Bar.Index, 1)
        ' Character codes 48 to 57 are the digits 0 to 9, so only digit-led indexes get the
        ' prefix, and only under the 数字标签 style.
        If Me.BarSettings.IndexStyle = SystemData.BarIndexStyle.N字头 And _
            Asc(c) >= 48 And Asc(c) <= 57 Then
            Bar.Index = SystemBase.Test.ExchangeZbar & Bar.Index
        End If

        Return Bar
    End Function
    Public Property NoBar As Boolean
    Public Sub GetWebBar(ByVal BarData As DataIO.DataBar, ByVal BeamLength As Double, ByVal Concrete As String)
        Dim Temp As String, IndexList() As String
        Dim i As Integer, k As Integer, j As Integer
        Dim MK As Integer, n As Integer

        '梁腰筋
        k = 0
        ' Room for 101 rows; the array is trimmed to the rows actually read once the loop ends.
        ReDim HoopBar(100)
        For i = 0 To BarData.N3 - 1
            Temp = BarData.Data3(i)(8)
            HoopBar(k) = SetWebBar(BarData.Data3, i, BeamLength, Concrete)
            ' Every character of column 8 is checked, so when several markers appear, the last one
            ' found sets the kind. Without a marker, the kind stays as DataHoop's default.
            For MK = 1 To Len(Temp)
                If Mid(Temp, MK, 1) = SystemBase.Test.ExchangeZbar Then
                    HoopBar(k).HoopIndex = Data.HoopBarIndex.WholeHoopBar
                ElseIf Mid(Temp, MK, 1) = SystemBase.Test.ExchangeLBar Then
                    HoopBar(k).HoopIndex = Data.HoopBarIndex.SideHoopBar
                ElseIf Mid(Temp, MK, 1) = SystemBase.Test.ExchangeMar Then
                    HoopBar(k).HoopIndex = Data.HoopBarIndex.MidHoopBar
                ElseIf Mid(Temp, MK, 1) = SystemBase.Test.ExchangeSBar Then
                    HoopBar(k).HoopIndex = Data.HoopBarIndex.SingleHoopBar
                End If
            Next
            k = k + 1
        Next
        If k > 0 Then
            ReDim Preserve HoopBar(k - 1)
            NoBar = False
        Else
            HoopBar = Nothing
            ' With no rows, a message is queued and NoBar is set, and the numbering steps below
            ' are skipped.
            FormSet.ErrorMsg.Msg.AddMsg(SystemBase.Test.ExchangeHBar)
            NoBar = True : Exit Sub
        End If

        ReDim IndexList(1000)
        k = 0
        ' k returns as the count of collected indexes, so the list is trimmed to that count before
        ' duplicates are removed.
        Call Data.GetBarIndex_Diameter(k, IndexList, HoopBar, Nothing)
        ReDim Preserve IndexList(k - 1)

        IndexList = Maths.Array.RejectSame(IndexList)
        For j = 0 To UBound(IndexList)
            ' n restarts at zero for each distinct index.
            n = 0
            Call RebarLayout.BarSectionTools.CopyBar_Index(IndexList(j), HoopBar, n)
        Next

        ' Runs last so the diameter-based renaming overwrites any index set earlier.
        Call FilterBars(HoopBar)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns copies of the stirrups of one kind, in stored order, or Nothing when none match, so
    ''' callers must test for Nothing.
    ''' </summary>
    Public Function GetHoopBar(ByVal HoopIndex As Data.HoopBarIndex) As Bar.DataHoop()
        Dim Temp As DataHoop()
        Dim i As Integer, j As Integer
        j = 0 : ReDim Temp(UBound(HoopBar))
        For i = 0 To UBound(HoopBar)
            If HoopBar(i).HoopIndex = HoopIndex Then Temp(j) = HoopBar(i).Copy : j = j + 1
        Next
        If j > 0 Then ReDim Preserve Temp(j - 1) Else Temp = Nothing
        GetHoopBar = Temp
    End Function
    Public Function GetHoopBars(ByVal HoopIndex As Data.HoopBarIndex) As Bar.DataHoop()
        Dim Temp As DataHoop()
        Dim i As Integer, j As Integer
        j = 0 : ReDim Temp(UBound(HoopBars))
        For i = 0 To UBound(HoopBars)
            If HoopBars(i).HoopIndex = HoopIndex Then Temp(j) = HoopBars(i).Copy : j = j + 1
        Next
        If j > 0 Then ReDim Preserve Temp(j - 1) Else Temp = Nothing
        GetHoopBars = Temp
    End Function
    ''' <summary>
    ''' Copies follow HoopBars order, not the order of the kinds asked for; a kind listed twice
    ''' copies its stirrups twice.
    ''' </summary>
    Public Function GetHoopBars(ByVal HoopIndex() As Data.HoopBarIndex) As Bar.DataHoop()
        Dim Temp As DataHoop()
        Dim i As Integer, j As Integer, k As Integer
        k = 0 : ReDim Temp(UBound(HoopBars))
        For i = 0 To UBound(HoopBars)
            For j = 0 To UBound(HoopIndex)
                If HoopBars(i).HoopIndex = HoopIndex(j) Then Temp(k) = HoopBars(i).Copy : k = k + 1
            Next
        Next
        If k > 0 Then ReDim Preserve Temp(k - 1) Else Temp = Nothing
        GetHoopBars = Temp
    End Function
    Public ReadOnly Property HoopBarOutDiameter As Double
        Get
            ' The largest outer diameter is cut to an integer before it is mapped through
            ' Data.GetOutDiameter.
            Dim Dia As Double = Data.GetOutDiameter(CInt(RebarLayout.BarSectionTools.GetMaxOutDiameter(HoopBar)))
            Return Dia
        End Get
    End Property
    Private Sub FilterBars(ByRef Temp() As Bar.DataHoop)
        Dim i As Integer, j As Integer
        Dim BarIndex As String
        Dim BarDia() As Double

        ' With no stirrups or only one, indexes are left as they are.
        If Temp Is Nothing OrElse UBound(Temp) <= 0 Then Return
        BarIndex = Temp(0).Index
        ReDim BarDia(UBound(Temp))
        For i = 0 To UBound(Temp)
            BarDia(i) = Temp(i).Diameter
        Next
        ' Diameters within 0.01 of each other count as one.
        BarDia = Maths.Array.RejectSame(BarDia, 0.01)
        ' With several diameters, each stirrup gets the first stirrup's index plus ExchangeQ and
        ' the 1-based position of its diameter in BarDia, so diameters 8 and 10 become suffixes 1
        ' and 2 in BarDia's order. With one diameter, every stirrup takes the first index.
        If UBound(BarDia) > 0 Then
            For j = 0 To UBound(BarDia)
                For i = 0 To UBound(Temp)
                    If Math.Abs(Temp(i).Diameter - BarDia(j)) < 0.001 Then
                        Temp(i).Index = BarIndex & SystemBase.Test.ExchangeQ & (j + 1)
                    End If
                Next
            Next
        Else
            For i = 0 To UBound(Temp)
                Temp(i).Index = BarIndex
            Next
        End If
    End Sub
End Class
