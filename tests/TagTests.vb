''' <summary>
''' Tags: the columns read from the files, Set Album to... and Set Artist to... for the
''' selection, and the Edit details dialog, each written into the files.
''' </summary>
Public Class TagTests

    ''' <summary>
    ''' The row columns include length and bit rate: 0:03 and 1411, which is 44100 × 16 × 2 bits per
    ''' second / 1000 for this WAV. Focusing row 0 and also selecting row 2 makes both album and
    ''' artist changes apply to rows 0 and 2, in the list and in the files, while row 1 keeps Album
    ''' A.
    ''' </summary>
    <Fact>
    Public Sub ColumnsShowTheTagsAndSetAlbumAndArtistWriteTheSelection()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            Assert.EndsWith("|0:03|1411|Bob|Second|Album A|002|", TrackRows(F)(1))
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(0), True)
            F.ListTracksNew.Items(2).Selected = True
            AnswerInput("Greatest Hits")
            F.SetAlbumToToolStripMenuItem.PerformClick()
            AnswerInput("Various")
            F.SetArtistToToolStripMenuItem.PerformClick()
            Dim Rows As String() = TrackRows(F)
            Assert.EndsWith("|Various|First|Greatest Hits|001|", Rows(0))
            Assert.EndsWith("|Bob|Second|Album A|002|", Rows(1))
            Assert.EndsWith("|Various|Third|Greatest Hits|003|", Rows(2))
            Dim Tag As TagLib.Tag = ReadTag(MusicFile(Home, "03 Gamma.wav"))
            Assert.Equal("Greatest Hits", Tag.Album)
            ' Performers is an array, so the artist set from the menu is the only performer.
            Assert.Equal({"Various"}, Tag.Performers)
            Assert.Equal("Album A", ReadTag(MusicFile(Home, "02 Beta.wav")).Album)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog lists the file's fields, including WM/TrackNumber, and writes each Set, Clear or
    ''' Revert into the file. Reading the tag after each one gives "Fourth/Album B", then "Fourth/",
    ''' then "Third/". Revert puts back only the Title, and the cleared Album stays empty.
    ''' </summary>
    <Fact>
    Public Sub EditDetailsSetsClearsRevertsAndSavesIntoTheFile()
        Dim Home As String = NewHome()
        Dim Path As String = MusicFile(Home, "03 Gamma.wav")
        Dim F As frmMain = StartMain()
        Try
            Dim Listed As New List(Of String), Seen As New List(Of String)
            AnswerDialog("frmEditTrack", Sub(D)
                                             Dim E As frmEditTrack = D
                                             Dim Worker As ComponentModel.BackgroundWorker = GetMember(E, "BGWork")
                                             ' Press selects exactly one field, types the value if
                                             ' one is given, clicks the button, waits for BGWork
                                             ' to be idle, and then reads the title and album back
                                             ' from the file.
                                             Dim Press = Sub(Field As String, Button As Button, Typed As String)
                                                             Dim Item As ListViewItem = E.ListView1.Items(Field)
                                                             E.ListView1.SelectedItems.Clear()
                                                             Item.Focused = True
                                                             Item.Selected = True
                                                             If Typed IsNot Nothing Then E.txtValue.Text = Typed
                                                             Button.PerformClick()
                                                             ' Writes run on the background worker, so the file
                                                             ' is read only once it is no longer busy.
                                                             WaitFor(Function() Not Worker.IsBusy, 5)
                                                             Dim T As TagLib.Tag = ReadTag(Path)
                                                             Seen.Add(T.Title & "/" & T.Album)
                                                         End Sub
                                             Try
                                                 Listed.AddRange(E.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & "=" & I.SubItems(1).Text))
                                                 Press("Title", E.cmdSet, "Fourth")
                                                 Press("Album", E.cmdClear, Nothing)
                                                 Press("Title", E.cmdRevert, Nothing)
                                                 ' Two edits queued without waiting are both written before Save returns.
                                                 For Each Edit As String() In {New String() {"Album", "Queued"}, New String() {"Genre", "Jazz"}}
                                                     E.ListView1.SelectedItems.Clear()
                                                     E.ListView1.Items(Edit(0)).Focused = True
                                                     E.ListView1.Items(Edit(0)).Selected = True
                                                     E.txtValue.Text = Edit(1)
                                                     E.cmdSet.PerformClick()
                                                 Next
                                             Finally
                                                 ' Save is clicked in Finally, so the modal dialog
                                                 ' closes even when a step fails, and PerformClick on
                                                 ' the menu item can return.
                                                 E.cmdSave.PerformClick()
                                             End Try
                                         End Sub)
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(2), True)
            F.EditTrackDetailsToolStripMenuItem.PerformClick()
            ' Once the dialog has closed, the main window must be usable again.
            Assert.True(F.Enabled, "the main window stays disabled after Edit details")
            Assert.Single(Listed, Function(L) L.StartsWith("Title="))
            Assert.Contains("Artist=Cat", Listed)
            Assert.Contains("Album=Album B", Listed)
            Assert.Contains("WM/TrackNumber=3", Listed)
            Assert.Equal({"Fourth/Album B", "Fourth/", "Third/"}, Seen)
            Dim Saved As TagLib.Tag = ReadTag(Path)
            Assert.Equal("Queued/Jazz", Saved.Album & "/" & Saved.FirstGenre)
            ' The saved album also reaches row 2 of the list, not only the file.
            Assert.EndsWith("|Cat|Third|Queued|003|", TrackRows(F)(2))
        Finally
            CloseMain(F)
        End Try
    End Sub

End Class
