Public Class Files
    ''' <summary>
    ''' Builds each path as Dir + "\" + FileIndex + suffix, so FileIndex is a bare name with no
    ''' extension and Dir has no trailing separator. All deletes share one Try, so if deleting the
    ''' first file throws, the Suffix1 and Suffix2 files are left in place. Missing files are
    ''' skipped without error.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal Dir As String, ByVal FileIndex As String, ByVal Suffix As String, Optional ByVal Suffix1 As String = "", Optional ByVal Suffix2 As String = "", Optional ByVal Ask As Boolean = True)
        ' The prompt defaults to No (DefaultButton2), so pressing Enter cancels. Passing Ask =
        ' False deletes without asking.
        If Ask = True Then
            Dim Cm = MsgBox("要删除" + FileIndex, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "确认删除")
            If Cm = MsgBoxResult.No Then Exit Sub
        End If
        Try
            Dim FilePath As String
            FilePath = Dir + "\" + FileIndex + Suffix
            If System.IO.File.Exists(FilePath) = True Then System.IO.File.Delete(FilePath)
            If Suffix1 <> "" Then
                FilePath = Dir + "\" + FileIndex + Suffix1
                If System.IO.File.Exists(FilePath) = True Then System.IO.File.Delete(FilePath)
            End If
            If Suffix2 <> "" Then
                FilePath = Dir + "\" + FileIndex + Suffix2
                If System.IO.File.Exists(FilePath) = True Then System.IO.File.Delete(FilePath)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes a whole folder after one confirmation. The files in it are deleted one by one, each
    ''' in its own Try, so a locked file does not stop the others. DeleteDirectory with
    ''' DeleteAllContents then removes whatever is left, including subfolders.
    ''' </summary>
    Public Shared Sub DeleteDir(ByVal Dir As String)
        Dim files() As String
        ' GetDirFiles returns bare names, or Nothing when the folder is missing or cannot be read.
        ' That is why each name is joined back onto Dir below.
        files = GetDirFiles(Dir, "*.*")
        Dim FilePath As String
        Dim i As Integer
        Dim Cm = MsgBox("要删除" + Dir, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "确认删除")
        If Cm = MsgBoxResult.No Then Exit Sub
        ' files.Length is used as a Boolean here, so any non-zero count counts as True.
        If Not files Is Nothing AndAlso files.Length Then
            For i = 0 To UBound(files)
                FilePath = Dir + "\" + files(i)
                Try
                    If System.IO.File.Exists(FilePath) = True Then System.IO.File.Delete(FilePath)
                Catch ex As Exception

                End Try
            Next
        End If

        Try
            If System.IO.Directory.Exists(Dir) = True Then My.Computer.FileSystem.DeleteDirectory(Dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Path is the parent folder and Dir is the child folder's name. Only that name appears in the
    ''' prompt, and the full path is built only after the user says Yes.
    ''' </summary>
    Public Shared Sub DeleteDir(ByVal Path As String, ByVal Dir As String)
        Dim files() As String
        Dim FilePath As String
        Dim i As Integer
        ' If Path already ends in "/" or "\", p keeps that character. Otherwise p becomes "\".
        Dim p As String = Right(Path, 1)
        If p <> "/" And p <> "\" Then p = "\"
        Dim Cm = MsgBox("要删除" + Dir, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "确认删除")
        If Cm = MsgBoxResult.No Then Exit Sub
        Dir = Path + p + Dir
        files = GetDirFiles(Dir, "*.*")
        If Not files Is Nothing AndAlso files.Length Then
            For i = 0 To UBound(files)
                FilePath = Dir + "\" + files(i)
                Try
                    If System.IO.File.Exists(FilePath) = True Then System.IO.File.Delete(FilePath)
                Catch ex As Exception

                End Try
            Next
        End If
        Try
            If System.IO.Directory.Exists(Dir) = True Then My.Computer.FileSystem.DeleteDirectory(Dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the part after the last backslash. For example, "C:\a\b\" is trimmed to "C:\a\b",
    ''' the last "\" is at position 5, and the result is "b". With no backslash, Flag stays 0 and
    ''' the whole string is returned.
    ''' </summary>
    Public Shared Function GetLastPath(ByVal PathName As String) As String
        If Right(PathName, 1) = "\" Then PathName = Left(PathName, Len(PathName) - 1)
        Dim ch As Char
        Dim Flag As Integer
        Dim i As Integer
        For i = 1 To Len(PathName)
            ch = Mid(PathName, i, 1)
            If (ch) = "\" Then Flag = i
        Next
        GetLastPath = Right(PathName, Len(PathName) - Flag)
    End Function

    ''' <summary>
    ''' Both values come back through ByRef. They stay unchanged if Array.GetLongLong returns False
    ''' or if the file is missing.
    ''' </summary>
    Public Shared Sub GetFilePath(ByRef ItemPath As String, ByRef ItemName As String)
        Dim Array As New Array
        If Array.GetLongLong() = False Then
            Exit Sub
        End If
        ' "\Setup.ini" is a rooted path, so it is looked up at the root of the current drive. File
        ' number 15 is fixed, and the file is closed before returning.
        If System.IO.File.Exists("\Setup.ini") Then
            FileSystem.FileOpen(15, "\Setup.ini", OpenMode.Input)
            Try
                ' The first line of the file is taken as ItemPath and the second as ItemName.
                ItemPath = FileSystem.LineInput(15)
                ItemName = FileSystem.LineInput(15)
            Finally
                FileSystem.FileClose(15)
            End Try
        Else
            MsgBox("指令文件不存在,请根据帮助说明添加指令文件!")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the parent folder of Mypath lists a subfolder whose full path equals
    ''' Mypath exactly. The match uses the same string form and ignores a trailing "\".
    ''' </summary>
    Public Shared Function SeekDir(ByVal Mypath As String) As Boolean
        On Error Resume Next
        Dim Flag As Short
        Dim ch As Char
        Dim i As Short
        Dim n As Short
        Dim temp As String
        Dim filename As String
        Dim DirName As String
        n = Len(Mypath)
        If Right(Mypath, 1) = "\" Then
            Mypath = Left(Mypath, n - 1)
        End If
        For i = 1 To n
            ch = Mid(Mypath, i, 1)
            If ch = "\" Then
                Flag = i
            End If
        Next
        ' DirName keeps the text up to and including the last backslash. For example, "C:\a\b"
        ' gives "C:\a\", which is the folder to enumerate.
        DirName = Left(Mypath, Flag)
        filename = FileSystem.Dir(DirName, FileAttribute.Directory)
        SeekDir = False
        n = 0
        n = Len(filename)
        While Not filename = vbNullString And n > 0
            ' Dir with the Directory attribute also returns plain files. Attribute value 16 is the
            ' Directory flag, so this test keeps folders only.
            If (FileSystem.GetAttr(DirName + filename) And FileAttribute.Directory) = 16 Then
                temp = DirName + filename
                If (temp) = Mypath Then
                    SeekDir = True
                    Exit Function
                End If
            End If
            filename = FileSystem.Dir()
        End While
    End Function

    ''' <summary>
    ''' Returns the bare names that match a Dir-style pattern such as "C:\p\*.dat", or Nothing when
    ''' none match. Names are gathered in a fixed buffer of 10001 slots, which is trimmed to the
    ''' count found.
    ''' </summary>
    Public Shared Function GetFiles(ByVal FileSpec As String) As String()
        Dim Nums As Integer
        Dim FileName As String
        Dim Names(10000) As String
        FileName = FileSystem.Dir(FileSpec, FileAttribute.Normal)
        Do While Len(FileName)
            If FileName <> "" Then
                Names(Nums) = FileName
                Nums = Nums + 1
                FileName = FileSystem.Dir()
            End If
        Loop
        If Nums > 0 Then
            ReDim Preserve Names(Nums - 1)
        Else
            Names = Nothing
        End If
        GetFiles = Names
    End Function

    ''' <summary>
    ''' Lists names like GetFiles does, then keeps only names longer than 8 characters with their
    ''' last 8 characters cut off. For example, a 12-character name yields its first 4 characters,
    ''' and an 8-character name is dropped. Returns Nothing when no name qualifies.
    ''' </summary>
    Public Shared Function GetFilesIndex(ByVal FileSpec As String) As String()
        Dim Nums As Integer
        Dim FileName As String
        Dim Names(10000) As String
        FileName = FileSystem.Dir(FileSpec, FileAttribute.Normal)
        Do While Len(FileName)
            If FileName <> "" Then
                Names(Nums) = FileName
                Nums = Nums + 1
                FileName = FileSystem.Dir()
            End If
        Loop
        If Nums > 0 Then
            ReDim Preserve Names(Nums - 1)
        End If
        ' When Nums is 0, this declares Index(-1), which is an empty array. The later test on i
        ' then returns Nothing.
        Dim Index(Nums - 1) As String
        Dim j As Integer
        Dim i As Integer
        If Nums > 0 Then
            For j = 0 To UBound(Names)
                If Len(Names(j)) > 8 Then
                    Index(i) = Mid(Names(j), 1, Len(Names(j)) - 8)
                    i = i + 1
                End If
            Next
        End If
        Dim Results() As String
        If i > 0 Then
            ReDim Preserve Index(i - 1)
            Results = Index
        Else
            Results = Nothing
        End If
        GetFilesIndex = Results
    End Function

    ''' <summary>
    ''' Returns file names without their folder part, or Nothing if the listing throws (for example,
    ''' when the folder is missing). DeleteDir relies on that Nothing.
    ''' </summary>
    Public Shared Function GetDirFiles(ByVal Path As String, ByVal SearchPattern As String) As String()
        Dim Ret() As String = Nothing
        Try
            Ret = System.IO.Directory.GetFiles(Path, SearchPattern)
        Catch ex As Exception

        End Try
        If Ret Is Nothing = False Then
            For i = 0 To UBound(Ret)
                Ret(i) = GetLastPath(Ret(i))
            Next
        End If
        GetDirFiles = Ret
    End Function

    ''' <summary>
    ''' Path must end with a separator, because subfolder names are appended to it directly. Each
    ''' candidate found by Dir is kept only if it is a folder and SeekDir confirms it. Returns the
    ''' names, or Nothing when there are none.
    ''' </summary>
    Public Shared Function GetDir(ByVal Path As String) As String()
        Dim pathSpec As String
        Dim Res() As String
        Dim Nums As Integer
        Dim Flag As Boolean
        Dim Dir As String
        Res = Nothing
        ReDim Res(10000)
        pathSpec = FileSystem.Dir(Path, FileAttribute.Directory)
        While Not (pathSpec = vbNullString Or pathSpec = Nothing)
            If (FileSystem.GetAttr(Path + pathSpec) And FileAttribute.Directory) = 16 Then
                Dir = Path + pathSpec
                Flag = SeekDir(Dir)
                If Flag = True Then
                    Res(Nums) = pathSpec
                    Nums = Nums + 1
                End If
            End If
            pathSpec = FileSystem.Dir()
        End While
        If Nums > 0 Then
            ReDim Preserve Res(Nums - 1)
        Else
            Res = Nothing
        End If
        GetDir = Res
    End Function

    ''' <summary>
    ''' Returns the names of the immediate subfolders of ItemPath. On Error Resume Next means a
    ''' missing folder does not raise an error to the caller.
    ''' </summary>
    Public Shared Function GetDirString(ByVal ItemPath As String) As String()
        On Error Resume Next
        Dim DirInfos As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(ItemPath)
        Dim dDirs As System.IO.DirectoryInfo() = DirInfos.GetDirectories
        Dim DirsName(UBound(dDirs)) As String
        For i As Integer = 0 To UBound(dDirs)
            DirsName(i) = dDirs(i).Name
        Next
        GetDirString = DirsName
    End Function

    ''' <summary>
    ''' Creates UserID\DXF if needed, then returns the first DXFn.dxf name that does not exist yet,
    ''' counting from 1. For example, if DXF1.dxf and DXF3.dxf exist, the result is DXF2.dxf. The
    ''' file itself is not created.
    ''' </summary>
    Public Shared Function GetDxfFileName(ByVal UserID As String) As String
        Dim DirPath = UserID + "\DXF"
        Dim NewPath As String
        Dim Flag As Boolean
        Flag = System.IO.Directory.Exists(DirPath)
        If Flag = False Then My.Computer.FileSystem.CreateDirectory(DirPath)
        Dim i As Integer
        Do
            i = i + 1
            NewPath = DirPath + "\" + "DXF" + CStr(i) + ".dxf"
            Flag = System.IO.File.Exists(NewPath)
        Loop While Flag = True
        GetDxfFileName = NewPath
    End Function

    ''' <summary>
    ''' Refills the combo box with the subfolder names of Path. When there are none, the list is
    ''' left empty and its text is blanked.
    ''' </summary>
    Public Shared Sub GetDir(ByVal Path As String, ByVal ComboBoxA As System.Windows.Forms.ComboBox, ByVal ShowFirstItem As Boolean)
        ComboBoxA.Items.Clear()
        Dim dss() As String
        dss = GetDirName(Path)
        If dss Is Nothing = False AndAlso dss.Length > 0 Then
            For i = 0 To UBound(dss)
                ComboBoxA.Items.Add(dss(i))
            Next
            If ShowFirstItem = True Then
                ComboBoxA.SelectedIndex = 0
            End If
        Else
            ComboBoxA.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A blank DirName skips the confirmation prompt. DeleteFinished becomes True only when the
    ''' folder existed and DeleteDirectory did not throw.
    ''' </summary>
    Public Shared Sub DeleteDir(ByVal Dir As String, ByVal DirName As String, ByRef DeleteFinished As Boolean)
        DeleteFinished = False
        If DirName <> "" Then
            Dim MDirName = DirName
            Dim Cm = MsgBox("要删除" + MDirName + "", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "确认删除")
            If Cm = MsgBoxResult.No Then Exit Sub
        End If
        Try
            If System.IO.Directory.Exists(Dir) = True Then
                My.Computer.FileSystem.DeleteDirectory(Dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                DeleteFinished = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Path must not end with a separator. Right(..., l - 1) drops Path plus one separator
    ''' character. For example, Path "C:\p" and file "C:\p\a.dxf" give l = 6, then "a.dxf", then
    ''' "a". Names without a dot come back empty from CutFileSuffix and are not added.
    ''' </summary>
    Public Shared Sub GetFiles(ByVal Path As String, ByVal ParamArrayWildCards As String, ByVal ComboBoxA As System.Windows.Forms.ComboBox, ByVal ShowFirst As Boolean)
        If ComboBoxA Is Nothing Then Exit Sub
        ComboBoxA.Items.Clear()
        On Error Resume Next
        Dim ss() As String
        ss = System.IO.Directory.GetFiles(Path, ParamArrayWildCards)
        If ss Is Nothing = False AndAlso ss.Length > 0 Then
            Dim l As Integer
            Dim s1 As String
            For i = 0 To UBound(ss)
                l = Len(ss(i)) - Len(Path)
                s1 = Right(ss(i), l - 1)
                s1 = CutFileSuffix(s1)
                If s1 <> "" Then ComboBoxA.Items.Add(s1)
            Next
            If ShowFirst = True Then ComboBoxA.SelectedIndex = 0
        Else
            ComboBoxA.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The list is cleared before the input is checked, so a Nothing or empty array leaves the
    ''' combo box empty.
    ''' </summary>
    Public Shared Sub AddItems(ByVal Files() As String, ByRef ComboBoxA As System.Windows.Forms.ComboBox, ByVal CutSuffix As Boolean, ByVal ShowFirst As Boolean)
        ComboBoxA.Items.Clear()
        If Files Is Nothing Then Exit Sub
        If Files.Length = 0 Then Exit Sub
        Dim fl As String
        For i As Integer = 0 To UBound(Files)
            If CutSuffix = True Then
                fl = CutFileSuffix(Files(i))
            Else
                fl = Files(i)
            End If
            ComboBoxA.Items.Add(fl)
        Next
        If ShowFirst = True Then
            ComboBoxA.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the text before the first dot. "a.b.dxf" gives "a", a name with no dot gives "", and
    ''' an empty input returns Nothing.
    ''' </summary>
    Public Shared Function GetFileID(ByVal FileName As String) As String
        If FileName = "" Then Exit Function
        Dim ch As Char
        Dim Res As String = ""
        For i = 1 To Len(FileName)
            ch = Mid(FileName, i, 1)
            If (ch) = "." Then
                Res = Left(FileName, i - 1)
                Exit For
            End If
        Next
        Return Res
    End Function

    ''' <summary>
    ''' Works the same way as the combo-box overload above, but returns the trimmed names as an
    ''' array. Returns Nothing when nothing is left after trimming.
    ''' </summary>
    Public Shared Function GetFiles(ByVal Path As String, ByVal ParamArrayWildCards As String) As String()
        On Error Resume Next
        Dim ss() As String
        Dim rs() As String = Nothing
        ss = System.IO.Directory.GetFiles(Path, ParamArrayWildCards)
        Dim rsN As Integer
        If ss Is Nothing = False AndAlso ss.Length Then
            ReDim rs(UBound(ss))
            rsN = 0
            Dim l As Integer
            Dim s1 As String
            Dim i As Integer
            For i = 0 To UBound(ss)
                l = Len(ss(i)) - Len(Path)
                s1 = Right(ss(i), l - 1)
                s1 = CutFileSuffix(s1)
                If s1 <> "" Then
                    rs(rsN) = s1
                    rsN = rsN + 1
                End If
            Next
        End If
        If rsN > 0 Then
            ReDim Preserve rs(rsN - 1)
        Else
            rs = Nothing
        End If
        GetFiles = rs
    End Function

    ''' <summary>
    ''' Cuts at the first dot, not the last. For example, "k1.v2.dat" gives "k1". A name with no dot
    ''' gives "", which callers use to skip that name. An empty input returns Nothing.
    ''' </summary>
    Public Shared Function CutFileSuffix(ByVal FileName As String) As String
        If FileName = "" Then Exit Function
        Dim ch As Char
        Dim Flag As Integer
        Dim Res As String = ""
        For i = 1 To Len(FileName)
            ch = Mid(FileName, i, 1)
            If (ch) = "." Then
                Flag = i
                Res = Left(FileName, i - 1)
                Exit For
            End If
        Next
        Return Res
    End Function

    ''' <summary>
    ''' FileIndex is a full path including the extension. The prompt shows that whole path.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal FileIndex As String, Optional ByVal Ask As Boolean = True)
        If Ask = True Then
            Dim FileName = CutFileSuffix(FileIndex)
            Dim Cm = MsgBox("要删除" + FileIndex, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "确认删除")
            If Cm = MsgBoxResult.No Then Exit Sub
        End If
        Try
            If System.IO.File.Exists(FileIndex) = True Then System.IO.File.Delete(FileIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the same result as GetDirString. This is the version the combo-box GetDir uses.
    ''' </summary>
    Public Shared Function GetDirName(ByVal ItemPath As String) As String()
        On Error Resume Next
        Dim DirInfos As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(ItemPath)
        Dim dDirs As System.IO.DirectoryInfo() = DirInfos.GetDirectories
        Dim DirsName(UBound(dDirs)) As String
        For i As Integer = 0 To UBound(dDirs)
            DirsName(i) = dDirs(i).Name
        Next
        GetDirName = DirsName
    End Function

    ''' <summary>
    ''' Fills the combo box from an array that is already built. A Nothing or empty array leaves the
    ''' box empty with blank text.
    ''' </summary>
    Public Shared Sub AddComboboxDir(ByVal Dir() As String, ByVal ShowFirstItem As Boolean, ByVal ComboBoxDir As System.Windows.Forms.ComboBox)
        ComboBoxDir.Items.Clear()
        If Dir Is Nothing = False AndAlso Dir.Length > 0 Then
            For i As Integer = 0 To UBound(Dir)
                ComboBoxDir.Items.Add(Dir(i))
            Next
            If ShowFirstItem = True Then ComboBoxDir.SelectedIndex = 0
        Else
            ComboBoxDir.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Splits at the first backslash. For example, "B1\K3.dat" gives BeamDir "B1" and BeamID
    ''' "K3.dat". No backslash, or a backslash only as the first character, sets both outputs to "".
    ''' </summary>
    Public Shared Sub GetBeamDirID(ByVal FileName As String, ByRef BeamDir As String, ByRef BeamID As String)
        Dim ch As Char
        Dim Flag As Integer = 0
        If FileName <> "" Then
            For i = 1 To Len(FileName)
                ch = Mid(FileName, i, 1)
                If (ch) = "\" Then
                    Flag = i
                    Exit For
                End If
            Next
        End If
        If Flag > 1 Then
            BeamDir = Left(FileName, Flag - 1)
            BeamID = Right(FileName, Len(FileName) - Flag)
        Else
            BeamDir = ""
            BeamID = ""
        End If
    End Sub

End Class
