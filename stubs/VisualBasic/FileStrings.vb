' Stand-in for four members of the Visual Basic run-time (Microsoft.VisualBasic.FileSystem): FilePutObject,
' FileGetObject, FilePut and FileGet, only the overloads the program calls. Mono's run-time writes Chinese text
' as "?" bytes; here strings are written and read as GB2312 (code page 936) bytes, as a Chinese Windows does, in
' the run-time's layout (FilePutObject: VarType 8, Int16 byte count, bytes; FilePut: the bytes alone). Every
' other value passes straight to FileSystem. The run-time keeps file numbers per calling assembly, so every
' part compiles its own Friend copy (Directory.Build.props); in the Global namespace, the part's unqualified
' calls find it before the project's Microsoft.VisualBasic import.
Namespace Global
    Module FileStrings
        ReadOnly GB2312 As System.Text.Encoding = System.Text.Encoding.GetEncoding(936)

        Public Sub FilePutObject(ByVal FileNumber As Integer, ByVal Value As Object, Optional ByVal RecordNumber As Long = -1)
            If Not TypeOf Value Is String Then Microsoft.VisualBasic.FileSystem.FilePutObject(FileNumber, Value, RecordNumber) : Return
            Dim Bytes As Byte() = GB2312.GetBytes(CStr(Value))
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, System.BitConverter.GetBytes(8S).Concat(System.BitConverter.GetBytes(CShort(Bytes.Length))).Concat(Bytes).ToArray(), RecordNumber)
        End Sub

        Public Sub FileGetObject(ByVal FileNumber As Integer, ByRef Value As Object, Optional ByVal RecordNumber As Long = -1)
            Dim Descriptor As Short : Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Descriptor, RecordNumber)
            If Descriptor <> 8 Then
                Microsoft.VisualBasic.FileSystem.Seek(FileNumber, Microsoft.VisualBasic.FileSystem.Seek(FileNumber) - 2)
                Microsoft.VisualBasic.FileSystem.FileGetObject(FileNumber, Value) : Return
            End If
            Dim Length As Short : Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Length)
            Dim Bytes(Length - 1) As Byte : Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Bytes)
            Value = GB2312.GetString(Bytes)
        End Sub

        Public Sub FilePut(ByVal FileNumber As Integer, ByVal Value As String)
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, GB2312.GetBytes(If(Value, "")))
        End Sub

        Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As String)
            Dim Bytes(GB2312.GetByteCount(If(Value, "")) - 1) As Byte : Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Bytes)
            Value = GB2312.GetString(Bytes)
        End Sub

        Public Sub FilePut(ByVal FileNumber As Integer, ByVal Value As Short)
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, Value)
        End Sub
        Public Sub FilePut(ByVal FileNumber As Integer, ByVal Value As Integer)
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, Value)
        End Sub
        Public Sub FilePut(ByVal FileNumber As Integer, ByVal Value As Double)
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, Value)
        End Sub
        Public Sub FilePut(ByVal FileNumber As Integer, ByVal Value As Boolean)
            Microsoft.VisualBasic.FileSystem.FilePut(FileNumber, Value)
        End Sub
        Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As Short)
            Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Value)
        End Sub
        Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As Integer)
            Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Value)
        End Sub
        Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As Double)
            Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Value)
        End Sub
        Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As Boolean)
            Microsoft.VisualBasic.FileSystem.FileGet(FileNumber, Value)
        End Sub
    End Module
End Namespace
