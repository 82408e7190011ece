' Stand-in for Windows Media Player (WMPLib): the player, its controls and settings. It makes no
' sound. It keeps what yPlay2 relies on: the documented play-state numbers, a position that runs
' with the clock while playing, and events raised from the message loop after the call that
' causes them. Written from its callers in yPlay2.

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
        wmppsLast = 12
    End Enum

    ''' <summary>
    ''' Only named in a handler's parameter list; no playlist event is raised.
    ''' </summary>
    Public Enum WMPPlaylistChangeEventType
        wmplcUnknown = 0
    End Enum

    Public Class WindowsMediaPlayer
        Public Event PlayStateChange(NewState As Integer)
        Public Event MediaError(pMediaObject As Object)
        Public Event PositionChange(oldPosition As Double, newPosition As Double)
        Public Event StatusChange()
        Public Event EndOfStream(Result As Integer)

        Public ReadOnly settings As New IWMPSettings
        Public ReadOnly controls As New IWMPControls(Me)

        Private mURL As String = ""
        Private mMedia As IWMPMedia
        Private mState As WMPPlayState = WMPPlayState.wmppsUndefined
        Private mStatus As String = ""

        ' Events wait here until the timer ticks in the message loop. While playing, the timer
        ' also notices the end of the track.
        Private ReadOnly Pending As New Queue(Of Action)
        Private WithEvents Pump As New Timer With {.Interval = 50}

        ''' <summary>
        ''' Opens the file. With autoStart it goes Transitioning then Playing; a missing or
        ''' unreadable file raises MediaError instead of playing.
        ''' </summary>
        Public Property URL As String
            Get
                Return mURL
            End Get
            Set(ByVal value As String)
                mURL = value
                controls.Rewind()
                SetState(WMPPlayState.wmppsTransitioning)
                Dim Media As New IWMPMedia(value)
                mMedia = Media
                If Media.Tags Is Nothing Then
                    Post(Sub() RaiseEvent MediaError(Media))
                ElseIf settings.autoStart Then
                    controls.play()
                Else
                    SetState(WMPPlayState.wmppsReady)
                End If
            End Set
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return mState
            End Get
        End Property

        ''' <summary>
        ''' The state's name, such as "Playing" or "Stopped".
        ''' </summary>
        Public ReadOnly Property status As String
            Get
                Return mStatus
            End Get
        End Property

        Public ReadOnly Property currentMedia As IWMPMedia
            Get
                Return mMedia
            End Get
        End Property

        ''' <summary>
        ''' A media object for reading and writing a file's tags; it does not touch what is playing.
        ''' </summary>
        Public Function newMedia(ByVal bstrURL As String) As IWMPMedia
            Return New IWMPMedia(bstrURL)
        End Function

        Friend Sub SetState(ByVal NewState As WMPPlayState)
            If NewState = mState Then Exit Sub
            mState = NewState
            mStatus = NewState.ToString.Substring(5)
            Post(Sub() RaiseEvent PlayStateChange(NewState))
            Post(Sub() RaiseEvent StatusChange())
        End Sub

        Friend Sub PositionMoved(ByVal OldPosition As Double, ByVal NewPosition As Double)
            Post(Sub() RaiseEvent PositionChange(OldPosition, NewPosition))
        End Sub

        Friend Sub Post(ByVal RaiseIt As Action)
            Pending.Enqueue(RaiseIt)
            Pump.Start()
        End Sub

        Private Sub Pump_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Pump.Tick
            ' At the end of the track the player reports MediaEnded, then Stopped.
            If mState = WMPPlayState.wmppsPlaying AndAlso controls.currentPosition >= mMedia.duration Then
                SetState(WMPPlayState.wmppsMediaEnded)
                Post(Sub() RaiseEvent EndOfStream(0))
                controls.stop()
            End If
            ' Only the events already waiting are raised now; those their handlers cause wait
            ' for the next tick, so the message loop keeps running between them.
            Dim Due As Integer = Pending.Count
            Do While Due > 0 AndAlso Pending.Count > 0
                Due -= 1
                Pending.Dequeue().Invoke()
            Loop
            Pump.Enabled = (mState = WMPPlayState.wmppsPlaying OrElse Pending.Count > 0)
        End Sub
    End Class

    ''' <summary>
    ''' The class behind the player; in the real library WindowsMediaPlayer is its interface.
    ''' </summary>
    Public Class WindowsMediaPlayerClass
        Inherits WindowsMediaPlayer
    End Class

    Public Class IWMPSettings
        ''' <summary>
        ''' 0 to 100. Kept only, as nothing is heard.
        ''' </summary>
        Public volume As Integer = 50
        Public autoStart As Boolean = True
    End Class

    Public Class IWMPControls
        Private ReadOnly Player As WindowsMediaPlayer
        ' The position is Offset plus the time the clock has run since play or the last seek.
        Private ReadOnly Clock As New Diagnostics.Stopwatch
        Private Offset As Double

        Friend Sub New(ByVal Owner As WindowsMediaPlayer)
            Player = Owner
        End Sub

        Public ReadOnly Property currentItem As IWMPMedia
            Get
                Return Player.currentMedia
            End Get
        End Property

        ''' <summary>
        ''' Seconds. Runs with the clock while playing, up to the duration. Setting it raises
        ''' PositionChange.
        ''' </summary>
        Public Property currentPosition As Double
            Get
                If Not Clock.IsRunning Then Return Offset
                Return Math.Min(Offset + Clock.Elapsed.TotalSeconds, currentItem.duration)
            End Get
            Set(ByVal value As Double)
                Dim OldPosition As Double = currentPosition
                Offset = value
                If Clock.IsRunning Then Clock.Restart()
                Player.PositionMoved(OldPosition, value)
            End Set
        End Property

        ''' <summary>
        ''' Does nothing while playing, or when the file could not be read. As with the real player,
        ''' the state is Transitioning until the message loop runs, then Playing.
        ''' </summary>
        Public Sub play()
            If currentItem Is Nothing OrElse currentItem.Tags Is Nothing Then Exit Sub
            If Player.playState = WMPPlayState.wmppsPlaying Then Exit Sub
            Clock.Restart()
            Player.SetState(WMPPlayState.wmppsTransitioning)
            Player.Post(Sub() If Player.playState = WMPPlayState.wmppsTransitioning Then Player.SetState(WMPPlayState.wmppsPlaying))
        End Sub

        Public Sub pause()
            If Player.playState <> WMPPlayState.wmppsPlaying Then Exit Sub
            Offset = currentPosition
            Clock.Reset()
            Player.SetState(WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]()
            Rewind()
            If currentItem IsNot Nothing Then Player.SetState(WMPPlayState.wmppsStopped)
        End Sub

        Friend Sub Rewind()
            Offset = 0
            Clock.Reset()
        End Sub
    End Class

End Namespace
