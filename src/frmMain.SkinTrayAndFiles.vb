' Applies the current skin to the player window, the tray icon and the mini window, and manages
' the track list whose rows carry each file's full path as both Tag and Key. Loading an M3U
' playlist, finding, renaming, deleting and copying files all work through those path-keyed rows,
' and renames and deletes are also pushed into the saved playlists. CurrentFile is shared state:
' play, rename, highlight and shuffle read or change it. Errors are logged through cLog, and most
' routines go on after logging rather than stopping the program.
Option Strict Off
Option Explicit On

Imports System.IO
Imports LibLorbeto.SJFile.clsFile
Imports LibLorbeto.clsText
Imports LibLorbeto.clsNum
Imports LibLorbeto.clsConvert
Imports LibLorbeto.clsBrowser
Imports LibLorbeto.clsDelay
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.cSubs
Imports LibLorbeto
Imports LibLorbeto.cColours
Imports LibLorbeto.cColours.modColours
Imports WMPLib

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the skin by index, then restyles the controls in three separate Try blocks, so a
    ''' failure in one block is logged without stopping the next. Within a block, though, the first
    ''' exception skips every later step.
    ''' </summary>
    Private Sub SetSkin(ByVal SkinIndex As Integer)

        Try
            cSkins.SetCurrentSkin(SkinIndex)
            ' The tray icon is rebuilt here because its images come from the skin that was just
            ' selected.
            SetTrayIcon()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            cmdPrev.Image = cSkins("Prev")
            cmdNext.Image = cSkins("Next")
            cmdPlayPause.Image = cSkins("PlayPause")
            cmdPlay.Image = cSkins("Play")
            cmdPause.Image = cSkins("Pause")
            cmdStop.Image = cSkins("Stop")
            cmdPlayList.Image = cSkins("Playlist")
            cmdSettings.Image = cSkins("Settings")
            chkRepeat.Image = cSkins("Repeat")
            cmdMinimise.Image = cSkins("Minimise")
            cmdShowList.Image = cSkins("Filelist")

            ' Backgrounds take the skin's BG colour and text takes its FG colour throughout.
            cmdClearFilter.BackColor = cSkins.BG
            cmdClearFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmdClearFilter.ForeColor = cSkins.FG

            For Each oButton As Button In PlayButtons
                oButton.BackColor = cSkins.BG
                oButton.FlatStyle = FlatStyle.Flat
            Next

            chkRepeat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            chkRepeat.BackColor = cSkins.BG

            VolumeBarColour = cSkins.BG
            ProgressBarColour = cSkins.BG
            TimerTextColour = cSkins.FG
            SetTimerTextColour = cSkins.FG
            ClickPointColour = cSkins.FG
            ListNew.BackColor = cSkins.BG
            ListNew.ForeColor = cSkins.FG
            ListNew.DrawGrid()
            ListTracksNew.BackColor = cSkins.BG
            ListTracksNew.ForeColor = cSkins.FG
            ListTracksNew.DrawGrid()
            Me.BackColor = cSkins.BG
            Panel1.BackColor = cSkins.BG

            lblTimer.ForeColor = cSkins.FG
            lblNewPos.ForeColor = cSkins.FG
            lblFilter.BackColor = cSkins.BG
            lblFilter.ForeColor = cSkins.FG

            lblRating.ForeColor = cSkins.FG
            lblRating.BackColor = cSkins.BG

            txtFilter.BackColor = cSkins.BG
            txtFilter.ForeColor = cSkins.FG

            fraPlayIcons.BackColor = cSkins.BG
            lblTimer.BackColor = cSkins.BG
            lblNewPos.BackColor = cSkins.BG

            ' Redraws the volume bar at its current level after the colour fields above have been
            ' changed.
            DrawVolBar(VolPercent)

            ' This runs after the images are assigned because each size is taken from the image. A
            ' 32x32 image gives a 42x42 button placed 18 pixels from the top of the frame.
            For Each oControl As Control In fraPlayIcons.Controls
                If TypeOf oControl Is Button Then
                    With CType(oControl, Button)
                        .Width = .Image.Width + 10
                        .Height = .Image.Height + 10
                        .Top = 18
                    End With
                End If
                If TypeOf oControl Is CheckBox Then
                    With CType(oControl, CheckBox)
                        .Width = .Image.Width + 10
                        .Height = .Image.Height + 10
                        .Top = 18
                    End With
                End If

            Next

            imgAbout.BackgroundImage = cSkins("About")

        Catch ex2 As Exception
            cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' The mini window uses the skin's small icon set and then reapplies its own colours.
        Try

            Mini.imgPrev.Image = cSkins.SmallIcon("Prev")
            Mini.imgNext.Image = cSkins.SmallIcon("Next")
            Mini.imgPlay.Image = cSkins.SmallIcon("Play")
            Mini.imgPause.Image = cSkins.SmallIcon("Pause")
            Mini.imgStop.Image = cSkins.SmallIcon("Stop")
            Mini.imgResize.Image = cSkins.SmallIcon("Maximise")
            Mini.imgExit.Image = cSkins.SmallIcon("Close")
            Mini.SetFormColours()

        Catch ex2 As Exception
            cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Hides the playlist panel and clears the PLShowing flag that records its state.
    ''' </summary>
    Private Sub HidePlaylist(ByVal SuppressSizeChange As Boolean)

        PLShowing = False
        PanelPL.Visible = False

    End Sub

    Private Sub ShowPlayList()

        PLShowing = True
        PanelPL.Visible = True

    End Sub

    ''' <summary>
    ''' Reads each colour from settings, falling back to the given default when no value is saved,
    ''' then repaints the timer labels and volume bar with them.
    ''' </summary>
    Private Sub SetColours()

        VolumeBarColour = cSettings.sGet("YP2VolumeBarColour", SystemColors.ButtonShadow)
        ProgressBarColour = cSettings.sGet("YP2ProgressBarColour", SystemColors.Highlight)
        TimerTextColour = cSettings.sGet("YP2TimerTextColour", BlackInk)
        SetTimerTextColour = cSettings.sGet("YP2SetTimerTextColour", Grey40)
        ClickPointColour = cSettings.sGet("YP2ClickPointColour", RedInk)
        lblTimer.ForeColor = TimerTextColour
        lblNewPos.ForeColor = SetTimerTextColour
        DrawVolBar(VolPercent)

    End Sub

    ''' <summary>
    ''' The play state is read once before any branch, so the decision rests on the state at the
    ''' moment of the click.
    ''' </summary>
    Private Sub ClickedPlay()

        Dim lPlayState As WMPLib.WMPPlayState = Player.playState
        Try

            ' A paused track resumes and stays the current file.
            If lPlayState = WMPLib.WMPPlayState.wmppsPaused Then
                PausePlay()
            Else
                ' Otherwise the first selected row is played, or the first row in the list when
                ' nothing is selected. The row's Tag holds the full file path.
                CurrentFile = ""
                If ListTracksNew.SelectedItems.Count > 0 Then
                    CurrentFile = ListTracksNew.SelectedItems(0).Tag
                Else
                    CurrentFile = ListTracksNew.Items(0).Tag
                End If

                If CurrentFile = "" Then
                    MsgBox("Please specify your music folder, or drag and drop one or more audio files into the files window (below)")
                Else
                    Play()
                End If

            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Shows the busy cursor and suppresses list updates while the track order is shuffled, then
    ''' resumes and redraws once at the end.
    ''' </summary>
    Private Sub RandomiseListNew()

        Try

            BusyMouse()
            ListTracksNew.SuppressUpdate()
            ' The current file is passed when one is set, otherwise an empty string. In both cases
            ' RandomiseListview runs twice over the list.
            If CurrentFile = "" Then
                modSubs.RandomiseListview(ListTracksNew, "")
                modSubs.RandomiseListview(ListTracksNew, "")
            Else
                modSubs.RandomiseListview(ListTracksNew, CurrentFile)
                modSubs.RandomiseListview(ListTracksNew, CurrentFile)
            End If
            ListTracksNew.ResumeUpdate()
            ListTracksNew.RedrawBody()
            NormalMouse()

        Catch outerEx As Exception
            cLog.AddAction(outerEx, System.Reflection.MethodBase.GetCurrentMethod())
            ' The list is resumed here as well, so a failed shuffle does not leave it suppressed.
            ListTracksNew.ResumeUpdate()
            NormalMouse()
        End Try

    End Sub

    ''' <summary>
    ''' Brings back whichever window is in use: the mini window if it is visible, otherwise this
    ''' form.
    ''' </summary>
    Private Sub RestoreWindow()

        If Mini.Visible Then
            Mini_Restore()
        Else
            Me.Show()
        End If

    End Sub

    Private Sub FindFileInList(ByVal FiletoFind As String)

        FindFileInListNew(FiletoFind)

    End Sub

    ''' <summary>
    ''' Selects, focuses and scrolls to the row whose key equals the given path.
    ''' </summary>
    Private Sub FindFileInListNew(ByVal FiletoFind As String)

        Try

            ' An empty path falls back to the first row, or stays empty when the list has no rows.
            If FiletoFind = "" Then
                If ListTracksNew.Items.Count > 0 Then
                    FiletoFind = ListTracksNew.Items(0).Tag
                End If
            End If

            ' Rows are looked up by key, which is the full path, so a path that matches no row
            ' simply ends the method.
            Dim r As clsRow = ListTracksNew.Items(FiletoFind)

            If r Is Nothing Then Exit Sub
            ListTracksNew.SuspendLayout()
            ListTracksNew.FocusRow(r, True)
            r.Selected = True
            ListTracksNew.EnsureVisibleByRow(r)
            ListTracksNew.ResumeLayout()
            ListTracksNew.RedrawBody()


        Catch ex As Exception
            ' Only the exception message is logged here, not the exception itself.
            cLog.AddAction(ex.Message, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuClearList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmClearList.Click

        ClearList()

    End Sub

    ''' <summary>
    ''' The file collection and the visible rows are cleared together so that the two stay in step.
    ''' </summary>
    Private Sub ClearList()

        FilesCol.Clear()
        ListTracksNew.ClearRows(False)

    End Sub

    ''' <summary>
    ''' The Copying flag stops a second copy from starting while one is running. The copy menu item
    ''' stays disabled and the stop item enabled until the method ends.
    ''' </summary>
    Public Sub mnuCopyFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmCopyFiles.Click

        If Copying Then
            MsgBox("Please wait for the existing copy operation to finish")
            Exit Sub
        End If

        Try

            Dim DestFolder As String
            tsmCopyFiles.Enabled = False
            tsmStopCopying.Enabled = True

            Dim CopyCol As New Collection
            Dim i, j As Integer

            ' The last destination used is offered as the start folder, with My Documents as the
            ' default. An empty answer means the dialog was cancelled, and nothing is copied.
            DestFolder = cFileSel.GetPath(cSettings.sGet("CopyToPath", cSpecialFolders.MyDocsFolder), "Specify destination folder", True)

            If DestFolder <> "" Then

                StopCopy = False
                Copying = True

                DestFolder = cFile.AddSlashIfMissing(DestFolder)
                cSettings.sSet("CopyToPath", DestFolder)

                DisableMusicList()

                BusyBGmouse()
                ' Collects the selected paths first. A file that already sits in the destination
                ' folder is skipped, since it would be copied onto itself.
                For Each oRow As clsRow In ListTracksNew.SelectedItems
                    If Not cText.StringsEqual(DestFolder, cFile.PathOnly(oRow.Tag)) Then
                        CopyCol.Add(oRow.Tag)
                    End If
                Next
                EnableMusicList()

                ' The Collection is 1-based, so the index runs from 1 to Count. The title shows
                ' progress, for example "Copying 3 of 10 - song.mp3".
                For i = 1 To CopyCol.Count

                    Me.Text = "Copying " & i & " of " & CopyCol.Count & " - " & cFile.FileOnly(CopyCol.Item(i))

                    ' Processing pending events lets the stop command set StopCopy during the
                    ' copy. The flag is checked after each file, so the file in progress always
                    ' finishes first.
                    cDelay.RegularDoEvents()
                    cFile.CopyFileIfNewer(CopyCol.Item(i), System.IO.Path.Combine(DestFolder, cFile.FileOnly(CopyCol.Item(i))))
                    If StopCopy Then
                        StopCopy = False
                        Exit For
                    End If

                Next

                CopyCol.Clear()
                Me.Text = "Copying complete"
                Copying = False
                NormalMouse()

            End If

        Catch Ex As Exception
            Copying = False
            StopCopy = False
            cLog.AddAction(Ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' These run after the Try, so the menu items are restored on success, on cancel and on
        ' error alike.
        tsmCopyFiles.Enabled = True
        tsmStopCopying.Enabled = False

    End Sub

    ''' <summary>
    ''' The bookmark value is in seconds and is written straight to the player position.
    ''' </summary>
    Private Sub fBM_ChangedBookmark(ByVal Seconds As Double) Handles fBM.ChangedBookmark

        If Not Player Is Nothing Then
            Player.controls.currentPosition = Seconds
        End If

    End Sub

    Public Sub mnuRenameFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmRenameFile.Click

        On Error GoTo ErrHandler

        Dim OldFilename As String
        Dim NewFilename As String
        ' With no focused row there is nothing to rename.
        If ListTracksNew.FocusedItem Is Nothing Then Exit Sub
        OldFilename = ListTracksNew.FocusedItem.Tag
        NewFilename = ListTracksNew.FocusedItem.Tag
        ' The dialog opens in the file's own folder with its current name and an extension filter.
        ' An empty result means the rename was cancelled.
        NewFilename = cFileSel.GetOutputFilename("Enter the new filename", cFile.PathOnly(NewFilename), NewFilename, "*." & cFile.ExtOnly(NewFilename))
        If NewFilename = "" Then Exit Sub
        If Not cText.StringsEqual(NewFilename, OldFilename) Then
            ' If the rename raises an error, control jumps to ErrHandler before any of the updates
            ' below run.
            Rename(OldFilename, NewFilename)
            'Find out if it is the currently playing file, if so update the information
            If CurrentFile = OldFilename Then CurrentFile = NewFilename
            cPlaylists.DoRename(OldFilename, NewFilename)
            cPlaylists.Save()
            ' only needed to update list
            FillPlaylists()
            ' The row's text, key and tag are all updated, so later lookups by path find the
            ' renamed row.
            ListTracksNew.FocusedItem.Text = cFile.FileOnly(NewFilename)
            ListTracksNew.FocusedItem.Key = NewFilename
            ListTracksNew.FocusedItem.Tag = NewFilename
            ListTracksNew.RedrawBody()
        End If


LbLExit:
        Exit Sub

ErrHandler:
        ' A failed rename changes nothing else: no playlist, rating, current file or row.
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume LbLExit

    End Sub

    ''' <summary>
    ''' Replaces the track list with the entries of an M3U file and starts playing the first one.
    ''' </summary>
    Private Sub LoadM3U(ByVal M3UFile As String)

        On Error GoTo ErrHandler

        ' The list is cleared before the file is read, so it stays empty if the playlist is empty
        ' or unreadable.
        ListTracksNew.ClearRows(True)
        Dim M3UContents As String = ""
        Dim SearchStrings() As String

        cFile.ReadUnicodeForced(M3UFile, M3UContents)
        If Len(M3UContents) = 0 Then Exit Sub

        Dim Count As Integer

        BusyMouse()

        ' Entries are split on line ends, CRLF as written on Windows or LF as on Linux.
        SearchStrings = Split(Replace(M3UContents, vbCrLf, vbLf), vbLf)
        Dim oRow3 As clsRow
        For Count = 0 To UBound(SearchStrings)
            ' Lines starting with # are M3U directives, not tracks, and blank lines are skipped.
            If Not Microsoft.VisualBasic.Left(SearchStrings.GetValue(Count), 1) = "#" And Not Trim(SearchStrings.GetValue(Count)) = "" Then
                ' An entry with no separator is treated as relative to the playlist's own folder.
                If InStr(SearchStrings.GetValue(Count), IO.Path.DirectorySeparatorChar) = 0 Then SearchStrings.SetValue(cFile.AddSlashIfMissing(cFile.PathOnly(M3UFile)) & SearchStrings.GetValue(Count), Count)
                ' If the path still does not exist, its first folder is dropped and the rest is
                ' joined onto the music folder.
                If Not cFile.FileExists(SearchStrings.GetValue(Count)) Then SearchStrings.SetValue(cFile.PathCombine(MusicFolder, cFile.RemoveFirstFolder(SearchStrings.GetValue(Count))), Count)
                oRow3 = New clsRow
                oRow3.FG = System.Drawing.SystemColors.ControlText
                oRow3.Tag = SearchStrings.GetValue(Count)
                oRow3.Text = cFile.FileOnly(SearchStrings.GetValue(Count))
                oRow3.Key = SearchStrings.GetValue(Count)
                oRow3.Cells.Add(New clsCell(Format(cFile.FileModifiedDate(SearchStrings.GetValue(Count)), "yyyy-MM-dd")), "", Nothing, Nothing)
                ' Size is bytes divided by 1,024,000, rounded to two places. For example,
                ' 3,543,040 bytes shows as "3.46 mb".
                oRow3.Cells.Add(New clsCell(Math.Round(cFile.Filesize(SearchStrings.GetValue(Count)) / 1024000, 2) & " mb"), "", Nothing, Nothing)
                ListTracksNew.AddRow(oRow3)
            End If
        Next Count

        ListTracksNew.RedrawBody()

        ' After loading, any current track is stopped and the first row is focused, made current
        ' and played.
        StopPlaying()
        FocusTrack(0)
        ListTracksNew.RedrawBody()
        CurrentFile = ListTracksNew.Items(0).Tag
        Play()
        NormalMouse()

        Exit Sub

ErrHandler:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        ' Resume Next logs the error and carries on with the next statement, so one failing line
        ' does not abort the rest of the load.
        Resume Next

    End Sub

    ''' <summary>
    ''' Does nothing when no file is current. Otherwise it selects and then focuses the current
    ''' song's index.
    ''' </summary>
    Private Sub HighlightCurrentSong()

        Try

            If CurrentFile = "" Then Exit Sub
            SelectTrack(GetCurrentSongIndex, True)
            FocusTrack(GetCurrentSongIndex)

        Catch Ex As Exception
            cLog.AddAction(Ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Any exception is ignored, so hiding can be called even while the icon is being torn down.
    ''' </summary>
    Public Sub HideTrayIcon()

        Try
            If TrayIcon Is Nothing Then Exit Sub
            If TrayIcon.Visible Then TrayIcon.Visible = False
        Catch Ex As Exception
        End Try

    End Sub

    Private Sub SetTrayIcon()

        Try
            Dim sTitle As String

            ' The label is cut to 45 characters. With the nine-character prefix and the
            ' nine-character " (Paused)" suffix, the longest tip text is 63 characters.
            If CurrentTrackLabel.Length > 45 Then
                sTitle = CurrentTrackLabel.Substring(0, 45)
            Else
                sTitle = CurrentTrackLabel
            End If

            Dim icn As System.Drawing.Icon

            ' Paused is tested before Playing, so a paused track shows the pause image. Anything
            ' that is neither paused nor playing shows the stop image with a fixed tip.
            If Paused Then
                icn = System.Drawing.Icon.FromHandle(cSkins("Pause").GetHicon)
                TrayIcon.Icon = icn
                TrayIcon.Text = "yPlay2 - " & sTitle & " (Paused)"

            ElseIf Playing() Then
                icn = System.Drawing.Icon.FromHandle(cSkins("Play").GetHicon)
                TrayIcon.Icon = icn
                TrayIcon.Text = "yPlay2 - " & sTitle

            Else
                icn = System.Drawing.Icon.FromHandle(cSkins("Stop").GetHicon)
                TrayIcon.Icon = icn
                TrayIcon.Text = "yPlay2 by Northwind Media"

            End If

            If Not TrayIcon.Visible Then TrayIcon.Visible = True

        Catch Ex As Exception
            cLog.AddAction(Ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuMakeM3U_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmMakeM3U.Click

        On Error GoTo ErrHandler

        Dim M3UName As String
        ' With an empty list there is nothing to write, so no dialog is shown.
        If TrackCount() = 0 Then Exit Sub

        M3UName = cFileSel.GetOutputFilename("Enter the new M3U file name", MusicFolder, "Playlist.m3u", "*.m3u")

        If M3UName = "" Then Exit Sub
        ' A name without the m3u extension has it replaced: "mix.txt" becomes "mix.m3u".
        If Not cFile.ExtOnly(M3UName) = "m3u" Then M3UName = cFile.FileWithoutExt(M3UName) & ".m3u"

        'Also save it as an instance of our class so we can add files to it:
        Dim coll As New Collection
        ' Only the selected rows go into the playlist, in selection order, as full paths.
        Dim oRow As clsRow
        For Each oRow In ListTracksNew.SelectedItems
            coll.Add(oRow.Tag)
        Next
        cPlaylists.CreateM3U(M3UName, coll)

LbLExit:
        Exit Sub

ErrHandler:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

    ''' <summary>
    ''' Rebuilds the custom playlist from every row in the list, in display order.
    ''' </summary>
    Private Sub CopyListToPL0()

        CustomPL.Clear()
        Dim oRow As clsRow
        For Each oRow In ListTracksNew.Items
            CustomPL.AddFile(oRow.Tag)
        Next

    End Sub

    ''' <summary>
    ''' Callers must first check that FocusedRow is not Nothing, as the delete handler does.
    ''' </summary>
    Private Function FocusedFilename() As String

        Return ListTracksNew.FocusedRow.Tag

    End Function

    Public Sub mnuDeleteFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmDeleteFile.Click

        Try

            If Not ListTracksNew.FocusedRow Is Nothing Then

                Dim sFilename As String = FocusedFilename()
                ' The file must still exist on disk; otherwise the user is told and nothing is
                ' changed.
                If cFile.FileExists(sFilename) Then

                    Dim Response As MsgBoxResult = MsgBox("Are you sure you want to delete this file?", MsgBoxStyle.YesNo)

                    If Response = MsgBoxResult.No Then
                        'run screaming... run and don't look back!
                        Exit Sub
                    Else
                        ' After erasing, the path is removed from every playlist and from the
                        ' ratings, saved, and the playlist display is refilled before the row is
                        ' dropped.
                        cFile.EraseFile(sFilename)

                        'Remove from playlists:
                        Dim oPL As clsPlaylist
                        For Each oPL In cPlaylists
                            oPL.RemoveFile(sFilename)
                        Next

                        cPlaylists.RemoveRating(sFilename)
                        cPlaylists.Save()
                        FillPlaylists()

                        RemoveFileFromList(sFilename)
                        ListTracksNew.RedrawBody()
                    End If
                Else
                    MsgBox("Can't find " & sFilename)
                End If
            End If

        Catch Ex As Exception
            cLog.AddAction(Ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Removes the row by its key, the full path. Exceptions are ignored, for example when no row
    ''' has that key.
    ''' </summary>
    Private Sub RemoveFileFromList(ByVal Filename As String)

        Try
            ListTracksNew.DeleteRowByKey(Filename)
        Catch Ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sums sizes from the list's size column and reports the totals for all shown rows and for
    ''' selected rows in the About image's tooltip.
    ''' </summary>
    Private Sub CountMegs()
        On Error GoTo ErrHandler
        Dim Part As Double
        Dim TotalMegs, SelectedMegs As Double
        For Each oRow As clsRow In ListTracksNew.Items
            ' Val reads only the leading number of the cell text, so "3.46 mb" adds 3.46.
            Part = Val(oRow.Cells.Item(2).Text)
            TotalMegs = TotalMegs + Part
            If oRow.Selected Then
                SelectedMegs = SelectedMegs + Part
            End If
            ' Checked after each row, so setting StopReadingSongInfo ends the count early with a
            ' "Count stopped" tip.
            If StopReadingSongInfo Then
                ToolTip1.SetToolTip(imgAbout, "Count stopped")
                Exit Sub
            End If
        Next
        ToolTip1.SetToolTip(imgAbout, "About yPlay. Shown: " & TotalMegs & "mb Selected: " & SelectedMegs & "mb")

LbLExit:
        Exit Sub

ErrHandler:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

End Class
