''' <summary>
''' Holds shared application-wide state: a volume bar colour, paths, fixed limits, icon names and
''' one skins object created with the module.
''' </summary>
Public Module modGlobals
    Public VolumeBarColour As Color

    Public SETTINGS_FILE As String
    Public DATAPATH As String
    Public Const MAX_SHOW_PL As Integer = 10
    Public MusicFolder As String
    Public Const ButtonDelay As Integer = 125
    ''' <summary>
    ''' Twenty icon names in a fixed order, running from Prev through Blank6.
    ''' </summary>
    Public IconNames() As String = New String() {"Prev", "Next", "PlayPause", "Play", "Pause", "Stop",
                    "Playlist", "About", "Settings", "Repeat", "Minimise", "Filelist",
                    "Maximise", "Close", "Blank1", "Blank2", "Blank3", "Blank4",
                    "Blank5", "Blank6"}

    ''' <summary>
    ''' Runnerfile starts empty, but SETTINGS_FILE, DATAPATH and MusicFolder stay Nothing until
    ''' assigned.
    ''' </summary>
    Public Runnerfile As String = ""
    Public cSkins As New clsSkinsPNG
End Module
