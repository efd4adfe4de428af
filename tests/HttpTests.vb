''' <summary>The client's file transfer (Http.HttpTool) against the server stand-in.</summary>
<Collection("Server")>
Public Class HttpTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    <Fact>
    Public Sub UploadedFileComesBackByteForByte()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Data(70000) As Byte
        Call New Random(7).NextBytes(Data)
        IO.File.WriteAllBytes(IO.Path.Combine(Dir, "a.bin"), Data)

        Http.HttpTool.PostFile(IO.Path.Combine(Dir, "a.bin"), "demo\钢梁\a+b%.bin")
        Http.HttpTool.downFile("demo\钢梁\a+b%.bin", Dir & "\back\b.bin")

        Assert.Equal(Data, IO.File.ReadAllBytes(IO.Path.Combine(Dir, "back", "b.bin")))
    End Sub

    <Fact>
    Public Sub MissingFileIsNotWritten()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Http.HttpTool.downFile("demo\none.bin", Dir & "\c.bin")
        Assert.False(IO.File.Exists(IO.Path.Combine(Dir, "c.bin")))
    End Sub

    ''' <summary>Packing keeps files that lie in a subfolder with a dash in its name, and leaves their names on disk (Http.DataDeCompress).</summary>
    <Fact>
    Public Sub PackageKeepsDashedSubfolders()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "src", "P-1"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "src", "P-1", "a-b.txt"), "pier")

        Assert.True(Http.DataDeCompress.PackageFolder(IO.Path.Combine(Dir, "src"), IO.Path.Combine(Dir, "p.zip"), True))
        Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "out"), IO.Path.Combine(Dir, "p.zip"), True)

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "out", "P-1", "a-b.txt")))
        ' The packed files keep their names on disk.
        Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "src", "P-1", "a-b.txt")))
    End Sub

    ''' <summary>A dashed folder under a dashed parent is packed; only its own name is encoded, and only in the package.</summary>
    <Fact>
    Public Sub PackageFolderUnderDashedParent()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "P-1")
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "ID-1"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "ID-1", "a.txt"), "pier")

        Assert.True(Http.DataDeCompress.PackageFolder(IO.Path.Combine(Dir, "ID-1"), IO.Path.Combine(Dir, "p.zip"), True))
        Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "out"), IO.Path.Combine(Dir, "p.zip"), True)

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "out", "a.txt")))
        ' The packed folder keeps its name on disk.
        Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "ID-1", "a.txt")))
    End Sub

    ''' <summary>Unpacking into a folder whose name holds _x002D_ decodes only the file's name.</summary>
    <Fact>
    Public Sub UncompressIntoEncodedFolder()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "src"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "src", "a-b.txt"), "pier")

        Assert.True(Http.DataDeCompress.PackageFolder(IO.Path.Combine(Dir, "src"), IO.Path.Combine(Dir, "p.zip"), True))
        Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "ID_x002D_1"), IO.Path.Combine(Dir, "p.zip"), True)

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "ID_x002D_1", "a-b.txt")))
    End Sub

    ''' <summary>Unpacking again into a folder that already holds the dashed files replaces them.</summary>
    <Fact>
    Public Sub UncompressAgainReplacesDashedFiles()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "src"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "src", "a-b.txt"), "pier")
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "out"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "out", "a-b.txt"), "old")

        Assert.True(Http.DataDeCompress.PackageFolder(IO.Path.Combine(Dir, "src"), IO.Path.Combine(Dir, "p.zip"), True))
        Assert.True(Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "out"), IO.Path.Combine(Dir, "p.zip"), True))

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "out", "a-b.txt")))
    End Sub

End Class
