''' <summary>Strings that the program puts to its files keep their Chinese text (012_Maths FileStrings, under Mono).</summary>
Public Class FileStringTests

    ''' <summary>SetDWG writes a Chinese font name as a Chinese Windows does (VarType 8, byte count, GB2312 bytes) and reads it back.</summary>
    <Fact>
    Public Sub SetDwgKeepsChineseFontName()
        Dim Back As New SystemData.SetDWG(SysFormTests.NewUserPath())
        Dim A(22) As String
        For i = 0 To 22 : A(i) = CStr(i + 1) : Next
        A(16) = "宋体ab"
        Back.Write(A)
        Back.Input()
        Assert.Equal("宋体ab", Back.FontFile)
        Dim Bytes As Byte() = IO.File.ReadAllBytes(Back.fName.Replace("\", "/"))
        Assert.Contains("08-00-06-00-CB-CE-CC-E5-61-62", BitConverter.ToString(Bytes))
    End Sub
End Class
