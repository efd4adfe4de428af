Imports Word = Microsoft.Office.Interop.Word

''' <summary>The calculation report (003_ForceForm): the cover and the load-case headings.</summary>
Public Class ForceFormTests

    ''' <summary>The report's cover is laid into a new document, the department and the date lines in their own fonts.</summary>
    <Fact>
    Public Sub ReportCoverIsLaidOut()
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
        Dim Cover As New ForceForm.Cover("", Size) With {.Department = "设计院", .Department_Font_Name = "黑体", .DateID = "2024", .Date_Font_Name = "楷体"}
        Dim Doc As Word.Document = New Word.Application().Documents.Add()
        Call New ForceForm.AddCover(Cover, New FormSet.ShowMsg(New Panel)).Add(Doc, New ForceForm.Part1(Size), New ForceForm.Part2(Size), New ForceForm.Part3(Size))
        Assert.Equal({"设计院" & vbCr, "黑体", "2024" & vbCr, "楷体"}, {Doc.Paragraphs(17).Range.Text, Doc.Paragraphs(17).Range.Font.Name, Doc.Paragraphs(18).Range.Text, Doc.Paragraphs(18).Range.Font.Name})
    End Sub

    ''' <summary>Thirty load files, each with force, deflection and reaction output, give 120 load-case headings.</summary>
    <Fact>
    Public Sub ReportHeadsEveryLoadFile()
        Http.HttpTool.keyname = "demo"
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
        Dim Folder As String = DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "Part3\"
        IO.Directory.CreateDirectory(Folder)
        For i As Integer = 1 To 30
            IO.File.WriteAllText(Folder & "荷载" & i & ".txt", "")
        Next
        Dim Nodes As New ElementForce.DataNodes(Size) With {.NodePt = New List(Of Entity.Point) From {New Entity.Point}}
        Dim Part As New ForceForm.Part3(Size) With {.OutUnitLoad = True, .DwgForce = True, .ForceSTR = "1", .DwgDis = True, .DisSTR = "1", .OutSuportR = True}
        Part.GetData(New ElementForce.DataMain(Size), New ElementForce.DataElement(Size) With {.EleNum = 1, .Nodes = Nodes})
        Assert.Equal(120, Part.Title3.Length)
    End Sub

    ''' <summary>With live loads asked for and unit loads not, the live-load chapter is still written.</summary>
    <Fact>
    Public Sub ReportWritesLiveLoadsWithoutUnitLoads()
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
        Dim Folder As String = DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\荷载图\"
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(Folder & "车辆.txt", "")
        Dim Doc As Word.Document = New Word.Application().Documents.Add()
        Dim Part As New ForceForm.Part3(Size) With {.OutLiveLoad = True, .DwgForce = True, .ForceID = {1}}
        Call New ForceForm.AddPart3(Doc, Part, New FormSet.ShowMsg(New Panel)).AddWord1(Nothing)
        Assert.Contains("车辆", Doc.Content.Text)
    End Sub

    ''' <summary>A road girder's strength table with forces heads all ten of its columns.</summary>
    <Fact>
    Public Sub StrengthForceTableHeadsEveryColumn()
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
        Dim Folder As String = DataIO.BeamMain.GetForceResultPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\1\"
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(Folder & ".HwQ", String.Join(vbTab, {"1", "基本组合", "1", "2", "3", "4", "5", "6", "7", "8"}))
        Dim Doc As Word.Document = New Word.Application().Documents.Add()
        Dim Part As New ForceForm.Part3(Size) With {.GroupID = {1}, .StrengthID = {1}}
        Call New ForceForm.AddPart3(Doc, Part, New FormSet.ShowMsg(New Panel)).AddWord2(Nothing)
        Dim Head As String = Split(Doc.Content.Text, vbCr).First(Function(L) L.Contains("轴力N(kN)"))
        Assert.Equal(10, Split(Head, vbTab).Length)
    End Sub

    ''' <summary>A group's prestress table, read from the file in its prestress folder, is written under its heading.</summary>
    <Fact>
    Public Sub PrestressTableIsWritten()
        Assert.Contains("组合步骤预应力表", PrestressReport({1}))
    End Sub

    ''' <summary>The prestress table is written when prestress output is asked for and stress output is not.</summary>
    <Fact>
    Public Sub PrestressTableWrittenWithoutStressOutput()
        Assert.Contains("组合步骤预应力表", PrestressReport(Nothing))
    End Sub

    ''' <summary>Group 1's report with prestress output 1 asked for, and stress output as given, from one prestress file.</summary>
    Private Shared Function PrestressReport(StressID As Integer()) As String
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
        Dim Book As String = DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\1\预应力\"
        Dim Result As String = DataIO.BeamMain.GetForceResultPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\1\预应力\"
        IO.Directory.CreateDirectory(Book)
        IO.Directory.CreateDirectory(Result)
        IO.File.WriteAllText(Book & "1.txt", "")
        IO.File.WriteAllText(Result & "1.LastPre", "0" & vbTab & "900" & vbTab & "1000" & vbCrLf & "40" & vbTab & "950" & vbTab & "1000")
        Dim Doc As Word.Document = New Word.Application().Documents.Add()
        Dim Part As New ForceForm.Part3(Size) With {.GroupID = {1}, .PreStressID = {1}, .StressID = StressID}
        Call New ForceForm.AddPart3(Doc, Part, New FormSet.ShowMsg(New Panel)).AddWord2(Nothing)
        Return Doc.Content.Text
    End Function
End Class
