''' <summary>Table.BarAmout: the rebar schedule that the footing drawing puts beside its views.</summary>
Public Class TableTests

    ''' <summary>A schedule of three bars gets its header, one row a bar and the summary row, whose text is drawn inside it.</summary>
    <Fact>
    Public Sub BarScheduleEndsWithItsSummaryRow()
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Samples As New List(Of Bar.BarSample)
        For I = 1 To 3
            Dim Sample As New Bar.BarSample(New Bar.Data With {.Index = CStr(I), .Diameter = 12})
            Sample.Count = 2 : Sample.SumLength = 3
            Samples.Add(Sample)
        Next
        Dim Schedule As New Table.BarAmout(Sys)
        Dim Ents As New Entity.List
        Schedule.AddList(Ents, {0.0, 0.0, 0.0}, Samples)

        Dim T As Table.Table = Schedule.Table
        Assert.Equal(5, T.RowCount)
        Assert.Contains(Ents.Texts, Function(X) X.InsertPt(1) < T.RowY(4) AndAlso X.InsertPt(1) > T.RowY(5))
    End Sub

End Class
