' Renames track files from their tag columns, repairs missing playlist entries by fuzzy filename
' matching, fills the song-info cache, switches between the main and mini windows, and forwards
' button clicks to playback routines. The batch rename handlers call RenameFromInfo once per
' selected row with redraw off, then redraw, save, refill and rescan virtual playlists once.
' Locate-missing calls ScanAll, then ClosestMatch for each missing entry; ClosestMatch scores
' every entry of AllFilesCol against the missing name. ShowMini, HideMini and ShowPlayer share the
' MiniMode flag to decide which window is on screen.
Imports System.IO
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Partial Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the focused item of the ListView a context menu was opened on, whether the sender is
    ''' the menu or one of its items; any other sender gives Nothing. Errors are logged and
    ''' execution resumes at the next statement, so the result may be Nothing.
    ''' </summary>
    Private Function WhichItemClicked(sender As Object) As ListViewItem
        On Error GoTo ErrHand
        If TypeOf sender Is ToolStripMenuItem Then
            Dim tsmi As ToolStripMenuItem = sender
            ' The item's owner is taken as the context menu, whose SourceControl is the list that
            ' was right-clicked.
            Dim cms As ContextMenuStrip = tsmi.Owner
            Dim lv As ListView = cms.SourceControl
            WhichItemClicked = lv.FocusedItem
            Exit Function
        ElseIf TypeOf sender Is ContextMenuStrip Then
            Dim cms As ContextMenuStrip = sender
            Dim lv As ListView = cms.SourceControl
            WhichItemClicked = lv.FocusedItem
            Exit Function
        End If
        WhichItemClicked = Nothing
        Exit Function
ErrHand:
        cLog.AddAction(Err.Description, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Each selected row is renamed as "Artist - Title" without redraw, so saving, refilling and
    ''' the list redraw happen once after the loop instead of once per file.
    ''' </summary>
    Private Sub tsmRenameFromInfo_Click(sender As Object, e As EventArgs) Handles tsmRenameFromInfo.Click
        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedItems
            RenameFromInfo(R, eRenameMode.ArtistTitle, False)
        Next
        ListTracksNew.RedrawBody()
        cPlaylists.Save()
        FillPlaylists()
        ' Virtual playlists are rescanned so their file lists show the new names.
        RescanFixedFolders()
    End Sub

    ''' <summary>
    ''' Builds a new file name from the row's artist, title, album and track cells (5 to 8)
    ''' according to RenameMode, renames the file in the same folder, then points CurrentFile, the
    ''' playlists and the row at the new path. It returns without doing anything if the file is
    ''' missing, a field the mode needs is empty, the mode is unknown, or the name would not change.
    ''' </summary>
    Private Sub RenameFromInfo(R As LibLorbetoControls.CustomControls.clsRow, RenameMode As eRenameMode, WithRedraw As Boolean)

        Dim iCopy As Integer = 0
        Dim NewFile As String = ""
        ' The row's Tag holds the file's full path.
        Dim CurFile As String = R.Tag
        If cFile.FileExists(CurFile) Then

            Try
                Dim Artist As String = Trim(R.Cells(5).Text)
                Dim Title As String = Trim(R.Cells(6).Text)
                Dim Album As String = Trim(R.Cells(7).Text)
                Dim Track As String = Trim(R.Cells(8).Text)

                ' Example: Artist "Abba", Title "Waterloo" and a file ending ".mp3" give "Abba -
                ' Waterloo.mp3" in ArtistTitle mode.
                Select Case RenameMode

                    Case eRenameMode.ArtistTitle
                        If Artist = "" Or Title = "" Then Exit Sub
                        NewFile = Artist & " - " & Title & "." & cFile.ExtOnly(CurFile)

                    Case eRenameMode.TitleOnly
                        If Title = "" Then Exit Sub
                        NewFile = Title & "." & cFile.ExtOnly(CurFile)

                    Case eRenameMode.ArtistAlbumTrackTitle
                        If Artist = "" Or Title = "" Or Track = "" Or Album = "" Then Exit Sub
                        NewFile = Artist & " - " & Trim(Album) & " " & Trim(Track) & " - " & Title & "." & cFile.ExtOnly(CurFile)

                    Case eRenameMode.AlbumTrackArtistTitle
                        If Artist = "" Or Title = "" Or Track = "" Or Album = "" Then Exit Sub
                        NewFile = Trim(Album) & " - " & Trim(Track) & " - " & Artist & " - " & Title & "." & cFile.ExtOnly(CurFile)

                    Case Else
                        Exit Sub

                End Select
                ' Quotes and slashes are replaced before Path.Combine, so a tag such as "AC/DC"
                ' becomes "AC-DC" rather than an extra folder level.
                NewFile = Replace(NewFile, Chr(34), "'")
                NewFile = Replace(NewFile, "\", "-")
                NewFile = Replace(NewFile, "/", "-")

                NewFile = cFile.StripBadFileChar(NewFile)
                ' Only the name part is compared, so a file that already has the target name is
                ' left alone and gets no " (1)" suffix.
                If NewFile = cFile.FileOnly(CurFile) Then Exit Sub
                NewFile = Path.Combine(cFile.PathOnly(CurFile), NewFile)

                ' On a clash a counter is added to the name built last: "Abba - Waterloo.mp3"
                ' taken gives "Abba - Waterloo (1).mp3", and if that is taken too, "Abba -
                ' Waterloo (1) (2).mp3".
                Do While cFile.FileExists(NewFile)
                    iCopy += 1
                    NewFile = Path.Combine(cFile.PathOnly(CurFile), cFile.FileWithoutExt(cFile.FileOnly(NewFile)) & " (" & iCopy & ")." & cFile.ExtOnly(NewFile))
                Loop

                ' Rename moves the file on disk; the steps after it update every in-memory
                ' reference that still holds the old path.
                Rename(CurFile, NewFile)

                ' Keeps the current track pointing at the file under its new name.
                If CurrentFile = CurFile Then CurrentFile = NewFile
                cPlaylists.DoRename(CurFile, NewFile)

                ' Batch callers pass False and save the playlists once after their loop.
                If WithRedraw Then
                    cPlaylists.Save()
                    FillPlaylists()
                End If


                ' Text, Key and Tag are all updated so later lookups by key or tag find the
                ' renamed file.
                R.Text = cFile.FileOnly(NewFile)
                R.Key = NewFile
                R.Tag = NewFile

                If WithRedraw Then
                    ListTracksNew.RedrawBody()
                End If


            Catch ex As Exception

                cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the first hyphen-separated part of the name (extension removed) that is numeric
    ''' after trimming, e.g. "Abba - 03 - Waterloo.mp3" gives "03"; returns "" when no part is
    ''' numeric.
    ''' </summary>
    Private Function ExtractTrackFromFilename(Filename As String) As String
        ExtractTrackFromFilename = ""
        Filename = cFile.FileWithoutExt(Filename)
        Dim bits() As String = Filename.Split("-")
        For Each strTrack In bits
            strTrack = Trim(strTrack)
            If IsNumeric(strTrack) Then
                Return strTrack
            End If
        Next
    End Function

    ''' <summary>
    ''' Same batch pattern as tsmRenameFromInfo_Click, using the Artist - Album Track - Title
    ''' layout.
    ''' </summary>
    Private Sub RenameUsingArtistAlbumTrackTitleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameUsingArtistAlbumTrackTitleToolStripMenuItem.Click

        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedRows
            RenameFromInfo(R, eRenameMode.ArtistAlbumTrackTitle, False)
        Next
        ListTracksNew.RedrawBody()
        cPlaylists.Save()
        FillPlaylists()


        RescanFixedFolders()
    End Sub


    ''' <summary>
    ''' Same batch pattern, using the Album - Track - Artist - Title layout.
    ''' </summary>
    Private Sub RenameUsingAlbumTrackArtistTitleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameUsingAlbumTrackArtistTitleToolStripMenuItem.Click

        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedRows
            RenameFromInfo(R, eRenameMode.AlbumTrackArtistTitle, False)
        Next
        ListTracksNew.RedrawBody()

        cPlaylists.Save()
        FillPlaylists()
        RescanFixedFolders()
    End Sub

    ''' <summary>
    ''' Only virtual playlists are rescanned; a failure in one is logged and the loop goes on to the
    ''' next.
    ''' </summary>
    Private Sub RescanFixedFolders()
        For Each cThis As clsPlaylist In cPlaylists
            Try
                If cThis.IsVirtual Then
                    cThis.Rescan()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try

        Next
    End Sub

    ''' <summary>
    ''' After confirmation, each non-virtual playlist is checked entry by entry and every missing
    ''' file with a good enough match is replaced by that match; virtual playlists are just
    ''' rescanned.
    ''' </summary>
    Private Sub tsmLocateMissing_Click(sender As Object, e As EventArgs) Handles tsmLocateMissing.Click
        Dim Closest As String
        Dim aClosest() As String
        If MsgBox("This will scan your playlists and replace missing entries with the closest match from your music folder. Proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ScanAll()
        For Each cPL As clsPlaylist In cPlaylists
            Me.Text = "Scanning playlist " & cPL.Title & " for missing files"
            ' Lets the title bar text repaint during a long scan.
            cDelay.DoEvents()
            If cPL.IsVirtual Then
                cPL.Rescan()
                Continue For
            End If
            ' Playlist indexes are one-based here and are visited from the last down to 1.
            For w As Integer = cPL.Filenames.Count To 1 Step -1

                Dim OldFile As String = FileWithFullPath(cPL.Filenames(w))
                ' Both values start as the full path; the steps below cut OldFileOnly to the bare
                ' name and split it on spaces, e.g. "Abba - Waterloo" gives "Abba", "-" and
                ' "Waterloo".
                Dim OldFileOnly As String = FileWithFullPath(OldFile)
                If Not cFile.FileExists(OldFile) Then

                    OldFileOnly = cFile.FileWithoutExt(OldFileOnly)
                    OldFileOnly = cFile.FileOnly(OldFileOnly)
                    aClosest = Split(OldFileOnly, " ")
                    Closest = ClosestMatch(OldFileOnly, aClosest)


                    ' An empty result means no file scored high enough, and the entry is left as
                    ' it is.
                    If Closest <> "" Then
                        Me.Text = "Playlist " & cPL.Title & " ... Fixed " & OldFile
                        cDelay.RegularDoEvents()
                        cPL.RemoveFile(OldFile)
                        cPL.AddFile(StripMusicFolder(Closest))

                    End If

                End If
            Next
        Next
        ' Saved once after all playlists, then the playlist being edited is shown again with its
        ' changes.
        cPlaylists.Save()
        FillPlaylists()
        DisplayPLByID(EditingPL)
    End Sub

    ''' <summary>
    ''' Scores each file in AllFilesCol against the missing name using shared space-separated words
    ''' (case-sensitive) and shared hyphen-separated parts (lowercased). Returns the highest scorer
    ''' with the music folder stripped, or "" when the best score is under 3.
    ''' </summary>
    Private Function ClosestMatch(MissingFile As String, aFile() As String) As String

        Dim CurrentMatch As String
        Dim CurrentMatchScore As Integer = 0
        Dim ClosestMatchScore As Integer = 0
        Dim BestMatch As String = ""
        Dim CurrentMatchOnly As String = ""

        Dim CurrentFileWithFullPath As String = ""
        Dim ClosestMatches As New Collection
        Dim ClosestMatchesScores As New Collection

        ' Duplicate words are added only once, keyed by the word itself.
        Dim splitOfSingleWordsinMissingMatch As New clsCollection(Of String)
        Dim splitOfSingleWordsinCurrentMatch As clsCollection(Of String)
        Dim splitOfWordsinMissingMatch As clsCollection(Of String)
        For Each Item In aFile
            If Not splitOfSingleWordsinMissingMatch.Contains(Item) Then splitOfSingleWordsinMissingMatch.Add(Item, Item)
        Next
        ' Hyphen parts of the missing name are trimmed and lowercased, and parts shorter than 3
        ' characters are dropped, e.g. "Abba - Waterloo" gives "abba" and "waterloo".
        Dim aMissingMatch() As String = Split(MissingFile, "-")
        splitOfWordsinMissingMatch = New clsCollection(Of String)
        For Each Item In aMissingMatch
            If Item.Trim.Length >= 3 Then
                If Not splitOfWordsinMissingMatch.Contains(Item.Trim) Then splitOfWordsinMissingMatch.Add(Item.Trim.ToLower, Item.Trim.ToLower)
            End If
        Next
        ' CurrentMatchOnly keeps the entry as listed for building the bare name, while
        ' CurrentFileWithFullPath is resolved for the result.
        For Each CurrentFileWithFullPath In AllFilesCol
            CurrentMatchOnly = CurrentFileWithFullPath
            CurrentFileWithFullPath = FileWithFullPath(CurrentFileWithFullPath)
            CurrentMatchScore = 0

            CurrentMatchOnly = cFile.FileWithoutExt(cFile.FileOnly(CurrentMatchOnly))

            Dim aCurrentMatch() As String = Split(CurrentMatchOnly, " ")
            splitOfSingleWordsinCurrentMatch = New clsCollection(Of String)
            For Each Item In aCurrentMatch
                If Not splitOfSingleWordsinCurrentMatch.Contains(Item) Then splitOfSingleWordsinCurrentMatch.Add(Item, Item)
            Next

            ' Words of 6 or more letters score 12, of 4 or more score 8, others 1 unless numeric
            For Each wd As String In splitOfSingleWordsinMissingMatch
                ' "the" and "of" score 1 just as any other short non-numeric word does, and
                ' numeric words under 4 characters add nothing. Example: shared "Waterloo" gives
                ' 12, "Abba" 8 and "-" 1, for 21.
                If splitOfSingleWordsinCurrentMatch.Contains(wd) Then
                    If wd.Length >= 6 Then
                        CurrentMatchScore += 12
                    ElseIf wd.Length >= 4 Then
                        CurrentMatchScore += 8
                    ElseIf wd.ToLower = "the" Or wd.ToLower = "of" Then
                        CurrentMatchScore += 1
                    ElseIf Not IsNumeric(wd) Then
                        CurrentMatchScore += 1
                    End If
                End If
            Next

            ' Candidate parts under 3 characters can never match and always cost 5. Example:
            ' candidate "Abba - Waterloo" against missing "Abba - Waterloo" gives 25+5 for part 1
            ' and 25+10 for part 2, so 65 plus the 21 word points makes 86.
            Dim aCurrentMatchWordsByHyphen() As String = Split(CurrentMatchOnly, "-")
            Dim iParts As Integer = 0
            For Each Part As String In aCurrentMatchWordsByHyphen
                iParts += 1
                If splitOfWordsinMissingMatch.Contains(Part.Trim.ToLower) Then
                    CurrentMatchScore += 25
                    'later parts get a bigger score
                    CurrentMatchScore += (iParts * 5)
                Else
                    'the hyphenated part is not in the list
                    CurrentMatchScore -= 5
                End If
            Next


            ' Strictly greater, so on a tie the earlier file wins; ClosestMatches grows only on an
            ' improvement, so its last element is always the best match.
            If CurrentMatchScore > ClosestMatchScore Then
                ClosestMatchScore = CurrentMatchScore
                BestMatch = StripMusicFolder(CurrentFileWithFullPath)
                ClosestMatches.Add(BestMatch)
            End If
        Next
        ' At a score of 3 or more at least one file was added, and every branch below takes the
        ' last one added, which is the highest scorer.
        If ClosestMatchScore < 3 Then
            BestMatch = ""
        Else
            If ClosestMatches.Count = 0 Then
                BestMatch = ""
            ElseIf ClosestMatches.Count = 1 Then
                BestMatch = ClosestMatches(1).ToString
            Else
                BestMatch = ClosestMatches(ClosestMatches.Count).ToString
            End If

        End If

        Return BestMatch

    End Function

    ''' <summary>
    ''' Loads the focused row's file into the edit dialog and, on OK, refreshes that row from the
    ''' file; errors such as no focused row are logged.
    ''' </summary>
    Private Sub EditTrackDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditTrackDetailsToolStripMenuItem.Click

        Try
            Dim fEditTrack As New frmEditTrack
            fEditTrack.DataToForm(ListTracksNew.FocusedItem.Tag)
            If fEditTrack.ShowDialog() = DialogResult.OK Then
                UpdateFileInList(True, ListTracksNew.FocusedItem.Tag, ListTracksNew.FocusedItem)
                ListTracksNew.RedrawBody()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try


    End Sub

    ''' <summary>
    ''' Adds song info to cCache for every playlist file not already cached, and does nothing while
    ''' Filling is set. The loops start after CurPL and CurItem, which are Static and keep their
    ''' values between calls.
    ''' </summary>
    Public Sub UpdateCache()

        Try
            Static CurPL As Integer = 0
            Static CurItem As Integer = 0

            Dim sgNew As clsSongInfo
            Dim cThis As clsPlaylist
            Dim i As Integer
            Dim w As Integer
            Dim File As String


            If Filling Then Exit Sub


            'scan for new playlists
            For i = CurPL + 1 To cPlaylists.Count
                cThis = cPlaylists.PlayListByIndex(i)

                'scan for new items in that playlist
                For w = CurItem + 1 To cThis.Count

                    File = FileWithFullPath(cThis.Filenames(w))

                    'is it in the cache
                    If cCache.Contains(File) Then
                        ' Cached files only update the label; GetSongInfo runs only for files not
                        ' yet cached.
                        lblCaching.Text = "--"
                    Else
                        sgNew = GetSongInfo(File)
                        cCache.Add(File, sgNew)
                    End If
                Next
            Next


            Application.DoEvents()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ShowUnsortedListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowUnsortedListToolStripMenuItem.Click
        FillList(False)
    End Sub

    ''' <summary>
    ''' The saved position defaults to top 0 and horizontal centre, e.g. a 1920-pixel screen and a
    ''' 400-pixel mini window give left 760. The main form is hidden before the mini window is
    ''' shown, and MiniMode is set last.
    ''' </summary>
    Private Sub ShowMini()
        Mini.Top = cSettings.sGet("YP2MINITOP", 0)
        Mini.Left = cSettings.sGet("YP2MINILEFT", (Screen.PrimaryScreen.Bounds.Width - Mini.Width) / 2)
        Mini.SetFormColours()
        Mini.SetVolume(100 - VolPercent)
        Hide()
        Mini.Show()
        Mini.TopMost = True
        Application.DoEvents()
        MiniMode = True

    End Sub

    ''' <summary>
    ''' Undoes ShowMini: the mini window loses TopMost before hiding, then the main form is restored
    ''' to Normal and shown, with DoEvents letting each change repaint.
    ''' </summary>
    Private Sub HideMini()
        Mini.TopMost = False
        Mini.Hide()
        Application.DoEvents()
        Me.WindowState = FormWindowState.Normal
        MyBase.Show()
        Application.DoEvents()
        MiniMode = False

    End Sub

    Private Sub TrayIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TrayIcon.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' In mini mode the mini window is shown again instead. Otherwise going to Minimized and then
    ''' Normal restores the main window from any state before bringing it forward.
    ''' </summary>
    Private Sub ShowPlayer()
        If MiniMode Then
            ShowMini()
            Exit Sub
        End If

        If Not Visible Then MyBase.Show()
        WindowState = FormWindowState.Minimized
        WindowState = FormWindowState.Normal
        BringToFront()

    End Sub

    Private Sub frmMain_MouseCaptureChanged(sender As Object, e As EventArgs) Handles Me.MouseCaptureChanged
    End Sub

    Private Sub frmMain_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
    End Sub

    ''' <summary>
    ''' The transport buttons below each forward to a single playback routine.
    ''' </summary>
    Private Sub cmdPlay_Click(sender As Object, e As EventArgs) Handles cmdPlay.Click
        ClickedPlay()
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        NextTrack()
    End Sub

    Private Sub cmdPlayPause_Click(sender As Object, e As EventArgs) Handles cmdPlayPause.Click
        ' Reuses the image handler, passing on the same sender and arguments.
        imgPlayP_Click(sender, e)
    End Sub

    Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
        StopPlaying()
    End Sub

    Private Sub cmdPause_Click(sender As Object, e As EventArgs) Handles cmdPause.Click
        PausePlay()
    End Sub

    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        PrevTrack()
    End Sub

    Private Sub cmdMinimise_Click(sender As Object, e As EventArgs) Handles cmdMinimise.Click
        Minimize()
    End Sub

    Private Sub cmdShowList_Click(sender As Object, e As EventArgs) Handles cmdShowList.Click
        ' Toggles the file list according to FileListShowing.
        If FileListShowing Then
            HideFileList()
        Else
            ShowFileList()
        End If
    End Sub

    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click
        ShowSettings()
    End Sub

    ''' <summary>
    ''' Notes the Recursive setting before the settings dialog, then reapplies the skin and refills
    ''' the playlists only when a music folder is set and either MusicPath differs from MusicFolder
    ''' or Recursive changed; finally the form is translated again.
    ''' </summary>
    Private Sub ShowSettings()
        Dim OldRecursive As Boolean

        Dim NewRecursive As Boolean
        cDelay.Sleep(ButtonDelay)
        Application.DoEvents()
        OldRecursive = cSettings.sGet("Recursive", False)
        fSettings.ShowDialog()
        SetSkin(cSettings.sGet("SelectedSkin", 1))
        NewRecursive = cSettings.sGet("Recursive", False)
        ' The colon puts both calls inside the If, so the playlist is only shown again after a
        ' refill.
        If MusicFolder <> "" AndAlso (MusicFolder <> cSettings.sGet("MusicPath", "") Or NewRecursive <> OldRecursive) Then FillPlaylists() : DisplayPLByID(PlayListID)
        Application.DoEvents()
        cLang.TranslateForm(Me)

    End Sub

    Private Sub cmdPlayList_Click(sender As Object, e As EventArgs) Handles cmdPlayList.Click
        ' The file list is opened first, since the playlist is toggled alongside it.
        If Not FileListShowing Then ShowFileList()
        If PLShowing Then
            HidePlaylist(False)
        Else
            ShowPlayList()
        End If

    End Sub

    Private Sub NewPlaylistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewPlaylistToolStripMenuItem.Click
        Dim sTitle As String
        Dim NewPL As clsPlaylist

        ' InputBox gives "" on Cancel, so cancelling creates nothing.
        sTitle = InputBox("Enter a title for your playlist")

        If sTitle <> "" Then
            NewPL = New clsPlaylist
            NewPL.Title = sTitle
            ' New playlists are non-virtual with a random ID and are saved at once.
            NewPL.ID = cPlaylists.RandomIDCode
            NewPL.IsVirtual = False
            NewPL.VirtualFolder = ""
            cPlaylists.AddPL(NewPL)
            cPlaylists.Save()
            FillPlaylists()
        End If
    End Sub

    Private Sub DeletePlaylistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeletePlaylistToolStripMenuItem.Click
        If ListNew.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Are you sure you want to remove the selected playlist(s)? " & "(Will not delete files)", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Playlists are removed by row key; the music files are not touched.
        For Each Row As LibLorbetoControls.CustomControls.clsRow In ListNew.SelectedItems
            cPlaylists.RemovePL(Row.Key)

        Next
        cPlaylists.Save()
        FillPlaylists()
    End Sub

    ''' <summary>
    ''' Existing playlists are replaced only when ConvertV1Playlists reports success; the playlists
    ''' are then reloaded and the first one is shown.
    ''' </summary>
    Private Sub ImportYPlay1PlaylistsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportYPlay1PlaylistsToolStripMenuItem.Click
        Dim sPath As String
        If MsgBox("This will delete your existing playlists. Continue?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        sPath = cFileSel.AskForFilename("Select your yPlay 1 playlist.txt file", Path.Combine(cSpecialFolders.ProgramFilesFolder, "yPlay"), "playlist.txt")

        If ConvertV1Playlists(sPath) Then
            cPlaylists.Load()
            FillPlaylists()
            DisplayPLByIndex(1)
        End If
    End Sub

    Private Sub picProgBack_Click(sender As Object, e As EventArgs) Handles picProgBack.Click
    End Sub

    ''' <summary>
    ''' Polls for Runnerfile. Its content is read and the file erased so each request is handled
    ''' once, then the named file replaces the file list and is played.
    ''' </summary>
    Private Sub TimerPlayClicked_Tick(sender As Object, e As EventArgs) Handles TimerPlayClicked.Tick
        Dim FileRunner As String = ""
        If cFile.FileExists(Runnerfile) Then
            cLog.AddAction("Found " & Runnerfile)

            cFile.ReadUnicodeForced(Runnerfile, FileRunner)
            cFile.EraseFile(Runnerfile)
            FileRunner = cText.RemoveQuotes(FileRunner)
            If cFile.FileExists(FileRunner) Then
                cLog.AddAction("About to play " & FileRunner & " from runner.")
                If Playing() Then StopPlaying()
                FilesCol.Clear()
                FilesCol.Add(FileRunner, "")
                CurrentFile = Trim(cText.RemoveQuotes(FileRunner))
                FillList(False)
                Play()
            Else
                cLog.AddAction(FileRunner & " from runner NOT FOUND.")
            End If
        End If
    End Sub

    Private Sub StopCopyingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmStopCopying.Click
        ' Only raises the StopCopy flag; nothing is stopped directly here.
        StopCopy = True
    End Sub

    Private Sub ExportAllToM3UToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllToM3UToolStripMenuItem.Click
        ' One M3U file per playlist is written into MusicFolder.
        cPlaylists.WriteAllToM3U(MusicFolder)
        MsgBox("An M3U file has been created in " & MusicFolder & " for each playlist.")
    End Sub

    Private Sub chkRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeat.CheckedChanged
        ' Repeat mirrors the checkbox state.
        Repeat = chkRepeat.Checked
    End Sub

    Private Sub cmdClearFilter_Click(sender As Object, e As EventArgs) Handles cmdClearFilter.Click
        ' The cleared filter is applied at once, and TimerFilter is started as well.
        txtFilter.Clear()
        ApplyFilter()
        TimerFilter.Start()
    End Sub

End Class
