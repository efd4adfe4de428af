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

End Class
