Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdPlayList As System.Windows.Forms.Button
    Friend WithEvents NewPlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeletePlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportYPlay1PlaylistsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerPlayClicked As System.Windows.Forms.Timer
    Friend WithEvents tsmStopCopying As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAllToM3UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents tsmMoveToMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdClearFilter As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindOnYoutubeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RateSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRating As System.Windows.Forms.Label
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmRenameFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRenameFromInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameUsingArtistAlbumTrackTitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameUsingAlbumTrackArtistTitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowUnsortedListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmOpenFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmClearList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmClearAndAdd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsmMakeM3U As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmRandomise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowFileOnDiskToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCaching As System.Windows.Forms.Label
    Friend WithEvents PanelPL As System.Windows.Forms.Panel
    Friend WithEvents ListNew As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents PanelTracks As System.Windows.Forms.Panel
    Friend WithEvents ListTracksNew As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents tsmRenameFromTitle As System.Windows.Forms.ToolStripMenuItem

End Class
