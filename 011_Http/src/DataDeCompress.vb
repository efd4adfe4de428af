Imports System.IO
Imports System.IO.Packaging
Imports System.Web

''' <summary>
''' Packs a folder tree into a package file and unpacks it again, encoding dashes as _x002D_ on
''' the way in and decoding them on the way out.
''' </summary>
Public Class DataDeCompress
    ''' <summary>
    ''' Returns False without an exception only when the package file does not exist. Otherwise
    ''' it creates the target folder, extracts every part, and wraps any failure in an exception
    ''' naming the package. Parts written before a failure stay on disk.
    ''' </summary>
    Public Shared Function UncompressFile(ByVal folderName As String, ByVal compressedFileName As String, ByVal overrideExisting As Boolean) As Boolean
        Dim Success As Boolean = False
        Try
            If Not File.Exists(compressedFileName) Then
                Return Success
            End If

            Dim dirinfo As New DirectoryInfo(folderName)
            If Not dirinfo.Exists Then
                dirinfo.Create()
            End If

            Using zipPackage As Package = Package.Open(compressedFileName, FileMode.Open, FileAccess.Read)

                For Each part As PackagePart In zipPackage.GetParts
                    ExtractPart(part, folderName, overrideExisting)
                Next

            End Using

            Success = True
        Catch ex As Exception
            Throw New Exception("Error Uncompressing: " & compressedFileName, ex)
        End Try

        Return Success

    End Function

    Private Shared Sub ExtractPart(ByVal part As PackagePart, ByVal folderName As String, ByVal overrideExisting As Boolean)
        ' The part URI is URL-decoded and backslashes become forward slashes, so
        ' "/sub/a%20b.txt" becomes "/sub/a b.txt".
        Dim uncompressedFileName As String = System.Web.HttpUtility.UrlDecode(part.Uri.ToString()).Replace("\"c, "/"c)
        ' The _x0020_ marker is turned back into a space only when the part URI contains a
        ' dot.
        If part.Uri.ToString().Contains(".") Then
            uncompressedFileName = uncompressedFileName.Replace("_x0020_", " ")
        End If

        ' The part name already starts with a slash, so "C:\out" plus "/sub/a.txt" gives
        ' "C:\out/sub/a.txt".
        Dim fullFileName As String = folderName + uncompressedFileName
        ' A part whose resolved path leaves the target folder stops the whole extraction.
        ' UncompressFile then wraps that error.
        If Not IsInsideFolder(folderName, fullFileName) Then
            Throw New IOException("Package part lies outside the target folder: " & part.Uri.ToString())
        End If
        Dim dirName As String = Path.GetDirectoryName(fullFileName)

        If Not Directory.Exists(Path.GetDirectoryName(fullFileName)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(fullFileName))
        End If

        ' The directory has already been created by this point. An existing file, under its
        ' encoded or its dashed name, is left untouched and no dash renaming is done for it.
        If Not overrideExisting AndAlso (File.Exists(fullFileName) OrElse File.Exists(Path.Combine(dirName, Path.GetFileName(fullFileName).Replace("_x002D_", "-")))) Then
            Return
        End If

        Using outStream = New FileStream(fullFileName, FileMode.Create)
            part.GetStream().CopyTo(outStream)
        End Using

        ' The file is written under its encoded name first, then renamed so each _x002D_
        ' becomes a dash; a file already under the dashed name is replaced.
        If Path.GetFileName(fullFileName).Contains("_x002D_") Then
            Dim newname = Path.Combine(Path.GetDirectoryName(fullFileName), Path.GetFileName(fullFileName).Replace("_x002D_", "-"))
            If File.Exists(newname) Then File.Delete(newname)
            File.Move(fullFileName, newname)
        End If

    End Sub

    ''' <summary>
    ''' Both paths are resolved to full paths first. A trailing separator is added so that
    ''' "C:\out" does not match "C:\outside\x.txt". The comparison ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal folderName As String, ByVal fileName As String) As Boolean
        Dim basePath As String = Path.GetFullPath(folderName)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If
        Dim targetPath As String = Path.GetFullPath(fileName)
        Return targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Works on the source in place: the folder and any file with a dash in its name (a subfolder
    ''' keeps its name) are renamed on disk to the _x002D_ form and are not renamed back. Returns False if the
    ''' folder is missing or the package exists and overrideExisting is False.
    ''' </summary>
    Public Shared Function PackageFolder(ByVal folderName As String, ByVal compressedFileName As String, ByVal overrideExisting As Boolean) As Boolean
        ' A trailing backslash would otherwise stay in the prefix that is later stripped from
        ' each directory path.
        If folderName.EndsWith("\") Then
            folderName = folderName.Remove(folderName.Length - 1)
        End If

        ' Dashes are encoded on disk while packing; the folder and its files get their names back after.
        Dim givenName As String = ""
        If Path.GetFileName(folderName).Contains("-") Then
            givenName = folderName
            Dim newname = Path.Combine(Path.GetDirectoryName(folderName), Path.GetFileName(folderName).Replace("-", "_x002D_"))
            If Directory.Exists(newname) Then
                ' Any folder already holding the encoded name is deleted with all its contents
                ' before the move.
                Directory.Delete(newname, True)
            End If

            Directory.Move(folderName, newname)
            folderName = newname
        End If

        Dim success As Boolean = False
        If Not Directory.Exists(folderName) Then
            Return success
        End If
        ' The file paths below come back normalised ("\\" and, under Mono, "\" as "/"), so the folder is too.
        folderName = Path.GetFullPath(folderName)

        If Not overrideExisting AndAlso File.Exists(compressedFileName) Then
            Return success
        End If

        Dim relFilePath = ""
        Dim newRelName = ""
        Try

            Using zipPackage As Package = Package.Open(compressedFileName, FileMode.Create)

                For Each filePath As String In Directory.EnumerateFiles(folderName, "*.*", SearchOption.AllDirectories)

                    If Path.GetFileName(filePath).Contains("-") Then
                        newRelName = Path.Combine(Path.GetDirectoryName(filePath), Path.GetFileName(filePath).Replace("-", "_x002D_"))
                        File.Move(filePath, newRelName)
                    Else
                        newRelName = filePath
                    End If

                    ' For folder "C:\data" and file "C:\data\sub\a.txt" this builds
                    ' "\sub\/a.txt". A file directly in the folder gives "\/a.txt".
                    relFilePath = Path.GetDirectoryName(newRelName).Replace(folderName, String.Empty) & "\/" & Path.GetFileName(newRelName)

                    Dim fileUri As Uri = System.IO.Packaging.PackUriHelper.CreatePartUri(New Uri(relFilePath, UriKind.Relative))

                    ' When two files map to the same part URI, the first one packed wins.
                    If zipPackage.PartExists(fileUri) Then
                        Continue For
                    End If

                    ' Parts get an empty content type and maximum compression.
                    Dim part As PackagePart = zipPackage.CreatePart(fileUri, "", CompressionOption.Maximum)

                    Using stream = New FileStream(newRelName, FileMode.Open, FileAccess.Read)
                        stream.CopyTo(part.GetStream())
                    End Using
                    If newRelName <> filePath Then File.Move(newRelName, filePath)
                Next
            End Using

            ' Any exception is swallowed, so the method returns False and a partly written
            ' package may remain.
            success = True
        Catch ex As Exception

        End Try
        If givenName <> "" Then Directory.Move(folderName, givenName)

        Return success

    End Function

End Class
