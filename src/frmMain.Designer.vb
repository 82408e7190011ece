Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents TimerFilter As Timer
    Public WithEvents txtFilter As TextBox
    Public WithEvents _ListFiles_ColumnHeader_1 As ColumnHeader
    Public WithEvents _ListFiles_ColumnHeader_2 As ColumnHeader
    Public WithEvents _ListFiles_ColumnHeader_3 As ColumnHeader
    Public WithEvents _ListFiles_ColumnHeader_4 As ColumnHeader
    Public WithEvents PicVol As PictureBox
    Public WithEvents lblNewPos As Label
    Public WithEvents lblTimer As Label
    Public WithEvents _ListPL_ColumnHeader_1 As ColumnHeader
    Public WithEvents _ListPL_ColumnHeader_2 As ColumnHeader
    Public WithEvents _ListPlaying_ColumnHeader_1 As ColumnHeader
    Public WithEvents _ListPlaying_ColumnHeader_2 As ColumnHeader
    Public WithEvents _ListPlaying_ColumnHeader_3 As ColumnHeader
    Public WithEvents lblFilter As Label
    Public WithEvents imgAbout As PictureBox

    Private PrevListCount As Integer = 0
    Private PrevSelCount As Integer = 0
    Private InBlink As Boolean = False
    Private BlinkCount As Integer = 0

    Private GetInfoPlayer As New WMPLib.WindowsMediaPlayer
    Private cDD As New LibLorbetoControls.CustomControls.clsDragDrop
    Private PlayNextTrack As Boolean = False
    Private ReadyToPlay As Boolean = False
    Private PlayButtons As New Collection
    Private PreloadFile As String = ""
    Private StartAtSeconds As Double = 0
    Private PlayForSeconds As Double = 0
    Private FadeInSeconds As Double = 0
    Private FadeOutSeconds As Double = 0
    Private CurrentFile As String = ""
    Private cCache As New clsCache
    Private AllFilesCol As New LibLorbeto.clsCollection(Of String)
    Private FilesCol As New LibLorbeto.clsCollection(Of String)
    Private FilterString As String = ""
    Private cPlaylists As New clsPlaylists
    Private CustomPL As New clsPlaylist
    Private CurrentTrackLabel As String = ""
    Private HighlightedPL As New Rectangle(0, 0, 0, 0)
    Private HighlightedFile As New Rectangle(0, 0, 0, 0)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
