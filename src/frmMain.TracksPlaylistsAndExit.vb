' Handles the main form's track navigation, time and progress display, track and playlist grids,
' filtering, update checks and shutdown. NextTrack and PrevTrack move the grid selection through
' SelectNextTrack and SelectPrevTrack. Those set CurrentFile from the selected row's Tag before
' Play runs. Showing a playlist fills FilesCol, and FillListNew turns FilesCol into grid rows,
' keeping only names that match txtFilter. The filter is applied on TimerFilter ticks, and each
' keystroke restarts the timer. ExitProg saves window, column and general settings, stops playback
' and ends the process.
Option Explicit On

Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub ShowTime(CurrentLoc As Double, Force As Boolean)
        Try
            picProgBack.Visible = True
            lblTimer.Visible = True
            lblNewPos.Visible = True
            ' The labels are made visible before these checks, so with no player or no loaded item
            ' they stay shown with their previous text.
            If Player Is Nothing Then Exit Sub
            If Player.controls.currentItem Is Nothing Then Exit Sub
            Dim t As Double
            ' For example, with a 200-second item at position 50, remaining mode passes 150 to
            ' ToTimeValues and elapsed mode passes 50.
            If ShowRemaining Then
                t = (Player.controls.currentItem.duration - Player.controls.currentPosition)
            Else
                t = Player.controls.currentPosition
            End If
            lblTimer.Text = ToTimeValues(t)
            ' While paused, the label is blanked whenever InBlink is set. UpdateMini then copies
            ' that blank or filled text to the mini window.
            If Paused Then
                If InBlink Then lblTimer.Text = ""
            End If
            UpdateMini()
            ' A positive PlayForSeconds limits playback to a window that starts at StartAtSeconds.
            ' With a start of 30 and a length of 20, the track is left once the position reaches
            ' 50. Repeat is cleared first so NextTrack moves on rather than replaying the same
            ' file.
            If PlayForSeconds > 0 Then
                If Player.controls.currentPosition >= (StartAtSeconds + PlayForSeconds) Then
                    Repeat = False
                    NextTrack()
                End If
            End If
            ' The bar is drawn from the CurrentLoc argument against the item's duration, not from
            ' the player position used for the label. Force picks the forced variant of the
            ' drawing call.
            If Force Then
                cProgress.ShowProgressStringForced(picProgBack, CurrentLoc, Player.controls.currentItem.duration, " ", ProgressBarColour, ProgressBarColour)
            Else
                cProgress.ShowProgressString(picProgBack, CurrentLoc, Player.controls.currentItem.duration, " ", ProgressBarColour, ProgressBarColour)
            End If
        Catch ex As Exception
            cLog.AddAction(ex.Message, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' With Repeat on, the current file plays again, or playback stops if none is set. Otherwise
    ''' the selection advances. If PauseAfter is set, the new track is only highlighted, not played,
    ''' and the flag is cleared so it applies once.
    ''' </summary>
    Private Sub NextTrack()
        If Repeat Then
            If Not (CurrentFile = "") Then
                Play()
            Else
                Call StopPlaying()
            End If
        Else
            SelectNextTrack()
            ListTracksNew.RedrawBody()
            If PauseAfter Then
                HighlightCurrentSong()
                PauseAfter = False
            Else
                ' An empty CurrentFile here means SelectNextTrack reached the end with
                ' exit-after-play set, or the list is empty. With the exit option, the program
                ' shuts down.
                If Not (CurrentFile = "") Then
                    StopPlaying()
                    Play()
                Else
                    If ExitAfterPlay Then
                        cLog.LogEvent("--exit command line option used. Exiting program.")
                        ExitProg()
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Moves the selection one row up, wrapping from the first row to the last. With no current
    ''' file the start index is the last row, so the step lands on the row before it.
    ''' </summary>
    Private Sub SelectPrevTrack()
        If TrackCount() > 0 Then
            Dim CurrentIndex As Integer
            If CurrentFile = "" Then
                If LastFileIndex() > 0 Then
                    CurrentIndex = LastFileIndex()
                    CurrentFile = GetTrackFilename(LastFileIndex())
                End If
            Else
                CurrentIndex = GetCurrentSongIndex()
            End If
            ' The range check keeps DeselectTrack from being given an index outside the grid.
            If (CurrentIndex < TrackCount()) And (CurrentIndex >= 0) Then
                DeselectTrack(CurrentIndex, False)
            End If
            ' With five rows (last index 4), index 0 wraps to 4 and index 3 moves to 2.
            If CurrentIndex > 0 Then
                CurrentIndex -= 1
            Else
                If LastFileIndex() >= 0 Then
                    CurrentIndex = LastFileIndex()
                End If
            End If
            SelectTrack(CurrentIndex, False)
            CurrentFile = GetTrackFilename(CurrentIndex)
        End If
    End Sub

    ''' <summary>
    ''' Clears all selections, then selects the row after the current one. At the end it wraps to
    ''' the first row, unless exit-after-play is set, in which case CurrentFile is emptied so
    ''' NextTrack can shut down. An empty list also empties CurrentFile.
    ''' </summary>
    Private Sub SelectNextTrack()
        If TrackCount() > 0 Then
            Dim CurrentIndex As Integer = GetCurrentSongIndex()
            ListTracksNew.DeselectAll(False)
            If CurrentIndex < LastFileIndex() Then
                SelectTrack(CurrentIndex + 1, False)
                CurrentFile = GetTrackFilename(CurrentIndex + 1)
            Else
                If ExitAfterPlay Then
                    CurrentFile = ""
                Else
                    CurrentFile = GetTrackFilename(0)
                    SelectTrack(0, False)
                End If
            End If
            ' The upper bound keeps this from clearing the newly selected row when the list holds
            ' one track, since there the current and wrapped-to index are both 0.
            If (CurrentIndex >= 0) And (CurrentIndex < LastFileIndex()) Then DeselectTrack(CurrentIndex, False)
        Else
            CurrentFile = ""
        End If
    End Sub

    ''' <summary>
    ''' Errors such as an out-of-range index are logged rather than raised.
    ''' </summary>
    Private Sub DeselectTrack(ListIndex As Integer, WithRedraw As Boolean)
        Try
            ListTracksNew.Items(ListIndex).Selected = False
            If WithRedraw Then ListTracksNew.DrawGrid()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Selecting also scrolls the row into view by its key. Redraw is optional so callers can batch
    ''' changes and draw once, as NextTrack does with RedrawBody.
    ''' </summary>
    Private Sub SelectTrack(ListIndex As Integer, WithRedraw As Boolean)
        Try
            ListTracksNew.Items(ListIndex).Selected = True
            ListTracksNew.EnsureVisibleByKey(ListTracksNew.Items(ListIndex).Key)
            If WithRedraw Then ListTracksNew.RedrawBody()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the row in the grid and scrolls to it; failures are logged.
    ''' </summary>
    Private Sub FocusTrack(ListIndex As Integer)
        Try
            ListTracksNew.FocusRow(ListTracksNew.Items(ListIndex), True)
            ListTracksNew.EnsureVisibleByRow(ListTracksNew.Items(ListIndex))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Each row's Tag holds the full path set in FillListNew, so the filename comes straight from
    ''' the grid.
    ''' </summary>
    Private Function GetTrackFilename(Index As Integer) As String
        Return ListTracksNew.Items(Index).Tag
    End Function

    ''' <summary>
    ''' With Repeat on, this mirrors NextTrack's repeat branch. Otherwise the playing song is
    ''' highlighted and stopped before the selection steps back and Play starts the new CurrentFile.
    ''' </summary>
    Private Sub PrevTrack()
        Try
            If Repeat Then
                If CurrentFile <> "" Then
                    Play()
                Else
                    StopPlaying()
                End If
            Else
                If CurrentFile.Length > 0 Then
                    HighlightCurrentSong()
                    StopPlaying()
                End If
                SelectPrevTrack()
                Play()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' VolPercent is written to the player's volume directly. PlayerToVolBar goes the other way,
    ''' redrawing the bar from the player's value.
    ''' </summary>
    Private Sub VolBarToPlayer()
        Player.settings.volume = VolPercent
    End Sub

    Private Sub PlayerToVolBar()
        DrawVolBar(Player.settings.volume)
    End Sub

    ''' <summary>
    ''' Copies the track text and the current timer text to the mini window, including a
    ''' blink-blanked timer.
    ''' </summary>
    Private Sub UpdateMini()
        Mini.ChangeTrackLabel(CurrentTrackLabel)
        Mini.ChangeTimeLabel(lblTimer.Text)
    End Sub

    ''' <summary>
    ''' Each mini-window button forwards to the same routine the main form uses.
    ''' </summary>
    Private Sub Mini_Restore() Handles Mini.Restore
        HideMini()
    End Sub

    Private Sub Mini_NextTrack() Handles Mini.NextTrack
        NextTrack()
    End Sub

    Private Sub Mini_PrevTrack() Handles Mini.PrevTrack
        PrevTrack()
    End Sub

    Private Sub Mini_RandomTrack()
    End Sub

    Private Sub Mini_Play() Handles Mini.Play
        Play()
    End Sub

    Private Sub Mini_Pause() Handles Mini.Pause
        PausePlay()
    End Sub

    Private Sub Mini_StopPlay() Handles Mini.StopPlay
        StopPlaying()
    End Sub

    ''' <summary>
    ''' Rebuilds AllFilesCol from the music folder using six audio extensions, walking subfolders
    ''' when the Recursive setting (default on) is set. The move-to-junk and move-to-music items are
    ''' enabled only when their folder setting is non-empty and the folder exists.
    ''' </summary>
    Private Sub ScanAll()
        BusyMouse()
        AllFilesCol.Clear()
        If cSettings.sGet("Recursive", True) Then
            cFile.FillFilesRecursed(MusicFolder, "*.mp3;*.mid;*.wav;*.ogg;*.wma;*.flac", AllFilesCol)
        Else
            cFile.FillFiles(MusicFolder, "*.mp3;*.mid;*.wav;*.ogg;*.wma;*.flac", AllFilesCol)
        End If
        Dim JunkPath As String = cSettings.sGet("JunkPath", "")
        If JunkPath = "" Then
            tsmMoveToJunk.Enabled = False
        Else
            If cFile.FolderExists(JunkPath) Then
                tsmMoveToJunk.Enabled = True
            Else
                tsmMoveToJunk.Enabled = False
            End If
        End If
        If MusicFolder = "" Then
            tsmMoveToMusic.Enabled = False
        Else
            If cFile.FolderExists(MusicFolder) Then
                tsmMoveToMusic.Enabled = True
            Else
                tsmMoveToMusic.Enabled = False
            End If
        End If
        NormalMouse()
    End Sub

    Private Sub FillList(Sorted As Boolean)
        FillListNew(Sorted)
    End Sub

    ''' <summary>
    ''' StopReadingSongInfo and Filling stay raised during the rebuild and are lowered before the
    ''' grid is drawn and file infos are updated. Each kept row stores the full path as both Key and
    ''' Tag, shows only the file name, and gets two empty cells.
    ''' </summary>
    Private Sub FillListNew(Sorted As Boolean)
        StopReadingSongInfo = True
        Filling = True
        BusyMouse()
        ListTracksNew.SuspendLayout()
        ListTracksNew.ClearRows(False)
        ListTracksNew.ResumeLayout()
        Try
            FilterString = txtFilter.Text
            Dim NeedsFiltering As Boolean
            If FilterString <> "" Then
                NeedsFiltering = True
            Else
                NeedsFiltering = False
            End If
            ' The filter is matched against the name as stored in FilesCol, before
            ' FileWithFullPath expands it.
            For Each Filename As String In FilesCol
                Dim DoLoad As Boolean = True
                If NeedsFiltering Then
                    If Not cText.StringContains(Filename, FilterString) Then
                        DoLoad = False
                    End If
                End If
                If DoLoad Then
                    Filename = FileWithFullPath(Filename)
                    Dim row As New LibLorbetoControls.CustomControls.clsRow()
                    row.Text = cFile.FileOnly(Filename)
                    row.Key = Filename
                    row.Tag = Filename
                    row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell(), "", Nothing, Nothing)
                    row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell(), "", Nothing, Nothing)
                    row.Selected = False
                    ListTracksNew.AddRow(row)
                End If
            Next
            ' DisplayPLByID passes False so a playlist keeps its own order, while a changed filter
            ' refills sorted.
            If Sorted Then
                ListTracksNew.Sort()
                Application.DoEvents()
            End If
            ' After the rows are rebuilt, the current file is located again in the new list.
            FindFileInList(CurrentFile)
            cDelay.DoEvents()
            NormalMouse()
            Filling = False
            StopReadingSongInfo = False
            ListTracksNew.DrawGrid()
            UpdateFileInfos(False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Application.DoEvents inside a refill can process pending ticks, so the timer is stopped
    ''' while the filter runs. Restarting it means the check also repeats on every interval.
    ''' </summary>
    Private Sub TimerFilter_Tick(eventSender As Object, eventArgs As EventArgs) Handles TimerFilter.Tick
        TimerFilter.Stop()
        ApplyFilter()
        TimerFilter.Start()
    End Sub

    ''' <summary>
    ''' Refills only when the filter text differs from the FilterString captured by the last fill.
    ''' CountMegs runs only when the row count or selection count changed since the previous check.
    ''' </summary>
    Private Sub ApplyFilter()
        Try
            If txtFilter.Text <> FilterString Then
                StopReadingSongInfo = True
                FillList(True) 'New string so fill it again
            End If
            If (PrevListCount <> TrackCount()) Or (PrevSelCount <> CurrentSelCount()) Then
                CountMegs()
                PrevListCount = TrackCount()
                PrevSelCount = CurrentSelCount()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Function CurrentSelCount() As Integer
        Return ListTracksNew.SelectedItems.Count()
    End Function

    ''' <summary>
    ''' Toggling Enabled restarts the interval, so continuous typing postpones the next filter pass
    ''' until the keys pause.
    ''' </summary>
    Private Sub txtFilter_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtFilter.TextChanged
        TimerFilter.Enabled = False
        TimerFilter.Enabled = True
    End Sub

    Private Sub Minimize()
        ShowMini()
    End Sub

    ''' <summary>
    ''' Sorts the playlists and rebuilds ListNew. The focused row and top visible row are saved
    ''' first so the view returns to the same place after the clear. Each row is keyed by playlist
    ''' ID and shows title and count, with "-" for an empty playlist.
    ''' </summary>
    Private Sub NewFillPlayLists()
        cPlaylists.Sort()
        ListNew.StoreFocused()
        Dim TopItem As LibLorbetoControls.CustomControls.clsRow = Nothing
        If Not (ListNew.TopItem Is Nothing) Then TopItem = ListNew.TopItem
        ListNew.ClearRows(False)
        Dim row As LibLorbetoControls.CustomControls.clsRow
        For Each p As clsPlaylist In cPlaylists
            Try
                row = New LibLorbetoControls.CustomControls.clsRow()
                row.Key = p.ID.ToString
                row.Tag = p.ID.ToString
                row.AddCell(p.Title)
                If p.Count = 0 Then
                    row.AddCell("-", LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Center)
                Else
                    row.AddCell(p.Count.ToString, LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Center)
                End If
                ' Virtual playlists get a foreground shifted by 15 through DimOrBrighten, starting
                ' from the window text colour when the row has no colour of its own.
                If p.IsVirtual Then
                    If row.FG <> Color.Empty Then
                        row.FG = cColours.DimOrBrighten(row.FG, 15)
                    Else
                        row.FG = cColours.DimOrBrighten(SystemColors.WindowText, 15)
                    End If

                Else
                    row.FG = Color.Empty
                End If
                ListNew.AddRow(row)
            Catch ex As Exception
                ' A failure on one playlist is logged and the loop moves on to the next.
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        Next
        ListNew.DrawGrid()
        Try
            ListNew.RestoreFocused()
            If Not (TopItem Is Nothing) Then
                ListNew.EnsureVisibleByRow(TopItem)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub FillPlaylists()
        NewFillPlayLists()
    End Sub

    ''' <summary>
    ''' A negative index falls back to the first row. An index past the end raises, and the error is
    ''' logged.
    ''' </summary>
    Private Sub SelectPL(CurrentList As Integer)
        Try
            If ListNew.Items.Count() > 0 Then
                If CurrentList >= 0 Then
                    ListNew.FocusedRow = ListNew.Items(CurrentList)
                    ListNew.FocusedItem.Selected = True
                Else
                    ListNew.FocusedRow = ListNew.Items(0)
                    ListNew.FocusedItem.Selected = True
                End If
                ListNew.EnsureVisibleByRow(ListNew.FocusedRow)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Translates a position in cPlaylists to its ID and shows that playlist; errors are logged.
    ''' </summary>
    Private Sub DisplayPLByIndex(Index As Integer)
        Try
            Dim ID As String = CStr(cPlaylists.PlayListByIndex(Index).ID)
            DisplayPLByID(ID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' ID "-1" marks the custom playlist and only retitles the window. A positive ID loads that
    ''' playlist's files into FilesCol and shows them unsorted. The title is left alone while
    ''' something is playing.
    ''' </summary>
    Private Sub DisplayPLByID(ID As String)
        Dim PrevFilename As String = ""
        ' Any error is logged and execution resumes at the following statement, so one failing
        ' step does not stop the rest.
        On Error GoTo ErrHand

        PlayListID = ID

        If PlayListID = "-1" Then
            If Not Playing() Then Me.Text = "yPlay - Custom playlist"
            Exit Sub
        End If
        ' A zero or other non-positive ID, apart from -1, only updates PlayListID.
        If CDbl(PlayListID) > 0 Then
            Dim t As clsPlaylist = cPlaylists(CInt(PlayListID))
            If Not Playing() Then Me.Text = "yPlay - " & t.Title
            BusyMouse()
            FilesCol.Clear()
            Dim Filename As String
            For Each Filename In t
                Filename = FileWithFullPath(Filename)
                ' Only consecutive duplicate paths are collapsed: A, A, B becomes A, B, but A, B,
                ' A keeps all three.
                If PrevFilename <> Filename Then
                    FilesCol.Add(Filename, "", Nothing, Nothing)
                    PrevFilename = Filename
                End If
            Next
            NormalMouse()
            FillList(False)
        End If
        Exit Sub


ErrHand:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' FileListShowing tracks the list, filter box, filter label and about image, which are hidden
    ''' and shown together.
    ''' </summary>
    Private Sub HideFileList()
        FileListShowing = False
        ListTracksNew.Visible = False
        txtFilter.Visible = False
        imgAbout.Visible = False
        lblFilter.Visible = False
    End Sub

    Private Sub ShowFileList()
        FileListShowing = True
        ListTracksNew.Visible = True
        txtFilter.Visible = True
        imgAbout.Visible = True
        lblFilter.Visible = True
    End Sub

    ''' <summary>
    ''' Builds version and details links for the release or beta channel and picks the matching
    ''' installer filename. These go to Updater with the data path and the running version.
    ''' </summary>
    Private Sub CheckForUpdate(SuppressForm As Boolean, Beta As Boolean)
        Dim VerLink As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim DetailLink As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim UpdateFilename As String
        If Beta Then
            UpdateFilename = "yPlay2BetaUpd.exe"
        Else
            UpdateFilename = "yPlay2Upd.exe"
        End If
        Updater.CheckForUpdate(SuppressForm, VerLink, DetailLink, UpdateFilename, DATAPATH, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    End Sub

    Private Sub Updater_NewVersionAvailable(VersionString As String) Handles Updater.NewVersionAvailable
    End Sub

    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.")
    End Sub

    Public Sub Updater_Status(Message As String) Handles Updater.Status
    End Sub

    ''' <summary>
    ''' The downloaded installer's path is kept in RunOnExit, which ExitProg launches at shutdown.
    ''' </summary>
    Public Sub Updater_InstallFile(SaveToFolder As String, UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = IO.Path.Combine(SaveToFolder, UpdateFilename)
    End Sub

    ''' <summary>
    ''' Stops TimerUpdate before running a manual check on the release channel.
    ''' </summary>
    Private Sub mnuCheckVersion_Click()
        Try
            TimerUpdate.Enabled = False
            CheckForUpdate(False, False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Window and column layouts are stored first, while the form is still shown. Playback then
    ''' stops, the tray icon is removed, and the visibility and volume settings are saved. The mini
    ''' window and main form are hidden before playlists, cache and logs are written.
    ''' </summary>
    Private Sub ExitProg()
        ' Each error is logged with its number and shutdown resumes at the next statement, so one
        ' failed save does not block the rest or the final End.
        On Error GoTo ErrHand
        StopReadingSongInfo = True
        cLog.LogEvent("Beginning shutdown")
        cSettingsW.StoreWindowSettings("YP2Main", Me)
        cSettingsW.StoreColumnSettings("PlayListNew", ListNew)
        cSettingsW.StoreColumnSettings("TrackListNew", ListTracksNew)
        cSettings.sSet("PlaylistWidth", PanelPL.Width)
        StopPlaying()
        cLog.LogEvent("Removing Tray Icon")
        HideTrayIcon()
        If PLShowing Then
            cSettings.sSet("ShowPL", True)
        Else
            cSettings.sSet("ShowPL", False)
        End If
        cSettings.sSet("VolPercent", VolPercent)
        cLog.LogEvent("Saving settings")
        cSettings.SaveSettings(SETTINGS_FILE)
        If Not (Mini Is Nothing) Then
            If Mini.Visible Then
                Mini.Hide()
                Application.DoEvents()
            End If
        End If
        cLog.LogEvent("Writing logs")
        Me.Hide()
        cDelay.DoEvents()
        ' A run that exits after playing never loaded them, so saving would empty the files.
        If Not ExitAfterPlay Then
            cPlaylists.Save()
            cCache.Save()
        End If
        cLog.WriteActionsToLog()
        ' When an installer is pending, it is launched and the process waits two seconds before
        ' End terminates it.
        If RunOnExit <> "" Then
            cFile.RunFile(RunOnExit)
            cDelay.Delay(2.0!)
        End If
        End
        Exit Sub
ErrHand:
        cLog.LogEvent("Error " & Err.Number & " in ExitProg")
        Resume Next
    End Sub

    ''' <summary>
    ''' Requests from the settings form run the same check on the release or beta channel
    ''' respectively.
    ''' </summary>
    Private Sub fSettings_CheckForUpdate() Handles fSettings.CheckForUpdate
        CheckForUpdate(False, False)
    End Sub

    Private Sub fSettings_CheckForBeta() Handles fSettings.CheckForBeta
        CheckForUpdate(False, True)
    End Sub
End Class
