' Startup and menu handling for the main player window. frmMain_Load builds the data paths from
' the located settings file. If another instance is running, it writes this command line to
' runme.dat and ends. Otherwise it loads settings, fonts, language, layout and skins, parses
' command-line options and plays any files passed in. Unless ExitAfterPlay is set, it then loads
' the music folder, cache and playlists and starts the updater. Menu and mouse handlers hand off
' to playback and playlist routines, sharing state such as CurrentFile, FilesCol, Paused,
' ExitAfterPlay and the cPlaylists collection.
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.cSubs
Imports LibLorbeto.SJFile
Imports LibLorbeto
Imports LibLorbetoWin


Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters: DATAPATH must be known before the instance check, because
    ''' Runnerfile is built from it. Settings must be loaded before any sGet call, and the track
    ''' list header must exist before its column settings are read.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim sW As frmSplash
        Dim count As Integer
        Dim listWidth As Integer
        Dim sCur As String
        Dim s As String
        Dim Pos As Integer
        Dim SpacePos As Integer
        Dim arr As String()

        'Check for location of settings file
        SETTINGS_FILE = cSettingsW.AutoSettingsFile("settings.ini") 'Locate the app settings file
        ' Everything the app writes is placed in this folder: log.txt, runme.dat, playlist.txt and
        ' Playlist.xml.
        DATAPATH = cFile.PathOnly(SETTINGS_FILE)
        Runnerfile = System.IO.Path.Combine(DATAPATH, "runme.dat")

        ' A second instance writes its own command line into Runnerfile and then ends at End,
        ' skipping the rest of the load. If the write fails, the error is logged and the process
        ' still ends.
        If (New clsInstance).IsAlreadyRunning Then
            Try
                cFile.WriteUnicodeForced(Runnerfile, Microsoft.VisualBasic.Command)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
            End 'Close the app if we are already running
        End If

        ' Only direct children of fraPlayIcons are visited, so a Button nested inside another
        ' container in that frame is not added to PlayButtons.
        For Each cntr As Control In fraPlayIcons.Controls
            If TypeOf cntr Is Button Then
                PlayButtons.Add(cntr)
            End If
        Next

        ' UITimer ticks every 500 ms and TimerPlayNext every 100 ms; neither is started here.
        UITimer.Interval = 500 'Set the UI Timer
        TimerPlayNext.Interval = 100

        cLog.OverrideLogFilename(System.IO.Path.Combine(DATAPATH, "log.txt"))
        ' The busy cursor stays on through loading and is switched back with NormalMouse before
        ' each message box and at the end of skin loading.
        BusyMouse()
        Application.DoEvents()
        Text = "yPlay2 v" & LibLorbetoWin.App.App.Version & " (c) 2008-" & Year(Now) & " Lorbeto Software"
        sW = New frmSplash(My.Resources.yPlay2Splash)
        ' This reassignment points SETTINGS_FILE at settings.ini in the folder found above, and
        ' that file is then loaded into the settings dictionary.
        SETTINGS_FILE = System.IO.Path.Combine(DATAPATH, "settings.ini")
        cSettings.LoadSettings(SETTINGS_FILE) 'Fill the settings dictionary
        Repeat = cSettings.sGet("Repeat", False)
        chkRepeat.Checked = Repeat
        ' If the UI font cannot be applied, the error is logged and loading carries on with the
        ' form's existing fonts.
        Try
            cFormFont.SetFormFont(Me, cUIFont.UIFont, True)
            Me.ListNew.Font = cUIFont.UIFont
            Me.ListTracksNew.Font = cUIFont.UIFont
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SetColours()
        fBM = New frmBookmarks
        fBM.LoadAllBookmarks()

        ' The splash is shown only when there are no arguments and NoSplash is False. sW is
        ' created in every case, so the later UpdateSplash and Hide calls work whether or not it
        ' was shown.
        If Microsoft.VisualBasic.Command = "" And cSettings.sGet("NoSplash", False) = False Then
            sW.lblStatus.Text = "Starting Up..."
            sW.Show()
            Application.DoEvents()
        End If
        cLog.LogEvent("Program Startup", True)
        'Load settings
        VolPercent = cSettings.sGet("VolPercent", 80)
        ' The bar is drawn from the stored percentage (80 if unset) before VolBarToPlayer copies
        ' that level to the player.
        DrawVolBar(VolPercent)

        VolBarToPlayer() 'Set the player to the volume set in ini file

        Mini = New frmMini()
        fSettings = New frmSettings
        fSettings.Text = "yPlay2 Settings"
        ' SetLanguage is called only when the stored langID matches an entry in
        ' fSettings.lstLanguages; otherwise the current language is kept. TranslateForm runs
        ' either way.
        For count = 0 To fSettings.lstLanguages.Items.Count - 1
            If fSettings.lstLanguages.Items(count).ToString = cSettings.sGet("langID", "English") Then
                cLang.SetLanguage(cSettings.sGet("langID", "English"))
                Exit For
            End If
        Next
        cLang.TranslateForm(Me)
        cSettingsW.ReadWindowSettings("YP2Main", Me, True)
        ' Me.Width is read after ReadWindowSettings has restored the window size. A stored width
        ' under 50 or over half the form is replaced by a quarter of the form width: for a form
        ' 1000 wide, a stored 600 becomes 250.
        listWidth = cSettings.sGet("PlaylistWidth", Me.Width * 0.25)
        If listWidth < 50 Or listWidth > Me.Width / 2 Then listWidth = Me.Width * 0.25
        PanelPL.Width = listWidth
        Call SetupRatingsMenu()
        cLog.AddAction("Settings file: " & SETTINGS_FILE)


        FileListShowing = True
        PLShowing = cSettings.sGet("ShowPL", True)


        ListNew.Visible = True
        ListNew.AllowDrop = True
        ListNew.Dock = DockStyle.Fill
        ListNew.AllowSelectableRows = True
        ListNew.AllowMultiSelect = True
        ListNew.AllowUserSorting = True
        ListNew.ForeColor = System.Drawing.SystemColors.ControlText
        ListNew.BackColor = System.Drawing.SystemColors.Window
        ListNew.SetHeader(New String() {"Playlists", "Count"})


        ListNew.Font = cUIFont.UIFont

        ListTracksNew.Visible = True
        ListTracksNew.Dock = DockStyle.Fill
        ListTracksNew.AllowDrop = True
        ListTracksNew.AllowSelectableRows = True
        ListTracksNew.AllowMultiSelect = True
        ListTracksNew.AllowUserSorting = True
        ListTracksNew.AutoColumnWidths = False
        ListTracksNew.ForeColor = System.Drawing.SystemColors.ControlText
        ListTracksNew.BackColor = System.Drawing.SystemColors.Window

        ListTracksNew.SetHeader(New String() {"Filename", "Date", "Size", "Len", "Bitrate", "Artist", "Title", "Album", "Track", "Rating"})
        ' Header indexes are zero-based, so this and the next three lines right-align Size, Len,
        ' Bitrate and Track.
        ListTracksNew.Header.Cells(2).Alignment = LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Right
        ListTracksNew.Header.Cells(3).Alignment = LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Right
        ListTracksNew.Header.Cells(4).Alignment = LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Right
        ListTracksNew.Header.Cells(8).Alignment = LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.Right
        ListTracksNew.Font = cUIFont.UIFont

        ' Saved column layouts are applied after SetHeader, so they apply to the columns just
        ' created.
        cSettingsW.ReadColumnSettings("PlayListNew", ListNew)
        cSettingsW.ReadColumnSettings("TrackListNew", ListTracksNew)

        ' The folder check runs only for a normal launch with a non-empty MusicPath; an empty path
        ' is handled later, when the music folder is loaded.
        If Microsoft.VisualBasic.Command = vbNullString Then
            If cSettings.sGet("MusicPath", "") <> "" Then
                If Not cFile.FolderExists(cSettings.sGet("MusicPath", "")) Then
                    NormalMouse()
                    MsgBox("Cannot locate your music folder. Please specify it now.")
                    ShowSettings()
                    BusyMouse()
                End If
            End If
        End If

        ' A skin is applied only if LoadSkins returns True; the default index is 1.
        If cSkins.LoadSkins() Then SetSkin(cSettings.sGet("SelectedSkin", 1))
        NormalMouse()
        'Check for start folder
        sCur = ""
        s = ""
        Try
            ' Each option is found case-insensitively and cut out of sCur, so what remains is the
            ' list of files to play.
            If Microsoft.VisualBasic.Command <> vbNullString Then
                sCur = Microsoft.VisualBasic.Command
                'Parse options: 
                s = "--exit"
                ' The match is on a substring, so --exit anywhere in the line counts, even inside
                ' a file name.
                If InStr(sCur, s, CompareMethod.Text) > 0 Then
                    ExitAfterPlay = True
                    sCur = Replace(sCur, s, "", , , CompareMethod.Text)
                End If
                If InStr(sCur, "--hide", CompareMethod.Text) > 0 Then
                    StartInSysTray = True
                    sCur = Replace(sCur, "--hide", "", , , CompareMethod.Text)
                End If


                s = "--start="
                Pos = InStr(sCur, s, CompareMethod.Text)
                If Pos > 0 Then
                    SpacePos = InStr(Pos, sCur, " ")
                    If SpacePos = 0 Then SpacePos = Len(sCur)
                    Pos = Pos + Len(s)
                    ' Worked example: for sCur = --start=12.5 "a.mp3", Pos is 1, the first space
                    ' is at 13, and the value starts at 9, so Mid takes 5 characters, "12.5 ".
                    ' When the option is last and has no space after it, SpacePos becomes
                    ' Len(sCur), so Mid reads to the end. A value that will not convert to Double
                    ' throws, and the Catch below skips every option parsed after it.
                    StartAtSeconds = Mid(sCur, Pos, SpacePos - Pos + 1)
                    sCur = Replace(sCur, s & StartAtSeconds.ToString, "", , , CompareMethod.Text)
                End If

                ' Same extraction as --start: the value runs from after the equals sign to the
                ' next space, or to the end of the line. Only the option and its value are
                ' removed, and the leftover space is trimmed later.
                s = "--duration="
                Pos = InStr(sCur, s, CompareMethod.Text)
                If Pos > 0 Then
                    SpacePos = InStr(Pos, sCur, " ")
                    If SpacePos = 0 Then SpacePos = Len(sCur)
                    Pos = Pos + Len(s)
                    PlayForSeconds = Mid(sCur, Pos, SpacePos - Pos + 1)
                    sCur = Replace(sCur, s & PlayForSeconds.ToString, "", , , CompareMethod.Text)
                End If

                s = "--fadein="
                Pos = InStr(sCur, s, CompareMethod.Text)
                If Pos > 0 Then
                    SpacePos = InStr(Pos, sCur, " ")
                    If SpacePos = 0 Then SpacePos = Len(sCur)
                    Pos = Pos + Len(s)
                    FadeInSeconds = Mid(sCur, Pos, SpacePos - Pos + 1)
                    sCur = Replace(sCur, s & FadeInSeconds.ToString, "", , , CompareMethod.Text)
                End If

                s = "--fadeout="
                Pos = InStr(sCur, s, CompareMethod.Text)
                If Pos > 0 Then
                    SpacePos = InStr(Pos, sCur, " ")
                    If SpacePos = 0 Then SpacePos = Len(sCur)
                    Pos = Pos + Len(s)
                    FadeOutSeconds = Mid(sCur, Pos, SpacePos - Pos + 1)
                    sCur = Replace(sCur, s & FadeOutSeconds.ToString, "", , , CompareMethod.Text)
                End If

                ' Help is checked against the original command line, not sCur, and ExitProg ends
                ' the run after the message. As with --exit, ExitAfterPlay keeps ExitProg from
                ' saving the playlists and cache, which are not loaded yet.
                If InStr(1, Microsoft.VisualBasic.Command, "--help", CompareMethod.Text) > 0 Then
                    'Show help
                    MsgBox("Usage: 'yPlay2 <file1.mp3> <file2.ogg> <file3.wav> <file4.wma> <file5.flac> <file.m3u> <fileN.mid>'" & vbCrLf & "--start=x.x --duration=x.x --fadein=x.x --fadeout=x.x" & "use the '--exit' command line option to exit after playing tracks.")
                    ExitAfterPlay = True
                    ExitProg()
                End If
                ' Trimming drops the spaces left behind where options were removed, so a line
                ' holding only options ends up empty and no files are played.
                sCur = Trim(sCur)
                ' A positive start offset always means a background run: play, stay in the tray
                ' and exit afterwards.
                If StartAtSeconds > 0 Then
                    ExitAfterPlay = True
                    StartInSysTray = True
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try


        If sCur <> "" Then
            cLog.LogEvent("Playing " & sCur)
            ' The separator is quote-space-quote, so "a.mp3" "b.mp3" splits into two parts that
            ' RemoveQuotes then cleans. Unquoted paths separated only by spaces stay together as
            ' one element.
            arr = Split(sCur, """ """)
            If arr.Length >= 1 Then
                ' Only the first argument is tested for M3U; when it is a playlist, any other
                ' arguments are ignored.
                If cText.StringsEqual(cFile.ExtOnly(cText.RemoveQuotes(arr(0))), "M3U") Then
                    LoadM3U(cText.RemoveQuotes(arr(0)))
                Else
                    For count = 0 To UBound(arr)
                        s = Trim(cText.RemoveQuotes(arr(count)))
                        If s <> "" Then
                            ' A file is queued only if its lowercased extension is in ValidExt and
                            ' it exists. CurrentFile below is still taken from the first argument
                            ' as given, whether or not that argument passed these checks.
                            If ValidExt.Contains(cFile.ExtOnly(s).ToLower) Then
                                If cFile.FileExists(s) Then
                                    FilesCol.Add(s)
                                End If
                            End If
                        End If
                    Next
                    CurrentFile = Trim(cText.RemoveQuotes(arr(0)))
                    FillList(False)
                End If
            End If

            ' The splash is hidden before playback starts. The window then goes to the tray, is
            ' minimized (RunCommandMinimal defaults to True) or is shown.
            sW.Hide()
            Application.DoEvents()
            Play()
            If StartInSysTray Then
                Me.Hide()
            Else
                If cSettings.sGet("RunCommandMinimal", True) Then
                    Minimize()
                Else
                    Show()
                End If
            End If
            Application.DoEvents()
        End If

        ' A run that exits after playing never loads the music folder, cache or playlists, and
        ' never creates the updater.
        If Not ExitAfterPlay Then

            ' After the settings dialog, MusicPath is read again. If it is still empty, the folder
            ' falls back to My Documents with a trailing slash, and that value is saved.
            If cSettings.sGet("MusicPath", "") = "" Then
                NormalMouse()
                MsgBox("Please specify the path to your music folder")
                ShowSettings()
                BusyMouse()
            End If
            MusicFolder = cSettings.sGet("MusicPath", "")
            If MusicFolder = "" Then
                MusicFolder = cSpecialFolders.MyDocsFolder
                MusicFolder = cFile.AddSlashIfMissing(MusicFolder)
                cSettings.sSet("MusicPath", MusicFolder)
            End If
            cLog.AddAction("Music folder: " & MusicFolder)

            sW.UpdateSplash("Loading cache")
            ' The cache is loaded before the playlists, and playlists are loaded before
            ' FillPlaylists and DisplayPLByIndex use them.
            cCache.Load()

            Dim sPLPath As String = System.IO.Path.Combine(DATAPATH, "playlist.txt")
            ' V1 conversion runs only while the old playlist.txt exists and Playlist.xml does not,
            ' so after one conversion it is skipped.
            If cFile.FileExists(sPLPath) And Not cFile.FileExists(System.IO.Path.Combine(DATAPATH, "Playlist.xml")) Then
                sW.UpdateSplash("Converting V1 playlists")
                modSubs.ConvertV1Playlists(sPLPath)
            End If
            sW.UpdateSplash("Updating Playlists")
            cPlaylists.Load()
            cLog.AddAction("Playlist file: " & cPlaylists.PlaylistFile)

            FillPlaylists()
            ' When files came from the command line, the first playlist is not displayed and the
            ' stored show/hide states are not applied; the splash was already hidden before
            ' playback.
            If sCur = "" Then
                If cPlaylists.Count > 0 Then
                    sW.UpdateSplash("Filling Music List")
                    ' Playlists are indexed from 1 here, so this shows the first one.
                    DisplayPLByIndex(1)
                End If
                If PLShowing Then
                    Call ShowPlayList()
                Else
                    Call HidePlaylist(False)
                End If
                If FileListShowing Then
                    Call ShowFileList()
                Else
                    Call HideFileList()
                End If
                sW.Hide()
                Application.DoEvents()

            End If

            ' The updater is only created for runs that stay open; TimerUpdate drives its later
            ' checks.
            Updater = New frmUpdater(SETTINGS_FILE, False)
            TimerUpdate.Start()
        End If


    End Sub


    Private Sub imgStop_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub lblTimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblTimer.Click
        ' Each click flips the timer label between elapsed and remaining time.
        ShowRemaining = Not ShowRemaining
    End Sub

    Private Sub ListPL_MouseMove(ByRef Button As Integer, ByRef Shift As Integer, ByRef X As Single, ByRef Y As Single)

    End Sub
    ''' <summary>
    ''' A shared handler for the items built in tsmAddTo_DropDownOpening. It relies on late binding
    ''' to read Tag from the sender.
    ''' </summary>
    Public Sub mnuAddToPL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim iPL As Integer
        Dim row As LibLorbetoControls.CustomControls.clsRow

        ' The menu item's Tag holds the ID of the target playlist in cPlaylists.
        iPL = eventSender.tag
        ' Each selected row's Tag holds the track's file path, which is added to the chosen
        ' playlist. The playlists are then saved once and the list is refreshed to update the
        ' counts.
        For Each row In ListTracksNew.SelectedRows
            cPlaylists(iPL).AddFile(row.Tag)
        Next
        cPlaylists.Save()
        FillPlaylists()

    End Sub

    Private Sub tsmAddTo_DropDownOpening(sender As Object, e As EventArgs) Handles tsmAddTo.DropDownOpening
        ' The submenu is rebuilt every time it opens, so it always lists the current playlists,
        ' each tagged with its ID.
        tsmAddTo.DropDownItems.Clear()
        For Each PL As clsPlaylist In cPlaylists
            tsmAddTo.DropDownItems.Add(PL.Title, Nothing, AddressOf mnuAddToPL_Click).Tag = PL.ID
        Next
    End Sub

    Public Sub mnuListBookmarks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmListBookmarks.Click
        ' If the bookmarks window is already visible, it is restored from minimized instead of
        ' being shown again.
        If Not fBM.Visible Then
            fBM.Show()
        Else
            fBM.WindowState = FormWindowState.Normal
        End If
    End Sub
    Public Sub mnuNextBookmark_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmNextBookmark.Click
        Dim mark As Double
        If Me.Player IsNot Nothing Then
            ' NextBookmark returns -1 when there is no next mark, and the position is then left
            ' unchanged.
            mark = fBM.NextBookmark()
            If mark <> -1 Then Player.controls.currentPosition = mark
        End If
    End Sub
    Public Sub mnuOpenFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmOpenFile.Click
        SelectAndAddFiles(False)
    End Sub
    Public Sub mnuClearandAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmClearAndAdd.Click
        SelectAndAddFiles(True)
    End Sub
    ''' <summary>
    ''' The order matters: the list and cache are emptied and the empty cache saved before file
    ''' details are refreshed and folders rescanned. The current playlist is then redrawn from the
    ''' rebuilt data.
    ''' </summary>
    Private Sub ClearCache()

        'Get rid of the current playlist
        ClearList()
        cCache.Clear()
        cCache.Save()
        UpdateFileInfos(True)
        ScanAll()
        RescanFixedFolders()
        DisplayPLByID(PlayListID)

    End Sub

    ''' <summary>
    ''' Lets the user pick files, queues those that exist, refreshes the list and starts the first
    ''' row if nothing is playing. Any error jumps to ErrHand, which ends the sub without logging.
    ''' </summary>
    Private Sub SelectAndAddFiles(ByVal ClearFirst As Boolean)

        On Error GoTo ErrHand
        Dim s As String
        Dim arr As clsCollection(Of String)
        Dim i As Integer = 0
        Dim count As Integer
        s = ""

        ' The dialog starts in LastAddFilesDir (My Documents by default) and offers only the
        ' listed audio extensions. The returned collection is read from index 1 to Count.
        arr = cFileSel.GetFiles(cSettings.sGet("LastAddFilesDir", cSpecialFolders.MyDocsFolder), "Select files to add", "*.mp3;*.ogg;*.wav;*.mid;*.wma;*.flac")
        i = arr.Count

        ' Clearing happens after the dialog, so a ClearFirst call from mnuClearandAdd_Click
        ' empties the list even if no files were chosen.
        If ClearFirst Then ClearList()
        For count = 1 To i
            If s = "" Then
                If cFile.FileExists(arr.Item(count)) Then
                    FilesCol.Add(arr.Item(count))
                End If
            Else
                If cFile.FileExists(s & "\" & arr.Item(count)) Then
                    FilesCol.Add(s & "\" & arr.Item(count))
                End If
            End If
        Next
        FillList(True)
        If Not Playing() Then
            ' Playback starts from the first row of the track list, not from the first file just
            ' added. An empty list raises an error here, which goes to ErrHand.
            CurrentFile = ListTracksNew.Items(0).Tag
            Play()
            Exit Sub
        End If
ErrHand:
    End Sub

    Public Sub mnuPause_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmPause.Click
        PausePlay()
    End Sub

    Public Sub mnuPlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmPlay.Click
        ClickedPlay()
    End Sub

    Public Sub mnuPlayNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmPlayNext.Click
        NextTrack()
    End Sub

    Public Sub mnuRemoveFromList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmRemoveFromList.Click
        RemoveSelectedFromPlaylist()
    End Sub

    Public Sub mnuRandomise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmRandomise.Click
        RandomiseListNew()
    End Sub

    Public Sub tsmRescan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmRescan.Click
        ' Virtual playlists rebuild themselves through Rescan; other playlists refresh their file
        ' details instead. Both paths then redraw EditingPL and the playlist counts.
        If cPlaylists(EditingPL).IsVirtual Then
            cPlaylists(EditingPL).Rescan()
        Else
            UpdateFileInfos(True)
        End If
        DisplayPLByID(EditingPL)
        FillPlaylists()
    End Sub

    Public Sub mnuSetBookmark_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmSetBookmark.Click
        If Me.Player IsNot Nothing Then
            ' A bookmark is stored at the player's current position, in the units used by
            ' currentPosition, and only while a file is loaded.
            If CurrentFile <> "" Then fBM.AddBookmark(Player.controls.currentPosition)
        End If
    End Sub
    Public Sub mnuShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmShow.Click
        ShowPlayer()
    End Sub

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmExit.Click
        ' An error in ExitProg is logged, and Resume Next then reaches Exit Sub.
        On Error GoTo ErrHand
        ExitProg()
        Exit Sub
ErrHand:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Public Sub mnuQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsmQuit.Click
        ExitProg()
    End Sub

    Private Sub picProgBack_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picProgBack.MouseDown
        ' A left click seeks to the clicked X position. In the MouseMove handler, dragging with
        ' the left button keeps seeking, while moving with no button only previews the position.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then CalcPlayPosFromPicProg(eventArgs.X)
    End Sub

    Private Sub picProgBack_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picProgBack.MouseMove
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            CalcPlayPosFromPicProg(eventArgs.X)
        ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.None Then
            DisplayPosFromPicProg(eventArgs.X)
        End If
    End Sub

    Private Sub PicVol_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicVol.MouseDown
        ' The volume is taken from the vertical position, both on click and while dragging with
        ' the left button.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then CalcVolPosFromPicVol(eventArgs.Y)
    End Sub

    Private Sub PicVol_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicVol.MouseMove
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then CalcVolPosFromPicVol(eventArgs.Y)
    End Sub

    Private Function TrackCount() As Integer
        TrackCount = ListTracksNew.Count
    End Function

    ''' <summary>
    ''' The player is told to stop only when it is playing or paused, and its volume is then set to
    ''' 0. UITimer is stopped in every case, and the stopped UI is shown even if the player call
    ''' failed.
    ''' </summary>
    Public Sub StopPlaying()
        Try
            If Playing() Or Paused Then
                Player.controls.stop()
                Player.settings.volume = 0
            End If
            UITimer.Stop()
        Catch ex As Exception
            cLog.AddAction(ex.Message, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ShowStoppedUI()
    End Sub

    ''' <summary>
    ''' Clears the time labels and progress image, resets Paused and refreshes the tray icon; any
    ''' exception here is ignored.
    ''' </summary>
    Private Sub ShowStoppedUI()
        Try
            lblTimer.Text = ""
            ShowTime(0, True)
            picProgBack.BackgroundImage = Nothing
            lblTimer.Visible = False
            lblNewPos.Visible = False
            lblNewPos.Text = ""
            Paused = False
            SetTrayIcon()
            picProgBack.Visible = False
        Catch ex As Exception

        End Try
    End Sub
    Public Sub PausePlay()
        Try

            Dim pState As WMPLib.WMPPlayState = Player.playState
            If Player Is Nothing Then Exit Sub
            ' Any state other than playing, such as paused or stopped, leads to play() and clears
            ' Paused, so one call both pauses and resumes.
            If pState = WMPLib.WMPPlayState.wmppsPlaying Then
                Paused = True
                Player.controls.pause()
            Else
                Paused = False
                Player.controls.play()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


End Class
