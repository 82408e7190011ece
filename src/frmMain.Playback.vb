' Handles playback in the main form, driving one Windows Media Player instance from CurrentFile
' and StartAtSeconds. Play is the toggle entry point: a playing or paused player goes to
' PausePlay, and any other state calls StartPlaying. StartPlaying loads the file, seeks, starts
' playback and then refreshes the bookmarks, rating label and window title. Keyboard shortcuts and
' image-button handlers route into the same methods. Closing by the user hides the form instead of
' ending the program.
Imports System.IO
Imports System.Threading
Imports LibLorbetoWin.Globals.modGlobals

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents Updater As LibLorbetoWin.frmUpdater
    Private WithEvents cProgress As New LibLorbetoWin.clsProgress
    Private WithEvents UITimer As New System.Windows.Forms.Timer
    Private WithEvents TimerPlayNext As New System.Windows.Forms.Timer
    ''' <summary>
    ''' The one player object that every method here queries and controls; WithEvents lets its
    ''' events be handled with Handles clauses.
    ''' </summary>
    Private WithEvents Player As New WMPLib.WindowsMediaPlayer
    Private WithEvents Mini As frmMini
    Private WithEvents fSettings As frmSettings
    Private WithEvents fBM As frmBookmarks

    Private Property EditingPL() As Integer
        Get
            Return mvarEditingPL
        End Get
        Set(ByVal value As Integer)
            mvarEditingPL = value
        End Set
    End Property

    ''' <summary>
    ''' Both Playing and Paused go to PausePlay; stopped, ready, transitioning and undefined states
    ''' start CurrentFile from the beginning. Errors are logged to cLog along with this method's
    ''' identity.
    ''' </summary>
    Public Sub Play()
        Try
            Select Case Player.playState
                Case WMPLib.WMPPlayState.wmppsPlaying
                    PausePlay()
                Case WMPLib.WMPPlayState.wmppsPaused
                    PausePlay()
                Case Else
                    StartPlaying()
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub StartPlaying()
        Try
            Dim iRating As Integer

            ' The time display reset, the highlight and the UI timer start all run before
            ' CurrentFile is checked, so an empty CurrentFile still leaves the timer running.
            ShowTime(0, True)

            HighlightCurrentSong()

            Me.UITimer.Start()

            If CurrentFile = "" Then
                Exit Sub
            End If

            ' When ExitAfterPlay is set, a missing file ends the program silently; otherwise the
            ' user sees the path and playback is stopped.
            If cFile.FileExists(CurrentFile) = False Then
                If ExitAfterPlay Then
                    ExitProg()
                Else
                    MsgBox("File not found: " & vbNewLine & CurrentFile)
                    StopPlaying()
                End If
                Exit Sub
            End If

            ' Volume is muted only if a track is already playing, before the stop. It stays at 0
            ' until VolBarToPlayer runs after play() has begun.
            If Playing() Then
                Player.settings.volume = 0
            End If

            If Playing() Or Paused Then
                Player.controls.stop()
            End If

            Player.URL = CurrentFile

            ' The position is reset first, and then StartAtSeconds is applied only when it is 0 or
            ' more. For example, 90 starts at 1:30 and -1 starts at 0. A failed seek is swallowed
            ' so that playback still starts.
            Player.controls.currentPosition = 0

            Try
                If StartAtSeconds >= 0 Then
                    Player.controls.currentPosition = StartAtSeconds
                End If
            Catch ex As Exception

            End Try

            Player.controls.play()

            VolBarToPlayer()

            ' Bookmarks are looked up by the path with the music folder stripped, not by the full
            ' path.
            fBM.ReadBookmarks(StripMusicFolder(CurrentFile))

            lblNewPos.Text = ""

            ' A rating of 0 or below shows "--"; a rating of 4 shows "4".
            iRating = cPlaylists.RatingByFilename(CurrentFile)
            If iRating <= 0 Then
                lblRating.Text = "--"
            Else
                lblRating.Text = CStr(iRating)
            End If

            ' If building the label fails, for example because the duration can't be read,
            ' CurrentTrackLabel and the window title keep their previous values.
            Try
                CurrentTrackLabel = cFile.FileOnly(cFile.Fileroot(CurrentFile)) & " (" & ToTimeValues(GetSongInfo(CurrentFile).Duration) & ")"
                Me.Text = CurrentTrackLabel
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Unlike Play, failures here are shown in a message box rather than logged.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Any exception while reading playState counts as not playing, so callers never see an error
    ''' from this method.
    ''' </summary>
    Private Function Playing() As Boolean
        Try
            If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Zero-based, so an empty track list gives -1.
    ''' </summary>
    Private Function LastFileIndex() As Integer
        Return TrackCount() - 1
    End Function

    ''' <summary>
    ''' Shortcuts work only while Ctrl is held. Ctrl+A marks every row as selected and redraws the
    ''' grid once at the end, and it doesn't set Handled.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If My.Computer.Keyboard.CtrlKeyDown Then
            Select Case eventArgs.KeyCode
                Case Keys.P
                    eventArgs.Handled = True
                    PausePlay()
                Case Keys.S
                    eventArgs.Handled = True
                    StopPlaying()
                Case Keys.Right
                    eventArgs.Handled = True
                    NextTrack()
                Case Keys.Left
                    eventArgs.Handled = True
                    PrevTrack()
                Case Keys.A
                    'select all
                    For Each row As LibLorbetoControls.CustomControls.clsRow In ListTracksNew
                        row.Selected = True
                    Next
                    Me.ListTracksNew.DrawGrid()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' A user close hides the form and cancels the close, so the program keeps running. Other close
    ''' reasons, such as Windows shutdown or Application.Exit, go ahead.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            ' Lets the hide take effect on screen before the close is cancelled.
            Application.DoEvents()
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub imgAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgAbout.Click
        Dim f As New LibLorbetoWin.frmAbout
        f.Show()
    End Sub

    Private Sub imgMinimize_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Pending window messages are processed before and after the ButtonDelay pause, so the form
        ' keeps painting while it waits.
        System.Windows.Forms.Application.DoEvents()
        cDelay.Sleep(ButtonDelay)
        System.Windows.Forms.Application.DoEvents()
        NextTrack()
    End Sub

    Private Sub imgNext_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgPause_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub


    Private Sub imgPL_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgPlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ClickedPlay()
    End Sub

    Private Sub imgPlay_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    ''' <summary>
    ''' PauseAfter has to be set before ClickedPlay so that the call sees it.
    ''' </summary>
    Private Sub imgPlayP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        PauseAfter = True
        ClickedPlay()
    End Sub

    Private Sub imgPlayP_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgPrev_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgRepeat_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub


    Private Sub imgSettings_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgShowList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub imgShowList_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub imgStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        StopPlaying()
    End Sub

End Class
