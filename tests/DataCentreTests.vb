''' <summary>Jobs of issue 23: effective-width curves, drawing frames, packing of mixed-separator paths.</summary>
Public Class DataCentreTests

    ''' <summary>J17: 有效宽度 → 绘制 shows the right window and draws both curves into AutoCAD (stand-in).</summary>
    <Fact>
    Public Sub EffectiveWidthPageDrawsCurves()
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Using Host As New Form
            Dim Page As New SysForm.有效宽度曲线(SysFormTests.NewUserPath(), False, SysFormTests.Pane(Host))
            SysFormTests.Find(Of Button)(Page, "ButtonDwg").PerformClick()
        End Using
        Dim Back As Entity.List = New Entity.ReadDrawing(Nothing).ReadingEntities()
        Assert.Equal(2, Back.PLines.Count)
    End Sub

    ''' <summary>A folder given with "\" under Mono is packed with part names relative to it, as on Windows.</summary>
    <Fact>
    Public Sub PackageOfMixedPathKeepsRelativeNames()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "src", "sub"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "src", "sub", "a.txt"), "pier")

        Assert.True(Http.DataDeCompress.PackageFolder(Dir & "\src", IO.Path.Combine(Dir, "p.zip"), True))
        Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "out"), IO.Path.Combine(Dir, "p.zip"), True)

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "out", "sub", "a.txt")))
    End Sub

End Class
