' Handles the main form's track list and playlist list: the rating submenu, files dropped from
' outside the program, dragging tracks onto playlists and reordering playlists, player events and
' bulk tag edits. The ItemDrag handlers set DraggingTracks or DraggingPL and store the dragged
' rows in cDD; the drop handlers read those flags to pick a branch and then clear them, and a
' cancelled drag clears them in List_QueryContinueDrag. Player events do not change tracks
' directly: they set PlayNextTrack or ReadyToPlay, and UITimer and TimerPlayNext act on those
' flags on a later tick. cCache, keyed by a track row's Tag (the full file path), holds song info
' that is refreshed when playback starts and after tag edits.
Imports System.Threading
Imports System.IO.Directory
Imports System.IO
Imports LibLorbeto
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.Output.modMsg
Imports LibLorbetoWin.Screen.modForm
Imports LibLorbetoWin.FileOps.modFileOps
Imports LibLorbeto.Compress.modZip
Imports LibLorbeto.Integers.modInt
Imports LibLorbeto.Strings.modString
Imports LibLorbeto.SJFile.modFile
Imports LibLorbeto.Number.modNumber
Imports LibLorbeto.Reflections.modReflection
Imports LibLorbeto.clsSort
Imports LibLorbeto.cColours.modColours
Imports yPlay2.frmMain.eSettingsSection

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to RenameFromInfo to choose how a file is renamed; the title-only menu passes
    ''' TitleOnly (4).
    ''' </summary>
    Private Enum eRenameMode
        ArtistTitle = 1
        ArtistAlbumTrackTitle = 2
        AlbumTrackArtistTitle = 3
        TitleOnly = 4
    End Enum

    ''' <summary>
    ''' Builds a YouTube search from the cached artist and title of the focused track. For example,
    ''' artist "A" and title "B" give "A B", and a title alone gives " B" with a leading space. With
    ''' no cached text it falls back to the file name.
    ''' </summary>
    Private Sub FindOnYoutubeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindOnYoutubeToolStripMenuItem.Click
        Dim cSongInfo As clsSongInfo
        Dim FileID As String
        Dim Query As String


        If ListTracksNew.FocusedItem Is Nothing Then
            MsgBox("Select a file")
            Exit Sub
        End If

        ' Track rows carry the full file path in Tag, which is also the key into cCache.
        FileID = ListTracksNew.FocusedItem.Tag
        Query = ""

        If cCache.Contains(FileID) = True Then
            cSongInfo = cCache.Item(FileID)
            If cSongInfo.Artist.Length > 0 Then
                Query = cSongInfo.Artist
            End If

            If cSongInfo.Title.Length > 0 Then
                Query = Query & " " & cSongInfo.Title
            End If
        End If

        ' Runs when there is no cache entry or both fields are empty; it takes FileOnly of
        ' FileWithoutExt of the path.
        If Query.Length = 0 Then Query = cFile.FileOnly(cFile.FileWithoutExt(FileID))

        cWWW.WebSiteVisit("https://www.youtube.com/results?search_query=" & cXML.HtmlEncode(Query))
    End Sub
    Private Sub ImportYPlay1PlaylistsToolStripMenuItem_MouseMove(sender As Object, e As MouseEventArgs) Handles ImportYPlay1PlaylistsToolStripMenuItem.MouseMove

    End Sub
    ''' <summary>
    ''' Adds items 1 to 10 in order, so dropdown index i - 1 holds rating i; ShowRating relies on
    ''' that position. Tag stores the rating as a string, which ClickedRating converts back to an
    ''' Integer.
    ''' </summary>
    Private Sub SetupRatingsMenu()
        With RateSelectedToolStripMenuItem
            For Rating = 1 To 10
                Dim tsi As New ToolStripMenuItem()
                tsi.Text = Rating
                tsi.Name = Rating
                tsi.Tag = CStr(Rating)
                ' Add this item to Dropdown items   
                .DropDownItems.Add(tsi)
                ' Handle the clicked event of the sub-item
                AddHandler tsi.Click, AddressOf ClickedRating
            Next
        End With
    End Sub
    ''' <summary>
    ''' Checks only the item whose position matches Rating, so 0 or any value outside 1 to 10 leaves
    ''' every item unchecked. Any exception is swallowed, for example when fewer than ten items
    ''' exist yet.
    ''' </summary>
    Private Sub ShowRating(Rating As Integer)
        Dim tsi As ToolStripMenuItem

        Try
            For i = 1 To 10
                tsi = DirectCast(RateSelectedToolStripMenuItem.DropDownItems(i - 1), ToolStripMenuItem)
                If i = Rating Then
                    tsi.Checked = True
                Else
                    tsi.Checked = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Applies the clicked rating to every selected track: first to the playlists store, then to
    ''' the cache entry, then to the text of cell 9. Each row has its own Try, so a row that fails
    ''' does not stop the rest.
    ''' </summary>
    Private Sub ClickedRating(sender As Object, e As EventArgs)
        Dim Rating As Integer

        Try
            Rating = DirectCast(sender, ToolStripMenuItem).Tag
            For Each ListRow As clsRow In ListTracksNew.SelectedItems
                Try
                    cPlaylists.SetRating(ListRow.Tag, Rating)

                    ' If the path has no cache entry this throws. The playlist rating is already
                    ' set at that point, but cell 9 for that row is left unchanged.
                    cCache(ListRow.Tag).Rating = Rating

                    ListRow.Cells(9).Text = Rating.ToString

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub PreviewFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewFilesToolStripMenuItem.Click

    End Sub
    ''' <summary>
    ''' Passes the folder part of the focused track's path to RunFile. Nothing happens when no row
    ''' is focused.
    ''' </summary>
    Private Sub ShowFileOnDiskToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowFileOnDiskToolStripMenuItem.Click
        Dim File As String
        Dim Folder As String

        Dim ActiveRow = ListTracksNew.FocusedRow
        If ActiveRow Is Nothing Then Exit Sub

        File = ActiveRow.Tag
        Folder = cFile.PathOnly(File)
        cFile.RunFile(Folder)
    End Sub


    Private Sub WMP1_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub ListFiles_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Frame1_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub ListNew_Load(sender As Object, e As EventArgs) Handles ListNew.Load

    End Sub

    ''' <summary>
    ''' A playlist row's Key is its playlist ID. SuppressPLChange is held True only while
    ''' DisplayPLByID runs.
    ''' </summary>
    Private Sub ListNew_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListNew.SelectedIndexChanged
        Dim ItemID As String

        SuppressPLChange = True
        ItemID = ListNew.FocusedRow.Key
        DisplayPLByID(ItemID)
        SuppressPLChange = False
    End Sub

    Private Sub PanelTracks_Paint(sender As Object, e As PaintEventArgs) Handles PanelTracks.Paint

    End Sub

    ''' <summary>
    ''' If a track is already playing or paused, it is stopped before Play starts the new
    ''' CurrentFile, and the row is then scrolled into view. Errors are logged with the method name.
    ''' </summary>
    Private Sub ListTracksNew_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListTracksNew.MouseDoubleclick
        Dim ItemRow As clsRow

        If ListTracksNew.FocusedItem Is Nothing Then Exit Sub

        Try
            ItemRow = ListTracksNew.FocusedRow
            CurrentFile = ItemRow.Tag
            If Paused Or Playing() Then
                StopPlaying()
            End If
            Me.Play()
            ListTracksNew.EnsureVisibleByRow(ItemRow)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Picks a branch from the drag flags. When neither flag is set, the drop is files from outside
    ''' the program. When DraggingPL is set, the drop goes to the playlist list. DraggingTracks on
    ''' its own is only logged. ListTracksNew_DragDrop calls this only when both flags are False, so
    ''' from there only the file branch runs.
    ''' </summary>
    Public Sub HandleRecordsDrop(sender As Object, e As DragEventArgs, Effect As DragDropEffects, AllowDragWithinSelf As Boolean)
        ' The rows and the source list stored by StoreDraggingRows in the ItemDrag handlers.
        Dim DraggingRows As clsRow() = cDD.ReadDraggingRows
        Dim LocalList As SJList = cDD.LocalSourceList
        Dim ThisList As SJList = CType(sender, SJList)

        Try
            ' Ends at once when AllowDragWithinSelf is True and the drop lands on the list the
            ' drag started from.
            If AllowDragWithinSelf = True AndAlso ThisList.Equals(LocalList) Then Exit Sub
            Dim Row As New clsRow()

            ThisList.DeselectAll(False)
            If DraggingTracks = False And DraggingPL = False Then
                Try

                    ' A file drop replaces the whole track list. Only the first file's extension
                    ' decides between loading an M3U and adding the dropped files.
                    If e.Data.GetDataPresent(DataFormats.FileDrop, False) = True Then
                        ListTracksNew.ClearRows(False)
                        Dim FilesDrop() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
                        ' For an M3U, any other dropped files are ignored. The list is copied to
                        ' PL0 and the method returns without starting playback.
                        If cText.StringsEqual(cFile.ExtOnly(FilesDrop(0)), "M3U") Then
                            LoadM3U(FilesDrop(0))
                            CopyListToPL0()
                            Exit Sub
                        Else
                            If Playing() Then StopPlaying()
                            FilesCol.Clear()
                            Dim File As String
                            Dim ListRow As clsRow
                            ' Each dropped path becomes a row whose key and Tag hold the full path
                            ' and whose text is the file name. Two cells follow: date and size for
                            ' an existing file, or "File missing" and "-" in dark red ink.
                            For FileIndex = 0 To FilesDrop.Length - 1
                                File = FilesDrop(FileIndex)
                                FilesCol.Add(File, "", Nothing, Nothing)
                                ListRow = ListTracksNew.Add(File, cFile.FileOnly(File))
                                ListRow.Tag = File

                                If cFile.FileExists(File) = True Then
                                    ' Inside this If block the local cFile, a clsFileType for the
                                    ' file, hides the outer cFile that the surrounding lines call.
                                    Dim cFile As New clsFileType(File)
                                    ' Rounded to two places for display. For example, 3,584,000
                                    ' bytes / 1,024,000 = 3.5.
                                    Dim Size As Double = cFile.lFileSize / 1024000

                                    ListRow.AddCell(Format(cFile.dFileModDate, "yyyy-MM-dd"))
                                    ListRow.AddCell(Math.Round(Size, 2) & " mb")
                                Else
                                    ListRow.AddCell("File missing")
                                    ListRow.AddCell("-")
                                    ListRow.FG = DarkRedInk
                                End If
                            Next
                        End If
                        ' After the list is filled, the first row is selected and played if there
                        ' is at least one track.
                        FillList(False)
                        If TrackCount() > 0 Then
                            ListTracksNew.Items(0).Selected = True
                            CurrentFile = ListTracksNew.Items(0).Tag
                            Play()
                        End If
                    End If
                Catch ex As Exception
                End Try
            ElseIf DraggingPL = True Then
                ' ClickedAfterThisRow is the playlist row under the drop point; it is scrolled
                ' back into view after the list is refilled.
                Dim ClickedAfterThisRow As clsRow = Nothing
                Dim p As Point = ListNew.PointToClient(New Point(e.X, e.Y))
                Dim item As clsRow = ListNew.GetItemAt(p.X, p.Y)

                Try
                    ClickedAfterThisRow = item
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
                Try
                    ' dest item
                    Dim position As Point = ThisList.PointToClient(Cursor.Position)
                    ThisList.GetItemAt(position.Y)
                    If e.Effect = DragDropEffects.Copy Then
                        e.Effect = DragDropEffects.None
                        'Drop tracks onto a playlist...
                        Dim NewPL As clsPlaylist
                        Try
                            ClickedAfterThisRow = item
                        Catch ex As Exception
                            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                        End Try

                        Dim ID As Integer = item.Key
                        ' Playlists with ID 0 or 1 never take dropped tracks; for example,
                        ' dropping on ID 1 does nothing.
                        If ID > 1 Then
                            NewPL = cPlaylists(ID)
                            If DraggingRows.Length > 0 Then
                                For Each row In DraggingRows
                                    ' Each dragged row's Tag, a file path, is added. The
                                    ' collection is saved once after all rows are added, and then
                                    ' the list is refilled.
                                    NewPL.AddFile(row.Tag)
                                Next
                                'Save collection
                                cPlaylists.Save()
                                'refresh PL list
                                FillPlaylists()
                                Try
                                    ListNew.EnsureVisibleByKey(NewPL.ID)
                                Catch ex As Exception
                                End Try
                            End If
                        End If

                    ElseIf e.Effect = DragDropEffects.Move Then
                        'Drop playlists onto the grid
                        e.Effect = DragDropEffects.None
                        ' Reorders playlists. A dragged row below the target (higher index) goes
                        ' before it, and one above goes after it. For example, dragging row 5 onto
                        ' row 2 calls MovePLBefore, and dragging row 1 onto row 3 calls
                        ' MovePLAfter.
                        Dim DestPliD As Integer = item.Tag
                        Dim PliD As Integer
                        For Each row In DraggingRows
                            PliD = row.Tag
                            If row.Index > item.Index Then
                                cPlaylists.MovePLBefore(PliD, DestPliD)
                            Else
                                cPlaylists.MovePLAfter(PliD, DestPliD)
                            End If
                        Next
                        'Save collection
                        cPlaylists.Save()
                        'refresh PL list
                        FillPlaylists()
                        ListNew.EnsureVisibleByRow(ClickedAfterThisRow)

                    End If

                    ' Both lists are redrawn when the drag came from the other list, so the source
                    ' list's cleared selection shows too.
                    ThisList.DrawGrid()
                    If LocalList.Equals(ThisList) = False Then
                        LocalList.DrawGrid()
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            Else
                cLog.Add(System.Reflection.MethodBase.GetCurrentMethod().Name & " : Unrecognised drag operation")
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub
    ''' <summary>
    ''' Drags from inside the program end with no effect here. Only outside drops reach
    ''' HandleRecordsDrop, and the flags are cleared either way.
    ''' </summary>
    Private Sub ListTracksNew_DragDrop(sender As Object, e As DragEventArgs) Handles ListTracksNew.DragDrop
        If DraggingTracks = True Or DraggingPL = True Then
            e.Effect = DragDropEffects.None
        Else
            HandleRecordsDrop(sender, e, DragDropEffects.Copy, False)
        End If
        DraggingTracks = False
        DraggingPL = False
    End Sub
    ''' <summary>
    ''' Handles drops on the playlist list. The source list comes from the drag data: a drag from
    ''' ListNew itself becomes Move (reorder), and a drag from ListTracksNew becomes Copy (add
    ''' tracks).
    ''' </summary>
    Private Sub ListNew_DragDrop(sender As Object, e As DragEventArgs) Handles ListNew.DragDrop
        'Get a reference to the Listcontrol on the form
        Dim ThisList As SJList = ListNew

        Try
            Dim p As Point = ThisList.PointToClient(Cursor.Position)
            ThisList.GetItemAt(p.Y)

            Dim SourceList As SJList = DirectCast(e.Data.GetData(GetType(SJList)), SJList)

            Dim DragRows As New clsGridRows
            ' The source's selected rows are copied before DeselectAll. When the source is
            ' ListNew, deselecting first would empty that selection.
            For Each R As clsRow In SourceList.SelectedRows
                DragRows.Add(R, "", Nothing, Nothing)
            Next

            If SourceList.Equals(ListNew) Then
                e.Effect = DragDropEffects.Move
            ElseIf SourceList.Equals(ListTracksNew) Then
                e.Effect = DragDropEffects.Copy
            End If
            ThisList.DeselectAll(False)

            Dim ClickedAfterThisRow As clsRow = Nothing

            If e.Effect = DragDropEffects.Copy Then
                e.Effect = DragDropEffects.None
                'Drop tracks onto a playlist...
                Dim p1 As Point = ListNew.PointToClient(New Point(e.X, e.Y))
                Dim item1 As clsRow = ListNew.GetItemAt(p1.X, p1.Y)

                Try
                    ClickedAfterThisRow = item1

                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try

                ' Uses the same rule as HandleRecordsDrop: only playlists with an ID above 1 take
                ' tracks.
                Dim ID As Integer = item1.Key
                Dim NewPL As clsPlaylist
                If ID > 1 Then
                    NewPL = cPlaylists(ID)

                    If DragRows.Count > 0 Then
                        For Each Row As clsRow In DragRows
                            NewPL.AddFile(Row.Tag)
                        Next

                        'Save collection
                        cPlaylists.Save()
                        'refresh PL list
                        FillPlaylists()
                        Try
                            ListNew.EnsureVisibleByRow(ClickedAfterThisRow)
                        Catch ex As Exception
                        End Try

                    End If
                End If

            ElseIf e.Effect = DragDropEffects.Move Then
                ' A Move is acted on only while DraggingPL is set; otherwise the user is told the
                ' drop is not allowed.
                If DraggingPL Then
                    'Drop playlists onto the grid
                    e.Effect = DragDropEffects.None

                    Dim p1 As Point = ListNew.PointToClient(New Point(e.X, e.Y))
                    Dim item1 As clsRow = ListNew.GetItemAt(p1.X, p1.Y)
                    Try
                        ClickedAfterThisRow = item1
                    Catch ex As Exception
                        cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    End Try

                    Dim DestPliD As Integer = item1.Tag

                    Dim PliD As Integer
                    For Each Row As clsRow In DragRows
                        PliD = Row.Tag
                        ' Same before/after rule as HandleRecordsDrop: a row dragged upward goes
                        ' before the target, and any other row goes after it.
                        If Row.Index > item1.Index Then
                            cPlaylists.MovePLBefore(PliD, DestPliD)
                        Else
                            cPlaylists.MovePLAfter(PliD, DestPliD)
                        End If
                    Next

                    'Save collection
                    cPlaylists.Save()
                    'refresh PL list
                    FillPlaylists()
                    Try
                        ListNew.EnsureVisibleByRow(ClickedAfterThisRow)
                    Catch ex As Exception
                    End Try
                Else
                    MsgBox("Drop not allowed - effect is NOT 'Copy'")
                End If
            End If

            ThisList.DrawGrid()
            If SourceList.Equals(ThisList) = False Then
                SourceList.DrawGrid()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' Placed after the Try, so the flags are cleared even when the drop fails.
        DraggingTracks = False
        DraggingPL = False
    End Sub

    Private Sub List_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs) Handles ListNew.QueryContinueDrag, ListTracksNew.QueryContinueDrag
        ' A cancelled drag ends without a drop, so the flags are cleared here.
        If e.Action = DragAction.Cancel Then
            DraggingTracks = False
            DraggingPL = False
        End If
    End Sub
    ''' <summary>
    ''' Redraws the volume bar at the percentage reported by Mini, then calls VolBarToPlayer.
    ''' </summary>
    Private Sub Mini_ChangedVolume(NewVolPercent As Integer) Handles Mini.ChangedVolume
        DrawVolBar(NewVolPercent)
        VolBarToPlayer()
    End Sub

    Private Sub ListTracksNew_ItemDrag(sender As Object, e As EventArgs) Handles ListTracksNew.ItemDrag
        ' The flags are set so that only one is True, which decides the branch taken later in the
        ' drop handlers.
        DraggingPL = False
        DraggingTracks = True
        cDD.StoreDraggingRows(ListTracksNew)
    End Sub

    Private Sub ListNew_ItemDrag(sender As Object, e As EventArgs) Handles ListNew.ItemDrag
        ' Marks a playlist drag; the drop handlers treat it as a reorder when it lands on ListNew.
        DraggingPL = True
        DraggingTracks = False
        cDD.StoreDraggingRows(ListNew)
    End Sub
    ''' <summary>
    ''' Errors from SetSkin are swallowed, so a failed skin change leaves the form as it was.
    ''' </summary>
    Private Sub fSettings_ChangeSkin(SkinIndex As Integer) Handles fSettings.ChangeSkin
        Try
            SetSkin(SkinIndex)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The tray icon is set up only when it is still hidden, so later Shown events do nothing.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If TrayIcon.Visible = False Then
            TrayIcon.Visible = True
            SetTrayIcon()
        End If
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    Private Sub frmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Shows the error in the title bar, stops playback and moves on to the next track.
    ''' </summary>
    Private Sub Player_MediaError(pMediaObject As Object) Handles Player.MediaError
        Me.Text = "Cannot play this media file"
        StopPlaying()
        NextTrack()
    End Sub

    ''' <summary>
    ''' Stopped shows the stopped UI and exits the program when the exit option is set and there is
    ''' one track. Playing refreshes the cache entry for CurrentFile. MediaEnded and Ready only set
    ''' flags, which the timers act on later.
    ''' </summary>
    Private Sub Player_PlayStateChange(NewState As Integer) Handles Player.PlayStateChange
        SetTrayIcon()
        Select Case NewState
            Case WMPLib.WMPPlayState.wmppsStopped
                Try
                    ShowStoppedUI()
                    If TrackCount() = 1 AndAlso ExitAfterPlay = True Then
                        cLog.LogEvent("--exit command line option used. Exiting program.")
                        ExitProg()
                    End If
                Catch ex As Exception
                End Try
            Case WMPLib.WMPPlayState.wmppsPaused
            Case WMPLib.WMPPlayState.wmppsPlaying
                Try
                    ' Remove then Add replaces any existing entry for the file, so the key is
                    ' never added twice.
                    cCache.Remove(CurrentFile)
                    cCache.Add(CurrentFile, GetSongInfo(Player.controls.currentItem))
                Catch ex As Exception
                End Try
            Case WMPLib.WMPPlayState.wmppsScanForward
            Case WMPLib.WMPPlayState.wmppsScanReverse
            Case WMPLib.WMPPlayState.wmppsBuffering
            Case WMPLib.WMPPlayState.wmppsWaiting
            Case WMPLib.WMPPlayState.wmppsMediaEnded
                ' NextTrack is called by UITimer_Tick, outside this player callback.
                PlayNextTrack = True
            Case WMPLib.WMPPlayState.wmppsTransitioning
            Case WMPLib.WMPPlayState.wmppsReady
                ReadyToPlay = True
                TimerPlayNext.Start()
            Case WMPLib.WMPPlayState.wmppsReconnecting
            Case WMPLib.WMPPlayState.wmppsLast
        End Select
    End Sub
    Private Sub Player_PositionChange(oldPosition As Double, newPosition As Double) Handles Player.PositionChange
        ShowTime(newPosition, True)
    End Sub
    Private Sub Player_NewStream()

    End Sub
    Private Sub Player_MediaChange(Item As Object)

    End Sub
    Private Sub Player_CurrentItemChange(pdispMedia As Object)

    End Sub
    ''' <summary>
    ''' "Ready" is matched case-sensitively and "media open" in any case. Both go through the same
    ''' flags as the play-state handler.
    ''' </summary>
    Private Sub Player_StatusChange() Handles Player.StatusChange
        SetTrayIcon()
        If Player.status = "Ready" Then
            ReadyToPlay = True
            TimerPlayNext.Start()
        ElseIf Player.status.ToLower = "media open" Then
            PlayNextTrack = True
        End If
    End Sub
    ''' <summary>
    ''' Toggles InBlink about once every half second. For example, with a 100 ms interval
    ''' BlinksPerSecond is 10, and the flag flips when BlinkCount goes above 5, which is every 6th
    ''' tick (600 ms).
    ''' </summary>
    Private Sub UITimer_Tick(sender As Object, e As EventArgs) Handles UITimer.Tick
        Dim interval As Integer
        Dim BlinksPerSecond As Single

        interval = UITimer.Interval
        BlinksPerSecond = 1000 / interval
        BlinkCount += 1
        If BlinkCount > BlinksPerSecond / 2 Then
            InBlink = Not (InBlink)
            BlinkCount = 0
        End If

        ' The time display updates only while a track is loaded, playing or paused.
        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Or Player.playState = WMPLib.WMPPlayState.wmppsPaused Then
            ShowTime(Player.controls.currentPosition, True)
        End If
        ' The flag is cleared before NextTrack is called, so each request moves on by exactly one
        ' track.
        If PlayNextTrack = True Then
            PlayNextTrack = False
            NextTrack()
        End If
    End Sub
    Private Sub Player_SwitchedToControl()

    End Sub
    Private Sub Player_PlaylistChange(Playlist As Object, change As WMPLib.WMPPlaylistChangeEventType)

    End Sub
    Private Sub Player_EndOfStream(Result As Integer) Handles Player.EndOfStream
        SetTrayIcon()
    End Sub
    Private Sub Player_CurrentMediaItemAvailable(bstrItemName As String)

    End Sub

    ''' <summary>
    ''' Polls until ReadyToPlay is set, then stops itself and clears the flag. Playback starts only
    ''' if nothing is playing or paused.
    ''' </summary>
    Private Sub TimerPlayNext_Tick(sender As Object, e As EventArgs) Handles TimerPlayNext.Tick
        If ReadyToPlay = True Then
            TimerPlayNext.Stop()
            ReadyToPlay = False
            If Not (Playing() = True Or Paused = True) Then StartPlaying()
        End If
    End Sub

    Private Sub ListTracksNew_Load(sender As Object, e As EventArgs) Handles ListTracksNew.Load

    End Sub

    ''' <summary>
    ''' Renames each selected file from its title (TitleOnly).
    ''' </summary>
    Private Sub tsmRenameFromTitle_Click(sender As Object, e As EventArgs) Handles tsmRenameFromTitle.Click
        For Each item As clsRow In ListTracksNew.SelectedItems
            RenameFromInfo(item, eRenameMode.TitleOnly, False)
        Next
        ' The list is redrawn, the playlists saved and the fixed folders rescanned once, after all
        ' renames, not once per file.
        ListTracksNew.RedrawBody()
        cPlaylists.Save()
        FillPlaylists()
        RescanFixedFolders()
    End Sub
    Private Sub frmMain_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp

    End Sub

    Private Sub ListTracksNew_DragOver(sender As Object, e As DragEventArgs) Handles ListTracksNew.DragOver

    End Sub

    Private Sub ListNew_DragOver(sender As Object, e As DragEventArgs) Handles ListNew.DragOver

    End Sub

    Private Sub ClearCacheAndReloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearCacheAndReloadToolStripMenuItem.Click
        ClearCache()
    End Sub

    Private Sub SetAlbumToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAlbumToToolStripMenuItem.Click
        Dim s As String

        ' InputBox returns an empty string on Cancel, and UpdateSelectedID3 then changes nothing.
        s = InputBox("Enter the album name", "Bulk update")
        UpdateSelectedID3("Album", s)
    End Sub

    ''' <summary>
    ''' Writes one tag field to each selected file through GetInfoPlayer's media object. The cache
    ''' entry is rebuilt from the edited media and the row is refreshed; a failing file is logged
    ''' and skipped. An empty Value skips the loop, but the list is still redrawn.
    ''' </summary>
    Private Sub UpdateSelectedID3(Field As String, Value As String)
        Dim song As WMPLib.IWMPMedia
        Dim Fullname As String

        If Value.Length > 0 Then
            For Each ListRow As clsRow In ListTracksNew.SelectedRows
                Fullname = ListRow.Tag
                ' GetInfoPlayer, not the playing Player, opens the media for tag editing.
                song = GetInfoPlayer.newMedia(Fullname)
                Try
                    song.setItemInfo(Field, Value)
                    cCache.Update(Fullname, GetSongInfo(song))
                    UpdateFileInList(False, Fullname, ListRow)
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            Next
        End If
        ListTracksNew.RedrawBody()
    End Sub

    Private Sub SetArtistToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetArtistToToolStripMenuItem.Click
        Dim s As String

        ' Same as the album update, for the Artist field.
        s = InputBox("Enter the artist's name", "Bulk update", "")
        UpdateSelectedID3("Artist", s)
    End Sub

    Private Sub fraPlayIcons_Paint(sender As Object, e As PaintEventArgs) Handles fraPlayIcons.Paint

    End Sub
End Class
