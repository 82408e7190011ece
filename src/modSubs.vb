' Helpers for a music list: shuffling list contents while pinning the current file to the top,
' formatting durations, moving file paths to and from the shared MusicFolder, and migrating old
' playlists to the current format. The two shuffle overloads use the same draw-without-replacement
' loop, one for the custom SJList control and one for a standard ListView. Failures are sent to
' cLog rather than raised to the caller.
Imports LibLorbetoWin.Globals

Module modSubs

    ''' <summary>
    ''' Rebuilds the rows in random order, then moves CurrentFile to the top and focuses it; if
    ''' CurrentFile is not already listed, a new row is made for it from its file name.
    ''' </summary>
    Public Sub RandomiseListview(Source As LibLorbetoControls.CustomControls.SJList, Optional CurrentFile As String = "")
        Try


            If Source.Items.Count() <= 1 Then Exit Sub

            ' The seed is the number of seconds since midnight, e.g. 3630 at 01:00:30.
            Dim rnd As New Random(CInt(Now.TimeOfDay.TotalSeconds))
            Dim rnds As Integer
            Dim lines As Integer
            ' Order is a 1-based Collection of the original row indexes still to be drawn; each
            ' pass removes one.
            Dim Order As New Collection
            Dim sortList As LibLorbetoControls.CustomControls.clsRow()
            Dim currentItem As LibLorbetoControls.CustomControls.clsRow
            If Source.Items.Contains(CurrentFile) Then
                currentItem = Source.Items(CurrentFile)
            Else
                currentItem = Nothing
            End If

            lines = Source.Items.Count


            For i As Integer = 0 To lines - 1

                Order.Add(i)
            Next
            ReDim sortList(lines - 1)

            'create random list of items

            For i As Integer = lines - 1 To 0 Step -1
                ' Order holds i+1 entries here, so Next(1, i+2) picks any of positions 1..i+1.
                ' With 3 rows, the first pass picks from 1..3, the next from 1..2, and the last
                ' takes position 1.
                rnds = rnd.Next(1, i + 2)
                sortList(i) = Source.Items(Order(rnds))
                Order.Remove(rnds)
            Next i

            Source.ClearRows(False)

            'Add sorted items back into listview
            For Each row As LibLorbetoControls.CustomControls.clsRow In sortList
                Source.AddRow(row)
            Next

            ' The current file is removed from wherever the shuffle put it and re-added as the
            ' first row.
            If CurrentFile <> "" Then
                Dim tmpItem As New LibLorbetoControls.CustomControls.clsRow
                If Source.Items.Contains(CurrentFile) Then
                    Call Source.Items.Remove(CurrentFile)
                End If
                If currentItem Is Nothing Then

                    tmpItem.Text = cFile.FileOnly(CurrentFile)
                    tmpItem.Key = CurrentFile
                    tmpItem.Tag = CurrentFile
                    tmpItem.Index = 1
                    Call Source.Items.Add(tmpItem, tmpItem.Key, 0, Nothing)
                Else
                    currentItem.Index = 1
                    Call Source.Items.Add(currentItem, currentItem.Key, 0, Nothing)
                End If
            End If


            Order.Clear()

            ' The row is looked up again by key so that focus and scrolling use the row now in the
            ' list.
            If Source.Items.ContainsKey(CurrentFile) Then
                Dim currentRow As LibLorbetoControls.CustomControls.clsRow = Source.Items.ByKey(CurrentFile)
                Call Source.FocusRow(currentRow, True)
                Call Source.EnsureVisibleByKey(currentRow.Key)

            End If
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Same shuffle for a standard ListView, seeded by minutes since midnight. It pins the current
    ''' file with ListViewItemCollection.Insert at index 0.
    ''' </summary>
    Public Sub RandomiseListview(Source As ListView, Optional CurrentFile As String = "")
        On Error GoTo ErrHand


        If Source.Items.Count() <= 1 Then Exit Sub

        Dim rnd As New Random(CInt(Now.TimeOfDay.TotalMinutes))
        Dim rnds As Integer
        Dim lines As Integer
        Dim Order As New Collection
        Dim sortList As ListViewItem()
        Dim currentItem As ListViewItem
        If Source.Items.ContainsKey(CurrentFile) Then
            currentItem = Source.Items(CurrentFile)
        Else
            currentItem = Nothing
        End If

        lines = Source.Items.Count


        For i As Integer = 0 To lines - 1

            Order.Add(i)
        Next
        ReDim sortList(lines - 1)

        'create random list of items

        For i As Integer = lines - 1 To 0 Step -1
            rnds = rnd.Next(1, i + 2)
            sortList(i) = Source.Items(Order(rnds))
            Order.Remove(rnds)
        Next i

        Source.Items.Clear()
        ' AddRange puts back the same items in the shuffled order.
        Source.Items.AddRange(sortList)

        'Add sorted items back into listview

        If CurrentFile <> "" Then
            If Source.Items.ContainsKey(CurrentFile) Then
                Call Source.Items.RemoveByKey(CurrentFile)
            End If
            If currentItem Is Nothing Then
                ' Insert(index, key, text, imageKey) keys the new item by the full path and shows
                ' only the file name.
                Call Source.Items.Insert(0, CurrentFile, cFile.FileOnly(CurrentFile), "")
            Else

                Call Source.Items.Insert(0, currentItem)
            End If
        End If

        Order.Clear()

        Exit Sub
ErrHand:
        ' Resume Next logs the error and continues with the statement after the one that failed.
        Call cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Public Function BookmarkFile() As String
        Return DATAPATH & "\bookmarks.ini"
    End Function

    ''' <summary>
    ''' Rounds to whole seconds, then shows h:mm:ss only when there is at least one hour. For
    ''' example, 3725 gives "01:02:05" and 125 gives "2:05".
    ''' </summary>
    Public Function ToTimeValues(Seconds As Double) As String

        Dim RetVal As String
        On Error Resume Next
        Dim Secs As Integer = CInt(Seconds)
        Dim Hours As Integer = Secs \ 3600
        Dim Mins As Integer = (Secs \ 60) Mod 60
        Dim Sec As Integer = Secs Mod 60

        If Hours > 0 Then
            RetVal = Format(Hours, "00:") & Format(Mins, "00:") & Format(Sec, "00")
        Else
            RetVal = Format(Mins, "0:") & Format(Sec, "00")
        End If
        Return RetVal

    End Function

    Public Function StripMusicFolder(Filename As String) As String

        ' Removes every occurrence of MusicFolder, ignoring case. Anything not part of MusicFolder
        ' is kept, including a leading separator.
        StripMusicFolder = Replace(Filename, MusicFolder, "", Compare:=CompareMethod.Text)

    End Function

    ''' <summary>
    ''' For example, "Rock\a.mp3" becomes MusicFolder joined with "Rock\a.mp3", while "D:\a.mp3" is
    ''' returned unchanged.
    ''' </summary>
    Public Function FileWithFullPath(Filename As String) As String

        ' A drive colon or a leading separator (a "\\" share prefix or a root) marks a path as
        ' already absolute.
        If Filename.Contains(":") Or Filename.StartsWith(IO.Path.DirectorySeparatorChar) Then
            'Already has full path
            Return Filename
        Else
            'Needs the music folder adding
            Return IO.Path.Combine(MusicFolder, Filename)
        End If

    End Function

    ''' <summary>
    ''' Converts old playlists into a new playlist set and returns the result of Save. It returns
    ''' False if P1File is empty, if no settings.ini sits next to it, or if an exception is logged.
    ''' </summary>
    Public Function ConvertV1Playlists(P1File As String) As Boolean
        Dim stgs As New LibLorbeto.clsSettings
        Dim SettingsFile As String
        Dim P1 As clsPlayListsOld

        Dim i As Integer
        Dim strPLName As String
        Dim lkp As New Collection
        Dim strVPath As String
        Dim objPL As clsPlaylist
        Dim sIDX As Integer
        Dim objPlaylists As New clsPlaylists

        Try

            If P1File <> "" Then
                P1 = New clsPlayListsOld
                SettingsFile = IO.Path.Combine(cFile.PathOnly(P1File), "settings.ini")
                If cFile.FileExists(SettingsFile) Then
                    Call stgs.LoadSettings(SettingsFile)

                    ' Titles are stored under the playlist number as a string key, so the second
                    ' loop can look them up by the same number.
                    For i = 1 To P1.MAX_PL

                        strPLName = stgs.sGet("PlaylistTitle" & i, "")
                        If strPLName <> "" Then
                            Call lkp.Add(strPLName, CStr(i))
                        End If
                    Next

                    Call P1.LoadPL(P1File)

                    ' The new set starts from scratch with only the rescanned primary playlist at
                    ' index 1.
                    Call objPlaylists.Clear()
                    Call objPlaylists.AddPrimaryPlaylist()
                    Call objPlaylists.PlayListByIndex(1).Rescan()

                    ' sIDX is the first character after the music folder prefix. For an
                    ' 8-character MusicFolder, Mid(strVPath, 9) keeps the text from the 9th
                    ' character on.
                    sIDX = Len(MusicFolder) + 1

                    For i = 1 To P1.MAX_PL

                        objPL = New clsPlaylist
                        If lkp.Contains(CStr(i)) Then
                            'Title FROM playlist
                            objPL.Title = CStr(lkp(CStr(i)))
                        Else
                            objPL.Title = "Playlist " & i
                        End If

                        If P1.IsFixedFolder(i) Then
                            objPL.IsVirtual = True
                            objPL.VirtualFolder = P1(i)
                        Else
                            objPL.IsVirtual = False
                            objPL.VirtualFolder = ""
                        End If
                        For idx = 1 To P1.PL(i).Count
                            strVPath = CStr(P1.PL(i)(idx))
                            ' Only files whose folder exactly matches MusicFolder, ignoring case,
                            ' are shortened. Files in subfolders or elsewhere keep their full
                            ' path.
                            If cFile.PathOnly(strVPath).ToUpper = MusicFolder.ToUpper Then strVPath = Mid(strVPath, sIDX)

                            Call objPL.AddFile(strVPath)
                        Next

                        ' Empty non-virtual playlists are dropped. Kept ones get a fresh random ID
                        ' and a sort order one above their old number.
                        If objPL.IsVirtual Or objPL.Count > 0 Then
                            objPL.ID = objPlaylists.RandomIDCode

                            objPL.SortOrder = i + 1
                            Call objPlaylists.AddPL(objPL)
                        End If

                    Next
                    ConvertV1Playlists = objPlaylists.Save()
                End If
            End If
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Function


End Module
