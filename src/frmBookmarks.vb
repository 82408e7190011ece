' Shows, edits and stores the playback bookmarks of one media file, listed as time texts.
' LoadAllBookmarks must run first, since it creates the settings store that ReadBookmarks,
' AddBookmark and SaveBookmarks all use. ReadBookmarks fills the list from keys named after the
' current file, and every change rewrites those keys from the list through SaveBookmarks. Jumping
' raises ChangedBookmark with a time in seconds for the owner to act on.
Option Strict On
Option Explicit On
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Friend Class frmBookmarks
    Public Event ChangedBookmark(ByVal NewLocation As Double)
    
    Dim cBM As clsSettings
    Dim CurrentFile As String

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        ' With Yes/No buttons, any answer other than No means Yes.
        If MsgBox("Are you sure you want to delete all the selected bookmarks?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
            Dim cnt As Integer
            ' Walks from the end so removing an item does not shift the indexes still to be
            ' checked.
            For cnt = lstBM.Items.Count To 1 Step -1
                If lstBM.GetSelected(cnt - 1) Then
                    lstBM.Items.RemoveAt(cnt - 1)
                End If
            Next
            SaveBookmarks()
        End If
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub cmdJump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdJump.Click
        If lstBM.SelectedIndex > -1 Then
            If lstBM.Text <> "" Then
                RaiseEvent ChangedBookmark(TextToSeconds(lstBM.Text))
            End If
        End If
    End Sub
    Private Sub frmBookmarks_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Icon = frmMain.Icon
    End Sub

    Sub LoadAllBookmarks()
        cBM = New clsSettings
        cBM.LoadSettings(BookmarkFile)
    End Sub
    Sub ReadBookmarks(Filename As String)
        ' Keys and the caption use the name from cFile.FileOnly, so the same name in two folders
        ' shares bookmarks.
        CurrentFile = cFile.FileOnly(Filename)

        Dim sText As String
        If InStr(CurrentFile, "-") > 0 Then
            ' Mid starts at the last "-" itself, so the dash is part of the text passed on.
            sText = Mid(CurrentFile, InStrRev(CurrentFile, "-"))
            sText = cFile.Fileroot(sText)
            sText = Trim(sText)
        Else
            sText = cFile.Fileroot(CurrentFile)
        End If
        Text = "Bookmarks for " & sText

        lstBM.Items.Clear()
        ' Both stay disabled until the selection is set below, which raises SelectedIndexChanged
        ' and re-enables them.
        cmdDelete.Enabled = False
        cmdJump.Enabled = False

        Dim temp As Single
        Dim cnt As Integer
        Dim count As Integer
        ' A file with no stored count reads 0, so the loop is skipped and the list stays empty.
        count = CInt(cBM.sGet(CurrentFile & "_count", 0))
        For cnt = 1 To count
            temp = CSng(cBM.sGet(CurrentFile & "_" & cnt, 0))
            ' Stored times of zero or less are dropped and are gone for good at the next save.
            If temp > 0 Then
                AddInTimeOrder(temp)
            End If
        Next
        If lstBM.Items.Count() > 0 Then lstBM.SelectedIndex = 0
    End Sub
    Function BMCount() As Integer
        BMCount = lstBM.Items.Count
    End Function
    Sub AddBookmark(Seconds As Double)
        Dim lastcount As Integer
        lastcount = BMCount()
        ' The count comes from the list, not the store; SaveBookmarks then rewrites all keys
        ' anyway.
        cBM.sSet(CurrentFile & "_count", lastcount + 1)
        cBM.sSet(CurrentFile & "_" & lastcount + 1, Seconds)
        AddInTimeOrder(Seconds)
        SaveBookmarks()
    End Sub
    Private Sub AddInTimeOrder(Seconds As Double)
        ' As text "10:00" would sort before "9:00", so the place is found by time.
        Dim Index As Integer = 0
        ' Stops at the first item later than the new time, so a duplicate time goes after the
        ' existing one.
        Do While Index < lstBM.Items.Count AndAlso TextToSeconds(CStr(lstBM.Items(Index))) <= Seconds
            Index += 1
        Loop
        lstBM.Items.Insert(Index, ToTimeValues(Seconds))
    End Sub
    Function NextBookmark() As Double
        If lstBM.Items.Count = 0 Then
            NextBookmark = -1
        Else
            ' Wraps from the last bookmark to the first; with nothing selected, -1 plus 1 selects
            ' the first. The list allows several selected items, so the selection is cleared
            ' first, or the new item would only be added to it.
            Dim Current As Integer = lstBM.SelectedIndex
            lstBM.ClearSelected()
            If Current = lstBM.Items.Count - 1 Then
                lstBM.SelectedIndex = 0
            Else
                lstBM.SelectedIndex = Current + 1
            End If
            NextBookmark = TextToSeconds(lstBM.Text)
        End If
    End Function
    Private Sub lstBM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstBM.SelectedIndexChanged
        If lstBM.SelectedItems.Count > 0 Then
            cmdDelete.Enabled = True
        Else
            cmdDelete.Enabled = False
        End If
        If lstBM.Items.Count = 0 Then
            cmdJump.Enabled = False
        Else
            cmdJump.Enabled = True
        End If
    End Sub
    Private Sub SaveBookmarks()
        Dim count As Integer
        Dim cnt As Integer

        count = CInt(cBM.sGet(CurrentFile & "_count", 0))
        ' Deletes keys up to twice the stored count, so keys beyond the new count do not survive.
        For cnt = 1 To count * 2
            cBM.DeleteSettingByName(CurrentFile & "_" & cnt)
        Next

        count = BMCount()
        cBM.sSet(CurrentFile & "_count", count)
        For cnt = 1 To count
            ' The list is kept in time order, so keys are renumbered in time order, not in the
            ' order they were added.
            cBM.sSet(CurrentFile & "_" & cnt, TextToSeconds(CStr(lstBM.Items.Item(cnt - 1))))
        Next
        cBM.SaveSettings(BookmarkFile)
    End Sub
    ''' <summary>
    ''' Returns whole seconds; any fraction in the text is lost.
    ''' </summary>
    Private Function TextToSeconds(TimeText As String) As Double
        Dim Temp As Single
        ' Up to five characters means "m:ss" or "mm:ss", so "00:" is prefixed to stop TimeValue
        ' reading it as hours; "1:30" gives 90 seconds.
        If Len(TimeText) <= 5 Then
            Temp = CSng(TimeValue("00:" & TimeText).ToOADate())
        Else
            Temp = CSng(TimeValue(TimeText).ToOADate())
        End If
        ' Rebuilds seconds from the parts, e.g. "1:02:03" (over five characters, read as h:mm:ss)
        ' gives 3600 + 120 + 3 = 3723.
        TextToSeconds = Hour(Date.FromOADate(Temp)) * 3600 + Minute(Date.FromOADate(Temp)) * 60 + Second(Date.FromOADate(Temp))
    End Function
    ''' <summary>
    ''' Runs the same button checks as SelectedIndexChanged, at mouse-down time, before the click
    ''' has changed the selection.
    ''' </summary>
    Private Sub lstBM_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstBM.MouseDown
        If lstBM.SelectedItems.Count > 0 Then
            cmdDelete.Enabled = True
        Else
            cmdDelete.Enabled = False
        End If
        If lstBM.Items.Count = 0 Then
            cmdJump.Enabled = False
        Else
            cmdJump.Enabled = True
        End If
    End Sub
    Private Sub lstBM_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstBM.DoubleClick
        ' Unlike cmdJump it checks only the text; the text is empty when nothing is selected.
        If lstBM.Text <> "" Then
            RaiseEvent ChangedBookmark(TextToSeconds(lstBM.Text))
        End If
    End Sub
End Class
