''' <summary>
''' The playlists, made, edited and reordered through their menu and by dragging, kept in
''' Playlist.xml over a restart.
''' </summary>
Public Class PlaylistTests

    ''' <summary>
    ''' Playlists are made by menu, one is renamed, they are filled by dragging and by the context
    ''' menu, and tracks are removed, relocated, rescanned, exported and reordered. The result is
    ''' then read back after a restart, where folder playlists are added.
    ''' </summary>
    <Fact>
    Public Sub PlaylistsAreMadeFilledReorderedAndKept()
        Dim Home As String = NewHome()
        Dim Live As String = IO.Path.Combine(Home, "Live Set"), Studio As String = IO.Path.Combine(Home, "Studio")
        IO.Directory.CreateDirectory(Live)
        IO.Directory.CreateDirectory(Studio)
        MakeTrack(IO.Path.Combine(Live, "Encore.wav"), "Ed", "Encore", "Live", 1)
        MakeTrack(IO.Path.Combine(Studio, "Take.wav"), "Ed", "Take", "Studio", 1)
        Dim F As frmMain = StartMain()
        Try
            For Each Title As String In {"Road", "Work"}
                AnswerInput(Title)
                F.NewPlaylistToolStripMenuItem.PerformClick()
            Next
            ' This renames the second new playlist, row 2 ("Work"), to Gym. The result must be
            ' true, meaning its row was redrawn.
            Assert.True(PlaylistMenu(F, 2, F.tsmRenamePL, Sub() AnswerInput("Gym")), "the renamed playlist was not redrawn")
            Assert.Equal({"All tracks|3", "Road|-", "Gym|-"}, PlaylistRows(F))

            ClickRow(F.ListNew, 0)
            ' Ctrl+A selects all three tracks of All tracks, and dropping them on row 1 fills
            ' Road, giving "Road|3".
            PressCtrl(F, Keys.A)
            DragRows(F.ListTracksNew, F.ListNew, 1)
            ' The track menu is opened on row 2, 03 Gamma, which is the one track Gym then holds.
            ShowMenu(F.ListTracksNew, 2)
            F.tsmAddTo.ShowDropDown()
            F.tsmAddTo.DropDownItems.Cast(Of ToolStripItem).Single(Function(I) I.Text = "Gym").PerformClick()
            F.ctxFileList.Close()
            Assert.Equal({"All tracks|3", "Road|3", "Gym|1"}, PlaylistRows(F))
            ClickRow(F.ListNew, 1)
            ClickRow(F.ListTracksNew, 0)
            ' Removing row 0 of Road drops 01 Alpha from that playlist only. All tracks later
            ' counts 4 once Delta is added, so the file was kept.
            F.tsmRemoveFromList.PerformClick()
            Assert.Equal({"02 Beta.wav", "03 Gamma.wav"}, TrackFiles(F).Select(AddressOf IO.Path.GetFileName))
            Assert.Equal("Road|2", PlaylistRows(F)(1))

            IO.File.Move(MusicFile(Home, "03 Gamma.wav"), MusicFile(Home, "03 Gamma Remix.wav"))
            ' Gym's 03 Gamma.wav no longer exists. Locate missing finds "03 Gamma Remix.wav", and
            ' the Yes accepts it.
            PlaylistMenu(F, 2, F.tsmLocateMissing, Sub() AnswerMessageBox("Yes"))
            Assert.Equal({"03 Gamma Remix.wav"}, TrackFiles(F).Select(AddressOf IO.Path.GetFileName))
            MakeTrack(MusicFile(Home, "04 Delta.wav"), "Dee", "Fourth", "Album B", 4)
            ' Rescan on All tracks picks up the newly made 04 Delta.wav: 3 becomes 4.
            PlaylistMenu(F, 0, F.tsmRescan, Nothing)
            Assert.Equal("All tracks|4", PlaylistRows(F)(0))
            ' Export writes one .m3u per playlist into the music folder, named after the playlist.
            PlaylistMenu(F, 0, F.ExportAllToM3UToolStripMenuItem, Sub() AnswerMessageBox("OK"))
            Assert.Contains("03 Gamma Remix.wav", IO.File.ReadAllText(MusicFile(Home, "Gym.m3u")))
            Assert.Contains("04 Delta.wav", IO.File.ReadAllText(MusicFile(Home, "All tracks.m3u")))

            ClickRow(F.ListNew, 2)
            ' Dragging row 2 (Gym) onto row 1 puts it before Road, and that order is what the
            ' restart reads back.
            DragRows(F.ListNew, F.ListNew, 1)
            Assert.Equal({"All tracks|4", "Gym|1", "Road|2"}, PlaylistRows(F))
        Finally
            CloseMain(F)
        End Try

        F = StartMain()
        Try
            Assert.Equal({"All tracks|4", "Gym|1", "Road|2"}, PlaylistRows(F))
            ' Row 2 is Road after the reorder. Tying it to the Live folder makes it list only that
            ' folder's file. Changing to Studio lists Take.wav and renames the playlist "Studio".
            PlaylistMenu(F, 2, F.tsmAssociateWithFolder, Sub() AnswerFileDialog(Live))
            Assert.Equal({IO.Path.Combine(Live, "Encore.wav")}, TrackFiles(F))
            PlaylistMenu(F, 2, F.tsmChangeFolder, Sub() AnswerFileDialog(Studio))
            Assert.Equal({IO.Path.Combine(Studio, "Take.wav")}, TrackFiles(F))
            Assert.Equal({"All tracks|4", "Gym|1", "Studio|1"}, PlaylistRows(F))
            ' Deleting row 1 (Gym) rewrites Playlist.xml at once, since the file is read before
            ' CloseMain.
            PlaylistMenu(F, 1, F.DeletePlaylistToolStripMenuItem, Sub() AnswerMessageBox("Yes"))
            Assert.Equal({"All tracks|4", "Studio|1"}, PlaylistRows(F))
            Assert.DoesNotContain("Gym", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "Playlist.xml")))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' A title changed on disk shows only after Rescan, because the rows come from the cache.
    ''' Cancelling the new playlist input, giving a blank name to Rename, and answering No to Delete
    ''' each leave the playlists as they were.
    ''' </summary>
    <Fact>
    Public Sub RescanRereadsCachedTagsAndCancelledEditsChangeNothing()
        Dim Home As String = NewHome()
        ListTests.WritePlaylists(Home, "Mix", "01 Alpha.wav")
        Dim F As frmMain = StartMain()
        Try
            Using T As TagLib.File = TagLib.File.Create(MusicFile(Home, "01 Alpha.wav"))
                T.Tag.Title = "Retitled"
                T.Save()
            End Using
            ClickRow(F.ListNew, 1)
            Assert.Contains("|First|", TrackRows(F)(0))
            PlaylistMenu(F, 1, F.tsmRescan, Nothing)
            Assert.Contains("|Retitled|", TrackRows(F)(0))

            AnswerDialog("Form", Sub(D) ClickButton(D, "Cancel"))
            F.NewPlaylistToolStripMenuItem.PerformClick()
            ' A name of a single space counts as no name: Mix keeps its title.
            PlaylistMenu(F, 1, F.tsmRenamePL, Sub() AnswerInput(" "))
            PlaylistMenu(F, 1, F.DeletePlaylistToolStripMenuItem, Sub() AnswerMessageBox("No"))
            Assert.Equal({"All tracks|3", "Mix|1"}, PlaylistRows(F))

            ' A missing file found again in a subfolder is matched on its own name, not on a
            ' look-alike beside it.
            Dim InSub As String = MusicFile(Home, IO.Path.Combine("Sub", "01 Alpha.wav"))
            IO.Directory.CreateDirectory(MusicFile(Home, "Sub"))
            IO.File.Move(MusicFile(Home, "01 Alpha.wav"), InSub)
            MakeTrack(MusicFile(Home, "Alpha Ray.wav"), "Ray", "Alpha", "Album R", 1)
            PlaylistMenu(F, 1, F.tsmLocateMissing, Sub() AnswerMessageBox("Yes"))
            Assert.Equal({InSub}, TrackFiles(F))
            ' A playlist on a folder inside the music folder keys its files as the others do.
            Dim OnSub As New clsPlaylist With {.IsVirtual = True, .VirtualFolder = MusicFile(Home, "Sub")}
            ' CheckVirtual fills the playlist from its folder, so the moved file is found without
            ' adding it.
            OnSub.CheckVirtual()
            Assert.True(OnSub.ContainsFile(InSub))
            OnSub.AddFile(MusicFile(Home, "02 Beta.wav"))
            ' Beta is already in the list, so inserting it before the Sub file moves it there
            ' rather than adding it twice.
            OnSub.InsertFile(MusicFile(Home, "02 Beta.wav"), InSub)
            ' Names are kept relative to the music folder, "Sub/01 Alpha.wav", not to the
            ' playlist's own folder, where it would be "01 Alpha.wav".
            Assert.Equal({"02 Beta.wav", IO.Path.Combine("Sub", "01 Alpha.wav")}, OnSub.Filenames.Cast(Of String))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks playlist Index, opens the playlists' menu on it and clicks Item, after arming
    ''' Answer for the dialog the item opens. True when the click redrew the playlist's row.
    ''' </summary>
    Private Function PlaylistMenu(F As frmMain, Index As Integer, Item As ToolStripMenuItem, Answer As Action) As Boolean
        ' The menu is opened on row Index, so the item acts on that playlist.
        ShowMenu(F.ListNew, Index)
        If Answer IsNot Nothing Then Answer()
        PlaylistMenu = Repaints(F.ListNew, Index, AddressOf Item.PerformClick)
        ' Closing the menu and pumping for 100 ms let the redraw and any follow-up finish before
        ' the caller checks the rows.
        F.ctxPL.Close()
        Pump(100)
    End Function

End Class
