' A settings dialog that loads stored preferences into its controls, validates and saves them on
' OK, and passes skin, update and beta requests to its owner through events. ReadCurrent fills
' every control from cSettings when the form loads and again on Exit. cmdOk_Click writes them back
' and saves to SETTINGS_FILE. The SuppressChange flag is shared between ReadCurrent and the change
' handlers, so filling the controls in code does not raise ChangeSkin. Skins are numbered from 1,
' while the combo box index starts at 0, so every conversion adds or subtracts one.
Imports System.Reflection
Imports System.Windows.Forms
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals.modGlobals

Friend Class frmSettings

    Public Event CheckForUpdate()
    Public Event CheckForBeta()
    ''' <summary>
    ''' Index is the 1-based skin number. For example, choosing the third entry ("Skin 03",
    ''' SelectedIndex 2) raises ChangeSkin(3).
    ''' </summary>
    Public Event ChangeSkin(Index As Integer)

    ''' <summary>
    ''' True only while ReadCurrent fills the controls. It makes cmbSkins_SelectedIndexChanged
    ''' return early, so loading does not raise ChangeSkin.
    ''' </summary>
    Dim SuppressChange As Boolean

    Private Sub chkAutoUpdateCheck_MouseMove(eventSender As Object, eventArgs As MouseEventArgs)
    End Sub

    Private Sub chkMinimal_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles chkMinimal.MouseMove
    End Sub

    Private Sub chkNoSplash_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles chkNoSplash.MouseMove
    End Sub

    Private Sub chkRecurse_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles chkRecurse.MouseMove
    End Sub

    Private Sub chkShowTimes_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles chkShowTimes.MouseMove
    End Sub

    Private Sub chkSpeech_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles chkSpeech.MouseMove
    End Sub

    Private Sub cmbSkins_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbSkins.SelectedIndexChanged

        If SuppressChange Then Exit Sub
        DisplayPreview()
        ' An exception thrown by an owner's ChangeSkin handler is caught here and ignored, so a
        ' failing skin change does not break the dialog.
        Try
            RaiseEvent ChangeSkin(cmbSkins.SelectedIndex + 1)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cmdBrowse_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdBrowse.Click

        ' Any error goes to the label at the end, which just exits, so a failed folder lookup
        ' leaves the text box as it was.
        On Error GoTo ErrorHandler

        Dim StartDir As String = ""

        ' The picker opens at the typed folder only if that folder exists; otherwise StartDir
        ' stays empty.
        If Trim(txtMusicFolder.Text) <> "" Then
            If cFile.FolderExists(txtMusicFolder.Text) Then StartDir = txtMusicFolder.Text
        End If

        StartDir = cFileSel.GetPath(StartDir, "Locate your audio folder", True)
        ' An empty result, as from a cancelled picker, keeps the current text.
        If StartDir <> "" Then txtMusicFolder.Text = StartDir

ErrorHandler:

    End Sub

    Private Sub cmdBrowse_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdBrowse.MouseMove, cmdBrowseOther.MouseMove
    End Sub

    Private Sub cmdCheckForUpdate_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCheckForUpdate.Click
        RaiseEvent CheckForUpdate()
        Close()
        ' DoEvents lets the close take effect before control returns to the caller.
        Application.DoEvents()
    End Sub

    Private Sub cmdCheckForUpdate_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdCheckForUpdate.MouseMove, cmdCheckForBeta.MouseMove
    End Sub

    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        ' Closing the dialog only hides it, so edited controls keep their values. Reloading the
        ' stored settings discards unsaved edits before the form is shown again.
        ReadCurrent()
        Close()
        Application.DoEvents()
    End Sub

    Private Sub cmdExit_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdExit.MouseMove
    End Sub

    ''' <summary>
    ''' Settings are written only after every check passes; each failed check shows a message and
    ''' exits before anything is saved.
    ''' </summary>
    Private Sub cmdOk_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click

        ' Adding the trailing slash first means the equality check below also catches "C:\Music"
        ' against "C:\Music\".
        txtMusicFolder.Text = cFile.AddSlashIfMissing(txtMusicFolder.Text)
        txtJunkFolder.Text = cFile.AddSlashIfMissing(txtJunkFolder.Text)

        If cFile.FolderExists(txtMusicFolder.Text) = False Then
            MsgBox("Invalid path. Please correct and try again.")
            Exit Sub
        End If

        ' A blank junk folder is allowed and skips the existence check.
        If Trim(txtJunkFolder.Text) <> "" Then
            If cFile.FolderExists(txtJunkFolder.Text) = False Then
                MsgBox("Invalid junk music path. Please correct and try again.")
                Exit Sub
            End If
        End If

        If txtJunkFolder.Text = txtMusicFolder.Text Then
            MsgBox("Junk and Music folders cannot be the same")
            Exit Sub
        End If

        cSettings.sSet("MusicPath", Trim(txtMusicFolder.Text))
        cSettings.sSet("JunkPath", Trim(txtJunkFolder.Text))


        ' Only Checked saves True, so an Indeterminate box is saved as False.
        If chkSpeech.CheckState = CheckState.Checked Then
            cSettings.sSet("SpeechMode", True)

        Else
            cSettings.sSet("SpeechMode", False)
        End If

        If chkNoSplash.CheckState = CheckState.Checked Then
            cSettings.sSet("NoSplash", True)

        Else
            cSettings.sSet("NoSplash", False)
        End If

        If chkMinimal.CheckState = CheckState.Checked Then
            cSettings.sSet("RunCommandMinimal", True)

        Else
            cSettings.sSet("RunCommandMinimal", False)
        End If

        If chkRecurse.CheckState = CheckState.Checked Then
            cSettings.sSet("Recursive", True)

        Else
            cSettings.sSet("Recursive", False)
        End If

        If chkShowTimes.CheckState = CheckState.Checked Then
            cSettings.sSet("ShowTimes", True)

        Else
            cSettings.sSet("ShowTimes", False)
        End If

        ' Converts the 0-based combo index back to the 1-based skin number that ReadCurrent
        ' subtracts one from.
        cSettings.sSet("SelectedSkin", cmbSkins.SelectedIndex + 1)

        cSettings.SaveSettings(SETTINGS_FILE)
        Close()
        Application.DoEvents()

    End Sub

    Private Sub cmdOK_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles cmdOK.MouseMove
    End Sub

    Private Sub DisplayPreview()

        Try
            ' Each skin supplies two preview images, at second index 1 and 2. If nothing is
            ' selected, SelectedIndex is -1 and the lookup asks for skin 0. Any exception is
            ' logged rather than shown.
            _imgPreview_0.Image = cSkins(cmbSkins.SelectedIndex + 1, 1)
            _imgPreview_1.Image = cSkins(cmbSkins.SelectedIndex + 1, 2)
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod())
        End Try

    End Sub

    Private Sub lstLanguages_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles lstLanguages.SelectedIndexChanged

        On Error GoTo ErrorHandler

        ' This runs even while SuppressChange is set, because the check comes after it, so
        ' selecting the list in ReadCurrent also sets the language.
        cLang.SetLanguage(lstLanguages.SelectedItem.ToString)
        If SuppressChange Then Exit Sub

        Exit Sub

ErrorHandler:
        cLog.AddAction(Err.Description, MethodInfo.GetCurrentMethod())
        ' Resume Next continues with the statement after the one that failed, after the error is
        ' logged.
        Resume Next

    End Sub

    Private Sub ReadCurrent()

        SuppressChange = True

        ' Each stored value has a default for a missing key. RunCommandMinimal defaults to
        ' checked; the other boxes default to unchecked.
        cLang.SetLanguage(cSettings.sGet("langID", "English"))
        cLang.FillLanguageList(lstLanguages)
        cLang.SetListToSelected(cSettings.sGet("langID", "English"), lstLanguages)
        txtMusicFolder.Text = cSettings.sGet("MusicPath", "")
        txtJunkFolder.Text = cSettings.sGet("JunkPath", "")

        If cSettings.sGet("SpeechMode", False) Then
            chkSpeech.CheckState = CheckState.Checked

        Else
            chkSpeech.CheckState = CheckState.Unchecked
        End If

        If cSettings.sGet("ShowTimes", False) Then
            chkShowTimes.CheckState = CheckState.Checked

        Else
            chkShowTimes.CheckState = CheckState.Unchecked
        End If

        If cSettings.sGet("NoSplash", False) Then
            chkNoSplash.CheckState = CheckState.Checked

        Else
            chkNoSplash.CheckState = CheckState.Unchecked
        End If

        If cSettings.sGet("RunCommandMinimal", True) Then
            chkMinimal.CheckState = CheckState.Checked

        Else
            chkMinimal.CheckState = CheckState.Unchecked
        End If

        If cSettings.sGet("Recursive", False) = False Then
            chkRecurse.CheckState = CheckState.Unchecked

        Else
            chkRecurse.CheckState = CheckState.Checked
        End If

        cmbSkins.Items.Clear()

        ' One entry is listed per skin in cSkins, labelled with a two-digit number ("Skin 01",
        ' "Skin 02", ...).
        For intloop As Integer = 1 To cSkins.Count

            cmbSkins.Items.Add("Skin " & Format(intloop, "00"))

        Next intloop
        ' SelectedSkin is stored 1-based, so a stored 3 selects index 2. Setting the index raises
        ' SelectedIndexChanged, which SuppressChange turns into a no-op here.
        If cmbSkins.Items.Count > 0 Then cmbSkins.SelectedIndex = CInt(cSettings.sGet("SelectedSkin", 1)) - 1

        SuppressChange = False

        ' SpeechAvailable returns False, so the speech box always ends up Indeterminate, which
        ' cmdOk_Click saves as SpeechMode False.
        If SpeechAvailable() = False Then chkSpeech.CheckState = CheckState.Indeterminate

        ' DisplayPreview is called here because the suppressed change handler skipped it while the
        ' skin was being selected.
        DisplayPreview()

    End Sub


    Private Function SpeechAvailable() As Boolean
        Return False
    End Function

    Private Sub cmdBrowseOther_Click(sender As Object, e As EventArgs) Handles cmdBrowseOther.Click

        On Error GoTo ErrorHandler

        Dim StartDir As String = ""

        If Trim(txtJunkFolder.Text) <> "" Then
            If cFile.FolderExists(txtJunkFolder.Text) Then StartDir = txtJunkFolder.Text
        End If

        StartDir = cFileSel.GetPath(StartDir, "Locate your junk music folder", True)
        If StartDir <> "" Then txtJunkFolder.Text = StartDir

ErrorHandler:

    End Sub

    Private Sub cmdCheckForBeta_Click(sender As Object, e As EventArgs) Handles cmdCheckForBeta.Click

        RaiseEvent CheckForBeta()
        Close()
        Application.DoEvents()

    End Sub

    Private Sub cmdViewLog_Click(sender As Object, e As EventArgs) Handles cmdViewLog.Click

        ' Writes the recorded actions to the log first, so the file opened by cFile.RunFile
        ' includes them.
        cLog.WriteActionsToLog()
        cFile.RunFile(cLog.CurrentLogFilename)

    End Sub

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Controls are filled from stored settings each time the form loads.
        ReadCurrent()
    End Sub

    Private Sub cmdClearCache_Click(sender As Object, e As EventArgs)

    End Sub
End Class
