Public Class Method

    ''' <summary>
    ''' Returns a full path for a new drawing file under the user's local folder, creating that
    ''' folder first if it is missing; the file itself is not created here, so the name stays free
    ''' only until something writes it.
    ''' </summary>
    Public Shared Function GetDxfFileName(ByVal UserID As String) As String

        Dim strLocalDir = UserID & LocationSet.Local_Dxf_FileDir
        If System.IO.Directory.Exists(strLocalDir) = False Then
            My.Computer.FileSystem.CreateDirectory(strLocalDir)
        End If

        Dim strLocal As String
        Dim i As Integer
        ' i starts at zero, so the first candidate ends in 1; the counter rises until a candidate
        ' does not yet exist, e.g. with files numbered 1 and 2 already present the result uses 3.
        Do
            i = i + 1
            strLocal = strLocalDir & CAD_NULL & i & TXT
        Loop While System.IO.File.Exists(strLocal) = True
        Return strLocal

    End Function

    ''' <summary>
    ''' Fills the combo box with the names of the folders directly under Path, as returned by
    ''' GetDirName.
    ''' </summary>
    Public Shared Sub GetDir(ByVal Path As String, ByVal ComboBoxA As System.Windows.Forms.ComboBox, ByVal ShowFirstItem As Boolean)
        'Get Dir Name and add them into ComboBoxA


        Dim DirNameArr() As String
        Dim i As Integer

        ComboBoxA.Items.Clear()

        DirNameArr = Method.GetDirName(Path)

        ' With no subfolders the list stays empty and the edit text is cleared, so no stale folder
        ' name remains shown.
        If DirNameArr IsNot Nothing AndAlso DirNameArr.Length > 0 Then
            For i = 0 To UBound(DirNameArr)
                ComboBoxA.Items.Add(DirNameArr(i))
            Next
            If ShowFirstItem = True Then ComboBoxA.SelectedIndex = 0
        Else
            ComboBoxA.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' DirName is used only in the confirmation text; an empty DirName skips the question and
    ''' deletes straight away.
    ''' </summary>
    Public Shared Sub DeleteDir(ByVal Dir As String, ByVal DirName As String, ByRef DeleteFinished As Boolean)
        'Delete all the files in the directory 'Dir' as well as the directory

        Dim LocalDir As String
        DeleteFinished = False

        If Not DirName = "" Then
            LocalDir = DirName
            Dim strInfo As String
            Dim intText As MsgBoxResult
            strInfo = DeleteBeamMsg & LocalDir & DeleteConfirmMsg
            ' vbDefaultButton2 makes No the default button, so pressing Enter does not delete.
            intText = MsgBox(strInfo, vbYesNo + vbCritical + vbDefaultButton2, "Error!")
            If intText = vbNo Then Exit Sub
        End If

        ' DeleteFinished becomes True only when the folder existed and the delete raised no error;
        ' any exception is swallowed and leaves it False.
        Try
            If System.IO.Directory.Exists(Dir) Then
                My.Computer.FileSystem.DeleteDirectory(Dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                DeleteFinished = True
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Lists files in Path that match the wildcard and adds each name, cut at the CAD_NULL
    ''' separator, to the combo box.
    ''' </summary>
    Public Shared Sub GetFiles(ByVal Path As String, ByVal ParamArrayWildCards As String, ByVal ComboBoxA As System.Windows.Forms.ComboBox, ByVal ShowFirst As Boolean)
        'Retrieves File Names and Adds to to ComboBoxDrz

        Dim FileNameArr() As String
        Dim FileName As String
        Dim LenA As Integer
        Dim i As Integer

        If Path = "" Then Exit Sub
        If ComboBoxA Is Nothing Then Exit Sub

        ComboBoxA.Items.Clear()
        On Error Resume Next
        FileNameArr = System.IO.Directory.GetFiles(Path, ParamArrayWildCards)

        If FileNameArr IsNot Nothing AndAlso FileNameArr.Length > 0 Then

            For i = 0 To UBound(FileNameArr)

                ' Removes Path and the one character after it, so Path must be given without a
                ' trailing separator; e.g. Path "C:\B" and file "C:\B\x.txt" give LenA 6 and keep
                ' the last 5 characters, "x.txt".
                LenA = Len(FileNameArr(i)) - Len(Path)
                FileName = Right(FileNameArr(i), LenA - 1)

                FileName = CutFileSuffix(FileName)

                ' Names that hold no separator come back empty from CutFileSuffix and are left
                ' out.
                If FileName <> "" Then ComboBoxA.Items.Add(FileName)

            Next
            If ShowFirst = True Then ComboBoxA.SelectedIndex = 0

        Else
            ComboBoxA.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Same filling rule as GetDir, but from an array the caller already has; CutSuffix lets
    ''' callers pass either full file names or names that are already cut.
    ''' </summary>
    Public Shared Sub AddItems(ByVal Files() As String, ByRef ComboBoxA As System.Windows.Forms.ComboBox, ByVal CutSuffix As Boolean, ByVal ShowFirst As Boolean)

        Dim i As Integer
        Dim itemA As String

        ComboBoxA.Items.Clear()

        ' A Nothing or empty array leaves the list cleared, without touching the edit text.
        If Files Is Nothing OrElse Files.Length = 0 Then

        Else
            For i = 0 To UBound(Files)
                If CutSuffix Then
                    itemA = CutFileSuffix(Files(i))
                Else
                    itemA = Files(i)
                End If
                ComboBoxA.Items.Add(itemA)
            Next

            If ShowFirst = True Then ComboBoxA.SelectedIndex = 0

        End If

    End Sub

    ''' <summary>
    ''' Returns the text before the first dot, e.g. "23.dxf" gives "23"; a name without a dot gives
    ''' an empty string, and an empty name gives Nothing.
    ''' </summary>
    Public Shared Function GetFileID(ByVal FileName As String) As String
        'remove the 1.dxf to remain the FileID

        Dim i As Integer
        Dim FileID As String
        Dim strTemp As Char

        If FileName = "" Then
            GetFileID = Nothing
            Exit Function
        End If

        FileID = ""
        For i = 1 To Len(FileName)
            strTemp = Mid(FileName, i, 1)
            If strTemp = "." Then
                FileID = Left(FileName, i - 1)
                Exit For
            End If
        Next

        GetFileID = FileID

    End Function

    ''' <summary>
    ''' Function form of GetFiles: it cuts the names the same way but returns them instead of
    ''' showing them.
    ''' </summary>
    Public Shared Function GetFiles(ByVal Path As String, ByVal ParamArrayWildCards As String) As String()
        'Considering that file names may contain /\ , e.g 23/1

        Dim AllFilesArr() As String
        Dim FilesArr() As String
        Dim FileName As String
        Dim LenA As Integer
        Dim i As Integer
        Dim pointer As Integer

        On Error Resume Next

        FilesArr = Nothing
        ' Callers write the pattern as "\*.OSEC"; Mono takes a pattern only without the leading "\".
        AllFilesArr = System.IO.Directory.GetFiles(Path, ParamArrayWildCards.TrimStart("\"c))

        If AllFilesArr IsNot Nothing AndAlso AllFilesArr.Length > 0 Then

            ' The array is sized for every file, filled from the front with the names that
            ' survive, then trimmed to pointer entries; if none survive, the result is Nothing
            ' rather than an empty array.
            ReDim FilesArr(UBound(AllFilesArr))
            pointer = 0

            For i = 0 To UBound(AllFilesArr)

                LenA = Len(AllFilesArr(i)) - Len(Path)
                FileName = Right(AllFilesArr(i), LenA - 1)

                FileName = CutFileSuffix(FileName)

                If FileName <> "" Then
                    FilesArr(pointer) = FileName
                    pointer = pointer + 1
                End If

            Next

        End If

        If pointer > 0 Then
            ReDim Preserve FilesArr(pointer - 1)
        Else
            FilesArr = Nothing
        End If


        GetFiles = FilesArr

    End Function

    ''' <summary>
    ''' Keeps the text before the first CAD_NULL character; a name without that character yields an
    ''' empty string, which the list builders treat as skip.
    ''' </summary>
    Public Shared Function CutFileSuffix(ByVal FileName As String) As String
        'remove the 1.dxf and only remain the FileIndex

        Dim i As Integer
        Dim FileIndex As String
        Dim strTemp As Char
        Dim pointer As Integer

        If FileName = "" Then
            CutFileSuffix = Nothing
            Exit Function
        End If

        FileIndex = ""
        For i = 1 To Len(FileName)
            strTemp = Mid(FileName, i, 1)
            If strTemp = "." Then
                pointer = i
                FileIndex = Left(FileName, i - 1)
                Exit For
            End If
        Next

        CutFileSuffix = FileIndex

    End Function

    ''' <summary>
    ''' Deletes up to three files that share the stem Dir, CAD_NULL, FileIndex and differ only in
    ''' suffix; empty optional suffixes are skipped.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal Dir As String, ByVal FileIndex As String, ByVal Suffix As String, _
                                 Optional ByVal Suffix1 As String = "", Optional ByVal Suffix2 As String = "", Optional ByVal Ask As Boolean = True)
        'Delete the file specified

        Dim FileA As String
        Dim strInfo As String
        Dim intText As MsgBoxResult


        ' Ask set to False deletes without a prompt; otherwise No is the default button, as in
        ' DeleteDir.
        If Ask = True Then
            strInfo = CautionMsg & FileIndex
            intText = MsgBox(strInfo, vbYesNo + vbCritical + vbDefaultButton2, "Error")
            If intText = vbNo Then Exit Sub
        End If

        ' Missing files are passed over; an error on one delete ends the routine silently, so the
        ' later suffixes are not tried.
        Try
            FileA = Dir & CAD_NULL & FileIndex & Suffix
            If System.IO.File.Exists(FileA) = True Then System.IO.File.Delete(FileA)

            If Suffix1 <> "" Then
                FileA = Dir & CAD_NULL & FileIndex & Suffix1
                If System.IO.File.Exists(FileA) = True Then System.IO.File.Delete(FileA)
            End If

            If Suffix2 <> "" Then
                FileA = Dir & CAD_NULL & FileIndex & Suffix2
                If System.IO.File.Exists(FileA) = True Then System.IO.File.Delete(FileA)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' In this overload FileIndex is the complete path of the single file to delete.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal FileIndex As String, Optional ByVal Ask As Boolean = True)

        Dim FileName As String
        Dim strInfo As String
        Dim intText As MsgBoxResult

        If Ask = True Then
            FileName = CutFileSuffix(FileIndex)
            strInfo = CautionMsg & FileIndex
            intText = MsgBox(strInfo, vbYesNo + vbCritical + vbDefaultButton2, "Error")
            If intText = vbNo Then Exit Sub
        End If

        Try
            If System.IO.File.Exists(FileIndex) = True Then System.IO.File.Delete(FileIndex)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the bare names, not full paths, of the folders directly under ItemPath.
    ''' </summary>
    Public Shared Function GetDirName(ByVal ItemPath As String) As String()
        'Retrieves All Directory Names Under ItemPath
        Dim DirNameArr() As String

        On Error Resume Next

        Dim di As New System.IO.DirectoryInfo(ItemPath)
        Dim diArr As System.IO.DirectoryInfo() = di.GetDirectories()

        ReDim DirNameArr(UBound(diArr))
        Dim i As Integer
        For i = 0 To UBound(diArr)
            DirNameArr(i) = diArr(i).Name
        Next

        GetDirName = DirNameArr

    End Function

    ''' <summary>
    ''' Unlike GetDir, this takes folder names that were already collected, so the caller chooses
    ''' where they come from.
    ''' </summary>
    Public Shared Sub AddComboboxDir(ByVal Dir() As String, ByVal ShowFirstItem As Boolean, ByVal ComboBoxDir As System.Windows.Forms.ComboBox)
        'Add All the Directory Names under 'Dir' to the CombBoxDir

        Dim i As Integer

        On Error Resume Next

        ComboBoxDir.Items.Clear()

        If Dir IsNot Nothing AndAlso Dir.Length > 0 Then
            For i = 0 To UBound(Dir)
                ComboBoxDir.Items.Add(Dir(i))
            Next

            If ShowFirstItem = True Then ComboBoxDir.SelectedIndex = 0

        Else
            ComboBoxDir.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Splits FileName at its first CAD_NULL into the part before it (BeamDir) and the part after
    ''' it (BeamID); e.g. "A", then the separator, then "7" gives pointer 2, BeamDir "A" and BeamID
    ''' "7".
    ''' </summary>
    Public Shared Sub GetBeamDirID(ByVal FileName As String, ByRef BeamDir As String, ByRef BeamID As String)
        'Extract the Beamdir and the Beam ID from FileName

        Dim i As Integer
        Dim strTemp As Char
        Dim pointer As Integer

        pointer = 0
        If FileName <> "" Then
            For i = 1 To Len(FileName)
                strTemp = Mid(FileName, i, 1)
                If strTemp = CAD_NULL Then
                    pointer = i
                    Exit For
                End If
            Next
        End If

        ' When the separator is missing or sits at position 1, both outputs are set to empty
        ' strings, so callers never get a half result.
        If pointer > 1 Then
            BeamDir = Left(FileName, pointer - 1)
            BeamID = Right(FileName, Len(FileName) - pointer)
        Else
            BeamDir = ""
            BeamID = ""
        End If

    End Sub

End Class
