' Unpacks a zip archive into a folder and returns the archive names of the files written. Entries
' are read one at a time from a single ZipInputStream, and each entry's path is checked by
' IsInsideFolder before anything is created. Any error stops extraction quietly and returns the
' names gathered so far.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Module ZIP
    Public Function Unzip(ByVal zipfilename As String, ByVal extractDir As String) As Collection
        'Returns list of files extracted for processing
        Dim rv As New Collection

        Dim entry As ZipEntry
        Dim stream As ZipInputStream
        Dim ostream As FileStream
        Dim size As Integer
        Dim data(4096) As Byte

        Try
            stream = New ZipInputStream(New FileStream(zipfilename, FileMode.Open, FileAccess.Read))
            entry = stream.GetNextEntry

            'Make sure that there is a folder used to hold the unzipped file(s)
            Directory.CreateDirectory(extractDir)

            While Not entry Is Nothing

                If entry.IsDirectory Then
                    ' Entries whose path resolves outside extractDir are skipped without notice,
                    ' so they never appear in the result.
                    If IsInsideFolder(extractDir, extractDir & "\" & entry.Name) Then
                        Directory.CreateDirectory(extractDir & "\" & entry.Name)
                    End If
                ElseIf IsInsideFolder(extractDir, extractDir & "\" & entry.Name) Then
                    If Not Directory.Exists(extractDir & "\" & Path.GetDirectoryName(entry.Name)) Then
                        Directory.CreateDirectory(extractDir & "\" & Path.GetDirectoryName(entry.Name))
                    End If
                    'Do the actual file extraction
                    ostream = New FileStream(extractDir & "\" & entry.Name, FileMode.Create, FileAccess.Write)
                    ' Read returns 0 at the end of the current entry, not the archive, which ends
                    ' this copy loop.
                    size = stream.Read(data, 0, 4096)
                    While size > 0
                        ostream.Write(data, 0, size)
                        size = stream.Read(data, 0, 4096)
                    End While

                    ostream.Close()
                    ' Named only once written whole, so a broken archive names no part-written file.
                    rv.Add(entry.Name, Nothing, Nothing, Nothing)
                End If

                ' A bad next header just ends the loop, keeping names already collected.
                Try
                    entry = stream.GetNextEntry
                Catch ex As Exception
                    entry = Nothing
                End Try
            End While
        Catch ex As Exception
        End Try

        ' These run even after a swallowed error; both variables start as Nothing if never
        ' assigned.
        If Not stream Is Nothing Then stream.Close()
        If Not ostream Is Nothing Then ostream.Close()

        Return rv
    End Function

    Private Function IsInsideFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        ' The base always ends with exactly one separator, so "C:\output\a" does not match base
        ' "C:\out".
        Dim basePath As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(target)
        ' A target that resolves to the base folder itself, without a trailing separator, counts
        ' as inside.
        If Not fullPath.EndsWith(Path.DirectorySeparatorChar.ToString()) AndAlso String.Equals(fullPath & Path.DirectorySeparatorChar, basePath, StringComparison.OrdinalIgnoreCase) Then
            Return True
        End If
        ' Comparison ignores case, so "C:\OUT\a" matches base "C:\out\", while "C:\out\..\x"
        ' resolves to "C:\x" and fails.
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
End Module
