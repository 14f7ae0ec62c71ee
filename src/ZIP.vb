' Extracts a zip archive into a folder and returns the names of the file entries it wrote. Unzip
' reads entries in order from a SharpZipLib ZipInputStream and gets each target path from
' ResolveEntryPath, skipping entries that would land outside the folder. It creates directories as
' needed and copies each file's bytes in 4096-byte chunks. Any error ends extraction silently and
' leaves a partial result.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO

Module ZIP

    Public Function Unzip(ByVal zipfilename As String, ByVal extractDir As String) As Collection
        Dim zis As ZipInputStream = Nothing
        Dim fos As FileStream = Nothing
        Dim element As ZipEntry = Nothing
        Dim size As Integer = 0
        ' In VB, buffer(4096) holds 4097 bytes, but each read uses only the first 4096.
        Dim buffer(4096) As Byte
        Dim files As New Collection

        Try
            zis = New ZipInputStream(New FileStream(zipfilename, FileMode.Open, FileAccess.Read))
            element = zis.GetNextEntry()
            Directory.CreateDirectory(extractDir)
            While (Not element Is Nothing)
                Dim entryPath As String = ResolveEntryPath(extractDir, element.Name)
                If entryPath Is Nothing Then
                    'Entry would land outside the extraction folder; skip it
                ElseIf element.IsDirectory Then
                    Directory.CreateDirectory(entryPath)
                Else
                    files.Add(element.Name) 'Add before any errors can hit below
                    Dim entryDir As String = Path.GetDirectoryName(entryPath)
                    If (Not Directory.Exists(entryDir)) Then
                        Directory.CreateDirectory(entryDir)
                    End If
                    fos = New FileStream(entryPath, FileMode.Create, FileAccess.Write)
                    size = zis.Read(buffer, 0, 4096)
                    While (size > 0)
                        fos.Write(buffer, 0, size)
                        size = zis.Read(buffer, 0, 4096)
                    End While
                    fos.Close()
                End If

                Try
                    element = zis.GetNextEntry()
                Catch ex As Exception
                    'At the end of the zip sometimes there is an exception where the date is invalid.
                    'Ignore this and just accept that it is the end of file
                    element = Nothing
                End Try
            End While

        Catch ex As Exception

        End Try

        ' Streams are closed here rather than in a Finally. After an exception, fos may still hold
        ' the open stream of the file being written.
        If Not zis Is Nothing Then
            zis.Close()
        End If
        If Not fos Is Nothing Then
            fos.Close()
        End If

        ' On failure the collection still holds every name added so far, including one whose file
        ' may be incomplete.
        Return files
    End Function

    Private Function ResolveEntryPath(ByVal extractDir As String, ByVal entryName As String) As String
        Dim baseDir As String = Path.GetFullPath(extractDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        ' Example: extractDir C:\out with entry ..\x.txt resolves to C:\x.txt, which fails both
        ' checks below, so the function returns Nothing.
        Dim target As String = Path.GetFullPath(extractDir & "\" & entryName)
        Dim trimmed As String = target.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        ' The separator appended to baseDir stops a sibling such as C:\outer from matching the
        ' base C:\out, and the equality case admits the folder itself.
        If String.Equals(trimmed, baseDir, StringComparison.OrdinalIgnoreCase) OrElse
           target.StartsWith(baseDir & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
            Return target
        End If
        Return Nothing
    End Function

End Module
