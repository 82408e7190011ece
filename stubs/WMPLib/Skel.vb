Namespace WMPLib
    Public Class WindowsMediaPlayer
    End Class
    Public Class WindowsMediaPlayerClass
    End Class
    Public Interface IWMPMedia
    End Interface
    Public Enum WMPPlayState
        wmppsUndefined
    End Enum
    Public Enum WMPPlaylistChangeEventType
        wmplcUnknown
    End Enum
End Namespace
