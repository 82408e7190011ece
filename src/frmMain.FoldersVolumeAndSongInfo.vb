' Handles the main form's playlist and track-list menu actions, refreshes per-track details in the
' track grid, and maps mouse positions on the volume and progress pictures to volume and seek
' values. ctxPL_Opening stores the focused playlist row in EditingPL, and the playlist handlers
' read it afterwards. Each change to a playlist or file location is followed by cPlaylists.Save
' and, in most handlers, by FillPlaylists to rebuild the playlist grid. Track rows get their
' details from UpdateFileInList. That method reads a cached clsSongInfo, or builds one from
' Windows Media Player metadata through GetSongInfo, and writes it into the row's cells.
Imports LibLorbetoWin

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renames the playlist chosen when the context menu opened. EditingPL is -1 when no playlist
    ''' row was focused, and in that case nothing happens.
    ''' </summary>
    Public Sub mnuRenamePL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmRenamePL.Click
        If EditingPL < 0 Then Exit Sub

        Try
            Dim sTitle As String = cPlaylists(EditingPL).Title
            Dim NewTitle As String = InputBox("Enter the playlist title", , sTitle)
            ' InputBox returns an empty string on Cancel, so the blank check also covers Cancel
            ' and leaves the title unchanged.
            If NewTitle <> sTitle And NewTitle.Trim <> "" Then
                cPlaylists(EditingPL).Title = NewTitle
                ' The playlist grid's rows are keyed by the playlist index as text, so this
                ' updates the visible title without rebuilding the grid.
                ListNew.Items.Item(CStr(EditingPL)).Cells(0).Text = NewTitle
                cPlaylists.Save()
            End If
        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Only after OK, reapplies the shared UI font to every open form. The two custom grids are
    ''' then redrawn explicitly, and the settings file is saved so the choice persists.
    ''' </summary>
    Public Sub mnuSetFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmSetFont.Click
        Try
            Dim fs As New LibLorbetoWin.frmSetFontSize
            If fs.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                For Each F As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                    Globals.cFormFont.SetFormFont(F, Globals.cUIFont.UIFont, True)
                Next
                ListNew.DrawGrid()
                ListTracksNew.DrawGrid()

                Globals.cSettings.SaveSettings(SETTINGS_FILE)
            End If
        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes. Selected rows are first removed from the playlist and tagged
    ''' "REMOVEME", because the selection is being enumerated and rows can't be deleted during that
    ''' loop.
    ''' </summary>
    Private Sub RemoveSelectedFromPlaylist()
        Dim PL As clsPlaylist = cPlaylists(PlayListID)

        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedItems
            PL.RemoveFile(R.Tag)
            R.Tag = "REMOVEME"
        Next
        cPlaylists.Save()

        ' Walks backwards so each removal leaves the indices still to be visited unchanged. With
        ' marked rows 1 and 3 out of 5, the loop removes 3 first, and row 1 is still at index 1.
        For i As Integer = TrackCount() - 1 To 0 Step -1
            If ListTracksNew.Items(i).Tag = "REMOVEME" Then
                ListTracksNew.Items.Remove(i)
            End If
        Next
        ListTracksNew.RedrawBody()

        'number of tracks
        ListNew.FocusedItem.Cells(1).Text = cPlaylists(PlayListID).Count
        ListNew.RedrawBody()
    End Sub

    ''' <summary>
    ''' Toggles the folder link of the EditingPL playlist. When the item is unchecked, a chosen
    ''' folder makes the playlist virtual, titles it after the folder and rescans it. When it is
    ''' checked, the link is removed, the file list is cleared and the playlist is rescanned.
    ''' </summary>
    Public Sub tsmAssociateWithFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmAssociateWithFolder.Click
        Dim NewFolder As String = ""

        Try
            ' cPlaylists is indexed here by the row's Name, not by the numeric index.
            Dim PLID As String = ListNew.Items(CStr(EditingPL)).Name

            If tsmAssociateWithFolder.Checked = False Then
                NewFolder = Globals.cFileSel.GetPath(MusicFolder, "Locate the folder to associate", True)

                ' An empty path means the folder dialog was cancelled. The playlists are still
                ' saved and refilled below.
                If NewFolder <> "" Then
                    tsmAssociateWithFolder.Checked = True
                    cPlaylists(PLID).IsVirtual = True
                    cPlaylists(PLID).VirtualFolder = NewFolder
                    ' The title is the second-to-last piece, so the path is expected to end in a
                    ' separator: "C:\Music\Jazz\" splits to {"C:","Music","Jazz",""} and gives
                    ' "Jazz".
                    Dim ss() As String = Split(NewFolder, IO.Path.DirectorySeparatorChar)
                    cPlaylists(PLID).Title = ss(UBound(ss) - 1)
                    cPlaylists(PLID).Rescan()
                End If
            Else
                ' Files are cleared before Rescan so that no tracks gathered from the old folder
                ' remain.
                cPlaylists(PLID).VirtualFolder = ""
                cPlaylists(PLID).IsVirtual = False
                cPlaylists(PLID).ClearFiles()
                tsmAssociateWithFolder.Checked = False
                cPlaylists(PLID).Rescan()
            End If

            cPlaylists.Save()
            FillPlaylists()
            DisplayPLByID(EditingPL)

        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Points an existing folder playlist at a new folder using the same steps as
    ''' tsmAssociateWithFolder, with nothing done when the dialog returns an empty path.
    ''' </summary>
    Public Sub tsmChangeFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmChangeFolder.Click
        Dim sPL As String = ListNew.Items(CStr(EditingPL)).Name
        Dim NewFolder As String = Globals.cFileSel.GetPath(MusicFolder, "Locate your audio folder", True)

        If NewFolder <> "" Then
            tsmAssociateWithFolder.Checked = True
            cPlaylists(sPL).IsVirtual = True
            cPlaylists(sPL).VirtualFolder = NewFolder
            ' Same rule as in tsmAssociateWithFolder: the path needs a trailing separator for the
            ' folder name to be the second-to-last piece.
            Dim ss() As String = Split(NewFolder, IO.Path.DirectorySeparatorChar)
            cPlaylists(sPL).Title = ss(UBound(ss) - 1)
            cPlaylists(sPL).Rescan()
            cPlaylists.Save()
            FillPlaylists()
            DisplayPLByID(EditingPL)
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected files into the configured junk folder. Each moved file is removed from
    ''' every playlist and from the track list. The move stops before touching anything when the
    ''' setting is empty or the folder doesn't exist.
    ''' </summary>
    Public Sub tsmMoveToJunk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmMoveToJunk.Click
        Dim JunkPath As String = Globals.cSettings.sGet("JunkPath", "")

        If JunkPath = "" Then
            MsgBox("Junk path not configured")
            Exit Sub

        ElseIf Not Globals.cFile.FolderExists(JunkPath) Then
            MsgBox("Junk path doesn't exist")
            Exit Sub
        End If

        ' Paths are gathered first because RemoveFileFromList changes the rows that the selection
        ' loop would otherwise still be reading.
        Dim cFS As New Microsoft.VisualBasic.Collection

        ' Normalised with a trailing separator before it is compared with each file's folder, so a
        ' file already in the junk folder is skipped.
        JunkPath = Globals.cFile.AddSlashIfMissing(JunkPath)

        DisableMusicList()
        LibLorbetoWin.cSubs.BusyMouse()
        Dim NewName As String
        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedItems
            If Not Globals.cText.StringsEqual(JunkPath, Globals.cFile.PathOnly(R.Tag)) Then
                cFS.Add(R.Tag)
            End If
        Next

        For Each FileS As String In cFS
            Me.Text = "Moving " & FileS
            ' Lets the caption repaint between files. The track list is disabled above so that no
            ' clicks act on it while events are pumped.
            Application.DoEvents()

            NewName = System.IO.Path.Combine(JunkPath, Globals.cFile.FileOnly(FileS))
            ' Any file of the same name already in the destination is erased, so the move
            ' overwrites it.
            Globals.cFile.EraseFile(NewName)

            Globals.cFile.MoveFile(FileS, NewName)

            For Each aPL As clsPlaylist In cPlaylists
                aPL.RemoveFile(FileS)
            Next
            RemoveFileFromList(FileS)
        Next
        cFS.Clear()

        Me.Text = "Move complete"

        cPlaylists.Save()
        FillPlaylists()
        EnableMusicList()
        LibLorbetoWin.cSubs.NormalMouse()
    End Sub

    Private Sub DisableMusicList()
        ListTracksNew.Enabled = False
    End Sub

    Private Sub EnableMusicList()
        ListTracksNew.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as tsmMoveToJunk_Click, but the target is MusicFolder. Files already in that
    ''' folder are skipped.
    ''' </summary>
    Public Sub tsmMoveToMusic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmMoveToMusic.Click
        If Not Globals.cFile.FolderExists(MusicFolder) Then
            MsgBox("Music folder doesn't exist")
            Exit Sub
        End If

        Dim cFS As New Microsoft.VisualBasic.Collection

        DisableMusicList()
        LibLorbetoWin.cSubs.BusyMouse()
        Dim NewName As String
        For Each R As LibLorbetoControls.CustomControls.clsRow In ListTracksNew.SelectedRows
            If Not Globals.cText.StringsEqual(MusicFolder, Globals.cFile.PathOnly(R.Tag)) Then cFS.Add(R.Tag)
        Next

        For Each FileS As String In cFS
            Me.Text = "Moving " & FileS
            Application.DoEvents()

            NewName = System.IO.Path.Combine(MusicFolder, Globals.cFile.FileOnly(FileS))
            Globals.cFile.EraseFile(NewName)

            Globals.cFile.MoveFile(FileS, NewName)

            For Each aPL As clsPlaylist In cPlaylists
                aPL.RemoveFile(FileS)
            Next
            RemoveFileFromList(FileS)
        Next
        cFS.Clear()

        Me.Text = "Move complete"

        cPlaylists.Save()
        FillPlaylists()
        EnableMusicList()
        ListTracksNew.RedrawBody()
        LibLorbetoWin.cSubs.NormalMouse()
    End Sub

    Public Sub SpeakTooltip(ByVal ToolTip As String)
    End Sub

    ''' <summary>
    ''' The timer disables itself on its first tick, so the update check runs once. With On Error,
    ''' any failure is logged and execution resumes at the following statement.
    ''' </summary>
    Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick
        On Error GoTo ErrHand

        TimerUpdate.Enabled = False
        If Updater.NoAutoCheck Then
            Globals.cLog.AddAction("Check for update disabled")
            Exit Sub
        End If

        If Updater.DoCheckNow Then
            Globals.cLog.AddAction("TimerUpdate - DoCheckNow = true")
            CheckForUpdate(True, False)
        End If

        Exit Sub
ErrHand:
        Globals.cLog.AddAction(Err.Description, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A left click restores the player, a middle click starts playback, and other buttons are
    ''' ignored.
    ''' </summary>
    Private Sub TrayIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ShowPlayer()

        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            Play()

        End If
    End Sub

    Private Sub ctxPL_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxPL.Opening
        Try
            ' Throws when no row is focused. The catch then sets EditingPL to -1, which the
            ' playlist handlers treat as "no playlist".
            EditingPL = ListNew.FocusedRow.Key
        Catch ex As Exception
            EditingPL = -1
        End Try
    End Sub

    ''' <summary>
    ''' Enables the file actions only when the focused track's file exists on disk. The focused
    ''' row's Tag holds the full file path.
    ''' </summary>
    Private Sub ctxFileList_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxFileList.Opening
        If ListTracksNew.FocusedRow Is Nothing Then Exit Sub

        Dim FileName As String = ListTracksNew.FocusedItem.Tag

        ShowRating(cPlaylists.RatingByFilename(FileName))

        If Globals.cFile.FileExists(FileName) Then
            tsmDeleteFile.Enabled = True
            tsmMoveToJunk.Enabled = True
            ' A substring test, so files in subfolders of MusicFolder also have Move to Music
            ' disabled.
            If Not Globals.cFile.PathOnly(FileName).Contains(MusicFolder) Then
                tsmMoveToMusic.Enabled = True
            Else
                tsmMoveToMusic.Enabled = False
            End If

            tsmAddTo.Enabled = True
            EditTrackDetailsToolStripMenuItem.Enabled = True
            ' Editing details is blocked for the file now loaded in the player. If no media is
            ' loaded the exception is swallowed, and the item stays enabled.
            Try
                If Player.currentMedia.sourceURL.ToLower = FileName.ToLower Then
                    EditTrackDetailsToolStripMenuItem.Enabled = False
                End If
            Catch
            End Try

            tsmRenameFromInfo.Enabled = True
            tsmRenameFile.Enabled = True
            RenameUsingAlbumTrackArtistTitleToolStripMenuItem.Enabled = True
            RenameUsingArtistAlbumTrackTitleToolStripMenuItem.Enabled = True
        Else
            tsmDeleteFile.Enabled = False
            tsmMoveToJunk.Enabled = False
            tsmMoveToMusic.Enabled = False
            tsmAddTo.Enabled = False
            EditTrackDetailsToolStripMenuItem.Enabled = False

            tsmRenameFromInfo.Enabled = False
            tsmRenameFile.Enabled = False
            RenameUsingAlbumTrackArtistTitleToolStripMenuItem.Enabled = False
            RenameUsingArtistAlbumTrackTitleToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub ListFiles_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        ' Every label edit is cancelled, so list text can't be changed in place.
        e.CancelEdit = True
    End Sub

    Private Function GetCurrentSongIndex() As Integer
        Try
            ' Track rows are keyed by file path, so this finds the row of the current file. It
            ' returns -1 if the lookup throws.
            Return ListTracksNew.Items.IndexOfKey(CurrentFile)
        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            Return -1
        End Try
    End Function

    Private Sub PicVol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicVol.Click
    End Sub
    ''' <summary>
    ''' Clamps the percentage to 0–100 and fills the picture from the bottom up to it. For a height
    ''' of 80 at 25%, Y = 80 - 80/100*25 = 60, so rows 60 to 80 are filled.
    ''' </summary>
    Private Sub DrawVolBar(ByVal NewPercentage As Integer)
        VolPercent = NewPercentage
        If VolPercent < 0 Then VolPercent = 0
        If VolPercent > 100 Then VolPercent = 100
        Dim Y As Integer = PicVol.ClientSize.Height - (PicVol.ClientSize.Height / 100 * VolPercent)
        Dim B As New Drawing.Bitmap(PicVol.ClientRectangle.Width, PicVol.ClientRectangle.Height)
        Dim OldImage As Drawing.Image = PicVol.BackgroundImage
        Dim G As Drawing.Graphics = Drawing.Graphics.FromImage(B)
        G.Clear(Drawing.SystemColors.Control)
        Using Brush As New Drawing.SolidBrush(VolumeBarColour)
            G.FillRectangle(Brush, 0, Y, PicVol.ClientSize.Width, PicVol.ClientSize.Height)
        End Using
        PicVol.BackgroundImage = B
        ' The previous bitmap is disposed only after the new one is assigned, so the picture never
        ' holds a disposed image.
        If OldImage IsNot Nothing Then OldImage.Dispose()
        G.Dispose()
    End Sub
    ''' <summary>
    ''' Does the reverse of DrawVolBar. Y is clamped to the picture, and the percentage is measured
    ''' from the bottom: with H = 80 and Y = 20, Perc = (80-20)/80*100 = 75. The bar is then redrawn
    ''' and the value passed to the player.
    ''' </summary>
    Private Sub CalcVolPosFromPicVol(ByVal Y As Integer)
        Dim H As Integer = PicVol.ClientSize.Height
        If Y < 0 Then
            Y = 0
        ElseIf Y > H Then
            Y = H
        End If
        Dim Perc As Integer = CInt((H - Y) / H * 100)
        DrawVolBar(Perc)
        VolBarToPlayer()
    End Sub

    Private Function GetSongInfo(ByVal FileName As String) As clsSongInfo
        ' Creates a media object through GetInfoPlayer and reads it with the overload below.
        Return GetSongInfo(GetInfoPlayer.newMedia(FileName))
    End Function

    ''' <summary>
    ''' Each attribute is read in its own Try, so one unreadable tag doesn't stop the rest from
    ''' being read.
    ''' </summary>
    Private Function GetSongInfo(ByVal InfoMedia As WMPLib.IWMPMedia) As clsSongInfo
        Dim S As New clsSongInfo

        S.Duration = InfoMedia.duration

        Try
            Dim ss As String = InfoMedia.getItemInfo("Bitrate")
            ' Val gives 0 for non-numeric text, and a zero bitrate leaves the bitrate cell
            ' untouched in UpdateFileInList.
            S.Bitrate = CInt(Val(ss))
            ss = InfoMedia.getItemInfo("IsVBR")
            If ss <> "" Then S.isVBR = CBool(ss)
        Catch ex As Exception
        End Try

        Try
            S.Title = InfoMedia.getItemInfo("Title")
        Catch ex As Exception
        End Try
        Try
            S.Artist = InfoMedia.getItemInfo("Author")
        Catch ex As Exception
        End Try
        ' "Author" is preferred, and "Artist" is only read when Author came back empty.
        If S.Artist.Length = 0 Then
            Try
                S.Artist = InfoMedia.getItemInfo("Artist")
            Catch ex As Exception
            End Try
        End If
        Try
            S.Album = InfoMedia.getItemInfo("Album")
        Catch ex As Exception
        End Try
        Try
            S.Track = InfoMedia.getItemInfo("WM/TrackNumber")
        Catch ex As Exception
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Refreshes details for every track row, advancing the progress bar per file. The maximum is
    ''' one above the track count, and the value is capped so it never exceeds it.
    ''' </summary>
    Private Sub UpdateFileInfos(ByVal Force As Boolean)
        ProgressBar1.Visible = True
        Try
            ProgressBar1.Maximum = TrackCount() + 1
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = ProgressBar1.Minimum

            Dim FName As String
            Dim R As LibLorbetoControls.CustomControls.clsRow = Nothing

            For n As Integer = 0 To LastFileIndex()
                R = ListTracksNew.Items(n)

                FName = R.Tag
                UpdateFileInList(Force, FName, R)
                ' StopReadingSongInfo lets other code end the scan early. The method then returns
                ' without the redraw and CountMegs below.
                If StopReadingSongInfo Then
                    ProgressBar1.Visible = False
                    Exit Sub
                End If

                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
            Next n
        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        ProgressBar1.Visible = False
        ListTracksNew.RedrawBody()
        CountMegs()
        Globals.cDelay.DoEvents()

    End Sub

    Private Sub UpdateFileInList(ByVal Force As Boolean, ByVal Filename As String, ByVal R As LibLorbetoControls.CustomControls.clsRow)
        Dim Fm As LibLorbeto.clsFileType
        Dim S As clsSongInfo

        ' Without Force, the cached info is reused. Otherwise the metadata is read again and added
        ' to the cache.
        If Not Force And cCache.Contains(Filename) Then
            'If cached then fill from cache
            S = cCache(Filename)
        Else
            'otherwise reload and save to cache
            S = GetSongInfo(Filename)
            cCache.Add(Filename, S)
        End If

        'Add new info from file
        If S.FileSize = 0 AndAlso Globals.cFile.FileExists(Filename) Then
            Fm = New LibLorbeto.clsFileType(Filename)
            ' Megabytes with their decimals, so only an empty file counts as missing.
            S.FileSize = Fm.lFileSize / 1024000
            S.FileDate = Fm.dFileModDate
            Globals.cDelay.RegularDoEvents()
        End If

        ' A size of 0 marks the row as missing in dark red ink instead of showing a date and size.
        If S.FileSize = 0 Then
            R.Cells.Item(1).Text = "File missing"
            R.Cells.Item(2).Text = "-"
            R.FG = LibLorbeto.cColours.modColours.DarkRedInk
        Else
            R.Cells.Item(1).Text = Format(S.FileDate, "yyyy-MM-dd")
            R.Cells.Item(2).Text = Math.Round(S.FileSize, 2) & " mb"
        End If

        ' Pads the row with empty cells up to the header's column count, so that cells 3 to 9
        ' below exist.
        Do While R.Cells.Count < ListTracksNew.Header.Cells.Count
            R.Cells.Add(New LibLorbetoControls.CustomControls.clsCell, "", Nothing, Nothing)
        Loop

        Try
            R.Cells.Item(3).Text = ToTimeValues(S.Duration)
        Catch
        End Try
        ' Bitrate is in bits per second: 192000 is shown as "192". VBR files show "VBR" instead.
        If S.Bitrate > 0 Then
            If S.isVBR = True Then
                R.Cells(4).Text = "VBR"
            Else
                R.Cells(4).Text = Math.Round((S.Bitrate / 1000), 0)
            End If
        End If
        R.Cells.Item(5).Text = S.Artist
        R.Cells.Item(6).Text = S.Title
        R.Cells.Item(7).Text = S.Album
        ' When the tags give no track number, one is taken from the file name.
        If S.Track = "" Then
            S.Track = ExtractTrackFromFilename(Globals.cFile.FileOnly(Filename))
        End If
        If IsNumeric(S.Track) Then
            ' Numbers under 500 are zero-padded to three digits ("7" becomes "007"). 500 and above,
            ' and tracks that are not a plain number such as "3/12", are left as they are.
            If CInt(S.Track) < 500 Then S.Track = Format(CInt(S.Track), "000")
        End If
        R.Cells.Item(8).Text = S.Track

        Dim rat As Integer = S.Rating
        ' A rating of zero or less leaves the rating cell as it was.
        If rat > 0 Then
            R.Cells(9).Text = rat.ToString
        End If
    End Sub

    ''' <summary>
    ''' Seeks to the clicked fraction of the progress bar. With a width of 200, X = 50 and a
    ''' duration of 240 s, the seek goes to 60 s. Any non-zero play state counts as active, and
    ''' targets outside (0, duration] are ignored.
    ''' </summary>
    Private Sub CalcPlayPosFromPicProg(ByVal X As Single)
        If Player.playState Then
            Try
                Dim iPercent As Single = CSng(X / picProgBack.ClientSize.Width)
                Dim iTimeNew As Single = CSng(Player.controls.currentItem.duration * iPercent)
                If iTimeNew > 0 And iTimeNew <= Player.controls.currentItem.duration Then
                    Player.controls.currentPosition = iTimeNew
                End If
            Catch ex As Exception
                Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Uses the same position arithmetic as CalcPlayPosFromPicProg, but only shows the time in
    ''' lblNewPos without seeking. The label is cleared while the player state is undefined.
    ''' </summary>
    Private Sub DisplayPosFromPicProg(ByVal X As Single)
        If Player.playState = WMPLib.WMPPlayState.wmppsUndefined Then
            lblNewPos.Text = ""
            Exit Sub
        End If
        Try
            Dim iPercent As Single = CSng(X / picProgBack.ClientSize.Width)
            Dim iTimeNew As Single = CSng(Player.controls.currentItem.duration * iPercent)
            If iTimeNew > 0 And iTimeNew <= Player.controls.currentItem.duration Then
                lblNewPos.Text = ToTimeValues(iTimeNew)
                Globals.cDelay.DoEvents()
            End If
        Catch ex As Exception
            Globals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
End Class
