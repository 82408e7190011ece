''' <summary>
''' Ratings and the file operations of the track list's menu, each followed into the files on
''' disk, the track list and Playlist.xml.
''' </summary>
Public Class FileOpTests

    ''' <summary>
    ''' Rates two rows from the context menu and checks the list, the playing label and
    ''' Playlist.xml. It then restarts the form to see the rating read back.
    ''' </summary>
    <Fact>
    Public Sub RatingShowsInListAndLabelAndIsKeptInPlaylistXml()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            Pick(F, "01 Alpha.wav", "02 Beta.wav")
            ' Item 6 of the rating submenu gives score 7, as item 4 gives 5 in the rename test;
            ' the rated row must be redrawn at least once.
            Assert.True(Repaints(F.ListTracksNew, 1, Sub() ContextClick(F, F.RateSelectedToolStripMenuItem.DropDownItems(6))), "the rated row was not redrawn")
            ' Field 9 of a row is the rating: both picked rows get 7 and the third stays empty.
            Assert.Equal({"7", "7", ""}, TrackRows(F).Select(Function(R) R.Split("|"c)(9)))
            F.cmdPlay.PerformClick()
            ' Pick focused Alpha, so Alpha plays and its rating shows.
            Assert.True(WaitFor(Function() F.lblRating.Text = "7"))
            ' The rating handler does not save; the next playlist save (here Add selected to) does.
            F.tsmAddTo.ShowDropDown()
            F.tsmAddTo.DropDownItems(0).PerformClick()
        Finally
            CloseMain(F)
        End Try
        ' Score and Filename sit on lines of their own, joined by a line feed.
        Assert.Contains("<Score>7</Score>" & vbLf & "<Filename>02 Beta.wav</Filename>", PlaylistXml(Home))
        F = StartMain()
        Try
            Pick(F, "02 Beta.wav")
            ' Opening the menu sets its check marks, so the item is read only after ContextClick.
            ContextClick(F, F.RateSelectedToolStripMenuItem)
            Assert.True(CType(F.RateSelectedToolStripMenuItem.DropDownItems(6), ToolStripMenuItem).Checked)
            F.cmdPlay.PerformClick()
            Assert.True(WaitFor(Function() F.lblRating.Text = "7"))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the Mix playlist through a rename, moves to the junk and music folders, a stopped
    ''' and a full copy, a refused and a confirmed delete, and a failed rename.
    ''' </summary>
    <Fact>
    Public Sub RenameMoveCopyAndDeleteFollowThroughThePlaylists()
        Dim Home As String = MixHome()
        Dim Music As String = MusicFile(Home, "") & Path.DirectorySeparatorChar
        Dim F As frmMain = StartMain()
        Try
            Pick(F, "01 Alpha.wav")
            ' Score 5 is given first, so the rename must carry the rating over to the new name.
            ContextClick(F, F.RateSelectedToolStripMenuItem.DropDownItems(4))
            AnswerFileDialog(Music & "Renamed.wav")
            ContextClick(F, F.tsmRenameFile)
            Assert.True(File.Exists(Music & "Renamed.wav") And Not File.Exists(Music & "01 Alpha.wav"))
            Assert.StartsWith("Renamed.wav|", TrackRows(F)(0))
            Assert.Contains("<File>Renamed.wav</File>", PlaylistXml(Home))
            Assert.Contains("<Score>5</Score>" & vbLf & "<Filename>Renamed.wav</Filename>", PlaylistXml(Home))

            Pick(F, "02 Beta.wav")
            ContextClick(F, F.tsmMoveToJunk)
            Assert.True(File.Exists(Path.Combine(Home, "Junk", "02 Beta.wav")) And Not File.Exists(Music & "02 Beta.wav"))
            Pick(F, "Outside.wav")
            ' Outside.wav lies beside the music folder; moving it in drops it from Mix, as the
            ' move to junk dropped Beta.
            ContextClick(F, F.tsmMoveToMusic)
            Assert.True(File.Exists(Music & "Outside.wav"))
            Assert.Equal({"Renamed.wav", "03 Gamma.wav"}, TrackRows(F).Select(Function(R) R.Split("|"c)(0)))
            Assert.DoesNotContain("Beta", PlaylistXml(Home))
            Assert.DoesNotContain("Outside", PlaylistXml(Home))

            Dim Copy As String = Path.Combine(Home, "Copy")
            Directory.CreateDirectory(Copy)
            Pick(F, "Renamed.wav", "03 Gamma.wav")
            ' Stop is clicked as soon as the title announces the first copy, so exactly one file
            ' is copied.
            Dim StopAtFirst As EventHandler = Sub() If F.Text.StartsWith("Copying 1 of") Then F.tsmStopCopying.PerformClick()
            AddHandler F.TextChanged, StopAtFirst
            AnswerFileDialog(Copy)
            ContextClick(F, F.tsmCopyFiles)
            ' Removed before the second copy, which must run to its end.
            RemoveHandler F.TextChanged, StopAtFirst
            Assert.Equal({"Renamed.wav"}, Directory.GetFiles(Copy).Select(Function(N) Path.GetFileName(N)))
            AnswerFileDialog(Copy)
            ContextClick(F, F.tsmCopyFiles)
            Assert.Equal(2, Directory.GetFiles(Copy).Length)
            Assert.Equal("Copying complete", F.Text)

            Pick(F, "03 Gamma.wav")
            AnswerMessageBox("No")
            ContextClick(F, F.tsmDeleteFile)
            Assert.True(File.Exists(Music & "03 Gamma.wav"))
            AnswerMessageBox("Yes")
            ContextClick(F, F.tsmDeleteFile)
            Assert.False(File.Exists(Music & "03 Gamma.wav"))
            Assert.Equal(1, TrackRows(F).Length)
            Assert.DoesNotContain("Gamma", PlaylistXml(Home))

            ' A rename onto an existing name fails and changes neither the row nor the playlists.
            Pick(F, "Renamed.wav")
            ' Outside.wav now lies in the music folder after its move above, so this rename would
            ' overwrite it; the error box is answered OK.
            AnswerFileDialog(Music & "Outside.wav")
            AnswerMessageBox("OK")
            ContextClick(F, F.tsmRenameFile)
            Assert.True(File.Exists(Music & "Renamed.wav"))
            Assert.StartsWith("Renamed.wav|", TrackRows(F)(0))
            Assert.DoesNotContain("Outside", PlaylistXml(Home))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub RenamesFromTagsFollowTheirPatternAndNeverOverwrite()
        ' Each entry reads file|artist|title|album|track; the fourth file already has the Artist -
        ' Title name of the first.
        Dim Home As String = NewHome(Tracks:={"01 Alpha.wav|Ann|First|Album A|1", "02 Beta.wav|Bob|Second|Album A|2", "03 Gamma.wav|Cat|Third|Album B|3", "Ann - First.wav|Dee|Fourth|Album C|4"})
        Dim F As frmMain = StartMain()
        Try
            Pick(F, "01 Alpha.wav")
            ' Artist - Title gives Ann - First, which the fourth file already holds, so " (1)" is
            ' added instead of overwriting.
            ContextClick(F, F.tsmRenameFromInfo)
            ' Each rename from tags is kept in Playlist.xml at once.
            Assert.Contains("<File>Ann - First (1).wav</File>", PlaylistXml(Home))
            Pick(F, "02 Beta.wav")
            ContextClick(F, F.RenameUsingArtistAlbumTrackTitleToolStripMenuItem)
            ' Artist, album, the track as three digits, then the title.
            Assert.Contains("<File>Bob - Album A 002 - Second.wav</File>", PlaylistXml(Home))
            Pick(F, "03 Gamma.wav")
            ContextClick(F, F.RenameUsingAlbumTrackArtistTitleToolStripMenuItem)
            Pick(F, "Ann - First.wav")
            ' The title alone; this file's tags say Fourth, whatever its current name.
            ContextClick(F, F.tsmRenameFromTitle)
            Dim Expected As String() = {"Album B - 003 - Cat - Third.wav", "Ann - First (1).wav", "Bob - Album A 002 - Second.wav", "Fourth.wav"}
            ' Ordinal ordering lets the disk and the list be compared with the same expected
            ' order.
            Assert.Equal(Expected, Directory.GetFiles(MusicFile(Home, "")).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N, StringComparer.Ordinal))
            Assert.Equal(Expected, TrackRows(F).Select(Function(R) R.Split("|"c)(0)).OrderBy(Function(N) N, StringComparer.Ordinal))
            Assert.Contains("<File>Fourth.wav</File>", PlaylistXml(Home))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub ShowOnDiskAndFindOnYouTubeOpenTheFolderAndTheSearch()
        Dim Home As String = NewHome()
        Dim Bin As String = Path.Combine(Home, "bin")
        Dim Opened As String = Path.Combine(Home, "opened.txt")
        Directory.CreateDirectory(Bin)
        ' This opener records all its arguments, whereas FakeOpener records only the first.
        File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & Opened & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(Bin, "xdg-open") & """").WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & OldPath)
        Dim F As frmMain = StartMain()
        Try
            Pick(F, "02 Beta.wav")
            ContextClick(F, F.ShowFileOnDiskToolStripMenuItem)
            Assert.True(WaitFor(Function() File.Exists(Opened)))
            ContextClick(F, F.FindOnYoutubeToolStripMenuItem)
            Assert.True(WaitFor(Function() File.ReadAllLines(Opened).Length = 2))
            ' Show on disk opens the folder with a trailing separator; the search joins Beta's
            ' artist and title with %20.
            Assert.Equal({MusicFile(Home, "") & Path.DirectorySeparatorChar, "https://www.youtube.com/results?search_query=Bob%20Second"}, File.ReadAllLines(Opened))
        Finally
            Environment.SetEnvironmentVariable("PATH", OldPath)
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' A home whose only playlist, "Mix", holds the three music tracks and Outside.wav from a
    ''' folder beside the music folder; JunkPath names an existing Junk folder.
    ''' </summary>
    Private Shared Function MixHome() As String
        Dim Home As String = NewHome()
        Dim Outside As String = Path.Combine(Home, "Elsewhere", "Outside.wav")
        Directory.CreateDirectory(Path.GetDirectoryName(Outside))
        Directory.CreateDirectory(Path.Combine(Home, "Junk"))
        MakeTrack(Outside, "Eve", "Fifth", "Album E", 5)
        File.AppendAllText(Path.Combine(DataFolder(Home), "settings.ini"), vbLf & "JunkPath=" & Path.Combine(Home, "Junk") & vbLf)
        ' The music tracks are stored by bare name and Outside.wav by full path.
        File.WriteAllText(Path.Combine(DataFolder(Home), "Playlist.xml"), "<Playlists><Playlist><Title><![CDATA[Mix]]></Title><IsVirtual>0</IsVirtual><SortOrder>1</SortOrder><Filenames>" &
                          "<File>01 Alpha.wav</File><File>02 Beta.wav</File><File>03 Gamma.wav</File><File>" & Outside & "</File></Filenames></Playlist></Playlists>")
        Return Home
    End Function

    Private Shared Function PlaylistXml(Home As String) As String
        Return File.ReadAllText(Path.Combine(DataFolder(Home), "Playlist.xml"))
    End Function

    ''' <summary>
    ''' Selects the track rows whose file names are given, the first one focused.
    ''' </summary>
    Private Shared Sub Pick(F As frmMain, ParamArray Names As String())
        ' Rows keep the list's order, so the focused row is the first match in the list, not the
        ' first name given; with no match, Rows(0) throws.
        Dim Rows = F.ListTracksNew.Items.Cast(Of LibLorbetoControls.CustomControls.clsRow).Where(Function(R) Names.Contains(R.Text)).ToList
        F.ListTracksNew.DeselectAll(False)
        Rows.ForEach(Sub(R) R.Selected = True)
        F.ListTracksNew.FocusedRow = Rows(0)
    End Sub

    ''' <summary>
    ''' Opens the track list's context menu as a right click does, then clicks Item.
    ''' </summary>
    Private Shared Sub ContextClick(F As frmMain, Item As ToolStripItem)
        ' Shown at a point inside the list, then pumped so the menu's opening work runs before the
        ' click.
        F.ctxFileList.Show(F.ListTracksNew, 20, 40)
        Pump(50)
        Item.PerformClick()
        F.ctxFileList.Close()
        ' Pumped after closing so the click's effects finish before the test reads anything.
        Pump(100)
    End Sub

End Class
