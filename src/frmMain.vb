' Declares the main form's state: references to designer-built menu items and panels, a tooltip,
' two private string constants, and private Boolean flags, colour and sorter fields that together
' record the form's modes and settings.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports LibLorbeto
Imports LibLorbeto.clsString
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports WMPLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets event handlers for these controls be attached declaratively with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ClearCacheAndReloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ID3TagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAlbumToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetArtistToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraPlayIcons As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    Private Const ProgName As String = "yPlay2"

    Private RunOnExit As String

    ' Needed to trigger play next

    Public VolPercent As Integer

    ''' <summary>
    ''' Seven extensions packed into one string, each led by its own dot and with no other
    ''' separator.
    ''' </summary>
    Private Const ValidExt As String = ".mp3.ogg.wav.wma.flac.m3u.mid"

    ''' <summary>
    ''' Like every Boolean field below, this starts False until assigned, so each mode and state
    ''' flag begins switched off.
    ''' </summary>
    Private MiniMode As Boolean

    Private StopCopy As Boolean

    Private Copying As Boolean

    Private DraggingPL As Boolean

    Private DraggingTracks As Boolean

    ' If we press play next, instead of play, need to mark it

    Private Filling As Boolean

    ' Stops playlist changing
    Private SuppressPLChange As Boolean

    ' Used by bookmark jump

    Private ExitAfterPlay As Boolean

    Private ShowRemaining As Boolean

    Private Paused As Boolean

    Private Repeat As Boolean

    Private PauseAfter As Boolean

    Private FileListShowing As Boolean

    Private PLShowing As Boolean
    Private StartInSysTray As Boolean

    ' All files in folder, after filter

    Private PlayListID As String

    Private mvarEditingPL As Integer

    ''' <summary>
    ''' Three Color fields on one line; each holds Color.Empty until assigned.
    ''' </summary>
    Private ProgressBarColour As Color, TimerTextColour As Color, SetTimerTextColour As Color
    Private ClickPointColour As Color

    Private StopReadingSongInfo As Boolean

    ''' <summary>
    ''' Holds Nothing until a sorter instance is assigned.
    ''' </summary>
    Private lvwColumnSorter As clsListViewSort

End Class
