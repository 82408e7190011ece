' Keeps up to 100 numbered playlists. Each is a VB Collection of song paths, keyed by the path
' with the music folder stripped, alongside a per-slot flag and folder name for playlists filled
' from a folder. SavePL and LoadPL persist slots 1 to 100 as "index:entry" lines in playlist.txt
' under DATAPATH. AddToPL, InsertIntoPL and RemoveFromPL change only slots whose folder flag is
' off. SetToFixedFolder, Rescan and LoadPL's "*" lines refill a slot from disk through
' FillPlaylistFromFolder, which turns the flag on.
Imports System.IO
Imports System.Reflection
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals

Class clsPlayListsOld
    Public Const mvarMAX_PL As Integer = 100
    ''' <summary>
    ''' Declared with upper bound mvarMAX_PL, so each array has 101 slots, 0 to 100; slot 0 gets a
    ''' collection but is never saved or loaded.
    ''' </summary>
    Private Playlists(mvarMAX_PL) As Collection
    ''' <summary>
    ''' UseFolderForPL and FolderName are indexed in step with Playlists.
    ''' </summary>
    Private UseFolderForPL(mvarMAX_PL) As Boolean
    Private FolderName(mvarMAX_PL) As String

    Public ReadOnly Property MAX_PL As Integer
        'DEPRECATED: COLLECTION
        Get
            MAX_PL = mvarMAX_PL
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        'DEPRECATED: COLLECTION
        Get
        Count = mvarMAX_PL
        End Get
    End Property

    Private ReadOnly Property Playlist(PLIdx As Integer) As Collection
        'DEPRECATED: COLLECTION
        ''' <summary>
        ''' Gets the specified playlist
        ''' </summary>
        ''' <param name="PLIdx">Index of playlist to retrieve</param>
        ''' <returns>Collection representing the playlist</returns>
        Get
        Return Playlists(PLIdx)
        End Get
    End Property

    Public Sub SetToFixedFolder(PLIdx As Integer, Folder As String)
        'DEPRECATED: COLLECTION
        UseFolderForPL(PLIdx) = True
        FillPlaylistFromFolder(PLIdx, Folder)
    End Sub

    ''' <summary>
    ''' As the default property, indexing the object directly, as in obj(3), returns the folder
    ''' recorded for slot 3, or Nothing if none was set.
    ''' </summary>
    Default Public ReadOnly Property FixedFoldername(PLIdx As Integer) As String
        'DEPRECATED: COLLECTION
        Get
        Return FolderName(PLIdx)
        End Get
    End Property

    Public ReadOnly Property PL(PLIdx As Integer) As Collection
        'DEPRECATED: COLLECTION
        'Note it is not dimensioned from x-y
        Get
        Return Playlists(PLIdx)

        End Get
    End Property

    ''' <summary>
    ''' Only the flag is reset: the songs and FolderName stay, so the list becomes editable with its
    ''' folder contents and Rescan can still refill it.
    ''' </summary>
    Public Sub ClearFixedFolder(PLIdx As Integer)
        'DEPRECATED: COLLECTION
        UseFolderForPL(PLIdx) = False
    End Sub

    Public Function IsFixedFolder(PLIdx As Integer) As Boolean
        'DEPRECATED: COLLECTION
        Return UseFolderForPL(PLIdx)
    End Function

    Public Sub ClearPL(PLIdx As Integer)
        'DEPRECATED: COLLECTION
        PL(PLIdx).Clear()
    End Sub

    Public Sub RemoveFromPL(PLIdx As Integer, Filename As String)
        'DEPRECATED: COLLECTION
        If PLIdx = -1 Then Return 'Playlist Shuffle
        If UseFolderForPL(PLIdx) Then Return
        With PL(PLIdx)
            ' Keys are stored without the music folder, so the name is stripped the same way
            ' before Contains.
            Filename = StripMusicFolder(Filename)
            If .Contains(Filename) Then .Remove(Filename)
        End With
    End Sub

    Public Sub AddToPL(PLIdx As Integer, Filename As String)
        'DEPRECATED: COLLECTION
        If PLIdx = -1 Then Return 'Playlist Shuffle
        If UseFolderForPL(PLIdx) Then Return
        With PL(PLIdx)
            Filename = StripMusicFolder(Filename)
            ' The stripped name is both item and key, so adding a song already present does
            ' nothing instead of raising a duplicate-key error.
            If Not .Contains(Filename) Then .Add(Filename, Filename)
        End With
    End Sub

    Public Sub InsertIntoPL(PLIdx As Integer, Filename As String, BeforeFilename As String)
        'DEPRECATED: COLLECTION
        If PLIdx <= 0 Then Return 'Playlist Shuffle
        If UseFolderForPL(PLIdx) Then Return
        With PL(PLIdx)
            Filename = StripMusicFolder(Filename)
            ' Removing first lets a present song move: with keys a, b, c, inserting c before a
            ' removes c, then adds it ahead of a, giving c, a, b. BeforeFilename is matched
            ' against the stored keys as given; if no key matches, the song goes to the end.
            If .Contains(Filename) Then .Remove(Filename)
            If .Contains(BeforeFilename) Then
                .Add(Filename, Filename, BeforeFilename)
            Else
                .Add(Filename, Filename)
            End If

        End With
    End Sub

    Public Sub SavePL()
        'DEPRECATED: COLLECTION
        On Error GoTo Err_PL
        Dim A As Integer
        Dim b As Integer
        Dim PLFile As String = Path.Combine(DATAPATH, "playlist.txt")
        Dim S As String
        Dim lastS As String = ""
        Dim sb As New Text.StringBuilder()

        For A = 1 To mvarMAX_PL
            If UseFolderForPL(A) Then
                sb.AppendLine(A & ":*" & FolderName(A))
            Else
                With Playlist(A)
                    lastS = ""
                    For b = 1 To .Count
                        S = Playlists(A)(b)
                        ' lastS is reset for each playlist, so a song is skipped only when it
                        ' repeats the line just written for the same playlist.
                        If S <> lastS Then
                            sb.AppendLine(A & ":" & S)
                            lastS = S
                        End If
                    Next
                End With
            End If
        Next

        cFile.WriteTextFile(PLFile, sb.ToString, False)
        Exit Sub
Err_PL:
        cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub LoadPL()
        'DEPRECATED: COLLECTION
        LoadPL(DATAPATH & "\playlist.txt")
    End Sub

    Public Sub LoadPL(PLFilename As String)
        'DEPRECATED: COLLECTION
        On Error GoTo err_PL
        Dim A As Integer
        Dim b As Integer
        Dim S As String = ""
        cFile.LoadTextFile(PLFilename, S, False)
        ' An empty result, from a missing or empty file, leaves all playlists as they are.
        If S = "" Then Exit Sub 'Not found

        ' Collections are not cleared first, so loaded songs are added to what each slot already
        ' holds.
        Dim Lines() As String = Split(S, vbCrLf)
        Dim item() As String
        Dim PLindex As Integer
        Dim song As String
        For A = 0 To UBound(Lines)
            ' Splits on the first colon only, so a drive-letter path survives: "3:C:\a.mp3" gives
            ' "3" and "C:\a.mp3". Lines without a colon are skipped.
            item = Split(Lines(A), ":", 2)
            If UBound(item) > 0 Then
                ' Val reads the leading number; a non-numeric prefix gives 0 and fails the range
                ' check below.
                PLindex = Val(item(0))
                UseFolderForPL(PLindex) = False
                If PLindex > 0 And PLindex <= mvarMAX_PL Then
                    If Trim(item(1)) <> "" Then
                        If Left(item(1), 1) = "*" Then
                            FillPlaylistFromFolder(PLindex, Mid(item(1), 2))
                        Else
                            song = Trim(item(1))
                            song = FileWithFullPath(song) 'Expand autofile notations
                            ' Keyed by the stripped path, as AddToPL and RemoveFromPL look it up. A
                            ' duplicate song in the same playlist throws. The error handler logs
                            ' it and continues with the next line.
                            Playlists(PLindex).Add(song, StripMusicFolder(song))
                        End If
                    End If
                End If
            End If
        Next

        Exit Sub
err_PL:
        Call cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)

        Resume Next

    End Sub

    Private Sub CreatePlaylists()
        'DEPRECATED: COLLECTION
        Dim A As Integer
        For A = 0 To mvarMAX_PL
            Playlists(A) = New Collection
        Next A


    End Sub

    Public Sub New()
        'DEPRECATED: COLLECTION
        CreatePlaylists()
    End Sub

    Private Sub FillPlaylistFromFolder(PLIdx As Integer, Folder As String)
        'DEPRECATED: COLLECTION
        Dim c As Integer
        Dim CFiles As New clsCollection(Of String)


        ' Starts from an empty list so a refill reflects the folder's current files and no key is
        ' added twice.
        ClearPL(PLIdx)

        UseFolderForPL(PLIdx) = True
        FolderName(PLIdx) = Folder

        cFile.FillFilesRecursed(Folder, "*.mp3;*.mid;*.wav;*.ogg;*.wma;*.flac", CFiles)
        For c = 1 To CFiles.Count
            Playlists(PLIdx).Add(Path.Combine(Folder, CFiles(c)), CFiles(c))
        Next

        CFiles.Clear()

        ' Lets the Windows message loop run after a possibly long scan.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub Rescan(PLIdx As Integer)
        'DEPRECATED: COLLECTION
        cSubs.BusyMouse()
        ' Only a slot that has had a folder set is refilled. FillPlaylistFromFolder then turns the
        ' flag back on, even after ClearFixedFolder.
        If FolderName(PLIdx) Is Nothing = False Then
            FillPlaylistFromFolder(PLIdx, FolderName(PLIdx))
        End If
        cSubs.NormalMouse()
    End Sub
End Class
