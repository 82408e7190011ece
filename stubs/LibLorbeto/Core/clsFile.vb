' Replacement for the maker's LibLorbeto library: SJFile.clsFile (file and path helpers) and
' clsFileType (a file's size and date). Written from their callers in yPlay2.
Namespace LibLorbeto

    ''' <summary>
    ''' Size and last-write date of a file, read when created.
    ''' </summary>
    Public Class clsFileType
        Public lFileSize As Long
        Public dFileModDate As Date

        Public Sub New(Filename As String)
            Dim FI As New IO.FileInfo(Filename)
            lFileSize = FI.Length
            dFileModDate = FI.LastWriteTime
        End Sub
    End Class

    Namespace SJFile

        Public Class clsFile
            Private ReadOnly Seps() As Char = {IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar}

            ''' <summary>
            ''' Adds the names of the files in Folder matching any of the ";"-separated patterns
            ''' (case ignored), relative to Folder and sorted, to Files.
            ''' </summary>
            Public Sub FillFiles(Folder As String, Patterns As String, Files As clsCollection(Of String))
                AddFiles(Folder, Patterns, Files, IO.SearchOption.TopDirectoryOnly)
            End Sub

            ''' <summary>
            ''' As FillFiles, including the subfolders; names keep their subfolder part.
            ''' </summary>
            Public Sub FillFilesRecursed(Folder As String, Patterns As String, Files As clsCollection(Of String))
                AddFiles(Folder, Patterns, Files, IO.SearchOption.AllDirectories)
            End Sub

            Private Sub AddFiles(Folder As String, Patterns As String, Files As clsCollection(Of String), Opt As IO.SearchOption)
                Dim Skip As Integer = AddSlashIfMissing(Folder).Length
                Dim Names As New List(Of String)
                For Each F As String In IO.Directory.GetFiles(Folder, "*", Opt)
                    For Each P As String In Split(Patterns.ToLower, ";")
                        If FileOnly(F).ToLower Like P Then Names.Add(F.Substring(Skip)) : Exit For
                    Next
                Next
                Names.Sort(StringComparer.OrdinalIgnoreCase)
                For Each N As String In Names
                    Files.Add(N)
                Next
            End Sub

            Public Function AddSlashIfMissing(Folder As String) As String
                If Folder = "" OrElse Folder.EndsWith(IO.Path.DirectorySeparatorChar) Then Return Folder
                Return Folder & IO.Path.DirectorySeparatorChar
            End Function

            ''' <summary>
            ''' The folder part of a path, ending with a separator; "" when there is none.
            ''' </summary>
            Public Function PathOnly(Filename As String) As String
                Return Filename.Substring(0, Filename.LastIndexOfAny(Seps) + 1)
            End Function

            Public Function FileOnly(Filename As String) As String
                Return Filename.Substring(Filename.LastIndexOfAny(Seps) + 1)
            End Function

            ''' <summary>
            ''' The extension without its dot; "" when there is none.
            ''' </summary>
            Public Function ExtOnly(Filename As String) As String
                Return IO.Path.GetExtension(Filename).TrimStart("."c)
            End Function

            ''' <summary>
            ''' The name (and any folder part) without the extension.
            ''' </summary>
            Public Function FileWithoutExt(Filename As String) As String
                Return Filename.Substring(0, Filename.Length - IO.Path.GetExtension(Filename).Length)
            End Function

            Public Function Fileroot(Filename As String) As String
                Return FileWithoutExt(Filename)
            End Function

            Public Function PathCombine(Path1 As String, Path2 As String) As String
                Return IO.Path.Combine(Path1, Path2)
            End Function

            ''' <summary>
            ''' Drops the first folder of a path: "Old/Artist/a.mp3" gives "Artist/a.mp3".
            ''' </summary>
            Public Function RemoveFirstFolder(Filename As String) As String
                Dim Rest As String = Filename.TrimStart(Seps)
                Return Rest.Substring(Rest.IndexOfAny(Seps) + 1)
            End Function

            ''' <summary>
            ''' Removes the characters that are not allowed in a file name here or on Windows.
            ''' </summary>
            Public Function StripBadFileChar(Filename As String) As String
                For Each C As Char In IO.Path.GetInvalidFileNameChars() & "\/:*?""<>|"
                    Filename = Filename.Replace(C, "")
                Next
                Return Filename
            End Function

            Public Function FileExists(Filename As String) As Boolean
                Return IO.File.Exists(Filename)
            End Function

            Public Function FolderExists(Folder As String) As Boolean
                Return IO.Directory.Exists(Folder)
            End Function

            Public Function FileModifiedDate(Filename As String) As Date
                Return IO.File.GetLastWriteTime(Filename)
            End Function

            Public Function Filesize(Filename As String) As Long
                Return New IO.FileInfo(Filename).Length
            End Function

            Public Sub EraseFile(Filename As String)
                If IO.File.Exists(Filename) Then IO.File.Delete(Filename)
            End Sub

            Public Sub MoveFile(Source As String, Destination As String)
                IO.File.Move(Source, Destination)
            End Sub

            ''' <summary>
            ''' Copies when the destination is missing or older than the source.
            ''' </summary>
            Public Sub CopyFileIfNewer(Source As String, Destination As String)
                If Not IO.File.Exists(Destination) OrElse IO.File.GetLastWriteTime(Source) > IO.File.GetLastWriteTime(Destination) Then
                    IO.File.Copy(Source, Destination, True)
                End If
            End Sub

            ''' <summary>
            ''' Reads a file written by WriteUnicodeForced (UTF-8; a byte order mark is honoured).
            ''' Returns False and sets Text to "" when the file cannot be read.
            ''' </summary>
            Public Function ReadUnicodeForced(Filename As String, ByRef Text As String) As Boolean
                Return LoadTextFile(Filename, Text, True)
            End Function

            Public Function ReadUnicodeForcedF(Filename As String) As String
                Dim Text As String = ""
                ReadUnicodeForced(Filename, Text)
                Return Text
            End Function

            ''' <summary>
            ''' Writes the text as UTF-8, replacing the file. True on success.
            ''' </summary>
            Public Function WriteUnicodeForced(Filename As String, Text As String) As Boolean
                Try
                    IO.File.WriteAllText(Filename, Text, System.Text.Encoding.UTF8)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reads a text file, as UTF-8 when Unicode is set and otherwise as Windows ANSI
            ''' (code page 1252); a byte order mark wins. Text is "" when the file cannot be read.
            ''' </summary>
            Public Function LoadTextFile(Filename As String, ByRef Text As String, Unicode As Boolean) As Boolean
                Try
                    Text = IO.File.ReadAllText(Filename, TextEncoding(Unicode))
                    Return True
                Catch ex As Exception
                    Text = ""
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Writes a text file, as UTF-8 when Unicode is set and otherwise as Windows ANSI.
            ''' </summary>
            Public Sub WriteTextFile(Filename As String, Text As String, Unicode As Boolean)
                IO.File.WriteAllText(Filename, Text, TextEncoding(Unicode))
            End Sub

            Private Function TextEncoding(Unicode As Boolean) As System.Text.Encoding
                If Unicode Then Return System.Text.Encoding.UTF8
                Return System.Text.Encoding.GetEncoding(1252)
            End Function

            ''' <summary>
            ''' Opens a file, folder or web address with the desktop's opener.
            ''' </summary>
            Public Sub RunFile(Filename As String)
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdg-open", """" & Filename & """") With {.UseShellExecute = False})
                Else
                    Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(Filename) With {.UseShellExecute = True})
                End If
            End Sub
        End Class

    End Namespace

End Namespace
