''' <summary>构造图: 绘图 uploads the beam, the server stand-in draws it and the form opens the drawing it downloads.</summary>
<Collection("Server")>
Public Class GirderDrawingTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    ''' <summary>A one-span box girder of the given length, height and top width, as the beam's input files hold it.</summary>
    Shared Sub MakeBeam(UP As String, Length As Double, Height As Double, Width As Double)
        IO.Directory.CreateDirectory(DataIO.BeamMain.GetDataPath(UP, "G1", "B1", False))
        Dim Size As New DataIO.BeamSize(UP, "G1", "B1", False) With {.DataID = "0", .BeamLength = CStr(Length), .InputBeamH = Height,
            .TopWideth = Width, .LeftGap = 0.05, .RightGap = 0.05, .LeftSupportToSide = 0.6, .RightSupportToSide = 0.6, .SolidifyStr = ""}
        Size.Write()
        For Each Pier In {"0", "1"}
            Dim Sec As New DataIO.DataOutSec(UP, "G1", "B1", False) With {.DataID = "S" & Pier, .LeftL = Width / 2, .RightL = Width / 2,
                .LeftD1 = Width / 4, .RightD1 = Width / 4, .LeftH1 = 0.2, .RightH1 = 0.2, .LeftH2 = 0.5, .RightH2 = 0.5, .LeftWEBi = 0.5, .RightWEBi = 0.5,
                .LeftLOWi = 0.3, .RightLOWi = 0.3, .TopDxI = "", .BottomDxI = "", .Location = New List(Of DataIO.SecSite) From {New DataIO.SecSite With {.PierID = Pier, .LocationX = "0"}}}
            Sec.Write()
        Next
        ' Sited off any route, as 箱梁定位 saves it.
        Dim Site As New DataIO.BeamSite(Size)
        Site.Input()
        Site.LineBeam = False
        Site.Write()
    End Sub

    ''' <summary>Largest X and smallest Y of the polyline records on layer 立面 (DXF group codes 10 and 20).</summary>
    Shared Function Outline(Dxf As String()) As Double()
        Dim X As Double = Double.MinValue, Y As Double = Double.MaxValue, Record As New List(Of String())
        For i As Integer = 0 To Dxf.Length - 2 Step 2
            If Dxf(i).Trim(ChrW(&HFEFF)) = "0" Then
                If Record.Any(Function(p) p(1) = "LWPOLYLINE") AndAlso Record.Any(Function(p) p(1) = "立面") Then
                    X = Math.Max(X, Record.Where(Function(p) p(0) = "10").Max(Function(p) CDbl(p(1))))
                    Y = Math.Min(Y, Record.Where(Function(p) p(0) = "20").Min(Function(p) CDbl(p(1))))
                End If
                Record.Clear()
            End If
            Record.Add({Dxf(i).Trim(ChrW(&HFEFF)), Dxf(i + 1)})
        Next
        Return {X, Y}
    End Function

    <Fact>
    Public Sub DrawButtonOpensServerDrawingOfTheBeam()
        Dim Key As String = Http.HttpTool.keyname
        Http.HttpTool.keyname = "girdertest"
        Dim Drawings As New List(Of String())
        Try
            For Each Size In {New Double() {30.0, 2.0, 12.0}, New Double() {40.0, 2.5, 14.0}}
                Dim UP As String = SysFormTests.NewUserPath()
                MakeBeam(UP, Size(0), Size(1), Size(2))
                Http.InitUserPath.drawingpath = UP & "\drawingtemp"
                Using Host As New Form With {.Size = New Size(1200, 800)}
                    Dim LeftPane As New Panel With {.Dock = DockStyle.Left, .Width = 600, .Parent = Host}
                    Dim Right As New Panel With {.Dock = DockStyle.Fill, .Parent = Host}
                    Host.Show()
                    Dim F As New Beam.绘箱梁构造图(New DataIO.BeamSize(UP, "G1", "B1", False), LeftPane, Right)
                    Dim Dwg As Button = SysFormTests.Find(Of Button)(F, "ButtonDwg")
                    Dwg.PerformClick()
                    Dim Until As Date = Now.AddSeconds(120)
                    IO.Directory.CreateDirectory(UP & "/drawingtemp")
                    Do Until Dwg.Enabled OrElse Now > Until
                        Application.DoEvents()
                        Threading.Thread.Sleep(50)
                    Loop
                    Dim Shown As String = Right.Controls.OfType(Of RichTextBox)().Single().Text
                    Dim Drw As String = IO.Directory.GetFiles(UP & "/drawingtemp", "G1_B1_*.drw").SingleOrDefault()
                    Assert.True(Drw IsNot Nothing, Shown)
                    ' The form reports the download, and AutoCAD shows the copied file.
                    Assert.Contains("获取计算数据", Shown)
                    Dim Doc As Object = New Autodesk.AutoCAD.Interop.AcadApplication().ActiveDocument
                    Assert.EndsWith(IO.Path.GetFileName(Drw), CStr(Doc.GetType().GetField("Name", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Doc)))
                    Drawings.Add(IO.File.ReadAllLines(Drw))
                End Using
            Next
        Finally
            Http.HttpTool.keyname = Key
        End Try
        ' The elevation's outline (layer 立面) spans the beam's length and height at the default 1:100 in mm.
        Assert.Equal({300.0, -20.0}, Outline(Drawings(0)))
        Assert.Equal({400.0, -25.0}, Outline(Drawings(1)))
    End Sub

    ''' <summary>钢筋图: a drawing reply is unpacked from the archive the form downloaded, and the drawing in it is copied and opened.</summary>
    <Fact>
    Public Sub RebarDrawingReplyOpensDownloadedDrawing()
        Dim UP As String = SysFormTests.NewUserPath()
        MakeBeam(UP, 30.0, 2.0, 12.0)
        Http.InitUserPath.drawingpath = UP & "\rebartemp"
        Dim Pack As String = IO.Path.Combine(UP, "pack")
        IO.Directory.CreateDirectory(Pack)
        IO.File.WriteAllText(IO.Path.Combine(Pack, "B1bar.dwg"), "rebar")
        IO.Directory.CreateDirectory(IO.Path.Combine(Server.Root, "rebartest", "drawing"))
        Assert.True(Http.DataDeCompress.PackageFolder(Pack, IO.Path.Combine(Server.Root, "rebartest", "drawing", "B1bar.dwg.down"), True))
        Using Host As New Form With {.Size = New Size(1200, 800)}
            Dim LeftPane As New Panel With {.Dock = DockStyle.Left, .Width = 600, .Parent = Host}
            Dim Right As New Panel With {.Dock = DockStyle.Fill, .Parent = Host}
            Host.Show()
            Dim F As New Beam.绘箱梁钢筋图(New DataIO.BeamSize(UP, "G1", "B1", False), LeftPane, Right)
            Dim Reply = Activator.CreateInstance(GetType(Net.UploadDataCompletedEventArgs), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing,
                {Text.Encoding.UTF8.GetBytes("rebartest\drawing\B1bar.dwg"), Nothing, False, Nothing}, Nothing)
            ' As 下载DWG图 does before it posts.
            F.SetControl()
            F.UploadDataCallback(Nothing, Reply)
        End Using
        Dim Dwg As String = IO.Directory.GetFiles(UP & "/rebartemp", "G1B1钢筋加工图*.dwg").SingleOrDefault()
        Assert.True(Dwg IsNot Nothing)
        Assert.Equal("rebar", IO.File.ReadAllText(Dwg))
        Assert.Empty(IO.Directory.GetFiles(UP & "/rebartemp", "*.down"))
    End Sub

    ''' <summary>A right flange with a chamfer under a one-way cross slope hangs RightH1 below the top line at its own tip.</summary>
    <Fact>
    Public Sub ChamferedRightFlangeHangsFromItsTip()
        Dim Sec As New DataIO.DataOutSec With {.LeftL = 5, .RightL = 5, .LeftTopi = 0.02, .RightTopi = 0.02, .TopDxI = "0",
            .RightD1 = 1, .RightH1 = 0.2, .RightsideDx = 0.05, .RightsideDy = 0.03}
        Assert.Equal(0.1 - 0.2, BeamData.ForOutLine.GetRightArmSide(Sec).Pts(2).Pt(1), 6)
    End Sub

End Class
