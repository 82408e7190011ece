' Shows a media file's metadata attributes in a list view and lets the user set, clear or revert
' each value. A Windows Media Player object loads the file and reads and writes its fields.
' GetSongInfo lists a fixed set of fields first, then the other attributes the media reports, and
' AddItem ignores keys already shown. Each edit goes as a key/value task into a shared collection
' guarded by SyncLock. A BackgroundWorker writes one task per run and restarts on completion until
' the queue is empty.
Imports System.ComponentModel
Imports WMPLib
Public Class frmEditTrack

    Private CurrentFilename As String
    Private WithEvents MP As WindowsMediaPlayer = New WindowsMediaPlayerClass

    Private Media As IWMPMedia
    Private WithEvents BGWork As New BackgroundWorker
    ''' <summary>
    ''' Pending edits, oldest first. A VB Collection is 1-based, and the UI thread and the worker
    ''' both lock it.
    ''' </summary>
    Private colTodo As New Collection

    ''' <summary>
    ''' One queued edit: the attribute name and the value to write.
    ''' </summary>
    Private Class clsTask
        Public Key As String
        Public Value As String
    End Class


    Private Sub frmEditTrack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Turns off automatic playback, since the player object serves here only to read and write
        ' metadata.
        MP.settings.autoStart = False
    End Sub

    ''' <summary>
    ''' Errors from loading are logged here and not passed on, so a failed load can leave the list
    ''' cleared or partly filled.
    ''' </summary>
    Public Sub DataToForm(ByVal Filename As String)
        Try
            GetSongInfo(Filename)
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub GetSongInfo(ByVal FileName As String)
        Try
            Me.CurrentFilename = FileName
            Me.ListView1.Items.Clear()

            Me.Media = Me.MP.newMedia(FileName)

            ' Fixed fields come first so they head the list in this order. The attribute loop
            ' below repeats some of them, but AddItem skips keys already present.
            Me.AddItem("Album")
            Me.AddItem("Album artist")
            Me.AddItem("Comments")
            Dim Art As String = Media.getItemInfo("Artist")
            Dim Auth As String = Media.getItemInfo("Author")
            Dim ConArt As String = Media.getItemInfo("Contributing artist")

            ' Artist shows the first non-empty value of Artist, Author and Contributing artist.
            ' For example, with Artist empty and Author set, the Author text is passed as the
            ' fallback.
            If Art.Length = 0 Then
                If Auth.Length = 0 Then
                    Me.AddItem("Artist", ConArt)
                Else
                    Me.AddItem("Artist", Auth)
                End If
            Else
                Me.AddItem("Artist", Art)
            End If

            Me.AddItem("Title")

            Me.AddItem("Genre")
            Me.AddItem("Subtitle")
            Me.AddItem("Publisher")
            Me.AddItem("Encoded By")
            Me.AddItem("Copyright")
            Me.AddItem("Author URL")
            Me.AddItem("Mood")

            Dim dYear As String = Media.getItemInfo("Year")
            Dim mWMYear As String = Media.getItemInfo("WM/Year")

            ' When Year is empty but WM/Year is set, the row is keyed WM/Year. Its own lookup is
            ' then non-empty, so the "Year" fallback is never shown. Otherwise the row is keyed
            ' Year.
            If dYear.Length = 0 Then
                If mWMYear.Length > 0 Then
                    Me.AddItem("WM/Year", "Year")
                Else
                    Me.AddItem("Year")
                End If
            Else
                Me.AddItem("Year")
            End If

            Me.AddItem("WM/TrackNumber")

            With Me.Media
                ' Adds each remaining attribute except Author, which is already merged into
                ' Artist, and any name containing "ID".
                For X As Integer = 0 To .attributeCount - 1
                    Dim Attr As String = .getAttributeName(X)
                    If Attr <> "Author" Then
                        If Not Attr.Contains("ID") Then
                            Me.AddItem(Attr)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Logs the error and rethrows it, so DataToForm logs the same error a second time and
            ' stops it there.
            Throw ex
        End Try


    End Sub

    Private Sub AddItem(ByVal Key As String)
        AddItem(Key, Key)
    End Sub

    ''' <summary>
    ''' The current value goes into the subitem and into Tag. Tag keeps the loaded value for Revert
    ''' to restore.
    ''' </summary>
    Private Sub AddItem(ByVal Key As String, ByVal UsingField As String)
        Dim P As String = Me.Media.getItemInfo(Key)
        ' An empty field shows the fallback value the caller found, such as the Author for Artist.
        If P = "" AndAlso UsingField <> Key Then P = UsingField
        ' A duplicate key is ignored, so the first add for a name decides its row.
        If Not Me.ListView1.Items.ContainsKey(Key) Then
            Dim LI As ListViewItem = Me.ListView1.Items.Add(Key, Key, -1)
            LI.SubItems.Add(P)
            LI.Tag = P
            ' A gray fore color is the only read-only marker the selection handler checks.
            If Me.Media.isReadOnlyItem(Key) Then
                LI.ForeColor = Color.Gray
            End If
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Me.lblVarName.Text = Me.ListView1.FocusedItem.Text
        Me.txtValue.Text = Me.ListView1.FocusedItem.SubItems(1).Text

        If Not Me.ListView1.FocusedItem.ForeColor = Color.Gray Then
            Me.cmdSet.Enabled = True
            Me.cmdClear.Enabled = True
        Else
            Me.cmdSet.Enabled = False
            Me.cmdClear.Enabled = False
        End If

        ' Revert is enabled only while the shown value differs from the loaded value kept in Tag.
        If Not Me.ListView1.FocusedItem.SubItems(1).Text = CStr(Me.ListView1.FocusedItem.Tag) Then
            Me.cmdRevert.Enabled = True
        Else
            Me.cmdRevert.Enabled = False
        End If

        Me.txtValue.Focus()
    End Sub

    Private Sub cmdRevert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevert.Click
        ' The loaded value is queued as a write too. The worker skips the write if the file
        ' already holds that value.
        Dim Value As String = Me.ListView1.FocusedItem.Tag.ToString
        Me.ListView1.FocusedItem.SubItems(1).Text = Value
        Dim Key As String = Me.ListView1.FocusedItem.Text

        Me.QueueUpdateSong(Key, Value)

        Me.ListView1.FocusedItem.ForeColor = SystemColors.WindowText
        Me.cmdRevert.Enabled = False
    End Sub

    Private Sub QueueUpdateSong(ByVal Key As String, ByVal Value As String)
        Dim Task As New clsTask
        Task.Key = Key
        Task.Value = Value
        ' Same lock the worker takes while dequeuing, so adds and removes never overlap.
        SyncLock Me.colTodo
            Me.colTodo.Add(Task)
        End SyncLock
        ' Each worker run handles exactly one task from the front of the queue. A busy worker
        ' starts again for the next task when it completes.
        If Not Me.BGWork.IsBusy Then Me.BGWork.RunWorkerAsync()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Closing the dialog only hides it, so the instance and its loaded media stay available to
        ' the caller.
        Me.Close()
        LibLorbetoWin.Globals.modGlobals.cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Green marks an edited row. The list shows the new value at once, while the file is written
    ''' later by the worker. Any exception, such as having no focused item, is ignored.
    ''' </summary>
    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Try
            Dim X As String = Me.txtValue.Text
            Me.ListView1.FocusedItem.ForeColor = Color.Green
            Me.ListView1.FocusedItem.SubItems(1).Text = X
            Dim Key As String = Me.ListView1.FocusedItem.Text
            Me.QueueUpdateSong(Key, X)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Edits are written by the worker as each one is queued. Save waits until the queue is
        ' written, then reports OK to the caller.
        Do While Me.BGWork.IsBusy OrElse Me.colTodo.Count > 0
            LibLorbetoWin.Globals.modGlobals.cDelay.DoEvents()
        Loop
        ' Reached only after the worker is idle and no tasks remain.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the oldest task only if its value differs from the file's current value and the
    ''' attribute is writable. A read-only key or an unchanged value is dropped without notice.
    ''' </summary>
    Private Sub BGWork_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWork.DoWork
        If Me.colTodo.Count > 0 Then
            Dim Job As clsTask
            SyncLock Me.colTodo
                ' Index 1 is the oldest task in the 1-based Collection.
                Job = DirectCast(Me.colTodo.Item(1), clsTask)
                Me.colTodo.Remove(1)
            End SyncLock

            If Not Me.Media.getItemInfo(Job.Key) = Job.Value Then
                If Not Me.Media.isReadOnlyItem(Job.Key) Then
                    Me.Media.setItemInfo(Job.Key, Job.Value)
                End If
            End If
        End If
    End Sub

    Private Sub BGWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWork.RunWorkerCompleted
        ' Starts the next run while tasks remain. Together with the IsBusy check in
        ' QueueUpdateSong, this works through the queue one task per run.
        If Me.colTodo.Count > 0 Then Me.BGWork.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Works like Set with an empty value, so a cleared field is written as an empty string.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            Dim X As String = ""
            Me.ListView1.FocusedItem.ForeColor = Color.Green
            Me.ListView1.FocusedItem.SubItems(1).Text = X
            Dim Key As String = Me.ListView1.FocusedItem.Text
            Me.QueueUpdateSong(Key, X)
        Catch ex As Exception

        End Try
    End Sub
End Class
